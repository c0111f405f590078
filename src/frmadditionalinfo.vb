''' <summary>
''' Lets the user view and edit extra company and billing details that live in shared variables
''' outside this form. Load fills the regional language list, copies the shared values into the
''' controls, and enables the two licence boxes only for the drug chemist vertical. Each TextChanged
''' or SelectedIndexChanged handler writes its control's text straight back to the matching shared
''' variable. Edits therefore take effect as they are typed, and there is no separate save step. A
''' shared KeyPress handler blocks quote characters in eight of the text boxes and reports them in a
''' status label.
''' </summary>
Public Class frmadditionalinfo


    Private Sub TxtAddress3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAddress3.TextChanged

        Address3 = TxtAddress3.Text

    End Sub

    Private Sub txtCorprateName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCorprateName.TextChanged
        corparateName = txtCorprateName.Text
    End Sub

    Private Sub TxtPhone_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPhone.TextChanged
        PhoneNo = TxtPhone.Text
    End Sub

    Private Sub txtcstno_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtcstno.TextChanged
        CstNo = txtcstno.Text
    End Sub

    Private Sub txtfaxno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtfaxno.TextChanged
        FaxNo = txtfaxno.Text
    End Sub

    Private Sub txtWeb_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWeb.TextChanged
        webisteAddress = txtWeb.Text
    End Sub

    Private Sub txtnarra1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtnarra1.TextChanged
        Naration = txtnarra1.Text
    End Sub

    Private Sub txtlicenseno1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtlicenseno1.TextChanged
        drugindex1 = txtlicenseno1.Text
    End Sub

    Private Sub txtlicenseno2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtlicenseno2.TextChanged
        drugindex2 = txtlicenseno2.Text
    End Sub

    Private Sub txttngstno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txttngstno.TextChanged
        tngstNo = txttngstno.Text
    End Sub

    Private Sub txtbillmessage1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtbillmessage1.TextChanged
        billMessage = txtbillmessage1.Text
    End Sub

    Private Sub cmbRegLang_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRegLang.SelectedIndexChanged
        ' The combo's Text is stored, so the saved value is the language name as displayed rather
        ' than an index.
        RegLang = cmbRegLang.Text
    End Sub

    Private Sub lblshowMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Dispose()
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Each assignment raises the matching TextChanged handler, which writes the same value back,
    ''' so loading leaves the shared state unchanged. An exception is logged instead of thrown: any
    ''' fields after the failing one stay unloaded, but the form still opens.
    ''' </summary>
    Private Sub loadData()
        Try
            TxtAddress3.Text = Address3
            txtCorprateName.Text = corparateName
            TxtPhone.Text = PhoneNo
            txtcstno.Text = CstNo
            txtfaxno.Text = FaxNo
            txtWeb.Text = webisteAddress
            txtnarra1.Text = Naration
            txtlicenseno1.Text = drugindex1
            txtlicenseno2.Text = drugindex2
            txttngstno.Text = tngstNo
            txtbillmessage1.Text = billMessage
            cmbRegLang.Text = RegLang
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmadditionalinfo", "loadData", True)
        End Try
    End Sub
    Private Sub frmadditionalinfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Fill combo box of regional language list
        Dim LangcountRecord As Integer
        cmbRegLang.Items.Clear()
        ' Count - 1 is the last index, and the loop starts at 1, so LanguageList(0) is never added
        ' to the combo.
        LangcountRecord = LanguageList.Count - 1
        For i = 1 To LangcountRecord
            cmbRegLang.Items.Add(LanguageList(i))
        Next

        ' The combo is filled first so that setting cmbRegLang.Text can match a listed language.
        loadData()

        Set_enableButton(btnOK)

        ' For other verticals the licence values are still loaded and kept, but they cannot be
        ' edited.
        If VerticalId = VerticalIDs.Drug_Chemist Then
            txtlicenseno1.Enabled = True
            txtlicenseno2.Enabled = True
        Else
            txtlicenseno1.Enabled = False
            txtlicenseno2.Enabled = False
        End If

        ' txtcstno, the two licence boxes and the combo are left out of the quote filter.
        AddHandler TxtAddress3.KeyPress, AddressOf TxtFields_KeyPress
        AddHandler txtnarra1.KeyPress, AddressOf TxtFields_KeyPress
        AddHandler txtCorprateName.KeyPress, AddressOf TxtFields_KeyPress
        AddHandler txttngstno.KeyPress, AddressOf TxtFields_KeyPress
        AddHandler TxtPhone.KeyPress, AddressOf TxtFields_KeyPress
        AddHandler txtbillmessage1.KeyPress, AddressOf TxtFields_KeyPress
        AddHandler txtfaxno.KeyPress, AddressOf TxtFields_KeyPress
        AddHandler txtWeb.KeyPress, AddressOf TxtFields_KeyPress
        hideStatusMessage()

        btnOK.BackColor = clrdisable
    End Sub
    ''' <summary>
    ''' Values were already stored as they were typed, so closing the form is all OK has to do.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Dispose()
    End Sub

    Public Sub Set_disableButton(ByVal btn As Button)
        btn.BackColor = clrEnable
        btn.ForeColor = Color.Black
        btn.Enabled = False
    End Sub

    ''' <summary>
    ''' Load calls this for OK, making the button visible and clickable with white text.
    ''' </summary>
    Public Sub Set_enableButton(ByVal btn As Button)
        btn.Visible = True
        btn.BackColor = clrdisable
        btn.ForeColor = Color.White
        btn.Enabled = True
    End Sub

    Private Sub TxtFields_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Replacing KeyChar with Chr(0) makes the text box drop the keystroke. Any other key hides
        ' a message left by an earlier blocked quote.
        If e.KeyChar = "'" OrElse e.KeyChar = """" Then
            e.KeyChar = Chr(0)
            showStatusMessage("Special characters like ' and "" are not allowed")
        Else
            hideStatusMessage()
        End If

    End Sub

    Public Sub showStatusMessage(ByVal stsMessage As String)

        Try
            lblSts.Visible = True
            lblSts.Text = stsMessage
            lblSts.Height = 15
            ' The label grows 10 pixels for every rounded 60 characters. A 150-character message
            ' gives 2.5, which Math.Round turns into 2, so the height is 35. A 29-character
            ' message gives 0.48, which rounds to 0, so the height stays at 15.
            For i As Double = 1 To Math.Round(Len(stsMessage) / 60)
                lblSts.Height += 10
            Next
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmAdditionalinfo", "showStatusMessage", True)
        End Try

    End Sub

    Public Sub hideStatusMessage()
        Try
            lblSts.Visible = False
            lblSts.Text = ""
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "hideStatusMessage", True)
        End Try
    End Sub

End Class
