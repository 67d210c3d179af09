' Loads an Excel report range into the lvwPaper list view and handles the report screen's
' controls. LoadReport takes the range chosen by SetSelectedReportRange, builds one column per
' range column with headings from the row above the range, and adds one list item per range row.
' Each cell is formatted through ReportColumnFormat, and the column to the left of the range marks
' each row's type for styling. Changing the frequency writes the workbook's periodicity name and
' then reloads. The save and mail handlers export seven named report ranges as one PDF, and both
' share the rgReports field.
Imports System.Linq
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports stdole

Partial Public Class frmParent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the list view from SelectedReportRange and then refreshes the currency controls and
    ''' title. If no range is selected it returns right after Clear, so the list stays empty and the
    ''' currency controls keep their old state.
    ''' </summary>
    Public Sub LoadReport()
        Dim bFXLoans As Boolean, bLeftAlign As Boolean
        Dim sRowType As String, xRange As String
        With lvwPaper
            .Clear()
            .Width = 1046
            .View = View.Details
            .GridLines = False

            'SlctdReportRange Range based on report and frequency
            '----------------------------------------------------
            SetSelectedReportRange()

            ' Exiting here comes before BeginUpdate, so no EndUpdate is needed on this path.
            If SelectedReportRange Is Nothing Then Exit Sub

            .BeginUpdate()
            .Sorting = Windows.Forms.SortOrder.None
            'get sheet name

            xRange = ""
            ' The range's defined name may be sheet-qualified, such as "Sheet1!xTrialBalance", so
            ' only the part after "!" is kept for the report tests below.
            xRange = CStr(SelectedReportRange.Name.name)
            If UBound(Split(xRange, "!", ,)) > 0 Then
                xRange = Split(xRange, "!", ,)(1)
            End If
            For ColCntr = 1 To SelectedReportRange.Columns.Count
                bLeftAlign = False
                'date columns
                If (UCase(xRange) = "XTRIALBALANCE" And (ColCntr <> 5)) Or (UCase(xRange) = "XTRIALBALANCE" And (ColCntr <> 8)) Or (UCase(xRange) <> "XTRIALBALANCE") Then
                    ' This InStr test is case-sensitive and uses xRange as it stands, not
                    ' upper-cased. Columns 1 and 4 of these three reports are label columns, so
                    ' they align left, while numbers align right.
                    bLeftAlign = (InStr("XBALANCESHEET XPROFITNLOSS XCASHFLOW ", xRange) > 0 And (ColCntr = 1 Or ColCntr = 4))
                    bLeftAlign = bLeftAlign Or (ColCntr = 2 And UCase(xRange) = "XTRIALBALANCE")
                    bLeftAlign = bLeftAlign Or (ColCntr <= 2 And UCase(xRange) = "XBANKRECONCILIATION") Or (ColCntr = 3 And UCase(xRange) = "XFIXEDASSETSSUMMARY")
                    ' Cells(0, ColCntr) is relative to the range, so it reads the row just above
                    ' it, and that row serves as the header row.
                    If Len(SelectedReportRange.Cells(0, ColCntr).value) > 0 Then
                        If IsDate(SelectedReportRange.Cells(0, ColCntr).value) Then
                            ' A date heading is shown in the form "Jan 5 2024". The width of 10 is
                            ' only temporary, because every column is resized after the rows are
                            ' loaded.
                            .Columns.Add(Format(SelectedReportRange.Cells(0, ColCntr).value, "MMM d yyyy"), 10, IIf(bLeftAlign, HorizontalAlignment.Left, HorizontalAlignment.Right))
                        Else
                            .Columns.Add(CStr(SelectedReportRange.Cells(0, ColCntr).value), 10, IIf(bLeftAlign, HorizontalAlignment.Left, HorizontalAlignment.Right))
                        End If
                    Else
                        .Columns.Add("")
                    End If
                End If
            Next ColCntr

            If UCase(cboReports.Text) = "TRIAL BALANCE" Then
                ProgressBar1.Visible = True
                ProgressBar1.BackColor = lblReportTitle.BackColor
                ProgressBar1.ForeColor = lvwPaper.BackColor
                ProgressBar1.Value = ProgressBar1.Minimum
                ToolStripStatusLabel1.Text = "Loading your trial balance, please wait . . . ."
            End If

            ' Each range row becomes one ListViewItem: column 1 supplies the item text and columns
            ' 2 onward supply subitems.
            For RowCntr = 1 To SelectedReportRange.Rows.Count
                Me.rgThis = SelectedReportRange.Cells(RowCntr, 1)
                If IsNumeric(Me.rgThis.Value) Then
                    ' Zero or blank rows are dropped from these reports by jumping past the
                    ' Items.Add call to the label at the end of the loop.
                    If Me.rgThis.Value = 0 And (UCase(cboReports.Text) = "TRIAL BALANCE" Or UCase(cboReports.Text) = "FIXED ASSETS SUMMARY") Then
                        GoTo SkipLineI
                    End If
                    lvwItem = New ListViewItem
                    lvwItem.Text = Format(Me.rgThis.Value, ReportColumnFormat(1))
                Else
                    If Len(Me.rgThis.Value) = 0 Then
                        If UCase(cboReports.Text) = "FIXED ASSETS SUMMARY" Then GoTo SkipLineI
                        lvwItem = New ListViewItem
                        lvwItem.Text = ""
                    Else
                        lvwItem = New ListViewItem
                        lvwItem.Text = Format(Me.rgThis.Value, ReportColumnFormat(1))
                    End If
                End If
                For ColCntr = 2 To SelectedReportRange.Columns.Count
                    If (UCase(xRange) = "XTRIALBALANCE" And (ColCntr <> 5)) Or (UCase(xRange) = "XTRIALBALANCE" And (ColCntr <> 8)) Or (UCase(xRange) <> "XTRIALBALANCE") Then
                        ' rgThis is a single cell, so Cells(1, ColCntr) reads column ColCntr of
                        ' the same row within the range.
                        If Len(rgThis.Cells(1, ColCntr).value) = 0 Then
                            lvwItem.SubItems.Add("")
                        Else
                            If Not IsNumeric(rgThis.Cells(1, ColCntr).value) Then
                                lvwItem.SubItems.Add(Format(rgThis.Cells(1, ColCntr).value, ""))
                                If (cboReports.Text = "Trial Balance" Or cboReports.Text = "Fixed Assets Summary") And RowCntr = SelectedReportRange.Rows.Count Then
                                    ' SubItems(0) holds the item text, so range column ColCntr
                                    ' maps to subitem index ColCntr - 1. The last row of these two
                                    ' reports is shown bold.
                                    lvwItem.SubItems(ColCntr - 1).Font = New System.Drawing.Font(.Font, FontStyle.Bold)
                                End If
                            Else
                                If rgThis.Cells(1, ColCntr).value <> 0 Then
                                    ' Without this, the list view draws every subitem in the
                                    ' item's own colours and font, and the per-cell styling below
                                    ' would not show.
                                    lvwItem.UseItemStyleForSubItems = False
                                    sRowType = ""
                                    ' An offset of -ColCntr from range column ColCntr lands one
                                    ' column left of the range, and that cell holds the row's type
                                    ' code.
                                    sRowType = rgThis.Cells(1, ColCntr).offset(columnoffset:=-ColCntr).value
                                    If cboReports.Text = "Financial Ratios" Then
                                        If sRowType = "P" Then
                                            ' Ratio rows marked P are shown as percentages, so
                                            ' 0.256 becomes "25.60%", and rows marked D are shown
                                            ' as plain decimals.
                                            lvwItem.SubItems.Add(Format(rgThis.Cells(1, ColCntr).value, "#.#0%"))
                                        ElseIf sRowType = "D" Then
                                            lvwItem.SubItems.Add(Format(rgThis.Cells(1, ColCntr).value, "##,##0.00"))
                                        End If
                                    Else
                                        lvwItem.SubItems.Add(Format(rgThis.Cells(1, ColCntr).value, ReportColumnFormat(ColCntr)))
                                    End If

                                    sRowType = ""
                                    sRowType = rgThis.Cells(1, ColCntr).offset(columnoffset:=-ColCntr).value
                                    ' Rows marked S are shown as subtotals: bold, in AppColour2 on
                                    ' AppColour3. Rows marked T are shown as totals: bold white on
                                    ' AppColour2.
                                    If sRowType = "S" Then
                                        lvwItem.SubItems(ColCntr - 1).ForeColor = ColorTranslator.FromOle(AppColour2)
                                        lvwItem.SubItems(ColCntr - 1).Font = New System.Drawing.Font(.Font, FontStyle.Bold)
                                        lvwItem.SubItems(ColCntr - 1).BackColor = ColorTranslator.FromOle(AppColour3)
                                    ElseIf sRowType = "T" Then
                                        lvwItem.SubItems(ColCntr - 1).BackColor = ColorTranslator.FromOle(AppColour2)
                                        lvwItem.SubItems(ColCntr - 1).ForeColor = Color.White
                                        lvwItem.SubItems(ColCntr - 1).Font = New System.Drawing.Font(.Font, FontStyle.Bold)
                                    End If
                                    If (cboReports.Text = "Trial Balance" Or cboReports.Text = "Fixed Assets Summary") And RowCntr = SelectedReportRange.Rows.Count Then
                                        lvwItem.SubItems(ColCntr - 1).Font = New System.Drawing.Font(.Font, FontStyle.Bold)
                                    End If
                                Else
                                    ' Numeric zeros are shown as blanks rather than as formatted
                                    ' zero values.
                                    lvwItem.SubItems.Add("")
                                End If
                            End If
                        End If
                    End If
                Next ColCntr
                'this is a loop through all records
                'write the item to the listview
                .Items.Add(lvwItem)
                If UCase(cboReports.Text) = "TRIAL BALANCE" And RowCntr Mod 10 = 0 Then
                    ' The bar advances one step every 10 rows and wraps back to Minimum at
                    ' Maximum, so it only signals activity, not real progress. DoEvents lets the
                    ' form repaint during a long trial balance load.
                    If ProgressBar1.Value + 1 < ProgressBar1.Maximum Then ProgressBar1.Value += 1 Else ProgressBar1.Value = ProgressBar1.Minimum
                    System.Windows.Forms.Application.DoEvents()
                End If
SkipLineI:    'So we can skip blank lines in TB & FAS
            Next RowCntr
            For ColCntr = 0 To .Columns.Count - 1
                ' A width of -2 makes the list view size each column to its heading, replacing the
                ' placeholder width of 10.
                .Columns(ColCntr).Width = -2
            Next

            .Sorting = Windows.Forms.SortOrder.None
            .FullRowSelect = True
            .EndUpdate()
        End With

        ' If the name is missing or the sum fails, bFXLoans stays False and the currency controls
        ' are hidden.
        On Error Resume Next
        ' The currency picker, the rate box and its label are shown only when the foreign-currency
        ' loan balances add up to more than zero.
        bFXLoans = AppFunction.Sum(AppNames.Item("Balances_Foreign_Currency_Loans").RefersToRange) > 0
        On Error GoTo 0

        cboCurrencies.Visible = bFXLoans
        cboCurrencies.SelectedIndex = 0
        txtFXRate.Visible = bFXLoans
        lblCurrencyRate.Visible = bFXLoans
        ProgressBar1.Visible = False
        ToolStripStatusLabel1.Text = ""

        lblReportTitle.Text = GetReportTitle()
        lvwPaper.Focus()
    End Sub

    ''' <summary>
    ''' Returns the VB Format pattern for a 1-based report column, chosen by the report name in
    ''' cboReports. An empty string leaves the value in its default text form. For example, Trial
    ''' Balance column 4 gives "#,###.00", so 1234.5 becomes "1,234.50".
    ''' </summary>
    Public Function ReportColumnFormat(ByVal iCol As Integer) As String
        Dim sTmp As String = ""

        Select Case cboReports.Text
            Case "Trial Balance"
                Select Case iCol
                    Case 1
                        sTmp = "#"
                    Case 2
                        sTmp = ""
                    ' Trial Balance columns beyond 10 match no case here and get an empty pattern.
                    Case 3, 4, 5, 6, 7, 8, 9, 10
                        sTmp = "#,###.00"
                End Select
            Case "Balance Sheet", "Profit & Loss", "Cash Flow"
                Select Case iCol
                    Case 1, 4
                        sTmp = ""
                    Case 2, 3
                        sTmp = "#,###.00"
                End Select
            Case "Financial Ratios"
                Select Case iCol
                    Case 1, 4
                        sTmp = ""
                    Case 2, 3
                        sTmp = "#,###.00"
                End Select
            Case "Fixed Assets Summary"
                Select Case iCol
                    Case 1
                        sTmp = "#"
                    Case 2
                        ' "Short Date" is a named format that follows the system's short date
                        ' setting.
                        sTmp = "Short Date"
                    Case 3
                        sTmp = ""
                    Case Is >= 4
                        sTmp = "#,###.00"
                End Select
            ' Reports not matched by their display name are told apart by the lower-cased defined
            ' name of SelectedReportRange, so that range must already be set. Any other report
            ' gets an empty pattern for every column.
            Case Else
                Dim sTmp1 As String, xRange1 As String
                sTmp1 = CStr(SelectedReportRange.Name.name)
                If UBound(Split(sTmp1, "!", ,)) > 0 Then
                    sTmp1 = Split(sTmp1, "!", ,)(1)
                End If
                xRange1 = LCase(sTmp1)
                Select Case xRange1
                    Case "xbankreconciliation"
                        Select Case iCol
                            Case Is <= 2
                                sTmp = ""
                            Case Is > 2
                                sTmp = "#,###.00"
                        End Select
                    Case "xinventorytracker"
                        Select Case iCol
                            Case 1
                                sTmp = "Short Date"
                            Case 2
                                sTmp = "#,###.00"
                            Case 3
                                sTmp = "Short Date"
                            Case Is >= 4
                                sTmp = "#,###.00"
                        End Select
                End Select
        End Select
        ReportColumnFormat = sTmp
    End Function

    Private Sub cboReports_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboReports.SelectedValueChanged
        If cboReportFrequency.Text Like "Select*" Then
            Exit Sub
        End If

        If cboReports.Text Like "Choose*" Then
            Exit Sub
        End If
    End Sub


    Private Sub cboReportFrequency_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboReportFrequency.SelectedValueChanged
        ' The new index is written to the workbook's periodicity cell before the range is
        ' reselected, so the workbook holds the new frequency when the report reloads. Index 0 and
        ' no selection (-1) write the value but do not reload.
        iNo = cboReportFrequency.SelectedIndex
        AppNames.Item("periodicity").RefersToRange.Value = iNo
        If iNo > 0 Then
            SetSelectedReportRange()
            LoadReport()
        End If
    End Sub
    ''' <summary>
    ''' Draws each column header as white Arial 8 bold on steel blue. A default StringFormat aligns
    ''' text near, so left-aligned headers need no extra case.
    ''' </summary>
    Private Sub lvwPaper_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lvwPaper.DrawColumnHeader
        Dim format1 As New StringFormat
        If e.Header.TextAlign = HorizontalAlignment.Center Then
            format1.Alignment = StringAlignment.Center
        ElseIf e.Header.TextAlign = HorizontalAlignment.Right Then
            format1.Alignment = StringAlignment.Far
        End If

        e.DrawBackground()
        e.Graphics.FillRectangle(Brushes.SteelBlue, e.Bounds)

        ' Draw the header text.
        Dim the_font As New System.Drawing.Font("Arial", 8, FontStyle.Bold)
        e.Graphics.DrawString(e.Header.Text, the_font, Brushes.White, e.Bounds, format1)
        ' The font and format are created on every header paint, so they are disposed here each
        ' time.
        the_font.Dispose()
        format1.Dispose()

    End Sub
    Private Sub txtFXRate_Leave(sender As Object, e As EventArgs) Handles txtFXRate.Leave
        Dim Ccy As String, Rate As Double
        Ccy = ""
        Rate = 0
        Ccy = cboCurrencies.Text
        ' A non-numeric entry leaves Rate at 0, and then nothing is written.
        If IsNumeric(txtFXRate.Text) Then Rate = CDbl(txtFXRate.Text)

        ' The rate is stored in a workbook name built from the currency code. For example, "USD"
        ' with "18.5" sets FXRateUSD to 18.5.
        If Ccy <> "" And Len(Ccy) <= 4 And Rate <> 0 Then
            AppNames.Item("FXRate" & Ccy).RefersToRange.Value = Rate
        End If
    End Sub


    ' Copy as PDF to Desktop
    Private Sub imgSave_Click(sender As Object, e As EventArgs) Handles imgSave.Click
        ' Index 0 of each combo is treated as no selection, so nothing is exported until both a
        ' frequency and a report are chosen.
        If cboReportFrequency.SelectedIndex = 0 Then Exit Sub
        If cboReports.SelectedIndex = 0 Then Exit Sub

        Dim sDeskTop As String, sMyReportsFile As String
        sDeskTop = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        ' The file goes on the desktop with a random six-digit number from the worksheet
        ' RandBetween function appended, giving a fresh file name on each export.
        sMyReportsFile = sDeskTop & "\SollaVex-SAApp Reports" & AppFunction.RandBetween(100000, 999999) & ".pdf"

        With AppNames
            ' Excel's Union accepts only ranges on one worksheet, so these seven names must all
            ' lie on the same sheet. The result is kept in rgReports, where the mail handler can
            ' reuse it.
            rgReports = xlApp.Union(.Item("YBALANCESHEET").RefersToRange, .Item("YPROFITNLOSS").RefersToRange, .Item("YCASHFLOW").RefersToRange, _
                                    .Item("YFINANCIALRATIOS").RefersToRange, .Item("YFIXEDASSETSSUMMARY").RefersToRange, .Item("YINVENTORYTRACKER").RefersToRange, _
                                    .Item("YBANKRECONCILIATION").RefersToRange)
        End With
        ' Quality 0 is Excel's standard quality. With IgnorePrintAreas False, any print areas on
        ' the sheet limit what is exported, and the PDF opens once it is written.
        rgReports.ExportAsFixedFormat(Type:=XlFixedFormatType.xlTypePDF, Filename:=sMyReportsFile, Quality:=0, IncludeDocProperties:=True, IgnorePrintAreas:=False, OpenAfterPublish:=True)
    End Sub
    ' Mail as PDF attachment
    Private Sub imgMail_Click(sender As Object, e As EventArgs) Handles imgMail.Click
        If cboReportFrequency.SelectedIndex = 0 Then Exit Sub
        If cboReports.SelectedIndex = 0 Then Exit Sub

        Dim sDeskTop As String, sMyReportsFile As String
        sDeskTop = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        sMyReportsFile = sDeskTop & "\SollaVex-SAApp Reports" & AppFunction.RandBetween(100000, 999999) & ".pdf"

        ' The union is built only if no earlier save or mail has already set rgReports.
        If rgReports Is Nothing Then
            With AppNames
                rgReports = xlApp.Union(.Item("YBALANCESHEET").RefersToRange, .Item("YPROFITNLOSS").RefersToRange, .Item("YCASHFLOW").RefersToRange, _
                                        .Item("YFINANCIALRATIOS").RefersToRange, .Item("YFIXEDASSETSSUMMARY").RefersToRange, .Item("YINVENTORYTRACKER").RefersToRange, _
                                        .Item("YBANKRECONCILIATION").RefersToRange)
            End With
        End If
        ' The PDF is not opened here, because it is handed straight to SendOutlookMail as an
        ' attachment path.
        rgReports.ExportAsFixedFormat(Type:=XlFixedFormatType.xlTypePDF, Filename:=sMyReportsFile, Quality:=0, IncludeDocProperties:=True, IgnorePrintAreas:=False, OpenAfterPublish:=False)
        Call SendOutlookMail(sMyReportsFile)
    End Sub

End Class
