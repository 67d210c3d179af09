' Drives the main form's colours, panels and combo lists from named ranges in the connected Excel
' workbook, read through AppNames and AppFunction. The constructor runs ConnectExcel, reads the
' start date, period and display name, and shows only the opening-balance panel. It then fills the
' combos and calls ManageColours, which picks a palette entry from the COLOURS range and hands
' five colours to ColourAppControls. blInitialising is True during construction so the stored
' colour is kept rather than stepped, and blBackShift sets the stepping direction and the banner
' colour. SelectedWhich and LoadWhatList link the option buttons and the date box to the "…List"
' ranges that feed cboWhat.
Option Explicit On

Imports simplifYApp.clsConstants
Imports Microsoft.Office.Interop
Imports System.Globalization
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class frmParent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Converts the five AppColour OLE values with ColorTranslator.FromOle and applies them to
    ''' every control. It reads only those fields, so ManageColours must set them before this runs.
    ''' </summary>
    Public Sub ColourAppControls()
        With Me
            .BackColor = Color.White
            .lblWelcome.ForeColor = ColorTranslator.FromOle(Me.AppColour1)
            .cmdSaveEntry.BackColor = ColorTranslator.FromOle(Me.AppColour1)

            With .cboReports
                .BackColor = .BackColor
                .ForeColor = ColorTranslator.FromOle(Me.AppColour1)
            End With
            .lblHow.ForeColor = ColorTranslator.FromOle(Me.AppColour1)
            ' The other headings copy lblHow's colour, so changing the previous line recolours all
            ' of them.
            .lblHowMuch.ForeColor = .lblHow.ForeColor
            .lblWhy.ForeColor = .lblHow.ForeColor
            .lblWhat.ForeColor = .lblHow.ForeColor
            .lblWho.ForeColor = .lblHow.ForeColor
            .lblWhen.ForeColor = .lblHow.ForeColor
            .lblWhich.ForeColor = .lblHow.ForeColor
            .lblBanner.ForeColor = .lblHow.ForeColor

            ' blBackShift switches the name banner to AppColour2. The status strip label copies
            ' the banner on the next line so both stay matched.
            .lblBusinessDisplayName.BackColor = ColorTranslator.FromOle(IIf(blBackShift, AppColour2, AppColour1))

            .ToolStripStatusLabel1.BackColor = lblBusinessDisplayName.BackColor
            .ToolStripStatusLabel1.ForeColor = Color.White

            With .lblReportTitle
                .BackColor = ColorTranslator.FromOle(Me.AppColour1)
                ' lblBusinessDisplayName's ForeColor is never set in this method, so the title
                ' text follows whatever colour that label already has.
                .ForeColor = lblBusinessDisplayName.ForeColor
            End With

            'Entry Fields
            With .txtWhen
                .BackColor = ColorTranslator.FromOle(AppColour4)
                .ForeColor = ColorTranslator.FromOle(Me.AppColour1)
            End With

            With .cboWhat
                .BackColor = ColorTranslator.FromOle(AppColour4)
                .ForeColor = ColorTranslator.FromOle(Me.AppColour1)
            End With

            With .txtHowMuch
                .BackColor = ColorTranslator.FromOle(AppColour4)
                .ForeColor = ColorTranslator.FromOle(Me.AppColour1)
            End With

            With .cboHow
                .BackColor = ColorTranslator.FromOle(AppColour4)
                .ForeColor = ColorTranslator.FromOle(Me.AppColour1)
            End With

            With .txtWho
                .BackColor = ColorTranslator.FromOle(AppColour4)
                .ForeColor = ColorTranslator.FromOle(Me.AppColour1)
            End With

            With .txtWhy
                .BackColor = ColorTranslator.FromOle(AppColour4)
                .ForeColor = ColorTranslator.FromOle(Me.AppColour1)
            End With

            .pnlPaper.BackColor = .BackColor

            .pnlEntry.BackColor = ColorTranslator.FromOle(Me.AppColour3)
            ' pnlWhich, the option buttons and the currency labels take the entry panel's
            ' background so they blend into it.
            .pnlWhich.BackColor = .pnlEntry.BackColor
            .pnlWhich.ForeColor = ColorTranslator.FromOle(Me.AppColour2)

            .optSales.BackColor = .pnlWhich.BackColor
            .optAssets.BackColor = .pnlWhich.BackColor
            .optPeople.BackColor = .pnlWhich.BackColor
            .optPersonal.BackColor = .pnlWhich.BackColor
            .optOperations.BackColor = .pnlWhich.BackColor
            .optFinance.BackColor = .pnlWhich.BackColor
            .optSales.ForeColor = ColorTranslator.FromOle(AppColour1)
            .optAssets.ForeColor = .optSales.ForeColor
            .optPeople.ForeColor = .optSales.ForeColor
            .optPersonal.ForeColor = .optSales.ForeColor
            .optOperations.ForeColor = .optSales.ForeColor
            .optFinance.ForeColor = .optSales.ForeColor

            .lblCurrencyRate.ForeColor = ColorTranslator.FromOle(Me.AppColour1)
            .lblCCY.BackColor = .pnlWhich.BackColor
            .lblExchRate.BackColor = .pnlWhich.BackColor
            .lblExchRate.ForeColor = ColorTranslator.FromOle(Me.AppColour1)
            .lblCCY.ForeColor = ColorTranslator.FromOle(Me.AppColour1)
            With .cboCCY
                .BackColor = ColorTranslator.FromOle(AppColour4)
                .ForeColor = ColorTranslator.FromOle(AppColour1)
            End With
            With .txtExchRate
                .BackColor = ColorTranslator.FromOle(AppColour4)
                .ForeColor = ColorTranslator.FromOle(AppColour1)
            End With

            'PAPER
            .lvwPaper.ForeColor = ColorTranslator.FromOle(Me.AppColour1)
            .lvwPaper.BackColor = ColorTranslator.FromOle(Me.AppColour5)
            .lvwPaper.BorderStyle = BorderStyle.FixedSingle
            'Paper Controls
            .pnlReportControls.BackColor = .BackColor
            .cboReportFrequency.BackColor = Color.White
            .cboReportFrequency.ForeColor = .lvwPaper.ForeColor

            .txtFXRate.BackColor = .lvwPaper.BackColor

            .cboCurrencies.BackColor = Color.White
            .cboCurrencies.ForeColor = .lvwPaper.ForeColor

            ' These settings come after the earlier cboReports block, so the report combo ends
            ' with a white background.
            .cboReports.BackColor = Color.White
            .cboReports.ForeColor = .lvwPaper.ForeColor

            .txtFXRate.BackColor = Color.White
            .txtFXRate.ForeColor = .lvwPaper.ForeColor
            'CALENDAR
            .dtPicker.CalendarMonthBackground = .lvwPaper.BackColor
            .dtPicker.CalendarTitleBackColor = ColorTranslator.FromOle(Me.AppColour1)
            .dtPicker.CalendarTrailingForeColor = ColorTranslator.FromOle(Me.AppColour2)
            .dtPicker.CalendarForeColor = .lvwPaper.ForeColor
            .dtPicker.CalendarTitleForeColor = ColorTranslator.FromOle(Me.AppColour5)

        End With

    End Sub
    ''' <summary>
    ''' Reads the colour names from COLOURS and the current choice from SelectedColour, then finds
    ''' its 1-based position. Outside initialisation it steps one place with wraparound, writes the
    ''' new name back and loads five colours from the cells below it.
    ''' </summary>
    Public Sub ManageColours()
        rgColourOptions = Nothing
        rgSelectedColour = Nothing
        NoColours = 0
        iColour = 0

        With AppNames
            rgColourOptions = .Item("COLOURS").RefersToRange
            rgSelectedColour = .Item("SelectedColour").RefersToRange
        End With

        ' The count is used as the number of choices along row 1 (Cells(1, i)), so COLOURS is read
        ' as a single row of names.
        NoColours = rgColourOptions.Cells.Count

        ' Match raises an error when the stored name is not in the list; the assignment is then
        ' skipped and iColour stays 0.
        On Error Resume Next
        iColour = AppFunction.Match(rgSelectedColour.Value, rgColourOptions, 0)
        On Error GoTo 0

        If Not blInitialising Then

            ' Example with 6 colours: stepping forward from 6 gives 7, which wraps to 1, and
            ' stepping back from 1 gives 0, which wraps to 6. A failed match (0) steps forward to
            ' 1, or back to -1 and then to 6.
            iColour += IIf(blBackShift, -1, 1)

            If iColour < 1 Then
                iColour = NoColours
            Else
                If iColour > NoColours Then
                    iColour = 1
                End If
            End If
        Else
            ' During construction the stored colour is kept; only a failed match falls back to the
            ' last entry.
            If iColour <= 0 Then
                iColour = NoColours
            End If

        End If

        ' Writing the chosen name back lets the next call, and the next session, start from this
        ' colour.
        rgSelectedColour.Value = rgColourOptions.Cells(1, iColour)

        ' Cells(2..6, 1) are relative to the chosen name cell, so the five swatches sit in the
        ' five rows directly under it. Their Interior.Color values are the OLE colours that
        ' ColourAppControls converts.
        With rgColourOptions.Cells(1, iColour)
            Me.AppColour1 = .cells(2, 1).interior.color
            Me.AppColour2 = .cells(3, 1).interior.color
            Me.AppColour3 = .cells(4, 1).interior.color
            Me.AppColour4 = .cells(5, 1).interior.color
            Me.AppColour5 = .cells(6, 1).interior.color
        End With

        ColourAppControls()

    End Sub
    ''' <summary>
    ''' Returns the checked group's name, or "" when no option is checked. Finance dated exactly on
    ''' initialisationDate becomes "iFinance". If CDate fails on txtWhen, the handler jumps to
    ''' FoundIt and returns "Finance", because strWhich was already set.
    ''' </summary>
    Public Function SelectedWhich() As String

        'WHICH payment Group Option is selected?
        Dim strWhich As String
        On Error GoTo FoundIt

        strWhich = ""

        ' Select Case True takes the first Case whose Checked is True, in the order listed.
        Select Case True
            Case optAssets.Checked
                Return "Assets"
            Case optFinance.Checked
                strWhich = "Finance"
                'Check initialisation date!
                If CDate(txtWhen.Text) = AppNames.Item("initialisationDate").RefersToRange.Value() Then
                    Return "i" & strWhich
                End If
            Case optOperations.Checked
                Return "Operations"
            Case optPeople.Checked
                Return "People"
            Case optPersonal.Checked
                Return "Personal"
            Case optSales.Checked
                strWhich = "Sales"
        End Select

