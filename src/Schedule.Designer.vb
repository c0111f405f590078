<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Schedule
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblQuestion = New System.Windows.Forms.Label()
        Me.txtMobile = New System.Windows.Forms.TextBox()
        Me.btnCallMe = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblQuestion
        '
        Me.lblQuestion.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.lblQuestion.Location = New System.Drawing.Point(12, 12)
        Me.lblQuestion.Name = "lblQuestion"
        Me.lblQuestion.Size = New System.Drawing.Size(396, 40)
        Me.lblQuestion.TabIndex = 0
        Me.lblQuestion.Text = "Would you like our expert to call you? Confirm your mobile number."
        '
        'txtMobile
        '
        Me.txtMobile.Location = New System.Drawing.Point(12, 58)
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.Size = New System.Drawing.Size(396, 22)
        Me.txtMobile.TabIndex = 1
        '
        'btnCallMe
        '
        Me.btnCallMe.Location = New System.Drawing.Point(236, 92)
        Me.btnCallMe.Name = "btnCallMe"
        Me.btnCallMe.Size = New System.Drawing.Size(84, 26)
        Me.btnCallMe.TabIndex = 2
        Me.btnCallMe.Text = "Call me"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(326, 92)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 26)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "No, thanks"
        '
        'Schedule
        '
        Me.ClientSize = New System.Drawing.Size(422, 130)
        Me.Controls.Add(Me.lblQuestion)
        Me.Controls.Add(Me.txtMobile)
        Me.Controls.Add(Me.btnCallMe)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Schedule"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Webinstaller"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblQuestion As System.Windows.Forms.Label
    Friend WithEvents txtMobile As System.Windows.Forms.TextBox
    Friend WithEvents btnCallMe As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
