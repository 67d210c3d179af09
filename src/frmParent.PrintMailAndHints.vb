' Prints a set of named Excel report ranges, emails a file through Outlook, and shows hints in the
' form's status bar for the data-entry, login and toolbar controls. The print and mail code reads
' workbook names through AppNames, and the mail code keeps the Outlook objects and message parts
' in variables declared outside its methods. Most hint handlers come in pairs: Enter or MouseHover
' writes a hint to ToolStripStatusLabel1 and MouseLeave clears it. A few handlers also check the
' entered data or open other screens. ListViewComparer sorts ListView rows by one column,
' comparing values as numbers, then as dates, then as text.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Public Class frmParent
    Inherits System.Windows.Forms.Form

    '''''''''''''''''''''''''''''''''''''''''''''''''' PRINTING ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>
    ''' Create a Union of all the ranges and print them out
    ''' </summary>
    Private Sub imgPrint_Click(sender As Object, e As EventArgs) Handles imgPrint.Click
        Dim sFolderPath, sFileName As String

        ' Only index 0 of either combo stops the print, so both a report frequency and a report
        ' must be chosen past the first entry.
        If cboReportFrequency.SelectedIndex = 0 Then Exit Sub
        If cboReports.SelectedIndex = 0 Then Exit Sub

        sFolderPath = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        sFileName = sFolderPath & "\SollaVex-SAApp Reports" & AppFunction.RandBetween(100000, 999999) & ".pdf"

        ' The seven named report ranges are merged into one Range with Application.Union so that a
        ' single print call sends all of them. Each name must exist in AppNames, or Item fails
        ' before anything prints.
        rgReports = xlApp.Union(AppNames.Item("YBALANCESHEET").RefersToRange, AppNames.Item("YPROFITNLOSS").RefersToRange, _
                               AppNames.Item("YCASHFLOW").RefersToRange, AppNames.Item("YFINANCIALRATIOS").RefersToRange, _
                               AppNames.Item("YFIXEDASSETSSUMMARY").RefersToRange, AppNames.Item("YINVENTORYTRACKER").RefersToRange, _
                               AppNames.Item("YBANKRECONCILIATION").RefersToRange)

        ' PrintOutEx is called with no arguments, so Excel uses its default printer, copies and
        ' page settings.
        rgReports.PrintOutEx()
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''' MAILING ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>
    ''' Send the created mailitem to some specified address - NOTE: each user has his own default 'mailing address' which may be changed -
    ''' but there is a COMMON mailing address which is GLOBAL - THAT is normally always present in the user's address-book as ' SAApp Reports'
    ''' </summary>
    Public Sub SendOutlookMail(sFile As String)
        Dim sEMailDefaultAddress As String = ""

        ' The value in the REPORT_MAILING_ADDRESS named cell is only offered as the default
        ' answer, and the user may replace it.
        sEMailDefaultAddress = AppNames.Item("REPORT_MAILING_ADDRESS").RefersToRange.Value
        sEMailAddress = InputBox("Please enter the receiver's email address", "SollaVex-SAApp", sEMailDefaultAddress)

        ' InputBox returns an empty string both when the user cancels and when the box is cleared,
        ' so either one ends the method before Outlook is started.
        If sEMailAddress = vbNullString Then Exit Sub

        ' A new Outlook.Application is created only after an address has been accepted.
        OLApp = New Outlook.Application()
        sAttachmentFile = sFile

        ' Cancelling the subject or body prompt does not stop the send; the mail then goes out
        ' with an empty subject or body.
        sSubject = InputBox("Please enter your email's subject", "SollaVex-SAApp", "SollaVex-SAApp Reports")
        sBody = InputBox("Please enter your email's bodytext", "SollaVex-SAApp")

        miOL = OLApp.CreateItem(Outlook.OlItemType.olMailItem)

        ' The typed text is added as given and is not checked as an address here; its Type is then
        ' set to To.
        recptOL = miOL.Recipients.Add(sEMailAddress)
        recptOL.Type = Outlook.OlMailRecipientType.olTo

        With miOL
            .Subject = sSubject
            .Body = sBody
            .Importance = Outlook.OlImportance.olImportanceHigh
            ' A missing or blank attachment path does not stop the send; the mail is simply sent
            ' with no attachment.
            If FileExists(sAttachmentFile) Then .Attachments.Add(sAttachmentFile)

            ' Outlook collections start at 1, so Item(1) is the first account in the profile, and
            ' every mail from here is sent from that account. Send then sends it at once without
            ' showing it to the user.
            .SendUsingAccount = OLApp.Session.Accounts.Item(1)
            .Send()
        End With
    End Sub

    ''' <summary>
    ''' Check if a necessary file does exist or not
    ''' </summary>
    ''' <param name="FileFullPath"></param> is the full path of the file to be checked
    ''' <returns></returns> Boolean
    Private Function FileExists(ByVal FileFullPath As String) As Boolean
        ' Blank and whitespace-only paths return False here, before FileInfo is built, because
        ' FileInfo rejects an empty path with an exception.
        If Trim(FileFullPath) = "" Then
            Return False
        Else
            ' FileInfo.Exists gives False for a folder or a path that cannot be read, rather than
            ' throwing.
            Return New System.IO.FileInfo(FileFullPath).Exists
        End If
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' INPUT AID '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub txtWhen_TextChanged(sender As Object, e As EventArgs) Handles txtWhen.TextChanged
        ' Text that is not yet a full date leaves the colour as it was, so partial typing does not
        ' flicker the box.
        If Not IsDate(txtWhen.Text) Then Exit Sub

        ' A date before today gets AppColour2, and today or later gets AppColour4. For example,
        ' typing yesterday's date turns the box to AppColour2, and today's date to AppColour4.
        If CType(txtWhen.Text, Date) < Date.Today Then txtWhen.BackColor = ColorTranslator.FromOle(AppColour2) Else _
            txtWhen.BackColor = ColorTranslator.FromOle(AppColour4)
    End Sub

    ''' <summary>
    ''' The HowMuch check runs on each entry into cboHow, so the warning shows every time until a
    ''' number is typed.
    ''' </summary>
    Private Sub cboHow_Enter(sender As Object, e As EventArgs) Handles cboHow.Enter
        ToolStripStatusLabel1.Text = "HOW the transaction money was received or paid"
        ' Or does not short-circuit, but both tests are safe on any text. An empty box fails
        ' IsNumeric as well, so it would be caught even without the first test.
        If txtHowMuch.Text = "" Or Not IsNumeric(txtHowMuch.Text) Then MsgBox("Please enter a numerical value in the HowMuch box!", MsgBoxStyle.Critical, "SollaVex-SAApp")
    End Sub

    ''' <summary>
    ''' The hover text matches the Enter text, so mouse and keyboard users see the same hint.
    ''' </summary>
    Private Sub cboHow_MouseHover(sender As Object, e As EventArgs) Handles cboHow.MouseHover
        ToolStripStatusLabel1.Text = "HOW the transaction money was received or paid"
    End Sub

    Private Sub cboHow_MouseLeave(sender As Object, e As EventArgs) Handles cboHow.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub cmdSaveEntry_MouseLeave(sender As Object, e As EventArgs) Handles cmdSaveEntry.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub cmdNext_MouseLeave(sender As Object, e As EventArgs) Handles cmdNext.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub cmdPrevious_MouseLeave(sender As Object, e As EventArgs) Handles cmdPrevious.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub imgSave_MouseHover(sender As Object, e As EventArgs) Handles imgSave.MouseHover
        ToolStripStatusLabel1.Text = "Save current period's reports to PDF"
    End Sub

    Private Sub imgSave_MouseLeave(sender As Object, e As EventArgs) Handles imgSave.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub imgMail_MouseHover(sender As Object, e As EventArgs) Handles imgMail.MouseHover
        ToolStripStatusLabel1.Text = "EMail current period's reports"
    End Sub

    Private Sub imgMail_MouseLeave(sender As Object, e As EventArgs) Handles imgMail.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub txtWhen_Enter(sender As Object, e As EventArgs) Handles txtWhen.Enter
        ToolStripStatusLabel1.Text = "WHEN (the date) the transaction was carried out"
    End Sub

    Private Sub txtWhen_MouseHover(sender As Object, e As EventArgs) Handles txtWhen.MouseHover
        ToolStripStatusLabel1.Text = "WHEN (the date) the transaction was carried out"
    End Sub

    Private Sub txtWhen_MouseLeave(sender As Object, e As EventArgs) Handles txtWhen.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub txtWho_Enter(sender As Object, e As EventArgs) Handles txtWho.Enter
        ToolStripStatusLabel1.Text = "WHO was the other party (company or person) to the transaction"
    End Sub

    Private Sub txtWho_MouseHover(sender As Object, e As EventArgs) Handles txtWho.MouseHover
        ToolStripStatusLabel1.Text = "WHO was the other party (company or person) to the transaction"
    End Sub

    Private Sub txtWho_MouseLeave(sender As Object, e As EventArgs) Handles txtWho.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub txtWhy_Enter(sender As Object, e As EventArgs) Handles txtWhy.Enter
        ToolStripStatusLabel1.Text = "WHY - useful notes or description of the transaction"
    End Sub

    Private Sub txtWhy_MouseHover(sender As Object, e As EventArgs) Handles txtWhy.MouseHover
        ToolStripStatusLabel1.Text = "WHY - useful notes or description of the transaction"
    End Sub

    Private Sub txtWhy_MouseLeave(sender As Object, e As EventArgs) Handles txtWhy.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub txtHowMuch_Enter(sender As Object, e As EventArgs) Handles txtHowMuch.Enter
        ToolStripStatusLabel1.Text = "HOW MUCH was paid or received in the transaction"
    End Sub

    Private Sub txtHowMuch_MouseHover(sender As Object, e As EventArgs) Handles txtHowMuch.MouseHover
        ToolStripStatusLabel1.Text = "HOW MUCH was paid or received in the transaction"
    End Sub

    Private Sub txtHowMuch_MouseLeave(sender As Object, e As EventArgs) Handles txtHowMuch.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    ''' <summary>
    ''' txtFXRate and txtExchRate show the same exchange-rate hint.
    ''' </summary>
    Private Sub txtFXRate_Enter(sender As Object, e As EventArgs) Handles txtFXRate.Enter
        ToolStripStatusLabel1.Text = "Enter the exchange rate for the selected currency"
    End Sub

    Private Sub txtFXRate_MouseHover(sender As Object, e As EventArgs) Handles txtFXRate.MouseHover
        ToolStripStatusLabel1.Text = "Enter the exchange rate for the selected currency"
    End Sub

    Private Sub txtFXRate_MouseLeave(sender As Object, e As EventArgs) Handles txtFXRate.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub txtExchRate_Enter(sender As Object, e As EventArgs) Handles txtExchRate.Enter
        ToolStripStatusLabel1.Text = "Enter the exchange rate for the selected currency"
    End Sub

    Private Sub txtExchRate_MouseHover(sender As Object, e As EventArgs) Handles txtExchRate.MouseHover
        ToolStripStatusLabel1.Text = "Enter the exchange rate for the selected currency"
    End Sub

    Private Sub txtExchRate_MouseLeave(sender As Object, e As EventArgs) Handles txtExchRate.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub optSales_MouseHover(sender As Object, e As EventArgs) Handles optSales.MouseHover
        ToolStripStatusLabel1.Text = "Select SALES option for sales, revenues or other incoming monies "
    End Sub

    Private Sub optSales_MouseLeave(sender As Object, e As EventArgs) Handles optSales.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub optPersonal_MouseHover(sender As Object, e As EventArgs) Handles optPersonal.MouseHover
        ToolStripStatusLabel1.Text = "Select PERSONAL option for activities relating to you as the business owner(s)"
    End Sub

    Private Sub optPersonal_MouseLeave(sender As Object, e As EventArgs) Handles optPersonal.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub optPeople_MouseHover(sender As Object, e As EventArgs) Handles optPeople.MouseHover
        ToolStripStatusLabel1.Text = "Select PEOPLE option for expenses relating to your workers"
    End Sub

    Private Sub optPeople_MouseLeave(sender As Object, e As EventArgs) Handles optPeople.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub optOperations_MouseHover(sender As Object, e As EventArgs) Handles optOperations.MouseHover
        ToolStripStatusLabel1.Text = "OPERATIONS option for operational activities like rent, repairs, etc"
    End Sub

    Private Sub optOperations_MouseLeave(sender As Object, e As EventArgs) Handles optOperations.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub optFinance_MouseHover(sender As Object, e As EventArgs) Handles optFinance.MouseHover
        ToolStripStatusLabel1.Text = "FINANCE option for activities like loans, capital, debtors and creditors"
    End Sub

    Private Sub optFinance_MouseLeave(sender As Object, e As EventArgs) Handles optFinance.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub optAssets_MouseHover(sender As Object, e As EventArgs) Handles optAssets.MouseHover
        ToolStripStatusLabel1.Text = "ASSETS option for longer term assets like equipment, motor vehicles, etc"
    End Sub

    Private Sub optAssets_MouseLeave(sender As Object, e As EventArgs) Handles optAssets.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    ''' <summary>
    ''' The setup screen cannot be opened while pnlOpening is showing.
    ''' </summary>
    Private Sub imgLogo_DoubleClick(sender As Object, e As EventArgs) Handles imgLogo.DoubleClick
        If pnlOpening.Visible Then Exit Sub

        ' Each double-click creates and shows a new non-modal frmSetUp, so several copies can be
        ' open at once.
        Dim f As New frmSetUp
        f.Show()
    End Sub

    Private Sub imgLogo_MouseHover(sender As Object, e As EventArgs) Handles imgLogo.MouseHover
        ToolStripStatusLabel1.Text = "Double click on the SollaVex-SAApp logo to show the SetUp screen"
    End Sub

    Private Sub imgLogo_MouseLeave(sender As Object, e As EventArgs) Handles imgLogo.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub txtUserName_Enter(sender As Object, e As EventArgs) Handles txtUserName.Enter
        ' UsingDefaultUsers is asked again on each Enter and hover, so the hint follows the
        ' current user setup rather than the setup at load time.
        If UsingDefaultUsers() Then ToolStripStatusLabel1.Text = "Please enter the default user name - any number from 1 to 3" _
            Else ToolStripStatusLabel1.Text = "Please enter your user name "
    End Sub

    Private Sub txtUserName_MouseHover(sender As Object, e As EventArgs) Handles txtUserName.MouseHover
        If UsingDefaultUsers() Then ToolStripStatusLabel1.Text = "Please enter the default user name - any number from 1 to 3" _
            Else ToolStripStatusLabel1.Text = "Please enter your user name "
    End Sub

    Private Sub txtUserName_MouseLeave(sender As Object, e As EventArgs) Handles txtUserName.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub txtPassword_Enter(sender As Object, e As EventArgs) Handles txtPassword.Enter
        If UsingDefaultUsers() Then ToolStripStatusLabel1.Text = "Please enter the default user password - same as the user name." _
            Else ToolStripStatusLabel1.Text = "Please enter your user password "
    End Sub

    Private Sub txtPassword_MouseHover(sender As Object, e As EventArgs) Handles txtPassword.MouseHover
        If UsingDefaultUsers() Then ToolStripStatusLabel1.Text = "Please enter the default user password - same as the user name." _
            Else ToolStripStatusLabel1.Text = "Please enter your user password "
    End Sub

    Private Sub txtPassword_MouseLeave(sender As Object, e As EventArgs) Handles txtPassword.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub imgPrint_MouseHover(sender As Object, e As EventArgs) Handles imgPrint.MouseHover
        ToolStripStatusLabel1.Text = "Print current period's reports "
    End Sub

    Private Sub imgPrint_MouseLeave(sender As Object, e As EventArgs) Handles imgPrint.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    ''' <summary>
    ''' Each double-click flips blBackShift between its two values.
    ''' </summary>
    Private Sub lblBusinessDisplayName_DoubleClick(sender As Object, e As EventArgs) Handles lblBusinessDisplayName.DoubleClick
        blBackShift = Not blBackShift 'toggle it
        ' ManageColours is called after the flip, so it sees the new value of blBackShift.
        ManageColours()
    End Sub

    Private Sub txtWhen_Validated(sender As Object, e As EventArgs) Handles txtWhen.Validated

    End Sub

End Class

''' <summary>
''' Sorts ListView rows by the text of one sub-item column, in the order given when the comparer is
''' built.
''' </summary>
Friend Class ListViewComparer
    Implements IComparer
    ' Compare the items in a column.
    Private m_ColumnNumber As Integer
    ''' <summary>
    ''' Any value other than Ascending, including None, takes the descending branch in Compare.
    ''' </summary>
    Private m_SortOrder As System.Windows.Forms.SortOrder
    ' The class constructor passes in the column number and sort order.
    Public Sub New(ByVal column_number As Integer, ByVal sort_order As System.Windows.Forms.SortOrder)
        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub
    ' Compare the items in a column.
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' x and y are converted implicitly to ListViewItem, so any other object passed in fails
        ' the conversion.
        Dim item_x As System.Windows.Forms.ListViewItem = x
        Dim item_y As System.Windows.Forms.ListViewItem = y
        ' Get the sub-item values.
        Dim string_x As String
        ' A row with fewer sub-items than the column number is compared as an empty string. Empty
        ' text is neither numeric nor a date, so that pair falls through to the text comparison,
        ' and in ascending order the empty value sorts first.
        If item_x.SubItems.Count <= m_ColumnNumber Then
            string_x = ""
        Else
            string_x = item_x.SubItems(m_ColumnNumber).Text
        End If
        Dim string_y As String
        If item_y.SubItems.Count <= m_ColumnNumber Then
            string_y = ""
        Else
            string_y = item_y.SubItems(m_ColumnNumber).Text
        End If
        ' Compare them.
        If m_SortOrder = System.Windows.Forms.SortOrder.Ascending Then
            ' Both values must pass the test for a typed comparison; if only one is numeric, the
            ' pair is compared as text. For example, "10" against "9" compares as 10 > 9, while as
            ' text "10" would sort before "9".
            If IsNumeric(string_x) And IsNumeric(string_y) Then
                Dim x_dbl As Double = CDbl(string_x)
                Dim y_dbl As Double = CDbl(string_y)
                Return x_dbl.CompareTo(y_dbl)
            ElseIf IsDate(string_x) And IsDate(string_y) Then
                Dim date_x As DateTime = DateTime.Parse(string_x)
                Dim date_y As DateTime = DateTime.Parse(string_y)
                Return date_x.CompareTo(date_y)
            Else
                ' String.Compare without options compares by culture and with case.
                Return String.Compare(string_x, string_y)
            End If
        Else
            ' Return the inverse of the ascending comparison result.
            If IsNumeric(string_x) And IsNumeric(string_y) Then
                ' The descending order is built by swapping the two operands rather than negating
                ' the result, so equal values still return 0.
                Dim x_dbl As Double = CDbl(string_y)
                Dim y_dbl As Double = CDbl(string_x)
                Return x_dbl.CompareTo(y_dbl)
            ElseIf IsDate(string_x) And IsDate(string_y) Then
                Dim date_x As DateTime = DateTime.Parse(string_y)
                Dim date_y As DateTime = DateTime.Parse(string_x)
                Return date_x.CompareTo(date_y)
            Else
                Return String.Compare(string_y, string_x)
            End If
        End If
    End Function
End Class
