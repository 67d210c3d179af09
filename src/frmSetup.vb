''' <summary>
''' Shows the stored business settings in the form's fields, and saves edits by copying them into
''' the shared su variables before calling UpdateSetUpDetails or UpdateAppPasswords. The form starts
''' short, and the Passwords button enlarges it to reveal the user name and password fields.
''' </summary>
Public Class frmSetUp
    Const NORMAL_HEIGHT As Integer = 257
    Const EXTENDED_HEIGHT As Integer = 476
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Height = NORMAL_HEIGHT
        LoadSetUpForm()
    End Sub

    Sub LoadSetUpForm()
        txtBusinessName.Text = strBusinessName
        txtInitialisationDate.Text = vInitialisationDate
        txtReportMailingAddress.Text = strMailingAddress
        ' SelectedIndex must be -1 or within the combo's item count, or the assignment throws.
        cboBusinessStructure.SelectedIndex = iBusinessOption
        cboBusinessType.SelectedIndex = iBusinessType
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        suBusinessName = txtBusinessName.Text
        suBusinessStructure = cboBusinessStructure.SelectedIndex
        suBusinessType = cboBusinessType.SelectedIndex
        suMailingAddress = txtReportMailingAddress.Text
        ' Runs after all four su values are set; the initialisation date field is not copied back.
        Call UpdateSetUpDetails()
        Me.Close()
    End Sub

    Private Sub cmdPasswords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPasswords.Click
        Me.Height = EXTENDED_HEIGHT
    End Sub

    Private Sub cmdUpdatePaswords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdatePaswords.Click
        suUsr1 = txtUserName1.Text
        suUsr2 = txtUserName2.Text
        suUsr3 = txtUserName3.Text
        suPwd1 = txtUserPassword1.Text
        suPwd2 = txtUserPassword2.Text
        suPwd3 = txtUserPassword3.Text
        Call UpdateAppPasswords()
        ' Collapsing hides the password section again after saving, but the form stays open.
        Me.Height = NORMAL_HEIGHT
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
