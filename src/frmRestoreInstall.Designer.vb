<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRestoreInstall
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRestoreInstall))
        Me.cmdPrev = New System.Windows.Forms.Button()
        Me.btnProceed = New System.Windows.Forms.Button()
        Me.lblfreediskspace = New System.Windows.Forms.Label()
        Me.cmbDrive = New System.Windows.Forms.ComboBox()
        Me.txtBrowse = New System.Windows.Forms.TextBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.lblInstallationPath = New System.Windows.Forms.Label()
        Me.cmdSelectPOS = New System.Windows.Forms.Button()
        Me.chkDownload = New System.Windows.Forms.CheckBox()
        Me.lblSts = New System.Windows.Forms.Label()
        Me.pnlInsSts = New System.Windows.Forms.Panel()
        Me.pgNTinsContious = New System.Windows.Forms.ProgressBar()
        Me.lblInstallInfo = New System.Windows.Forms.Label()
        Me.pBarTotalProgress = New System.Windows.Forms.ProgressBar()
        Me.downloadPanel = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbldownloadsts = New System.Windows.Forms.Label()
        Me.bckPanel = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbInstalledby = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtInstalledBy = New System.Windows.Forms.TextBox()
        Me.PnlNetTrade = New System.Windows.Forms.Panel()
        Me.PrgBarNetTrade = New System.Windows.Forms.ProgressBar()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlInsSts.SuspendLayout()
        Me.downloadPanel.SuspendLayout()
        Me.bckPanel.SuspendLayout()
        Me.PnlNetTrade.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrev
        '
        Me.cmdPrev.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.cmdPrev.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrev.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrev.ForeColor = System.Drawing.Color.White
        Me.cmdPrev.Location = New System.Drawing.Point(646, 573)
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
        Me.btnProceed.Location = New System.Drawing.Point(772, 573)
        Me.btnProceed.Name = "btnProceed"
        Me.btnProceed.Size = New System.Drawing.Size(121, 38)
        Me.btnProceed.TabIndex = 233
        Me.btnProceed.Text = "ReInstall"
        Me.btnProceed.UseVisualStyleBackColor = False
        '
        'lblfreediskspace
        '
        Me.lblfreediskspace.BackColor = System.Drawing.Color.Transparent
        Me.lblfreediskspace.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfreediskspace.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblfreediskspace.Location = New System.Drawing.Point(80, 234)
        Me.lblfreediskspace.Name = "lblfreediskspace"
        Me.lblfreediskspace.Size = New System.Drawing.Size(660, 13)
        Me.lblfreediskspace.TabIndex = 239
        '
        'cmbDrive
        '
        Me.cmbDrive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDrive.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbDrive.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDrive.FormattingEnabled = True
        Me.cmbDrive.Location = New System.Drawing.Point(80, 204)
        Me.cmbDrive.Name = "cmbDrive"
        Me.cmbDrive.Size = New System.Drawing.Size(43, 22)
        Me.cmbDrive.TabIndex = 235
        '
        'txtBrowse
        '
        Me.txtBrowse.BackColor = System.Drawing.Color.White
        Me.txtBrowse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBrowse.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBrowse.Location = New System.Drawing.Point(126, 204)
        Me.txtBrowse.MaxLength = 250
        Me.txtBrowse.Name = "txtBrowse"
        Me.txtBrowse.ReadOnly = True
        Me.txtBrowse.Size = New System.Drawing.Size(421, 23)
        Me.txtBrowse.TabIndex = 236
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBrowse.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.ForeColor = System.Drawing.Color.White
        Me.cmdBrowse.Location = New System.Drawing.Point(556, 201)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(88, 27)
        Me.cmdBrowse.TabIndex = 237
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'lblInstallationPath
        '
        Me.lblInstallationPath.BackColor = System.Drawing.Color.Transparent
        Me.lblInstallationPath.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallationPath.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblInstallationPath.Location = New System.Drawing.Point(80, 176)
        Me.lblInstallationPath.Name = "lblInstallationPath"
        Me.lblInstallationPath.Size = New System.Drawing.Size(728, 22)
        Me.lblInstallationPath.TabIndex = 238
        Me.lblInstallationPath.Text = "Please choose the path to install the product."
        '
        'cmdSelectPOS
        '
        Me.cmdSelectPOS.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectPOS.BackgroundImage = My.Resources.POS_Normal
        Me.cmdSelectPOS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdSelectPOS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelectPOS.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectPOS.ForeColor = System.Drawing.Color.White
        Me.cmdSelectPOS.Location = New System.Drawing.Point(300, 298)
        Me.cmdSelectPOS.Name = "cmdSelectPOS"
        Me.cmdSelectPOS.Size = New System.Drawing.Size(94, 31)
        Me.cmdSelectPOS.TabIndex = 241
        Me.cmdSelectPOS.UseVisualStyleBackColor = False
        '
        'chkDownload
        '
        Me.chkDownload.AutoSize = True
        Me.chkDownload.BackColor = System.Drawing.Color.Transparent
        Me.chkDownload.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDownload.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkDownload.Location = New System.Drawing.Point(80, 304)
        Me.chkDownload.Name = "chkDownload"
        Me.chkDownload.Size = New System.Drawing.Size(209, 18)
        Me.chkDownload.TabIndex = 240
        Me.chkDownload.Text = "I have setup in local machine"
        Me.chkDownload.UseVisualStyleBackColor = False
        '
        'lblSts
        '
        Me.lblSts.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.lblSts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSts.Location = New System.Drawing.Point(252, 1)
        Me.lblSts.Name = "lblSts"
        Me.lblSts.Size = New System.Drawing.Size(482, 21)
        Me.lblSts.TabIndex = 242
        Me.lblSts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlInsSts
        '
        Me.pnlInsSts.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pnlInsSts.Controls.Add(Me.pgNTinsContious)
        Me.pnlInsSts.Controls.Add(Me.lblInstallInfo)
        Me.pnlInsSts.Location = New System.Drawing.Point(59, 338)
        Me.pnlInsSts.Name = "pnlInsSts"
        Me.pnlInsSts.Size = New System.Drawing.Size(831, 223)
        Me.pnlInsSts.TabIndex = 1237
        '
        'pgNTinsContious
        '
        Me.pgNTinsContious.Location = New System.Drawing.Point(6, 146)
        Me.pgNTinsContious.Name = "pgNTinsContious"
        Me.pgNTinsContious.Size = New System.Drawing.Size(820, 26)
        Me.pgNTinsContious.TabIndex = 1
        '
        'lblInstallInfo
        '
        Me.lblInstallInfo.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblInstallInfo.Location = New System.Drawing.Point(75, 30)
        Me.lblInstallInfo.Name = "lblInstallInfo"
        Me.lblInstallInfo.Size = New System.Drawing.Size(662, 111)
        Me.lblInstallInfo.TabIndex = 0
        Me.lblInstallInfo.Text = "Please wait! Product is getting installed. It might take approximately 5 to 15 mi" & _
    "nutes to complete."
        Me.lblInstallInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pBarTotalProgress
        '
        Me.pBarTotalProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pBarTotalProgress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pBarTotalProgress.Location = New System.Drawing.Point(19, 146)
        Me.pBarTotalProgress.Name = "pBarTotalProgress"
        Me.pBarTotalProgress.Size = New System.Drawing.Size(801, 24)
        Me.pBarTotalProgress.TabIndex = 200
        Me.pBarTotalProgress.Visible = False
        '
        'downloadPanel
        '
        Me.downloadPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.downloadPanel.Controls.Add(Me.Label1)
        Me.downloadPanel.Controls.Add(Me.lbldownloadsts)
        Me.downloadPanel.Controls.Add(Me.pBarTotalProgress)
        Me.downloadPanel.Location = New System.Drawing.Point(59, 344)
        Me.downloadPanel.Name = "downloadPanel"
        Me.downloadPanel.Size = New System.Drawing.Size(834, 211)
        Me.downloadPanel.TabIndex = 1238
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(71, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(662, 111)
        Me.Label1.TabIndex = 202
        Me.Label1.Text = "Please wait! Product is getting downloaded. It might take approximately 5 to 15 m" & _
    "inutes to complete."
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
        'bckPanel
        '
        Me.bckPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.bckPanel.Controls.Add(Me.Label3)
        Me.bckPanel.Location = New System.Drawing.Point(59, 342)
        Me.bckPanel.Name = "bckPanel"
        Me.bckPanel.Size = New System.Drawing.Size(841, 216)
        Me.bckPanel.TabIndex = 1242
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(75, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(662, 111)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Please wait!. System is restoring your backup. It might take approximately 5 to 15" & _
    " minutes to complete."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label6.Location = New System.Drawing.Point(474, 316)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 22)
        Me.Label6.TabIndex = 1244
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label5.Location = New System.Drawing.Point(439, 316)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 22)
        Me.Label5.TabIndex = 1243
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label2.Location = New System.Drawing.Point(868, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 22)
        Me.Label2.TabIndex = 1243
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label4.Location = New System.Drawing.Point(903, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 22)
        Me.Label4.TabIndex = 1244
        '
        'cmbInstalledby
        '
        Me.cmbInstalledby.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInstalledby.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbInstalledby.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInstalledby.FormattingEnabled = True
        Me.cmbInstalledby.Location = New System.Drawing.Point(167, 255)
        Me.cmbInstalledby.Name = "cmbInstalledby"
        Me.cmbInstalledby.Size = New System.Drawing.Size(148, 22)
        Me.cmbInstalledby.TabIndex = 1247
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(80, 259)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(81, 14)
        Me.Label24.TabIndex = 1246
        Me.Label24.Text = "Installed by"
        '
        'txtInstalledBy
        '
        Me.txtInstalledBy.BackColor = System.Drawing.Color.White
        Me.txtInstalledBy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInstalledBy.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInstalledBy.Location = New System.Drawing.Point(321, 255)
        Me.txtInstalledBy.MaxLength = 15
        Me.txtInstalledBy.Name = "txtInstalledBy"
        Me.txtInstalledBy.Size = New System.Drawing.Size(188, 22)
        Me.txtInstalledBy.TabIndex = 1245
        '
        'PnlNetTrade
        '
        Me.PnlNetTrade.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PnlNetTrade.Controls.Add(Me.PrgBarNetTrade)
        Me.PnlNetTrade.Controls.Add(Me.Label7)
        Me.PnlNetTrade.Location = New System.Drawing.Point(52, 345)
        Me.PnlNetTrade.Name = "PnlNetTrade"
        Me.PnlNetTrade.Size = New System.Drawing.Size(849, 214)
        Me.PnlNetTrade.TabIndex = 1249
        '
        'PrgBarNetTrade
        '
        Me.PrgBarNetTrade.Location = New System.Drawing.Point(14, 146)
        Me.PrgBarNetTrade.Name = "PrgBarNetTrade"
        Me.PrgBarNetTrade.Size = New System.Drawing.Size(820, 26)
        Me.PrgBarNetTrade.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(83, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(662, 111)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Please wait! NetTrade is getting installed. It might take approximately 5 to 15 m" & _
    "inutes to complete."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmRestoreInstall
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources._3_Install
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(952, 655)
        Me.Controls.Add(Me.PnlNetTrade)
        Me.Controls.Add(Me.cmbInstalledby)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txtInstalledBy)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblSts)
        Me.Controls.Add(Me.cmdSelectPOS)
        Me.Controls.Add(Me.chkDownload)
        Me.Controls.Add(Me.lblfreediskspace)
        Me.Controls.Add(Me.cmbDrive)
        Me.Controls.Add(Me.txtBrowse)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.lblInstallationPath)
        Me.Controls.Add(Me.cmdPrev)
        Me.Controls.Add(Me.btnProceed)
        Me.Controls.Add(Me.downloadPanel)
        Me.Controls.Add(Me.bckPanel)
        Me.Controls.Add(Me.pnlInsSts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRestoreInstall"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmRestoreInstall"
        Me.pnlInsSts.ResumeLayout(False)
        Me.downloadPanel.ResumeLayout(False)
        Me.bckPanel.ResumeLayout(False)
        Me.PnlNetTrade.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdPrev As System.Windows.Forms.Button
    Friend WithEvents btnProceed As System.Windows.Forms.Button
    Friend WithEvents lblfreediskspace As System.Windows.Forms.Label
    Friend WithEvents cmbDrive As System.Windows.Forms.ComboBox
    Friend WithEvents txtBrowse As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents lblInstallationPath As System.Windows.Forms.Label
    Friend WithEvents cmdSelectPOS As System.Windows.Forms.Button
    Friend WithEvents chkDownload As System.Windows.Forms.CheckBox
    Friend WithEvents lblSts As System.Windows.Forms.Label
    Friend WithEvents pnlInsSts As System.Windows.Forms.Panel
    Friend WithEvents pgNTinsContious As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInstallInfo As System.Windows.Forms.Label
    Friend WithEvents pBarTotalProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents downloadPanel As System.Windows.Forms.Panel
    Friend WithEvents lbldownloadsts As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bckPanel As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbInstalledby As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtInstalledBy As System.Windows.Forms.TextBox
    Friend WithEvents PnlNetTrade As System.Windows.Forms.Panel
    Friend WithEvents PrgBarNetTrade As System.Windows.Forms.ProgressBar
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
