Imports System.Reflection

''' <summary>
''' What the program needs around it in a test: the vendor server stand-in, reached through the
''' proxy setting as the README's start command does, and the Windows registry values it reads.
''' Modal message boxes the program shows during an action are answered and recorded.
''' </summary>
Public Module Program
    Private server As Global.VendorServer.VendorServer
    Public Messages As New List(Of String)

    Public Function Vendor() As Global.VendorServer.VendorServer
        If server Is Nothing Then
            Dim port As Integer = New Random().Next(40000, 50000)
            server = New Global.VendorServer.VendorServer(port, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "vendor-data"))
            WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port & "/")
            Global.WindowsHost.WindowsHost.Seed()
        End If
        Return server
    End Function

    ''' <summary>
    ''' Runs the action; every message box or dialog it opens is answered with OK (or, for a Yes/No
    ''' box, the given answer) and its text kept in Messages.
    ''' </summary>
    Public Sub Answering(action As Action, Optional answer As DialogResult = DialogResult.OK)
        Dim known As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim timer As New Timer() With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If Not known.Contains(f) AndAlso f.Modal Then
                                           known.Add(f)
                                           Messages.Add(DialogText(f))
                                           f.DialogResult = answer
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
    End Sub

    Private Function DialogText(f As Form) As String
        Dim field As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(field IsNot Nothing, CStr(field.GetValue(f)), f.Text)
    End Function

    ''' <summary>frmInstaller started as the program starts it, its Load run.</summary>
    Public Function StartInstaller() As frmInstaller
        Vendor()
        Messages.Clear()
        Dim form As New frmInstaller()
        Answering(Sub() form.Show())
        Application.DoEvents()
        Return form
    End Function
End Module
