''' <summary>frmInstaller's own handlers and members on the welcome and download pages.</summary>
Public Class WizardTests
    <Fact>
    Public Sub TheLicenceTickEnablesNext()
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
            CallPrivate(form, "frmInstaller_KeyDown", form, New KeyEventArgs(Keys.Control Or Keys.Alt Or Keys.Shift Or Keys.S))
            Assert.True(form.pnlLocalServer.Visible)
            form.cmbCPserverType.SelectedItem = "QA"
            form.cmdMovetoLocal.PerformClick()

            Assert.Equal("http://labtest.vendor.example", serverPath)
            Assert.False(form.pnlLocalServer.Visible)
            form.txtContactinfo.Text = "9840054321"
            form.chkLicense.Checked = True
            Answering(Sub() form.cmdNext.PerformClick())
            Assert.Contains(Vendor().Received, Function(r) r.StartsWith("POST labtest.vendor.example/license_module/license_automation.php?purpose=cust_info&cust_id=1001"))
        End Using
    End Sub

    <Fact>
    Public Sub AnOwnSetupIsTakenOnlyWhenItIsASetupProgram()
        Using form As frmInstaller = StartInstaller()
            Dim notASetup As String = Path.Combine(TestFolder.Create(), "notes.exe")
            File.WriteAllText(notASetup, "plain text")
            Dim baseSetup = GetType(frmInstaller).GetField("baseSetupFilePath", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            form.chkDownload.Checked = True
            Dim accepted, refused As Boolean
            Answering(Sub()
                          accepted = CBool(CallPrivate(form, "SelectOwnSetup", GetType(WizardTests).Assembly.Location))
                          Assert.Equal(GetType(WizardTests).Assembly.Location, baseSetup.GetValue(form))
                          refused = Not CBool(CallPrivate(form, "SelectOwnSetup", notASetup))
                      End Sub)

            Assert.True(accepted)
            Assert.True(refused)
            Assert.Equal("", baseSetup.GetValue(form))
            Assert.Single(Messages, Function(m) m.StartsWith("This is not a valid setup file."))
            Assert.True(form.is_ihavesetup_enabled)
        End Using
    End Sub

    <Fact>
    Public Sub StartInstallationStopsWhileTheOwnSetupIsNotChosen()
        Using form As frmInstaller = StartInstaller()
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
            EvaluationMode = "demo"
            OS_bit_type = "x64"
            SetupLink = "http://download.vendor.example/files/RPOS7SETUP.exe"
            SetupName = "RPOS7SETUP.exe"
            SqLLocalDB_Link_X64 = "http://download.microsoft.com/download/x64/SqlLocalDB.MSI"
            SqLnativeCliLink_X64 = "http://download.microsoft.com/download/x64/sqlncli.msi"
            print_link = "http://download.vendor.example/files/Easy_print.exe"
            web_ReporterLink = "http://download.vendor.example/files/no_such_web_reporter.exe"

            Answering(Sub() form.downloadProduct())

            Assert.Equal({"Easy_print.exe", "RPOS7SETUP.exe", "SqlLocalDB.msi", "sqlncli.msi", "web_reporter.exe"},
                         CType(GetType(frmInstaller).GetProperty("downloader", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(form), FileDownloader).Files.Select(Function(f) f.Destination).OrderBy(Function(f) f))
            Assert.True(File.Exists(Path.Combine(folder, "RPOS7SETUP.exe")))
            Assert.True(File.Exists(Path.Combine(folder, "SqlLocalDB.msi")))
            Assert.Equal({"Due to some internet connectivity issues could not download all the required components. Please try again after resolving the issue"}, Messages)
        End Using
    End Sub

    <Fact>
    Public Sub InstallationLetsTheWizardGoOnToTheBusinessDetails()
        Using form As frmInstaller = StartInstaller()
            EvaluationMode = "demo"
            InstallType = "NEW"
            GetType(frmInstaller).GetField("insState", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(form, "download")
            form.chkLicense.Checked = True

            form.Installation()
            Assert.True(form.cmdNext.Visible And form.cmdNext.Enabled)
            form.cmdNext.PerformClick()

            Assert.True(form.FramStoredtls.Visible)
        End Using
    End Sub
End Class
