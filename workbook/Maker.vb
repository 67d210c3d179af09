' Writes simplifY.xlsm, the workbook that holds the program's data and report arithmetic, in its
' plainest working form: no macros, no password. Usage: MakeWorkbook.exe [path]
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.XSSF.UserModel

''' <summary>
''' Write builds the workbook one sheet at a time and keeps the workbook, the styles and balanceRow
''' in module fields; each Write* step reads what earlier steps set up.
''' </summary>
Public Module Maker
    Private book As XSSFWorkbook
    Private dateStyle, amountStyle, percentStyle As ICellStyle
    ''' <summary>
    ''' Maps each account ID to its row on the Balances sheet. WriteBalances fills it and Bal reads
    ''' it, so WriteReports can only run after WriteBalances.
    ''' </summary>
    Private balanceRow As New Dictionary(Of Integer, Integer)

    ' Chart of accounts: flag ("R" credits the account), name, ID, sample sub-accounts.
    Private ReadOnly MoneyAccounts As String()() = {New String() {"Cash", "210000"}, New String() {"Bank", "200000", "First Bank", "Petty Cash"}}
    ''' <summary>
    ''' Each list's name becomes a defined range over its rows on the Accounts sheet; the list with
    ''' an empty name is still written there but gets no name. An ID can be listed more than once,
    ''' for example 400000 and 310000.
    ''' </summary>
    Private ReadOnly Lists As New List(Of Tuple(Of String, String()())) From {
        Tuple.Create("AssetsList", New String()() {
            New String() {"P", "Land & Buildings", "100000"}, New String() {"P", "Motor Vehicles", "110000", "Delivery Van"},
            New String() {"P", "Equipment", "120000"}, New String() {"P", "Furniture & Fittings", "130000"},
            New String() {"P", "Stocks & Inventory", "240000", "Widgets"}}),
        Tuple.Create("FinanceList", New String()() {
            New String() {"R", "Capital Introduced", "400000"}, New String() {"R", "Loan Received", "310000"},
            New String() {"R", "fx USD Loan", "320000"}, New String() {"R", "Money from Debtors", "220000"},
            New String() {"P", "Payment to Creditors", "300000"}, New String() {"P", "Loan Repayment", "310000"}}),
        Tuple.Create("iFinanceList", New String()() {
            New String() {"R", "Opening Capital", "400000"}, New String() {"P", "Opening Bank Balance", "200000"},
            New String() {"P", "Opening Cash Balance", "210000"}, New String() {"P", "Opening Debtors", "220000"},
            New String() {"R", "Opening Creditors", "300000"}, New String() {"R", "Opening Loans", "310000"},
            New String() {"P", "Opening Equipment", "120000"}, New String() {"P", "Opening Stock", "240000"}}),
        Tuple.Create("OperationsList", New String()() {
            New String() {"P", "Purchases", "900000"}, New String() {"P", "Rent", "700000"}, New String() {"P", "Utilities", "710000"},
            New String() {"P", "Repairs & Maintenance", "720000"}, New String() {"P", "Bank Charges & Interest", "750000"}}),
        Tuple.Create("PeopleList", New String()() {New String() {"P", "Salaries & Wages", "730000"}, New String() {"P", "Staff Welfare", "740000"}}),
        Tuple.Create("PersonalList", New String()() {New String() {"P", "Drawings", "500000"}, New String() {"R", "Owner's Capital", "400000"}}),
        Tuple.Create("SalesList", New String()() {
            New String() {"R", "Sales", "600000"}, New String() {"R", "Other Income", "610000"}, New String() {"R", "Interest Income", "630000"}}),
        Tuple.Create("", New String()() {
            New String() {"P", "Work In Progress", "250000"}, New String() {"P", "Finished Goods", "260000"}, New String() {"P", "Stock Expensed", "910000"}})}

    Sub Main(args As String())
        ' With no argument, the file is written to simplifY.xlsm in the current directory.
        Write(If(args.Length > 0, args(0), "simplifY.xlsm"))
    End Sub

    Public Sub Write(file As String)
        book = New XSSFWorkbook(XSSFWorkbookType.XLSM)
        ' Clearing balanceRow lets Write run more than once without keeping rows from an earlier
        ' workbook.
        balanceRow.Clear()
        dateStyle = book.CreateCellStyle()
        dateStyle.DataFormat = book.CreateDataFormat().GetFormat("d-mmm-yyyy")
        amountStyle = book.CreateCellStyle()
        amountStyle.DataFormat = book.CreateDataFormat().GetFormat("#,##0.00")
        percentStyle = book.CreateCellStyle()
        percentStyle.DataFormat = book.CreateDataFormat().GetFormat("0.00%")
        ' The order matters: WriteBalances writes into the Inputs cell named
        ' Balances_Foreign_Currency_Loans, and WriteReports uses balanceRow, which WriteBalances
        ' fills.
        WriteInputs()
        WriteAccounts()
        WriteJournal()
        WriteBalances()
        WriteReports()
        ' FileMode.Create replaces any file that already exists at the path.
        Using s As New IO.FileStream(file, IO.FileMode.Create)
            book.Write(s, False)
        End Using
    End Sub

    ''' <summary>
    ''' Writes one cell given as an A1 reference. A string that starts with "=" becomes a formula
    ''' without the "=", a Date gets dateStyle, Nothing leaves an empty cell in place, and any other
    ''' value is stored through CDbl. When a name is given, it is defined as an absolute reference
    ''' to the cell; for example, B3 on Inputs becomes Inputs!$B$3.
    ''' </summary>
    Private Function Put(sheet As ISheet, ref As String, value As Object, Optional name As String = Nothing) As ICell
        Dim a As New CellReference(ref)
        ' GetRow returns Nothing for a row that has never been written, and in that case the row
        ' is created.
        Dim r = If(sheet.GetRow(a.Row), sheet.CreateRow(a.Row))
        Dim c = r.CreateCell(a.Col)
        If TypeOf value Is String AndAlso CStr(value).StartsWith("=") Then
            c.SetCellFormula(CStr(value).Substring(1))
        ElseIf TypeOf value Is String Then
            c.SetCellValue(CStr(value))
        ElseIf TypeOf value Is Date Then
            c.SetCellValue(CDate(value))
            c.CellStyle = dateStyle
        ElseIf value IsNot Nothing Then
            c.SetCellValue(CDbl(value))
        End If
        ' CellReference counts rows from zero, so one is added to get the row number shown in the
        ' sheet.
        If name IsNot Nothing Then Define(name, sheet.SheetName & "!$" & CellReference.ConvertNumToColString(a.Col) & "$" & (a.Row + 1))
        Return c
    End Function

    Private Sub Define(name As String, refersTo As String)
        Dim n = book.CreateName()
        n.NameName = name
        n.RefersToFormula = refersTo
    End Sub

    Private Sub WriteInputs()
        Dim s = book.CreateSheet("Inputs")
        ' The first of the current month, moved back one month and then one day, is the last day
        ' of the month before last. startdate is the day after it.
        Dim initialised = New Date(Today.Year, Today.Month, 1).AddMonths(-1).AddDays(-1)
        ' Periodicity is clamped to the range 0 to 4 and then shifted to a CHOOSE index from 1 to
        ' 5. The default 4 gives index 5: a "Year" period whose enddate is EOMONTH(startdate,11).
        ' A value of 2 gives a "Month" period ending at EOMONTH(startdate,0).
        Const P As String = "MAX(0,MIN(4,Periodicity))+1"
        Dim rows As Object(,) = {
            {"User1Name", 1}, {"User1Password", 1}, {"User2Name", 2}, {"User2Password", 2}, {"User3Name", 3}, {"User3Password", 3},
            {"i_ENTITY_ID", "Z987001"}, {"i_ENTITY_DISPLAY_NAME", "Sample Business Enterprises"},
            {"REPORT_MAILING_ADDRESS", "owner@sample-business.test"}, {"StructureOption", 0}, {"Business_Type", 0},
            {"InitialisationDate", initialised}, {"startdate", initialised.AddDays(1)}, {"Periodicity", 4},
            {"sPeriod", "=CHOOSE(" & P & ","""",""Week"",""Month"",""Quarter"",""Year"")"},
            {"enddate", "=CHOOSE(" & P & ",startdate,startdate+6,EOMONTH(startdate,0),EOMONTH(startdate,2),EOMONTH(startdate,11))"},
            {"IncrementStartdate", "=enddate+1"},
            {"DecrementStartdate", "=CHOOSE(" & P & ",startdate,startdate-7,EOMONTH(startdate,-2)+1,EOMONTH(startdate,-4)+1,EOMONTH(startdate,-13)+1)"},
            {"LatestDate", "=TODAY()"}, {"EarliestDate", "=InitialisationDate"}, {"SelectedColour", "Ocean"},
            {"WhichBankAccount", 200001}, {"WhichInventory", 240001}, {"WorkInProgress_Balance", 0}, {"FinishedGoods_Balance", 0},
            {"bnkrecUncreditedLodgements", 0}, {"bnkrecUnpresentedCheques", 0}, {"bnkrecBank_Charges", 0},
            {"bnkrecInterest_Expense", 0}, {"bnkrecInterest_Income", 0}, {"bnkrecBankBalance", 0},
            {"FXRateUSD", 1}, {"FXRateGBP", 1}, {"FXRateEUR", 1}, {"FXRateYUAN", 1},
            {"Balances_Foreign_Currency_Loans", Nothing}, {"EmptyString", "="""""}}
        ' Row i holds a label in column A and a value in column B, and B is named after the label;
        ' for example, the seventh entry puts i_ENTITY_ID in B7.
        For i = 0 To rows.GetLength(0) - 1
            Put(s, "A" & i + 1, rows(i, 0))
            Dim c = Put(s, "B" & i + 1, rows(i, 1), CStr(rows(i, 0)))
            ' Like is case-sensitive here, so both "date" and "Date" endings are tested. This
            ' catches startdate, enddate, IncrementStartdate, DecrementStartdate,
            ' InitialisationDate, LatestDate and EarliestDate.
            If CStr(rows(i, 0)) Like "*date" OrElse CStr(rows(i, 0)) Like "*Date" Then c.CellStyle = dateStyle
        Next
        ' Palettes: a name each, its five colours as the fills of the cells under it.
        Dim palettes = {New String() {"Ocean", "1F4E79", "2E75B6", "DDEBF7", "F2F8FC", "FFFFFF"},
                        New String() {"Forest", "375623", "70AD47", "E2EFDA", "F4F9F1", "FFFFFF"},
                        New String() {"Sunset", "833C0B", "C55A11", "FBE5D6", "FEF4EE", "FFFFFF"}}
        For pal = 0 To palettes.Length - 1
            ' The palettes go in columns D, E and F, with the name in row 1 and the five colour
            ' fills in rows 2 to 6.
            Dim col = CellReference.ConvertNumToColString(3 + pal)
            Put(s, col & "1", palettes(pal)(0))
            For k = 1 To 5
                Dim st = CType(book.CreateCellStyle(), XSSFCellStyle)
                ' Each six-digit hex string is split into three two-character pairs, at offsets 0,
                ' 2 and 4, and each pair becomes one of the fill's red, green and blue bytes.
                st.SetFillForegroundColor(New XSSFColor(Enumerable.Range(0, 3).Select(Function(j) Convert.ToByte(palettes(pal)(k).Substring(j * 2, 2), 16)).ToArray()))
                st.FillPattern = FillPattern.SolidForeground
                Put(s, col & k + 1, Nothing).CellStyle = st
            Next
        Next
        ' COLOURS covers only the three palette names in row 1.
        Define("COLOURS", "Inputs!$D$1:$F$1")
        ' The login log: the count of rows logged, then user and time in the rows under it.
        Put(s, "H1", "=COUNTA(H2:H5000)", "LogIns")
    End Sub

    Private Sub WriteAccounts()
        Dim s = book.CreateSheet("Accounts")
        Put(s, "A1", "Flag") : Put(s, "B1", "Account") : Put(s, "C1", "ID") : Put(s, "D1", "Sub-accounts")
        Dim r = 2
        ' The money accounts: receipts take them on the debit side, payments on the credit side;
        ' the payment rows mirror the receipt rows' sub-accounts.
        For Each flag In L("P", "R")
            ' With two money accounts, the "P" pass writes rows 2–3 and names them
            ' ReceiptMoneyList, and the "R" pass writes rows 4–5 and names them PaymentMoneyList.
            Define(If(flag = "P", "ReceiptMoneyList", "PaymentMoneyList"), "Accounts!$B$" & r & ":$B$" & r + MoneyAccounts.Length - 1)
            For m = 0 To MoneyAccounts.Length - 1
                Put(s, "A" & r, flag) : Put(s, "B" & r, MoneyAccounts(m)(0)) : Put(s, "C" & r, CDbl(MoneyAccounts(m)(1)))
                For k = 0 To 19
                    Dim col = CellReference.ConvertNumToColString(3 + k)
                    If flag = "R" Then
                        ' Each payment-side cell from D to W copies the cell MoneyAccounts.Length
                        ' rows above it, or shows "" if that cell is blank. For example, D5 shows
                        ' First Bank from D3.
                        Put(s, col & r, "=IF(" & col & r - MoneyAccounts.Length & "="""",""""," & col & r - MoneyAccounts.Length & ")")
                    ElseIf k + 2 < MoneyAccounts(m).Length Then
                        Put(s, col & r, MoneyAccounts(m)(k + 2))
                    End If
                Next
                r += 1
            Next
        Next
        For Each lst In Lists
            ' The rows continue straight on from the money accounts, so each list's named range
            ' starts where the one before it ended.
            If lst.Item1 <> "" Then Define(lst.Item1, "Accounts!$B$" & r & ":$B$" & r + lst.Item2.Length - 1)
            For Each a In lst.Item2
                Put(s, "A" & r, a(0)) : Put(s, "B" & r, a(1)) : Put(s, "C" & r, CDbl(a(2)))
                ' A sub-account at array index k goes in column k, so the first one, at index 3,
                ' lands in column D.
                For k = 3 To a.Length - 1
                    Put(s, CellReference.ConvertNumToColString(k) & r, a(k))
                Next
                r += 1
            Next
        Next
        ' After the loops, r is one past the last account row, so these ranges run from row 2 to r
        ' - 1.
        Define("xxPaymentReceipt", "Accounts!$A$2:$A$" & r - 1)
        ' "List" is what the code reads as SelectedWhich() & "List" while no Which option is checked.
        For Each n In {"xx_ACCOUNT_NAME", "List"}
            Define(n, "Accounts!$B$2:$B$" & r - 1)
        Next
        Define("xx_ACCOUNT_ID", "Accounts!$C$2:$C$" & r - 1)
    End Sub

    Private Sub WriteJournal()
        Dim s = book.CreateSheet("Journal")
        ' Column titles on the sheet's first row and entries from row 2: the code numbers an entry
        ' as its sheet row less one.
        Dim titles = {"No.", "Entity", "Date", "Why", "Who", "Amount", "Which", "What", "How", "Debit", "Credit", "Time Stamp", "Debit Class", "Credit Class"}
        For i = 0 To titles.Length - 1
            Put(s, CellReference.ConvertNumToColString(i) & "1", titles(i))
        Next
        For Each n In {"j_ENTITY B", "j_TRANSACTION_DATE C", "j_AMOUNT F", "j_DEBIT J", "j_CREDIT K", "j_DEBITCLASS M", "j_CREDITCLASS N", "FirstColumn B", "SecondColumn C", "ThirdColumn L"}
            Dim p = n.Split(" "c)
            ' Each entry is split into a name and a column letter. The name then covers rows 2 to
            ' 3001 of that column, which is room for 3000 entries.
            Define(p(0), "Journal!$" & p(1) & "$2:$" & p(1) & "$3001")
        Next
        Define("Area_Transactions", "Journal!$C$2:$I$3001")
    End Sub

    ' One row per account ID: debits and credits up to enddate and before startdate, then the
    ' balance (debit less credit) to the end, the period's movement and the opening balance.
    Private Sub WriteBalances()
        ' Accounts that share an ID share one row. OrderBy keeps the source order when IDs tie, so
        ' the first name listed wins; for example, 400000 is labelled Capital Introduced.
        Dim s = book.CreateSheet("Balances")
        Dim heads = {"ID", "Account", "Debits to end", "Credits to end", "Debits before start", "Credits before start", "Balance", "Movement", "Opening"}
        For i = 0 To heads.Length - 1
            Put(s, CellReference.ConvertNumToColString(i) & "1", heads(i))
        Next
        Dim accounts = MoneyAccounts.Select(Function(m) New String() {"", m(0), m(1)}).Concat(Lists.SelectMany(Function(l) l.Item2))
        Dim r = 2
        ' The IDs are compared as numbers, so the rows run in ascending ID order.
        For Each a In accounts.OrderBy(Function(x) CInt(x(2)))
            Dim id = CInt(a(2))
            If balanceRow.ContainsKey(id) Then Continue For
            balanceRow(id) = r
            Put(s, "A" & r, id) : Put(s, "B" & r, a(1))
            ' Adds up the amounts for this entity whose debit or credit ID falls in the range from
            ' ID to ID+99 and that pass the date test. The row for 200000 therefore also counts
            ' sub-account 200001.
            Dim sumOf = Function(side As String, dateTest As String) "=SUMIFS(j_AMOUNT,j_ENTITY,i_ENTITY_ID," & side & ","">=""&$A" & r & "," & side & ",""<""&($A" & r & "+100),j_TRANSACTION_DATE," & dateTest & ")"
            Put(s, "C" & r, sumOf("j_DEBIT", """<=""&enddate")) : Put(s, "D" & r, sumOf("j_CREDIT", """<=""&enddate"))
            Put(s, "E" & r, sumOf("j_DEBIT", """<""&startdate")) : Put(s, "F" & r, sumOf("j_CREDIT", """<""&startdate"))
            Put(s, "G" & r, "=C" & r & "-D" & r) : Put(s, "H" & r, "=(C" & r & "-E" & r & ")-(D" & r & "-F" & r & ")") : Put(s, "I" & r, "=E" & r & "-F" & r)
            r += 1
        Next
        Dim fx As New CellReference(book.GetName("Balances_Foreign_Currency_Loans").RefersToFormula)
        ' Put created this Inputs cell even though its value was Nothing, which is why GetRow and
        ' GetCell find it. The balance of 320000 is negated, so a credit balance shows as a
        ' positive loan.
        book.GetSheet("Inputs").GetRow(fx.Row).GetCell(fx.Col).SetCellFormula("-" & Bal(320000))
    End Sub

    Private Function L(ParamArray cells() As Object) As Object()
        ' Packs any number of arguments into an Object array, which is used as one row of cells.
        Return cells
    End Function

    Private Function Bal(id As Integer, Optional column As String = "G") As String
        ' Returns an absolute reference to the account's cell in the given Balances column; an ID
        ' that is not in balanceRow makes the Dictionary lookup throw.
        Return "Balances!$" & column & "$" & balanceRow(id)
    End Function

    ' ---- reports: title row, header row, then the X... data rows with their type codes in column A ----
    Private reportsSheet As ISheet
    ''' <summary>
    ''' The first free sheet row for the next report; Report moves it on after each block.
    ''' </summary>
    Private nextRow As Integer = 1

    ''' <summary>Writes one report block; each row is a type code and its cells. Returns the sheet
    ''' row of the first data row.</summary>
    Private Function Report(name As String, title As String, heads As Object(), rows As List(Of Object()), Optional printable As Boolean = True) As Integer
        Dim s = reportsSheet
        Dim titleRow = nextRow
        Put(s, "B" & titleRow, "=i_ENTITY_DISPLAY_NAME&"" - " & title & " for the period ""&TEXT(startdate,""d mmm yyyy"")&"" to ""&TEXT(enddate,""d mmm yyyy"")")
        For i = 0 To heads.Length - 1
            Dim c = Put(s, CellReference.ConvertNumToColString(i + 1) & titleRow + 1, heads(i))
            If Equals(heads(i), "=enddate") Then c.CellStyle = dateStyle
        Next
        Dim first = titleRow + 2
        For i = 0 To rows.Count - 1
            Put(s, "A" & first + i, rows(i)(0))
            For k = 1 To rows(i).Length - 1
                Dim c = Put(s, CellReference.ConvertNumToColString(k) & first + i, rows(i)(k))
                ' A cell whose formula ends in "date", such as =startdate, is shown as a date.
                ' Other formulas from column C onward get a percentage format on "P" rows and an
                ' amount format on all other rows.
                If TypeOf rows(i)(k) Is String AndAlso CStr(rows(i)(k)) Like "=*date" Then
                    c.CellStyle = dateStyle
                ElseIf k > 1 AndAlso c.CellType = CellType.Formula Then
                    c.CellStyle = If(Equals(rows(i)(0), "P"), percentStyle, amountStyle)
                End If
            Next
        Next
        ' There are heads.Length heading columns starting at B, so with 4 headings the last column
        ' is E.
        Dim lastCol = CellReference.ConvertNumToColString(heads.Length)
        Dim last = first + rows.Count - 1
        Define("X" & name, "Reports!$B$" & first & ":$" & lastCol & "$" & last)
        ' X<name> covers only the data rows, while Y<name> also takes in the title and heading
        ' rows. The trial balance gets no Y name.
        If printable Then Define("Y" & name, "Reports!$B$" & titleRow & ":$" & lastCol & "$" & last)
        ' This leaves two blank rows before the next report's title.
        nextRow = last + 3
        Return first
    End Function

    Private Function Cell(col As String, row As Integer) As String
        Return col & row
    End Function

    Private Sub WriteReports()
        reportsSheet = book.CreateSheet("Reports")
        nextRow = 1

        ' Trial balance: every account's balance to the period's end; an ID of 0 drops the row.
        Dim tb As New List(Of Object())
        For Each kv In balanceRow
            ' The debit and credit columns split the one signed balance: a balance of -250 gives 0
            ' in Debit and 250 in Credit.
            tb.Add(L("D", "=IF(ROUND(" & Bal(kv.Key) & ",2)=0,0," & Bal(kv.Key, "A") & ")", "=" & Bal(kv.Key, "B"), "=MAX(" & Bal(kv.Key) & ",0)", "=MAX(-" & Bal(kv.Key) & ",0)"))
        Next
        ' tb.Count is read before the totals row is added, so the SUMs cover exactly the account
        ' rows.
        Dim tbFirst = nextRow + 2
        tb.Add(L("T", Nothing, "Totals", "=SUM(D" & tbFirst & ":D" & tbFirst + tb.Count - 1 & ")", "=SUM(E" & tbFirst & ":E" & tbFirst + tb.Count - 1 & ")"))
        Report("TRIALBALANCE", "Trial Balance", {"ID", "Account", "Debit", "Credit"}, tb, False)

        ' Balance sheet: balances to the period's end; amounts in C, totals in D.
        Dim bsFirst = nextRow + 2
        Dim r = Function(i As Integer) bsFirst + i
        ' Accounts from 600000 up hold income and expenses. Income balances are negative, so
        ' negating their sum gives the profit: sales of -1000 and rent of 300 give 700.
        Dim retained = "-(" & String.Join("+", balanceRow.Keys.Where(Function(k) k >= 600000).Select(Function(k) Bal(k))) & ")"
        ' r(i) is the sheet row of list entry i, and the subtotals and the ratios further down
        ' point at those positions. Inserting a row here shifts every r(...) reference.
        Dim bs As New List(Of Object()) From {
            L("D", "Fixed Assets"),
            L("D", "Land & Buildings", "=" & Bal(100000)), L("D", "Motor Vehicles", "=" & Bal(110000)),
            L("D", "Equipment", "=" & Bal(120000)), L("D", "Furniture & Fittings", "=" & Bal(130000)),
            L("S", "Total Fixed Assets", Nothing, "=SUM(C" & r(1) & ":C" & r(4) & ")"),
            L("D", "Stocks & Inventory", "=" & Bal(240000) & "+" & Bal(250000) & "+" & Bal(260000)),
            L("D", "Debtors", "=" & Bal(220000)), L("D", "Bank", "=" & Bal(200000)), L("D", "Cash", "=" & Bal(210000)),
            L("S", "Total Current Assets", Nothing, "=SUM(C" & r(6) & ":C" & r(9) & ")"),
            L("T", "Total Assets", Nothing, "=D" & r(5) & "+D" & r(10)),
            L("D", "Creditors", "=-" & Bal(300000)), L("D", "Loans", "=-" & Bal(310000)), L("D", "Foreign Currency Loans", "=-" & Bal(320000)),
            L("S", "Total Liabilities", Nothing, "=SUM(C" & r(12) & ":C" & r(14) & ")"),
            L("T", "Net Assets", Nothing, "=D" & r(11) & "-D" & r(15)),
            L("D", "Capital", "=-" & Bal(400000)), L("D", "Retained Profit", "=" & retained), L("D", "Drawings", "=-" & Bal(500000)),
            L("T", "Total Equity", Nothing, "=SUM(C" & r(17) & ":C" & r(19) & ")")}
        Report("BALANCESHEET", "Balance Sheet", {"Item", "Amount", "=enddate", "Notes"}, bs)

        ' Profit and loss: the period's movements.
        Dim plFirst = nextRow + 2
        Dim q = Function(i As Integer) plFirst + i
        ' q(i) works like r(i): income movements are negated, so income shows as positive. Gross
        ' profit is total income less purchases and stock expensed.
        Dim pl As New List(Of Object()) From {
            L("D", "Sales", "=-" & Bal(600000, "H")), L("D", "Other Income", "=-" & Bal(610000, "H")), L("D", "Interest Income", "=-" & Bal(630000, "H")),
            L("S", "Total Income", Nothing, "=SUM(C" & q(0) & ":C" & q(2) & ")"),
            L("D", "Purchases", "=" & Bal(900000, "H")), L("D", "Stock Expensed", "=" & Bal(910000, "H")),
            L("S", "Gross Profit", Nothing, "=D" & q(3) & "-C" & q(4) & "-C" & q(5)),
            L("D", "Rent", "=" & Bal(700000, "H")), L("D", "Utilities", "=" & Bal(710000, "H")), L("D", "Repairs & Maintenance", "=" & Bal(720000, "H")),
            L("D", "Salaries & Wages", "=" & Bal(730000, "H")), L("D", "Staff Welfare", "=" & Bal(740000, "H")),
            L("D", "Bank Charges & Interest", "=" & Bal(750000, "H")),
            L("S", "Total Expenses", Nothing, "=SUM(C" & q(7) & ":C" & q(12) & ")"),
            L("T", "Net Profit", Nothing, "=D" & q(6) & "-D" & q(13))}
        Report("PROFITNLOSS", "Profit & Loss", {"Item", "Amount", "=enddate", "Notes"}, pl)

        ' Cash flow: the period's receipts into and payments out of the money accounts (IDs 200000
        ' to 219999), by the class of the other side.
        Dim flow = Function(side As String, other As String, lo As Integer, hi As Integer) "SUMIFS(j_AMOUNT,j_ENTITY,i_ENTITY_ID," & side & ","">=200000""," & side & ",""<220000""," & other & ","">=" & lo & """," & other & ",""<=" & hi & """,j_TRANSACTION_DATE,"">=""&startdate,j_TRANSACTION_DATE,""<=""&enddate)"
        Dim cfFirst = nextRow + 2
        Dim w = Function(i As Integer) cfFirst + i
        Dim cf As New List(Of Object()) From {
            L("D", "Opening cash and bank", Nothing, "=" & Bal(200000, "I") & "+" & Bal(210000, "I")),
            L("D", "Receipts from sales and income", "=" & flow("j_DEBIT", "j_CREDITCLASS", 60, 69)),
            L("D", "Receipts from capital and loans", "=" & flow("j_DEBIT", "j_CREDITCLASS", 30, 49)),
            L("D", "Other receipts", "=" & flow("j_DEBIT", "j_CREDITCLASS", 0, 99) & "-C" & w(1) & "-C" & w(2)),
            L("S", "Total Receipts", Nothing, "=SUM(C" & w(1) & ":C" & w(3) & ")"),
            L("D", "Payments for expenses and purchases", "=" & flow("j_CREDIT", "j_DEBITCLASS", 60, 99)),
            L("D", "Payments for assets and stock", "=" & flow("j_CREDIT", "j_DEBITCLASS", 10, 29)),
            L("D", "Other payments", "=" & flow("j_CREDIT", "j_DEBITCLASS", 0, 99) & "-C" & w(5) & "-C" & w(6)),
            L("S", "Total Payments", Nothing, "=SUM(C" & w(5) & ":C" & w(7) & ")"),
            L("S", "Net Cash Flow", Nothing, "=D" & w(4) & "-D" & w(8)),
            L("T", "Closing cash and bank", Nothing, "=D" & w(0) & "+D" & w(9))}
        Report("CASHFLOW", "Cash Flow", {"Item", "Amount", "=enddate", "Notes"}, cf)

        ' Financial ratios from the balance sheet and the profit and loss account.
        Dim ratio = Function(a As String, b As String) "=IFERROR(" & a & "/" & b & ",0)"
        ' These formulas point at rows of the balance sheet and the profit and loss report through
        ' r and q, so those two lists must keep their row order.
        Dim fr As New List(Of Object()) From {
            L("P", "Gross margin", ratio("D" & q(6), "D" & q(3)), Nothing, "Gross profit / total income"),
            L("P", "Net margin", ratio("D" & q(14), "D" & q(3)), Nothing, "Net profit / total income"),
            L("D", "Current ratio", ratio("D" & r(10), "D" & r(15)), Nothing, "Current assets / liabilities"),
            L("D", "Debt to equity", ratio("D" & r(15), "D" & r(20)), Nothing, "Liabilities / equity"),
            L("P", "Return on assets", ratio("D" & q(14), "D" & r(11)), Nothing, "Net profit / total assets")}
        Report("FINANCIALRATIOS", "Financial Ratios", {"Ratio", "Value", "", "Notes"}, fr)

        ' Fixed assets: opening, additions, disposals and closing balance of each; an ID of 0 drops the
        ' row, and the totals row, whose ID column counts the assets shown, goes with the last of them.
        Dim faFirst = nextRow + 2
        Dim fa As New List(Of Object())
        For Each id In {100000, 110000, 120000, 130000}
            ' The ID shows as 0 only when the opening balance, the period's additions and the
            ' closing balance all round to zero. The columns are: as-at date, name, opening (I),
            ' additions (period debits), disposals (period credits), closing (G).
            fa.Add(L("D", "=IF(AND(ROUND(" & Bal(id, "I") & ",2)=0,ROUND(" & Bal(id, "C") & "-" & Bal(id, "E") & ",2)=0,ROUND(" & Bal(id) & ",2)=0),0," & id & ")",
                    "=enddate", "=" & Bal(id, "B"), "=" & Bal(id, "I"), "=" & Bal(id, "C") & "-" & Bal(id, "E"), "=" & Bal(id, "D") & "-" & Bal(id, "F"), "=" & Bal(id)))
        Next
        ' Column B counts the asset rows that show a non-zero ID; columns E to H add up the four
        ' asset rows.
        fa.Add(L("T", "=COUNTIF(B" & faFirst & ":B" & faFirst + 3 & ","">0"")", Nothing, "All fixed assets").Concat({"E", "F", "G", "H"}.Select(Function(c) CObj("=SUM(" & c & faFirst & ":" & c & faFirst + 3 & ")"))).ToArray())
        Report("FIXEDASSETSSUMMARY", "Fixed Assets Summary", {"ID", "As at", "Asset", "Opening", "Additions", "Disposals", "Closing"}, fa)

        ' Inventory tracker for WhichInventory (a base account takes its sub-accounts with it).
        Dim inRange = Function(side As String, who As String, dateTest As String) "SUMIFS(j_AMOUNT,j_ENTITY,i_ENTITY_ID," & side & ","">=""&" & who & "," & side & ",""<""&(" & who & "+IF(MOD(" & who & ",10000)=0,100,1)),j_TRANSACTION_DATE," & dateTest & ")"
        Dim moved = Function(side As String, who As String) "=" & inRange(side, who, """<=""&enddate") & "-" & inRange(side, who, """<""&startdate")
        Dim itFirst = nextRow + 2
        ' Closing is opening plus added less used. The work-in-progress and finished-goods rows
        ' take their closing figures from the Inputs cells.
        Dim it As New List(Of Object()) From {
            L("D", "=startdate", "=" & inRange("j_DEBIT", "WhichInventory", """<""&startdate") & "-" & inRange("j_CREDIT", "WhichInventory", """<""&startdate"),
             "=enddate", moved("j_DEBIT", "WhichInventory"), moved("j_CREDIT", "WhichInventory"), "=C" & itFirst & "+E" & itFirst & "-F" & itFirst),
            L("D", "=startdate", Nothing, "=enddate", Nothing, Nothing, "=WorkInProgress_Balance"),
            L("D", "=startdate", Nothing, "=enddate", Nothing, Nothing, "=FinishedGoods_Balance"),
            L("T", Nothing, Nothing, Nothing, Nothing, Nothing, "=SUM(G" & itFirst & ":G" & itFirst + 2 & ")")}
        Report("INVENTORYTRACKER", "Inventory Tracker", {"From", "Opening", "To", "Added", "Used", "Closing"}, it)

        ' Bank reconciliation for WhichBankAccount with the six figures the user types.
        Dim brFirst = nextRow + 2
        Dim bk = Function(i As Integer) brFirst + i
        ' The book balance is debits less credits up to enddate for WhichBankAccount. The expected
        ' statement balance is that figure plus the five signed adjustments, and Difference
        ' subtracts the statement balance the user typed from it.
        Dim br As New List(Of Object()) From {
            L("D", "Balance per books", "=""Account ""&WhichBankAccount", Nothing, "=" & inRange("j_DEBIT", "WhichBankAccount", """<=""&enddate") & "-" & inRange("j_CREDIT", "WhichBankAccount", """<=""&enddate")),
            L("D", "Add: unpresented cheques", "issued, not yet presented", "=bnkrecUnpresentedCheques"),
            L("D", "Less: uncredited lodgements", "paid in, not yet credited", "=-bnkrecUncreditedLodgements"),
            L("D", "Less: bank charges", "not yet recorded", "=-bnkrecBank_Charges"),
            L("D", "Less: interest charged", "not yet recorded", "=-bnkrecInterest_Expense"),
            L("D", "Add: interest received", "not yet recorded", "=bnkrecInterest_Income"),
            L("S", "Expected statement balance", Nothing, Nothing, "=E" & bk(0) & "+SUM(D" & bk(1) & ":D" & bk(5) & ")"),
            L("D", "Balance per bank statement", Nothing, Nothing, "=bnkrecBankBalance"),
            L("T", "Difference", Nothing, Nothing, "=E" & bk(6) & "-E" & bk(7))}
        Report("BANKRECONCILIATION", "Bank Reconciliation", {"Item", "Detail", "Amount", "Balance"}, br)
    End Sub
End Module
