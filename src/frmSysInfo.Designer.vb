<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSysInfo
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSysInfo))
        Me.lbl_sys_analysis = New System.Windows.Forms.Label()
        Me.pnl_sys_info = New System.Windows.Forms.Panel()
        Me.lbl_satinfo = New System.Windows.Forms.Label()
        Me.dg_sysinfo = New System.Windows.Forms.DataGridView()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_proceed = New System.Windows.Forms.Button()
        Me.pnl_sys_info.SuspendLayout()
        CType(Me.dg_sysinfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_sys_analysis
        '
        Me.lbl_sys_analysis.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_sys_analysis.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_sys_analysis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lbl_sys_analysis.Location = New System.Drawing.Point(146, 293)
        Me.lbl_sys_analysis.Name = "lbl_sys_analysis"
        Me.lbl_sys_analysis.Size = New System.Drawing.Size(662, 43)
        Me.lbl_sys_analysis.TabIndex = 208
        Me.lbl_sys_analysis.Text = "Please wait! We are analysing your system performance"
        Me.lbl_sys_analysis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnl_sys_info
        '
        Me.pnl_sys_info.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_sys_info.Controls.Add(Me.lbl_satinfo)
        Me.pnl_sys_info.Controls.Add(Me.dg_sysinfo)
        Me.pnl_sys_info.Location = New System.Drawing.Point(42, 160)
        Me.pnl_sys_info.Name = "pnl_sys_info"
        Me.pnl_sys_info.Size = New System.Drawing.Size(859, 378)
        Me.pnl_sys_info.TabIndex = 209
        '
        'lbl_satinfo
        '
        Me.lbl_satinfo.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_satinfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lbl_satinfo.Location = New System.Drawing.Point(15, 0)
        Me.lbl_satinfo.Name = "lbl_satinfo"
        Me.lbl_satinfo.Size = New System.Drawing.Size(830, 37)
        Me.lbl_satinfo.TabIndex = 36
        Me.lbl_satinfo.Text = "SAT Result"
        '
        'dg_sysinfo
        '
        Me.dg_sysinfo.AllowUserToAddRows = False
        Me.dg_sysinfo.AllowUserToDeleteRows = False
        Me.dg_sysinfo.AllowUserToResizeColumns = False
        Me.dg_sysinfo.AllowUserToResizeRows = False
        Me.dg_sysinfo.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg_sysinfo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dg_sysinfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg_sysinfo.DefaultCellStyle = DataGridViewCellStyle2
        Me.dg_sysinfo.GridColor = System.Drawing.Color.White
        Me.dg_sysinfo.Location = New System.Drawing.Point(15, 40)
        Me.dg_sysinfo.MultiSelect = False
        Me.dg_sysinfo.Name = "dg_sysinfo"
        Me.dg_sysinfo.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg_sysinfo.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dg_sysinfo.RowHeadersVisible = False
        Me.dg_sysinfo.RowTemplate.Height = 30
        Me.dg_sysinfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dg_sysinfo.Size = New System.Drawing.Size(830, 290)
        Me.dg_sysinfo.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label6.Location = New System.Drawing.Point(908, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 22)
        Me.Label6.TabIndex = 210
        '
        'btn_proceed
        '
        Me.btn_proceed.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.btn_proceed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_proceed.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_proceed.ForeColor = System.Drawing.Color.White
        Me.btn_proceed.Location = New System.Drawing.Point(790, 560)
        Me.btn_proceed.Name = "btn_proceed"
        Me.btn_proceed.Size = New System.Drawing.Size(121, 38)
        Me.btn_proceed.TabIndex = 211
        Me.btn_proceed.Text = "Proceed"
        Me.btn_proceed.UseVisualStyleBackColor = False
        '
        'frmSysInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.Setup.My.Resources.Resources._3_Install
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(954, 629)
        Me.Controls.Add(Me.btn_proceed)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.pnl_sys_info)
        Me.Controls.Add(Me.lbl_sys_analysis)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSysInfo"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSysInfo"
        Me.pnl_sys_info.ResumeLayout(False)
        CType(Me.dg_sysinfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_sys_analysis As System.Windows.Forms.Label
    Friend WithEvents pnl_sys_info As System.Windows.Forms.Panel
    Friend WithEvents dg_sysinfo As System.Windows.Forms.DataGridView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_satinfo As System.Windows.Forms.Label
    Friend WithEvents btn_proceed As System.Windows.Forms.Button
End Class
