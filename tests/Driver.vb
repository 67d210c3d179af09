' Drives the program's own forms as a user would: a fresh workbook beside the test exe, clicks and
' keys raised on the controls, modal MsgBox and InputBox dialogs answered from a WinForms Timer.
Imports System.IO
Imports System.Reflection
Imports Microsoft.Office.Interop

Public Module Driver
    Public ReadOnly Dialogs As New List(Of String)
    Private ReadOnly Replies As New Queue(Of String)
    Private WithEvents Ticker As New Timer With {.Interval = 50}

    ''' <summary>A fresh workbook beside the test exe, then the main form as the program makes it.</summary>
    Public Function Start() As frmParent
        MakeWorkbook.Maker.Write(WorkbookPath)
        Dialogs.Clear()
        Replies.Clear()
        Dim f As New frmParent
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public ReadOnly Property WorkbookPath As String
        Get
            Return Path.Combine(Application.StartupPath, "simplifY.xlsm")
        End Get
    End Property

    Public Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Raises a control's event through its protected On... method.</summary>
    Public Sub Raise(c As Control, eventName As String, Optional args As EventArgs = Nothing)
        c.GetType().GetMethod("On" & eventName, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing,
                              {If(args, EventArgs.Empty).GetType()}, Nothing).Invoke(c, {If(args, EventArgs.Empty)})
        Application.DoEvents()
    End Sub

    ''' <summary>The banner's colour as RGB.</summary>
    Public Function Banner(f As Form) As Integer
        Return Ctl(Of Label)(f, "lblBusinessDisplayName").BackColor.ToArgb() And &HFFFFFF
    End Function

    Public Function Items(f As Form, name As String) As List(Of String)
        Return Ctl(Of ComboBox)(f, name).Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToList()
    End Function

    Public Sub Click(f As Form, name As String)
        Raise(Ctl(Of Control)(f, name), "Click")
    End Sub

    Public Sub Key(f As Form, name As String, k As Keys)
        Raise(Ctl(Of Control)(f, name), "KeyDown", New KeyEventArgs(k))
    End Sub

    Public Sub Type(f As Form, name As String, text As String)
        Ctl(Of Control)(f, name).Text = text
        Application.DoEvents()
    End Sub

    ''' <summary>Types into a combo box's edit field as the keyboard does: the text alone, no item picked.</summary>
    Public Sub TypeKeys(f As Form, name As String, text As String)
        CType(GetType(ComboBox).GetField("textbox_ctrl", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Ctl(Of ComboBox)(f, name)), Control).Text = text
        Application.DoEvents()
    End Sub

    ''' <summary>Queues the answers for the next modal dialogs: typed into an InputBox, or Ok for a MsgBox.</summary>
    Public Sub Answer(ParamArray texts() As String)
        For Each t In texts
            Replies.Enqueue(t)
        Next
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        For Each d In Application.OpenForms.Cast(Of Form)().ToList()
            If TypeOf d Is frmParent OrElse d.GetType().Name = "frmSetUp" OrElse Not d.Modal Then Continue For
            Dim input = AllControls(d).OfType(Of TextBox)().FirstOrDefault()
            Dim reply = If(Replies.Count > 0, Replies.Dequeue(), "")
            ' A message box draws its text itself: it is read from the form's own string fields.
            Dim texts = d.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(d)))
            Dialogs.Add(String.Join(" ", texts.Concat(AllControls(d).Where(Function(c) TypeOf c IsNot Button AndAlso TypeOf c IsNot TextBox).Select(Function(c) c.Text))))
            If input IsNot Nothing Then input.Text = reply
            Dim ok = If(CType(d.AcceptButton, Button), AllControls(d).OfType(Of Button)().First())
            ok.PerformClick()
        Next
    End Sub

    Private Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    Public Sub Enter(f As frmParent, which As String, what As String, amount As String, how As String)
        Ctl(Of RadioButton)(f, which).Checked = True
        Type(f, "cboWhat", what)
        Type(f, "txtHowMuch", amount)
        Type(f, "cboHow", how)
        Click(f, "cmdSaveEntry")
    End Sub

    Public Sub Show(f As frmParent, period As String, report As String)
        Click(f, "imgReports")
        Ctl(Of ComboBox)(f, "cboReportFrequency").SelectedItem = period
        Application.DoEvents()
        Ctl(Of ComboBox)(f, "cboReports").SelectedItem = report
        Application.DoEvents()
    End Sub

    Public Function Rows(f As frmParent) As List(Of String)
        Return Ctl(Of ListView)(f, "lvwPaper").Items.Cast(Of ListViewItem)().Select(
            Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToList()
    End Function

    ''' <summary>Inserts a named sub-account under an account of a Which option, answering the prompts.</summary>
    Public Sub AddSubAccount(f As frmParent, which As String, what As String, name As String)
        Ctl(Of RadioButton)(f, which).Checked = True
        Type(f, "cboWhat", what)
        Answer(name, "")
        Key(f, "cboWhat", Keys.Insert)
    End Sub

    ''' <summary>Logs in on the login panel.</summary>
    Public Sub LogIn(f As frmParent, user As String, password As String)
        Type(f, "txtUserName", user)
        Type(f, "txtPassword", password)
        Click(f, "cmdOK")
    End Sub

    ''' <summary>Reads the saved workbook through a second Excel stand-in, as Excel would show it.</summary>
    Public Function Saved() As Excel.Workbook
        Return New Excel.Application().Workbooks.Open(WorkbookPath)
    End Function
End Module
