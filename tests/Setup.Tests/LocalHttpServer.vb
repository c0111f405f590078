Imports System.Threading

''' <summary>
''' A small HTTP server on 127.0.0.1 for the tests: answers each GET with the bytes the handler
''' gives for the path, or 404.
''' </summary>
Public Class LocalHttpServer
    Implements IDisposable

    Private ReadOnly listener As New HttpListener()
    Private ReadOnly worker As Thread
    Public ReadOnly Url As String

    Public Sub New(handler As Func(Of String, Byte()))
        Dim port As Integer = New Random().Next(20000, 40000)
        Url = "http://127.0.0.1:" & port & "/"
        listener.Prefixes.Add(Url)
        listener.Start()
        worker = New Thread(Sub()
                                While listener.IsListening
                                    Try
                                        Dim context As HttpListenerContext = listener.GetContext()
                                        Dim body As Byte() = handler(context.Request.Url.AbsolutePath)
                                        context.Response.StatusCode = If(body Is Nothing, 404, 200)
                                        If body IsNot Nothing Then
                                            context.Response.ContentLength64 = body.Length
                                            context.Response.OutputStream.Write(body, 0, body.Length)
                                        End If
                                        context.Response.Close()
                                    Catch ex As Exception
                                    End Try
                                End While
                            End Sub) With {.IsBackground = True}
        worker.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub
End Class

Public Module TestFolder
    Public Function Create() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "setup-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function
End Module
