Imports Microsoft.Win32

''' <summary>Short runs of the wizard's smaller jobs, through frmInstaller as the program starts it.</summary>
Public Class JobTests
    <Fact>
    Public Sub InstalledByLooksUpTheEmployeeOrPartnerByMobileNumber()
        Using form As frmInstaller = StartInstaller()
            ' Setting the text is enough to run the lookup, and the label is read straight
            ' afterwards, so the lookup completes within the assignment.
            form.txtInstalledBy.Text = "9000000001"
            Assert.Equal("Hi, Priya Raman", form.lblInstalledBy.Text)
            form.txtInstalledBy.Text = "9000000009"
            ' An unknown number names itself in the label and turns it red.
            Assert.Equal("No employee or partner has the mobile number 9000000009", form.lblInstalledBy.Text)
            Assert.Equal(System.Drawing.Color.Red, form.lblInstalledBy.ForeColor)
        End Using
    End Sub

    ''' <summary>Scenario: a customer verified while a previous installation is registered, then Uninstall.</summary>
    Public Shared Sub UninstallThePreviousInstallation()
        Dim form As frmInstaller = StartInstaller()
        ' First Next: the customer is verified while RPOS7PATH points at a previous installation,
        ' so the program asks for Uninstall.
        form.txtContactinfo.Text = "9840054321"
        form.chkLicense.Checked = True
        Answering(Sub() form.cmdNext.PerformClick())
        ' Prints the Next caption and the edition page's visibility under a [PAGE] tag for the
        ' parent test to find in the output.
        Console.WriteLine("[PAGE] " & form.cmdNext.Text & ", edition page shown: " & form.framEdition.Visible)
        ' Second Next, now captioned Uninstall, runs the uninstall.
        Answering(Sub() form.cmdNext.PerformClick())
    End Sub

    <Fact>
    Public Sub APreviousInstallationTurnsContinueIntoUninstallWhichClearsItWithoutItsUninstaller()
        Dim previous As String = TestFolder.Create()
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\EvveVo")
            ' The previous installation is an empty test folder, so it holds no _uninst folder
            ' with an uninstaller.
            key.SetValue("RPOS7PATH", previous)
            key.Flush()
        End Using

        Dim output As String = RunEnding("JobTests.UninstallThePreviousInstallation", TestFolder.Create())

        Assert.Contains("dialog: System has identified the previous installation present in your PC, Please use the ""Uninstall"" option and try again.", output)
        Assert.Contains("[PAGE] Uninstall, edition page shown: False", output)
        ' No _uninst folder with the old uninstaller: the registry entry is cleared instead.
        Assert.Contains("dialog: Previous Un-installation was incomplete. Now system identified the pending app information and clread the same. Please retry the installation.", output)
        Assert.Contains("[END ]", output)
        ' The RPOS7PATH value is gone afterwards, though the key itself remains.
        Assert.Null(Registry.CurrentUser.OpenSubKey("Software\EvveVo").GetValue("RPOS7PATH"))
    End Sub

    ''' <summary>Scenario: the finish page of a live installation, and its Start application.</summary>
    Public Shared Sub StartTheProduct()
        Dim form As frmInstaller = StartInstaller()
        EvaluationMode = "live"
        SOLBENIA_ProductName = "RPOS7"
        ' The product is expected in the current directory, which RunEnding sets to the test
        ' folder, where ran.txt is later read.
        InstallationPath = Environment.CurrentDirectory
        WizardTests.Recorder(InstallationPath, "RetailPOS.exe")
        form.chkLicense.Checked = True
        ' initPage is private, so it is called by name; "loadprod" with 6 opens the finish page
        ' directly, skipping the earlier steps.
        CallPrivate(form, "initPage", "loadprod", 6)
        Console.WriteLine("[PAGE] " & form.cmdNext.Text & " / " & form.cmdPrev.Text)
        form.cmdNext.PerformClick()
    End Sub

    <Fact>
    Public Sub TheFinishPageStartsTheInstalledProduct()
        Dim folder As String = TestFolder.Create()

        Dim output As String = RunEnding("JobTests.StartTheProduct", folder)

        Assert.Contains("[PAGE] Start application / Restart now", output)
        ' Starting the product posts CRM state 8.
        Assert.Contains(Vendor().Received, Function(r) r.Contains("/post_to_crm.php?") AndAlso r.Contains("&sm_state=8&"))
        ' ran.txt must hold exactly one line, the product's name followed by a space.
        Assert.Equal({"RetailPOS.exe "}, File.ReadAllLines(Path.Combine(folder, "ran.txt")))
        ' The installer closes once the product runs.
        Assert.Contains("[END ]", output)
    End Sub

    ''' <summary>Scenario: a fault during a restore (the CRM reporter set up as Start Installation does).</summary>
    Public Shared Sub FailDuringARestore()
        StartInstaller()
        custId = "1002"
        leadSts = "new"
        ' The reporter is built with this customer, order number, SKU and version;
        ' postErrorinitialized tells WriteSetupLog that it can be used.
        postToCRM = New PostToCRM.PostIssuesToSAM("RPOS7", "1002", "12345678901234567890", "500070PL", "7.0.0.RC95", serverPath, "516-04.0")
        postErrorinitialized = True
        ' An "E" entry from frmSetupWizard's Installation step is the fault under test.
        Answering(Sub() WriteSetupLog("E", "The product setup ended with exit code 2", "frmSetupWizard", "Installation", False))
    End Sub

    <Fact>
    Public Sub AFaultIsReportedToTheCrmWithAScreenshotAndTheLeadAskedForACallBeforeTheInstallerEnds()
        Dim folder As String = TestFolder.Create()

        Dim output As String = RunEnding("JobTests.FailDuringARestore", folder)

        ' The CRM remarks are these three labelled lines joined with CRLF and wrapped in single
        ' quotes.
        Dim report As String = "Form \ Class Name :frmSetupWizard" & vbCrLf & "Procedure Name :Installation" & vbCrLf & "Error message  :The product setup ended with exit code 2"
        ' The last CRM post with state 10 carries the fault; its URL is parsed as in the other CRM
        ' checks.
        Dim post As Specialized.NameValueCollection = Web.HttpUtility.ParseQueryString(New Uri("http://" & Vendor().Received.Last(Function(r) r.Contains("/post_to_crm.php?") AndAlso r.Contains("sm_state=10")).Split(" "c)(1)).Query)
        Assert.Equal({"1002", "'" & report & "'"}, {post("cust_id"), post("sm_remarks")})
        ' A post_issue request is recorded as method, URL and form body, so splitting into three
        ' at spaces leaves the body whole to parse.
        Dim issue As Specialized.NameValueCollection = Web.HttpUtility.ParseQueryString(Vendor().Received.Last(Function(r) r.Contains("/service/post_issue.php")).Split({" "c}, 3)(2))
        ' The issue message combines "Restore Exception", the customer id and the logged text.
        Assert.Equal("Restore Exception, Customer Id 1002 , The product setup ended with exit code 2", issue("message"))
        Assert.Equal("1002", issue("cust_id"))
        Assert.Contains("dialog: The product setup ended with exit code 2", output)
        ' The screenshot, which libgdiplus saves under the literal name "<folder>\<time>.jpeg".
        Assert.Single(Directory.GetFiles(Path.GetDirectoryName(folder)), Function(f) f.StartsWith(folder & "\") AndAlso f.EndsWith(".jpeg"))
        Assert.Contains("dialog: Webinstaller", output)
        Assert.Contains("[END ]", output)
    End Sub

    ''' <summary>Scenario: the program started beside a Reinstall.ini; what it read is printed when it ends.</summary>
    Public Shared Sub StartBesideAReinstallIni()
        ' The handler prints the globals joined by "|" when the process exits, so the test can
        ' read what Reinstall.ini set although the run ends on the download page.
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Console.WriteLine("[READ] " & String.Join("|", InstallType, customerType, SOLBENIA_ProductName, custId, orderno, version, maindirname, businessName, String.Join(",", Main_DBListOf())))
        StartInstaller()
    End Sub

    Private Shared Function Main_DBListOf() As String()
        ' Main_DBList is a private field of the open frmInstaller, read through reflection.
        Return CType(GetType(frmInstaller).GetField("Main_DBList", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Application.OpenForms.OfType(Of frmInstaller).First()), String())
    End Function

    <Fact>
    Public Sub AReinstallIniStartsTheCloneReinstallWhoseBackupTheLicenceServerRefuses()
        ' Reinstall.ini goes beside the program, in setupExePath.
        Dim ini As String = Path.Combine(setupExePath, "Reinstall.ini")
        Using form As frmInstaller = StartInstaller()
            ' The file is written only after this form has started, so only the scenario's start
            ' finds it.
            File.WriteAllLines(ini, {"[tags]", "product=RPOS7", "orderno=12345-67890-12345-6789", "version=7.0.0.RC95", "PFcode=RPOS7", "Prodgroup=RPOS", "custid=1002",
                                     "SystemName=" & Environment.MachineName, "LocalIP=", "MainDirectoryName=EvveVoRPOS7", "ShopName=Blue Mart", "Ncl=0", "Main_dblist=RPOS7###RPOS7TracDB",
                                     "Is_DHCP=1", "identity=1234567890123456789500070PL", "eidentity=C0FFEE", "BackupTimestamp=2026-12-01 10:30:00"})
            Try
                Dim output As String = RunEnding("JobTests.StartBesideAReinstallIni", TestFolder.Create())
                ' The order matches the handler's Join; Main_dblist "RPOS7###RPOS7TracDB" is
                ' expected split at ### into two names.
                Assert.Contains("[READ] REINSTALL|CUSTOMER|RPOS7|1002|12345-67890-12345-6789|7.0.0.RC95|EvveVoRPOS7|Blue Mart|RPOS7,RPOS7TracDB", output)
                ' The download page it opens lists this machine's drives, which ends on Mono.
                Assert.Contains("[END ]", output)

                ' Start Installation from the state the download page leaves for a reinstall.
                InstallType = "REINSTALL"
                ' These globals repeat what the reinstall start printed above, since this
                ' in-process form was started before the ini existed.
                customerType = "CUSTOMER"
                EvaluationMode = "live"
                SOLBENIA_ProductName = "RPOS7"
                ' cmdStart_Click is private, so it is invoked by name with the Start button as
                ' sender.
                Answering(Sub() CallPrivate(form, "cmdStart_Click", form.cmdStart, EventArgs.Empty))

                ' The verify_backup request carries the ini's identity, eidentity and backup
                ' timestamp, with the timestamp's space encoded as %20.
                Assert.Contains(Vendor().Received, Function(r) r.EndsWith("/license_module/license_automation.php?purpose=verify_backup&idendity=1234567890123456789500070PL&eidendity=C0FFEE&clone_timestamp=2026-12-01%2010:30:00"))
                Assert.Equal({"The licence server refused the request."}, Messages)
                ' After the refusal, Start is enabled again.
                Assert.True(form.cmdStart.Enabled)
            Finally
                ' Deleted in Finally so no later start beside setupExePath finds it, even when an
                ' assert above fails.
                File.Delete(ini)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AnHqKitChoosesAnOutletAndRefreshesTheOutletList()
        Using form As frmInstaller = StartInstaller()
            form.txtCustId.Text = "1003"
            form.txtContactinfo.Text = "9840077777"
            form.chkLicense.Checked = True
            ' Customer 1003's Continue fills the outlet list from the server.
            Answering(Sub() form.cmdNext.PerformClick())
            Assert.Equal({"Anna Nagar", "Adyar"}, form.cmbOutlet.Items.Cast(Of String))

            ' Choosing the second outlet sets its id, 502, fills the address and shows the outlet
            ' panel.
            form.cmbOutlet.SelectedIndex = 1
            Assert.Equal(502, form.selectedOutletId)
            Assert.Equal("LB Road, Adyar", form.txtOutletAddr.Text)
            Assert.True(form.panelOutletInfo.Visible)

            form.cmbOutlet.Items.Clear()
            ' refreshPic_Click is private; the cleared list must come back with the same two
            ' outlets from the server.
            CallPrivate(form, "refreshPic_Click", form.refreshPic, EventArgs.Empty)
            Assert.Equal({"Anna Nagar", "Adyar"}, form.cmbOutlet.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub TheAdditionalDetailsOfADrugAndChemistShopTakeItsLicenceNumbers()
        Using form As frmInstaller = StartInstaller()
            ' The licence boxes depend on the vertical, so it is set before the dialog opens.
            VerticalId = VerticalIDs.Drug_Chemist
            Dim licenceBoxOpen As Boolean
            Answering(Sub() CallPrivate(form, "lblshowMore_Click", form.lblshowMore, EventArgs.Empty),
                      respond:=Function(f)
                                   Dim details As frmadditionalinfo = CType(f, frmadditionalinfo)
                                   licenceBoxOpen = details.txtlicenseno1.Enabled
                                   details.txtlicenseno1.Text = "DL-2026-001"
                                   details.btnOK.PerformClick()
                                   Return True
                               End Function)

            Assert.True(licenceBoxOpen)
            ' After OK, the typed licence number is held in drugindex1.
            Assert.Equal("DL-2026-001", drugindex1)
        End Using
    End Sub

    <Fact>
    Public Sub TheSystemAssessmentShowsThisMachineAgainstTheRequirements()
        Using form As frmInstaller = StartInstaller()
            Dim rows As String() = Nothing
            Dim assessment As New frmSysInfo(serverPath, "1001", "", False, "")
            ' The dialog shows itself during its Load, before the assessment has filled it.
            Answering(Sub() assessment.ShowDialog(),
                      respond:=Function(f)
                                   ' The panel shows once the assessment has filled the grid; the
                                   ' timer checks every 100 ms and disposes of itself first so its
                                   ' Tick runs the collection only once.
                                   Dim filled As New Timer() With {.Interval = 100}
                                   AddHandler filled.Tick, Sub()
                                                               If Not assessment.pnl_sys_info.Visible Then Return
                                                               filled.Dispose()
                                                               ' Only each row's first cell, the requirement's
                                                               ' label, is collected.
                                                               rows = assessment.dg_sysinfo.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
                                                               assessment.btn_proceed.PerformClick()
                                                           End Sub
                                   filled.Start()
                                   Return True
                               End Function)

            ' Proceed leaves doproceed True.
            Assert.True(assessment.doproceed)
            Assert.Contains("Memory (GB)", rows)
            Assert.Contains("Processor cores", rows)
            Assert.Contains("drives", rows)
            Assert.Contains("networks", rows)
        End Using
    End Sub

    <Fact>
    Public Sub ClientInstallationIsRefusedWhenSwitchingADemoToLive()
        Using form As frmInstaller = StartInstaller()
            InstallType = "SWITCHTOLIVE"
            form.txtContactinfo.Text = "client"
            form.chkLicense.Checked = True
            ' No Answering: the refusal appears only in the status label, and the welcome page
            ' stays.
            form.cmdNext.PerformClick()

            Assert.Equal("Sorry. Client installation not allowed for demo POS to live mode", form.lblSts.Text)
            Assert.True(form.pnlWelcome.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub APrerequisiteIsDownloadedWithItsProgressShownAndThenRun()
        Vendor()
        Dim folder As String = TestFolder.Create()
        Dim previous As String = Environment.CurrentDirectory
        ' The installer is saved under "downloads" in the current directory, so the directory is
        ' switched to the test folder and restored in Finally, as it is shared by the whole
        ' process.
        Environment.CurrentDirectory = folder
        Try
            Dim prerequisite As New frmDownloader(".Net FrameWork 4.5.2 is required for EvveVo Datalocker. It will be downloaded and installed", ".Net FrameWork 4.5.2", "http://download.evvevo.example/UAT/FW_upgrade4.5/FrameWorkUpgrade_UI.exe", "/verysilent")
            Dim run As Exception = Nothing
            Try
                Answering(Sub() prerequisite.ShowDialog())
            Catch ex As Exception
                ' The failure is caught so the download's results can still be checked below.
                run = ex
            End Try

            Assert.True(File.Exists(Path.Combine(folder, "downloads", "FrameWorkUpgrade_UI.exe")))
            ' The bar reads 100 once the download finishes.
            Assert.Equal(100, prerequisite.pb_frmdload.Value)
            Assert.Equal("Please Wait! .Net FrameWork 4.5.2 is getting installed", prerequisite.lbl_frmdload_hdr.Text)
            ' Then it runs the downloaded Windows program, which these machines can't: the dialog fails.
            Assert.NotNull(run)
        Finally
            Environment.CurrentDirectory = previous
        End Try
    End Sub

    <Fact>
    Public Sub AnEmployeeChoosesTheProductAndItsVerticals()
        Using form As frmInstaller = StartInstaller()
            form.txtCustId.Text = "2001"
            ' Customer 2001 with an employee's mobile number gets a choice of product line.
            form.txtContactinfo.Text = "9000000001"
            form.chkLicense.Checked = True
            Answering(Sub() form.cmdNext.PerformClick())
            Assert.True(form.framEdition.Visible)
            Assert.Equal({"Pharmacy", "Retail"}, form.cmbMacro.Items.Cast(Of String))

            ' Choosing Retail switches the product to RPOS6.5, replaces the verticals and selects
            ' Go Live.
            form.cmbMacro.SelectedItem = "Retail"

            Assert.Equal("RPOS6.5", SOLBENIA_ProductName)
            Assert.Equal({"Supermarket", "Apparel and Footwear", "Service"}, form.pnlVertical.Controls.OfType(Of RadioButton).Select(Function(r) r.Text))
            Assert.True(form.RbGOLive.Checked)
            ' The business details' countries are listed once, though the choice loaded the page again.
            Dim countries As String() = form.cmbCountry.Items.Cast(Of String).ToArray()
            Assert.NotEmpty(countries)
            ' Assert.Equal compares the lists item by item, so this holds only if no country is
            ' listed twice.
            Assert.Equal(countries.Distinct(), countries)
        End Using
    End Sub
End Class
