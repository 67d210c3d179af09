Imports Microsoft.Office.Interop

''' <summary>Reports by period, inventory, bank reconciliation, rates, PDF, mail, print.</summary>
Public Class ReportTests
    ''' <summary>Logs in and enters an opening balance pair, a sale in cash and rent from a bank.</summary>
    Friend Shared Function WithEntries() As frmParent
        ' Shift on When toggles the entry date to the initialisation date and back, so each
        ' opening balance is entered at that date and the later entries are not.
        Dim f = Start()
        LogIn(f, "1", "1")
        For Each opening In {"Opening Capital", "Opening Bank Balance"}
            Key(f, "txtWhen", Keys.ShiftKey)
            Ctl(Of RadioButton)(f, "optFinance").Checked = True
            Type(f, "cboWhat", opening)
            Type(f, "txtHowMuch", "1000")
            Click(f, "cmdSaveEntry")
            Key(f, "txtWhen", Keys.ShiftKey)
        Next
        ' Small amounts so reports can be checked by hand: 1000 capital, 1000 bank, 500 sales in
        ' cash, 200 rent from the bank sub-account 200001.
        Enter(f, "optSales", "Sales", "500", "Cash")
        Enter(f, "optOperations", "Rent", "200", "First Bank")
        Return f
    End Function

    <Fact>
    Public Sub ReportsAreComputedFromThePeriodsEntries()
        Dim f = WithEntries()
        Enter(f, "optAssets", "Equipment", "300", "Cash")
        Show(f, "Year", "Trial Balance")
        ' Bank is 1000 − 200 = 800, with the rent from sub-account 200001 shown under 200000; Cash
        ' is 500 − 300 = 200; debits 300 + 800 + 200 + 200 and credits 1000 + 500 both total 1500.
        Assert.Equal({"120000|Equipment|300.00|", "200000|Bank|800.00|", "210000|Cash|200.00|", "400000|Capital Introduced||1,000.00",
                      "600000|Sales||500.00", "700000|Rent|200.00|", "|Totals|1,500.00|1,500.00"}, Rows(f))
        Assert.StartsWith("Trial Balance for the Year ended ", Ctl(Of Label)(f, "lblReportTitle").Text)
        ' Net profit is 500 − 200 = 300, equity 1000 + 300 = 1300, cash and bank 800 + 200 = 1000,
        ' and net margin 300 / 500 = 60%.
        Dim expected As New Dictionary(Of String, String) From {
            {"Balance Sheet", "Total Equity||1,300.00|"}, {"Profit & Loss", "Net Profit||300.00|"}, {"Cash Flow", "Closing cash and bank||1,000.00|"},
            {"Financial Ratios", "Net margin|60.00%||Net profit / total income"}, {"Fixed Assets Summary", "1||All fixed assets||300.00||300.00"}}
        For Each report In expected
            ' Picking a report redraws the listing once events are pumped.
            Ctl(Of ComboBox)(f, "cboReports").SelectedItem = report.Key
            Application.DoEvents()
            Assert.Contains(report.Value, Rows(f))
        Next
        Ctl(Of ComboBox)(f, "cboReports").SelectedItem = "Balance Sheet"
        Application.DoEvents()
        Dim lines = Ctl(Of ListView)(f, "lvwPaper").Items.Cast(Of ListViewItem)()
        ' Total lines and subtotal lines take different fill colours in the amount column.
        Assert.Equal(Color.FromArgb(&H2E, &H75, &HB6).ToArgb(), lines.Single(Function(i) i.Text = "Total Equity").SubItems(2).BackColor.ToArgb())
        Assert.Equal(Color.FromArgb(&HDD, &HEB, &HF7).ToArgb(), lines.Single(Function(i) i.Text = "Total Current Assets").SubItems(2).BackColor.ToArgb())
        Ctl(Of ComboBox)(f, "cboReports").SelectedItem = "Fixed Assets Summary"
        Application.DoEvents()
        ' Fixed assets rows begin with the account number.
        Assert.StartsWith("120000|", Rows(f)(0))
        f.Close()
    End Sub

    <Fact>
    Public Sub NextAndPreviousMoveOnePeriodWithinTheBounds()
        Dim f = WithEntries()
        ' The first period shown ends on the last day of last month and holds only the opening
        ' balances.
        Show(f, "Month", "Trial Balance")
        ' Day 1 of this month minus one day is last month's final day.
        Dim lastMonthEnd = New Date(Today.Year, Today.Month, 1).AddDays(-1)
        Assert.Equal("Trial Balance for the Month ended " & Format(lastMonthEnd, "Long Date"), Ctl(Of Label)(f, "lblReportTitle").Text)
        Assert.Equal({"200000|Bank|1,000.00|", "400000|Capital Introduced||1,000.00", "|Totals|1,000.00|1,000.00"}, Rows(f))
        ' Next moves to this month, where the sale lands.
        Click(f, "cmdNext")
        Assert.Contains("600000|Sales||500.00", Rows(f))
        Dim thisMonth = Rows(f)
        ' A second Next stays on this month, the upper bound.
        Click(f, "cmdNext")
        Assert.Equal(thisMonth, Rows(f))
        Click(f, "cmdPrevious")
        ' Two Previous clicks go back only one month, since last month is the lower bound.
        Click(f, "cmdPrevious")
        Assert.EndsWith(Format(lastMonthEnd, "Long Date"), Ctl(Of Label)(f, "lblReportTitle").Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub InventoryTrackerShowsAnItemAndPostsTheStockBalances()
        Dim f = WithEntries()
        Ctl(Of RadioButton)(f, "optAssets").Checked = True
        Type(f, "cboWhat", "Stocks & Inventory")
        Type(f, "cboWhat", "Widgets")
        Type(f, "txtHowMuch", "400")
        Type(f, "cboHow", "Cash")
        ' Buys 400 of the Widgets stock item for cash.
        Click(f, "cmdSaveEntry")
        Show(f, "Year", "Inventory Tracker")
        ' The report list becomes a prompt line, the stock items and a way back.
        Assert.Equal({"Select Inventory item . . . . . .", "Widgets", "Go back to Reports"}, Items(f, "cboReports"))
        Ctl(Of ComboBox)(f, "cboReports").SelectedItem = "Widgets"
        Application.DoEvents()
        ' Drops the row's first and third fields, leaving the 400 bought and the running 400.
        Assert.Equal("|400.00||400.00", String.Join("|", Rows(f)(0).Split("|"c).Skip(1).Where(Function(s, i) i <> 1)))
        ' The empty first reply fails the number check and the entry is refused.
        Answer("", "70", "")
        Key(f, "cboReports", Keys.Enter)
        Assert.Contains(Dialogs, Function(d) d.Contains("must contain numbers"))
        ' The two figures post as two journal entries, and the closing value becomes 400 + 50 + 70
        ' = 520.
        Answer("50", "70")
        Key(f, "cboReports", Keys.Enter)
        Assert.Equal("520.00", Rows(f).Last().Split("|"c).Last())
        Ctl(Of ComboBox)(f, "cboReports").SelectedItem = "Go back to Reports"
        Application.DoEvents()
        Assert.Contains("Trial Balance", Items(f, "cboReports"))
        Click(f, "imgExit")
        Dim journal = Saved().Names.Item("j_TRANSACTION_DATE").RefersToRange
        ' Reads up to eight journal rows and keeps those whose column 9 holds 910000, the stock
        ' postings.
        Dim stock = Enumerable.Range(1, 8).Where(Function(r) Equals(journal.Cells(r, 9).Value, 910000.0)).Select(Function(r) String.Join(" ", {4, 8, 9, 11}.Select(Function(c) journal.Cells(r, c).Value))).ToList()
        ' Each posting shows amount, column 8's account, 910000, and column 8's first two digits.
        Assert.Equal({"50 250000 910000 25", "70 260000 910000 26"}, stock)
    End Sub

    <Fact>
    Public Sub BankReconciliationUsesTheAccountsBalanceAndTheSixFigures()
        Dim f = WithEntries()
        Show(f, "Year", "Bank Reconciliation")
        Assert.Equal({"Select Bank Account . . . . . .", "First Bank", "Go back to Reports"}, Items(f, "cboReports"))
        Ctl(Of ComboBox)(f, "cboReports").SelectedItem = "First Bank"
        Application.DoEvents()
        ' Balance per books is −200 for sub-account 200001: only the rent, not the opening bank
        ' balance.
        Assert.Equal("Balance per books|Account 200001||-200.00", Rows(f)(0))
        ' The first five figures adjust the books' −200 to an expected −196, the sixth is the
        ' statement's 100, and the difference shown is −196 − 100 = −296.
        Answer("10", "20", "5", "3", "2", "100", "")
        Key(f, "cboReports", Keys.Enter)
        ' The first six rows are skipped; the last three are the results.
        Assert.Equal({"Expected statement balance|||-196.00", "Balance per bank statement|||100.00", "Difference|||-296.00"}, Rows(f).Skip(6))
        f.Close()
    End Sub

    <Fact>
    Public Sub ExchangeRateLandsInItsCell()
        Dim f = WithEntries()
        ' An fx entry makes the currency list appear on the reports screen.
        Enter(f, "optFinance", "fx USD Loan", "10", "Cash")
        Show(f, "Year", "Balance Sheet")
        Assert.True(Ctl(Of ComboBox)(f, "cboCurrencies").Visible)
        Ctl(Of ComboBox)(f, "cboCurrencies").SelectedItem = "USD"
        Type(f, "txtFXRate", "abc")
        ' Leave commits the rate; "abc" is not stored, so USD's rate stays at 1.
        Raise(Ctl(Of TextBox)(f, "txtFXRate"), "Leave")
        Ctl(Of ComboBox)(f, "cboCurrencies").SelectedItem = "GBP"
        Type(f, "txtFXRate", "1600")
        Raise(Ctl(Of TextBox)(f, "txtFXRate"), "Leave")
        Click(f, "imgExit")
        Assert.Equal({1600.0, 1.0}, {"FXRateGBP", "FXRateUSD"}.Select(Function(n) Saved().Names.Item(n).RefersToRange.Value))
    End Sub

    Private Shared Function Files(folder As String, pattern As String) As String()
        ' Returns no files when the folder is missing, so the before and after sets still compare.
        Return If(IO.Directory.Exists(folder), IO.Directory.GetFiles(folder, pattern), {})
    End Function

    <Fact>
    Public Sub SaveWritesThePrintableReportsAsPdfOnTheDesktop()
        Dim f = WithEntries()
        Dim desktop = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Dim before = Files(desktop, "SollaVex-SAApp Reports*.pdf")
        Click(f, "imgReports")
        ' On the reports screen with no report shown, Save writes no PDF.
        Click(f, "imgSave")
        Assert.Equal(before, Files(desktop, "SollaVex-SAApp Reports*.pdf"))
        Show(f, "Year", "Balance Sheet")
        Click(f, "imgSave")
        ' Exactly one new PDF appears once a report is shown.
        Dim pdf = IO.File.ReadAllText(Files(desktop, "SollaVex-SAApp Reports*.pdf").Except(before).Single())
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("(Sample Business Enterprises - Balance Sheet", pdf)
        Assert.Contains("Net Profit   300.00", pdf)
        ' Bank Reconciliation appears in the same file, which holds more than the report on
        ' screen.
        Assert.Contains("Bank Reconciliation", pdf)
        f.Close()
    End Sub

    <Fact>
    Public Sub MailSendsThePdfToTheAddressGiven()
        Dim f = WithEntries()
        ' A fresh folder per run, so the single-file check below sees only this test's mail.
        Outlook.Application.OutboxFolder = IO.Path.Combine(IO.Path.GetTempPath(), "outbox-" & Guid.NewGuid().ToString("N"))
        Show(f, "Month", "Profit & Loss")
        Answer("")
        ' An empty address ends the mail before anything is written, so the outbox folder is never
        ' created.
        Click(f, "imgMail")
        Assert.False(IO.Directory.Exists(Outlook.Application.OutboxFolder))
        ' Replies in prompt order: address, subject, body.
        Answer("boss@firm.test", "Monthly figures", "Please see the attached reports")
        Click(f, "imgMail")
        Dim mail = IO.File.ReadAllText(IO.Directory.GetFiles(Outlook.Application.OutboxFolder, "*.eml").Single())
        Assert.Contains("To: boss@firm.test", mail)
        Assert.Contains("Subject: Monthly figures", mail)
        Assert.Contains("Please see the attached reports", mail)
        ' The attached PDF's name ends in six digits.
        Assert.Matches("filename=""?SollaVex-SAApp Reports\d{6}\.pdf", mail)
        f.Close()
    End Sub

    <Fact>
    Public Sub PrintSendsTheReportBlocksToThePrinter()
        Dim f = WithEntries()
        Excel.Application.PrintFolder = IO.Path.Combine(IO.Path.GetTempPath(), "printer-" & Guid.NewGuid().ToString("N"))
        Show(f, "Year", "Cash Flow")
        Click(f, "imgPrint")
        Dim pdf = IO.File.ReadAllText(IO.Directory.GetFiles(Excel.Application.PrintFolder, "*.pdf").Single())
        ' Closing cash and bank is 1000 + 500 − 200 = 1300 here, as this setup buys no equipment.
        Assert.Contains("Closing cash and bank   1,300.00", pdf)
        f.Close()
    End Sub
End Class
