Imports Microsoft.Office.Interop

''' <summary>Colours, SetUp, user passwords, exit and hints.</summary>
Public Class ScreenTests
    <Fact>
    Public Sub ColoursStepToTheNextPaletteAndBackOnTheDoubleClick()
        ' Each test opens the main form through Start and logs in as default user 1 with password
        ' 1, which the generated workbook seeds as User1Name and User1Password.
        Dim f = Start()
        LogIn(f, "1", "1")
        Click(f, "imgColours")
        ' Clicking imgColours moves off the workbook's default "Ocean" palette to "Forest", whose
        ' first colour is the one asserted; masking with &HFFFFFF drops the alpha byte that ToArgb
        ' includes.
        Assert.Equal(&H375623, Banner(f))
        Assert.Equal(&H375623, Ctl(Of Button)(f, "cmdSaveEntry").BackColor.ToArgb() And &HFFFFFF)
        ' Each double-click on the business name changes the banner colour, so two double-clicks
        ' in a row bring it back to the Forest colour.
        Raise(Ctl(Of Label)(f, "lblBusinessDisplayName"), "DoubleClick")
        Assert.Equal(&H2E75B6, Banner(f))
        Raise(Ctl(Of Label)(f, "lblBusinessDisplayName"), "DoubleClick")
        Assert.Equal(&H375623, Banner(f))
        Click(f, "imgExit")
        ' SelectedColour is read from the saved workbook, which is only checked after imgExit has
        ' closed the form.
        Assert.Equal("Forest", Saved().Names.Item("SelectedColour").RefersToRange.Value)
    End Sub

    Private Shared Function SetUpForm() As Form
        ' Returns Nothing when no SetUp form is open; SingleOrDefault throws if more than one is
        ' open.
        Return Application.OpenForms.Cast(Of Form)().SingleOrDefault(Function(x) x.Name = "frmSetUp")
    End Function

    <Fact>
    Public Sub SetUpWritesTheDetailsAndStartsTheSampleWorkbookAfresh()
        Dim f = Start()
        ' Double-clicking the logo before logging in opens no SetUp form; the same double-click
        ' after LogIn does.
        Raise(Ctl(Of PictureBox)(f, "imgLogo"), "DoubleClick")
        Assert.Null(SetUpForm())
        LogIn(f, "1", "1")
        Raise(Ctl(Of PictureBox)(f, "imgLogo"), "DoubleClick")
        Dim s = SetUpForm()
        Assert.Equal("Sample Business Enterprises", Ctl(Of TextBox)(s, "txtBusinessName").Text)
        Type(s, "txtBusinessName", "Ada's Bakery")
        Ctl(Of ComboBox)(s, "cboBusinessStructure").SelectedIndex = 1
        Type(s, "txtReportMailingAddress", "ada@bakery.test")
        Click(s, "cmdOk")
        Assert.Null(SetUpForm())
        Click(f, "imgExit")
        Dim names = Saved().Names
        Dim value = Function(n As String) names.Item(n).RefersToRange.Value
        ' Cell values come back through Excel interop, so the structure option chosen by index is
        ' read as the Double 1.0.
        Assert.Equal({"Ada's Bakery", 1.0, "ada@bakery.test"}, {value("i_ENTITY_DISPLAY_NAME"), value("StructureOption"), value("REPORT_MAILING_ADDRESS")})
        ' SetUp replaces the sample entity ID, Z987001 in the generated workbook, with a new ID
        ' made of "A" and digits.
        Assert.Matches("^A\d+$", value("i_ENTITY_ID"))
        ' This date is worked out the same way the workbook generator works it out, so SetUp sets
        ' InitialisationDate and startdate back to these values.
        Dim initialised = New Date(Today.Year, Today.Month, 1).AddMonths(-1).AddDays(-1)
        Assert.Equal({initialised, initialised.AddDays(1)}, {value("InitialisationDate"), value("startdate")})
        Dim accounts = names.Item("xx_ACCOUNT_NAME").RefersToRange
        ' Cells(1, 3) of the account-name range is column D, which holds the first sub-account:
        ' the sample Delivery Van is cleared, but First Bank stays.
        Assert.Null(accounts.Find("Motor Vehicles", LookAt:=1).Cells(1, 3).Value)
        Assert.Equal("First Bank", accounts.Find("Bank", LookAt:=1).Cells(1, 3).Value)
    End Sub

    <Fact>
    Public Sub PasswordsReplaceTheDefaultUserAndThenAskForTheOldOnes()
        Dim f = Start()
        LogIn(f, "1", "1")
        Raise(Ctl(Of PictureBox)(f, "imgLogo"), "DoubleClick")
        Dim s = SetUpForm()
        Click(s, "cmdPasswords")
        Type(s, "txtUserName1", "ada")
        Type(s, "txtUserPassword1", "secret")
        Click(s, "cmdUpdatePaswords")
        ' An old name and password that don't match are refused, and the refusal shows the
        ' "incorrect" message.
        Answer("ada", "wrong", "")
        Click(s, "cmdUpdatePaswords")
        Assert.Contains(Dialogs, Function(d) d.Contains("user1 name or password you entered is incorrect"))
        ' User 1 left blank while user 2 is set: user 1 stays as it is.
        Type(s, "txtUserName1", "")
        Type(s, "txtUserPassword1", "")
        Type(s, "txtUserName2", "cy")
        Type(s, "txtUserPassword2", "pw")
        Answer("ada", "secret")
        Click(s, "cmdUpdatePaswords")
        s.Close()
        Click(f, "imgExit")
        ' A new form reads the saved users: 1/1 now leaves the opening panel showing, and
        ' ada/secret gets past it.
        f = New frmParent
        f.Show()
        LogIn(f, "1", "1")
        Assert.True(Ctl(Of Panel)(f, "pnlOpening").Visible)
        LogIn(f, "ada", "secret")
        Assert.False(Ctl(Of Panel)(f, "pnlOpening").Visible)
        f.Close()
    End Sub

    <Fact>
    Public Sub ExitSavesWhatWasEnteredAndCloses()
        Dim f = Start()
        LogIn(f, "1", "1")
        Enter(f, "optSales", "Sales", "75", "Cash")
        Click(f, "imgExit")
        Assert.False(f.Visible)
        Dim book = Saved()
        ' Cells(1, 4) counts from Journal column C, so it reaches column F, the Amount column, on
        ' the first entry row.
        Assert.Equal(75.0, book.Names.Item("j_TRANSACTION_DATE").RefersToRange.Cells(1, 4).Value)
        ' Periodicity still holds the generator's default of 4, which means a yearly period.
        Assert.Equal(4.0, book.Names.Item("Periodicity").RefersToRange.Value)
    End Sub

    <Fact>
    Public Sub HintsShowInTheStatusBarAndAPastDateIsColoured()
        Dim f = Start()
        ' The first item of the status strip is the label where the hints are shown.
        Dim status = CType(Ctl(Of StatusStrip)(f, "StatusStrip1").Items(0), ToolStripStatusLabel)
        Raise(Ctl(Of TextBox)(f, "txtUserName"), "Enter")
        Assert.Equal("Please enter the default user name - any number from 1 to 3", status.Text)
        LogIn(f, "1", "1")
        Raise(Ctl(Of TextBox)(f, "txtWhen"), "MouseHover")
        Assert.Equal("WHEN (the date) the transaction was carried out", status.Text)
        Raise(Ctl(Of TextBox)(f, "txtWhen"), "MouseLeave")
        Assert.Equal("", status.Text)
        Raise(Ctl(Of PictureBox)(f, "imgPrint"), "MouseHover")
        Assert.Equal("Print current period's reports ", status.Text)
        Type(f, "txtWhen", Format(Today.AddDays(-3), "Long Date"))
        ' Typing a date three days in the past changes txtWhen's back colour to the one asserted
        ' here.
        Assert.Equal(&H2E75B6, Ctl(Of TextBox)(f, "txtWhen").BackColor.ToArgb() And &HFFFFFF)
        f.Close()
    End Sub
End Class
