' Opens an Excel workbook stored beside the executable and shares it through public fields.
' ConnectExcel opens it in a hidden Excel instance, unprotects the Inputs sheet and copies
' named-range values (user names, passwords, business details) into module fields. DisConnectExcel
' writes Periodicity back, re-protects Inputs, saves and closes the workbook, then quits Excel.
' ConnectExcel must run first, because DisConnectExcel uses the AppNames and simplifY references
' it sets.
Imports Microsoft.Office.Interop.Excel
Imports simplifYApp.clsAppGlobalVariables
Friend Module modDeclares

    'DECLARE OBJECTS FOR OPENING SIMPLIFY 
    Public SIMPLIFY_FILEPATH As String
    Public Const XLSIMPLIFY As String = "simplifY.xlsm"
    Public Const PREVIOUSMONTH_BACKPOST_CUTOFFDAY As Integer = 7
    Public Const SIMPLIFY_PASSWORD As String = "<WORKBOOK_PASSWORD>"
    Public Const PROTECTION_PASSWORD As String = "<PROTECTION_PASSWORD>" 'VBA and Worksheet Protection Password
    Public dtStartDate, dtNewStartDate As Date
    Public strPeriod As String
    Public Const TRIAL_DAYS As Integer = 30
    Public Const SAMPLE_BUSINESSNAME_ENT As String = "Sample Business Enterprises"
    Public Const SAMPLE_BUSINESSNAME_LTD As String = "Sample Business Limited"
    Public Const AppVersionTitle As String = "SollaVex-SAApp"
    Public AppIsActivated As Boolean
    Public Const AppCategory As String = "SollaVex"
    Public UserName1, UserName2, UserName3, User1Password, User2Password, User3Password, strBusinessName As String
    Public vInitialisationDate As Object
    Public strMailingAddress As String
    Public iBusinessOption, iBusinessType
    Public suBusinessName, suMailingAddress As String
    Public suBusinessStructure, suBusinessType As Object

    Public suUsr1, suUsr2, suUsr3 As String
    Public suPwd1, suPwd2, suPwd3 As String

    Public blBackShift As Boolean = False

    ''' <summary>
    ''' This Excel instance is created along with the module and is shared by both routines.
    ''' </summary>
    Public xlApp As New Microsoft.Office.Interop.Excel.Application
    Public simplifY As Workbook
    Public AppNames As Names
    Public AppFunction As WorksheetFunction

    Public Sub ConnectExcel()
        SIMPLIFY_FILEPATH = System.Windows.Forms.Application.StartupPath & "\" & XLSIMPLIFY
        ' The workbook password goes in the fifth argument of Workbooks.Open.
        simplifY = xlApp.Workbooks.Open(SIMPLIFY_FILEPATH, , , , SIMPLIFY_PASSWORD)
        AppNames = simplifY.Names
        AppFunction = xlApp.WorksheetFunction

        xlApp.Calculation = XlCalculation.xlCalculationAutomatic

        ' Inputs stays unprotected while connected, and DisConnectExcel protects it again before
        ' saving.
        simplifY.Worksheets("Inputs").Unprotect(PROTECTION_PASSWORD)

        With AppNames
            UserName1 = .Item("User1Name").RefersToRange.Value
            UserName2 = .Item("User2Name").RefersToRange.Value
            UserName3 = .Item("User3Name").RefersToRange.Value

            User1Password = .Item("User1Password").RefersToRange.Value
            User2Password = .Item("User2Password").RefersToRange.Value
            User3Password = .Item("User3Password").RefersToRange.Value

            strBusinessName = .Item("i_ENTITY_DISPLAY_NAME").RefersToRange.Value
            ' Format with "short date" turns the cell value into text in the system's short date
            ' format.
            vInitialisationDate = Format(.Item("InitialisationDate").RefersToRange.Value, "short date")
            strMailingAddress = .Item("REPORT_MAILING_ADDRESS").RefersToRange.Value

            ' An empty cell gives 0 through CInt, and non-numeric text throws an
            ' InvalidCastException.
            iBusinessOption = CInt(.Item("StructureOption").RefersToRange.Value)
            iBusinessType = CInt(.Item("Business_Type").RefersToRange.Value)
        End With

        xlApp.Calculate()
        xlApp.Visible = False

    End Sub

    Public Sub DisConnectExcel()

        ' Periodicity is set to 4 before the save, so the saved workbook keeps that value.
        AppNames.Item("Periodicity").RefersToRange.Value = 4

        simplifY.Worksheets("Inputs").protect(Password:=PROTECTION_PASSWORD)

        AppNames = Nothing

        ' Passing True saves the workbook's changes on close.
        simplifY.Close(True)

        simplifY = Nothing
        AppFunction = Nothing

        xlApp.Quit()

    End Sub
End Module
