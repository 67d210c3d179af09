Imports Microsoft.Office.Interop

''' <summary>One test a job of jobs.md, each from the program's start on a fresh workbook.</summary>
Public Class JobTests
    Private Shared Function Journal(book As Excel.Workbook, row As Integer, col As Integer) As Object
        Return book.Names.Item("j_TRANSACTION_DATE").RefersToRange.Cells(row, col).Value
    End Function

    <Fact>
    Public Sub Job01_StartShowsLoginPanelInSavedPaletteWithBusinessName()
        Dim f = Start()
        Assert.True(Ctl(Of Panel)(f, "pnlOpening").Visible)
        Assert.False(Ctl(Of Panel)(f, "pnlEntry").Visible)
        Assert.Equal("Sample Business Enterprises", Ctl(Of Label)(f, "lblBusinessDisplayName").Text)
        Assert.Equal(Color.FromArgb(&H1F, &H4E, &H79).ToArgb(), Ctl(Of Label)(f, "lblBusinessDisplayName").BackColor.ToArgb())
        f.Close()
    End Sub

    <Fact>
    Public Sub Job02_LogInOpensEntryScreenAndIsLogged()
        Dim f = Start()
        LogIn(f, "1", "2")
        Assert.True(Ctl(Of Panel)(f, "pnlOpening").Visible)
        LogIn(f, "1", "1")
        Assert.False(Ctl(Of Panel)(f, "pnlOpening").Visible)
        Assert.True(Ctl(Of Panel)(f, "pnlEntry").Visible)
        Click(f, "cmdCancel")
        Dim book = Saved()
        Assert.Equal(1.0, book.Names.Item("LogIns").RefersToRange.Value)
        Assert.Equal(1.0, book.Names.Item("LogIns").RefersToRange.Cells(2, 1).Value)
    End Sub

    <Fact>
    Public Sub Job03_CancelSavesProtectsAndCloses()
        Dim f = Start()
        Click(f, "cmdCancel")
        Assert.False(f.Visible)
        Assert.Equal(4.0, Saved().Names.Item("Periodicity").RefersToRange.Value)
        Using s = IO.File.OpenRead(WorkbookPath)
            Assert.True(New NPOI.XSSF.UserModel.XSSFWorkbook(s).GetSheet("Inputs").Protect)
        End Using
    End Sub

    <Fact>
    Public Sub Job04_EntryLandsInJournalWithAccountsAndClasses()
        Dim f = Start()
        LogIn(f, "1", "1")
        Ctl(Of RadioButton)(f, "optSales").Checked = True
        Type(f, "cboWhat", "Sales")
        Type(f, "txtHowMuch", "500")
        Type(f, "cboHow", "Cash")
        Type(f, "txtWho", "Ada")
        Type(f, "txtWhy", "Cake sale")
        Click(f, "cmdSaveEntry")
        Assert.Equal("", Ctl(Of ComboBox)(f, "cboWhat").Text)
        Ctl(Of RadioButton)(f, "optOperations").Checked = True
        Type(f, "cboWhat", "Rent")
        Type(f, "cboHow", "Bank")
        Type(f, "cboHow", "First Bank")
        Answer("")
        Click(f, "cmdSaveEntry")
        Assert.Contains(Dialogs, Function(d) d.Contains("You must complete"))
        Type(f, "txtHowMuch", "200")
        Click(f, "cmdSaveEntry")
        Click(f, "imgExit")
        Dim book = Saved()
        Dim rows = Enumerable.Range(1, 2).Select(Function(r) Enumerable.Range(0, 13).Select(Function(c) Journal(book, r, c)).ToArray()).ToList()
        Dim sale = rows.Single(Function(r) Equals(r(6), "Sales"))
        Assert.Equal({"Z987001", Today, "Cake sale", "Ada", 500.0, "Sales", "Sales", "Cash", 210000.0, 600000.0}, sale.Take(10))
        Assert.Equal({21.0, 60.0}, sale.Skip(11))
        Dim rent = rows.Single(Function(r) Equals(r(6), "Rent"))
        Assert.Equal({200.0, 700000.0, 200001.0, 70.0, 20.0}, {rent(4), rent(8), rent(9), rent(11), rent(12)})
        Assert.Null(Journal(book, 3, 1))
    End Sub
End Class
