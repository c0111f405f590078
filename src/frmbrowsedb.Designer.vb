<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmbrowsedb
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmbrowsedb))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.customerInfoPnl = New System.Windows.Forms.Panel()
        Me.btnLastTransHistory = New System.Windows.Forms.LinkLabel()
        Me.lblServerOrClient = New System.Windows.Forms.Label()
        Me.lblLastTransaction = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblcustomerName = New System.Windows.Forms.Label()
        Me.lblversion = New System.Windows.Forms.Label()
        Me.lblVertical = New System.Windows.Forms.Label()
        Me.lblcustId = New System.Windows.Forms.Label()
        Me.lblShopName = New System.Windows.Forms.Label()
        Me.lblproduct = New System.Windows.Forms.Label()
        Me.cmdPrev = New System.Windows.Forms.Button()
        Me.btnProceed = New System.Windows.Forms.Button()
        Me.browseDb = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.sqldownloadPanel = New System.Windows.Forms.Panel()
        Me.lbldownloadsts = New System.Windows.Forms.Label()
        Me.PrgsBarSql = New System.Windows.Forms.ProgressBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlInsSts = New System.Windows.Forms.Panel()
        Me.pgNTinsContious = New System.Windows.Forms.ProgressBar()
        Me.lblInstallInfo = New System.Windows.Forms.Label()
        Me.bckPanel = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnTestConnection = New System.Windows.Forms.Button()
        Me.cmdSelectSQL = New System.Windows.Forms.Button()
        Me.grpSAT = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.lblSAT = New System.Windows.Forms.Label()
        Me.picSAT = New System.Windows.Forms.PictureBox()
        Me.brwsePanel = New System.Windows.Forms.Panel()
        Me.chkZipFormat = New System.Windows.Forms.CheckBox()
        Me.sqlbrowsePanel = New System.Windows.Forms.Panel()
        Me.chkDownload = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PnlLastTrans = New System.Windows.Forms.Panel()
        Me.btnHideTrans = New System.Windows.Forms.LinkLabel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.DgTransaction = New System.Windows.Forms.DataGridView()
        Me.PnlServerClient = New System.Windows.Forms.Panel()
        Me.grpServerClient = New System.Windows.Forms.GroupBox()
        Me.rbtnClient = New System.Windows.Forms.RadioButton()
        Me.rbtnServer = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PnlRcmOutletInfo = New System.Windows.Forms.Panel()
        Me.lblName = New System.Windows.Forms.Label()
        Me.panelOutletInfo = New System.Windows.Forms.Panel()
        Me.txtOutletEmail = New System.Windows.Forms.TextBox()
        Me.txtOutletMob = New System.Windows.Forms.TextBox()
        Me.txtOutletId = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblMobile = New System.Windows.Forms.Label()
        Me.lblId = New System.Windows.Forms.Label()
        Me.txtOutletAddr = New System.Windows.Forms.RichTextBox()
        Me.txtOutletLoc = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.customerInfoPnl.SuspendLayout()
        Me.sqldownloadPanel.SuspendLayout()
        Me.pnlInsSts.SuspendLayout()
        Me.bckPanel.SuspendLayout()
        Me.grpSAT.SuspendLayout()
        CType(Me.picSAT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.brwsePanel.SuspendLayout()
        Me.sqlbrowsePanel.SuspendLayout()
        Me.PnlLastTrans.SuspendLayout()
        CType(Me.DgTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlServerClient.SuspendLayout()
        Me.grpServerClient.SuspendLayout()
        Me.PnlRcmOutletInfo.SuspendLayout()
        Me.panelOutletInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label6.Location = New System.Drawing.Point(901, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 22)
        Me.Label6.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label5.Location = New System.Drawing.Point(874, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 22)
        Me.Label5.TabIndex = 13
        '
        'customerInfoPnl
        '
        Me.customerInfoPnl.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.customerInfoPnl.Controls.Add(Me.btnLastTransHistory)
        Me.customerInfoPnl.Controls.Add(Me.lblServerOrClient)
        Me.customerInfoPnl.Controls.Add(Me.lblLastTransaction)
        Me.customerInfoPnl.Controls.Add(Me.Label7)
        Me.customerInfoPnl.Controls.Add(Me.lblcustomerName)
        Me.customerInfoPnl.Controls.Add(Me.lblversion)
        Me.customerInfoPnl.Controls.Add(Me.lblVertical)
        Me.customerInfoPnl.Controls.Add(Me.lblcustId)
        Me.customerInfoPnl.Controls.Add(Me.lblShopName)
        Me.customerInfoPnl.Controls.Add(Me.lblproduct)
        Me.customerInfoPnl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.customerInfoPnl.Location = New System.Drawing.Point(37, 274)
        Me.customerInfoPnl.Name = "customerInfoPnl"
        Me.customerInfoPnl.Size = New System.Drawing.Size(869, 230)
        Me.customerInfoPnl.TabIndex = 229
        '
        'btnLastTransHistory
        '
        Me.btnLastTransHistory.BackColor = System.Drawing.Color.Transparent
        Me.btnLastTransHistory.Location = New System.Drawing.Point(665, 209)
        Me.btnLastTransHistory.Name = "btnLastTransHistory"
        Me.btnLastTransHistory.Size = New System.Drawing.Size(161, 17)
        Me.btnLastTransHistory.TabIndex = 1245
        Me.btnLastTransHistory.TabStop = True
        Me.btnLastTransHistory.Text = "Show Last Transaction History"
        '
        'lblServerOrClient
        '
        Me.lblServerOrClient.AutoSize = True
        Me.lblServerOrClient.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerOrClient.Location = New System.Drawing.Point(502, 54)
        Me.lblServerOrClient.Name = "lblServerOrClient"
        Me.lblServerOrClient.Size = New System.Drawing.Size(121, 14)
        Me.lblServerOrClient.TabIndex = 1243
        Me.lblServerOrClient.Text = "Installation Type :"
        '
        'lblLastTransaction
        '
        Me.lblLastTransaction.AutoSize = True
        Me.lblLastTransaction.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastTransaction.Location = New System.Drawing.Point(502, 78)
        Me.lblLastTransaction.Name = "lblLastTransaction"
        Me.lblLastTransaction.Size = New System.Drawing.Size(160, 14)
        Me.lblLastTransaction.TabIndex = 1242
        Me.lblLastTransaction.Text = "Last sales bill made on :"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(32, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(753, 14)
        Me.Label7.TabIndex = 1241
        Me.Label7.Text = "Sytem has fetched the below information from your database backup. Please confirm" & _
            " it and proceed for re-installation."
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
        Me.lblversion.Location = New System.Drawing.Point(502, 102)
        Me.lblversion.Name = "lblversion"
        Me.lblversion.Size = New System.Drawing.Size(63, 14)
        Me.lblversion.TabIndex = 4
        Me.lblversion.Text = "Version :"
        '
        'lblVertical
        '
        Me.lblVertical.AutoSize = True
        Me.lblVertical.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVertical.Location = New System.Drawing.Point(53, 124)
        Me.lblVertical.Name = "lblVertical"
        Me.lblVertical.Size = New System.Drawing.Size(106, 14)
        Me.lblVertical.TabIndex = 3
        Me.lblVertical.Text = "Business Type :"
        '
        'lblcustId
        '
        Me.lblcustId.AutoSize = True
        Me.lblcustId.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcustId.Location = New System.Drawing.Point(53, 78)
        Me.lblcustId.Name = "lblcustId"
        Me.lblcustId.Size = New System.Drawing.Size(94, 14)
        Me.lblcustId.TabIndex = 2
        Me.lblcustId.Text = "Customer Id :"
        '
        'lblShopName
        '
        Me.lblShopName.AutoSize = True
        Me.lblShopName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShopName.Location = New System.Drawing.Point(53, 102)
        Me.lblShopName.Name = "lblShopName"
        Me.lblShopName.Size = New System.Drawing.Size(88, 14)
        Me.lblShopName.TabIndex = 1
        Me.lblShopName.Text = "Shop Name :"
        '
        'lblproduct
        '
        Me.lblproduct.AutoSize = True
        Me.lblproduct.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblproduct.Location = New System.Drawing.Point(53, 54)
        Me.lblproduct.Name = "lblproduct"
        Me.lblproduct.Size = New System.Drawing.Size(64, 14)
        Me.lblproduct.TabIndex = 0
        Me.lblproduct.Text = "Product :"
        '
        'cmdPrev
        '
        Me.cmdPrev.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.cmdPrev.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrev.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrev.ForeColor = System.Drawing.Color.White
        Me.cmdPrev.Location = New System.Drawing.Point(646, 553)
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(121, 38)
        Me.cmdPrev.TabIndex = 232
        Me.cmdPrev.Text = "Go back"
        Me.cmdPrev.UseVisualStyleBackColor = False
        '
        'btnProceed
        '
        Me.btnProceed.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.btnProceed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProceed.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProceed.ForeColor = System.Drawing.Color.White
        Me.btnProceed.Location = New System.Drawing.Point(772, 553)
        Me.btnProceed.Name = "btnProceed"
        Me.btnProceed.Size = New System.Drawing.Size(121, 38)
        Me.btnProceed.TabIndex = 231
        Me.btnProceed.Text = "Next"
        Me.btnProceed.UseVisualStyleBackColor = False
        '
        'browseDb
        '
        Me.browseDb.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.browseDb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.browseDb.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.browseDb.ForeColor = System.Drawing.Color.White
        Me.browseDb.Location = New System.Drawing.Point(360, 58)
        Me.browseDb.Name = "browseDb"
        Me.browseDb.Size = New System.Drawing.Size(121, 30)
        Me.browseDb.TabIndex = 233
        Me.browseDb.Text = "Browse"
        Me.browseDb.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(75, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(700, 14)
        Me.Label1.TabIndex = 234
        Me.Label1.Text = "Please browse your existing EvveVo product database[Database Backup | ZIP | MD" & _
            "F & LDF (Database folder)]"
        '
        'sqldownloadPanel
        '
        Me.sqldownloadPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.sqldownloadPanel.Controls.Add(Me.lbldownloadsts)
        Me.sqldownloadPanel.Controls.Add(Me.PrgsBarSql)
        Me.sqldownloadPanel.Controls.Add(Me.Label4)
        Me.sqldownloadPanel.Location = New System.Drawing.Point(34, 271)
        Me.sqldownloadPanel.Name = "sqldownloadPanel"
        Me.sqldownloadPanel.Size = New System.Drawing.Size(855, 197)
        Me.sqldownloadPanel.TabIndex = 1240
        '
        'lbldownloadsts
        '
        Me.lbldownloadsts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldownloadsts.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lbldownloadsts.Location = New System.Drawing.Point(17, 161)
        Me.lbldownloadsts.Name = "lbldownloadsts"
        Me.lbldownloadsts.Size = New System.Drawing.Size(801, 23)
        Me.lbldownloadsts.TabIndex = 206
        '
        'PrgsBarSql
        '
        Me.PrgsBarSql.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrgsBarSql.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PrgsBarSql.Location = New System.Drawing.Point(16, 132)
        Me.PrgsBarSql.Name = "PrgsBarSql"
        Me.PrgsBarSql.Size = New System.Drawing.Size(836, 24)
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
        'pnlInsSts
        '
        Me.pnlInsSts.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pnlInsSts.Controls.Add(Me.pgNTinsContious)
        Me.pnlInsSts.Controls.Add(Me.lblInstallInfo)
        Me.pnlInsSts.Location = New System.Drawing.Point(34, 282)
        Me.pnlInsSts.Name = "pnlInsSts"
        Me.pnlInsSts.Size = New System.Drawing.Size(858, 180)
        Me.pnlInsSts.TabIndex = 1238
        '
        'pgNTinsContious
        '
        Me.pgNTinsContious.Location = New System.Drawing.Point(21, 146)
        Me.pgNTinsContious.Name = "pgNTinsContious"
        Me.pgNTinsContious.Size = New System.Drawing.Size(820, 26)
        Me.pgNTinsContious.TabIndex = 1
        '
        'lblInstallInfo
        '
        Me.lblInstallInfo.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblInstallInfo.Location = New System.Drawing.Point(77, 73)
        Me.lblInstallInfo.Name = "lblInstallInfo"
        Me.lblInstallInfo.Size = New System.Drawing.Size(662, 69)
        Me.lblInstallInfo.TabIndex = 0
        Me.lblInstallInfo.Text = "Please wait! Sql is getting installed. It might take approximately 5 to 15 minute" & _
            "s to complete."
        Me.lblInstallInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bckPanel
        '
        Me.bckPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.bckPanel.Controls.Add(Me.Label3)
        Me.bckPanel.Location = New System.Drawing.Point(34, 279)
        Me.bckPanel.Name = "bckPanel"
        Me.bckPanel.Size = New System.Drawing.Size(872, 230)
        Me.bckPanel.TabIndex = 1241
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(86, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(696, 107)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Please wait! System is fetching your Shop Information. It might take some time to" & _
            " complete (approximately 5 minutes)."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnTestConnection
        '
        Me.btnTestConnection.AutoSize = True
        Me.btnTestConnection.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.btnTestConnection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTestConnection.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTestConnection.ForeColor = System.Drawing.Color.White
        Me.btnTestConnection.Location = New System.Drawing.Point(35, 518)
        Me.btnTestConnection.Name = "btnTestConnection"
        Me.btnTestConnection.Size = New System.Drawing.Size(149, 26)
        Me.btnTestConnection.TabIndex = 1242
        Me.btnTestConnection.Text = "Test Sql Connection"
        Me.btnTestConnection.UseVisualStyleBackColor = False
        Me.btnTestConnection.Visible = False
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
        'grpSAT
        '
        Me.grpSAT.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.grpSAT.Controls.Add(Me.CheckBox1)
        Me.grpSAT.Controls.Add(Me.lblSAT)
        Me.grpSAT.Controls.Add(Me.picSAT)
        Me.grpSAT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grpSAT.Location = New System.Drawing.Point(34, 459)
        Me.grpSAT.Name = "grpSAT"
        Me.grpSAT.Size = New System.Drawing.Size(872, 66)
        Me.grpSAT.TabIndex = 1244
        Me.grpSAT.TabStop = False
        Me.grpSAT.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.Red
        Me.CheckBox1.Location = New System.Drawing.Point(52, 40)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(205, 18)
        Me.CheckBox1.TabIndex = 3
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
        'brwsePanel
        '
        Me.brwsePanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.brwsePanel.Controls.Add(Me.chkZipFormat)
        Me.brwsePanel.Controls.Add(Me.browseDb)
        Me.brwsePanel.Controls.Add(Me.Label1)
        Me.brwsePanel.ForeColor = System.Drawing.Color.Coral
        Me.brwsePanel.Location = New System.Drawing.Point(38, 165)
        Me.brwsePanel.Name = "brwsePanel"
        Me.brwsePanel.Size = New System.Drawing.Size(852, 100)
        Me.brwsePanel.TabIndex = 1245
        '
        'chkZipFormat
        '
        Me.chkZipFormat.AutoSize = True
        Me.chkZipFormat.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkZipFormat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkZipFormat.Location = New System.Drawing.Point(314, 34)
        Me.chkZipFormat.Name = "chkZipFormat"
        Me.chkZipFormat.Size = New System.Drawing.Size(224, 18)
        Me.chkZipFormat.TabIndex = 241
        Me.chkZipFormat.Text = "I have my backup in Zip format."
        Me.chkZipFormat.UseVisualStyleBackColor = True
        '
        'sqlbrowsePanel
        '
        Me.sqlbrowsePanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.sqlbrowsePanel.Controls.Add(Me.chkDownload)
        Me.sqlbrowsePanel.Controls.Add(Me.Label2)
        Me.sqlbrowsePanel.Controls.Add(Me.cmdSelectSQL)
        Me.sqlbrowsePanel.Location = New System.Drawing.Point(31, 170)
        Me.sqlbrowsePanel.Name = "sqlbrowsePanel"
        Me.sqlbrowsePanel.Size = New System.Drawing.Size(866, 130)
        Me.sqlbrowsePanel.TabIndex = 1246
        '
        'chkDownload
        '
        Me.chkDownload.AutoSize = True
        Me.chkDownload.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDownload.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkDownload.Location = New System.Drawing.Point(24, 60)
        Me.chkDownload.Name = "chkDownload"
        Me.chkDownload.Size = New System.Drawing.Size(231, 18)
        Me.chkDownload.TabIndex = 1244
        Me.chkDownload.Text = "I have sql setup in local machine"
        Me.chkDownload.UseVisualStyleBackColor = True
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
        'PnlLastTrans
        '
        Me.PnlLastTrans.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PnlLastTrans.Controls.Add(Me.btnHideTrans)
        Me.PnlLastTrans.Controls.Add(Me.Label27)
        Me.PnlLastTrans.Controls.Add(Me.DgTransaction)
        Me.PnlLastTrans.Location = New System.Drawing.Point(38, 268)
        Me.PnlLastTrans.Name = "PnlLastTrans"
        Me.PnlLastTrans.Size = New System.Drawing.Size(852, 238)
        Me.PnlLastTrans.TabIndex = 1247
        '
        'btnHideTrans
        '
        Me.btnHideTrans.AutoSize = True
        Me.btnHideTrans.Location = New System.Drawing.Point(796, 217)
        Me.btnHideTrans.Name = "btnHideTrans"
        Me.btnHideTrans.Size = New System.Drawing.Size(29, 13)
        Me.btnHideTrans.TabIndex = 1246
        Me.btnHideTrans.TabStop = True
        Me.btnHideTrans.Text = "Hide"
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(19, 13)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(806, 22)
        Me.Label27.TabIndex = 36
        Me.Label27.Text = "Please verify your last transaction history. If this is not your orginal backup, " & _
            "then please browse your backup file again."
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
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgTransaction.DefaultCellStyle = DataGridViewCellStyle3
        Me.DgTransaction.GridColor = System.Drawing.Color.White
        Me.DgTransaction.Location = New System.Drawing.Point(25, 36)
        Me.DgTransaction.Name = "DgTransaction"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgTransaction.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DgTransaction.RowHeadersVisible = False
        Me.DgTransaction.RowTemplate.Height = 30
        Me.DgTransaction.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DgTransaction.Size = New System.Drawing.Size(786, 169)
        Me.DgTransaction.TabIndex = 0
        '
        'PnlServerClient
        '
        Me.PnlServerClient.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PnlServerClient.Controls.Add(Me.grpServerClient)
        Me.PnlServerClient.Location = New System.Drawing.Point(31, 158)
        Me.PnlServerClient.Name = "PnlServerClient"
        Me.PnlServerClient.Size = New System.Drawing.Size(861, 110)
        Me.PnlServerClient.TabIndex = 1248
        '
        'grpServerClient
        '
        Me.grpServerClient.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.grpServerClient.Controls.Add(Me.rbtnClient)
        Me.grpServerClient.Controls.Add(Me.rbtnServer)
        Me.grpServerClient.Controls.Add(Me.Label8)
        Me.grpServerClient.Location = New System.Drawing.Point(262, 11)
        Me.grpServerClient.Name = "grpServerClient"
        Me.grpServerClient.Size = New System.Drawing.Size(332, 79)
        Me.grpServerClient.TabIndex = 0
        Me.grpServerClient.TabStop = False
        '
        'rbtnClient
        '
        Me.rbtnClient.AutoSize = True
        Me.rbtnClient.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnClient.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.rbtnClient.Location = New System.Drawing.Point(176, 46)
        Me.rbtnClient.Name = "rbtnClient"
        Me.rbtnClient.Size = New System.Drawing.Size(61, 18)
        Me.rbtnClient.TabIndex = 2
        Me.rbtnClient.Text = "Client"
        Me.rbtnClient.UseVisualStyleBackColor = True
        '
        'rbtnServer
        '
        Me.rbtnServer.AutoSize = True
        Me.rbtnServer.Checked = True
        Me.rbtnServer.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnServer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.rbtnServer.Location = New System.Drawing.Point(104, 46)
        Me.rbtnServer.Name = "rbtnServer"
        Me.rbtnServer.Size = New System.Drawing.Size(66, 18)
        Me.rbtnServer.TabIndex = 1
        Me.rbtnServer.TabStop = True
        Me.rbtnServer.Text = "Server"
        Me.rbtnServer.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(42, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(255, 14)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Please choose the Re-Installation type."
        '
        'PnlRcmOutletInfo
        '
        Me.PnlRcmOutletInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PnlRcmOutletInfo.Controls.Add(Me.lblName)
        Me.PnlRcmOutletInfo.Controls.Add(Me.panelOutletInfo)
        Me.PnlRcmOutletInfo.Location = New System.Drawing.Point(31, 160)
        Me.PnlRcmOutletInfo.Name = "PnlRcmOutletInfo"
        Me.PnlRcmOutletInfo.Size = New System.Drawing.Size(875, 118)
        Me.PnlRcmOutletInfo.TabIndex = 1250
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblName.Location = New System.Drawing.Point(38, 8)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(463, 22)
        Me.lblName.TabIndex = 207
        '
        'panelOutletInfo
        '
        Me.panelOutletInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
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
        Me.panelOutletInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.panelOutletInfo.Location = New System.Drawing.Point(41, 34)
        Me.panelOutletInfo.Name = "panelOutletInfo"
        Me.panelOutletInfo.Size = New System.Drawing.Size(824, 75)
        Me.panelOutletInfo.TabIndex = 209
        '
        'txtOutletEmail
        '
        Me.txtOutletEmail.BackColor = System.Drawing.Color.White
        Me.txtOutletEmail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOutletEmail.Enabled = False
        Me.txtOutletEmail.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutletEmail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtOutletEmail.Location = New System.Drawing.Point(98, 57)
        Me.txtOutletEmail.Name = "txtOutletEmail"
        Me.txtOutletEmail.Size = New System.Drawing.Size(212, 15)
        Me.txtOutletEmail.TabIndex = 15
        '
        'txtOutletMob
        '
        Me.txtOutletMob.BackColor = System.Drawing.Color.White
        Me.txtOutletMob.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOutletMob.Enabled = False
        Me.txtOutletMob.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutletMob.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtOutletMob.Location = New System.Drawing.Point(459, 17)
        Me.txtOutletMob.Name = "txtOutletMob"
        Me.txtOutletMob.Size = New System.Drawing.Size(212, 15)
        Me.txtOutletMob.TabIndex = 14
        '
        'txtOutletId
        '
        Me.txtOutletId.BackColor = System.Drawing.Color.White
        Me.txtOutletId.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOutletId.Enabled = False
        Me.txtOutletId.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutletId.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtOutletId.Location = New System.Drawing.Point(98, 31)
        Me.txtOutletId.Name = "txtOutletId"
        Me.txtOutletId.Size = New System.Drawing.Size(212, 15)
        Me.txtOutletId.TabIndex = 13
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(17, 57)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(65, 14)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "E-Mail    :"
        '
        'lblMobile
        '
        Me.lblMobile.AutoSize = True
        Me.lblMobile.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMobile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblMobile.Location = New System.Drawing.Point(372, 13)
        Me.lblMobile.Name = "lblMobile"
        Me.lblMobile.Size = New System.Drawing.Size(76, 14)
        Me.lblMobile.TabIndex = 10
        Me.lblMobile.Text = "Mobile      :"
        '
        'lblId
        '
        Me.lblId.AutoSize = True
        Me.lblId.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblId.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblId.Location = New System.Drawing.Point(17, 32)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(78, 14)
        Me.lblId.TabIndex = 9
        Me.lblId.Text = "Outlet id   :"
        '
        'txtOutletAddr
        '
        Me.txtOutletAddr.BackColor = System.Drawing.Color.White
        Me.txtOutletAddr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOutletAddr.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutletAddr.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtOutletAddr.Location = New System.Drawing.Point(459, 38)
        Me.txtOutletAddr.Name = "txtOutletAddr"
        Me.txtOutletAddr.ReadOnly = True
        Me.txtOutletAddr.Size = New System.Drawing.Size(343, 28)
        Me.txtOutletAddr.TabIndex = 8
        Me.txtOutletAddr.TabStop = False
        Me.txtOutletAddr.Text = ""
        '
        'txtOutletLoc
        '
        Me.txtOutletLoc.BackColor = System.Drawing.Color.White
        Me.txtOutletLoc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOutletLoc.Enabled = False
        Me.txtOutletLoc.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutletLoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtOutletLoc.Location = New System.Drawing.Point(98, 8)
        Me.txtOutletLoc.Name = "txtOutletLoc"
        Me.txtOutletLoc.Size = New System.Drawing.Size(212, 15)
        Me.txtOutletLoc.TabIndex = 6
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(372, 44)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(75, 14)
        Me.Label32.TabIndex = 4
        Me.Label32.Text = "Address   :"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(17, 8)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(64, 14)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "Name    :"
        '
        'frmbrowsedb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._2_Business
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(954, 629)
        Me.Controls.Add(Me.PnlRcmOutletInfo)
        Me.Controls.Add(Me.grpSAT)
        Me.Controls.Add(Me.btnTestConnection)
        Me.Controls.Add(Me.cmdPrev)
        Me.Controls.Add(Me.btnProceed)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.brwsePanel)
        Me.Controls.Add(Me.PnlServerClient)
        Me.Controls.Add(Me.sqlbrowsePanel)
        Me.Controls.Add(Me.customerInfoPnl)
        Me.Controls.Add(Me.PnlLastTrans)
        Me.Controls.Add(Me.bckPanel)
        Me.Controls.Add(Me.sqldownloadPanel)
        Me.Controls.Add(Me.pnlInsSts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmbrowsedb"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmbrowsedb"
        Me.customerInfoPnl.ResumeLayout(False)
        Me.customerInfoPnl.PerformLayout()
        Me.sqldownloadPanel.ResumeLayout(False)
        Me.pnlInsSts.ResumeLayout(False)
        Me.bckPanel.ResumeLayout(False)
        Me.grpSAT.ResumeLayout(False)
        Me.grpSAT.PerformLayout()
        CType(Me.picSAT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.brwsePanel.ResumeLayout(False)
        Me.brwsePanel.PerformLayout()
        Me.sqlbrowsePanel.ResumeLayout(False)
        Me.sqlbrowsePanel.PerformLayout()
        Me.PnlLastTrans.ResumeLayout(False)
        Me.PnlLastTrans.PerformLayout()
        CType(Me.DgTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlServerClient.ResumeLayout(False)
        Me.grpServerClient.ResumeLayout(False)
        Me.grpServerClient.PerformLayout()
        Me.PnlRcmOutletInfo.ResumeLayout(False)
        Me.panelOutletInfo.ResumeLayout(False)
        Me.panelOutletInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents customerInfoPnl As System.Windows.Forms.Panel
    Friend WithEvents lblversion As System.Windows.Forms.Label
    Friend WithEvents lblcustId As System.Windows.Forms.Label
    Friend WithEvents lblShopName As System.Windows.Forms.Label
    Friend WithEvents lblproduct As System.Windows.Forms.Label
    Friend WithEvents cmdPrev As System.Windows.Forms.Button
    Friend WithEvents btnProceed As System.Windows.Forms.Button
    Friend WithEvents browseDb As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblcustomerName As System.Windows.Forms.Label
    Friend WithEvents sqldownloadPanel As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PrgsBarSql As System.Windows.Forms.ProgressBar
    Friend WithEvents lbldownloadsts As System.Windows.Forms.Label
    Friend WithEvents pnlInsSts As System.Windows.Forms.Panel
    Friend WithEvents pgNTinsContious As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInstallInfo As System.Windows.Forms.Label
    Friend WithEvents bckPanel As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnTestConnection As System.Windows.Forms.Button
    Friend WithEvents cmdSelectSQL As System.Windows.Forms.Button
    Friend WithEvents grpSAT As System.Windows.Forms.GroupBox
    Friend WithEvents lblSAT As System.Windows.Forms.Label
    Friend WithEvents picSAT As System.Windows.Forms.PictureBox
    Friend WithEvents brwsePanel As System.Windows.Forms.Panel
    Friend WithEvents sqlbrowsePanel As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkDownload As System.Windows.Forms.CheckBox
    Friend WithEvents PnlLastTrans As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents DgTransaction As System.Windows.Forms.DataGridView
    Friend WithEvents btnLastTransHistory As System.Windows.Forms.LinkLabel
    Friend WithEvents btnHideTrans As System.Windows.Forms.LinkLabel
    Friend WithEvents chkZipFormat As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents PnlServerClient As System.Windows.Forms.Panel
    Friend WithEvents grpServerClient As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnClient As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnServer As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblServerOrClient As System.Windows.Forms.Label
    Friend WithEvents lblLastTransaction As System.Windows.Forms.Label
    Friend WithEvents lblVertical As System.Windows.Forms.Label
    Friend WithEvents PnlRcmOutletInfo As System.Windows.Forms.Panel
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents panelOutletInfo As System.Windows.Forms.Panel
    Friend WithEvents txtOutletEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtOutletMob As System.Windows.Forms.TextBox
    Friend WithEvents txtOutletId As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents lblMobile As System.Windows.Forms.Label
    Friend WithEvents lblId As System.Windows.Forms.Label
    Friend WithEvents txtOutletAddr As System.Windows.Forms.RichTextBox
    Friend WithEvents txtOutletLoc As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
End Class