FoundIt:
        Return strWhich

    End Function
    ''' <summary>
    ''' Refills cboWhat from the named range strWhich &amp; "List", or "iFinanceList" for Finance
    ''' dated on or before initialisationDate. cboHow is enabled only for dates after
    ''' initialisationDate. CDate on txtWhen raises an error here if the text is not a date.
    ''' </summary>
    Public Sub LoadWhatList(ByVal strWhich As String)

        '   1. CLEAR WHAT LIST
        cboWhat.Items.Clear()
        cboWhat.Text = vbNullString

        '   2. WHICH TO DISPLAY IN WHAT LIST?
        If strWhich = "Finance" And CDate(txtWhen.Text) <= AppNames.Item("initialisationDate").RefersToRange.Value() Then
            rgTarget = AppNames.Item("i" & strWhich & "List").RefersToRange
            cboHow.Enabled = False
        Else
            '3. SPECIFIC FOR: PAYMENT OF EXPENSE & WAGE (must pay cash)?
            If CDate(txtWhen.Text) <= AppNames.Item("initialisationDate").RefersToRange.Value() Then
                ' Both branches load the same list; only cboHow differs, so entries on or before
                ' initialisationDate cannot pick a payment method.
                rgTarget = AppNames.Item(strWhich & "List").RefersToRange
                cboHow.Enabled = False
            Else
                rgTarget = AppNames.Item(strWhich & "List").RefersToRange
                cboHow.Enabled = True
            End If
        End If

        '4. POPULATE WHAT LIST
        For c As Integer = 1 To rgTarget.Cells.Count
            ' Blank cells are skipped so gaps in the range do not appear as empty choices.
            If Len(rgTarget.Cells(c, 1).value) > 0 Then
                cboWhat.Items.Add(rgTarget.Cells(c, 1).value)
            End If
        Next c

    End Sub
    ''' <summary>
    ''' Sets the visibility of six panels from flags. The defaults show paper, controls, next/prev
    ''' and report controls, and hide the opening and entry panels. The constructor's (False, False,
    ''' False, False, True) call shows only pnlOpening.
    ''' </summary>
    Public Sub ManagePanels(Optional ByRef blPaper As Boolean = True,
                            Optional ByRef blControls As Boolean = True,
                            Optional ByRef blNextPrev As Boolean = True,
                            Optional ByRef blReportControls As Boolean = True,
                            Optional ByRef blOpening As Boolean = False,
                            Optional ByRef blEntry As Boolean = False)

        With Me

            .pnlControls.Visible = blControls
            .pnlReportControls.Visible = blReportControls
            .pnlNextPrev.Visible = blNextPrev

            'OPENING BALANCE
            .pnlOpening.Visible = blOpening

            'TRANSACTION ENTRY / MANAGEMENT
            .pnlEntry.Visible = blEntry

            .pnlPaper.Visible = blPaper

        End With

    End Sub
    ''' <summary>
    ''' Builds the caption from cboReports' text, cboReportFrequency's text and the enddate range
    ''' formatted as "Long Date". It returns "Transactions Listing" whenever blListEntriesView is
    ''' set. Unlisted texts, such as the "Choose A Report" prompt, give "". Example: "Trial Balance"
    ''' with frequency "Month" gives "Trial Balance for the Month ended " plus the long date.
    ''' </summary>
    Public Function GetReportTitle() As String

        Dim strReportTitle = ""

        '***********************************************************************
        '   IDENTIFY THE REPORT FOR CAPTION
        '***********************************************************************
        Dim strReportName As String
        strReportName = cboReports.Text

        'If not preparing the report (we are in listing/ reversal mode)!
        If blListEntriesView Then
            strReportTitle = "Transactions Listing"
        Else
            ' The Case labels are lower case because the combo text is lower-cased with LCase
            ' before matching.
            Select Case LCase(strReportName)

                Case "trial balance"
                    strReportTitle = "Trial Balance for the " & cboReportFrequency.Text & " ended " & Format(AppNames.Item("enddate").RefersToRange.Value(), "Long Date")
                Case "fixed assets summary"
                    strReportTitle = "Summary Fixed Assets Schedule for the  " & cboReportFrequency.Text & " ended " & Format(AppNames.Item("enddate").RefersToRange().Value(), "Long Date")
                Case "bank reconciliation"
                    strReportTitle = "Bank Reconciliation for the  " & cboReportFrequency.Text & " ended " & Format(AppNames.Item("enddate").RefersToRange().Value(), "Long Date")
                Case "inventory tracker"
                    strReportTitle = "Inventory Report for the  " & cboReportFrequency.Text & " ended " & Format(AppNames.Item("enddate").RefersToRange().Value(), "Long Date")
                Case "balance sheet"
                    strReportTitle = "Balance Sheet for the  " & cboReportFrequency.Text & " ended " & Format(AppNames.Item("enddate").RefersToRange().Value(), "Long Date")
                Case "profit & loss"
                    strReportTitle = "Profit & Loss Account for the  " & cboReportFrequency.Text & " ended " & Format(AppNames.Item("enddate").RefersToRange().Value(), "Long Date")
                Case "cash flow"
                    strReportTitle = "Cash Flow Statement for the  " & cboReportFrequency.Text & " ended " & Format(AppNames.Item("enddate").RefersToRange().Value(), "Long Date")
                Case "financial ratios"
                    strReportTitle = "Financial Ratios for the  " & cboReportFrequency.Text & " ended " & Format(AppNames.Item("enddate").RefersToRange().Value(), "Long Date")
            End Select

        End If 'preparing or listing/ reversing


        GetReportTitle = strReportTitle

    End Function
    Public Sub New()

        ' These are captured before InitializeComponent, so they hold the form's size before the
        ' designer settings apply.
        CW = Me.Width
        CH = Me.Height
        IW = Me.Width
        IH = Me.Height

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' LOCAL APP CONTROL VARIABLES INITIALISATION

        blInitialising = True
        ' blInitialising stays True until the constructor ends, so ManageColours keeps the stored
        ' colour instead of stepping.
        blListEntriesView = False
        '******************************************************************************
        'START: SERVICE SHEET
        '******************************************************************************
        ConnectExcel()

        ' Every AppNames lookup depends on ConnectExcel having run first.
        dtStartDate = AppNames.Item("startdate").RefersToRange.Value()
        strPeriod = AppNames.Item("sPeriod").RefersToRange.Value()
        lblBusinessDisplayName.Text = AppNames.Item("i_ENTITY_DISPLAY_NAME").RefersToRange.Value()

        ' Writes 4 to the periodicity cell each time the form is built.
        AppNames.Item("periodicity").RefersToRange.Value() = 4

        'OPENING BALANCE PANEL
        With Me.pnlPaper
            ' The opening panel is laid over the paper panel's bounds so it fills the same area.
            Me.pnlOpening.Left = .Left
            Me.pnlOpening.Top = .Top
            Me.pnlOpening.Height = .Height
            Me.pnlOpening.Width = .Width
        End With

        ManagePanels(False, False, False, False, True)

        LoadCurrenciesCBO()
        LoadReportFrequencies()
        LoadReportsList()

        ' The colours are applied after the lists load, while blInitialising is still True.
        ManageColours()

        Me.lvwPaper.Visible = False
        Me.pnlOpening.Visible = True

        Me.Width = STANDARD_WIDTH

        txtUserName.Focus()

        ' Cleared last, so later ManageColours calls step through the palette.
        blInitialising = False

    End Sub
    Public Function UsingDefaultUsers() As Boolean

        With AppNames
            ' True only when both the User1Name and User1Password cells hold numeric values. Both
            ' cells are always read because And does not short-circuit.
            UsingDefaultUsers = IsNumeric(.Item("User1Name").RefersToRange.Value()) And IsNumeric(.Item("User1Password").RefersToRange.Value())
        End With

    End Function
