Imports Microsoft.Office.Interop

Module modMain
    Sub ClearSampleEntries()
        Dim rng As Excel.Range
        Dim rngRowCount As Integer
        Dim rngColumnCount As Integer

        ' CurrentRegion grows out from the named cell to the whole block of adjacent non-empty
        ' cells, so the area cleared depends on how much data is present when this runs.
        rng = AppNames.Item("FirstColumn").RefersToRange.CurrentRegion
        ' One row is taken off because clearing starts at the region's second row. For example, a
        ' region of 11 rows by 5 columns clears rows 2 to 11, which is 10 rows by 5 columns. A
        ' region holding only its first row gives a count of zero.
        rngRowCount = rng.Rows.Count - 1
        rngColumnCount = rng.Columns.Count

        ' Cells(2, 1) counts from the region's top-left cell, so the first row of the region is
        ' kept as a header. Only values and formulas are removed, while formatting stays.
        rng.Cells(2, 1).resize(rngRowCount, rngColumnCount).clearcontents
    End Sub

    Sub ClearSampleSubAccounts()
        Dim suColumn As Object
        Dim suRow As Object

        suColumn = AppNames.Item("xx_ACCOUNT_ID").RefersToRange.Columns(2)
        suRow = AppNames.Item("AssetsList").RefersToRange.Rows(1)

        ' Intersecting the whole row with the whole column gives the single cell where they cross.
        ' From that cell a fixed block of 200 rows by 20 columns is cleared, whatever the amount
        ' of data.
        xlApp.Intersect(suRow.entirerow, suColumn.entirecolumn).Resize(200, 20).ClearContents
    End Sub

    Sub ClearSampleRecords()
        ' Sub-account clearing is the only step run here, so this is everything UpdateSetUpDetails
        ' removes when it resets a new workbook.
        ClearSampleSubAccounts
    End Sub

    Public Class myStartupClass
        ''' <summary>
        ''' Windows Forms needs the single-threaded apartment for its dialogs and COM-based
        ''' features.
        ''' </summary>
        <STAThread()>
        Public Shared Sub Main()
            Dim vbaFormChoice As Windows.Forms.Form
            Dim splash As New frmSimplifySplashScreen

            ' The splash screen shows while the main form connects to the workbook.
            splash.Show()
            ' Pending window messages are processed so the splash can paint before the slow
            ' main-form constructor blocks the thread.
            Windows.Forms.Application.DoEvents()

            ' The selector is a constant string that equals the first case, so frmParent is the
            ' form that gets created.
            Select Case "SollaVex"
                Case "SollaVex"
                    vbaFormChoice = New frmParent
                Case Else
            End Select

            splash.Close()
            ' ShowDialog blocks until the main form closes, and then Main returns and the
            ' application ends.
            vbaFormChoice.ShowDialog()
        End Sub
    End Class

    Sub UpdateSetUpDetails()
        Dim lNewEntityNo As Long

        Dim iInitialisationDate As Integer

        ' These four cells are rewritten on every call, whether or not the workbook is new.
        AppNames.Item("i_ENTITY_DISPLAY_NAME").RefersToRange.Value = suBusinessName
        AppNames.Item("StructureOption").RefersToRange.Value = suBusinessStructure
        AppNames.Item("Business_Type").RefersToRange.Value = suBusinessType
        AppNames.Item("REPORT_MAILING_ADDRESS").RefersToRange.Value = suMailingAddress

        'If the workbook is new, clear all sample records and generate brand new id entity
        If AppNames.Item("i_ENTITY_ID").RefersToRange.Value Like "Z987*" Then
            'Generate new entity id
            lNewEntityNo = Int((Rnd * 100000000) + 1)
            AppNames.Item("i_ENTITY_ID").RefersToRange.Value = "A" & lNewEntityNo

            ' EoMonth with -2 gives the last day of the month two months before today, so a run in
            ' mid-March gives the last day of January.
            iInitialisationDate = AppFunction.EoMonth(Now, -2)

            AppNames.Item("InitialisationDate").RefersToRange.Value = iInitialisationDate

            ' The start date is the day after the initialisation date, which is the first day of
            ' the following month, such as 1 February in the example above.
            AppNames.Item("startdate").RefersToRange.Value = iInitialisationDate + 1

            'Empty all sample records
            ClearSampleRecords()
        End If

    End Sub

    Sub UpdateAppPasswords()
        Dim u1Password As String
        Dim u1Name As String
        Dim u2Password As String
        Dim u2Name As String
        Dim u3Password As String
        Dim u3Name As String

        Dim oldu1Password As String
        Dim oldu1Name As String
        Dim oldu2Password As String
        Dim oldu2Name As String
        Dim oldu3Password As String
        Dim oldu3Name As String

        ' The stored names and passwords are read first so each slot can tell whether it is still
        ' unclaimed.
        u1Name = AppNames.Item("User1Name").RefersToRange.Value
        u1Password = AppNames.Item("User1Password").RefersToRange.Value

        u2Name = AppNames.Item("User2Name").RefersToRange.Value
        u2Password = AppNames.Item("User2Password").RefersToRange.Value

        u3Name = AppNames.Item("User3Name").RefersToRange.Value
        u3Password = AppNames.Item("User3Password").RefersToRange.Value

        '===================================================================================================================

        If Trim(suUsr1) <> "" And suUsr1 <> u1Name And u1Name = "1" Then
            AppNames.Item("User1Name").RefersToRange.Value = suUsr1
            AppNames.Item("User1Password").RefersToRange.Value = suPwd1
        ElseIf Trim(suUsr1) <> "" And u1Name <> "1" Then
            'get the old password and name
            oldu1Name = InputBox("Please enter the old username1", "SollaVex-SAApp") 'u1Name
            oldu1Password = InputBox("Please enter the old password for user1", "SollaVex-SAApp") 'u1Password

            ' Both entries must match exactly. InputBox returns an empty string on Cancel, so
            ' cancelling only passes when the stored name and password are empty as well.
            If u1Name = oldu1Name And u1Password = oldu1Password Then
                AppNames.Item("User1Name").RefersToRange.Value = suUsr1
                AppNames.Item("User1Password").RefersToRange.Value = suPwd1
            Else
                MsgBox("The old user1 name or password you entered is incorrect. User1 access will not be updated.", MsgBoxStyle.Critical, "SollaVex-SAApp")
            End If

        End If
        '=================================================================================================================
        If Trim(suUsr2) <> "" And suUsr2 <> u2Name And u2Name = "2" Then
            AppNames.Item("User2Name").RefersToRange.Value = suUsr2
            AppNames.Item("User2Password").RefersToRange.Value = suPwd2
        ElseIf Trim(suUsr2) <> "" And u2Name <> "2" Then
            'get the old password and name
            oldu2Name = InputBox("Please enter the old username2", "SollaVex-SAApp") 'u2Name
            oldu2Password = InputBox("Please enter the old password for user2", "SollaVex-SAApp") 'u2Password

            If u2Name = oldu2Name And u2Password = oldu2Password Then
                AppNames.Item("User2Name").RefersToRange.Value = suUsr2
                AppNames.Item("User2Password").RefersToRange.Value = suPwd2
            Else
                MsgBox("The old user2 name or password you entered is incorrect. User2 access will not be updated.", MsgBoxStyle.Critical, "SollaVex-SAApp")
            End If

        End If

        '=================================================================================================================
        If Trim(suUsr3) <> "" And suUsr3 <> u3Name And u3Name = "3" Then
            AppNames.Item("User3Name").RefersToRange.Value = suUsr3
            AppNames.Item("User3Password").RefersToRange.Value = suPwd3
        ElseIf Trim(suUsr3) <> "" And u3Name <> "3" Then
            'get the old password and name
            oldu3Name = InputBox("Please enter the old username3", "SollaVex-SAApp") 'u3Name
            oldu3Password = InputBox("Please enter the old password for user3", "SollaVex-SAApp") 'u3Password

            If u3Name = oldu3Name And u3Password = oldu3Password Then
                AppNames.Item("User3Name").RefersToRange.Value = suUsr3
                AppNames.Item("User3Password").RefersToRange.Value = suPwd3
            Else
                MsgBox("The old user3 name or password you entered is incorrect. User3 access will not be updated.", MsgBoxStyle.Critical, "SollaVex-SAApp")
            End If

        End If

        ' The workbook is saved after all three slots are processed, even when nothing changed.
        simplifY.Save()
    End Sub


    Sub UpdateAppPasswords0()
        Dim User1Name As String
        Dim User1Password As String

        Dim User2Name As String
        Dim User2Password As String

        Dim User3Name As String
        Dim User3Password As String

        Dim oldUser1Name As String
        Dim oldUser1Password As String

        Dim oldUser2Name As String
        Dim oldUser2Password As String

        Dim oldUser3Name As String
        Dim oldUser3Password As String

        'get the old password and name
        oldUser1Name = InputBox("Please enter the old username1", "SimplifY")
        oldUser1Password = InputBox("Please enter the old password for user1", "SimplifY")

        oldUser2Name = InputBox("Please enter the old username2", "SimplifY")
        oldUser2Password = InputBox("Please enter the old password for user2", "SimplifY")

        oldUser3Name = InputBox("Please enter the old username3", "SimplifY")
        oldUser3Password = InputBox("Please enter the old password for user3", "SimplifY")

        Dim createAccess1 As Boolean = False
        Dim createAccess2 As Boolean = False
        Dim createAccess3 As Boolean = False

        User1Name = AppNames.Item("User1Name").RefersToRange.Value
        User1Password = AppNames.Item("User1Password").RefersToRange.Value

        User2Name = AppNames.Item("User2Name").RefersToRange.Value
        User2Password = AppNames.Item("User2Password").RefersToRange.Value

        User3Name = AppNames.Item("User3Name").RefersToRange.Value
        User3Password = AppNames.Item("User3Password").RefersToRange.Value

        ' Leaving the old name empty, or pressing Cancel, skips the slot: its flag stays False and
        ' no error message is shown.
        If Len(oldUser1Name) > 0 Then
            createAccess1 = (oldUser1Name = User1Name And oldUser1Password = User1Password)
        End If

        If Len(oldUser2Name) > 0 Then
            createAccess2 = (oldUser2Name = User2Name And oldUser2Password = User2Password)
        End If

        If Len(oldUser3Name) > 0 Then
            createAccess3 = (oldUser3Name = User3Name And oldUser3Password = User3Password)
        End If
        '======================
        If createAccess1 Then
            ' Here the new credentials come from the setup form's text boxes, not from the su
            ' variables used by UpdateAppPasswords.
            AppNames.Item("User1Name").RefersToRange.Value = frmSetUp.txtUserName1.Text 'newUser1Name
            AppNames.Item("User1Password").RefersToRange.Value = frmSetUp.txtUserPassword1.Text 'newUser1Password
        Else
            If Len(oldUser1Name) > 0 Then
                MsgBox("The old user name or password you entered is not correct. Username1 and Password1 have not been changed.", MsgBoxStyle.Critical, "SimplifY")
            End If
        End If
        '======================
        If createAccess2 Then
            AppNames.Item("User2Name").RefersToRange.Value = frmSetUp.txtUserName2.Text 'newUser2Name
            AppNames.Item("User2Password").RefersToRange.Value = frmSetUp.txtUserPassword2.Text 'newUser2Password
        Else
            If Len(oldUser2Name) > 0 Then
                MsgBox("The old user name or password you entered is not correct. Username2 and Password2 have not been changed.", MsgBoxStyle.Critical, "SimplifY")
            End If
        End If
        '=======================
        If createAccess3 Then
            AppNames.Item("User3Name").RefersToRange.Value = frmSetUp.txtUserName3.Text
            AppNames.Item("User3Password").RefersToRange.Value = frmSetUp.txtUserPassword3.Text
        Else
            If Len(oldUser3Name) > 0 Then
                MsgBox("The old user name or password you entered is not correct. Username3 and Password3 have not been changed.", MsgBoxStyle.Critical, "SimplifY")
            End If
        End If
        '=======================

        simplifY.Save()
    End Sub

End Module
