<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmadditionalinfo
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
        Me.framemoreinfo = New System.Windows.Forms.Panel
        Me.TxtAddress3 = New System.Windows.Forms.TextBox
        Me.txtnarra1 = New System.Windows.Forms.TextBox
        Me.txtWeb = New System.Windows.Forms.TextBox
        Me.txtfaxno = New System.Windows.Forms.TextBox
        Me.txtCorprateName = New System.Windows.Forms.TextBox
        Me.txtlicenseno2 = New System.Windows.Forms.TextBox
        Me.txtlicenseno1 = New System.Windows.Forms.TextBox
        Me.txttngstno = New System.Windows.Forms.TextBox
        Me.cmbRegLang = New System.Windows.Forms.ComboBox
        Me.txtbillmessage1 = New System.Windows.Forms.TextBox
        Me.TxtPhone = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.lblfax = New System.Windows.Forms.Label
        Me._Label4_3 = New System.Windows.Forms.Label
        Me.lblgstno = New System.Windows.Forms.Label
        Me.lbllicno1 = New System.Windows.Forms.Label
        Me.lbllicno2 = New System.Windows.Forms.Label
        Me.lblRegionalLang = New System.Windows.Forms.Label
        Me.lblcorpname = New System.Windows.Forms.Label
        Me.lblbmsg1 = New System.Windows.Forms.Label
        Me.lbltel = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.pnlbg = New System.Windows.Forms.Panel
        Me.lblSts = New System.Windows.Forms.Label
        Me.txtcstno = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.framemoreinfo.SuspendLayout()
        Me.pnlbg.SuspendLayout()
        Me.SuspendLayout()
        '
        'framemoreinfo
        '
        Me.framemoreinfo.BackColor = System.Drawing.Color.White
        Me.framemoreinfo.Controls.Add(Me.txtcstno)
        Me.framemoreinfo.Controls.Add(Me.Label1)
        Me.framemoreinfo.Controls.Add(Me.TxtAddress3)
        Me.framemoreinfo.Controls.Add(Me.txtnarra1)
        Me.framemoreinfo.Controls.Add(Me.txtWeb)
        Me.framemoreinfo.Controls.Add(Me.txtfaxno)
        Me.framemoreinfo.Controls.Add(Me.txtCorprateName)
        Me.framemoreinfo.Controls.Add(Me.txtlicenseno2)
        Me.framemoreinfo.Controls.Add(Me.txtlicenseno1)
        Me.framemoreinfo.Controls.Add(Me.txttngstno)
        Me.framemoreinfo.Controls.Add(Me.cmbRegLang)
        Me.framemoreinfo.Controls.Add(Me.txtbillmessage1)
        Me.framemoreinfo.Controls.Add(Me.TxtPhone)
        Me.framemoreinfo.Controls.Add(Me.Label43)
        Me.framemoreinfo.Controls.Add(Me.Label29)
        Me.framemoreinfo.Controls.Add(Me.lblfax)
        Me.framemoreinfo.Controls.Add(Me._Label4_3)
        Me.framemoreinfo.Controls.Add(Me.lblgstno)
        Me.framemoreinfo.Controls.Add(Me.lbllicno1)
        Me.framemoreinfo.Controls.Add(Me.lbllicno2)
        Me.framemoreinfo.Controls.Add(Me.lblRegionalLang)
        Me.framemoreinfo.Controls.Add(Me.lblcorpname)
        Me.framemoreinfo.Controls.Add(Me.lblbmsg1)
        Me.framemoreinfo.Controls.Add(Me.lbltel)
        Me.framemoreinfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.framemoreinfo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.framemoreinfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.framemoreinfo.Location = New System.Drawing.Point(12, 34)
        Me.framemoreinfo.Name = "framemoreinfo"
        Me.framemoreinfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framemoreinfo.Size = New System.Drawing.Size(694, 258)
        Me.framemoreinfo.TabIndex = 157
        '
        'TxtAddress3
        '
        Me.TxtAddress3.AcceptsReturn = True
        Me.TxtAddress3.BackColor = System.Drawing.SystemColors.Window
        Me.TxtAddress3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAddress3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress3.Location = New System.Drawing.Point(143, 28)
        Me.TxtAddress3.MaxLength = 30
        Me.TxtAddress3.Name = "TxtAddress3"
        Me.TxtAddress3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress3.Size = New System.Drawing.Size(189, 23)
        Me.TxtAddress3.TabIndex = 13
        '
        'txtnarra1
        '
        Me.txtnarra1.AcceptsReturn = True
        Me.txtnarra1.BackColor = System.Drawing.SystemColors.Window
        Me.txtnarra1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnarra1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtnarra1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnarra1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtnarra1.Location = New System.Drawing.Point(469, 28)
        Me.txtnarra1.MaxLength = 50
        Me.txtnarra1.Name = "txtnarra1"
        Me.txtnarra1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtnarra1.Size = New System.Drawing.Size(189, 23)
        Me.txtnarra1.TabIndex = 21
        '
        'txtWeb
        '
        Me.txtWeb.AcceptsReturn = True
        Me.txtWeb.BackColor = System.Drawing.SystemColors.Window
        Me.txtWeb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWeb.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWeb.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWeb.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWeb.Location = New System.Drawing.Point(143, 202)
        Me.txtWeb.MaxLength = 100
        Me.txtWeb.Name = "txtWeb"
        Me.txtWeb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWeb.Size = New System.Drawing.Size(189, 23)
        Me.txtWeb.TabIndex = 19
        '
        'txtfaxno
        '
        Me.txtfaxno.AcceptsReturn = True
        Me.txtfaxno.BackColor = System.Drawing.SystemColors.Window
        Me.txtfaxno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtfaxno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtfaxno.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtfaxno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtfaxno.Location = New System.Drawing.Point(143, 160)
        Me.txtfaxno.MaxLength = 15
        Me.txtfaxno.Name = "txtfaxno"
        Me.txtfaxno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtfaxno.Size = New System.Drawing.Size(189, 23)
        Me.txtfaxno.TabIndex = 18
        '
        'txtCorprateName
        '
        Me.txtCorprateName.AcceptsReturn = True
        Me.txtCorprateName.BackColor = System.Drawing.SystemColors.Window
        Me.txtCorprateName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCorprateName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCorprateName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCorprateName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCorprateName.Location = New System.Drawing.Point(143, 74)
        Me.txtCorprateName.MaxLength = 40
        Me.txtCorprateName.Name = "txtCorprateName"
        Me.txtCorprateName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCorprateName.Size = New System.Drawing.Size(189, 23)
        Me.txtCorprateName.TabIndex = 14
        '
        'txtlicenseno2
        '
        Me.txtlicenseno2.AcceptsReturn = True
        Me.txtlicenseno2.BackColor = System.Drawing.SystemColors.Window
        Me.txtlicenseno2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtlicenseno2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlicenseno2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtlicenseno2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlicenseno2.Location = New System.Drawing.Point(830, 70)
        Me.txtlicenseno2.MaxLength = 40
        Me.txtlicenseno2.Name = "txtlicenseno2"
        Me.txtlicenseno2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlicenseno2.Size = New System.Drawing.Size(186, 23)
        Me.txtlicenseno2.TabIndex = 25
        Me.txtlicenseno2.Visible = False
        '
        'txtlicenseno1
        '
        Me.txtlicenseno1.AcceptsReturn = True
        Me.txtlicenseno1.BackColor = System.Drawing.SystemColors.Window
        Me.txtlicenseno1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtlicenseno1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlicenseno1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtlicenseno1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlicenseno1.Location = New System.Drawing.Point(830, 24)
        Me.txtlicenseno1.MaxLength = 40
        Me.txtlicenseno1.Name = "txtlicenseno1"
        Me.txtlicenseno1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlicenseno1.Size = New System.Drawing.Size(186, 23)
        Me.txtlicenseno1.TabIndex = 23
        Me.txtlicenseno1.Visible = False
        '
        'txttngstno
        '
        Me.txttngstno.AcceptsReturn = True
        Me.txttngstno.BackColor = System.Drawing.SystemColors.Window
        Me.txttngstno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txttngstno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txttngstno.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txttngstno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txttngstno.Location = New System.Drawing.Point(472, 74)
        Me.txttngstno.MaxLength = 30
        Me.txttngstno.Name = "txttngstno"
        Me.txttngstno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txttngstno.Size = New System.Drawing.Size(186, 23)
        Me.txttngstno.TabIndex = 27
        '
        'cmbRegLang
        '
        Me.cmbRegLang.BackColor = System.Drawing.SystemColors.Window
        Me.cmbRegLang.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbRegLang.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRegLang.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRegLang.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbRegLang.Location = New System.Drawing.Point(472, 205)
        Me.cmbRegLang.Name = "cmbRegLang"
        Me.cmbRegLang.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbRegLang.Size = New System.Drawing.Size(186, 24)
        Me.cmbRegLang.TabIndex = 33
        '
        'txtbillmessage1
        '
        Me.txtbillmessage1.AcceptsReturn = True
        Me.txtbillmessage1.BackColor = System.Drawing.SystemColors.Window
        Me.txtbillmessage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbillmessage1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtbillmessage1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbillmessage1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtbillmessage1.Location = New System.Drawing.Point(472, 116)
        Me.txtbillmessage1.MaxLength = 50
        Me.txtbillmessage1.Name = "txtbillmessage1"
        Me.txtbillmessage1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtbillmessage1.Size = New System.Drawing.Size(186, 23)
        Me.txtbillmessage1.TabIndex = 29
        '
        'TxtPhone
        '
        Me.TxtPhone.AcceptsReturn = True
        Me.TxtPhone.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPhone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPhone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPhone.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPhone.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtPhone.Location = New System.Drawing.Point(143, 121)
        Me.TxtPhone.MaxLength = 50
        Me.TxtPhone.Name = "TxtPhone"
        Me.TxtPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPhone.Size = New System.Drawing.Size(189, 23)
        Me.TxtPhone.TabIndex = 16
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(17, 31)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(45, 16)
        Me.Label43.TabIndex = 194
        Me.Label43.Text = "State"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label29.Location = New System.Drawing.Point(356, 31)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(68, 16)
        Me.Label29.TabIndex = 170
        Me.Label29.Text = "Narration"
        '
        'lblfax
        '
        Me.lblfax.AutoSize = True
        Me.lblfax.BackColor = System.Drawing.Color.Transparent
        Me.lblfax.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblfax.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblfax.Location = New System.Drawing.Point(17, 163)
        Me.lblfax.Name = "lblfax"
        Me.lblfax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblfax.Size = New System.Drawing.Size(58, 16)
        Me.lblfax.TabIndex = 169
        Me.lblfax.Text = "Fax No "
        '
        '_Label4_3
        '
        Me._Label4_3.AutoSize = True
        Me._Label4_3.BackColor = System.Drawing.Color.Transparent
        Me._Label4_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label4_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label4_3.Location = New System.Drawing.Point(17, 205)
        Me._Label4_3.Name = "_Label4_3"
        Me._Label4_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_3.Size = New System.Drawing.Size(37, 16)
        Me._Label4_3.TabIndex = 168
        Me._Label4_3.Text = "Web"
        '
        'lblgstno
        '
        Me.lblgstno.AutoSize = True
        Me.lblgstno.BackColor = System.Drawing.Color.Transparent
        Me.lblgstno.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblgstno.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgstno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblgstno.Location = New System.Drawing.Point(356, 77)
        Me.lblgstno.Name = "lblgstno"
        Me.lblgstno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblgstno.Size = New System.Drawing.Size(70, 16)
        Me.lblgstno.TabIndex = 167
        Me.lblgstno.Text = "FSSAI No"
        '
        'lbllicno1
        '
        Me.lbllicno1.AutoSize = True
        Me.lbllicno1.BackColor = System.Drawing.Color.Transparent
        Me.lbllicno1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbllicno1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllicno1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbllicno1.Location = New System.Drawing.Point(711, 27)
        Me.lbllicno1.Name = "lbllicno1"
        Me.lbllicno1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbllicno1.Size = New System.Drawing.Size(110, 16)
        Me.lbllicno1.TabIndex = 166
        Me.lbllicno1.Text = "Drug license No"
        Me.lbllicno1.Visible = False
        '
        'lbllicno2
        '
        Me.lbllicno2.AutoSize = True
        Me.lbllicno2.BackColor = System.Drawing.Color.Transparent
        Me.lbllicno2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbllicno2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllicno2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbllicno2.Location = New System.Drawing.Point(711, 73)
        Me.lbllicno2.Name = "lbllicno2"
        Me.lbllicno2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbllicno2.Size = New System.Drawing.Size(112, 16)
        Me.lbllicno2.TabIndex = 165
        Me.lbllicno2.Text = "Drug Adnl lic No"
        Me.lbllicno2.Visible = False
        '
        'lblRegionalLang
        '
        Me.lblRegionalLang.AutoSize = True
        Me.lblRegionalLang.BackColor = System.Drawing.Color.Transparent
        Me.lblRegionalLang.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRegionalLang.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegionalLang.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRegionalLang.Location = New System.Drawing.Point(356, 209)
        Me.lblRegionalLang.Name = "lblRegionalLang"
        Me.lblRegionalLang.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRegionalLang.Size = New System.Drawing.Size(96, 16)
        Me.lblRegionalLang.TabIndex = 163
        Me.lblRegionalLang.Text = "Reg language"
        '
        'lblcorpname
        '
        Me.lblcorpname.AutoSize = True
        Me.lblcorpname.BackColor = System.Drawing.Color.Transparent
        Me.lblcorpname.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblcorpname.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcorpname.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblcorpname.Location = New System.Drawing.Point(17, 77)
        Me.lblcorpname.Name = "lblcorpname"
        Me.lblcorpname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblcorpname.Size = New System.Drawing.Size(113, 16)
        Me.lblcorpname.TabIndex = 162
        Me.lblcorpname.Text = "Corporate name"
        '
        'lblbmsg1
        '
        Me.lblbmsg1.AutoSize = True
        Me.lblbmsg1.BackColor = System.Drawing.Color.Transparent
        Me.lblbmsg1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblbmsg1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbmsg1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblbmsg1.Location = New System.Drawing.Point(356, 119)
        Me.lblbmsg1.Name = "lblbmsg1"
        Me.lblbmsg1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblbmsg1.Size = New System.Drawing.Size(91, 16)
        Me.lblbmsg1.TabIndex = 161
        Me.lblbmsg1.Text = "Bill Print Msg"
        '
        'lbltel
        '
        Me.lbltel.AutoSize = True
        Me.lbltel.BackColor = System.Drawing.Color.Transparent
        Me.lbltel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbltel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbltel.Location = New System.Drawing.Point(17, 124)
        Me.lbltel.Name = "lbltel"
        Me.lbltel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbltel.Size = New System.Drawing.Size(48, 16)
        Me.lbltel.TabIndex = 158
        Me.lbltel.Text = "Phone"
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(586, 299)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(107, 30)
        Me.btnOK.TabIndex = 158
        Me.btnOK.Text = "Close"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'pnlbg
        '
        Me.pnlbg.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.pnlbg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlbg.Controls.Add(Me.lblSts)
        Me.pnlbg.Controls.Add(Me.btnOK)
        Me.pnlbg.Location = New System.Drawing.Point(2, 3)
        Me.pnlbg.Name = "pnlbg"
        Me.pnlbg.Size = New System.Drawing.Size(715, 354)
        Me.pnlbg.TabIndex = 159
        '
        'lblSts
        '
        Me.lblSts.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.lblSts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSts.Location = New System.Drawing.Point(94, -1)
        Me.lblSts.Name = "lblSts"
        Me.lblSts.Size = New System.Drawing.Size(482, 21)
        Me.lblSts.TabIndex = 159
        Me.lblSts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtcstno
        '
        Me.txtcstno.AcceptsReturn = True
        Me.txtcstno.BackColor = System.Drawing.SystemColors.Window
        Me.txtcstno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcstno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtcstno.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcstno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtcstno.Location = New System.Drawing.Point(470, 161)
        Me.txtcstno.MaxLength = 50
        Me.txtcstno.Name = "txtcstno"
        Me.txtcstno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtcstno.Size = New System.Drawing.Size(186, 23)
        Me.txtcstno.TabIndex = 195
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(354, 164)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(59, 16)
        Me.Label1.TabIndex = 196
        Me.Label1.Text = "CST NO"
        '
        'frmadditionalinfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(718, 359)
        Me.Controls.Add(Me.framemoreinfo)
        Me.Controls.Add(Me.pnlbg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmadditionalinfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Additional information"
        Me.framemoreinfo.ResumeLayout(False)
        Me.framemoreinfo.PerformLayout()
        Me.pnlbg.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents framemoreinfo As System.Windows.Forms.Panel
    Public WithEvents TxtAddress3 As System.Windows.Forms.TextBox
    Public WithEvents txtnarra1 As System.Windows.Forms.TextBox
    Public WithEvents txtWeb As System.Windows.Forms.TextBox
    Public WithEvents txtfaxno As System.Windows.Forms.TextBox
    Public WithEvents txtCorprateName As System.Windows.Forms.TextBox
    Public WithEvents txtlicenseno2 As System.Windows.Forms.TextBox
    Public WithEvents txtlicenseno1 As System.Windows.Forms.TextBox
    Public WithEvents txttngstno As System.Windows.Forms.TextBox
    Public WithEvents cmbRegLang As System.Windows.Forms.ComboBox
    Public WithEvents txtbillmessage1 As System.Windows.Forms.TextBox
    Public WithEvents TxtPhone As System.Windows.Forms.TextBox
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents lblfax As System.Windows.Forms.Label
    Public WithEvents _Label4_3 As System.Windows.Forms.Label
    Public WithEvents lblgstno As System.Windows.Forms.Label
    Public WithEvents lbllicno1 As System.Windows.Forms.Label
    Public WithEvents lbllicno2 As System.Windows.Forms.Label
    Public WithEvents lblRegionalLang As System.Windows.Forms.Label
    Public WithEvents lblcorpname As System.Windows.Forms.Label
    Public WithEvents lblbmsg1 As System.Windows.Forms.Label
    Public WithEvents lbltel As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pnlbg As System.Windows.Forms.Panel
    Friend WithEvents lblSts As System.Windows.Forms.Label
    Public WithEvents txtcstno As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
End Class
