Imports Microsoft.Office.Interop

''' <summary>Start, login, entries, sub-accounts and the listing, each from the program's start on a fresh workbook.</summary>
Public Class EntryTests
    ''' <summary>
    ''' Cells is relative to the named journal range's top-left cell, so row 1 is the first entry
    ''' and column 0 is the column just left of the range; the tests read columns 0 to 12 of each
    ''' row.
    ''' </summary>
    Private Shared Function Journal(book As Excel.Workbook, row As Integer, col As Integer) As Object
        Return book.Names.Item("j_TRANSACTION_DATE").RefersToRange.Cells(row, col).Value
    End Function

    ''' <summary>
    ''' Runs the program's own Main, which returns only when the main form closes, so a timer waits
    ''' for the form, notes its state and closes it, while a message filter notes the splash texts
    ''' meanwhile.
    ''' </summary>
    <Fact>
    Public Sub StartShowsSplashThenLoginPanelInSavedPaletteWithBusinessName()
        ' The workbook is written here rather than through Start, because Main builds and shows
        ' its own main form.
        MakeWorkbook.Maker.Write(WorkbookPath)
        Dim seen As New List(Of String)
        Dim watch As New Timer With {.Interval = 20}
        AddHandler watch.Tick,
            Sub()
                Dim m = Application.OpenForms.OfType(Of frmParent)().FirstOrDefault()
                ' Waits until the main form is visible; stopping the timer first keeps the note
                ' and the Cancel click from happening twice.
                If m Is Nothing OrElse Not m.Visible Then Return
                watch.Stop()
                ' Hex gives uppercase digits without leading zeros, so the default banner reads
                ' 1F4E79.
                seen.Add(Ctl(Of Panel)(m, "pnlOpening").Visible & " " & Ctl(Of Label)(m, "lblBusinessDisplayName").Text & " " & Hex(Banner(m)))
                ' Cancel closes the main form, which lets the Main call below return.
                Click(m, "cmdCancel")
            End Sub
        watch.Start()
        Dim splash As New SplashWatch(seen)
        ' Added before Main so the splash labels are noted on each message pumped while the splash
        ' is open.
        Application.AddMessageFilter(splash)
        ' The "+" is reflection's spelling of a nested type; Invoke blocks for the whole run of
        ' the program.
        GetType(frmParent).Assembly.GetType("simplifYApp.modMain+myStartupClass").GetMethod("Main").Invoke(Nothing, Nothing)
        ' Removed so later tests in the same process are not logged.
        Application.RemoveMessageFilter(splash)
        ' The splash shows the entry assembly's version: here the test exe's.
        Dim v = Reflection.Assembly.GetEntryAssembly().GetName().Version
        ' The first note holds the splash's version label; the minor part is padded to two digits,
        ' so version 1.2 reads "Version 1.02".
        Assert.StartsWith(String.Format("Version {0}.{1:00}", v.Major, v.Minor), seen.First())
        ' The last note is the timer's: opening panel visible, business name, banner colour.
        Assert.Equal("True Sample Business Enterprises 1F4E79", seen.Last())
    End Sub

    <Fact>
    Public Sub LogInOpensEntryScreenAndIsLogged()
        Dim f = Start()
        ' A wrong password leaves the login panel up.
        LogIn(f, "1", "2")
        Assert.True(Ctl(Of Panel)(f, "pnlOpening").Visible)
        LogIn(f, "1", "1")
        Assert.False(Ctl(Of Panel)(f, "pnlOpening").Visible)
        Assert.True(Ctl(Of Panel)(f, "pnlEntry").Visible)
        ' Cancel saves the workbook, so the reopened copy holds the login record.
        Click(f, "cmdCancel")
        Dim book = Saved()
        ' After one successful login both the range's first cell and the cell below it hold 1.
        Assert.Equal(1.0, book.Names.Item("LogIns").RefersToRange.Value)
        Assert.Equal(1.0, book.Names.Item("LogIns").RefersToRange.Cells(2, 1).Value)
    End Sub

    <Fact>
    Public Sub CancelSavesProtectsAndCloses()
        Dim f = Start()
        Click(f, "cmdCancel")
        Assert.False(f.Visible)
        Assert.Equal(4.0, Saved().Names.Item("Periodicity").RefersToRange.Value)
        ' The file is read with NPOI rather than through interop, to see the Inputs sheet's
        ' protection flag as written to disk.
        Using s = IO.File.OpenRead(WorkbookPath)
            Assert.True(New NPOI.XSSF.UserModel.XSSFWorkbook(s).GetSheet("Inputs").Protect)
        End Using
    End Sub

    <Fact>
    Public Sub EntryLandsInJournalWithAccountsAndClasses()
        Dim f = Start()
        LogIn(f, "1", "1")
        Ctl(Of RadioButton)(f, "optSales").Checked = True
        ' Type sets the text directly, so What names an account without an item being picked.
        Type(f, "cboWhat", "Sales")
        Type(f, "txtHowMuch", "500")
        Type(f, "cboHow", "Cash")
        Type(f, "txtWho", "Ada")
        Type(f, "txtWhy", "Cake sale")
        Click(f, "cmdSaveEntry")
        ' A successful save clears What for the next entry.
        Assert.Equal("", Ctl(Of ComboBox)(f, "cboWhat").Text)
        Ctl(Of RadioButton)(f, "optOperations").Checked = True
        Type(f, "cboWhat", "Rent")
        Type(f, "cboHow", "Bank")
        Type(f, "cboHow", "First Bank")
        ' The refused save below shows a modal message box; the reply must be queued first,
        ' because the click does not return until the ticker dismisses it.
        Answer("")
        Click(f, "cmdSaveEntry")
        ' No amount was typed, so the save is refused.
        Assert.Contains(Dialogs, Function(d) d.Contains("You must complete"))
        ' The other fields stayed on screen after the refusal, so only the amount is added.
        Type(f, "txtHowMuch", "200")
        Click(f, "cmdSaveEntry")
        ' A What or a How found in no list leaves its side empty.
        Enter(f, "optOperations", "Rentals", "40", "Cash")
        Enter(f, "optOperations", "Rent", "60", "Wallet")
        ' A save that fails says so and keeps the entry on screen.
        IO.File.Delete(WorkbookPath)
        ' A directory at the workbook's path makes the save fail.
        IO.Directory.CreateDirectory(WorkbookPath)
        Answer("")
        Try
            Enter(f, "optSales", "Sales", "7", "Cash")
        Finally
            ' Removing the directory lets the exit save below write the file again.
            IO.Directory.Delete(WorkbookPath)
        End Try
        Assert.Contains(Dialogs, Function(d) d.Contains("could not be saved"))
        Assert.Equal("7", Ctl(Of TextBox)(f, "txtHowMuch").Text)
        Click(f, "imgExit")
        Dim book = Saved()
        ' Reads rows 1 to 5 as 13 columns each and keys them by the amount in column 4; keys must
        ' differ, so each entry here uses a different amount.
        Dim rows = Enumerable.Range(1, 5).Select(Function(r) Enumerable.Range(0, 13).Select(Function(c) Journal(book, r, c)).ToArray()).ToDictionary(Function(r) CInt(r(4)))
        Dim sale = rows(500)
        ' Columns 8 and 9 hold the two sides' account numbers, here Cash's 210000 and Sales'
        ' 600000; column 10 is left out of the check.
        Assert.Equal({"Z987001", Today, "Cake sale", "Ada", 500.0, "Sales", "Sales", "Cash", 210000.0, 600000.0}, sale.Take(10))
        ' Columns 11 and 12 repeat the first two digits of columns 8 and 9: 210000 gives 21 and
        ' 600000 gives 60.
        Assert.Equal({21.0, 60.0}, sale.Skip(11))
        Dim rent = rows(200)
        ' The bank side is the sub-account number 200001, one above the base 200000 that the trial
        ' balance shows for Bank.
        Assert.Equal({"Rent", 700000.0, 200001.0, 70.0, 20.0}, {rent(6), rent(8), rent(9), rent(11), rent(12)})
        ' Rentals found no account, so its column 8 is empty; Wallet found none, so the 60 entry's
        ' column 9 is empty.
        Assert.Equal({Nothing, 210000.0, 700000.0, Nothing}, {rows(40)(8), rows(40)(9), rows(60)(8), rows(60)(9)})
        ' No sixth journal row was written.
        Assert.Null(Journal(book, 6, 1))
    End Sub

    <Fact>
    Public Sub OpeningBalanceIsOneSidedAtInitialisationDate()
        Dim f = Start()
        LogIn(f, "1", "1")
        ' Shift on When moves the entry date to the initialisation date, as the journal check
        ' below confirms.
        Key(f, "txtWhen", Keys.ShiftKey)
        Ctl(Of RadioButton)(f, "optFinance").Checked = True
        ' At that date How is disabled, so the entry has only one side.
        Assert.False(Ctl(Of ComboBox)(f, "cboHow").Enabled)
        Type(f, "cboWhat", "Opening Capital")
        Type(f, "txtHowMuch", "1000")
        Click(f, "cmdSaveEntry")
        Click(f, "imgExit")
        Dim book = Saved()
        Assert.Equal(book.Names.Item("InitialisationDate").RefersToRange.Value, Journal(book, 1, 1))
        ' Amount 1000 and category iFinance; column 9 holds 400000 and column 12 its 40, while
        ' columns 8 and 11 stay empty.
        Assert.Equal({1000.0, "iFinance", Nothing, 400000.0, Nothing, 40.0}, {4, 5, 8, 9, 11, 12}.Select(Function(c) Journal(book, 1, c)))
    End Sub

    <Fact>
    Public Sub ForeignCurrencyEntryStoresAmountTimesRate()
        Dim f = Start()
        LogIn(f, "1", "1")
        Ctl(Of RadioButton)(f, "optFinance").Checked = True
        Type(f, "cboWhat", "fx USD Loan")
        ' An fx account shows the currency and rate fields.
        Assert.True(Ctl(Of ComboBox)(f, "cboCCY").Visible)
        Assert.True(Ctl(Of TextBox)(f, "txtExchRate").Visible)
        Type(f, "cboCCY", "USD")
        Type(f, "txtHowMuch", "10")
        Type(f, "cboHow", "Cash")
        Type(f, "txtExchRate", "abc")
        Answer("")
        ' Letters in the rate make the save refuse with a message, and What keeps its text.
        Click(f, "cmdSaveEntry")
        Assert.Contains(Dialogs, Function(d) d.Contains("must contain numbers"))
        Assert.Equal("fx USD Loan", Ctl(Of ComboBox)(f, "cboWhat").Text)
        Type(f, "txtExchRate", "1500")
        Click(f, "cmdSaveEntry")
        Click(f, "imgExit")
        Dim book = Saved()
        ' The stored amount is 10 × 1500 = 15000, with Cash's 210000 on one side and 320000 on the
        ' other.
        Assert.Equal({15000.0, 210000.0, 320000.0}, {4, 8, 9}.Select(Function(c) Journal(book, 1, c)))
    End Sub

    <Fact>
    Public Sub SubAccountsAreAddedUsedAndRemoved()
        Dim f = Start()
        LogIn(f, "1", "1")
        ' Two replies: the sub-account name for the InputBox, then one for the dialog after it.
        AddSubAccount(f, "optAssets", "Equipment", "Laptop")
        Assert.Contains("Laptop", Items(f, "cboWhat"))
        Type(f, "cboWhat", "Equipment")
        ' Inserting the same name again is refused as already in use; the three replies cover the
        ' prompt and the dialogs after it.
        Answer("Laptop", "", "")
        Key(f, "cboWhat", Keys.Insert)
        Assert.Contains(Dialogs, Function(d) d.Contains("already in use"))
        Type(f, "cboWhat", "Laptop")
        Type(f, "txtHowMuch", "900")
        Type(f, "cboHow", "Cash")
        ' Saving against the sub-account puts 120001, Equipment's 120000 plus one, in column 8, as
        ' checked at the end.
        Click(f, "cmdSaveEntry")
        Ctl(Of RadioButton)(f, "optAssets").Checked = True
        Type(f, "cboWhat", "Equipment")
        Answer("")
        Key(f, "cboWhat", Keys.Delete)
        ' A base account cannot be deleted.
        Assert.Contains(Dialogs, Function(d) d.Contains("cannot delete a Base Account"))
        Type(f, "cboWhat", "Laptop")
        Answer("")
        Key(f, "cboWhat", Keys.Delete)
        ' Deleting the sub-account removes it from What's list.
        Assert.DoesNotContain("Laptop", Items(f, "cboWhat"))
        ' A name found in no account gets no sub-account.
        Type(f, "cboWhat", "Gizmos")
        ' Cleared so Single below sees only this attempt's dialogs.
        Dialogs.Clear()
        Answer("Gadget", "")
        Key(f, "cboWhat", Keys.Insert)
        ' The unknown name ends the insert at one message, so no name prompt follows.
        Assert.Equal("Select an item before Inserting or Deleting", Dialogs.Single().Trim())
        Click(f, "imgExit")
        Dim book = Saved()
        Assert.Equal(120001.0, Journal(book, 1, 8))
        ' LookAt 1 is Excel's whole-cell match; column 3 of Equipment's row holds its sub-account
        ' name, empty after the delete.
        Dim equipment = book.Names.Item("xx_ACCOUNT_NAME").RefersToRange.Find("Equipment", LookAt:=1)
        Assert.Null(equipment.Cells(1, 3).Value)
    End Sub

    <Fact>
    Public Sub ClearEntryEmptiesTheFields()
        Dim f = Start()
        LogIn(f, "1", "1")
        ' An account typed into What, then one picked from its list.
        Ctl(Of RadioButton)(f, "optOperations").Checked = True
        ' TypeKeys sets only the edit field, as typing does, leaving no item selected.
        TypeKeys(f, "cboWhat", "Rent")
        Type(f, "txtHowMuch", "55")
        Type(f, "txtWho", "Ada")
        Click(f, "cmdClearEntry")
        Assert.Equal({"", "", ""}, {"cboWhat", "txtHowMuch", "txtWho"}.Select(Function(n) Ctl(Of Control)(f, n).Text))
        ' Clearing also unchecks the Which option.
        Assert.False(Ctl(Of RadioButton)(f, "optOperations").Checked)
        Ctl(Of RadioButton)(f, "optSales").Checked = True
        ' This time the account is picked from the list instead.
        Ctl(Of ComboBox)(f, "cboWhat").SelectedItem = "Sales"
        Type(f, "txtHowMuch", "5")
        Click(f, "cmdClearEntry")
        Assert.Equal({"", ""}, {"cboWhat", "txtHowMuch"}.Select(Function(n) Ctl(Of Control)(f, n).Text))
        Enter(f, "optSales", "Sales", "5", "Cash")
        ' A normal entry after the clears raises no dialog, and the journal's first row holds its
        ' 5, so neither cleared entry was saved.
        Assert.Empty(Dialogs)
        Click(f, "imgExit")
        Assert.Equal(5.0, Journal(Saved(), 1, 4))
    End Sub

    <Fact>
    Public Sub ListShowsTheEntitysEntriesAndSortsOnAColumn()
        Dim f = Start()
        LogIn(f, "1", "1")
        For Each amount In {"30", "20"}
            Enter(f, "optSales", "Sales", amount, "Cash")
        Next
        Click(f, "imgList")
        Dim list = Ctl(Of ListView)(f, "lvwPaper")
        ' Sorted before comparing, so the check does not depend on the listing's order.
        Assert.Equal({"1", "2"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).OrderBy(Function(t) t))
        Assert.Equal({"No.", "Date", "Why", "Who", "Amount"}, list.Columns.Cast(Of ColumnHeader)().Take(5).Select(Function(c) c.Text))
        ' Clicking Amount sorts ascending and marks the header "> ", putting 20 before 30; a
        ' second click marks it "< ".
        Raise(list, "ColumnClick", New ColumnClickEventArgs(4))
        Assert.Equal("> Amount", list.Columns(4).Text)
        Assert.Equal({"20.00", "30.00"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(4).Text))
        Raise(list, "ColumnClick", New ColumnClickEventArgs(4))
        Assert.Equal("< Amount", list.Columns(4).Text)
        Assert.Equal("Transactions Listing", Ctl(Of Label)(f, "lblReportTitle").Text)
        f.Close()
    End Sub
End Class

''' <summary>Notes the splash screen's texts whenever a message is processed while it is open.</summary>
Friend Class SplashWatch
    Implements IMessageFilter
    Private ReadOnly seen As List(Of String)
    Sub New(log As List(Of String))
        seen = log
    End Sub
    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        For Each s In Application.OpenForms.OfType(Of frmSimplifySplashScreen)()
            seen.Add(Ctl(Of Label)(s, "Version").Text & " " & Ctl(Of Label)(s, "Copyright").Text)
        Next
        Return False
    End Function
End Class
