<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RestoreReason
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RestoreReason))
        Me.customerInfoPnl = New System.Windows.Forms.Panel()
        Me.txtreason = New System.Windows.Forms.TextBox()
        Me.lblreason = New System.Windows.Forms.Label()
        Me.cmdPrev = New System.Windows.Forms.Button()
        Me.btnProceed = New System.Windows.Forms.Button()
        Me.rbtnOSCrash = New System.Windows.Forms.RadioButton()
        Me.rbtnHardWare = New System.Windows.Forms.RadioButton()
        Me.rbtnReinstall = New System.Windows.Forms.RadioButton()
        Me.rbtnDatacorruption = New System.Windows.Forms.RadioButton()
        Me.rbtnRansome = New System.Windows.Forms.RadioButton()
        Me.rbtnOthers = New System.Windows.Forms.RadioButton()
        Me.pnlconnectPLus = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblclouddatalastbackupDate = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblcustomerName = New System.Windows.Forms.Label()
        Me.customerInfoPnl.SuspendLayout()
        Me.pnlconnectPLus.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'customerInfoPnl
        '
        Me.customerInfoPnl.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.customerInfoPnl.Controls.Add(Me.lblcustomerName)
        Me.customerInfoPnl.Controls.Add(Me.pnlconnectPLus)
        Me.customerInfoPnl.Controls.Add(Me.rbtnOthers)
        Me.customerInfoPnl.Controls.Add(Me.rbtnRansome)
        Me.customerInfoPnl.Controls.Add(Me.rbtnDatacorruption)
        Me.customerInfoPnl.Controls.Add(Me.rbtnReinstall)
        Me.customerInfoPnl.Controls.Add(Me.rbtnHardWare)
        Me.customerInfoPnl.Controls.Add(Me.rbtnOSCrash)
        Me.customerInfoPnl.Controls.Add(Me.txtreason)
        Me.customerInfoPnl.Controls.Add(Me.lblreason)
        Me.customerInfoPnl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.customerInfoPnl.Location = New System.Drawing.Point(35, 163)
        Me.customerInfoPnl.Name = "customerInfoPnl"
        Me.customerInfoPnl.Size = New System.Drawing.Size(869, 373)
        Me.customerInfoPnl.TabIndex = 1250
        '
        'txtreason
        '
        Me.txtreason.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.txtreason.Location = New System.Drawing.Point(152, 299)
        Me.txtreason.Multiline = True
        Me.txtreason.Name = "txtreason"
        Me.txtreason.Size = New System.Drawing.Size(417, 54)
        Me.txtreason.TabIndex = 1244
        Me.txtreason.Visible = False
        '
        'lblreason
        '
        Me.lblreason.AutoSize = True
        Me.lblreason.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.lblreason.Location = New System.Drawing.Point(29, 126)
        Me.lblreason.Name = "lblreason"
        Me.lblreason.Size = New System.Drawing.Size(144, 16)
        Me.lblreason.TabIndex = 4
        Me.lblreason.Text = "Reason for Restore :"
        '
        'cmdPrev
        '
        Me.cmdPrev.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.cmdPrev.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrev.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrev.ForeColor = System.Drawing.Color.White
        Me.cmdPrev.Location = New System.Drawing.Point(659, 561)
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(121, 38)
        Me.cmdPrev.TabIndex = 1252
        Me.cmdPrev.Text = "Go back"
        Me.cmdPrev.UseVisualStyleBackColor = False
        '
        'btnProceed
        '
        Me.btnProceed.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.btnProceed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProceed.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProceed.ForeColor = System.Drawing.Color.White
        Me.btnProceed.Location = New System.Drawing.Point(785, 561)
        Me.btnProceed.Name = "btnProceed"
        Me.btnProceed.Size = New System.Drawing.Size(121, 38)
        Me.btnProceed.TabIndex = 1251
        Me.btnProceed.Text = "Next"
        Me.btnProceed.UseVisualStyleBackColor = False
        '
        'rbtnOSCrash
        '
        Me.rbtnOSCrash.AutoSize = True
        Me.rbtnOSCrash.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.rbtnOSCrash.Location = New System.Drawing.Point(152, 145)
        Me.rbtnOSCrash.Name = "rbtnOSCrash"
        Me.rbtnOSCrash.Size = New System.Drawing.Size(86, 20)
        Me.rbtnOSCrash.TabIndex = 1245
        Me.rbtnOSCrash.Text = "OS crash"
        Me.rbtnOSCrash.UseVisualStyleBackColor = True
        '
        'rbtnHardWare
        '
        Me.rbtnHardWare.AutoSize = True
        Me.rbtnHardWare.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.rbtnHardWare.Location = New System.Drawing.Point(152, 197)
        Me.rbtnHardWare.Name = "rbtnHardWare"
        Me.rbtnHardWare.Size = New System.Drawing.Size(133, 20)
        Me.rbtnHardWare.TabIndex = 1246
        Me.rbtnHardWare.Text = "Hardware failure"
        Me.rbtnHardWare.UseVisualStyleBackColor = True
        '
        'rbtnReinstall
        '
        Me.rbtnReinstall.AutoSize = True
        Me.rbtnReinstall.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.rbtnReinstall.Location = New System.Drawing.Point(152, 171)
        Me.rbtnReinstall.Name = "rbtnReinstall"
        Me.rbtnReinstall.Size = New System.Drawing.Size(117, 20)
        Me.rbtnReinstall.TabIndex = 1247
        Me.rbtnReinstall.Text = "Re-installaton"
        Me.rbtnReinstall.UseVisualStyleBackColor = True
        '
        'rbtnDatacorruption
        '
        Me.rbtnDatacorruption.AutoSize = True
        Me.rbtnDatacorruption.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.rbtnDatacorruption.Location = New System.Drawing.Point(152, 249)
        Me.rbtnDatacorruption.Name = "rbtnDatacorruption"
        Me.rbtnDatacorruption.Size = New System.Drawing.Size(129, 20)
        Me.rbtnDatacorruption.TabIndex = 1248
        Me.rbtnDatacorruption.Text = "Data corruption"
        Me.rbtnDatacorruption.UseVisualStyleBackColor = True
        '
        'rbtnRansome
        '
        Me.rbtnRansome.AutoSize = True
        Me.rbtnRansome.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.rbtnRansome.Location = New System.Drawing.Point(152, 223)
        Me.rbtnRansome.Name = "rbtnRansome"
        Me.rbtnRansome.Size = New System.Drawing.Size(204, 20)
        Me.rbtnRansome.TabIndex = 1249
        Me.rbtnRansome.Text = "Ransomware / Virus attack"
        Me.rbtnRansome.UseVisualStyleBackColor = True
        '
        'rbtnOthers
        '
        Me.rbtnOthers.AutoSize = True
        Me.rbtnOthers.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.rbtnOthers.Location = New System.Drawing.Point(152, 274)
        Me.rbtnOthers.Name = "rbtnOthers"
        Me.rbtnOthers.Size = New System.Drawing.Size(75, 20)
        Me.rbtnOthers.TabIndex = 1250
        Me.rbtnOthers.Text = "Others "
        Me.rbtnOthers.UseVisualStyleBackColor = True
        '
        'pnlconnectPLus
        '
        Me.pnlconnectPLus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.pnlconnectPLus.Controls.Add(Me.PictureBox2)
        Me.pnlconnectPLus.Controls.Add(Me.lblInfo)
        Me.pnlconnectPLus.Controls.Add(Me.lblclouddatalastbackupDate)
        Me.pnlconnectPLus.Location = New System.Drawing.Point(32, 59)
        Me.pnlconnectPLus.Name = "pnlconnectPLus"
        Me.pnlconnectPLus.Size = New System.Drawing.Size(809, 54)
        Me.pnlconnectPLus.TabIndex = 1251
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
        Me.lblclouddatalastbackupDate.Text = "Your cloud data is available till date. The system will sync your data along with " & _
            "installation data and can get started in a click!"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label6.Location = New System.Drawing.Point(901, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 22)
        Me.Label6.TabIndex = 1254
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label5.Location = New System.Drawing.Point(866, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 22)
        Me.Label5.TabIndex = 1253
        '
        'lblcustomerName
        '
        Me.lblcustomerName.AutoSize = True
        Me.lblcustomerName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcustomerName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblcustomerName.Location = New System.Drawing.Point(30, 31)
        Me.lblcustomerName.Name = "lblcustomerName"
        Me.lblcustomerName.Size = New System.Drawing.Size(21, 14)
        Me.lblcustomerName.TabIndex = 1252
        Me.lblcustomerName.Text = "Hi"
        '
        'RestoreReason
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._3_Install
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(954, 629)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdPrev)
        Me.Controls.Add(Me.btnProceed)
        Me.Controls.Add(Me.customerInfoPnl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RestoreReason"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RestoreReason"
        Me.customerInfoPnl.ResumeLayout(False)
        Me.customerInfoPnl.PerformLayout()
        Me.pnlconnectPLus.ResumeLayout(False)
        Me.pnlconnectPLus.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents customerInfoPnl As System.Windows.Forms.Panel
    Friend WithEvents lblreason As System.Windows.Forms.Label
    Friend WithEvents txtreason As System.Windows.Forms.TextBox
    Friend WithEvents cmdPrev As System.Windows.Forms.Button
    Friend WithEvents btnProceed As System.Windows.Forms.Button
    Friend WithEvents rbtnOthers As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnRansome As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnDatacorruption As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnReinstall As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnHardWare As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnOSCrash As System.Windows.Forms.RadioButton
    Friend WithEvents pnlconnectPLus As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblclouddatalastbackupDate As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblcustomerName As System.Windows.Forms.Label
End Class
