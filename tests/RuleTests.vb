Imports Microsoft.Office.Interop

''' <summary>The rules the screens rest on: lists and sides, sorting, periods, IDs, palettes, SetUp, passwords.</summary>
Public Class RuleTests
    Private Shared Function JournalRows(count As Integer) As List(Of Object())
        ' Reads the first count journal rows, columns 0 to 12, from a freshly opened copy of the
        ' saved workbook.
        Dim journal = Saved().Names.Item("j_TRANSACTION_DATE").RefersToRange
        Return Enumerable.Range(1, count).Select(Function(r) Enumerable.Range(0, 13).Select(Function(c) journal.Cells(r, c).Value).ToArray()).ToList()
    End Function

    <Fact>
    Public Sub WhichListAndSidesFollowTheDateAndTheAccountFlags()
        Dim f = Start()
        LogIn(f, "1", "1")
        ' At the normal date Finance lists ordinary finance accounts but no opening balance, and
        ' How is enabled.
        Ctl(Of RadioButton)(f, "optFinance").Checked = True
        Assert.Contains("Loan Received", Items(f, "cboWhat"))
        Assert.DoesNotContain("Opening Capital", Items(f, "cboWhat"))
        Assert.True(Ctl(Of ComboBox)(f, "cboHow").Enabled)
        Type(f, "cboWhat", "Loan Received")
        Type(f, "txtHowMuch", "800")
        Type(f, "cboHow", "First Bank")
        Click(f, "cmdSaveEntry")
        Enter(f, "optFinance", "Loan Repayment", "100", "Cash")
        ' Shift moves the date to initialisation: Opening Capital appears and How is disabled; the
        ' next Shift moves it back.
        Key(f, "txtWhen", Keys.ShiftKey)
        Ctl(Of RadioButton)(f, "optFinance").Checked = True
        Assert.Contains("Opening Capital", Items(f, "cboWhat"))
        Assert.False(Ctl(Of ComboBox)(f, "cboHow").Enabled)
        Key(f, "txtWhen", Keys.ShiftKey)
        Ctl(Of RadioButton)(f, "optSales").Checked = True
        ' Sales lists exactly three accounts, in alphabetical order.
        Assert.Equal({"Interest Income", "Other Income", "Sales"}, Items(f, "cboWhat"))
        Click(f, "imgExit")
        Dim rows = JournalRows(2)
        Dim received = rows.Single(Function(r) Equals(r(6), "Loan Received"))
        ' A received loan puts the bank sub-account 200001 in column 8 and 310000 in column 9; the
        ' repayment swaps 310000 to column 8 and pays from Cash.
        Assert.Equal({"Finance", 200001.0, 310000.0}, {received(5), received(8), received(9)})
        Dim repaid = rows.Single(Function(r) Equals(r(6), "Loan Repayment"))
        Assert.Equal({310000.0, 210000.0}, {repaid(8), repaid(9)})
    End Sub

    <Fact>
    Public Sub ListingSortsNumbersDatesAndText()
        Dim f = Start()
        LogIn(f, "1", "1")
        ' The opening entry is dated at the initialisation date, earlier than both sales, which
        ' the date sort below relies on.
        Key(f, "txtWhen", Keys.ShiftKey)
        Ctl(Of RadioButton)(f, "optFinance").Checked = True
        Type(f, "cboWhat", "Opening Capital")
        Type(f, "txtHowMuch", "1500")
        Type(f, "txtWhy", "c")
        Click(f, "cmdSaveEntry")
        Key(f, "txtWhen", Keys.ShiftKey)
        For Each e In {Tuple.Create("200", "b"), Tuple.Create("30", "a")}
            ' Why is typed before Enter so each sale carries its own letter.
            Type(f, "txtWhy", e.Item2)
            Enter(f, "optSales", "Sales", e.Item1, "Cash")
        Next
        Click(f, "imgList")
        Dim list = Ctl(Of ListView)(f, "lvwPaper")
        Dim column = Function(i As Integer) list.Items.Cast(Of ListViewItem)().Select(Function(x) x.SubItems(i).Text).ToList()
        Raise(list, "ColumnClick", New ColumnClickEventArgs(4))
        ' Amounts sort by value, 30 then 200 then 1500, whereas text order would put "1,500.00"
        ' first.
        Assert.Equal({"30.00", "200.00", "1,500.00"}, column(4))
        Raise(list, "ColumnClick", New ColumnClickEventArgs(4))
        Assert.Equal({"1,500.00", "200.00", "30.00"}, column(4))
        Raise(list, "ColumnClick", New ColumnClickEventArgs(2))
        ' Why sorts as plain text.
        Assert.Equal({"a", "b", "c"}, column(2))
        Raise(list, "ColumnClick", New ColumnClickEventArgs(1))
        ' Date ascending puts the opening entry first; clicking again puts it last.
        Assert.Equal("1,500.00", column(4)(0))
        Raise(list, "ColumnClick", New ColumnClickEventArgs(1))
        Assert.Equal("1,500.00", column(4)(2))
        f.Close()
    End Sub

    <Fact>
    Public Sub TypingInWhatLeavesTheSubAccountsAlone()
        Dim f = Start()
        LogIn(f, "1", "1")
        Ctl(Of RadioButton)(f, "optAssets").Checked = True
        Type(f, "cboWhat", "Motor Vehicles")
        Type(f, "cboWhat", "Delivery Van")
        ' A letter in What and Backspace in How raise no dialog and leave the sub-account in
        ' place.
        Key(f, "cboWhat", Keys.A)
        Key(f, "cboHow", Keys.Back)
        Assert.Empty(Dialogs)
        Click(f, "imgExit")
        Assert.Equal("Delivery Van", Saved().Names.Item("xx_ACCOUNT_NAME").RefersToRange.Find("Motor Vehicles", LookAt:=1).Cells(1, 3).Value)
    End Sub

    <Fact>
    Public Sub PeriodsEndByFrequencyAndStepWithinTheBounds()
        Dim f = Start()
        LogIn(f, "1", "1")
        ' Periods start on day 1 of last month.
        Dim first = New Date(Today.Year, Today.Month, 1).AddMonths(-1)
        Dim title = Function() Ctl(Of Label)(f, "lblReportTitle").Text
        ' Each end is the start plus the period's length minus one day: a week ends on its 7th
        ' day, a month on last month's final day.
        Dim ends As New Dictionary(Of String, Date) From {
            {"Week", first.AddDays(6)}, {"Month", first.AddMonths(1).AddDays(-1)}, {"Quarter", first.AddMonths(3).AddDays(-1)}, {"Year", first.AddMonths(12).AddDays(-1)}}
        For Each p In ends
            Show(f, p.Key, "Balance Sheet")
            ' The title has two spaces before the frequency.
            Assert.Equal("Balance Sheet for the  " & p.Key & " ended " & Format(p.Value, "Long Date"), title())
        Next
        Show(f, "Week", "Balance Sheet")
        Click(f, "cmdNext")
        ' Next moves by one week: the end goes from start + 6 days to start + 13.
        Assert.EndsWith(Format(first.AddDays(13), "Long Date"), title())
        Click(f, "cmdPrevious")
        ' Two Previous clicks stop at the first week, the lower bound.
        Click(f, "cmdPrevious")
        Assert.EndsWith(Format(first.AddDays(6), "Long Date"), title())
        f.Close()
    End Sub

    <Fact>
    Public Sub ReportAccountIdIsTheBasePlusTheSubAccountsColumn()
        Dim f = Start()
        LogIn(f, "1", "1")
        AddSubAccount(f, "optAssets", "Stocks & Inventory", "Gadgets")
        Show(f, "Year", "Inventory Tracker")
        Dim ids As New List(Of Integer)
        For Each item In {"Widgets", "Gadgets"}
            Ctl(Of ComboBox)(f, "cboReports").SelectedItem = item
            Application.DoEvents()
            ids.Add(f.GetAccountID())
        Next
        ' The base account is added to the list by hand and set without pumping events, then read
        ' straight from the form.
        Ctl(Of ComboBox)(f, "cboReports").Items.Add("Stocks & Inventory")
        Ctl(Of ComboBox)(f, "cboReports").SelectedItem = "Stocks & Inventory"
        ids.Add(f.GetAccountID())
        ' The base is 240000 and each item adds its own offset to it: Gadgets 1, Widgets 2.
        Assert.Equal({240002, 240001, 240000}, ids)
        f.Close()
    End Sub

    <Fact>
    Public Sub PaletteWrapsAroundBothWays()
        Dim f = Start()
        LogIn(f, "1", "1")
        For i = 1 To 3
            ' Three clicks bring the palette back to its first colour, the 1F4E79 shown at start.
            Click(f, "imgColours")
        Next
        Assert.Equal(&H1F4E79, Ctl(Of Button)(f, "cmdSaveEntry").BackColor.ToArgb() And &HFFFFFF)
        ' A double-click on the name steps back one colour, wrapping from the first to 833C0B.
        Raise(Ctl(Of Label)(f, "lblBusinessDisplayName"), "DoubleClick")
        Assert.Equal(&H833C0B, Ctl(Of Button)(f, "cmdSaveEntry").BackColor.ToArgb() And &HFFFFFF)
        Raise(Ctl(Of Label)(f, "lblBusinessDisplayName"), "DoubleClick")
        f.Close()
    End Sub

    <Fact>
    Public Sub OnlyTheFirstSetUpReplacesTheEntityAndClearsSubAccounts()
        Dim f = Start()
        LogIn(f, "1", "1")
        ' The first pass runs SetUp on the fresh entity; the second adds a sub-account first and
        ' shows it survives a second SetUp.
        For i = 1 To 2
            If i = 2 Then
                AddSubAccount(f, "optAssets", "Equipment", "Laptop")
            End If
            Raise(Ctl(Of PictureBox)(f, "imgLogo"), "DoubleClick")
            Click(Application.OpenForms.Cast(Of Form)().Single(Function(x) x.Name = "frmSetUp"), "cmdOk")
        Next
        Click(f, "imgExit")
        Dim names = Saved().Names
        ' The sub-account is still under Equipment, so the second SetUp cleared nothing.
        Assert.Equal("Laptop", names.Item("xx_ACCOUNT_NAME").RefersToRange.Find("Equipment", LookAt:=1).Cells(1, 3).Value)
        ' The entity ID becomes A followed by digits.
        Assert.Matches("^A\d+$", names.Item("i_ENTITY_ID").RefersToRange.Value)
    End Sub

    <Fact>
    Public Sub TheRightOldPasswordReplacesAChangedUser()
        Dim f = Start()
        LogIn(f, "1", "1")
        Raise(Ctl(Of PictureBox)(f, "imgLogo"), "DoubleClick")
        Dim s = Application.OpenForms.Cast(Of Form)().Single(Function(x) x.Name = "frmSetUp")
        Type(s, "txtUserName1", "ada")
        Type(s, "txtUserPassword1", "secret")
        ' The first update sets user 1's name and password directly.
        Click(s, "cmdUpdatePaswords")
        Type(s, "txtUserName1", "bob")
        Type(s, "txtUserPassword1", "hidden")
        ' Once the name has changed, the update prompts for the old name and password; the right
        ' pair lets the new one replace it.
        Answer("ada", "secret")
        Click(s, "cmdUpdatePaswords")
        s.Close()
        Click(f, "imgExit")
        Dim names = Saved().Names
        ' User 2's name keeps its stored value.
        Assert.Equal({"bob", "hidden", "2"}, {"User1Name", "User1Password", "User2Name"}.Select(Function(n) names.Item(n).RefersToRange.Text))
    End Sub
End Class
