Imports System.Reflection

''' <summary>
''' What the program needs around it in a test: the vendor server stand-in, reached through the
''' proxy setting as the README's start command does, and the Windows registry values it reads.
''' Modal dialogs the program shows during an action are answered and their texts recorded.
''' </summary>
Public Module Program
    Private server As Global.VendorServer.VendorServer
    Private globals As Dictionary(Of FieldInfo, Object)
    Public Messages As New List(Of String)

    Private port As Integer

    ''' <summary>The vendor server; in a scenario's process (RunEnding) that of the test that started it.</summary>
    Public Function Vendor() As Global.VendorServer.VendorServer
        If port = 0 Then
            port = CInt(Val(Environment.GetEnvironmentVariable("SETUP_TESTS_VENDOR")))
            If port = 0 Then
                port = New Random().Next(40000, 50000)
                server = New Global.VendorServer.VendorServer(port, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "vendor-data"))
            End If
            WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port & "/")
            Global.WindowsHost.WindowsHost.Seed()
        End If
        Return server
    End Function

    ''' <summary>
    ''' For a path that the program ends (End): runs the scenario, a Public Shared Sub named
    ''' "Class.Method" of this assembly, in a new process of this test host started as the program
    ''' is (with these arguments, or the six it was given), in the folder as its current directory.
    ''' Returns what that process printed: the dialogs it answered, and "[END ]" if the program
    ''' ended it.
    ''' </summary>
    Public Function RunEnding(scenario As String, folder As String, Optional args As String = Nothing, Optional hostReached As String = Nothing) As String
        Vendor()
        Dim info As New ProcessStartInfo(Process.GetCurrentProcess().MainModule.FileName,
                                         """" & GetType(Program).Assembly.Location & """ " & If(args, String.Join(" ", Environment.GetCommandLineArgs().Skip(1)))) With {
                                         .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = folder}
        info.EnvironmentVariables("SETUP_TESTS_SCENARIO") = scenario
        info.EnvironmentVariables("SETUP_TESTS_VENDOR") = port.ToString()
        Dim output As New Text.StringBuilder()
        Using child As Process = Process.Start(info)
            ' The program's log goes to that process's output; where it logs hostReached, the program
            ' goes on to a host these machines lack (SQL Server waits minutes to time out): stopped there.
            Dim line As String = child.StandardOutput.ReadLine()
            While line IsNot Nothing
                output.AppendLine(line)
                If line.Contains("dialog:") OrElse line.StartsWith("[") Then Console.WriteLine(line)
                If hostReached IsNot Nothing AndAlso line.Contains(hostReached) Then
                    Console.WriteLine("           stopped at the host: " & hostReached)
                    child.Kill()
                End If
                line = child.StandardOutput.ReadLine()
            End While
            child.WaitForExit()
        End Using
        Return output.ToString()
    End Function

    Private ReadOnly handled As New HashSet(Of Form)
    Private responder As Func(Of Form, Boolean)
    Private answer As DialogResult = DialogResult.OK

    ''' <summary>
    ''' While the form lives, every dialog the program opens has its text kept in Messages and is
    ''' answered: by the responder of Answering, or else with OK.
    ''' </summary>
    Private Sub AnswerDialogsOf(form As Form)
        Dim timer As New Timer() With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If f.Modal AndAlso f.Visible AndAlso handled.Add(f) Then
                                           Messages.Add(DialogText(f))
                                           Console.WriteLine("           dialog: " & Messages.Last())
                                           Dim respond As Func(Of Form, Boolean) = responder, result As DialogResult = answer
                                           ' Answered from the dialog's own loop, so that a dialog the answer opens is seen in turn.
                                           f.BeginInvoke(Sub() If respond Is Nothing OrElse Not respond(f) Then f.DialogResult = result)
                                       End If
                                   Next
                               End Sub
        AddHandler form.Disposed, Sub() timer.Dispose()
        timer.Start()
    End Sub

    ''' <summary>Runs the action, answering its dialogs with the given answer or the respond function.</summary>
    Public Sub Answering(action As Action, Optional answer As DialogResult = DialogResult.OK, Optional respond As Func(Of Form, Boolean) = Nothing)
        Program.answer = answer
        responder = respond
        Try
            action()
        Finally
            Program.answer = DialogResult.OK
            responder = Nothing
        End Try
    End Sub

    Private Function DialogText(f As Form) As String
        Dim field As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(field IsNot Nothing, CStr(field.GetValue(f)), f.Text)
    End Function

    ''' <summary>
    ''' The program's module-level and shared values as a new process starts with them: taken the
    ''' first time, put back before every later start.
    ''' </summary>
    Private Sub FreshGlobals()
        Dim fields = GetType(frmInstaller).Assembly.GetTypes().
            Where(Function(t) t Is GetType(frmInstaller) OrElse t.IsDefined(GetType(Microsoft.VisualBasic.CompilerServices.StandardModuleAttribute), False)).
            SelectMany(Function(t) t.GetFields(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)).
            Where(Function(f) Not f.IsLiteral AndAlso Not f.IsInitOnly)
        If globals Is Nothing Then
            globals = fields.ToDictionary(Function(f) f, Function(f) f.GetValue(Nothing))
        Else
            For Each pair In globals
                pair.Key.SetValue(Nothing, pair.Value)
            Next
        End If
    End Sub

    ''' <summary>frmInstaller started as the program starts it, its Load run.</summary>
    Public Function StartInstaller() As frmInstaller
        Vendor()
        FreshGlobals()
        Messages.Clear()
        Dim form As New frmInstaller()
        AnswerDialogsOf(form)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>A responder for Answering that types the file's name in the program's file dialog and opens it.</summary>
    Public Function ChoosingFile(fileName As String) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim controls As List(Of Control) = Descendants(f)
                   Dim open As Button = controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Open")
                   Dim name As ComboBox = controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                   If open Is Nothing OrElse name Is Nothing Then Return False
                   name.Text = fileName
                   open.PerformClick()
                   Return True
               End Function
    End Function

    Private Function Descendants(parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each child As Control In parent.Controls
            all.Add(child)
            all.AddRange(Descendants(child))
        Next
        Return all
    End Function

    ''' <summary>Calls one of the form's own members that is not public.</summary>
    Public Function CallPrivate(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function
End Module
