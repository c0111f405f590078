<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownloader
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDownloader))
        Me.lbl_frmdload_progress = New System.Windows.Forms.Label()
        Me.pb_frmdload = New System.Windows.Forms.ProgressBar()
        Me.lbl_frmdload_hdr = New System.Windows.Forms.Label()
        Me.lbl_frmdownload_title = New System.Windows.Forms.Label()
        Me.banner_frmdownload = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl_frmdload_progress
        '
        Me.lbl_frmdload_progress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_frmdload_progress.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_frmdload_progress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lbl_frmdload_progress.Location = New System.Drawing.Point(90, 429)
        Me.lbl_frmdload_progress.Name = "lbl_frmdload_progress"
        Me.lbl_frmdload_progress.Size = New System.Drawing.Size(707, 22)
        Me.lbl_frmdload_progress.TabIndex = 205
        Me.lbl_frmdload_progress.Text = "Total Completion Percentage."
        Me.lbl_frmdload_progress.Visible = False
        '
        'pb_frmdload
        '
        Me.pb_frmdload.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pb_frmdload.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pb_frmdload.Location = New System.Drawing.Point(93, 393)
        Me.pb_frmdload.Name = "pb_frmdload"
        Me.pb_frmdload.Size = New System.Drawing.Size(786, 28)
        Me.pb_frmdload.TabIndex = 206
        Me.pb_frmdload.Visible = False
        '
        'lbl_frmdload_hdr
        '
        Me.lbl_frmdload_hdr.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_frmdload_hdr.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_frmdload_hdr.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lbl_frmdload_hdr.Location = New System.Drawing.Point(153, 340)
        Me.lbl_frmdload_hdr.Name = "lbl_frmdload_hdr"
        Me.lbl_frmdload_hdr.Size = New System.Drawing.Size(662, 43)
        Me.lbl_frmdload_hdr.TabIndex = 207
        Me.lbl_frmdload_hdr.Text = "Please wait! Something is getting downloaded"
        Me.lbl_frmdload_hdr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_frmdownload_title
        '
        Me.lbl_frmdownload_title.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_frmdownload_title.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_frmdownload_title.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lbl_frmdownload_title.Location = New System.Drawing.Point(153, 164)
        Me.lbl_frmdownload_title.Name = "lbl_frmdownload_title"
        Me.lbl_frmdownload_title.Size = New System.Drawing.Size(662, 77)
        Me.lbl_frmdownload_title.TabIndex = 208
        Me.lbl_frmdownload_title.Text = "Title"
        Me.lbl_frmdownload_title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'banner_frmdownload
        '
        Me.banner_frmdownload.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.banner_frmdownload.Cursor = System.Windows.Forms.Cursors.Default
        Me.banner_frmdownload.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.banner_frmdownload.ForeColor = System.Drawing.SystemColors.ControlText
        Me.banner_frmdownload.Location = New System.Drawing.Point(216, 1)
        Me.banner_frmdownload.Name = "banner_frmdownload"
        Me.banner_frmdownload.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.banner_frmdownload.Size = New System.Drawing.Size(564, 32)
        Me.banner_frmdownload.TabIndex = 209
        Me.banner_frmdownload.Text = "Please wait while Installation is in progress. It may take few minutes to complet" & _
            "e [approximately 10 to 15 mins]. This variation is based on the system performan" & _
            "ce."
        Me.banner_frmdownload.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.banner_frmdownload.Visible = False
        '
        'frmDownloader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.Setup.My.Resources.Resources._1_Welcome
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(954, 629)
        Me.Controls.Add(Me.banner_frmdownload)
        Me.Controls.Add(Me.lbl_frmdownload_title)
        Me.Controls.Add(Me.lbl_frmdload_hdr)
        Me.Controls.Add(Me.pb_frmdload)
        Me.Controls.Add(Me.lbl_frmdload_progress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDownloader"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmDownloader"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_frmdload_progress As System.Windows.Forms.Label
    Friend WithEvents pb_frmdload As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_frmdload_hdr As System.Windows.Forms.Label
    Friend WithEvents lbl_frmdownload_title As System.Windows.Forms.Label
    Public WithEvents banner_frmdownload As System.Windows.Forms.Label
End Class
