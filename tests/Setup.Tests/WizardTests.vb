Imports System.Reflection
Imports System.Reflection.Emit

''' <summary>frmInstaller's own handlers and members on the welcome and download pages.</summary>
Public Class WizardTests
    <Fact>
    Public Sub TheLicenceTickEnablesNext()
        ' Only the licence checkbox drives Next here: ticking it enables Next, clearing it
        ' disables Next again, and the Using disposes the form afterwards.
        Using form As frmInstaller = StartInstaller()
            form.chkLicense.Checked = True
            Assert.True(form.cmdNext.Enabled)
            form.chkLicense.Checked = False
            Assert.False(form.cmdNext.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TheServerPanelSendsEverySamCallToTheServerChosen()
        Using form As frmInstaller = StartInstaller()
            ' The handler is called directly with Ctrl+Alt+Shift+S, the key combination that
            ' brings up the local server panel, with the form itself passed as sender.
            CallPrivate(form, "frmInstaller_KeyDown", form, New KeyEventArgs(Keys.Control Or Keys.Alt Or Keys.Shift Or Keys.S))
            Assert.True(form.pnlLocalServer.Visible)
            form.cmbCPserverType.SelectedItem = "QA"
            ' Choosing QA and moving to it must set the shared serverPath to the test server and
            ' hide the panel again, as the next two asserts check.
            form.cmdMovetoLocal.PerformClick()

            Assert.Equal("http://labtest.vendor.example", serverPath)
            Assert.False(form.pnlLocalServer.Visible)
            form.txtContactinfo.Text = "9840054321"
            form.chkLicense.Checked = True
            ' With a contact number filled in and the licence ticked, Next posts the customer
            ' information, and the assert checks that this request went to the server chosen
            ' above.
            Answering(Sub() form.cmdNext.PerformClick())
            Assert.Contains(Vendor().Received, Function(r) r.StartsWith("POST labtest.vendor.example/license_module/license_automation.php?purpose=cust_info&cust_id=1001"))
        End Using
    End Sub

    ''' <summary>A program file whose version information is that of a product setup.</summary>
    Private Shared Function SetupFile(description As String, productVersion As String) As String
        ' Each call gets a separate folder, so every file can be saved as setup.exe even though
        ' this test builds several setups in a row.
        Dim folder As String = TestFolder.Create()
        ' Save access writes the assembly into folder, and the two attributes set next are what
        ' the version resource is built from.
        Dim builder As AssemblyBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName("setup"), AssemblyBuilderAccess.Save, folder)
        builder.SetCustomAttribute(New CustomAttributeBuilder(GetType(AssemblyTitleAttribute).GetConstructor({GetType(String)}), {description}))
        builder.SetCustomAttribute(New CustomAttributeBuilder(GetType(AssemblyInformationalVersionAttribute).GetConstructor({GetType(String)}), {productVersion}))
        ' With no arguments this builds the Win32 version resource from the assembly's attributes,
        ' so the title becomes the file description and the informational version becomes the
        ' product version.
        builder.DefineVersionInfoResource()
        ' A dynamic module with the file's name is needed so that Save has a manifest module to
        ' write as setup.exe.
        builder.DefineDynamicModule("setup", "setup.exe")
        builder.Save("setup.exe")
        Return Path.Combine(folder, "setup.exe")
    End Function

    <Fact>
    Public Sub AnOwnSetupIsTakenOnlyWhenItIsThisProductsSetupOfTheServersVersionFromRC90()
        Using form As frmInstaller = StartInstaller()
            ' The product name and the server version are shared settings, and with RC95 the test
            ' expects a file version of 95.
            SOLBENIA_ProductName = "RPOS7"
            version = "7.0.0.RC95"
            form.chkDownload.Checked = True
            Dim baseSetup As FieldInfo = GetType(frmInstaller).GetField("baseSetupFilePath", BindingFlags.Instance Or BindingFlags.NonPublic)
            ' Picks a file through the select handler and returns the stored path if the only
            ' message was the dialog itself, or otherwise the last message, which is the refusal.
            Dim choose = Function(file As String) As String
                             ' Cleared first so that the count covers only this choice.
                             Messages.Clear()
                             Answering(Sub() CallPrivate(form, "cmdSelectPOS_Click", form.cmdSelectPOS, EventArgs.Empty), respond:=ChoosingFile(file))
                             ' Messages(0) is the file dialog itself.
                             Return If(Messages.Count = 1, CStr(baseSetup.GetValue(form)), Messages.Last())
                         End Function

            ' A title ending in Setup with product version 95 matches RPOS7 on the RC95 server, so
            ' the path is kept and setup_file_version becomes 7.0.0.RC95.
            Dim setup As String = SetupFile("EvveVo RPOS7 Setup", "95")
            Assert.Equal(setup, choose(setup))
            Assert.Equal("7.0.0.RC95", form.setup_file_version)

            ' Each refusal below changes one thing: the title without Setup, version 94 against
            ' RC95, another product's title, and lastly an RC85 server with a matching 85 file,
            ' which falls below RC90.
            Assert.StartsWith("This is not a valid setup file.", choose(SetupFile("EvveVo RPOS7", "95")))
            Assert.StartsWith("There is a mismatch between the ConnectPlus version and the setup version. Please use 7.0.0.RC95", choose(SetupFile("EvveVo RPOS7 Setup", "94")))
            Assert.Equal("Invalid setup selection. Please verify the product", choose(SetupFile("EvveVo DE Setup", "95")))
            version = "7.0.0.RC85"
            Assert.StartsWith("This installer will not support this version of the setup. Please choose any setup with version RPOS7 RC90 and above.", choose(SetupFile("EvveVo RPOS7 Setup", "85")))
            ' The refused choices clear the path that the first, valid choice had set, leaving an
            ' empty string rather than Nothing.
            Assert.Equal("", baseSetup.GetValue(form))
        End Using
    End Sub

    <Fact>
    Public Sub TheClientInstallationForgetsAnOwnSetupItRefuses()
        Using form As frmInstaller = StartInstaller(), client As New frmClientInsIp()
            SOLBENIA_ProductName = "RPOS7"
            ' The client form has its own select handler and field, so an 85 setup must be refused
            ' there with the RC90 message and its path cleared too.
            Answering(Sub() CallPrivate(client, "cmdSelectPOS_Click", client.cmdSelectPOS, EventArgs.Empty), respond:=ChoosingFile(SetupFile("EvveVo RPOS7 Setup", "85")))

            Assert.StartsWith("This installer will not support this version of the setup.", Messages.Last())
            Assert.Equal("", GetType(frmClientInsIp).GetField("baseSetupFilePath", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(client))
        End Using
    End Sub

    <Fact>
    Public Sub AnOwnSqlSetupIsRefusedUnlessItIsOneOfTheAllowedSetups()
        Using form As frmInstaller = StartInstaller()
            ' The file carries a SQL setup's name but holds plain text, so the name alone must not
            ' be enough and sqlsetupPath stays Nothing.
            Dim notSql As String = Path.Combine(TestFolder.Create(), "SQLEXPR_x64_ENU.exe")
            File.WriteAllText(notSql, "not the SQL Server setup")
            Answering(Sub() CallPrivate(form, "cmdSelectSQL_Click", form.cmdSelectSQL, EventArgs.Empty), respond:=ChoosingFile(notSql))

            Assert.Equal("Not a valid SQL setup file selected.", Messages.Last())
            Assert.Null(GetType(frmInstaller).GetField("sqlsetupPath", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form))
        End Using
    End Sub

    <Fact>
    Public Sub StartInstallationStopsWhileTheOwnSetupIsNotChosen()
        Using form As frmInstaller = StartInstaller()
            ' A live customer installation with the own-setup box ticked but no file chosen must
            ' stop with a status label message and raise no dialog, as the two asserts check.
            customerType = "CUSTOMER"
            EvaluationMode = "live"
            form.chkDownload.Checked = True
            CallPrivate(form, "cmdStart_Click", form.cmdStart, EventArgs.Empty)

            Assert.Equal("Setup selection is incomplete. Please choose the valid setup.", form.lblSts.Text)
            Assert.Empty(Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadProductFetchesTheSetupAndPrerequisitesAndAMissingOneStopsTheInstallation()
        Using form As frmInstaller = StartInstaller()
            Dim folder As String = TestFolder.Create()
            form.txtbrowse.Text = folder
            ' The expected list shows that demo mode on x64 queues the product setup, LocalDB, its
            ' native client and the web reporter.
            EvaluationMode = "demo"
            OS_bit_type = "x64"
            SetupLink = "http://download.vendor.example/files/RPOS7SETUP.exe"
            SetupName = "RPOS7SETUP.exe"
            SqLLocalDB_Link_X64 = "http://download.microsoft.com/download/x64/SqlLocalDB.MSI"
            SqLnativeCliLink_X64 = "http://download.microsoft.com/download/x64/sqlncli.msi"
            ' This link points to a file that can't be fetched, which is the missing component the
            ' test needs.
            web_ReporterLink = "http://download.vendor.example/files/no_such_web_reporter.exe"

            Answering(Sub() form.downloadProduct())

            ' The names are sorted before comparing so the order of queueing doesn't matter, and
            ' the destinations use lower-case .msi and web_reporter.exe whatever the URLs say.
            Assert.Equal({"RPOS7SETUP.exe", "SqlLocalDB.msi", "sqlncli.msi", "web_reporter.exe"},
                         CType(GetType(frmInstaller).GetProperty("downloader", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), FileDownloader).Files.Select(Function(f) f.Destination).OrderBy(Function(f) f))
            Assert.True(File.Exists(Path.Combine(folder, "RPOS7SETUP.exe")))
            Assert.True(File.Exists(Path.Combine(folder, "SqlLocalDB.msi")))
            ' Installation is not run: it would start msiexec, which isn't on these machines.
            Assert.Equal({"Due to some internet connectivity issues could not download all the required components. Please try again after resolving the issue"}, Messages)
        End Using
    End Sub

    ''' <summary>An executable that records its name and arguments in ran.txt of its folder.</summary>
    Public Shared Function Recorder(folder As String, name As String) As String
        Dim file As String = Path.Combine(folder, name)
        ' A shell script appends its base name and arguments as one line to ran.txt, so a test can
        ' read back the commands in the order they ran.
        IO.File.WriteAllText(file, "#!/bin/sh" & vbLf & "echo ""$(basename ""$0"") $*"" >> """ & Path.Combine(folder, "ran.txt") & """" & vbLf)
        ' chmod is waited for so that the script is runnable before its path is returned.
        Process.Start("chmod", "+x """ & file & """").WaitForExit()
        Return file
    End Function

    <Fact>
    Public Sub ADemoInstallsLocalDbAndItsClientThenTheProductOnceEveryFileIsDownloaded()
        ' PATH is saved here because the test puts its own tools first, and it is restored at the
        ' end for the tests that follow.
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        Using form As frmInstaller = StartInstaller()
            Dim tools As String = TestFolder.Create()
            Recorder(tools, "msiexec")
            ' Prepending tools, joined with the Unix separator, makes the msiexec that the program
            ' starts resolve to the recorder.
            Environment.SetEnvironmentVariable("PATH", tools & ":" & path)
            Dim folder As String = TestFolder.Create()
            form.txtbrowse.Text = folder
            InstallationPath = IO.Path.Combine(folder, "EvveVoRPOS7")
            EvaluationMode = "demo"
            InstallType = "NEW"
            OS_bit_type = "x64"
            SqLLocalDB_Link_X64 = "http://download.microsoft.com/download/x64/SqlLocalDB.MSI"
            SqLnativeCliLink_X64 = "http://download.microsoft.com/download/x64/sqlncli.msi"
            form.chkDownload.Checked = True
            ' The product setup is a recorder too, written straight into the private field, and
            ' insState is set to download.
            GetType(frmInstaller).GetField("baseSetupFilePath", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(form, Recorder(tools, "RPOS7SETUP.exe"))
            GetType(frmInstaller).GetField("insState", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(form, "download")
            form.chkLicense.Checked = True

            Answering(Sub() form.downloadProduct())

            Assert.StartsWith("Downloaded ", form.lblTotalProgressDetails.Text)
            ' Expected order: LocalDB, then its client, then the product setup installed silently
            ' into InstallationPath, with folder and file joined by a backslash as in the
            ' program's command lines.
            Assert.Equal({"msiexec /i " & folder & "\SqlLocalDB.msi /qn IACCEPTSQLLOCALDBLICENSETERMS=YES IACCEPTSQLNCLILICENSETERMS=YES",
                          "msiexec /i " & folder & "\sqlncli.msi /qn IACCEPTSQLLOCALDBLICENSETERMS=YES IACCEPTSQLNCLILICENSETERMS=YES",
                          "RPOS7SETUP.exe /VERYSILENT /NORESTART /DIR=" & InstallationPath & " /INSTALL=AUTO"},
                         File.ReadAllLines(IO.Path.Combine(tools, "ran.txt")))
            ' After a successful install, Next is shown and enabled with an empty status, and
            ' clicking it moves on to FramStoredtls.
            Assert.True(form.cmdNext.Visible And form.cmdNext.Enabled)
            Assert.Equal("", form.lblSts.Text)
            form.cmdNext.PerformClick()
            Assert.True(form.FramStoredtls.Visible)
        End Using
        Environment.SetEnvironmentVariable("PATH", path)
    End Sub

    ''' <summary>Scenario: a live installation whose SQL Server setup is in the folder.</summary>
    Public Shared Sub InstallSqlServer()
        ' This runs inside a scenario process whose current directory is the test's folder, so the
        ' recorder writes its ran.txt there.
        Dim form As frmInstaller = StartInstaller()
        EvaluationMode = "live"
        InstallType = "NEW"
        GetType(frmInstaller).GetField("sqlsetupPath", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(form, Recorder(Environment.CurrentDirectory, "SqlSetup.exe"))
        Answering(Sub() form.Installation())
    End Sub

    <Fact>
    Public Sub ALiveInstallationInstallsSqlServerWithTheProductsCollationThenReachesTheSqlService()
        Dim folder As String = TestFolder.Create()

        ' RunEnding runs the named scenario in another process in folder, because the installation
        ' ends the process itself, and the test reads the console output it returns.
        Dim output As String = RunEnding("WizardTests.InstallSqlServer", folder)

        ' Single means the SQL setup is the only command recorded before the process ends.
        Dim sqlSetup As String = File.ReadAllLines(Path.Combine(folder, "ran.txt")).Single()
        ' The quiet install with licence acceptance, the instance name, the collation and SQL
        ' authentication are each checked as a separate switch.
        Assert.StartsWith("SqlSetup.exe /QS /IACCEPTSQLSERVERLICENSETERMS /ACTION=Install ", sqlSetup)
        Assert.Contains(" /INSTANCENAME=SOLBENIA ", sqlSetup)
        Assert.Contains(" /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS ", sqlSetup)
        Assert.Contains(" /SECURITYMODE=SQL ", sqlSetup)
        ' Then sc.exe, a Windows program, configures the SQL Server service: the host ends it here.
        Assert.Contains("[END ]", output)
    End Sub

    ''' <summary>Scenario: a demo installation whose product setup fails with exit code 3.</summary>
    Public Shared Sub InstallAFailingSetup()
        Dim form As frmInstaller = StartInstaller()
        EvaluationMode = "demo"
        Dim setup As String = Recorder(Environment.CurrentDirectory, "RPOS7SETUP.exe")
        ' This line is appended after the echo line, so the script still records its run and then
        ' exits with code 3.
        File.AppendAllText(setup, "exit 3" & vbLf)
        GetType(frmInstaller).GetField("baseSetupFilePath", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(form, setup)
        Answering(Sub() form.Installation())
    End Sub

    <Fact>
    Public Sub AProductSetupThatFailsIsReportedAndEndsTheInstallation()
        Dim folder As String = TestFolder.Create()

        Dim output As String = RunEnding("WizardTests.InstallAFailingSetup", folder)

        ' Dialogs raised in the scenario process appear in its output after the text "dialog:",
        ' and this failure message names the setup path and its exit code.
        Assert.Contains("dialog: " & Path.Combine(folder, "RPOS7SETUP.exe") & " ended with exit code 3", output)
        Assert.Contains("[END ]", output)
    End Sub

    ''' <summary>Scenario: Start Installation's download when the server gives no setup link.</summary>
    Public Shared Sub DownloadWithoutSetupLink()
        Dim form As frmInstaller = StartInstaller()
        ' The current directory is the test's folder, and the last assert checks that it stays
        ' free of .exe files.
        form.txtbrowse.Text = Environment.CurrentDirectory
        EvaluationMode = "live"
        version = "7.0.0.RC95"
        ' The empty setup link is the case under test, and the RC95 version appears in the
        ' message.
        SetupLink = ""
        Answering(Sub() form.downloadProduct())
    End Sub

    <Fact>
    Public Sub WithoutASetupLinkTheDownloadEndsWithTheServerVersionMessage()
        Dim folder As String = TestFolder.Create()

        Dim output As String = RunEnding("WizardTests.DownloadWithoutSetupLink", folder)

        Assert.Contains("dialog: The server version 7.0.0.RC95 is not available for download right now. If you have the setup in local machine, kindly browse and proceed the same.", output)
        Assert.Contains("[END ]", output)
        ' No executable reached the folder.
        Assert.Empty(Directory.GetFiles(folder, "*.exe"))
    End Sub
End Class
