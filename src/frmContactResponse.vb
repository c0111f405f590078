' Shows a support agent's reply: the constructor stores the supportCall, Load downloads the
' agent's photo into picAgent and fills the message and name labels, and the chat button closes
' the form by disposing it.
Imports System.Net

Public Class frmContactResponse
    Private objClass As supportCall
    Public Sub New(ByVal obj As supportCall)
        objClass = obj
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    Private Sub frmContactResponse_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        showPopup(objClass.agagentImageURL)
        lblMessage.Text = objClass.message
        lblAgentName.Text = objClass.agentName
    End Sub
    ''' <summary>
    ''' The decoded image is copied into a new Bitmap, because an image from Image.FromStream needs
    ''' its stream to stay open. The copy lets the stream and response be disposed. An empty URL or
    ''' any error gives Nothing, the latter after a warning box.
    ''' </summary>
    Private Function GetImageFromURL(ByVal url As String) As Image
        Dim img As Image = Nothing

        Try
            If url <> "" Then

                Using webResponse As WebResponse = WebRequest.Create(url.Trim).GetResponse()
                    Using stream As IO.Stream = webResponse.GetResponseStream()
                        Using source As Image = Image.FromStream(stream)
                            img = New Bitmap(source)
                        End Using
                    End Using
                End Using

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("An error occurred:{0}{0}{1}", vbCrLf, ex.Message), "Exception Thrown", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return img
    End Function
    Public Sub showPopup(ByVal url)
        Dim client As New WebClient
        With Me.picAgent
            .Visible = True
            .SizeMode = PictureBoxSizeMode.Zoom
            Dim pic = GetImageFromURL(url)
            If pic IsNot Nothing Then .Image = pic
        End With


    End Sub
    Private Sub btnChat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChat.Click
        Me.Dispose()
    End Sub
End Class
