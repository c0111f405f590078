''' <summary>
''' A small message dialog: its callers set Message, the buttons' texts, widths and DialogResults,
''' and read ShowDialog's result. By default OK retries and Cancel exits.
''' </summary>
Public Class CustomMsgBox
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = OK_Button.DialogResult
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Cancel_Button.DialogResult
        Me.Close()
    End Sub
End Class
