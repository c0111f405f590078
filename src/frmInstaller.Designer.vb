Partial Class frmInstaller
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInstaller))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.cmdPrev = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.pnlWelcome = New System.Windows.Forms.Panel
        Me.Label31 = New System.Windows.Forms.Label
        Me.butReinstallation = New System.Windows.Forms.Button
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtContactinfo = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblCustId = New System.Windows.Forms.Label
        Me.txtCustId = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.chkLicense = New System.Windows.Forms.CheckBox
        Me.pnlConnectPlusDBrestoration = New System.Windows.Forms.Panel
        Me.lblConnectTotal = New System.Windows.Forms.Label
        Me.PrgConnectTotalCount = New System.Windows.Forms.ProgressBar
        Me.lblConnect = New System.Windows.Forms.Label
        Me.lblconnectPlusSts = New System.Windows.Forms.Label
        Me.pgBarConnectPlus = New System.Windows.Forms.ProgressBar
        Me.lblSts = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.framEdition = New System.Windows.Forms.Panel
        Me.PnlInstallationType = New System.Windows.Forms.Panel
        Me.optClient = New System.Windows.Forms.RadioButton
        Me.optServer = New System.Windows.Forms.RadioButton
        Me.Label33 = New System.Windows.Forms.Label
        Me.refreshPic = New System.Windows.Forms.PictureBox
        Me.lblChooseOutlet = New System.Windows.Forms.Label
        Me.panelOutletInfo = New System.Windows.Forms.Panel
        Me.txtOutletEmail = New System.Windows.Forms.TextBox
        Me.txtOutletMob = New System.Windows.Forms.TextBox
        Me.txtOutletId = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.lblMobile = New System.Windows.Forms.Label
        Me.lblId = New System.Windows.Forms.Label
        Me.txtOutletAddr = New System.Windows.Forms.RichTextBox
        Me.txtOutletLoc = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.cmbOutlet = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.pnlVertical = New System.Windows.Forms.Panel
        Me.lblVerticalWarning = New System.Windows.Forms.Label
        Me.cmbMacro = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.lblMoreVertical = New System.Windows.Forms.Label
        Me.framEditiontype = New System.Windows.Forms.Panel
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.pnlCinfo = New System.Windows.Forms.Panel
        Me.cmbGSTTer = New System.Windows.Forms.ComboBox
        Me.lblstategst = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.lblEmail = New System.Windows.Forms.Label
        Me.TxtPincode = New System.Windows.Forms.TextBox
        Me.TxtAddress2 = New System.Windows.Forms.TextBox
        Me.TxtAddress1 = New System.Windows.Forms.TextBox
        Me.cmbCountry = New System.Windows.Forms.ComboBox
        Me.lblPincode = New System.Windows.Forms.Label
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblcountry = New System.Windows.Forms.Label
        Me.Txtmobile = New System.Windows.Forms.TextBox
        Me.lblContactNo = New System.Windows.Forms.Label
        Me.lblinternetchk = New System.Windows.Forms.Label
        Me.FramStoredtls = New System.Windows.Forms.Panel
        Me.chkReinstall = New System.Windows.Forms.CheckBox
        Me.pnlBtype = New System.Windows.Forms.Panel
        Me.Label18 = New System.Windows.Forms.Label
        Me.optHypermart = New System.Windows.Forms.RadioButton
        Me.optVSS = New System.Windows.Forms.RadioButton
        Me.optChain = New System.Windows.Forms.RadioButton
        Me.optLocal = New System.Windows.Forms.RadioButton
        Me.Label15 = New System.Windows.Forms.Label
        Me.pnlBinfo = New System.Windows.Forms.Panel
        Me.DTPStDt = New System.Windows.Forms.DateTimePicker
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtBusName = New System.Windows.Forms.TextBox
        Me.lblshowMore = New System.Windows.Forms.Label
        Me.txtVATTin = New System.Windows.Forms.TextBox
        Me.lblbfin = New System.Windows.Forms.Label
        Me.lblBusinessname = New System.Windows.Forms.Label
        Me.lblTinNo = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtconfirmpwd = New System.Windows.Forms.TextBox
        Me.txtpwd = New System.Windows.Forms.TextBox
        Me.txtuserNAme = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.pnlLocation = New System.Windows.Forms.Panel
        Me.pnlconnectPLus = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lblclouddatalastbackupDate = New System.Windows.Forms.Label
        Me.lblInstalledBy = New System.Windows.Forms.Label
        Me.pnlReinstallPath = New System.Windows.Forms.Panel
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtClonepath = New System.Windows.Forms.TextBox
        Me.cmdReinsBrowse = New System.Windows.Forms.Button
        Me.pnlInstall = New System.Windows.Forms.Panel
        Me.cmdSelectPrint = New System.Windows.Forms.Button
        Me.cmdSelectPOS = New System.Windows.Forms.Button
        Me.cmdSelectSQL = New System.Windows.Forms.Button
        Me.pnlOrderno = New System.Windows.Forms.Panel
        Me.maskedOrdNo = New System.Windows.Forms.MaskedTextBox
        Me.chkClient = New System.Windows.Forms.CheckBox
        Me.chkordno = New System.Windows.Forms.CheckBox
        Me.Rbdemomode = New System.Windows.Forms.RadioButton
        Me.chkDownload = New System.Windows.Forms.CheckBox
        Me.RbGOLive = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmbInstalledby = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtInstalledBy = New System.Windows.Forms.TextBox
        Me.chkDownloadType = New System.Windows.Forms.CheckBox
        Me.lblfreediskspace = New System.Windows.Forms.Label
        Me.cmbDrive = New System.Windows.Forms.ComboBox
        Me.lblTotalProgressDetails = New System.Windows.Forms.Label
        Me.lbldownloadheading = New System.Windows.Forms.Label
        Me.txtbrowse = New System.Windows.Forms.TextBox
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.lblInstallationPath = New System.Windows.Forms.Label
        Me.lblName1 = New System.Windows.Forms.Label
        Me.pBarTotalProgress = New System.Windows.Forms.ProgressBar
        Me.grpSAT = New System.Windows.Forms.GroupBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.lblSAT = New System.Windows.Forms.Label
        Me.picSAT = New System.Windows.Forms.PictureBox
        Me.cmdStart = New System.Windows.Forms.Button
        Me.pnlverticallist = New System.Windows.Forms.Panel
        Me.pnlver = New System.Windows.Forms.Panel
        Me.bntAddVertical = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblversion = New System.Windows.Forms.Label
        Me.picProduct = New System.Windows.Forms.PictureBox
        Me.pnlLocalServer = New System.Windows.Forms.Panel
        Me.cmbCPserverType = New System.Windows.Forms.ComboBox
        Me.cmdMovetoLocal = New System.Windows.Forms.Button
        Me.txtLocalserver = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlInsSts = New System.Windows.Forms.Panel
        Me.pgNTinsContious = New System.Windows.Forms.ProgressBar
        Me.lblInstallInfo = New System.Windows.Forms.Label
        Me.PnlWebreporter = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label35 = New System.Windows.Forms.Label
        Me.PnlLastTrans = New System.Windows.Forms.Panel
        Me.Label27 = New System.Windows.Forms.Label
        Me.DgTransaction = New System.Windows.Forms.DataGridView
        Me.Button1 = New System.Windows.Forms.Button
        Me.picFinish = New System.Windows.Forms.PictureBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.webinstaller_version = New System.Windows.Forms.Label
        Me.importPath = New System.Windows.Forms.TextBox
        Me.pnlWelcome.SuspendLayout()
        Me.pnlConnectPlusDBrestoration.SuspendLayout()
        Me.framEdition.SuspendLayout()
        Me.PnlInstallationType.SuspendLayout()
        CType(Me.refreshPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelOutletInfo.SuspendLayout()
        Me.pnlVertical.SuspendLayout()
        Me.framEditiontype.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCinfo.SuspendLayout()
        Me.FramStoredtls.SuspendLayout()
        Me.pnlBtype.SuspendLayout()
        Me.pnlBinfo.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnlLocation.SuspendLayout()
        Me.pnlconnectPLus.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlReinstallPath.SuspendLayout()
        Me.pnlInstall.SuspendLayout()
        Me.pnlOrderno.SuspendLayout()
        Me.grpSAT.SuspendLayout()
        CType(Me.picSAT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlverticallist.SuspendLayout()
        CType(Me.picProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLocalServer.SuspendLayout()
        Me.pnlInsSts.SuspendLayout()
        Me.PnlWebreporter.SuspendLayout()
        Me.PnlLastTrans.SuspendLayout()
        CType(Me.DgTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFinish, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdPrev
        '
        Me.cmdPrev.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.cmdPrev.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrev.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrev.ForeColor = System.Drawing.Color.White
        Me.cmdPrev.Location = New System.Drawing.Point(665, 558)
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(121, 38)
        Me.cmdPrev.TabIndex = 19
        Me.cmdPrev.Text = "Go back"
        Me.cmdPrev.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(163, Byte), Integer), CType(CType(163, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNext.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Location = New System.Drawing.Point(792, 558)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(120, 38)
        Me.cmdNext.TabIndex = 3
        Me.cmdNext.Text = "Next"
        Me.cmdNext.UseVisualStyleBackColor = False
        '
        'pnlWelcome
        '
        Me.pnlWelcome.AllowDrop = True
        Me.pnlWelcome.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlWelcome.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pnlWelcome.Controls.Add(Me.Label31)
        Me.pnlWelcome.Controls.Add(Me.butReinstallation)
        Me.pnlWelcome.Controls.Add(Me.Label28)
        Me.pnlWelcome.Controls.Add(Me.Label12)
        Me.pnlWelcome.Controls.Add(Me.txtContactinfo)
        Me.pnlWelcome.Controls.Add(Me.Label11)
        Me.pnlWelcome.Controls.Add(Me.lblCustId)
        Me.pnlWelcome.Controls.Add(Me.txtCustId)
        Me.pnlWelcome.Controls.Add(Me.Label3)
        Me.pnlWelcome.Controls.Add(Me.Label2)
        Me.pnlWelcome.Controls.Add(Me.Label1)
        Me.pnlWelcome.Controls.Add(Me.RichTextBox1)
        Me.pnlWelcome.Controls.Add(Me.chkLicense)
        Me.pnlWelcome.Location = New System.Drawing.Point(34, 157)
        Me.pnlWelcome.Name = "pnlWelcome"
        Me.pnlWelcome.Size = New System.Drawing.Size(872, 385)
        Me.pnlWelcome.TabIndex = 6
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label31.Location = New System.Drawing.Point(7, 301)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(232, 16)
        Me.Label31.TabIndex = 1235
        Me.Label31.Text = "Fresh Installation continue below,"
        '
        'butReinstallation
        '
        Me.butReinstallation.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.butReinstallation.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.butReinstallation.FlatAppearance.BorderSize = 0
        Me.butReinstallation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butReinstallation.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butReinstallation.ForeColor = System.Drawing.Color.White
        Me.butReinstallation.Location = New System.Drawing.Point(550, 261)
        Me.butReinstallation.Name = "butReinstallation"
        Me.butReinstallation.Size = New System.Drawing.Size(104, 24)
        Me.butReinstallation.TabIndex = 3
        Me.butReinstallation.Text = "Click here"
        Me.butReinstallation.UseVisualStyleBackColor = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(7, 265)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(525, 16)
        Me.Label28.TabIndex = 1233
        Me.Label28.Text = "If you want to do ReInstallation with existing database? or Client Installation?"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(266, 323)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(166, 14)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Enter your contact info :"
        '
        'txtContactinfo
        '
        Me.txtContactinfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtContactinfo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContactinfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.txtContactinfo.Location = New System.Drawing.Point(435, 319)
        Me.txtContactinfo.MaxLength = 100
        Me.txtContactinfo.Name = "txtContactinfo"
        Me.txtContactinfo.Size = New System.Drawing.Size(281, 22)
        Me.txtContactinfo.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(7, 343)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(245, 13)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Don't have a customer Id ? Register now "
        '
        'lblCustId
        '
        Me.lblCustId.AutoSize = True
        Me.lblCustId.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustId.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCustId.Location = New System.Drawing.Point(7, 323)
        Me.lblCustId.Name = "lblCustId"
        Me.lblCustId.Size = New System.Drawing.Size(133, 14)
        Me.lblCustId.TabIndex = 13
        Me.lblCustId.Text = "Your Customer Id :"
        '
        'txtCustId
        '
        Me.txtCustId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCustId.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustId.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCustId.Location = New System.Drawing.Point(147, 319)
        Me.txtCustId.Name = "txtCustId"
        Me.txtCustId.Size = New System.Drawing.Size(113, 22)
        Me.txtCustId.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(2, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(164, 18)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "License agreement"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(2, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(465, 23)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Welcome to EvveVo Retail POS && Distribution"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(3, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(739, 35)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Experience the ease of managing your store operations with our complete POS. You " & _
            "will be guided through a series of steps to complete the installation"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.Color.White
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.RichTextBox1.Location = New System.Drawing.Point(6, 102)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(859, 148)
        Me.RichTextBox1.TabIndex = 1232
        Me.RichTextBox1.TabStop = False
        Me.RichTextBox1.Text = ""
        '
        'chkLicense
        '
        Me.chkLicense.AutoSize = True
        Me.chkLicense.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicense.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkLicense.Location = New System.Drawing.Point(14, 365)
        Me.chkLicense.Name = "chkLicense"
        Me.chkLicense.Size = New System.Drawing.Size(217, 18)
        Me.chkLicense.TabIndex = 2
        Me.chkLicense.Text = "I agree the license agreement"
        Me.chkLicense.UseVisualStyleBackColor = True
        '
        'pnlConnectPlusDBrestoration
        '
        Me.pnlConnectPlusDBrestoration.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pnlConnectPlusDBrestoration.Controls.Add(Me.lblConnectTotal)
        Me.pnlConnectPlusDBrestoration.Controls.Add(Me.PrgConnectTotalCount)
        Me.pnlConnectPlusDBrestoration.Controls.Add(Me.lblConnect)
        Me.pnlConnectPlusDBrestoration.Controls.Add(Me.lblconnectPlusSts)
        Me.pnlConnectPlusDBrestoration.Controls.Add(Me.pgBarConnectPlus)
        Me.pnlConnectPlusDBrestoration.Location = New System.Drawing.Point(35, 173)
        Me.pnlConnectPlusDBrestoration.Name = "pnlConnectPlusDBrestoration"
        Me.pnlConnectPlusDBrestoration.Size = New System.Drawing.Size(876, 353)
        Me.pnlConnectPlusDBrestoration.TabIndex = 1233
        '
        'lblConnectTotal
        '
        Me.lblConnectTotal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblConnectTotal.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnectTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblConnectTotal.Location = New System.Drawing.Point(49, 290)
        Me.lblConnectTotal.Name = "lblConnectTotal"
        Me.lblConnectTotal.Size = New System.Drawing.Size(707, 18)
        Me.lblConnectTotal.TabIndex = 204
        Me.lblConnectTotal.Text = "Total Completion Percentage."
        Me.lblConnectTotal.Visible = False
        '
        'PrgConnectTotalCount
        '
        Me.PrgConnectTotalCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrgConnectTotalCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PrgConnectTotalCount.Location = New System.Drawing.Point(46, 262)
        Me.PrgConnectTotalCount.Name = "PrgConnectTotalCount"
        Me.PrgConnectTotalCount.Size = New System.Drawing.Size(786, 24)
        Me.PrgConnectTotalCount.TabIndex = 203
        Me.PrgConnectTotalCount.Visible = False
        '
        'lblConnect
        '
        Me.lblConnect.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnect.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblConnect.Location = New System.Drawing.Point(44, 59)
        Me.lblConnect.Name = "lblConnect"
        Me.lblConnect.Size = New System.Drawing.Size(752, 79)
        Me.lblConnect.TabIndex = 202
        Me.lblConnect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblconnectPlusSts
        '
        Me.lblconnectPlusSts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblconnectPlusSts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblconnectPlusSts.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblconnectPlusSts.Location = New System.Drawing.Point(47, 234)
        Me.lblconnectPlusSts.Name = "lblconnectPlusSts"
        Me.lblconnectPlusSts.Size = New System.Drawing.Size(707, 18)
        Me.lblconnectPlusSts.TabIndex = 201
        Me.lblconnectPlusSts.Text = "-"
        Me.lblconnectPlusSts.Visible = False
        '
        'pgBarConnectPlus
        '
        Me.pgBarConnectPlus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgBarConnectPlus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pgBarConnectPlus.Location = New System.Drawing.Point(47, 207)
        Me.pgBarConnectPlus.Name = "pgBarConnectPlus"
        Me.pgBarConnectPlus.Size = New System.Drawing.Size(786, 24)
        Me.pgBarConnectPlus.TabIndex = 200
        Me.pgBarConnectPlus.Visible = False
        '
        'lblSts
        '
        Me.lblSts.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.lblSts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSts.Location = New System.Drawing.Point(236, 4)
        Me.lblSts.Name = "lblSts"
        Me.lblSts.Size = New System.Drawing.Size(482, 21)
        Me.lblSts.TabIndex = 9
        Me.lblSts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label5.Location = New System.Drawing.Point(869, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 22)
        Me.Label5.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label6.Location = New System.Drawing.Point(904, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 22)
        Me.Label6.TabIndex = 11
        '
        'framEdition
        '
        Me.framEdition.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.framEdition.Controls.Add(Me.PnlInstallationType)
        Me.framEdition.Controls.Add(Me.refreshPic)
        Me.framEdition.Controls.Add(Me.lblChooseOutlet)
        Me.framEdition.Controls.Add(Me.panelOutletInfo)
        Me.framEdition.Controls.Add(Me.cmbOutlet)
        Me.framEdition.Controls.Add(Me.Label13)
        Me.framEdition.Controls.Add(Me.lblName)
        Me.framEdition.Controls.Add(Me.pnlVertical)
        Me.framEdition.Controls.Add(Me.framEditiontype)
        Me.framEdition.Cursor = System.Windows.Forms.Cursors.Default
        Me.framEdition.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.framEdition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.framEdition.Location = New System.Drawing.Point(34, 161)
        Me.framEdition.Name = "framEdition"
        Me.framEdition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framEdition.Size = New System.Drawing.Size(861, 367)
        Me.framEdition.TabIndex = 118
        Me.framEdition.Text = "Edition"
        '
        'PnlInstallationType
        '
        Me.PnlInstallationType.BackColor = System.Drawing.Color.White
        Me.PnlInstallationType.Controls.Add(Me.optClient)
        Me.PnlInstallationType.Controls.Add(Me.optServer)
        Me.PnlInstallationType.Controls.Add(Me.Label33)
        Me.PnlInstallationType.Location = New System.Drawing.Point(14, 123)
        Me.PnlInstallationType.Name = "PnlInstallationType"
        Me.PnlInstallationType.Size = New System.Drawing.Size(825, 89)
        Me.PnlInstallationType.TabIndex = 16
        Me.PnlInstallationType.Visible = False
        '
        'optClient
        '
        Me.optClient.AutoSize = True
        Me.optClient.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optClient.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.optClient.Location = New System.Drawing.Point(256, 40)
        Me.optClient.Name = "optClient"
        Me.optClient.Size = New System.Drawing.Size(67, 22)
        Me.optClient.TabIndex = 2
        Me.optClient.Text = "Client"
        Me.optClient.UseVisualStyleBackColor = True
        '
        'optServer
        '
        Me.optServer.AutoSize = True
        Me.optServer.Checked = True
        Me.optServer.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optServer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.optServer.Location = New System.Drawing.Point(18, 42)
        Me.optServer.Name = "optServer"
        Me.optServer.Size = New System.Drawing.Size(75, 22)
        Me.optServer.TabIndex = 1
        Me.optServer.TabStop = True
        Me.optServer.Text = "Server"
        Me.optServer.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(5, 10)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(258, 18)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Select your Installation Type"
        '
        'refreshPic
        '
        Me.refreshPic.Image = CType(resources.GetObject("refreshPic.Image"), System.Drawing.Image)
        Me.refreshPic.Location = New System.Drawing.Point(618, 82)
        Me.refreshPic.Name = "refreshPic"
        Me.refreshPic.Size = New System.Drawing.Size(22, 22)
        Me.refreshPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.refreshPic.TabIndex = 206
        Me.refreshPic.TabStop = False
        Me.ToolTip1.SetToolTip(Me.refreshPic, "Click here to refresh the outlet list")
        Me.refreshPic.Visible = False
        '
        'lblChooseOutlet
        '
        Me.lblChooseOutlet.AutoSize = True
        Me.lblChooseOutlet.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblChooseOutlet.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblChooseOutlet.Location = New System.Drawing.Point(16, 82)
        Me.lblChooseOutlet.Name = "lblChooseOutlet"
        Me.lblChooseOutlet.Size = New System.Drawing.Size(162, 18)
        Me.lblChooseOutlet.TabIndex = 205
        Me.lblChooseOutlet.Text = "Select your outlet"
        '
        'panelOutletInfo
        '
        Me.panelOutletInfo.BackColor = System.Drawing.Color.White
        Me.panelOutletInfo.Controls.Add(Me.txtOutletEmail)
        Me.panelOutletInfo.Controls.Add(Me.txtOutletMob)
        Me.panelOutletInfo.Controls.Add(Me.txtOutletId)
        Me.panelOutletInfo.Controls.Add(Me.Label34)
        Me.panelOutletInfo.Controls.Add(Me.lblMobile)
        Me.panelOutletInfo.Controls.Add(Me.lblId)
        Me.panelOutletInfo.Controls.Add(Me.txtOutletAddr)
        Me.panelOutletInfo.Controls.Add(Me.txtOutletLoc)
        Me.panelOutletInfo.Controls.Add(Me.Label32)
        Me.panelOutletInfo.Controls.Add(Me.Label30)
        Me.panelOutletInfo.Location = New System.Drawing.Point(15, 117)
        Me.panelOutletInfo.Name = "panelOutletInfo"
        Me.panelOutletInfo.Size = New System.Drawing.Size(824, 105)
        Me.panelOutletInfo.TabIndex = 121
        Me.panelOutletInfo.Visible = False
        '
        'txtOutletEmail
        '
        Me.txtOutletEmail.BackColor = System.Drawing.Color.White
        Me.txtOutletEmail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOutletEmail.Enabled = False
        Me.txtOutletEmail.Location = New System.Drawing.Point(422, 31)
        Me.txtOutletEmail.Name = "txtOutletEmail"
        Me.txtOutletEmail.Size = New System.Drawing.Size(212, 16)
        Me.txtOutletEmail.TabIndex = 15
        '
        'txtOutletMob
        '
        Me.txtOutletMob.BackColor = System.Drawing.Color.White
        Me.txtOutletMob.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOutletMob.Enabled = False
        Me.txtOutletMob.Location = New System.Drawing.Point(98, 31)
        Me.txtOutletMob.Name = "txtOutletMob"
        Me.txtOutletMob.Size = New System.Drawing.Size(212, 16)
        Me.txtOutletMob.TabIndex = 14
        '
        'txtOutletId
        '
        Me.txtOutletId.BackColor = System.Drawing.Color.White
        Me.txtOutletId.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOutletId.Enabled = False
        Me.txtOutletId.Location = New System.Drawing.Point(98, 9)
        Me.txtOutletId.Name = "txtOutletId"
        Me.txtOutletId.Size = New System.Drawing.Size(212, 16)
        Me.txtOutletId.TabIndex = 13
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(352, 31)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(64, 16)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "E-Mail    :"
        '
        'lblMobile
        '
        Me.lblMobile.AutoSize = True
        Me.lblMobile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblMobile.Location = New System.Drawing.Point(18, 31)
        Me.lblMobile.Name = "lblMobile"
        Me.lblMobile.Size = New System.Drawing.Size(74, 16)
        Me.lblMobile.TabIndex = 10
        Me.lblMobile.Text = "Mobile      :"
        '
        'lblId
        '
        Me.lblId.AutoSize = True
        Me.lblId.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblId.Location = New System.Drawing.Point(17, 9)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(73, 16)
        Me.lblId.TabIndex = 9
        Me.lblId.Text = "Outlet id   :"
        '
        'txtOutletAddr
        '
        Me.txtOutletAddr.BackColor = System.Drawing.Color.White
        Me.txtOutletAddr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOutletAddr.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtOutletAddr.Location = New System.Drawing.Point(98, 55)
        Me.txtOutletAddr.Name = "txtOutletAddr"
        Me.txtOutletAddr.ReadOnly = True
        Me.txtOutletAddr.Size = New System.Drawing.Size(720, 36)
        Me.txtOutletAddr.TabIndex = 8
        Me.txtOutletAddr.TabStop = False
        Me.txtOutletAddr.Text = ""
        '
        'txtOutletLoc
        '
        Me.txtOutletLoc.BackColor = System.Drawing.Color.White
        Me.txtOutletLoc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOutletLoc.Enabled = False
        Me.txtOutletLoc.Location = New System.Drawing.Point(422, 9)
        Me.txtOutletLoc.Name = "txtOutletLoc"
        Me.txtOutletLoc.Size = New System.Drawing.Size(212, 16)
        Me.txtOutletLoc.TabIndex = 6
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(20, 55)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(71, 16)
        Me.Label32.TabIndex = 4
        Me.Label32.Text = "Address   :"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(352, 9)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(62, 16)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "Name    :"
        '
        'cmbOutlet
        '
        Me.cmbOutlet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutlet.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOutlet.FormattingEnabled = True
        Me.cmbOutlet.Location = New System.Drawing.Point(186, 82)
        Me.cmbOutlet.Name = "cmbOutlet"
        Me.cmbOutlet.Size = New System.Drawing.Size(419, 22)
        Me.cmbOutlet.TabIndex = 204
        Me.cmbOutlet.Visible = False
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(14, 37)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(766, 34)
        Me.Label13.TabIndex = 120
        Me.Label13.Text = "Our Product has been configured to meet any size and requirement of your business" & _
            ". Building your own POS is made easier.  "
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblName.Location = New System.Drawing.Point(14, 11)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(463, 22)
        Me.lblName.TabIndex = 119
        '
        'pnlVertical
        '
        Me.pnlVertical.BackColor = System.Drawing.Color.White
        Me.pnlVertical.Controls.Add(Me.lblVerticalWarning)
        Me.pnlVertical.Controls.Add(Me.cmbMacro)
        Me.pnlVertical.Controls.Add(Me.Label20)
        Me.pnlVertical.Controls.Add(Me.lblMoreVertical)
        Me.pnlVertical.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlVertical.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlVertical.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlVertical.Location = New System.Drawing.Point(14, 231)
        Me.pnlVertical.Name = "pnlVertical"
        Me.pnlVertical.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnlVertical.Size = New System.Drawing.Size(825, 64)
        Me.pnlVertical.TabIndex = 118
        '
        'lblVerticalWarning
        '
        Me.lblVerticalWarning.AutoSize = True
        Me.lblVerticalWarning.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.lblVerticalWarning.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblVerticalWarning.Location = New System.Drawing.Point(17, 36)
        Me.lblVerticalWarning.Name = "lblVerticalWarning"
        Me.lblVerticalWarning.Size = New System.Drawing.Size(0, 16)
        Me.lblVerticalWarning.TabIndex = 203
        Me.lblVerticalWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblVerticalWarning.Visible = False
        '
        'cmbMacro
        '
        Me.cmbMacro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMacro.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMacro.FormattingEnabled = True
        Me.cmbMacro.Location = New System.Drawing.Point(361, 8)
        Me.cmbMacro.Name = "cmbMacro"
        Me.cmbMacro.Size = New System.Drawing.Size(306, 22)
        Me.cmbMacro.TabIndex = 121
        Me.cmbMacro.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(3, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(352, 18)
        Me.Label20.TabIndex = 117
        Me.Label20.Text = " Choose the retail business you are into"
        '
        'lblMoreVertical
        '
        Me.lblMoreVertical.AutoSize = True
        Me.lblMoreVertical.BackColor = System.Drawing.Color.Transparent
        Me.lblMoreVertical.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMoreVertical.Font = New System.Drawing.Font("Verdana", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMoreVertical.ForeColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.lblMoreVertical.Location = New System.Drawing.Point(1518, 86)
        Me.lblMoreVertical.Name = "lblMoreVertical"
        Me.lblMoreVertical.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMoreVertical.Size = New System.Drawing.Size(359, 13)
        Me.lblMoreVertical.TabIndex = 202
        Me.lblMoreVertical.Text = "+ Click here to choose other than supporting verticals"
        Me.lblMoreVertical.Visible = False
        '
        'framEditiontype
        '
        Me.framEditiontype.BackColor = System.Drawing.Color.White
        Me.framEditiontype.Controls.Add(Me.Label25)
        Me.framEditiontype.Controls.Add(Me.Label17)
        Me.framEditiontype.Controls.Add(Me.PictureBox1)
        Me.framEditiontype.Controls.Add(Me.Label21)
        Me.framEditiontype.Controls.Add(Me.Label14)
        Me.framEditiontype.Controls.Add(Me.Label19)
        Me.framEditiontype.Cursor = System.Windows.Forms.Cursors.Default
        Me.framEditiontype.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.framEditiontype.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.framEditiontype.Location = New System.Drawing.Point(14, 111)
        Me.framEditiontype.Name = "framEditiontype"
        Me.framEditiontype.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framEditiontype.Size = New System.Drawing.Size(825, 66)
        Me.framEditiontype.TabIndex = 116
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(35, 43)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(516, 13)
        Me.Label25.TabIndex = 209
        Me.Label25.Text = "For licensed users, edition selection is not required as it will be taken from or" & _
            "der details.."
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(35, 29)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(694, 13)
        Me.Label17.TabIndex = 208
        Me.Label17.Text = "For demo && trial users, professional edition will be installed by default and ot" & _
            "her editions can be experienced from login."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.info
        Me.PictureBox1.Location = New System.Drawing.Point(16, 34)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(18, 18)
        Me.PictureBox1.TabIndex = 207
        Me.PictureBox1.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(231, 37)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(0, 14)
        Me.Label21.TabIndex = 206
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(6, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(801, 23)
        Me.Label14.TabIndex = 121
        Me.Label14.Text = " Compare and know the edition that fits best for your business needs."
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(698, 46)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(122, 13)
        Me.Label19.TabIndex = 202
        Me.Label19.Text = "Comparison chart"
        '
        'pnlCinfo
        '
        Me.pnlCinfo.BackColor = System.Drawing.Color.White
        Me.pnlCinfo.Controls.Add(Me.cmbGSTTer)
        Me.pnlCinfo.Controls.Add(Me.lblstategst)
        Me.pnlCinfo.Controls.Add(Me.Label9)
        Me.pnlCinfo.Controls.Add(Me.Label7)
        Me.pnlCinfo.Controls.Add(Me.txtEmail)
        Me.pnlCinfo.Controls.Add(Me.lblEmail)
        Me.pnlCinfo.Controls.Add(Me.TxtPincode)
        Me.pnlCinfo.Controls.Add(Me.TxtAddress2)
        Me.pnlCinfo.Controls.Add(Me.TxtAddress1)
        Me.pnlCinfo.Controls.Add(Me.cmbCountry)
        Me.pnlCinfo.Controls.Add(Me.lblPincode)
        Me.pnlCinfo.Controls.Add(Me.lblAddress)
        Me.pnlCinfo.Controls.Add(Me.lblcountry)
        Me.pnlCinfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlCinfo.Location = New System.Drawing.Point(12, 238)
        Me.pnlCinfo.Name = "pnlCinfo"
        Me.pnlCinfo.Size = New System.Drawing.Size(818, 128)
        Me.pnlCinfo.TabIndex = 209
        '
        'cmbGSTTer
        '
        Me.cmbGSTTer.BackColor = System.Drawing.SystemColors.Window
        Me.cmbGSTTer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbGSTTer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGSTTer.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cmbGSTTer.ForeColor = System.Drawing.Color.Black
        Me.cmbGSTTer.Location = New System.Drawing.Point(533, 93)
        Me.cmbGSTTer.Name = "cmbGSTTer"
        Me.cmbGSTTer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbGSTTer.Size = New System.Drawing.Size(259, 22)
        Me.cmbGSTTer.TabIndex = 8
        '
        'lblstategst
        '
        Me.lblstategst.AutoSize = True
        Me.lblstategst.BackColor = System.Drawing.Color.Transparent
        Me.lblstategst.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblstategst.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstategst.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblstategst.Location = New System.Drawing.Point(411, 99)
        Me.lblstategst.Name = "lblstategst"
        Me.lblstategst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblstategst.Size = New System.Drawing.Size(53, 14)
        Me.lblstategst.TabIndex = 239
        Me.lblstategst.Text = "* State"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(1, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(803, 23)
        Me.Label9.TabIndex = 211
        Me.Label9.Text = "Contact info"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(411, 33)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(81, 14)
        Me.Label7.TabIndex = 237
        Me.Label7.Text = "   Landmark"
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsReturn = True
        Me.txtEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmail.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtEmail.Location = New System.Drawing.Point(139, 94)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmail.Size = New System.Drawing.Size(261, 22)
        Me.txtEmail.TabIndex = 9
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.BackColor = System.Drawing.Color.Transparent
        Me.lblEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmail.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblEmail.Location = New System.Drawing.Point(18, 98)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmail.Size = New System.Drawing.Size(56, 14)
        Me.lblEmail.TabIndex = 234
        Me.lblEmail.Text = "* E-Mail"
        '
        'TxtPincode
        '
        Me.TxtPincode.AcceptsReturn = True
        Me.TxtPincode.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPincode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPincode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPincode.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPincode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.TxtPincode.Location = New System.Drawing.Point(139, 62)
        Me.TxtPincode.MaxLength = 10
        Me.TxtPincode.Name = "TxtPincode"
        Me.TxtPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPincode.Size = New System.Drawing.Size(261, 22)
        Me.TxtPincode.TabIndex = 6
        '
        'TxtAddress2
        '
        Me.TxtAddress2.AcceptsReturn = True
        Me.TxtAddress2.BackColor = System.Drawing.SystemColors.Window
        Me.TxtAddress2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAddress2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.TxtAddress2.Location = New System.Drawing.Point(533, 29)
        Me.TxtAddress2.MaxLength = 50
        Me.TxtAddress2.Name = "TxtAddress2"
        Me.TxtAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress2.Size = New System.Drawing.Size(259, 22)
        Me.TxtAddress2.TabIndex = 5
        '
        'TxtAddress1
        '
        Me.TxtAddress1.AcceptsReturn = True
        Me.TxtAddress1.BackColor = System.Drawing.SystemColors.Window
        Me.TxtAddress1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.TxtAddress1.Location = New System.Drawing.Point(139, 29)
        Me.TxtAddress1.MaxLength = 70
        Me.TxtAddress1.Name = "TxtAddress1"
        Me.TxtAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress1.Size = New System.Drawing.Size(261, 22)
        Me.TxtAddress1.TabIndex = 4
        '
        'cmbCountry
        '
        Me.cmbCountry.BackColor = System.Drawing.SystemColors.Window
        Me.cmbCountry.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCountry.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cmbCountry.ForeColor = System.Drawing.Color.Black
        Me.cmbCountry.Location = New System.Drawing.Point(533, 62)
        Me.cmbCountry.Name = "cmbCountry"
        Me.cmbCountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCountry.Size = New System.Drawing.Size(259, 22)
        Me.cmbCountry.TabIndex = 7
        '
        'lblPincode
        '
        Me.lblPincode.AutoSize = True
        Me.lblPincode.BackColor = System.Drawing.Color.Transparent
        Me.lblPincode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPincode.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPincode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblPincode.Location = New System.Drawing.Point(16, 66)
        Me.lblPincode.Name = "lblPincode"
        Me.lblPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPincode.Size = New System.Drawing.Size(101, 14)
        Me.lblPincode.TabIndex = 232
        Me.lblPincode.Text = "* PIN/ZIP code"
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAddress.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblAddress.Location = New System.Drawing.Point(16, 33)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAddress.Size = New System.Drawing.Size(70, 14)
        Me.lblAddress.TabIndex = 231
        Me.lblAddress.Text = "* Address"
        '
        'lblcountry
        '
        Me.lblcountry.AutoSize = True
        Me.lblcountry.BackColor = System.Drawing.Color.Transparent
        Me.lblcountry.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblcountry.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcountry.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblcountry.Location = New System.Drawing.Point(411, 66)
        Me.lblcountry.Name = "lblcountry"
        Me.lblcountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblcountry.Size = New System.Drawing.Size(69, 14)
        Me.lblcountry.TabIndex = 230
        Me.lblcountry.Text = "* Country"
        '
        'Txtmobile
        '
        Me.Txtmobile.AcceptsReturn = True
        Me.Txtmobile.BackColor = System.Drawing.SystemColors.Window
        Me.Txtmobile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtmobile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtmobile.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtmobile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Txtmobile.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txtmobile.Location = New System.Drawing.Point(532, 38)
        Me.Txtmobile.MaxLength = 27
        Me.Txtmobile.Name = "Txtmobile"
        Me.Txtmobile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtmobile.Size = New System.Drawing.Size(261, 22)
        Me.Txtmobile.TabIndex = 8
        '
        'lblContactNo
        '
        Me.lblContactNo.AutoSize = True
        Me.lblContactNo.BackColor = System.Drawing.Color.Transparent
        Me.lblContactNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContactNo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContactNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblContactNo.Location = New System.Drawing.Point(409, 42)
        Me.lblContactNo.Name = "lblContactNo"
        Me.lblContactNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblContactNo.Size = New System.Drawing.Size(111, 14)
        Me.lblContactNo.TabIndex = 236
        Me.lblContactNo.Text = "* Mobile number"
        '
        'lblinternetchk
        '
        Me.lblinternetchk.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.lblinternetchk.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblinternetchk.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblinternetchk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblinternetchk.Location = New System.Drawing.Point(236, 1)
        Me.lblinternetchk.Name = "lblinternetchk"
        Me.lblinternetchk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblinternetchk.Size = New System.Drawing.Size(482, 32)
        Me.lblinternetchk.TabIndex = 200
        Me.lblinternetchk.Text = "Internet is required to activate the software license. Please make sure internet " & _
            "is available on your machine before you proceed"
        Me.lblinternetchk.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblinternetchk.Visible = False
        '
        'FramStoredtls
        '
        Me.FramStoredtls.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.FramStoredtls.Controls.Add(Me.chkReinstall)
        Me.FramStoredtls.Controls.Add(Me.pnlBtype)
        Me.FramStoredtls.Controls.Add(Me.Label15)
        Me.FramStoredtls.Controls.Add(Me.pnlCinfo)
        Me.FramStoredtls.Controls.Add(Me.pnlBinfo)
        Me.FramStoredtls.Cursor = System.Windows.Forms.Cursors.Default
        Me.FramStoredtls.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FramStoredtls.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FramStoredtls.Location = New System.Drawing.Point(44, 155)
        Me.FramStoredtls.Name = "FramStoredtls"
        Me.FramStoredtls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FramStoredtls.Size = New System.Drawing.Size(859, 387)
        Me.FramStoredtls.TabIndex = 201
        Me.FramStoredtls.Visible = False
        '
        'chkReinstall
        '
        Me.chkReinstall.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReinstall.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkReinstall.Location = New System.Drawing.Point(19, 14)
        Me.chkReinstall.Name = "chkReinstall"
        Me.chkReinstall.Size = New System.Drawing.Size(512, 23)
        Me.chkReinstall.TabIndex = 213
        Me.chkReinstall.Text = "I want to Re-install the application to restore my existing database backup"
        Me.chkReinstall.UseVisualStyleBackColor = True
        '
        'pnlBtype
        '
        Me.pnlBtype.BackColor = System.Drawing.Color.White
        Me.pnlBtype.Controls.Add(Me.Label18)
        Me.pnlBtype.Controls.Add(Me.optHypermart)
        Me.pnlBtype.Controls.Add(Me.optVSS)
        Me.pnlBtype.Controls.Add(Me.optChain)
        Me.pnlBtype.Controls.Add(Me.optLocal)
        Me.pnlBtype.Location = New System.Drawing.Point(14, 44)
        Me.pnlBtype.Name = "pnlBtype"
        Me.pnlBtype.Size = New System.Drawing.Size(817, 56)
        Me.pnlBtype.TabIndex = 212
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.White
        Me.Label18.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(4, 2)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(798, 21)
        Me.Label18.TabIndex = 211
        Me.Label18.Text = "Business Type"
        '
        'optHypermart
        '
        Me.optHypermart.AutoSize = True
        Me.optHypermart.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optHypermart.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.optHypermart.Location = New System.Drawing.Point(661, 27)
        Me.optHypermart.Name = "optHypermart"
        Me.optHypermart.Size = New System.Drawing.Size(95, 18)
        Me.optHypermart.TabIndex = 3
        Me.optHypermart.Text = "Hyper mart"
        Me.optHypermart.UseVisualStyleBackColor = True
        '
        'optVSS
        '
        Me.optVSS.AutoSize = True
        Me.optVSS.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optVSS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.optVSS.Location = New System.Drawing.Point(512, 27)
        Me.optVSS.Name = "optVSS"
        Me.optVSS.Size = New System.Drawing.Size(49, 18)
        Me.optVSS.TabIndex = 2
        Me.optVSS.Text = "VSS"
        Me.optVSS.UseVisualStyleBackColor = True
        '
        'optChain
        '
        Me.optChain.AutoSize = True
        Me.optChain.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optChain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.optChain.Location = New System.Drawing.Point(277, 27)
        Me.optChain.Name = "optChain"
        Me.optChain.Size = New System.Drawing.Size(135, 18)
        Me.optChain.TabIndex = 1
        Me.optChain.Text = "HQ Branch server"
        Me.optChain.UseVisualStyleBackColor = True
        '
        'optLocal
        '
        Me.optLocal.AutoSize = True
        Me.optLocal.Checked = True
        Me.optLocal.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLocal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.optLocal.Location = New System.Drawing.Point(40, 27)
        Me.optLocal.Name = "optLocal"
        Me.optLocal.Size = New System.Drawing.Size(137, 18)
        Me.optLocal.TabIndex = 0
        Me.optLocal.TabStop = True
        Me.optLocal.Text = "Stand alone Shop"
        Me.optLocal.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(27, 369)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(98, 12)
        Me.Label15.TabIndex = 210
        Me.Label15.Text = "* Mandatory fields"
        '
        'pnlBinfo
        '
        Me.pnlBinfo.BackColor = System.Drawing.Color.White
        Me.pnlBinfo.Controls.Add(Me.DTPStDt)
        Me.pnlBinfo.Controls.Add(Me.Label8)
        Me.pnlBinfo.Controls.Add(Me.Txtmobile)
        Me.pnlBinfo.Controls.Add(Me.lblContactNo)
        Me.pnlBinfo.Controls.Add(Me.txtBusName)
        Me.pnlBinfo.Controls.Add(Me.lblshowMore)
        Me.pnlBinfo.Controls.Add(Me.txtVATTin)
        Me.pnlBinfo.Controls.Add(Me.lblbfin)
        Me.pnlBinfo.Controls.Add(Me.lblBusinessname)
        Me.pnlBinfo.Controls.Add(Me.lblTinNo)
        Me.pnlBinfo.Location = New System.Drawing.Point(13, 107)
        Me.pnlBinfo.Name = "pnlBinfo"
        Me.pnlBinfo.Size = New System.Drawing.Size(818, 122)
        Me.pnlBinfo.TabIndex = 208
        '
        'DTPStDt
        '
        Me.DTPStDt.CustomFormat = "MMMMyyyy"
        Me.DTPStDt.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPStDt.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPStDt.Location = New System.Drawing.Point(527, 75)
        Me.DTPStDt.Name = "DTPStDt"
        Me.DTPStDt.Size = New System.Drawing.Size(260, 22)
        Me.DTPStDt.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(3, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(798, 23)
        Me.Label8.TabIndex = 210
        Me.Label8.Text = "Business info"
        '
        'txtBusName
        '
        Me.txtBusName.AcceptsReturn = True
        Me.txtBusName.BackColor = System.Drawing.Color.White
        Me.txtBusName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBusName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBusName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBusName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtBusName.Location = New System.Drawing.Point(135, 40)
        Me.txtBusName.MaxLength = 100
        Me.txtBusName.Name = "txtBusName"
        Me.txtBusName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBusName.Size = New System.Drawing.Size(261, 22)
        Me.txtBusName.TabIndex = 0
        '
        'lblshowMore
        '
        Me.lblshowMore.AutoSize = True
        Me.lblshowMore.BackColor = System.Drawing.Color.Transparent
        Me.lblshowMore.Font = New System.Drawing.Font("Verdana", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblshowMore.ForeColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.lblshowMore.Location = New System.Drawing.Point(717, 105)
        Me.lblshowMore.Name = "lblshowMore"
        Me.lblshowMore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblshowMore.Size = New System.Drawing.Size(87, 13)
        Me.lblshowMore.TabIndex = 210
        Me.lblshowMore.Text = "More details"
        '
        'txtVATTin
        '
        Me.txtVATTin.AcceptsReturn = True
        Me.txtVATTin.BackColor = System.Drawing.SystemColors.Window
        Me.txtVATTin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtVATTin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVATTin.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVATTin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtVATTin.Location = New System.Drawing.Point(135, 75)
        Me.txtVATTin.MaxLength = 15
        Me.txtVATTin.Name = "txtVATTin"
        Me.txtVATTin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtVATTin.Size = New System.Drawing.Size(261, 22)
        Me.txtVATTin.TabIndex = 2
        '
        'lblbfin
        '
        Me.lblbfin.AutoSize = True
        Me.lblbfin.BackColor = System.Drawing.Color.Transparent
        Me.lblbfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblbfin.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbfin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblbfin.Location = New System.Drawing.Point(414, 79)
        Me.lblbfin.Name = "lblbfin"
        Me.lblbfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblbfin.Size = New System.Drawing.Size(108, 14)
        Me.lblbfin.TabIndex = 217
        Me.lblbfin.Text = "  Fin. year Begin"
        '
        'lblBusinessname
        '
        Me.lblBusinessname.AutoSize = True
        Me.lblBusinessname.BackColor = System.Drawing.Color.Transparent
        Me.lblBusinessname.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBusinessname.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBusinessname.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblBusinessname.Location = New System.Drawing.Point(17, 44)
        Me.lblBusinessname.Name = "lblBusinessname"
        Me.lblBusinessname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBusinessname.Size = New System.Drawing.Size(118, 14)
        Me.lblBusinessname.TabIndex = 216
        Me.lblBusinessname.Text = "* Business name "
        '
        'lblTinNo
        '
        Me.lblTinNo.BackColor = System.Drawing.Color.Transparent
        Me.lblTinNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTinNo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTinNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblTinNo.Location = New System.Drawing.Point(17, 77)
        Me.lblTinNo.Name = "lblTinNo"
        Me.lblTinNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTinNo.Size = New System.Drawing.Size(118, 18)
        Me.lblTinNo.TabIndex = 214
        Me.lblTinNo.Text = "* TIN/GST No"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtconfirmpwd)
        Me.GroupBox3.Controls.Add(Me.txtpwd)
        Me.GroupBox3.Controls.Add(Me.txtuserNAme)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(1019, 348)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(616, 169)
        Me.GroupBox3.TabIndex = 208
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Security details"
        Me.GroupBox3.Visible = False
        '
        'txtconfirmpwd
        '
        Me.txtconfirmpwd.AcceptsReturn = True
        Me.txtconfirmpwd.BackColor = System.Drawing.SystemColors.Window
        Me.txtconfirmpwd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtconfirmpwd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtconfirmpwd.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtconfirmpwd.ForeColor = System.Drawing.Color.Black
        Me.txtconfirmpwd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtconfirmpwd.Location = New System.Drawing.Point(286, 82)
        Me.txtconfirmpwd.MaxLength = 20
        Me.txtconfirmpwd.Name = "txtconfirmpwd"
        Me.txtconfirmpwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtconfirmpwd.Size = New System.Drawing.Size(294, 23)
        Me.txtconfirmpwd.TabIndex = 196
        '
        'txtpwd
        '
        Me.txtpwd.AcceptsReturn = True
        Me.txtpwd.BackColor = System.Drawing.SystemColors.Window
        Me.txtpwd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpwd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtpwd.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpwd.ForeColor = System.Drawing.Color.Black
        Me.txtpwd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtpwd.Location = New System.Drawing.Point(286, 52)
        Me.txtpwd.MaxLength = 20
        Me.txtpwd.Name = "txtpwd"
        Me.txtpwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtpwd.Size = New System.Drawing.Size(294, 23)
        Me.txtpwd.TabIndex = 195
        '
        'txtuserNAme
        '
        Me.txtuserNAme.AcceptsReturn = True
        Me.txtuserNAme.BackColor = System.Drawing.SystemColors.Window
        Me.txtuserNAme.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtuserNAme.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtuserNAme.Enabled = False
        Me.txtuserNAme.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtuserNAme.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtuserNAme.Location = New System.Drawing.Point(286, 23)
        Me.txtuserNAme.MaxLength = 12
        Me.txtuserNAme.Name = "txtuserNAme"
        Me.txtuserNAme.ReadOnly = True
        Me.txtuserNAme.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtuserNAme.Size = New System.Drawing.Size(294, 23)
        Me.txtuserNAme.TabIndex = 194
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(41, 31)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(123, 14)
        Me.Label22.TabIndex = 199
        Me.Label22.Text = "Default user name"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(41, 60)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(69, 14)
        Me.Label23.TabIndex = 198
        Me.Label23.Text = "Password"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(41, 84)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(121, 14)
        Me.Label29.TabIndex = 197
        Me.Label29.Text = "Confirm password"
        '
        'pnlLocation
        '
        Me.pnlLocation.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pnlLocation.Controls.Add(Me.pnlconnectPLus)
        Me.pnlLocation.Controls.Add(Me.lblInstalledBy)
        Me.pnlLocation.Controls.Add(Me.pnlReinstallPath)
        Me.pnlLocation.Controls.Add(Me.pnlInstall)
        Me.pnlLocation.Controls.Add(Me.cmbInstalledby)
        Me.pnlLocation.Controls.Add(Me.Label24)
        Me.pnlLocation.Controls.Add(Me.txtInstalledBy)
        Me.pnlLocation.Controls.Add(Me.chkDownloadType)
        Me.pnlLocation.Controls.Add(Me.lblfreediskspace)
        Me.pnlLocation.Controls.Add(Me.cmbDrive)
        Me.pnlLocation.Controls.Add(Me.lblTotalProgressDetails)
        Me.pnlLocation.Controls.Add(Me.lbldownloadheading)
        Me.pnlLocation.Controls.Add(Me.txtbrowse)
        Me.pnlLocation.Controls.Add(Me.cmdBrowse)
        Me.pnlLocation.Controls.Add(Me.lblInstallationPath)
        Me.pnlLocation.Controls.Add(Me.lblName1)
        Me.pnlLocation.Controls.Add(Me.pBarTotalProgress)
        Me.pnlLocation.Controls.Add(Me.grpSAT)
        Me.pnlLocation.Location = New System.Drawing.Point(42, 159)
        Me.pnlLocation.Name = "pnlLocation"
        Me.pnlLocation.Size = New System.Drawing.Size(870, 381)
        Me.pnlLocation.TabIndex = 209
        '
        'pnlconnectPLus
        '
        Me.pnlconnectPLus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.pnlconnectPLus.Controls.Add(Me.PictureBox2)
        Me.pnlconnectPLus.Controls.Add(Me.lblInfo)
        Me.pnlconnectPLus.Controls.Add(Me.lblclouddatalastbackupDate)
        Me.pnlconnectPLus.Location = New System.Drawing.Point(25, 140)
        Me.pnlconnectPLus.Name = "pnlconnectPLus"
        Me.pnlconnectPLus.Size = New System.Drawing.Size(809, 54)
        Me.pnlconnectPLus.TabIndex = 230
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.info
        Me.PictureBox2.Location = New System.Drawing.Point(25, 21)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(18, 18)
        Me.PictureBox2.TabIndex = 208
        Me.PictureBox2.TabStop = False
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(23, 13)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(0, 13)
        Me.lblInfo.TabIndex = 0
        '
        'lblclouddatalastbackupDate
        '
        Me.lblclouddatalastbackupDate.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblclouddatalastbackupDate.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblclouddatalastbackupDate.Location = New System.Drawing.Point(48, 11)
        Me.lblclouddatalastbackupDate.Name = "lblclouddatalastbackupDate"
        Me.lblclouddatalastbackupDate.Size = New System.Drawing.Size(740, 35)
        Me.lblclouddatalastbackupDate.TabIndex = 1
        Me.lblclouddatalastbackupDate.Text = "Your cloud data is available till date. The system will sync your data along with" & _
            " installation data and can get started in a click!"
        '
        'lblInstalledBy
        '
        Me.lblInstalledBy.AutoSize = True
        Me.lblInstalledBy.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.lblInstalledBy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblInstalledBy.Location = New System.Drawing.Point(490, 95)
        Me.lblInstalledBy.Name = "lblInstalledBy"
        Me.lblInstalledBy.Size = New System.Drawing.Size(123, 16)
        Me.lblInstalledBy.TabIndex = 231
        Me.lblInstalledBy.Text = "installed by name"
        '
        'pnlReinstallPath
        '
        Me.pnlReinstallPath.Controls.Add(Me.Label26)
        Me.pnlReinstallPath.Controls.Add(Me.txtClonepath)
        Me.pnlReinstallPath.Controls.Add(Me.cmdReinsBrowse)
        Me.pnlReinstallPath.Location = New System.Drawing.Point(824, 10)
        Me.pnlReinstallPath.Name = "pnlReinstallPath"
        Me.pnlReinstallPath.Size = New System.Drawing.Size(819, 85)
        Me.pnlReinstallPath.TabIndex = 225
        Me.pnlReinstallPath.Visible = False
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(9, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(758, 16)
        Me.Label26.TabIndex = 206
        Me.Label26.Text = "Your POS exisiting enviornement clone file will be loaded automatically. Please co" & _
            "nfirm the file or If this file is not latest one please use proper file here. "
        '
        'txtClonepath
        '
        Me.txtClonepath.BackColor = System.Drawing.Color.White
        Me.txtClonepath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClonepath.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClonepath.Location = New System.Drawing.Point(11, 40)
        Me.txtClonepath.MaxLength = 250
        Me.txtClonepath.Name = "txtClonepath"
        Me.txtClonepath.ReadOnly = True
        Me.txtClonepath.Size = New System.Drawing.Size(476, 23)
        Me.txtClonepath.TabIndex = 205
        '
        'cmdReinsBrowse
        '
        Me.cmdReinsBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.cmdReinsBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReinsBrowse.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReinsBrowse.ForeColor = System.Drawing.Color.White
        Me.cmdReinsBrowse.Location = New System.Drawing.Point(496, 39)
        Me.cmdReinsBrowse.Name = "cmdReinsBrowse"
        Me.cmdReinsBrowse.Size = New System.Drawing.Size(96, 24)
        Me.cmdReinsBrowse.TabIndex = 202
        Me.cmdReinsBrowse.Text = "Browse"
        Me.cmdReinsBrowse.UseVisualStyleBackColor = False
        '
        'pnlInstall
        '
        Me.pnlInstall.Controls.Add(Me.cmdSelectPrint)
        Me.pnlInstall.Controls.Add(Me.cmdSelectPOS)
        Me.pnlInstall.Controls.Add(Me.cmdSelectSQL)
        Me.pnlInstall.Controls.Add(Me.pnlOrderno)
        Me.pnlInstall.Controls.Add(Me.Rbdemomode)
        Me.pnlInstall.Controls.Add(Me.chkDownload)
        Me.pnlInstall.Controls.Add(Me.RbGOLive)
        Me.pnlInstall.Controls.Add(Me.Label4)
        Me.pnlInstall.Controls.Add(Me.Label10)
        Me.pnlInstall.Location = New System.Drawing.Point(32, 113)
        Me.pnlInstall.Name = "pnlInstall"
        Me.pnlInstall.Size = New System.Drawing.Size(821, 195)
        Me.pnlInstall.TabIndex = 224
        '
        'cmdSelectPrint
        '
        Me.cmdSelectPrint.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectPrint.BackgroundImage = My.Resources.Resources.Print_Normal
        Me.cmdSelectPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdSelectPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelectPrint.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectPrint.ForeColor = System.Drawing.Color.White
        Me.cmdSelectPrint.Location = New System.Drawing.Point(467, 158)
        Me.cmdSelectPrint.Name = "cmdSelectPrint"
        Me.cmdSelectPrint.Size = New System.Drawing.Size(100, 30)
        Me.cmdSelectPrint.TabIndex = 223
        Me.cmdSelectPrint.UseVisualStyleBackColor = False
        '
        'cmdSelectPOS
        '
        Me.cmdSelectPOS.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectPOS.BackgroundImage = My.Resources.Resources.POS_Normal
        Me.cmdSelectPOS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdSelectPOS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelectPOS.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectPOS.ForeColor = System.Drawing.Color.White
        Me.cmdSelectPOS.Location = New System.Drawing.Point(268, 158)
        Me.cmdSelectPOS.Name = "cmdSelectPOS"
        Me.cmdSelectPOS.Size = New System.Drawing.Size(94, 31)
        Me.cmdSelectPOS.TabIndex = 222
        Me.cmdSelectPOS.UseVisualStyleBackColor = False
        '
        'cmdSelectSQL
        '
        Me.cmdSelectSQL.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectSQL.BackgroundImage = My.Resources.Resources.SQL_Normal
        Me.cmdSelectSQL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdSelectSQL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelectSQL.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectSQL.ForeColor = System.Drawing.Color.Transparent
        Me.cmdSelectSQL.Location = New System.Drawing.Point(368, 157)
        Me.cmdSelectSQL.Name = "cmdSelectSQL"
        Me.cmdSelectSQL.Size = New System.Drawing.Size(91, 32)
        Me.cmdSelectSQL.TabIndex = 221
        Me.cmdSelectSQL.UseVisualStyleBackColor = False
        '
        'pnlOrderno
        '
        Me.pnlOrderno.Controls.Add(Me.maskedOrdNo)
        Me.pnlOrderno.Controls.Add(Me.chkClient)
        Me.pnlOrderno.Controls.Add(Me.chkordno)
        Me.pnlOrderno.Location = New System.Drawing.Point(27, 109)
        Me.pnlOrderno.Name = "pnlOrderno"
        Me.pnlOrderno.Size = New System.Drawing.Size(569, 42)
        Me.pnlOrderno.TabIndex = 214
        '
        'maskedOrdNo
        '
        Me.maskedOrdNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.maskedOrdNo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.maskedOrdNo.Location = New System.Drawing.Point(134, 10)
        Me.maskedOrdNo.Mask = "AAAAA-AAAAA-AAAAA-AAAA"
        Me.maskedOrdNo.Name = "maskedOrdNo"
        Me.maskedOrdNo.Size = New System.Drawing.Size(181, 23)
        Me.maskedOrdNo.TabIndex = 15
        '
        'chkClient
        '
        Me.chkClient.AutoSize = True
        Me.chkClient.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClient.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkClient.Location = New System.Drawing.Point(362, 12)
        Me.chkClient.Name = "chkClient"
        Me.chkClient.Size = New System.Drawing.Size(166, 18)
        Me.chkClient.TabIndex = 212
        Me.chkClient.Text = "Client \ Till Installation"
        Me.chkClient.UseVisualStyleBackColor = True
        Me.chkClient.Visible = False
        '
        'chkordno
        '
        Me.chkordno.AutoSize = True
        Me.chkordno.Checked = True
        Me.chkordno.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkordno.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.chkordno.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkordno.Location = New System.Drawing.Point(7, 12)
        Me.chkordno.Name = "chkordno"
        Me.chkordno.Size = New System.Drawing.Size(115, 18)
        Me.chkordno.TabIndex = 214
        Me.chkordno.Text = "Order Number"
        Me.chkordno.UseVisualStyleBackColor = True
        '
        'Rbdemomode
        '
        Me.Rbdemomode.AutoSize = True
        Me.Rbdemomode.Checked = True
        Me.Rbdemomode.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rbdemomode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Rbdemomode.Location = New System.Drawing.Point(18, 5)
        Me.Rbdemomode.Name = "Rbdemomode"
        Me.Rbdemomode.Size = New System.Drawing.Size(101, 20)
        Me.Rbdemomode.TabIndex = 13
        Me.Rbdemomode.TabStop = True
        Me.Rbdemomode.Text = "Demo POS"
        Me.Rbdemomode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Rbdemomode.UseVisualStyleBackColor = True
        '
        'chkDownload
        '
        Me.chkDownload.AutoSize = True
        Me.chkDownload.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDownload.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkDownload.Location = New System.Drawing.Point(56, 164)
        Me.chkDownload.Name = "chkDownload"
        Me.chkDownload.Size = New System.Drawing.Size(209, 18)
        Me.chkDownload.TabIndex = 16
        Me.chkDownload.Text = "I have setup in local machine"
        Me.chkDownload.UseVisualStyleBackColor = True
        '
        'RbGOLive
        '
        Me.RbGOLive.AutoSize = True
        Me.RbGOLive.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbGOLive.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.RbGOLive.Location = New System.Drawing.Point(18, 66)
        Me.RbGOLive.Name = "RbGOLive"
        Me.RbGOLive.Size = New System.Drawing.Size(122, 20)
        Me.RbGOLive.TabIndex = 14
        Me.RbGOLive.Text = "Activate Now"
        Me.RbGOLive.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(31, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(787, 29)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "15 days free trial. A light version bundled with some sample data - masters and o" & _
            "ther features that can aid your evaluation. "
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(34, 89)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(768, 24)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "Use fully featured version. "
        '
        'cmbInstalledby
        '
        Me.cmbInstalledby.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInstalledby.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbInstalledby.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInstalledby.FormattingEnabled = True
        Me.cmbInstalledby.Location = New System.Drawing.Point(130, 91)
        Me.cmbInstalledby.Name = "cmbInstalledby"
        Me.cmbInstalledby.Size = New System.Drawing.Size(148, 22)
        Me.cmbInstalledby.TabIndex = 220
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(43, 95)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(81, 14)
        Me.Label24.TabIndex = 219
        Me.Label24.Text = "Installed by"
        '
        'txtInstalledBy
        '
        Me.txtInstalledBy.BackColor = System.Drawing.Color.White
        Me.txtInstalledBy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInstalledBy.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInstalledBy.Location = New System.Drawing.Point(284, 91)
        Me.txtInstalledBy.MaxLength = 15
        Me.txtInstalledBy.Name = "txtInstalledBy"
        Me.txtInstalledBy.Size = New System.Drawing.Size(188, 22)
        Me.txtInstalledBy.TabIndex = 217
        '
        'chkDownloadType
        '
        Me.chkDownloadType.AutoSize = True
        Me.chkDownloadType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDownloadType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkDownloadType.Location = New System.Drawing.Point(43, -166)
        Me.chkDownloadType.Name = "chkDownloadType"
        Me.chkDownloadType.Size = New System.Drawing.Size(142, 19)
        Me.chkDownloadType.TabIndex = 215
        Me.chkDownloadType.Text = "Download from local "
        Me.chkDownloadType.UseVisualStyleBackColor = True
        Me.chkDownloadType.Visible = False
        '
        'lblfreediskspace
        '
        Me.lblfreediskspace.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfreediskspace.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblfreediskspace.Location = New System.Drawing.Point(43, 71)
        Me.lblfreediskspace.Name = "lblfreediskspace"
        Me.lblfreediskspace.Size = New System.Drawing.Size(660, 13)
        Me.lblfreediskspace.TabIndex = 202
        '
        'cmbDrive
        '
        Me.cmbDrive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDrive.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbDrive.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDrive.FormattingEnabled = True
        Me.cmbDrive.Location = New System.Drawing.Point(43, 42)
        Me.cmbDrive.Name = "cmbDrive"
        Me.cmbDrive.Size = New System.Drawing.Size(43, 22)
        Me.cmbDrive.TabIndex = 10
        '
        'lblTotalProgressDetails
        '
        Me.lblTotalProgressDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalProgressDetails.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalProgressDetails.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblTotalProgressDetails.Location = New System.Drawing.Point(32, 362)
        Me.lblTotalProgressDetails.Name = "lblTotalProgressDetails"
        Me.lblTotalProgressDetails.Size = New System.Drawing.Size(725, 18)
        Me.lblTotalProgressDetails.TabIndex = 199
        Me.lblTotalProgressDetails.Text = "-"
        Me.lblTotalProgressDetails.Visible = False
        '
        'lbldownloadheading
        '
        Me.lbldownloadheading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbldownloadheading.AutoSize = True
        Me.lbldownloadheading.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldownloadheading.Location = New System.Drawing.Point(10, 165)
        Me.lbldownloadheading.Name = "lbldownloadheading"
        Me.lbldownloadheading.Size = New System.Drawing.Size(0, 14)
        Me.lbldownloadheading.TabIndex = 32
        Me.lbldownloadheading.Visible = False
        '
        'txtbrowse
        '
        Me.txtbrowse.BackColor = System.Drawing.Color.White
        Me.txtbrowse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbrowse.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbrowse.Location = New System.Drawing.Point(89, 42)
        Me.txtbrowse.MaxLength = 250
        Me.txtbrowse.Name = "txtbrowse"
        Me.txtbrowse.ReadOnly = True
        Me.txtbrowse.Size = New System.Drawing.Size(421, 23)
        Me.txtbrowse.TabIndex = 11
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBrowse.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.ForeColor = System.Drawing.Color.White
        Me.cmdBrowse.Location = New System.Drawing.Point(519, 40)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(88, 27)
        Me.cmdBrowse.TabIndex = 12
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'lblInstallationPath
        '
        Me.lblInstallationPath.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallationPath.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblInstallationPath.Location = New System.Drawing.Point(43, 12)
        Me.lblInstallationPath.Name = "lblInstallationPath"
        Me.lblInstallationPath.Size = New System.Drawing.Size(728, 22)
        Me.lblInstallationPath.TabIndex = 35
        Me.lblInstallationPath.Text = "Please choose the path to install. Start evaluate with a quick demo or activate w" & _
            "ith your order number"
        '
        'lblName1
        '
        Me.lblName1.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblName1.Location = New System.Drawing.Point(74, 45)
        Me.lblName1.Name = "lblName1"
        Me.lblName1.Size = New System.Drawing.Size(462, 22)
        Me.lblName1.TabIndex = 200
        Me.lblName1.Visible = False
        '
        'pBarTotalProgress
        '
        Me.pBarTotalProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pBarTotalProgress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pBarTotalProgress.Location = New System.Drawing.Point(32, 335)
        Me.pBarTotalProgress.Name = "pBarTotalProgress"
        Me.pBarTotalProgress.Size = New System.Drawing.Size(804, 24)
        Me.pBarTotalProgress.TabIndex = 198
        Me.pBarTotalProgress.Visible = False
        '
        'grpSAT
        '
        Me.grpSAT.Controls.Add(Me.CheckBox1)
        Me.grpSAT.Controls.Add(Me.lblSAT)
        Me.grpSAT.Controls.Add(Me.picSAT)
        Me.grpSAT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grpSAT.Location = New System.Drawing.Point(35, 309)
        Me.grpSAT.Name = "grpSAT"
        Me.grpSAT.Size = New System.Drawing.Size(813, 66)
        Me.grpSAT.TabIndex = 216
        Me.grpSAT.TabStop = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.Red
        Me.CheckBox1.Location = New System.Drawing.Point(61, 42)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(205, 18)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "Still if you wish to continue? "
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'lblSAT
        '
        Me.lblSAT.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSAT.ForeColor = System.Drawing.Color.Red
        Me.lblSAT.Location = New System.Drawing.Point(58, 12)
        Me.lblSAT.Name = "lblSAT"
        Me.lblSAT.Size = New System.Drawing.Size(744, 29)
        Me.lblSAT.TabIndex = 1
        '
        'picSAT
        '
        Me.picSAT.Image = My.Resources.Resources.images
        Me.picSAT.Location = New System.Drawing.Point(6, 15)
        Me.picSAT.Name = "picSAT"
        Me.picSAT.Size = New System.Drawing.Size(40, 38)
        Me.picSAT.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSAT.TabIndex = 0
        Me.picSAT.TabStop = False
        '
        'cmdStart
        '
        Me.cmdStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.cmdStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStart.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStart.ForeColor = System.Drawing.Color.White
        Me.cmdStart.Location = New System.Drawing.Point(791, 558)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(121, 38)
        Me.cmdStart.TabIndex = 18
        Me.cmdStart.Text = "Start Installation"
        Me.cmdStart.UseVisualStyleBackColor = False
        '
        'pnlverticallist
        '
        Me.pnlverticallist.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pnlverticallist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlverticallist.Controls.Add(Me.pnlver)
        Me.pnlverticallist.Controls.Add(Me.bntAddVertical)
        Me.pnlverticallist.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlverticallist.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlverticallist.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlverticallist.Location = New System.Drawing.Point(994, 89)
        Me.pnlverticallist.Name = "pnlverticallist"
        Me.pnlverticallist.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnlverticallist.Size = New System.Drawing.Size(696, 422)
        Me.pnlverticallist.TabIndex = 212
        '
        'pnlver
        '
        Me.pnlver.BackColor = System.Drawing.Color.White
        Me.pnlver.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlver.Location = New System.Drawing.Point(20, 20)
        Me.pnlver.Name = "pnlver"
        Me.pnlver.Size = New System.Drawing.Size(651, 354)
        Me.pnlver.TabIndex = 1
        '
        'bntAddVertical
        '
        Me.bntAddVertical.Location = New System.Drawing.Point(593, 384)
        Me.bntAddVertical.Name = "bntAddVertical"
        Me.bntAddVertical.Size = New System.Drawing.Size(78, 24)
        Me.bntAddVertical.TabIndex = 0
        Me.bntAddVertical.Text = "Add"
        Me.bntAddVertical.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label16.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(227, 552)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(101, 23)
        Me.Label16.TabIndex = 213
        '
        'lblversion
        '
        Me.lblversion.BackColor = System.Drawing.Color.Transparent
        Me.lblversion.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblversion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblversion.Location = New System.Drawing.Point(195, 42)
        Me.lblversion.Name = "lblversion"
        Me.lblversion.Size = New System.Drawing.Size(159, 14)
        Me.lblversion.TabIndex = 215
        '
        'picProduct
        '
        Me.picProduct.BackColor = System.Drawing.Color.Transparent
        Me.picProduct.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picProduct.Location = New System.Drawing.Point(19, 13)
        Me.picProduct.Name = "picProduct"
        Me.picProduct.Size = New System.Drawing.Size(171, 50)
        Me.picProduct.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picProduct.TabIndex = 217
        Me.picProduct.TabStop = False
        '
        'pnlLocalServer
        '
        Me.pnlLocalServer.Controls.Add(Me.cmbCPserverType)
        Me.pnlLocalServer.Controls.Add(Me.cmdMovetoLocal)
        Me.pnlLocalServer.Controls.Add(Me.txtLocalserver)
        Me.pnlLocalServer.Location = New System.Drawing.Point(20, 4)
        Me.pnlLocalServer.Name = "pnlLocalServer"
        Me.pnlLocalServer.Size = New System.Drawing.Size(375, 65)
        Me.pnlLocalServer.TabIndex = 218
        '
        'cmbCPserverType
        '
        Me.cmbCPserverType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCPserverType.FormattingEnabled = True
        Me.cmbCPserverType.Items.AddRange(New Object() {"Live", "Pre-Prod", "QA"})
        Me.cmbCPserverType.Location = New System.Drawing.Point(9, 35)
        Me.cmbCPserverType.Name = "cmbCPserverType"
        Me.cmbCPserverType.Size = New System.Drawing.Size(145, 21)
        Me.cmbCPserverType.TabIndex = 224
        '
        'cmdMovetoLocal
        '
        Me.cmdMovetoLocal.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.cmdMovetoLocal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMovetoLocal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMovetoLocal.ForeColor = System.Drawing.Color.White
        Me.cmdMovetoLocal.Location = New System.Drawing.Point(301, 8)
        Me.cmdMovetoLocal.Name = "cmdMovetoLocal"
        Me.cmdMovetoLocal.Size = New System.Drawing.Size(65, 51)
        Me.cmdMovetoLocal.TabIndex = 221
        Me.cmdMovetoLocal.Text = "change"
        Me.cmdMovetoLocal.UseVisualStyleBackColor = False
        '
        'txtLocalserver
        '
        Me.txtLocalserver.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalserver.Location = New System.Drawing.Point(5, 7)
        Me.txtLocalserver.Name = "txtLocalserver"
        Me.txtLocalserver.Size = New System.Drawing.Size(287, 22)
        Me.txtLocalserver.TabIndex = 220
        Me.txtLocalserver.Text = "http://labtest.example"
        '
        'pnlInsSts
        '
        Me.pnlInsSts.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pnlInsSts.Controls.Add(Me.pgNTinsContious)
        Me.pnlInsSts.Controls.Add(Me.lblInstallInfo)
        Me.pnlInsSts.Location = New System.Drawing.Point(34, 152)
        Me.pnlInsSts.Name = "pnlInsSts"
        Me.pnlInsSts.Size = New System.Drawing.Size(893, 389)
        Me.pnlInsSts.TabIndex = 1234
        '
        'pgNTinsContious
        '
        Me.pgNTinsContious.Location = New System.Drawing.Point(29, 325)
        Me.pgNTinsContious.Name = "pgNTinsContious"
        Me.pgNTinsContious.Size = New System.Drawing.Size(820, 26)
        Me.pgNTinsContious.TabIndex = 1
        '
        'lblInstallInfo
        '
        Me.lblInstallInfo.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblInstallInfo.Location = New System.Drawing.Point(114, 99)
        Me.lblInstallInfo.Name = "lblInstallInfo"
        Me.lblInstallInfo.Size = New System.Drawing.Size(662, 111)
        Me.lblInstallInfo.TabIndex = 0
        Me.lblInstallInfo.Text = "Please wait! NetTrade is getting installed. It might take approximately 5 to 15 m" & _
            "inutes to complete."
        Me.lblInstallInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PnlWebreporter
        '
        Me.PnlWebreporter.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PnlWebreporter.Controls.Add(Me.ProgressBar1)
        Me.PnlWebreporter.Controls.Add(Me.Label35)
        Me.PnlWebreporter.Location = New System.Drawing.Point(25, 154)
        Me.PnlWebreporter.Name = "PnlWebreporter"
        Me.PnlWebreporter.Size = New System.Drawing.Size(902, 244)
        Me.PnlWebreporter.TabIndex = 1235
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(29, 325)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(820, 26)
        Me.ProgressBar1.TabIndex = 1
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(114, 99)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(662, 111)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Please wait! WebReporter is getting installed. It might take approximately 5 to 1" & _
            "5 minutes to complete."
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PnlLastTrans
        '
        Me.PnlLastTrans.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PnlLastTrans.Controls.Add(Me.Label27)
        Me.PnlLastTrans.Controls.Add(Me.DgTransaction)
        Me.PnlLastTrans.Location = New System.Drawing.Point(44, 162)
        Me.PnlLastTrans.Name = "PnlLastTrans"
        Me.PnlLastTrans.Size = New System.Drawing.Size(842, 379)
        Me.PnlLastTrans.TabIndex = 1235
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(46, 26)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(728, 22)
        Me.Label27.TabIndex = 36
        Me.Label27.Text = "For your reference the last transaction details are provided below,"
        '
        'DgTransaction
        '
        Me.DgTransaction.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.DgTransaction.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgTransaction.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DgTransaction.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Silver
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgTransaction.DefaultCellStyle = DataGridViewCellStyle2
        Me.DgTransaction.GridColor = System.Drawing.Color.White
        Me.DgTransaction.Location = New System.Drawing.Point(45, 54)
        Me.DgTransaction.Name = "DgTransaction"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgTransaction.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DgTransaction.RowHeadersVisible = False
        Me.DgTransaction.RowTemplate.Height = 30
        Me.DgTransaction.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DgTransaction.Size = New System.Drawing.Size(748, 309)
        Me.DgTransaction.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(701, 41)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(135, 28)
        Me.Button1.TabIndex = 1236
        Me.Button1.Text = "Testprogram"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'picFinish
        '
        Me.picFinish.Image = My.Resources.Resources.Final
        Me.picFinish.Location = New System.Drawing.Point(63, 163)
        Me.picFinish.Name = "picFinish"
        Me.picFinish.Size = New System.Drawing.Size(829, 358)
        Me.picFinish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picFinish.TabIndex = 1237
        Me.picFinish.TabStop = False
        Me.picFinish.Visible = False
        '
        'Button2
        '
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(761, 14)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1238
        Me.Button2.Text = "ImportData"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'webinstaller_version
        '
        Me.webinstaller_version.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.webinstaller_version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.webinstaller_version.Location = New System.Drawing.Point(24, 612)
        Me.webinstaller_version.Name = "webinstaller_version"
        Me.webinstaller_version.Size = New System.Drawing.Size(54, 16)
        Me.webinstaller_version.TabIndex = 1239
        Me.webinstaller_version.Text = "Version"
        '
        'importPath
        '
        Me.importPath.Location = New System.Drawing.Point(570, 15)
        Me.importPath.Name = "importPath"
        Me.importPath.Size = New System.Drawing.Size(177, 20)
        Me.importPath.TabIndex = 1240
        Me.importPath.Visible = False
        '
        'frmInstaller
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._1_Welcome
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(954, 629)
        Me.Controls.Add(Me.importPath)
        Me.Controls.Add(Me.webinstaller_version)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.pnlLocalServer)
        Me.Controls.Add(Me.picProduct)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblSts)
        Me.Controls.Add(Me.pnlverticallist)
        Me.Controls.Add(Me.cmdPrev)
        Me.Controls.Add(Me.lblversion)
        Me.Controls.Add(Me.lblinternetchk)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.pnlLocation)
        Me.Controls.Add(Me.PnlLastTrans)
        Me.Controls.Add(Me.pnlWelcome)
        Me.Controls.Add(Me.pnlConnectPlusDBrestoration)
        Me.Controls.Add(Me.PnlWebreporter)
        Me.Controls.Add(Me.pnlInsSts)
        Me.Controls.Add(Me.framEdition)
        Me.Controls.Add(Me.picFinish)
        Me.Controls.Add(Me.FramStoredtls)
        Me.Controls.Add(Me.cmdNext)
        Me.ForeColor = System.Drawing.Color.Silver
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInstaller"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EvveVo RPOS Installer"
        Me.pnlWelcome.ResumeLayout(False)
        Me.pnlWelcome.PerformLayout()
        Me.pnlConnectPlusDBrestoration.ResumeLayout(False)
        Me.framEdition.ResumeLayout(False)
        Me.framEdition.PerformLayout()
        Me.PnlInstallationType.ResumeLayout(False)
        Me.PnlInstallationType.PerformLayout()
        CType(Me.refreshPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelOutletInfo.ResumeLayout(False)
        Me.panelOutletInfo.PerformLayout()
        Me.pnlVertical.ResumeLayout(False)
        Me.pnlVertical.PerformLayout()
        Me.framEditiontype.ResumeLayout(False)
        Me.framEditiontype.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCinfo.ResumeLayout(False)
        Me.pnlCinfo.PerformLayout()
        Me.FramStoredtls.ResumeLayout(False)
        Me.FramStoredtls.PerformLayout()
        Me.pnlBtype.ResumeLayout(False)
        Me.pnlBtype.PerformLayout()
        Me.pnlBinfo.ResumeLayout(False)
        Me.pnlBinfo.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.pnlLocation.ResumeLayout(False)
        Me.pnlLocation.PerformLayout()
        Me.pnlconnectPLus.ResumeLayout(False)
        Me.pnlconnectPLus.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlReinstallPath.ResumeLayout(False)
        Me.pnlReinstallPath.PerformLayout()
        Me.pnlInstall.ResumeLayout(False)
        Me.pnlInstall.PerformLayout()
        Me.pnlOrderno.ResumeLayout(False)
        Me.pnlOrderno.PerformLayout()
        Me.grpSAT.ResumeLayout(False)
        Me.grpSAT.PerformLayout()
        CType(Me.picSAT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlverticallist.ResumeLayout(False)
        CType(Me.picProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLocalServer.ResumeLayout(False)
        Me.pnlLocalServer.PerformLayout()
        Me.pnlInsSts.ResumeLayout(False)
        Me.PnlWebreporter.ResumeLayout(False)
        Me.PnlLastTrans.ResumeLayout(False)
        CType(Me.DgTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFinish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