#Region "Reports"
    ''' <summary>
    ''' Index 0 is a prompt, selected so it shows first. GetReportTitle matches these texts
    ''' case-insensitively, so renaming one here needs a matching Case there.
    ''' </summary>
    Public Sub LoadReportsList()

        With Me.cboReports
            With .Items
                .Clear()
                .Add("Choose A Report . . . . . .")
                .Add("Trial Balance")
                .Add("Balance Sheet")
                .Add("Profit & Loss")
                .Add("Cash Flow")
                .Add("Financial Ratios")
                .Add("Fixed Assets Summary")
                .Add("Inventory Tracker")
                .Add("Bank Reconciliation")
            End With

            .SelectedIndex = 0
        End With

    End Sub
    ''' <summary>
    ''' Reuses cboReports for actions, replacing the reports list until LoadReportsList runs again.
    ''' </summary>
    Public Sub LoadActionsList()

        With Me.cboReports
            With .Items
                .Clear()
                .Add("Choose An Action . . . . . .")
                .Add("Track Inventory")
                .Add("Reconcile Bank Account")
            End With

            .SelectedIndex = 0
        End With

    End Sub
    Public Sub LoadReportsSubList_Inventory()
        'Inventory Report requires a list of the inventory for reportiing!
        iFrom = 240000
        iTo = 249999

        With AppNames
            rgFound = .Item("xx_ACCOUNT_ID").RefersToRange
            ' Exact Match on 240000 gives the row position within xx_ACCOUNT_ID, which is then
            ' used as the row index in Cells(iNo, …).
            iNo = AppFunction.Match(iFrom, rgFound, 0)
        End With

        With Me.cboReports.Items
            .Clear()
            .Add("Select Inventory item . . . . . .")

            ' The cell right of the account ID decides the path. If it is non-empty, columns 2 to
            ' 21 are listed with blanks skipped; if it is empty, Cells(iNo, 0) is added, which by
            ' Excel's relative indexing is the cell just left of the range.
            If Len(rgFound.Cells(iNo, 2).value) > 0 Then
                For ColCntr = 1 To 20
                    If rgFound.Cells(iNo, ColCntr + 1).value = vbNullString Then
                    Else
                        .Add(rgFound.Cells(iNo, ColCntr + 1).value)
                    End If
                Next ColCntr
            Else
                .Add(rgFound.Cells(iNo, 0).value)
            End If

            ' The last item returns the user to the reports list, and the prompt at index 0 is
            ' selected afterwards.
            .Add("Go back to Reports")

        End With

        Me.cboReports.SelectedIndex = 0
        Me.cboReportFrequency.Focus()

    End Sub
#End Region 'reports
End Class
