<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetUp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetUp))
        Me.pnlSetUp = New System.Windows.Forms.Panel()
        Me.chkUseSample = New System.Windows.Forms.CheckBox()
        Me.cboBusinessStructure = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtInitialisationDate = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtBusinessName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdPasswords = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.txtReportMailingAddress = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboBusinessType = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdInitialBalances = New System.Windows.Forms.Button()
        Me.pnlPasswords = New System.Windows.Forms.Panel()
        Me.cmdUpdatePaswords = New System.Windows.Forms.Button()
        Me.txtUserPassword2 = New System.Windows.Forms.TextBox()
        Me.txtUserName2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtUserPassword1 = New System.Windows.Forms.TextBox()
        Me.txtUserName1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtUserPassword3 = New System.Windows.Forms.TextBox()
        Me.txtUserName3 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlSetUp.SuspendLayout()
        Me.pnlPasswords.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSetUp
        '
        Me.pnlSetUp.Controls.Add(Me.chkUseSample)
        Me.pnlSetUp.Controls.Add(Me.cboBusinessStructure)
        Me.pnlSetUp.Controls.Add(Me.Label3)
        Me.pnlSetUp.Controls.Add(Me.txtInitialisationDate)
        Me.pnlSetUp.Controls.Add(Me.Label2)
        Me.pnlSetUp.Controls.Add(Me.txtBusinessName)
        Me.pnlSetUp.Controls.Add(Me.Label1)
        Me.pnlSetUp.Controls.Add(Me.cmdPasswords)
        Me.pnlSetUp.Controls.Add(Me.cmdCancel)
        Me.pnlSetUp.Controls.Add(Me.cmdOk)
        Me.pnlSetUp.Controls.Add(Me.txtReportMailingAddress)
        Me.pnlSetUp.Controls.Add(Me.Label5)
        Me.pnlSetUp.Location = New System.Drawing.Point(3, 3)
        Me.pnlSetUp.Name = "pnlSetUp"
        Me.pnlSetUp.Size = New System.Drawing.Size(407, 214)
        Me.pnlSetUp.TabIndex = 0
        '
        'chkUseSample
        '
        Me.chkUseSample.AutoSize = True
        Me.chkUseSample.BackColor = System.Drawing.Color.Transparent
        Me.chkUseSample.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUseSample.Location = New System.Drawing.Point(12, 155)
        Me.chkUseSample.Name = "chkUseSample"
        Me.chkUseSample.Size = New System.Drawing.Size(140, 19)
        Me.chkUseSample.TabIndex = 29
        Me.chkUseSample.Text = "Use Sample Account"
        Me.chkUseSample.UseVisualStyleBackColor = False
        Me.chkUseSample.Visible = False
        '
        'cboBusinessStructure
        '
        Me.cboBusinessStructure.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBusinessStructure.FormattingEnabled = True
        Me.cboBusinessStructure.Items.AddRange(New Object() {"Limited Company", "Business Name/Enterprise"})
        Me.cboBusinessStructure.Location = New System.Drawing.Point(179, 82)
        Me.cboBusinessStructure.Name = "cboBusinessStructure"
        Me.cboBusinessStructure.Size = New System.Drawing.Size(217, 23)
        Me.cboBusinessStructure.TabIndex = 19
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(9, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(137, 15)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Your Business Structure"
        '
        'txtInitialisationDate
        '
        Me.txtInitialisationDate.Location = New System.Drawing.Point(179, 50)
        Me.txtInitialisationDate.Name = "txtInitialisationDate"
        Me.txtInitialisationDate.Size = New System.Drawing.Size(217, 21)
        Me.txtInitialisationDate.TabIndex = 17
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(9, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 15)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Initialisation Date"
        '
        'txtBusinessName
        '
        Me.txtBusinessName.Location = New System.Drawing.Point(179, 20)
        Me.txtBusinessName.Name = "txtBusinessName"
        Me.txtBusinessName.Size = New System.Drawing.Size(216, 21)
        Me.txtBusinessName.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(9, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 15)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Enter Your Business Name"
        '
        'cmdPasswords
        '
        Me.cmdPasswords.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdPasswords.Location = New System.Drawing.Point(177, 150)
        Me.cmdPasswords.Name = "cmdPasswords"
        Me.cmdPasswords.Size = New System.Drawing.Size(219, 27)
        Me.cmdPasswords.TabIndex = 27
        Me.cmdPasswords.Text = "Reset User Passwords"
        Me.cmdPasswords.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdCancel.Location = New System.Drawing.Point(292, 183)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(104, 27)
        Me.cmdCancel.TabIndex = 25
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Green
        Me.cmdOk.Location = New System.Drawing.Point(177, 183)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(104, 27)
        Me.cmdOk.TabIndex = 24
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'txtReportMailingAddress
        '
        Me.txtReportMailingAddress.Location = New System.Drawing.Point(179, 114)
        Me.txtReportMailingAddress.Name = "txtReportMailingAddress"
        Me.txtReportMailingAddress.Size = New System.Drawing.Size(216, 21)
        Me.txtReportMailingAddress.TabIndex = 23
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(11, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(135, 15)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Report Mailing Address"
        '
        'cboBusinessType
        '
        Me.cboBusinessType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBusinessType.FormattingEnabled = True
        Me.cboBusinessType.Items.AddRange(New Object() {"Production", "Trading"})
        Me.cboBusinessType.Location = New System.Drawing.Point(185, 467)
        Me.cboBusinessType.Name = "cboBusinessType"
        Me.cboBusinessType.Size = New System.Drawing.Size(217, 23)
        Me.cboBusinessType.TabIndex = 28
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(6, 475)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 15)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Your Business Type"
        Me.Label4.Visible = False
        '
        'cmdInitialBalances
        '
        Me.cmdInitialBalances.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdInitialBalances.Location = New System.Drawing.Point(182, 522)
        Me.cmdInitialBalances.Name = "cmdInitialBalances"
        Me.cmdInitialBalances.Size = New System.Drawing.Size(219, 27)
        Me.cmdInitialBalances.TabIndex = 26
        Me.cmdInitialBalances.Text = "Set up Initial Balances"
        Me.cmdInitialBalances.UseVisualStyleBackColor = False
        '
        'pnlPasswords
        '
        Me.pnlPasswords.Controls.Add(Me.txtUserPassword3)
        Me.pnlPasswords.Controls.Add(Me.txtUserName3)
        Me.pnlPasswords.Controls.Add(Me.Label10)
        Me.pnlPasswords.Controls.Add(Me.Label11)
        Me.pnlPasswords.Controls.Add(Me.cmdUpdatePaswords)
        Me.pnlPasswords.Controls.Add(Me.txtUserPassword2)
        Me.pnlPasswords.Controls.Add(Me.txtUserName2)
        Me.pnlPasswords.Controls.Add(Me.Label8)
        Me.pnlPasswords.Controls.Add(Me.Label9)
        Me.pnlPasswords.Controls.Add(Me.txtUserPassword1)
        Me.pnlPasswords.Controls.Add(Me.txtUserName1)
        Me.pnlPasswords.Controls.Add(Me.Label7)
        Me.pnlPasswords.Controls.Add(Me.Label6)
        Me.pnlPasswords.Location = New System.Drawing.Point(3, 223)
        Me.pnlPasswords.Name = "pnlPasswords"
        Me.pnlPasswords.Size = New System.Drawing.Size(404, 214)
        Me.pnlPasswords.TabIndex = 1
        '
        'cmdUpdatePaswords
        '
        Me.cmdUpdatePaswords.BackColor = System.Drawing.Color.Green
        Me.cmdUpdatePaswords.Location = New System.Drawing.Point(182, 184)
        Me.cmdUpdatePaswords.Name = "cmdUpdatePaswords"
        Me.cmdUpdatePaswords.Size = New System.Drawing.Size(222, 27)
        Me.cmdUpdatePaswords.TabIndex = 25
        Me.cmdUpdatePaswords.Text = "Update Passwords"
        Me.cmdUpdatePaswords.UseVisualStyleBackColor = False
        '
        'txtUserPassword2
        '
        Me.txtUserPassword2.Location = New System.Drawing.Point(182, 90)
        Me.txtUserPassword2.Name = "txtUserPassword2"
        Me.txtUserPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPassword2.Size = New System.Drawing.Size(221, 21)
        Me.txtUserPassword2.TabIndex = 22
        '
        'txtUserName2
        '
        Me.txtUserName2.Location = New System.Drawing.Point(182, 63)
        Me.txtUserName2.Name = "txtUserName2"
        Me.txtUserName2.Size = New System.Drawing.Size(221, 21)
        Me.txtUserName2.TabIndex = 21
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(11, 90)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(126, 15)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Enter UserPassword2"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(11, 63)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(106, 15)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Enter UserName2"
        '
        'txtUserPassword1
        '
        Me.txtUserPassword1.Location = New System.Drawing.Point(182, 38)
        Me.txtUserPassword1.Name = "txtUserPassword1"
        Me.txtUserPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPassword1.Size = New System.Drawing.Size(221, 21)
        Me.txtUserPassword1.TabIndex = 18
        '
        'txtUserName1
        '
        Me.txtUserName1.Location = New System.Drawing.Point(182, 11)
        Me.txtUserName1.Name = "txtUserName1"
        Me.txtUserName1.Size = New System.Drawing.Size(221, 21)
        Me.txtUserName1.TabIndex = 17
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(11, 38)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(126, 15)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Enter UserPassword1"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(11, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 15)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Enter UserName1"
        '
        'txtUserPassword3
        '
        Me.txtUserPassword3.Location = New System.Drawing.Point(182, 147)
        Me.txtUserPassword3.Name = "txtUserPassword3"
        Me.txtUserPassword3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPassword3.Size = New System.Drawing.Size(221, 21)
        Me.txtUserPassword3.TabIndex = 29
        '
        'txtUserName3
        '
        Me.txtUserName3.Location = New System.Drawing.Point(182, 120)
        Me.txtUserName3.Name = "txtUserName3"
        Me.txtUserName3.Size = New System.Drawing.Size(221, 21)
        Me.txtUserName3.TabIndex = 28
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(11, 147)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(126, 15)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Enter UserPassword3"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(11, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(106, 15)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Enter UserName3"
        '
        'frmSetUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(408, 437)
        Me.Controls.Add(Me.pnlPasswords)
        Me.Controls.Add(Me.cboBusinessType)
        Me.Controls.Add(Me.pnlSetUp)
        Me.Controls.Add(Me.cmdInitialBalances)
        Me.Controls.Add(Me.Label4)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSetUp"
        Me.Text = "SAApp SetUp"
        Me.TopMost = True
        Me.pnlSetUp.ResumeLayout(False)
        Me.pnlSetUp.PerformLayout()
        Me.pnlPasswords.ResumeLayout(False)
        Me.pnlPasswords.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlSetUp As System.Windows.Forms.Panel
    Friend WithEvents cboBusinessStructure As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtInitialisationDate As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBusinessName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdPasswords As System.Windows.Forms.Button
    Friend WithEvents cmdInitialBalances As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents txtReportMailingAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlPasswords As System.Windows.Forms.Panel
    Friend WithEvents cmdUpdatePaswords As System.Windows.Forms.Button
    Friend WithEvents txtUserPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtUserPassword1 As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName1 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboBusinessType As System.Windows.Forms.ComboBox
    Friend WithEvents chkUseSample As System.Windows.Forms.CheckBox
    Friend WithEvents txtUserPassword3 As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName3 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
