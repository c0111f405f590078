Partial Class frmClientInsIp
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientInsIp))
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdPrev = New System.Windows.Forms.Button()
        Me.btnProceed = New System.Windows.Forms.Button()
        Me.pnlSvrPrdInfo = New System.Windows.Forms.Panel()
        Me.lblSelectPrd = New System.Windows.Forms.Label()
        Me.txtClientName = New System.Windows.Forms.TextBox()
        Me.cmbPrdAvailableList = New System.Windows.Forms.ComboBox()
        Me.lblClientName = New System.Windows.Forms.Label()
        Me.btnTestConnection = New System.Windows.Forms.Button()
        Me.txtserverip = New System.Windows.Forms.MaskedTextBox()
        Me.lblserverip = New System.Windows.Forms.Label()
        Me.lblSts = New System.Windows.Forms.Label()
        Me.PnlInstallPath = New System.Windows.Forms.Panel()
        Me.cmbInstalledby = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtInstalledBy = New System.Windows.Forms.TextBox()
        Me.chckHaveBckp = New System.Windows.Forms.CheckBox()
        Me.cmdSelectPOS = New System.Windows.Forms.Button()
        Me.chkDownload = New System.Windows.Forms.CheckBox()
        Me.lblfreediskspace = New System.Windows.Forms.Label()
        Me.cmbDrive = New System.Windows.Forms.ComboBox()
        Me.txtBrowse = New System.Windows.Forms.TextBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.lblInstallationPath = New System.Windows.Forms.Label()
        Me.pnlInsSts = New System.Windows.Forms.Panel()
        Me.lblInstallStatus = New System.Windows.Forms.Label()
        Me.pgNTinsContious = New System.Windows.Forms.ProgressBar()
        Me.lblInstallInfo = New System.Windows.Forms.Label()
        Me.downloadPanel = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbldownloadsts = New System.Windows.Forms.Label()
        Me.pBarTotalProgress = New System.Windows.Forms.ProgressBar()
        Me.sqlbrowsePanel = New System.Windows.Forms.Panel()
        Me.chckBoxSql = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdSelectSQL = New System.Windows.Forms.Button()
        Me.Pnlsqldownloadsts = New System.Windows.Forms.Panel()
        Me.lblSqlDownloadSts = New System.Windows.Forms.Label()
        Me.PrgsBarSql = New System.Windows.Forms.ProgressBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PnSqlInstall = New System.Windows.Forms.Panel()
        Me.PrgSqlInstall = New System.Windows.Forms.ProgressBar()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.brwsePanel = New System.Windows.Forms.Panel()
        Me.chkZipFormat = New System.Windows.Forms.CheckBox()
        Me.browseDb = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.bckPanel = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.customerInfoPnl = New System.Windows.Forms.Panel()
        Me.lblServerOrClient = New System.Windows.Forms.Label()
        Me.lblLastTransaction = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblcustomerName = New System.Windows.Forms.Label()
        Me.lblversion = New System.Windows.Forms.Label()
        Me.lblVertical = New System.Windows.Forms.Label()
        Me.lblcustId = New System.Windows.Forms.Label()
        Me.lblShopName = New System.Windows.Forms.Label()
        Me.lblproduct = New System.Windows.Forms.Label()
        Me.pnlSvrPrdInfo.SuspendLayout()
        Me.PnlInstallPath.SuspendLayout()
        Me.pnlInsSts.SuspendLayout()
        Me.downloadPanel.SuspendLayout()
        Me.sqlbrowsePanel.SuspendLayout()
        Me.Pnlsqldownloadsts.SuspendLayout()
        Me.PnSqlInstall.SuspendLayout()
        Me.brwsePanel.SuspendLayout()
        Me.bckPanel.SuspendLayout()
        Me.customerInfoPnl.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label5.Location = New System.Drawing.Point(874, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 22)
        Me.Label5.TabIndex = 15
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label6.Location = New System.Drawing.Point(901, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 22)
        Me.Label6.TabIndex = 14
        '
        'cmdPrev
        '
        Me.cmdPrev.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.cmdPrev.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrev.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrev.ForeColor = System.Drawing.Color.White
        Me.cmdPrev.Location = New System.Drawing.Point(659, 565)
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(121, 38)
        Me.cmdPrev.TabIndex = 234
        Me.cmdPrev.Text = "Go back"
        Me.cmdPrev.UseVisualStyleBackColor = False
        '
        'btnProceed
        '
        Me.btnProceed.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.btnProceed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProceed.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProceed.ForeColor = System.Drawing.Color.White
        Me.btnProceed.Location = New System.Drawing.Point(785, 565)
        Me.btnProceed.Name = "btnProceed"
        Me.btnProceed.Size = New System.Drawing.Size(121, 38)
        Me.btnProceed.TabIndex = 233
        Me.btnProceed.Text = "Next"
        Me.btnProceed.UseVisualStyleBackColor = False
        '
        'pnlSvrPrdInfo
        '
        Me.pnlSvrPrdInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pnlSvrPrdInfo.Controls.Add(Me.lblSelectPrd)
        Me.pnlSvrPrdInfo.Controls.Add(Me.txtClientName)
        Me.pnlSvrPrdInfo.Controls.Add(Me.cmbPrdAvailableList)
        Me.pnlSvrPrdInfo.Controls.Add(Me.lblClientName)
        Me.pnlSvrPrdInfo.Controls.Add(Me.btnTestConnection)
        Me.pnlSvrPrdInfo.Controls.Add(Me.txtserverip)
        Me.pnlSvrPrdInfo.Controls.Add(Me.lblserverip)
        Me.pnlSvrPrdInfo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlSvrPrdInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pnlSvrPrdInfo.Location = New System.Drawing.Point(70, 162)
        Me.pnlSvrPrdInfo.Name = "pnlSvrPrdInfo"
        Me.pnlSvrPrdInfo.Size = New System.Drawing.Size(822, 170)
        Me.pnlSvrPrdInfo.TabIndex = 235
        '
        'lblSelectPrd
        '
        Me.lblSelectPrd.AutoEllipsis = True
        Me.lblSelectPrd.AutoSize = True
        Me.lblSelectPrd.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectPrd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblSelectPrd.Location = New System.Drawing.Point(120, 108)
        Me.lblSelectPrd.Name = "lblSelectPrd"
        Me.lblSelectPrd.Size = New System.Drawing.Size(122, 14)
        Me.lblSelectPrd.TabIndex = 215
        Me.lblSelectPrd.Text = "Select the Product"
        Me.lblSelectPrd.Visible = False
        '
        'txtClientName
        '
        Me.txtClientName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClientName.Location = New System.Drawing.Point(359, 74)
        Me.txtClientName.MaxLength = 5
        Me.txtClientName.Name = "txtClientName"
        Me.txtClientName.Size = New System.Drawing.Size(153, 22)
        Me.txtClientName.TabIndex = 2
        '
        'cmbPrdAvailableList
        '
        Me.cmbPrdAvailableList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrdAvailableList.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPrdAvailableList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmbPrdAvailableList.FormattingEnabled = True
        Me.cmbPrdAvailableList.Location = New System.Drawing.Point(358, 108)
        Me.cmbPrdAvailableList.Name = "cmbPrdAvailableList"
        Me.cmbPrdAvailableList.Size = New System.Drawing.Size(152, 22)
        Me.cmbPrdAvailableList.TabIndex = 4
        Me.cmbPrdAvailableList.Visible = False
        '
        'lblClientName
        '
        Me.lblClientName.AutoSize = True
        Me.lblClientName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblClientName.Location = New System.Drawing.Point(120, 76)
        Me.lblClientName.Name = "lblClientName"
        Me.lblClientName.Size = New System.Drawing.Size(83, 14)
        Me.lblClientName.TabIndex = 208
        Me.lblClientName.Text = "Client Name"
        '
        'btnTestConnection
        '
        Me.btnTestConnection.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.btnTestConnection.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnTestConnection.FlatAppearance.BorderSize = 0
        Me.btnTestConnection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTestConnection.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTestConnection.ForeColor = System.Drawing.Color.White
        Me.btnTestConnection.Location = New System.Drawing.Point(542, 39)
        Me.btnTestConnection.Name = "btnTestConnection"
        Me.btnTestConnection.Size = New System.Drawing.Size(163, 23)
        Me.btnTestConnection.TabIndex = 3
        Me.btnTestConnection.Text = "Test Connection"
        Me.btnTestConnection.UseMnemonic = False
        Me.btnTestConnection.UseVisualStyleBackColor = False
        '
        'txtserverip
        '
        Me.txtserverip.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtserverip.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtserverip.Location = New System.Drawing.Point(358, 41)
        Me.txtserverip.Name = "txtserverip"
        Me.txtserverip.Size = New System.Drawing.Size(154, 22)
        Me.txtserverip.TabIndex = 1
        '
        'lblserverip
        '
        Me.lblserverip.AutoEllipsis = True
        Me.lblserverip.AutoSize = True
        Me.lblserverip.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblserverip.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblserverip.Location = New System.Drawing.Point(120, 44)
        Me.lblserverip.Name = "lblserverip"
        Me.lblserverip.Size = New System.Drawing.Size(128, 14)
        Me.lblserverip.TabIndex = 2
        Me.lblserverip.Text = "Enter the Server IP"
        '
        'lblSts
        '
        Me.lblSts.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.lblSts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSts.Location = New System.Drawing.Point(242, 10)
        Me.lblSts.Name = "lblSts"
        Me.lblSts.Size = New System.Drawing.Size(482, 21)
        Me.lblSts.TabIndex = 236
        Me.lblSts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSts.Visible = False
        '
        'PnlInstallPath
        '
        Me.PnlInstallPath.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PnlInstallPath.Controls.Add(Me.cmbInstalledby)
        Me.PnlInstallPath.Controls.Add(Me.Label24)
        Me.PnlInstallPath.Controls.Add(Me.txtInstalledBy)
        Me.PnlInstallPath.Controls.Add(Me.chckHaveBckp)
        Me.PnlInstallPath.Controls.Add(Me.cmdSelectPOS)
        Me.PnlInstallPath.Controls.Add(Me.chkDownload)
        Me.PnlInstallPath.Controls.Add(Me.lblfreediskspace)
        Me.PnlInstallPath.Controls.Add(Me.cmbDrive)
        Me.PnlInstallPath.Controls.Add(Me.txtBrowse)
        Me.PnlInstallPath.Controls.Add(Me.cmdBrowse)
        Me.PnlInstallPath.Controls.Add(Me.lblInstallationPath)
        Me.PnlInstallPath.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PnlInstallPath.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.PnlInstallPath.Location = New System.Drawing.Point(49, 172)
        Me.PnlInstallPath.Name = "PnlInstallPath"
        Me.PnlInstallPath.Size = New System.Drawing.Size(858, 150)
        Me.PnlInstallPath.TabIndex = 237
        '
        'cmbInstalledby
        '
        Me.cmbInstalledby.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInstalledby.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbInstalledby.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInstalledby.FormattingEnabled = True
        Me.cmbInstalledby.Location = New System.Drawing.Point(134, 74)
        Me.cmbInstalledby.Name = "cmbInstalledby"
        Me.cmbInstalledby.Size = New System.Drawing.Size(148, 22)
        Me.cmbInstalledby.TabIndex = 1250
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(47, 78)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(81, 14)
        Me.Label24.TabIndex = 1249
        Me.Label24.Text = "Installed by"
        '
        'txtInstalledBy
        '
        Me.txtInstalledBy.BackColor = System.Drawing.Color.White
        Me.txtInstalledBy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInstalledBy.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInstalledBy.Location = New System.Drawing.Point(288, 74)
        Me.txtInstalledBy.MaxLength = 15
        Me.txtInstalledBy.Name = "txtInstalledBy"
        Me.txtInstalledBy.Size = New System.Drawing.Size(188, 22)
        Me.txtInstalledBy.TabIndex = 1248
        '
        'chckHaveBckp
        '
        Me.chckHaveBckp.AutoSize = True
        Me.chckHaveBckp.BackColor = System.Drawing.Color.Transparent
        Me.chckHaveBckp.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chckHaveBckp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chckHaveBckp.Location = New System.Drawing.Point(635, 34)
        Me.chckHaveBckp.Name = "chckHaveBckp"
        Me.chckHaveBckp.Size = New System.Drawing.Size(173, 18)
        Me.chckHaveBckp.TabIndex = 246
        Me.chckHaveBckp.Text = "I have backup for client"
        Me.chckHaveBckp.UseVisualStyleBackColor = False
        Me.chckHaveBckp.Visible = False
        '
        'cmdSelectPOS
        '
        Me.cmdSelectPOS.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectPOS.BackgroundImage = My.Resources.Resources.POS_Normal
        Me.cmdSelectPOS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdSelectPOS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelectPOS.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectPOS.ForeColor = System.Drawing.Color.White
        Me.cmdSelectPOS.Location = New System.Drawing.Point(271, 112)
        Me.cmdSelectPOS.Name = "cmdSelectPOS"
        Me.cmdSelectPOS.Size = New System.Drawing.Size(94, 31)
        Me.cmdSelectPOS.TabIndex = 245
        Me.cmdSelectPOS.UseVisualStyleBackColor = False
        '
        'chkDownload
        '
        Me.chkDownload.AutoSize = True
        Me.chkDownload.BackColor = System.Drawing.Color.Transparent
        Me.chkDownload.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDownload.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkDownload.Location = New System.Drawing.Point(51, 119)
        Me.chkDownload.Name = "chkDownload"
        Me.chkDownload.Size = New System.Drawing.Size(209, 18)
        Me.chkDownload.TabIndex = 244
        Me.chkDownload.Text = "I have setup in local machine"
        Me.chkDownload.UseVisualStyleBackColor = False
        '
        'lblfreediskspace
        '
        Me.lblfreediskspace.BackColor = System.Drawing.Color.Transparent
        Me.lblfreediskspace.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfreediskspace.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblfreediskspace.Location = New System.Drawing.Point(51, 58)
        Me.lblfreediskspace.Name = "lblfreediskspace"
        Me.lblfreediskspace.Size = New System.Drawing.Size(660, 13)
        Me.lblfreediskspace.TabIndex = 243
        '
        'cmbDrive
        '
        Me.cmbDrive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDrive.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbDrive.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDrive.FormattingEnabled = True
        Me.cmbDrive.Location = New System.Drawing.Point(51, 30)
        Me.cmbDrive.Name = "cmbDrive"
        Me.cmbDrive.Size = New System.Drawing.Size(43, 22)
        Me.cmbDrive.TabIndex = 239
        '
        'txtBrowse
        '
        Me.txtBrowse.BackColor = System.Drawing.Color.White
        Me.txtBrowse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBrowse.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBrowse.Location = New System.Drawing.Point(100, 30)
        Me.txtBrowse.MaxLength = 250
        Me.txtBrowse.Name = "txtBrowse"
        Me.txtBrowse.ReadOnly = True
        Me.txtBrowse.Size = New System.Drawing.Size(421, 23)
        Me.txtBrowse.TabIndex = 240
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBrowse.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.ForeColor = System.Drawing.Color.White
        Me.cmdBrowse.Location = New System.Drawing.Point(527, 27)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(88, 27)
        Me.cmdBrowse.TabIndex = 241
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'lblInstallationPath
        '
        Me.lblInstallationPath.BackColor = System.Drawing.Color.Transparent
        Me.lblInstallationPath.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallationPath.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblInstallationPath.Location = New System.Drawing.Point(51, 7)
        Me.lblInstallationPath.Name = "lblInstallationPath"
        Me.lblInstallationPath.Size = New System.Drawing.Size(728, 22)
        Me.lblInstallationPath.TabIndex = 242
        Me.lblInstallationPath.Text = "Please choose the path to install. Start evaluate with a quick demo or activate w" & _
    "ith your order number"
        '
        'pnlInsSts
        '
        Me.pnlInsSts.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pnlInsSts.Controls.Add(Me.lblInstallStatus)
        Me.pnlInsSts.Controls.Add(Me.pgNTinsContious)
        Me.pnlInsSts.Controls.Add(Me.lblInstallInfo)
        Me.pnlInsSts.Location = New System.Drawing.Point(34, 307)
        Me.pnlInsSts.Name = "pnlInsSts"
        Me.pnlInsSts.Size = New System.Drawing.Size(858, 199)
        Me.pnlInsSts.TabIndex = 1238
        '
        'lblInstallStatus
        '
        Me.lblInstallStatus.AutoEllipsis = True
        Me.lblInstallStatus.AutoSize = True
        Me.lblInstallStatus.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblInstallStatus.Location = New System.Drawing.Point(20, 125)
        Me.lblInstallStatus.Name = "lblInstallStatus"
        Me.lblInstallStatus.Size = New System.Drawing.Size(0, 14)
        Me.lblInstallStatus.TabIndex = 3
        '
        'pgNTinsContious
        '
        Me.pgNTinsContious.Location = New System.Drawing.Point(23, 144)
        Me.pgNTinsContious.Name = "pgNTinsContious"
        Me.pgNTinsContious.Size = New System.Drawing.Size(820, 26)
        Me.pgNTinsContious.TabIndex = 1
        '
        'lblInstallInfo
        '
        Me.lblInstallInfo.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblInstallInfo.Location = New System.Drawing.Point(75, 33)
        Me.lblInstallInfo.Name = "lblInstallInfo"
        Me.lblInstallInfo.Size = New System.Drawing.Size(662, 87)
        Me.lblInstallInfo.TabIndex = 0
        Me.lblInstallInfo.Text = "Please wait! Product is getting installed. It might take approximately 5 to 15 mi" & _
    "nutes to complete."
        Me.lblInstallInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'downloadPanel
        '
        Me.downloadPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.downloadPanel.Controls.Add(Me.Label1)
        Me.downloadPanel.Controls.Add(Me.lbldownloadsts)
        Me.downloadPanel.Controls.Add(Me.pBarTotalProgress)
        Me.downloadPanel.Location = New System.Drawing.Point(49, 303)
        Me.downloadPanel.Name = "downloadPanel"
        Me.downloadPanel.Size = New System.Drawing.Size(858, 211)
        Me.downloadPanel.TabIndex = 1239
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(71, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(662, 111)
        Me.Label1.TabIndex = 202
        Me.Label1.Text = "Please wait! Product is getting downloaded. It might take approximately 5 to 15 mi" & _
    "nutes to complete."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbldownloadsts
        '
        Me.lbldownloadsts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldownloadsts.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lbldownloadsts.Location = New System.Drawing.Point(17, 172)
        Me.lbldownloadsts.Name = "lbldownloadsts"
        Me.lbldownloadsts.Size = New System.Drawing.Size(801, 23)
        Me.lbldownloadsts.TabIndex = 201
        '
        'pBarTotalProgress
        '
        Me.pBarTotalProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pBarTotalProgress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pBarTotalProgress.Location = New System.Drawing.Point(19, 146)
        Me.pBarTotalProgress.Name = "pBarTotalProgress"
        Me.pBarTotalProgress.Size = New System.Drawing.Size(825, 24)
        Me.pBarTotalProgress.TabIndex = 200
        '
        'sqlbrowsePanel
        '
        Me.sqlbrowsePanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.sqlbrowsePanel.Controls.Add(Me.chckBoxSql)
        Me.sqlbrowsePanel.Controls.Add(Me.Label2)
        Me.sqlbrowsePanel.Controls.Add(Me.cmdSelectSQL)
        Me.sqlbrowsePanel.Location = New System.Drawing.Point(41, 163)
        Me.sqlbrowsePanel.Name = "sqlbrowsePanel"
        Me.sqlbrowsePanel.Size = New System.Drawing.Size(866, 130)
        Me.sqlbrowsePanel.TabIndex = 1247
        '
        'chckBoxSql
        '
        Me.chckBoxSql.AutoSize = True
        Me.chckBoxSql.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chckBoxSql.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chckBoxSql.Location = New System.Drawing.Point(24, 60)
        Me.chckBoxSql.Name = "chckBoxSql"
        Me.chckBoxSql.Size = New System.Drawing.Size(231, 18)
        Me.chckBoxSql.TabIndex = 1244
        Me.chckBoxSql.Text = "I have sql setup in local machine"
        Me.chckBoxSql.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(21, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(817, 33)
        Me.Label2.TabIndex = 235
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'cmdSelectSQL
        '
        Me.cmdSelectSQL.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectSQL.BackgroundImage = My.Resources.Resources.SQL_Normal
        Me.cmdSelectSQL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdSelectSQL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelectSQL.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectSQL.ForeColor = System.Drawing.Color.Transparent
        Me.cmdSelectSQL.Location = New System.Drawing.Point(262, 54)
        Me.cmdSelectSQL.Name = "cmdSelectSQL"
        Me.cmdSelectSQL.Size = New System.Drawing.Size(91, 32)
        Me.cmdSelectSQL.TabIndex = 1243
        Me.cmdSelectSQL.UseVisualStyleBackColor = False
        Me.cmdSelectSQL.Visible = False
        '
        'Pnlsqldownloadsts
        '
        Me.Pnlsqldownloadsts.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Pnlsqldownloadsts.Controls.Add(Me.lblSqlDownloadSts)
        Me.Pnlsqldownloadsts.Controls.Add(Me.PrgsBarSql)
        Me.Pnlsqldownloadsts.Controls.Add(Me.Label4)
        Me.Pnlsqldownloadsts.Location = New System.Drawing.Point(34, 317)
        Me.Pnlsqldownloadsts.Name = "Pnlsqldownloadsts"
        Me.Pnlsqldownloadsts.Size = New System.Drawing.Size(873, 197)
        Me.Pnlsqldownloadsts.TabIndex = 1245
        '
        'lblSqlDownloadSts
        '
        Me.lblSqlDownloadSts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSqlDownloadSts.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblSqlDownloadSts.Location = New System.Drawing.Point(17, 161)
        Me.lblSqlDownloadSts.Name = "lblSqlDownloadSts"
        Me.lblSqlDownloadSts.Size = New System.Drawing.Size(801, 23)
        Me.lblSqlDownloadSts.TabIndex = 206
        '
        'PrgsBarSql
        '
        Me.PrgsBarSql.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrgsBarSql.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PrgsBarSql.Location = New System.Drawing.Point(16, 132)
        Me.PrgsBarSql.Name = "PrgsBarSql"
        Me.PrgsBarSql.Size = New System.Drawing.Size(854, 24)
        Me.PrgsBarSql.TabIndex = 205
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(93, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(662, 68)
        Me.Label4.TabIndex = 204
        Me.Label4.Text = "Please wait! Sql is getting downloaded. It might take some time based on your int" & _
    "ernet speed."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PnSqlInstall
        '
        Me.PnSqlInstall.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PnSqlInstall.Controls.Add(Me.PrgSqlInstall)
        Me.PnSqlInstall.Controls.Add(Me.Label7)
        Me.PnSqlInstall.Location = New System.Drawing.Point(38, 299)
        Me.PnSqlInstall.Name = "PnSqlInstall"
        Me.PnSqlInstall.Size = New System.Drawing.Size(866, 180)
        Me.PnSqlInstall.TabIndex = 1239
        '
        'PrgSqlInstall
        '
        Me.PrgSqlInstall.Location = New System.Drawing.Point(21, 146)
        Me.PrgSqlInstall.Name = "PrgSqlInstall"
        Me.PrgSqlInstall.Size = New System.Drawing.Size(820, 26)
        Me.PrgSqlInstall.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(77, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(662, 69)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Please wait! Sql is getting installed. It might take approximately 5 to 15 minute" & _
    "s to complete."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'brwsePanel
        '
        Me.brwsePanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.brwsePanel.Controls.Add(Me.chkZipFormat)
        Me.brwsePanel.Controls.Add(Me.browseDb)
        Me.brwsePanel.Controls.Add(Me.Label3)
        Me.brwsePanel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.brwsePanel.Location = New System.Drawing.Point(31, 308)
        Me.brwsePanel.Name = "brwsePanel"
        Me.brwsePanel.Size = New System.Drawing.Size(885, 100)
        Me.brwsePanel.TabIndex = 246
        Me.brwsePanel.Visible = False
        '
        'chkZipFormat
        '
        Me.chkZipFormat.AutoSize = True
        Me.chkZipFormat.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkZipFormat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkZipFormat.Location = New System.Drawing.Point(325, 38)
        Me.chkZipFormat.Name = "chkZipFormat"
        Me.chkZipFormat.Size = New System.Drawing.Size(224, 18)
        Me.chkZipFormat.TabIndex = 244
        Me.chkZipFormat.Text = "I have my backup in Zip format."
        Me.chkZipFormat.UseVisualStyleBackColor = True
        '
        'browseDb
        '
        Me.browseDb.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.browseDb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.browseDb.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.browseDb.ForeColor = System.Drawing.Color.White
        Me.browseDb.Location = New System.Drawing.Point(371, 62)
        Me.browseDb.Name = "browseDb"
        Me.browseDb.Size = New System.Drawing.Size(121, 30)
        Me.browseDb.TabIndex = 242
        Me.browseDb.Text = "Browse"
        Me.browseDb.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(200, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(515, 14)
        Me.Label3.TabIndex = 243
        Me.Label3.Text = "Please browse your existing EvveVo product database[Database Backup | ZIP]"
        '
        'bckPanel
        '
        Me.bckPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.bckPanel.Controls.Add(Me.Label8)
        Me.bckPanel.Location = New System.Drawing.Point(32, 292)
        Me.bckPanel.Name = "bckPanel"
        Me.bckPanel.Size = New System.Drawing.Size(881, 230)
        Me.bckPanel.TabIndex = 1248
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(86, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(696, 107)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Please wait! System is fetching your Server Pos setup. It might take some time t" & _
    "o complete (approximately 5 minutes)."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'customerInfoPnl
        '
        Me.customerInfoPnl.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.customerInfoPnl.Controls.Add(Me.lblServerOrClient)
        Me.customerInfoPnl.Controls.Add(Me.lblLastTransaction)
        Me.customerInfoPnl.Controls.Add(Me.Label9)
        Me.customerInfoPnl.Controls.Add(Me.lblcustomerName)
        Me.customerInfoPnl.Controls.Add(Me.lblversion)
        Me.customerInfoPnl.Controls.Add(Me.lblVertical)
        Me.customerInfoPnl.Controls.Add(Me.lblcustId)
        Me.customerInfoPnl.Controls.Add(Me.lblShopName)
        Me.customerInfoPnl.Controls.Add(Me.lblproduct)
        Me.customerInfoPnl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.customerInfoPnl.Location = New System.Drawing.Point(38, 183)
        Me.customerInfoPnl.Name = "customerInfoPnl"
        Me.customerInfoPnl.Size = New System.Drawing.Size(869, 265)
        Me.customerInfoPnl.TabIndex = 1249
        '
        'lblServerOrClient
        '
        Me.lblServerOrClient.AutoSize = True
        Me.lblServerOrClient.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerOrClient.Location = New System.Drawing.Point(53, 173)
        Me.lblServerOrClient.Name = "lblServerOrClient"
        Me.lblServerOrClient.Size = New System.Drawing.Size(121, 14)
        Me.lblServerOrClient.TabIndex = 1243
        Me.lblServerOrClient.Text = "Installation Type :"
        '
        'lblLastTransaction
        '
        Me.lblLastTransaction.AutoSize = True
        Me.lblLastTransaction.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastTransaction.Location = New System.Drawing.Point(53, 204)
        Me.lblLastTransaction.Name = "lblLastTransaction"
        Me.lblLastTransaction.Size = New System.Drawing.Size(160, 14)
        Me.lblLastTransaction.TabIndex = 1242
        Me.lblLastTransaction.Text = "Last sales bill made on :"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(32, 31)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(748, 14)
        Me.Label9.TabIndex = 1241
        Me.Label9.Text = "Sytem has fetched the below information from your server database. Please confirm " & _
    "it and proceed for re-installation."
        '
        'lblcustomerName
        '
        Me.lblcustomerName.AutoSize = True
        Me.lblcustomerName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcustomerName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblcustomerName.Location = New System.Drawing.Point(30, 7)
        Me.lblcustomerName.Name = "lblcustomerName"
        Me.lblcustomerName.Size = New System.Drawing.Size(21, 14)
        Me.lblcustomerName.TabIndex = 1240
        Me.lblcustomerName.Text = "Hi"
        '
        'lblversion
        '
        Me.lblversion.AutoSize = True
        Me.lblversion.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblversion.Location = New System.Drawing.Point(53, 234)
        Me.lblversion.Name = "lblversion"
        Me.lblversion.Size = New System.Drawing.Size(63, 14)
        Me.lblversion.TabIndex = 4
        Me.lblversion.Text = "Version :"
        '
        'lblVertical
        '
        Me.lblVertical.AutoSize = True
        Me.lblVertical.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVertical.Location = New System.Drawing.Point(53, 143)
        Me.lblVertical.Name = "lblVertical"
        Me.lblVertical.Size = New System.Drawing.Size(106, 14)
        Me.lblVertical.TabIndex = 3
        Me.lblVertical.Text = "Business Type :"
        '
        'lblcustId
        '
        Me.lblcustId.AutoSize = True
        Me.lblcustId.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcustId.Location = New System.Drawing.Point(53, 85)
        Me.lblcustId.Name = "lblcustId"
        Me.lblcustId.Size = New System.Drawing.Size(94, 14)
        Me.lblcustId.TabIndex = 2
        Me.lblcustId.Text = "Customer Id :"
        '
        'lblShopName
        '
        Me.lblShopName.AutoSize = True
        Me.lblShopName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShopName.Location = New System.Drawing.Point(53, 114)
        Me.lblShopName.Name = "lblShopName"
        Me.lblShopName.Size = New System.Drawing.Size(88, 14)
        Me.lblShopName.TabIndex = 1
        Me.lblShopName.Text = "Shop Name :"
        '
        'lblproduct
        '
        Me.lblproduct.AutoSize = True
        Me.lblproduct.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblproduct.Location = New System.Drawing.Point(53, 56)
        Me.lblproduct.Name = "lblproduct"
        Me.lblproduct.Size = New System.Drawing.Size(64, 14)
        Me.lblproduct.TabIndex = 0
        Me.lblproduct.Text = "Product :"
        '
        'frmClientInsIp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._2_Business
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(954, 629)
        Me.Controls.Add(Me.customerInfoPnl)
        Me.Controls.Add(Me.brwsePanel)
        Me.Controls.Add(Me.Pnlsqldownloadsts)
        Me.Controls.Add(Me.lblSts)
        Me.Controls.Add(Me.cmdPrev)
        Me.Controls.Add(Me.btnProceed)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.bckPanel)
        Me.Controls.Add(Me.PnSqlInstall)
        Me.Controls.Add(Me.pnlInsSts)
        Me.Controls.Add(Me.downloadPanel)
        Me.Controls.Add(Me.PnlInstallPath)
        Me.Controls.Add(Me.pnlSvrPrdInfo)
        Me.Controls.Add(Me.sqlbrowsePanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmClientInsIp"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmClientInsIp"
        Me.pnlSvrPrdInfo.ResumeLayout(False)
        Me.pnlSvrPrdInfo.PerformLayout()
        Me.PnlInstallPath.ResumeLayout(False)
        Me.PnlInstallPath.PerformLayout()
        Me.pnlInsSts.ResumeLayout(False)
        Me.pnlInsSts.PerformLayout()
        Me.downloadPanel.ResumeLayout(False)
        Me.sqlbrowsePanel.ResumeLayout(False)
        Me.sqlbrowsePanel.PerformLayout()
        Me.Pnlsqldownloadsts.ResumeLayout(False)
        Me.PnSqlInstall.ResumeLayout(False)
        Me.brwsePanel.ResumeLayout(False)
        Me.brwsePanel.PerformLayout()
        Me.bckPanel.ResumeLayout(False)
        Me.customerInfoPnl.ResumeLayout(False)
        Me.customerInfoPnl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
