Imports Microsoft.Office.Interop

Partial Public Class frmParent
    Inherits System.Windows.Forms.Form

    'application colour scheme index

    Public Sub LoadReportsSubList_Banks()
        ' Finds the bank account row in the xx_ACCOUNT_ID range and lists its bank names in
        ' cboReports, between a prompt entry and a "Go back to Reports" entry.
        Dim cboCollection As ComboBox.ObjectCollection

        ' Only iFrom is used below, as the exact value searched for in the ID range.
        iFrom = 200000
        iTo = 200999

        rgFound = AppNames.Item("xx_ACCOUNT_ID").RefersToRange
        ' A match type of 0 asks for an exact match, and the result is a 1-based row within
        ' rgFound, so rgFound.Cells(iNo, …) reads that same row.
        iNo = AppFunction.Match(iFrom, rgFound, 0)

        cboCollection = cboReports.Items
        cboCollection.Clear()

        cboCollection.Add("Select Bank Account . . . . . .")

        ' When the matched row has something in its second column, up to 20 names are read from
        ' columns 2 to 21. Otherwise a single entry is taken from the cell just left of the range,
        ' because column 0 of a range is the column before its first.
        If Len(rgFound.Cells(iNo, 2).value) > 0 Then
            For ColCntr = 1 To 20
                ' Cells that compare equal to Nothing, such as empty ones, add no entry.
                If rgFound.Cells(iNo, ColCntr + 1).value = Nothing Then
                Else
                    ' Any name containing "Cash" is left out, so only the other accounts appear as
                    ' choices.
                    If Not rgFound.Cells(iNo, ColCntr + 1).value Like "*Cash*" Then
                        cboCollection.Add(rgFound.Cells(iNo, ColCntr + 1).value)
                    End If
                End If
            Next
        Else
            cboCollection.Add(rgFound.Cells(iNo, 0).value)
        End If

        cboCollection.Add("Go back to Reports")

        cboCollection = Nothing
        ' Index 0 selects the prompt, so no bank is chosen until the user picks one.
        cboReports.SelectedIndex = 0
        cboReportFrequency.Focus()

    End Sub

    ''' <summary>
    ''' Rebuilds the period list from scratch, with a prompt at index 0 and the four periods after
    ''' it.
    ''' </summary>
    Public Sub LoadReportFrequencies()
        Dim cboCollection As ComboBox.ObjectCollection

        cboCollection = cboReportFrequency.Items
        cboCollection.Clear()

        cboCollection.Add("Select A Period . . . .")
        cboCollection.Add("Week")
        cboCollection.Add("Month")
        cboCollection.Add("Quarter")
        cboCollection.Add("Year")

        ' Selecting index 0 runs cboReportFrequency_SelectedValueChanged. That handler writes 0 to
        ' the workbook's periodicity cell but loads no report, because it reloads only for indexes
        ' above 0.
        cboReportFrequency.SelectedIndex = 0
        cboCollection = Nothing

    End Sub

    ''' <summary>
    ''' Neither list is cleared first, so a second call would list each code twice.
    ''' </summary>
    Public Sub LoadCurrenciesCBO()
        Dim cboCollection As ComboBox.ObjectCollection

        cboCollection = cboCCY.Items
        cboCollection.Add("NGN")
        cboCollection.Add("USD")
        cboCollection.Add("GBP")
        cboCollection.Add("EUR")
        cboCollection.Add("YUAN")
        ' The first list has no prompt and starts on NGN with a rate of 1.0000.
        cboCCY.Text = "NGN"
        cboCollection = Nothing

        txtExchRate.Text = "1.0000"

        cboCollection = cboCurrencies.Items
        ' The prompt text is longer than four characters, so txtFXRate_Leave writes no rate while
        ' it is selected. "YUAN" is exactly four characters and passes that check.
        cboCollection.Add("Select A Currency. . . .")
        cboCollection.Add("USD")
        cboCollection.Add("GBP")
        cboCollection.Add("EUR")
        cboCollection.Add("YUAN")
        cboCurrencies.SelectedIndex = 0
        cboCollection = Nothing

        txtFXRate.Text = Nothing

    End Sub

    ''' <summary>
    ''' Switches the form to the wide transaction-list view and fills lvwPaper with the entries for
    ''' the current entity.
    ''' </summary>
    Private Sub imgList_Click(sender As System.Object, e As System.EventArgs) Handles imgList.Click
        blListEntriesView = True

        Me.Width = EXTENDED_WIDTH
        ToolStripStatusLabel1.Width = 1028

        LoadEntriesList()
        ManagePanels(True, True, False, False, False, False)
        ' Under Mono a ListView refilled while hidden shows its column titles again only when its
        ' header is laid out anew on screen.
        lvwPaper.HeaderStyle = ColumnHeaderStyle.None
        lvwPaper.HeaderStyle = ColumnHeaderStyle.Clickable
        lblBusinessDisplayName.Width = EXTENDED_WIDTH
        lblReportTitle.Width = EXTENDED_WIDTH

        ' With the report controls hidden below, the list is given the panel's full height.
        lvwPaper.Height = pnlPaper.Height

        With pnlReportControls
            .Visible = False
            .Dock = DockStyle.None
        End With

    End Sub

    Public Sub LoadEntriesList()
        Dim lstColumn As ColumnHeader
        Dim rgSort As Excel.Range
        Dim strTransDate As String

        ' The progress bar and status text are shown only after start-up. During initialisation
        ' the list is filled silently.
        If Not blInitialising Then
            With ProgressBar1
                .Visible = True
                .Value = ProgressBar1.Minimum
                .BackColor = lblReportTitle.BackColor
                .ForeColor = lvwPaper.BackColor
            End With
            ToolStripStatusLabel1.Text = "Loading your transaction entries, please wait . . . ."
        End If

        rgTarget = AppNames.Item("Area_Transactions").RefersToRange

        ' The sort area starts two columns left of Area_Transactions and is seven columns wider.
        ' For example, a 10-column area gives a 17-column range whose column 1 is two columns
        ' before the area.
        rgSort = rgTarget.Offset(, -2).Resize(, rgTarget.Columns.Count + 4 + 3)
        ' Rows are ordered by the three named key columns, all ascending. The range has no header
        ' row, so row 1 is sorted with the rest.
        rgSort.Sort(AppNames.Item("FirstColumn").RefersToRange, Excel.XlSortOrder.xlAscending, AppNames.Item("SecondColumn").RefersToRange, , Excel.XlSortOrder.xlAscending, AppNames.Item("ThirdColumn").RefersToRange, Excel.XlSortOrder.xlAscending, Excel.XlYesNoGuess.xlNo, , , Excel.XlSortOrientation.xlSortColumns, Excel.XlSortMethod.xlPinYin, Excel.XlSortDataOption.xlSortNormal, Excel.XlSortDataOption.xlSortNormal, Excel.XlSortDataOption.xlSortNormal)
        pnlEntry.Visible = False

        lvwPaper.Sort()

        With lvwPaper
            .Visible = False
            .Clear()
            .Sorting = System.Windows.Forms.SortOrder.Ascending
            .Width = 1046
            .View = View.Details
            .BeginUpdate()

            ' Headers come from row 0, the row above the range. Column 2 gets no header because it
            ' holds the entity ID, which is only used as a filter below.
            For ColCntr = 1 To rgSort.Columns.Count - 5

                If ColCntr = 2 Then
                Else

                    ' Columns 4, 5, 7, 8 and 9 are left aligned, and the rest are right aligned.
                    If ColCntr > 3 And ColCntr < 10 And ColCntr <> 6 Then
                        .Columns.Add(rgSort.Cells(0, ColCntr).value, 10, HorizontalAlignment.Left)
                    Else
                        .Columns.Add(rgSort.Cells(0, ColCntr).value, 10, HorizontalAlignment.Right)
                    End If

                    ' The bar's Value is set to the column number, so its Maximum must be at least
                    ' the column count. A value above Maximum makes the ProgressBar throw.
                    ProgressBar1.Value = ColCntr
                    Application.DoEvents()
                End If

            Next
            lstColumn = lvwPaper.Columns.Item(1)
            ' With Sorting set to Ascending, this sorter decides the display order of the items as
            ' they are added.
            lvwPaper.ListViewItemSorter = New ListViewComparer(1, SortOrder.Ascending)

            For RowCntr = 1 To rgSort.Rows.Count
                ' Only rows whose second column equals the i_ENTITY_ID value are listed.
                If rgSort.Cells(RowCntr, 2).value = AppNames.Item("i_ENTITY_ID").RefersToRange.Value Then
                    lvwItem = New ListViewItem
                    ' This striping follows worksheet row numbers. Rows skipped by the filter and
                    ' the sorter's reordering break the alternation, so it is redone by display
                    ' position below.
                    If (RowCntr Mod 2) = 0 Then
                        lvwItem.ForeColor = ColorTranslator.FromOle(AppColour1)
                        lvwItem.BackColor = ColorTranslator.FromOle(AppColour4)
                    Else
                        lvwItem.ForeColor = ColorTranslator.FromOle(AppColour1)
                        lvwItem.BackColor = ColorTranslator.FromOle(AppColour5)
                    End If
                    lvwItem.Text = rgSort.Cells(RowCntr, 1).value

                    ' The item text is column 1, so this loop adds one subitem per column from 3
                    ' on. It runs two columns past the header loop, so the last two subitems have
                    ' no header and do not show.
                    For ColCntr = 3 To rgSort.Columns.Count - 3
                        If Not (rgSort.Cells(RowCntr, ColCntr).value = Nothing) Then
                            If ColCntr = 3 Then
                                ' Column 3 holds the transaction date, shown in long date form.
                                strTransDate = FormatDateTime(CDate(rgSort.Cells(RowCntr, ColCntr).value), DateFormat.LongDate)
                                lvwItem.SubItems.Add(strTransDate)
                            Else
                                ' Columns from 10 on use "#", which gives whole numbers and shows
                                ' zero as empty. Column 6 uses "#,###.#0", so 1234.5 becomes
                                ' "1,234.50". Other columns show the raw cell value.
                                lvwItem.SubItems.Add(IIf(ColCntr >= 10, Format(rgSort.Cells(RowCntr, ColCntr).value, "#"), IIf(ColCntr = 6, Format(rgSort.Cells(RowCntr, ColCntr).value, "#,###.#0"), rgSort.Cells(RowCntr, ColCntr).value)))
                            End If

                        Else
                            ' An empty cell still gets a one-space subitem, so later values stay
                            ' under their own headers.
                            lvwItem.SubItems.Add(Space(1))
                        End If
                    Next

                    lvwPaper.Items.Add(lvwItem)

                    ' Only matching rows count here, so the bar steps when a listed row's
                    ' worksheet number is a multiple of 10. Like the report loader, it wraps to
                    ' Minimum rather than reaching Maximum.
                    If ((RowCntr Mod 10) = 0) Then
                        If ProgressBar1.Value + 1 < ProgressBar1.Maximum Then
                            ProgressBar1.Value = ProgressBar1.Value + 1
                        Else
                            ProgressBar1.Value = ProgressBar1.Minimum
                        End If
                        Application.DoEvents()
                    End If
                End If
            Next

            For ColCntr = 0 To .Columns.Count - 1
                .Columns.Item(ColCntr).Width = -2
            Next

            ' Restripes by final list position, so even rows get AppColour4 and odd rows get
            ' AppColour5 whatever their worksheet rows were.
            For RowCntr = 0 To .Items.Count - 1
                lvwItem = .Items.Item(RowCntr)
                If (RowCntr Mod 2) = 0 Then
                    lvwItem.ForeColor = ColorTranslator.FromOle(AppColour1)
                    lvwItem.BackColor = ColorTranslator.FromOle(AppColour4)
                Else
                    lvwItem.ForeColor = ColorTranslator.FromOle(AppColour1)
                    lvwItem.BackColor = ColorTranslator.FromOle(AppColour5)
                End If
            Next

            .EndUpdate()
            ' During initialisation the list stays hidden after loading.
            .Visible = Not blInitialising

        End With

        ProgressBar1.Visible = False
        ToolStripStatusLabel1.Text = ""
        pnlPaper.Width = 1058
        lblReportTitle.Text = GetReportTitle()
    End Sub

    Private Sub imgActions_Click(sender As Object, e As System.EventArgs) Handles imgActions.Click

        blListEntriesView = False
        LoadActionsList()
    End Sub

    Private Sub imgReports_Click(sender As System.Object, e As System.EventArgs) Handles imgReports.Click
        blListEntriesView = False
        Me.Width = EXTENDED_WIDTH
        ToolStripStatusLabel1.Width = 1028
        lblBusinessDisplayName.Width = EXTENDED_WIDTH
        lblReportTitle.Width = EXTENDED_WIDTH
        lblBusinessDisplayName.TextAlign = ContentAlignment.MiddleCenter

        ' The report controls are shown and the last used period is restored from the workbook.
        ManagePanels(True, True, True, True, False, False)
        pnlPaper.Width = 1058

        With lvwPaper
            .Visible = False
            .Clear()
            .Width = 1046
            .View = System.Windows.Forms.View.Details
            .Visible = True
        End With

        With pnlReportControls
            .Visible = True
        End With

        ' If the stored text matches a period item, that item becomes the selection. This can run
        ' cboReportFrequency_SelectedValueChanged before the check below.
        cboReportFrequency.Text = AppNames.Item("sPeriod").RefersToRange.Value

        ' A report is loaded only when both combo boxes are past their prompt entries.
        If cboReportFrequency.SelectedIndex > 0 And cboReports.SelectedIndex > 0 Then
            LoadReport()
        End If

    End Sub

    ''' <summary>
    ''' Lays the entry panel exactly over the paper panel and narrows the form to the standard
    ''' width.
    ''' </summary>
    Private Sub imgEntry_Click(sender As Object, e As System.EventArgs) Handles imgEntry.Click

        With pnlPaper
            pnlEntry.Left = .Left
            pnlEntry.Top = .Top
            pnlEntry.Width = .Width
        End With

        ManagePanels(False, True, False, False, False, True)
        Me.Width = STANDARD_WIDTH
        ToolStripStatusLabel1.Width = 467
        lblBusinessDisplayName.Width = STANDARD_WIDTH
        lblReportTitle.Width = STANDARD_WIDTH

        With pnlReportControls
            .Visible = False
            .Dock = DockStyle.None
        End With
        pnlEntry.BringToFront()
    End Sub

    Private Sub imgList_MouseHover(sender As Object, e As System.EventArgs) Handles imgList.MouseHover
        ToolStripStatusLabel1.Text = "View your past Entries"
    End Sub

    Private Sub imgList_MouseLeave(sender As Object, e As System.EventArgs) Handles imgList.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub imgActions_MouseHover(sender As Object, e As System.EventArgs) Handles imgActions.MouseHover
        ToolStripStatusLabel1.Text = "Carry Out Reporting Action"
    End Sub

    Private Sub imgActions_MouseLeave(sender As Object, e As System.EventArgs) Handles imgActions.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub imgReports_MouseHover(sender As Object, e As System.EventArgs) Handles imgReports.MouseHover
        ToolStripStatusLabel1.Text = "View your Reports"
    End Sub

    Private Sub imgReports_MouseLeave(sender As Object, e As System.EventArgs) Handles imgReports.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub imgColours_MouseHover(sender As Object, e As System.EventArgs) Handles imgColours.MouseHover
        ToolStripStatusLabel1.Text = "Rotate through App colour schemes"
    End Sub

    Private Sub imgColours_MouseLeave(sender As Object, e As System.EventArgs) Handles imgColours.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub imgEntry_MouseHover(sender As System.Object, e As System.EventArgs) Handles imgEntry.MouseHover
        ToolStripStatusLabel1.Text = "Enter new Transactions"
    End Sub

    Private Sub imgEntry_MouseLeave(sender As System.Object, e As System.EventArgs) Handles imgEntry.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    ''' <summary>
    ''' Returns 1 to 6 for the first checked option, in the order listed, or 0 when none is checked.
    ''' Select Case True takes the first Case whose condition is true.
    ''' </summary>
    Function SelectedWhichIndex() As Integer
        SelectedWhichIndex = 0
        Select Case True
            Case True = optAssets.Checked
                SelectedWhichIndex = 1
            Case True = optFinance.Checked
                SelectedWhichIndex = 2
            Case True = optOperations.Checked
                SelectedWhichIndex = 3
            Case True = optPeople.Checked
                SelectedWhichIndex = 4
            Case True = optPersonal.Checked
                SelectedWhichIndex = 5
            Case True = optSales.Checked
                SelectedWhichIndex = 6
        End Select
    End Function

    Private Sub cboWhat_Enter(sender As System.Object, e As System.EventArgs) Handles cboWhat.Enter
        ToolStripStatusLabel1.Text = "WHAT specific account the transaction belongs to"
        ' An empty result from SelectedWhich means no WHICH option is chosen yet, so the user is
        ' warned but focus is not moved.
        If SelectedWhich() = "" Then
            MsgBox("Please first select a WHICH option!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SimlifY")
        End If

    End Sub

    Private Sub cboWhat_MouseHover(sender As System.Object, e As System.EventArgs) Handles cboWhat.MouseHover
        ToolStripStatusLabel1.Text = "WHAT specific account the transaction belongs to"
    End Sub

    Private Sub cboWhat_MouseLeave(sender As System.Object, e As System.EventArgs) Handles cboWhat.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub cboReportFrequency_MouseHover(sender As System.Object, e As System.EventArgs) Handles cboReportFrequency.MouseHover
        ToolStripStatusLabel1.Text = "Select the reporting frequency"
    End Sub

    Private Sub cboReportFrequency_MouseLeave(sender As System.Object, e As System.EventArgs) Handles cboReportFrequency.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub pnlWhich_MouseHover(sender As System.Object, e As System.EventArgs) Handles pnlWhich.MouseHover
        ToolStripStatusLabel1.Text = "Choose WHICH aspect of your business."
    End Sub

    Private Sub pnlWhich_MouseLeave(sender As System.Object, e As System.EventArgs) Handles pnlWhich.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    ''' <summary>
    ''' Shift toggles the picker's allowed range. If the range currently starts at
    ''' InitialisationDate, it is narrowed to the back-posting window. Otherwise it is widened back
    ''' to InitialisationDate.
    ''' </summary>
    Private Sub txtWhen_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtWhen.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.ShiftKey Then
            With dtPicker
                If .MinDate = AppNames.Item("InitialisationDate").RefersToRange.Value Then
                    ' MaxDate is set to now before MinDate is raised, so MinDate never ends above
                    ' MaxDate, which the DateTimePicker rejects.
                    .MaxDate = Now
                    ' EoMonth(Now, -1) is the last day of the previous month, and adding 1 gives
                    ' the 1st of the current month. Before or on the cutoff day, EoMonth(Now, -2)
                    ' + 1 also opens the previous month. FromOADate converts the Excel serial
                    ' number into a DateTime.
                    If DatePart(DateInterval.Day, Now) > PREVIOUSMONTH_BACKPOST_CUTOFFDAY Then
                        .MinDate = DateTime.FromOADate(xlApp.WorksheetFunction.EoMonth(Now, -1) + 1)
                    Else
                        .MinDate = DateTime.FromOADate(xlApp.WorksheetFunction.EoMonth(Now, -2) + 1)
                    End If
                    txtWhen.Text = FormatDateTime(Now, DateFormat.LongDate)
                Else
                    .MinDate = AppNames.Item("InitialisationDate").RefersToRange.Value
                    .MaxDate = Now
                    txtWhen.Text = FormatDateTime(.MinDate, DateFormat.LongDate)
                End If
            End With
        End If
    End Sub

    Private Sub dtPicker_MouseHover(sender As Object, e As System.EventArgs) Handles dtPicker.MouseHover
        ToolStripStatusLabel1.Text = "Clik to select transaction date."
    End Sub

    Private Sub dtPicker_MouseLeave(sender As Object, e As System.EventArgs) Handles dtPicker.MouseLeave
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub dtPicker_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtPicker.ValueChanged
        ' Keeps the text box in step with the picker and returns focus to it.
        txtWhen.Text = FormatDateTime(dtPicker.Value, DateFormat.LongDate)
        txtWhen.Focus()
    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        'load entry screen
        If CheckLogin() Then
            LoadEntryScreen()
            LogEntry()
        End If
    End Sub

    ''' <summary>
    ''' The local iNo hides the form's iNo here.
    ''' </summary>
    Sub LogEntry()
        Dim iNo As Integer = 0

        With AppNames.Item("LogIns").RefersToRange
            ' A first cell equal to 0 starts the log at row 2. Otherwise the next free row follows
            ' the current region, so a 5-row region writes to row 6.
            If .Cells(1, 1).value = 0 Then
                iNo = 2
            Else
                iNo = .CurrentRegion.Rows.Count + 1
            End If

            ' Row numbers count from the top-left of the current region, which can start above the
            ' LogIns cell itself.
            With .CurrentRegion
                .Cells(iNo, 1) = txtUserName.Text
                .Cells(iNo, 2) = FormatDateTime(Now, DateFormat.GeneralDate)
            End With
        End With
    End Sub

    ''' <summary>
    ''' Tries three stored user name and password pairs in order and stops at the first one where
    ''' both match the displayed cell text. blUserName and blPassword are left holding the results
    ''' for the last pair tried.
    ''' </summary>
    Function CheckLogin() As Boolean
        With AppNames
            blUserName = txtUserName.Text = .Item("User1Name").RefersToRange.Text
            blPassword = txtPassword.Text = .Item("User1Password").RefersToRange.Text
            CheckLogin = blUserName And blPassword

            If Not CheckLogin Then
                blUserName = txtUserName.Text = .Item("User2Name").RefersToRange.Text
                blPassword = txtPassword.Text = .Item("User2Password").RefersToRange.Text
                CheckLogin = blUserName And blPassword

                If Not CheckLogin Then
                    blUserName = txtUserName.Text = .Item("User3Name").RefersToRange.Text
                    blPassword = txtPassword.Text = .Item("User3Password").RefersToRange.Text
                    CheckLogin = blUserName And blPassword
                End If
            End If
        End With
    End Function

    Sub LoadEntryScreen()

        With pnlPaper
            pnlEntry.Left = .Left
            pnlEntry.Top = .Top
            pnlEntry.Width = .Width
        End With

        ManagePanels(False, True, False, False, False, True)

        Me.Width = STANDARD_WIDTH
        ToolStripStatusLabel1.Width = 467

        With dtPicker
            ' The same back-posting window as the Shift toggle in txtWhen_KeyDown. When the day of
            ' the month is past the cutoff, only the current month is open.
            If DatePart(DateInterval.Day, Now) > PREVIOUSMONTH_BACKPOST_CUTOFFDAY Then
                .MinDate = DateTime.FromOADate(xlApp.WorksheetFunction.EoMonth(Now, -1) + 1)
            Else
                .MinDate = DateTime.FromOADate(xlApp.WorksheetFunction.EoMonth(Now, -2) + 1)
            End If
            .MaxDate = Now
            ' txtWhen shows the picker's value after the new range is applied.
            txtWhen.Text = FormatDateTime(.Value, DateFormat.LongDate)
        End With

    End Sub

    Private Sub optAssets_CheckedChanged(sender As Object, e As System.EventArgs) Handles optAssets.CheckedChanged
        ' CheckedChanged fires both when an option is checked and when it is cleared, so changing
        ' options can run LoadWhatList for the old option as well as the new one.
        LoadWhatList("Assets")
    End Sub

    Private Sub optFinance_CheckedChanged(sender As Object, e As System.EventArgs) Handles optFinance.CheckedChanged
        LoadWhatList("Finance")
    End Sub

    Private Sub optOperations_CheckedChanged(sender As Object, e As System.EventArgs) Handles optOperations.CheckedChanged
        LoadWhatList("Operations")
    End Sub

    Private Sub optPeople_CheckedChanged(sender As Object, e As System.EventArgs) Handles optPeople.CheckedChanged
        LoadWhatList("People")
    End Sub

    Private Sub optPersonal_CheckedChanged(sender As Object, e As System.EventArgs) Handles optPersonal.CheckedChanged
        LoadWhatList("Personal")
    End Sub

    Private Sub optSales_CheckedChanged(sender As Object, e As System.EventArgs) Handles optSales.CheckedChanged
        LoadWhatList("Sales")
    End Sub

    Private Sub cboWhat_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboWhat.KeyDown
        ' The first argument is True for the WHAT box and False in the HOW handler below. Insert
        ' passes True as the second argument and Delete passes False.
        If e.KeyCode = Keys.Insert Or e.KeyCode = Keys.Delete Then AddRemoveSubAccount(True, e.KeyCode = Keys.Insert)
    End Sub

    Private Sub cboHow_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboHow.KeyDown
        If e.KeyCode = Keys.Insert Or e.KeyCode = Keys.Delete Then AddRemoveSubAccount(False, e.KeyCode = Keys.Insert)
    End Sub


End Class
