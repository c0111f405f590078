Imports System.Collections.Specialized
Imports System.Net
Imports Newtonsoft.Json

''' <summary>
''' Shown to a new or prospect lead after a demo install (action "installed") or after an error
''' (action "exception", with the screenshot in ExceptionImgURl): on "Call me" it sends the lead's
''' request to the chat server at chatBotServerPath and shows the agent's answer in
''' frmContactResponse.
''' </summary>
Public Class Schedule
    Public Property action As String = ""
    Public Property ExceptionImgURl As String = ""

    Private Sub Schedule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtMobile.Text = mobileNo
    End Sub

    Private Sub btnCallMe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCallMe.Click
        Dim answer As supportCall
        Try
            Dim form As New NameValueCollection()
            form("customerId") = custId
            form("mobileNo") = txtMobile.Text.Trim
            form("action") = action
            form("screenshot") = If(ExceptionImgURl <> "" AndAlso IO.File.Exists(ExceptionImgURl), Convert.ToBase64String(IO.File.ReadAllBytes(ExceptionImgURl)), "")
            Using client As New WebClient()
                answer = JsonConvert.DeserializeObject(Of supportCall)(System.Text.Encoding.UTF8.GetString(client.UploadValues(chatBotServerPath & "/chat/schedule_call.php", form)))
            End Using
        Catch ex As Exception
            WriteSetupLog("I", ex.Message, "Schedule", "btnCallMe_Click", True)
            MsgBox("Your request could not be sent: " & ex.Message, MsgBoxStyle.Information)
            Exit Sub
        End Try
        Me.Hide()
        Using response As New frmContactResponse(answer)
            response.ShowDialog()
        End Using
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
