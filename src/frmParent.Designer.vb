Partial Class frmParent
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParent))
        Me.pnlAppBanner = New System.Windows.Forms.Panel()
        Me.imgLogo = New System.Windows.Forms.PictureBox()
        Me.imgExit = New System.Windows.Forms.PictureBox()
        Me.imgColours = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblSAP = New System.Windows.Forms.Label()
        Me.pnlControls = New System.Windows.Forms.Panel()
        Me.imgEntry = New System.Windows.Forms.PictureBox()
        Me.imgReports = New System.Windows.Forms.PictureBox()
        Me.imgList = New System.Windows.Forms.PictureBox()
        Me.imgActions = New System.Windows.Forms.PictureBox()
        Me.pnlNextPrev = New System.Windows.Forms.Panel()
        Me.imgPrint = New System.Windows.Forms.PictureBox()
        Me.imgMail = New System.Windows.Forms.PictureBox()
        Me.imgSave = New System.Windows.Forms.PictureBox()
        Me.cmdNext = New System.Windows.Forms.PictureBox()
        Me.cmdPrevious = New System.Windows.Forms.PictureBox()
        Me.lblBusinessDisplayName = New System.Windows.Forms.Label()
        Me.pnlPaper = New System.Windows.Forms.Panel()
        Me.lvwPaper = New System.Windows.Forms.ListView()
        Me.pnlReportControls = New System.Windows.Forms.Panel()
        Me.lblCurrencyRate = New System.Windows.Forms.Label()
        Me.txtFXRate = New System.Windows.Forms.TextBox()
        Me.cboCurrencies = New System.Windows.Forms.ComboBox()
        Me.cboReports = New System.Windows.Forms.ComboBox()
        Me.cboReportFrequency = New System.Windows.Forms.ComboBox()
        Me.lblReportTitle = New System.Windows.Forms.Label()
        Me.pnlEntry = New System.Windows.Forms.Panel()
        Me.cmdClearEntry = New System.Windows.Forms.Button()
        Me.cmdSaveEntry = New System.Windows.Forms.Button()
        Me.txtWhen = New System.Windows.Forms.TextBox()
        Me.txtWhy = New System.Windows.Forms.TextBox()
        Me.txtWho = New System.Windows.Forms.TextBox()
        Me.txtExchRate = New System.Windows.Forms.TextBox()
        Me.lblExchRate = New System.Windows.Forms.Label()
        Me.cboCCY = New System.Windows.Forms.ComboBox()
        Me.lblCCY = New System.Windows.Forms.Label()
        Me.txtHowMuch = New System.Windows.Forms.TextBox()
        Me.cboHow = New System.Windows.Forms.ComboBox()
        Me.cboWhat = New System.Windows.Forms.ComboBox()
        Me.lblWhy = New System.Windows.Forms.Label()
        Me.lblWho = New System.Windows.Forms.Label()
        Me.lblHow = New System.Windows.Forms.Label()
        Me.lblHowMuch = New System.Windows.Forms.Label()
        Me.pnlWhich = New System.Windows.Forms.Panel()
        Me.optPersonal = New System.Windows.Forms.RadioButton()
        Me.optPeople = New System.Windows.Forms.RadioButton()
        Me.optSales = New System.Windows.Forms.RadioButton()
        Me.optFinance = New System.Windows.Forms.RadioButton()
        Me.optOperations = New System.Windows.Forms.RadioButton()
        Me.optAssets = New System.Windows.Forms.RadioButton()
        Me.dtPicker = New System.Windows.Forms.DateTimePicker()
        Me.lblWhat = New System.Windows.Forms.Label()
        Me.lblWhich = New System.Windows.Forms.Label()
        Me.lblWhen = New System.Windows.Forms.Label()
        Me.lblBanner = New System.Windows.Forms.Label()
        Me.pnlOpening = New System.Windows.Forms.Panel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblWelcome = New System.Windows.Forms.Label()
        Me.tipimgReport = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.pnlAppBanner.SuspendLayout()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgColours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlControls.SuspendLayout()
        CType(Me.imgEntry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgActions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNextPrev.SuspendLayout()
        CType(Me.imgPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdPrevious, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPaper.SuspendLayout()
        Me.pnlReportControls.SuspendLayout()
        Me.pnlEntry.SuspendLayout()
        Me.pnlWhich.SuspendLayout()
        Me.pnlOpening.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlAppBanner
        '
        Me.pnlAppBanner.BackColor = System.Drawing.Color.White
        Me.pnlAppBanner.Controls.Add(Me.imgLogo)
        Me.pnlAppBanner.Controls.Add(Me.imgExit)
        Me.pnlAppBanner.Controls.Add(Me.imgColours)
        Me.pnlAppBanner.Location = New System.Drawing.Point(4, 3)
        Me.pnlAppBanner.Name = "pnlAppBanner"
        Me.pnlAppBanner.Size = New System.Drawing.Size(488, 77)
        Me.pnlAppBanner.TabIndex = 4
        '
        'imgLogo
        '
        Me.imgLogo.BackColor = System.Drawing.Color.White
        Me.imgLogo.Image = CType(resources.GetObject("imgLogo.Image"), System.Drawing.Image)
        Me.imgLogo.Location = New System.Drawing.Point(2, 0)
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.Size = New System.Drawing.Size(441, 75)
        Me.imgLogo.TabIndex = 0
        Me.imgLogo.TabStop = False
        '
        'imgExit
        '
        Me.imgExit.AccessibleDescription = "Exit App"
        Me.imgExit.Image = CType(resources.GetObject("imgExit.Image"), System.Drawing.Image)
        Me.imgExit.Location = New System.Drawing.Point(444, 3)
        Me.imgExit.Name = "imgExit"
        Me.imgExit.Size = New System.Drawing.Size(38, 33)
        Me.imgExit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgExit.TabIndex = 1
        Me.imgExit.TabStop = False
        '
        'imgColours
        '
        Me.imgColours.AccessibleDescription = "Change App Colours"
        Me.imgColours.Image = CType(resources.GetObject("imgColours.Image"), System.Drawing.Image)
        Me.imgColours.Location = New System.Drawing.Point(444, 41)
        Me.imgColours.Name = "imgColours"
        Me.imgColours.Size = New System.Drawing.Size(38, 33)
        Me.imgColours.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgColours.TabIndex = 3
        Me.imgColours.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(819, 4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(217, 25)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'lblSAP
        '
        Me.lblSAP.Font = New System.Drawing.Font("Copperplate Gothic Bold", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSAP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblSAP.Location = New System.Drawing.Point(805, 32)
        Me.lblSAP.Name = "lblSAP"
        Me.lblSAP.Size = New System.Drawing.Size(231, 19)
        Me.lblSAP.TabIndex = 8
        Me.lblSAP.Text = "Simplified Accounting App"
        Me.lblSAP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSAP.Visible = False
        '
        'pnlControls
        '
        Me.pnlControls.Controls.Add(Me.imgEntry)
        Me.pnlControls.Controls.Add(Me.imgReports)
        Me.pnlControls.Controls.Add(Me.imgList)
        Me.pnlControls.Location = New System.Drawing.Point(4, 110)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(140, 38)
        Me.pnlControls.TabIndex = 5
        '
        'imgEntry
        '
        Me.imgEntry.Image = CType(resources.GetObject("imgEntry.Image"), System.Drawing.Image)
        Me.imgEntry.Location = New System.Drawing.Point(0, 2)
        Me.imgEntry.Name = "imgEntry"
        Me.imgEntry.Size = New System.Drawing.Size(38, 33)
        Me.imgEntry.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgEntry.TabIndex = 5
        Me.imgEntry.TabStop = False
        '
        'imgReports
        '
        Me.imgReports.Image = CType(resources.GetObject("imgReports.Image"), System.Drawing.Image)
        Me.imgReports.Location = New System.Drawing.Point(88, 3)
        Me.imgReports.Name = "imgReports"
        Me.imgReports.Size = New System.Drawing.Size(38, 33)
        Me.imgReports.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgReports.TabIndex = 4
        Me.imgReports.TabStop = False
        '
        'imgList
        '
        Me.imgList.Image = CType(resources.GetObject("imgList.Image"), System.Drawing.Image)
        Me.imgList.Location = New System.Drawing.Point(44, 3)
        Me.imgList.Name = "imgList"
        Me.imgList.Size = New System.Drawing.Size(38, 33)
        Me.imgList.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgList.TabIndex = 2
        Me.imgList.TabStop = False
        '
        'imgActions
        '
        Me.imgActions.Image = CType(resources.GetObject("imgActions.Image"), System.Drawing.Image)
        Me.imgActions.Location = New System.Drawing.Point(776, -4)
        Me.imgActions.Name = "imgActions"
        Me.imgActions.Size = New System.Drawing.Size(38, 33)
        Me.imgActions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgActions.TabIndex = 6
        Me.imgActions.TabStop = False
        Me.imgActions.Visible = False
        '
        'pnlNextPrev
        '
        Me.pnlNextPrev.BackColor = System.Drawing.Color.White
        Me.pnlNextPrev.Controls.Add(Me.imgPrint)
        Me.pnlNextPrev.Controls.Add(Me.imgMail)
        Me.pnlNextPrev.Controls.Add(Me.imgSave)
        Me.pnlNextPrev.Controls.Add(Me.cmdNext)
        Me.pnlNextPrev.Controls.Add(Me.cmdPrevious)
        Me.pnlNextPrev.Location = New System.Drawing.Point(264, 112)
        Me.pnlNextPrev.Name = "pnlNextPrev"
        Me.pnlNextPrev.Size = New System.Drawing.Size(222, 37)
        Me.pnlNextPrev.TabIndex = 8
        Me.pnlNextPrev.Visible = False
        '
        'imgPrint
        '
        Me.imgPrint.AccessibleDescription = ""
        Me.imgPrint.Image = CType(resources.GetObject("imgPrint.Image"), System.Drawing.Image)
        Me.imgPrint.Location = New System.Drawing.Point(13, 0)
        Me.imgPrint.Name = "imgPrint"
        Me.imgPrint.Size = New System.Drawing.Size(38, 33)
        Me.imgPrint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgPrint.TabIndex = 11
        Me.imgPrint.TabStop = False
        '
        'imgMail
        '
        Me.imgMail.AccessibleDescription = ""
        Me.imgMail.Image = CType(resources.GetObject("imgMail.Image"), System.Drawing.Image)
        Me.imgMail.Location = New System.Drawing.Point(101, 2)
        Me.imgMail.Name = "imgMail"
        Me.imgMail.Size = New System.Drawing.Size(38, 33)
        Me.imgMail.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgMail.TabIndex = 10
        Me.imgMail.TabStop = False
        '
        'imgSave
        '
        Me.imgSave.AccessibleDescription = ""
        Me.imgSave.Image = CType(resources.GetObject("imgSave.Image"), System.Drawing.Image)
        Me.imgSave.Location = New System.Drawing.Point(57, 1)
        Me.imgSave.Name = "imgSave"
        Me.imgSave.Size = New System.Drawing.Size(38, 33)
        Me.imgSave.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgSave.TabIndex = 9
        Me.imgSave.TabStop = False
        '
        'cmdNext
        '
        Me.cmdNext.AccessibleDescription = "Exit App"
        Me.cmdNext.Image = CType(resources.GetObject("cmdNext.Image"), System.Drawing.Image)
        Me.cmdNext.Location = New System.Drawing.Point(181, 2)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(38, 33)
        Me.cmdNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.cmdNext.TabIndex = 6
        Me.cmdNext.TabStop = False
        '
        'cmdPrevious
        '
        Me.cmdPrevious.AccessibleDescription = ""
        Me.cmdPrevious.Image = CType(resources.GetObject("cmdPrevious.Image"), System.Drawing.Image)
        Me.cmdPrevious.Location = New System.Drawing.Point(145, 1)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(38, 33)
        Me.cmdPrevious.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.cmdPrevious.TabIndex = 7
        Me.cmdPrevious.TabStop = False
        '
        'lblBusinessDisplayName
        '
        Me.lblBusinessDisplayName.BackColor = System.Drawing.Color.DarkRed
        Me.lblBusinessDisplayName.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBusinessDisplayName.ForeColor = System.Drawing.Color.White
        Me.lblBusinessDisplayName.Location = New System.Drawing.Point(3, 83)
        Me.lblBusinessDisplayName.Name = "lblBusinessDisplayName"
        Me.lblBusinessDisplayName.Size = New System.Drawing.Size(483, 24)
        Me.lblBusinessDisplayName.TabIndex = 0
        Me.lblBusinessDisplayName.Text = "Business Name"
        Me.lblBusinessDisplayName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlPaper
        '
        Me.pnlPaper.Controls.Add(Me.lvwPaper)
        Me.pnlPaper.Location = New System.Drawing.Point(2, 174)
        Me.pnlPaper.Name = "pnlPaper"
        Me.pnlPaper.Size = New System.Drawing.Size(487, 438)
        Me.pnlPaper.TabIndex = 6
        '
        'lvwPaper
        '
        Me.lvwPaper.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvwPaper.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lvwPaper.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwPaper.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwPaper.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lvwPaper.FullRowSelect = True
        Me.lvwPaper.GridLines = True
        Me.lvwPaper.LabelWrap = False
        Me.lvwPaper.Location = New System.Drawing.Point(0, 0)
        Me.lvwPaper.Name = "lvwPaper"
        Me.lvwPaper.Size = New System.Drawing.Size(486, 438)
        Me.lvwPaper.TabIndex = 11
        Me.lvwPaper.UseCompatibleStateImageBehavior = False
        Me.lvwPaper.View = System.Windows.Forms.View.Details
        '
        'pnlReportControls
        '
        Me.pnlReportControls.BackColor = System.Drawing.Color.White
        Me.pnlReportControls.Controls.Add(Me.lblCurrencyRate)
        Me.pnlReportControls.Controls.Add(Me.txtFXRate)
        Me.pnlReportControls.Controls.Add(Me.cboCurrencies)
        Me.pnlReportControls.Controls.Add(Me.cboReports)
        Me.pnlReportControls.Controls.Add(Me.cboReportFrequency)
        Me.pnlReportControls.Location = New System.Drawing.Point(492, 113)
        Me.pnlReportControls.Name = "pnlReportControls"
        Me.pnlReportControls.Size = New System.Drawing.Size(559, 26)
        Me.pnlReportControls.TabIndex = 7
        Me.pnlReportControls.Visible = False
        '
        'lblCurrencyRate
        '
        Me.lblCurrencyRate.AutoSize = True
        Me.lblCurrencyRate.ForeColor = System.Drawing.Color.Maroon
        Me.lblCurrencyRate.Location = New System.Drawing.Point(469, 6)
        Me.lblCurrencyRate.Name = "lblCurrencyRate"
        Me.lblCurrencyRate.Size = New System.Drawing.Size(31, 15)
        Me.lblCurrencyRate.TabIndex = 12
        Me.lblCurrencyRate.Text = "Rate"
        '
        'txtFXRate
        '
        Me.txtFXRate.BackColor = System.Drawing.Color.White
        Me.txtFXRate.Location = New System.Drawing.Point(506, 1)
        Me.txtFXRate.Name = "txtFXRate"
        Me.txtFXRate.Size = New System.Drawing.Size(50, 23)
        Me.txtFXRate.TabIndex = 8
        Me.txtFXRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboCurrencies
        '
        Me.cboCurrencies.BackColor = System.Drawing.Color.White
        Me.cboCurrencies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCurrencies.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboCurrencies.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCurrencies.ForeColor = System.Drawing.Color.Maroon
        Me.cboCurrencies.FormattingEnabled = True
        Me.cboCurrencies.ItemHeight = 15
        Me.cboCurrencies.Location = New System.Drawing.Point(296, 1)
        Me.cboCurrencies.Name = "cboCurrencies"
        Me.cboCurrencies.Size = New System.Drawing.Size(167, 23)
        Me.cboCurrencies.TabIndex = 7
        '
        'cboReports
        '
        Me.cboReports.BackColor = System.Drawing.Color.White
        Me.cboReports.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboReports.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboReports.ForeColor = System.Drawing.Color.Maroon
        Me.cboReports.FormattingEnabled = True
        Me.cboReports.ItemHeight = 15
        Me.cboReports.Location = New System.Drawing.Point(145, 1)
        Me.cboReports.Name = "cboReports"
        Me.cboReports.Size = New System.Drawing.Size(145, 23)
        Me.cboReports.TabIndex = 6
        '
        'cboReportFrequency
        '
        Me.cboReportFrequency.BackColor = System.Drawing.Color.White
        Me.cboReportFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportFrequency.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboReportFrequency.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboReportFrequency.ForeColor = System.Drawing.Color.Maroon
        Me.cboReportFrequency.FormattingEnabled = True
        Me.cboReportFrequency.ItemHeight = 15
        Me.cboReportFrequency.Location = New System.Drawing.Point(3, 1)
        Me.cboReportFrequency.Name = "cboReportFrequency"
        Me.cboReportFrequency.Size = New System.Drawing.Size(136, 23)
        Me.cboReportFrequency.TabIndex = 3
        '
        'lblReportTitle
        '
        Me.lblReportTitle.BackColor = System.Drawing.Color.Maroon
        Me.lblReportTitle.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReportTitle.ForeColor = System.Drawing.Color.White
        Me.lblReportTitle.Location = New System.Drawing.Point(3, 149)
        Me.lblReportTitle.Name = "lblReportTitle"
        Me.lblReportTitle.Size = New System.Drawing.Size(486, 24)
        Me.lblReportTitle.TabIndex = 9
        Me.lblReportTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlEntry
        '
        Me.pnlEntry.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pnlEntry.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlEntry.Controls.Add(Me.cmdClearEntry)
        Me.pnlEntry.Controls.Add(Me.cmdSaveEntry)
        Me.pnlEntry.Controls.Add(Me.txtWhen)
        Me.pnlEntry.Controls.Add(Me.txtWhy)
        Me.pnlEntry.Controls.Add(Me.txtWho)
        Me.pnlEntry.Controls.Add(Me.txtExchRate)
        Me.pnlEntry.Controls.Add(Me.lblExchRate)
        Me.pnlEntry.Controls.Add(Me.cboCCY)
        Me.pnlEntry.Controls.Add(Me.lblCCY)
        Me.pnlEntry.Controls.Add(Me.txtHowMuch)
        Me.pnlEntry.Controls.Add(Me.cboHow)
        Me.pnlEntry.Controls.Add(Me.cboWhat)
        Me.pnlEntry.Controls.Add(Me.lblWhy)
        Me.pnlEntry.Controls.Add(Me.lblWho)
        Me.pnlEntry.Controls.Add(Me.lblHow)
        Me.pnlEntry.Controls.Add(Me.lblHowMuch)
        Me.pnlEntry.Controls.Add(Me.pnlWhich)
        Me.pnlEntry.Controls.Add(Me.dtPicker)
        Me.pnlEntry.Controls.Add(Me.lblWhat)
        Me.pnlEntry.Controls.Add(Me.lblWhich)
        Me.pnlEntry.Controls.Add(Me.lblWhen)
        Me.pnlEntry.Controls.Add(Me.lblBanner)
        Me.pnlEntry.Location = New System.Drawing.Point(496, 176)
        Me.pnlEntry.Name = "pnlEntry"
        Me.pnlEntry.Size = New System.Drawing.Size(555, 436)
        Me.pnlEntry.TabIndex = 9
        '
        'cmdClearEntry
        '
        Me.cmdClearEntry.BackColor = System.Drawing.Color.Maroon
        Me.cmdClearEntry.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClearEntry.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdClearEntry.Location = New System.Drawing.Point(310, 331)
        Me.cmdClearEntry.Name = "cmdClearEntry"
        Me.cmdClearEntry.Size = New System.Drawing.Size(172, 23)
        Me.cmdClearEntry.TabIndex = 27
        Me.cmdClearEntry.Text = "Clear Entry"
        Me.cmdClearEntry.UseVisualStyleBackColor = False
        '
        'cmdSaveEntry
        '
        Me.cmdSaveEntry.BackColor = System.Drawing.Color.Maroon
        Me.cmdSaveEntry.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSaveEntry.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdSaveEntry.Location = New System.Drawing.Point(128, 331)
        Me.cmdSaveEntry.Name = "cmdSaveEntry"
        Me.cmdSaveEntry.Size = New System.Drawing.Size(172, 23)
        Me.cmdSaveEntry.TabIndex = 26
        Me.cmdSaveEntry.Text = "Save Entry"
        Me.cmdSaveEntry.UseVisualStyleBackColor = False
        '
        'txtWhen
        '
        Me.txtWhen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtWhen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWhen.ForeColor = System.Drawing.Color.DarkRed
        Me.txtWhen.Location = New System.Drawing.Point(150, 46)
        Me.txtWhen.Name = "txtWhen"
        Me.txtWhen.Size = New System.Drawing.Size(336, 23)
        Me.txtWhen.TabIndex = 25
        Me.txtWhen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWhy
        '
        Me.txtWhy.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtWhy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWhy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtWhy.Location = New System.Drawing.Point(128, 263)
        Me.txtWhy.Multiline = True
        Me.txtWhy.Name = "txtWhy"
        Me.txtWhy.Size = New System.Drawing.Size(354, 52)
        Me.txtWhy.TabIndex = 18
        '
        'txtWho
        '
        Me.txtWho.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtWho.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWho.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtWho.Location = New System.Drawing.Point(128, 234)
        Me.txtWho.Name = "txtWho"
        Me.txtWho.Size = New System.Drawing.Size(354, 23)
        Me.txtWho.TabIndex = 17
        '
        'txtExchRate
        '
        Me.txtExchRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtExchRate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtExchRate.Location = New System.Drawing.Point(421, 175)
        Me.txtExchRate.Name = "txtExchRate"
        Me.txtExchRate.Size = New System.Drawing.Size(61, 23)
        Me.txtExchRate.TabIndex = 16
        Me.txtExchRate.Visible = False
        '
        'lblExchRate
        '
        Me.lblExchRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblExchRate.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExchRate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblExchRate.Location = New System.Drawing.Point(376, 175)
        Me.lblExchRate.Name = "lblExchRate"
        Me.lblExchRate.Size = New System.Drawing.Size(40, 21)
        Me.lblExchRate.TabIndex = 15
        Me.lblExchRate.Text = "Rate"
        Me.lblExchRate.Visible = False
        '
        'cboCCY
        '
        Me.cboCCY.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboCCY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboCCY.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cboCCY.FormattingEnabled = True
        Me.cboCCY.Location = New System.Drawing.Point(305, 172)
        Me.cboCCY.Name = "cboCCY"
        Me.cboCCY.Size = New System.Drawing.Size(69, 23)
        Me.cboCCY.TabIndex = 14
        Me.cboCCY.Visible = False
        '
        'lblCCY
        '
        Me.lblCCY.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblCCY.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCCY.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCCY.Location = New System.Drawing.Point(265, 175)
        Me.lblCCY.Name = "lblCCY"
        Me.lblCCY.Size = New System.Drawing.Size(34, 21)
        Me.lblCCY.TabIndex = 13
        Me.lblCCY.Text = "CCY"
        Me.lblCCY.Visible = False
        '
        'txtHowMuch
        '
        Me.txtHowMuch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtHowMuch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHowMuch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtHowMuch.Location = New System.Drawing.Point(128, 175)
        Me.txtHowMuch.Name = "txtHowMuch"
        Me.txtHowMuch.Size = New System.Drawing.Size(131, 23)
        Me.txtHowMuch.TabIndex = 12
        Me.txtHowMuch.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboHow
        '
        Me.cboHow.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboHow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboHow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cboHow.FormattingEnabled = True
        Me.cboHow.Location = New System.Drawing.Point(128, 205)
        Me.cboHow.Name = "cboHow"
        Me.cboHow.Size = New System.Drawing.Size(354, 23)
        Me.cboHow.TabIndex = 11
        '
        'cboWhat
        '
        Me.cboWhat.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboWhat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboWhat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cboWhat.FormattingEnabled = True
        Me.cboWhat.Location = New System.Drawing.Point(128, 140)
        Me.cboWhat.Name = "cboWhat"
        Me.cboWhat.Size = New System.Drawing.Size(354, 23)
        Me.cboWhat.Sorted = True
        Me.cboWhat.TabIndex = 10
        '
        'lblWhy
        '
        Me.lblWhy.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWhy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblWhy.Location = New System.Drawing.Point(9, 263)
        Me.lblWhy.Name = "lblWhy"
        Me.lblWhy.Size = New System.Drawing.Size(121, 21)
        Me.lblWhy.TabIndex = 9
        Me.lblWhy.Text = "Why?"
        '
        'lblWho
        '
        Me.lblWho.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWho.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblWho.Location = New System.Drawing.Point(9, 236)
        Me.lblWho.Name = "lblWho"
        Me.lblWho.Size = New System.Drawing.Size(121, 21)
        Me.lblWho.TabIndex = 8
        Me.lblWho.Text = "Who?"
        '
        'lblHow
        '
        Me.lblHow.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblHow.Location = New System.Drawing.Point(9, 205)
        Me.lblHow.Name = "lblHow"
        Me.lblHow.Size = New System.Drawing.Size(121, 21)
        Me.lblHow.TabIndex = 7
        Me.lblHow.Text = "How?"
        '
        'lblHowMuch
        '
        Me.lblHowMuch.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHowMuch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblHowMuch.Location = New System.Drawing.Point(9, 175)
        Me.lblHowMuch.Name = "lblHowMuch"
        Me.lblHowMuch.Size = New System.Drawing.Size(121, 21)
        Me.lblHowMuch.TabIndex = 6
        Me.lblHowMuch.Text = "How Much?"
        '
        'pnlWhich
        '
        Me.pnlWhich.BackColor = System.Drawing.Color.Transparent
        Me.pnlWhich.Controls.Add(Me.optPersonal)
        Me.pnlWhich.Controls.Add(Me.optPeople)
        Me.pnlWhich.Controls.Add(Me.optSales)
        Me.pnlWhich.Controls.Add(Me.optFinance)
        Me.pnlWhich.Controls.Add(Me.optOperations)
        Me.pnlWhich.Controls.Add(Me.optAssets)
        Me.pnlWhich.Location = New System.Drawing.Point(128, 74)
        Me.pnlWhich.Name = "pnlWhich"
        Me.pnlWhich.Size = New System.Drawing.Size(356, 60)
        Me.pnlWhich.TabIndex = 5
        '
        'optPersonal
        '
        Me.optPersonal.AutoSize = True
        Me.optPersonal.BackColor = System.Drawing.Color.Transparent
        Me.optPersonal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optPersonal.Location = New System.Drawing.Point(233, 39)
        Me.optPersonal.Name = "optPersonal"
        Me.optPersonal.Size = New System.Drawing.Size(74, 19)
        Me.optPersonal.TabIndex = 5
        Me.optPersonal.TabStop = True
        Me.optPersonal.Text = "Personal"
        Me.optPersonal.UseVisualStyleBackColor = False
        '
        'optPeople
        '
        Me.optPeople.AutoSize = True
        Me.optPeople.BackColor = System.Drawing.Color.Transparent
        Me.optPeople.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optPeople.Location = New System.Drawing.Point(127, 39)
        Me.optPeople.Name = "optPeople"
        Me.optPeople.Size = New System.Drawing.Size(62, 19)
        Me.optPeople.TabIndex = 4
        Me.optPeople.TabStop = True
        Me.optPeople.Text = "People"
        Me.optPeople.UseVisualStyleBackColor = False
        '
        'optSales
        '
        Me.optSales.AutoSize = True
        Me.optSales.BackColor = System.Drawing.Color.Transparent
        Me.optSales.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optSales.Location = New System.Drawing.Point(8, 14)
        Me.optSales.Name = "optSales"
        Me.optSales.Size = New System.Drawing.Size(99, 19)
        Me.optSales.TabIndex = 3
        Me.optSales.TabStop = True
        Me.optSales.Text = "Sales/Income"
        Me.optSales.UseVisualStyleBackColor = False
        '
        'optFinance
        '
        Me.optFinance.AutoSize = True
        Me.optFinance.BackColor = System.Drawing.Color.Transparent
        Me.optFinance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optFinance.Location = New System.Drawing.Point(233, 14)
        Me.optFinance.Name = "optFinance"
        Me.optFinance.Size = New System.Drawing.Size(77, 19)
        Me.optFinance.TabIndex = 2
        Me.optFinance.TabStop = True
        Me.optFinance.Text = "Financial"
        Me.optFinance.UseVisualStyleBackColor = False
        '
        'optOperations
        '
        Me.optOperations.AutoSize = True
        Me.optOperations.BackColor = System.Drawing.Color.Transparent
        Me.optOperations.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optOperations.Location = New System.Drawing.Point(127, 14)
        Me.optOperations.Name = "optOperations"
        Me.optOperations.Size = New System.Drawing.Size(86, 19)
        Me.optOperations.TabIndex = 1
        Me.optOperations.TabStop = True
        Me.optOperations.Text = "Operations"
        Me.optOperations.UseVisualStyleBackColor = False
        '
        'optAssets
        '
        Me.optAssets.AutoSize = True
        Me.optAssets.BackColor = System.Drawing.Color.Transparent
        Me.optAssets.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optAssets.Location = New System.Drawing.Point(8, 39)
        Me.optAssets.Name = "optAssets"
        Me.optAssets.Size = New System.Drawing.Size(60, 19)
        Me.optAssets.TabIndex = 0
        Me.optAssets.TabStop = True
        Me.optAssets.Text = "Assets"
        Me.optAssets.UseVisualStyleBackColor = False
        '
        'dtPicker
        '
        Me.dtPicker.CalendarFont = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtPicker.CalendarForeColor = System.Drawing.Color.Red
        Me.dtPicker.CalendarMonthBackground = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dtPicker.CalendarTitleBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.dtPicker.CalendarTitleForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.dtPicker.CalendarTrailingForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.dtPicker.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtPicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPicker.Location = New System.Drawing.Point(128, 46)
        Me.dtPicker.Name = "dtPicker"
        Me.dtPicker.Size = New System.Drawing.Size(21, 24)
        Me.dtPicker.TabIndex = 4
        '
        'lblWhat
        '
        Me.lblWhat.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWhat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblWhat.Location = New System.Drawing.Point(9, 142)
        Me.lblWhat.Name = "lblWhat"
        Me.lblWhat.Size = New System.Drawing.Size(121, 21)
        Me.lblWhat.TabIndex = 3
        Me.lblWhat.Text = "What?"
        '
        'lblWhich
        '
        Me.lblWhich.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWhich.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblWhich.Location = New System.Drawing.Point(9, 87)
        Me.lblWhich.Name = "lblWhich"
        Me.lblWhich.Size = New System.Drawing.Size(121, 21)
        Me.lblWhich.TabIndex = 2
        Me.lblWhich.Text = "Which?"
        '
        'lblWhen
        '
        Me.lblWhen.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWhen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblWhen.Location = New System.Drawing.Point(11, 50)
        Me.lblWhen.Name = "lblWhen"
        Me.lblWhen.Size = New System.Drawing.Size(121, 21)
        Me.lblWhen.TabIndex = 1
        Me.lblWhen.Text = "When?"
        '
        'lblBanner
        '
        Me.lblBanner.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBanner.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblBanner.Location = New System.Drawing.Point(10, 12)
        Me.lblBanner.Name = "lblBanner"
        Me.lblBanner.Size = New System.Drawing.Size(260, 32)
        Me.lblBanner.TabIndex = 0
        Me.lblBanner.Text = "Enter your transaction . . . . ."
        '
        'pnlOpening
        '
        Me.pnlOpening.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOpening.Controls.Add(Me.PictureBox3)
        Me.pnlOpening.Controls.Add(Me.cmdCancel)
        Me.pnlOpening.Controls.Add(Me.cmdOK)
        Me.pnlOpening.Controls.Add(Me.txtUserName)
        Me.pnlOpening.Controls.Add(Me.Label4)
        Me.pnlOpening.Controls.Add(Me.txtPassword)
        Me.pnlOpening.Controls.Add(Me.Label3)
        Me.pnlOpening.Controls.Add(Me.lblWelcome)
        Me.pnlOpening.Location = New System.Drawing.Point(1073, 176)
        Me.pnlOpening.Name = "pnlOpening"
        Me.pnlOpening.Size = New System.Drawing.Size(490, 436)
        Me.pnlOpening.TabIndex = 10
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(225, 122)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(55, 58)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.TabIndex = 7
        Me.PictureBox3.TabStop = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.Maroon
        Me.cmdCancel.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(265, 373)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(115, 27)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdOK.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(132, 373)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(115, 27)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "Ok"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'txtUserName
        '
        Me.txtUserName.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtUserName.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtUserName.Location = New System.Drawing.Point(265, 283)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(177, 23)
        Me.txtUserName.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Location = New System.Drawing.Point(119, 285)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 19)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Enter User Name"
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPassword.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtPassword.Location = New System.Drawing.Point(265, 319)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(177, 23)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Location = New System.Drawing.Point(119, 321)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 19)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Enter Password"
        '
        'lblWelcome
        '
        Me.lblWelcome.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblWelcome.Font = New System.Drawing.Font("Bookman Old Style", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcome.Location = New System.Drawing.Point(3, 140)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(486, 96)
        Me.lblWelcome.TabIndex = 0
        Me.lblWelcome.Text = "Welcome to The Fernvale Lending SME Accounting App"
        Me.lblWelcome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tipimgReport
        '
        Me.tipimgReport.BackColor = System.Drawing.Color.White
        Me.tipimgReport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tipimgReport.OwnerDraw = True
        Me.tipimgReport.ShowAlways = True
        Me.tipimgReport.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 623)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1572, 18)
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Maroon
        Me.ToolStripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(STANDARD_HEIGHT, 13)
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.Color.Blue
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 612)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(1572, 11)
        Me.ProgressBar1.TabIndex = 12
        Me.ProgressBar1.Visible = False
        '
        'frmParent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1572, 641)
        Me.Controls.Add(Me.imgActions)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.pnlEntry)
        Me.Controls.Add(Me.lblSAP)
        Me.Controls.Add(Me.pnlNextPrev)
        Me.Controls.Add(Me.lblReportTitle)
        Me.Controls.Add(Me.pnlReportControls)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.pnlOpening)
        Me.Controls.Add(Me.lblBusinessDisplayName)
        Me.Controls.Add(Me.pnlPaper)
        Me.Controls.Add(Me.pnlControls)
        Me.Controls.Add(Me.pnlAppBanner)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Maroon
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmParent"
        Me.Text = "FvL-SAApp"
        Me.TransparencyKey = System.Drawing.Color.Turquoise
        Me.pnlAppBanner.ResumeLayout(False)
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgColours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlControls.ResumeLayout(False)
        CType(Me.imgEntry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgActions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNextPrev.ResumeLayout(False)
        CType(Me.imgPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdPrevious, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPaper.ResumeLayout(False)
        Me.pnlReportControls.ResumeLayout(False)
        Me.pnlReportControls.PerformLayout()
        Me.pnlEntry.ResumeLayout(False)
        Me.pnlEntry.PerformLayout()
        Me.pnlWhich.ResumeLayout(False)
        Me.pnlWhich.PerformLayout()
        Me.pnlOpening.ResumeLayout(False)
        Me.pnlOpening.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
