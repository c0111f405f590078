Imports System.IO
Imports ConnectPlusRestore
Imports System.ServiceProcess
Imports Microsoft.Win32

Public Class frmRestoreInstall
    ''' <summary>
    ''' Database helper for the current step; installationType and Installation each assign a new
    ''' instance here instead of reusing one, so no connection state carries over between steps.
    ''' </summary>
    Dim cdbObj As clsDBConn
    ''' <summary>
    ''' Path of the setup executable to run. cmdSelectPOS_Click, downloader_Completed and
    ''' installationType set it, and cmdSelectPOS_Click resets it to empty whenever a chosen file
    ''' fails a check; installationType then treats an empty value as having no setup and hands the
    ''' choice back to the user.
    ''' </summary>
    Dim baseSetupFilePath As String
    ''' <summary>
    ''' True only while Installation is running; the Finally block there sets it back to False when
    ''' the body throws.
    ''' </summary>
    Dim InstallationisinProgress As Boolean
    ''' <summary>
    ''' Working values built from the chosen setup file's version resource; setup_file_version is
    ''' compared with the global version only when the local-file option is on.
    ''' </summary>
    Dim setup_filename, setup_file_version As String
    ''' <summary>
    ''' Mirrors chkDownload. True means install from a file the user picked; false means btnProceed
    ''' downloads the setup first.
    ''' </summary>
    Dim is_ihavesetup_enabled As Boolean
    Dim sqlsetupPath As String
    ''' <summary>
    ''' Set by cmbDrive_SelectedIndexChanged when the selected drive has less than 5 GB free. The
    ''' reinstall branch of btnProceed_Click stops while it is True.
    ''' </summary>
    Dim IsShortOfSpace As Boolean
    ''' <summary>
    ''' prg and lblprg point at the total progress bar and the download status label (set in the
    ''' Load handler), so downloader_ProgressChanged updates them through these fields.
    ''' </summary>
    Dim prg As ProgressBar
    Dim lblprg As Label
    ''' <summary>
    ''' Stamped in downloader_FileSizesCalculationComplete; the speed shown in
    ''' downloader_ProgressChanged is measured from this moment, so the time spent sizing files is
    ''' not counted.
    ''' </summary>
    Public start_time As DateTime
    Public end_time As DateTime
    ''' <summary>
    ''' Set in installationType from the product-specific database name just before createINI runs;
    ''' createINI opens its connection on this name.
    ''' </summary>
    Dim basedatabaseName As String

    Public HQURL As String
    ''' <summary>
    ''' Declared WithEvents so the downloader_* handlers below are wired to it; its Completed event
    ''' is what carries the download path of btnProceed_Click on into installationType.
    ''' </summary>
    Private WithEvents downloader As New FileDownloader(False)

    ''' <summary>
    ''' Chooses the fixed drive with the most free space and builds the default folder from that
    ''' drive's root, then puts the buttons and panels into their starting state.
    ''' get_freespaceDrivename must run first because it also fills cmbDrive with the drives the
    ''' user can choose.
    ''' </summary>
    Private Sub frmRestoreInstall_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WriteSetupLog("I", "frmRestoreInstall loaded", "frmRestoreInstall", "", True)
        'Default installation path
        txtBrowse.Text = get_freespaceDrivename() + "EvveVo"
        WriteSetupLog("I", "Default Installation Path " & txtBrowse.Text, "frmRestoreInstall", "", True)
        ' InstallationPath and restoreInstallPath both start at the default folder;
        ' btnProceed_Click later adds a product-specific subfolder to restoreInstallPath and
        ' copies the result into InstallationPath.
        InstallationPath = txtBrowse.Text
        Set_enableButton(cmdBrowse)
        Set_enableButton(btnProceed)
        Set_disableButton(cmdPrev)
        cmdSelectPOS.Hide()
        HideAllPanels()
        prg = pBarTotalProgress
        lblprg = lbldownloadsts
        ' Index 0 ("Self") is the default. Index 1 shows the mobile number box through
        ' cmbInstalledby_SelectedIndexChanged, and btnProceed_Click checks the number's length
        ' only when index 1 is selected.
        cmbInstalledby.Items.Add("Self")
        cmbInstalledby.Items.Add("Partner/Employee")
        cmbInstalledby.SelectedIndex = 0
        ' Puts the gray hint into the empty box; ClearInlineText later recognizes the hint only by
        ' its LightGray text color.
        InlineHelp(txtInstalledBy, "Registered mobile no")
        restoreInstallPath = txtBrowse.Text
    End Sub

    ''' <summary>
    ''' Hides the four step panels; each caller then makes visible only the panel its own step
    ''' needs.
    ''' </summary>
    Sub HideAllPanels()
        pnlInsSts.Hide()
        downloadPanel.Hide()
        bckPanel.Hide()
        PnlNetTrade.Hide()
    End Sub
    ' implementing inline help with gray text
    Sub InlineHelp(txtb As TextBox, inlinetext As String)
        ' Three cases. Real input (not empty and not the hint) is shown in black. An empty box
        ' gets the hint in light gray. A box that already holds the hint text is left as it is.
        If (txtb.Text <> "" And txtb.Text <> inlinetext) Then
            txtb.ForeColor = Color.Black
        Else
            If (txtb.Text = "") Then
                txtb.Text = inlinetext
                txtb.ForeColor = Color.LightGray
            End If
        End If

    End Sub

    ''' <summary>
    ''' A key press or a mouse click (MouseDown below) clears the hint before the user types, so the
    ''' typed number never runs into the hint text.
    ''' </summary>
    Private Sub txtInstalledBy_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtInstalledBy.KeyPress
        ClearInlineText(txtInstalledBy)
    End Sub

    Private Sub txtInstalledBy_MouseDown(sender As Object, e As MouseEventArgs) Handles txtInstalledBy.MouseDown
        ClearInlineText(txtInstalledBy)
    End Sub

    ''' <summary>
    ''' Decides by color, not by text. Typed text is black, so a user who types the same words as
    ''' the hint keeps them; only the gray hint is wiped.
    ''' </summary>
    Sub ClearInlineText(txtb As TextBox)
        With txtb
            If (.ForeColor = Color.LightGray) Then
                .Text = ""
                .ForeColor = Color.Black
            End If
        End With

    End Sub
    ''' <summary>
    ''' Calls Kill on every running process whose name matches and returns True whether or not any
    ''' matched. An exception from Kill goes to the caller, where btnProceed_Click's handler logs
    ''' it.
    ''' </summary>
    Private Function killApp(ByVal applicationName As String) As Boolean
        Dim p() As Process
        p = Process.GetProcessesByName(applicationName)

        For Each ps As Process In p
            ps.Kill()
        Next
        Return True
    End Function

    ''' <summary>
    ''' Drives the whole reinstall. The button's caption selects the branch: "REINSTALL" starts the
    ''' install, and "FINISH" (set at the end of installationType) closes the program.
    ''' </summary>
    Private Sub btnProceed_Click(sender As Object, e As EventArgs) Handles btnProceed.Click
        Try
            ClearInlineText(txtInstalledBy)
            ' With "Partner/Employee" selected, the trimmed number must be at least 8 characters;
            ' for example "  1234567 " trims to 7 and is rejected. Only the length is checked, not
            ' whether the characters are digits.
            If (cmbInstalledby.SelectedIndex = 1 And Trim(txtInstalledBy.Text).Length < 8) Then
                showStatusMessage("Please enter valid mobile number in Installed by")
                txtInstalledBy.Focus()
                txtInstalledBy.SelectionLength = 0
                Exit Sub
            End If
            ' The choice and the number are locked before the CRM posts. DoEvents lets the
            ' disabled look paint before those calls take the UI thread.
            cmbInstalledby.Enabled = False
            txtInstalledBy.Enabled = False
            Application.DoEvents()
            ' Code 53 carries who installed it: the literal "Self" or the typed number. Later
            ' steps post codes 59 to 63 as the reinstall moves forward.
            If cmbInstalledby.Text = "Self" Then
                doPOSTtoCRM(53, "Self")
            Else
                doPOSTtoCRM(53, txtInstalledBy.Text)
            End If
            ' Chooses the product subfolder. For example, a browse path of "D:\Apps" with "RPOS7"
            ' gives "D:\Apps\EvveVoRPOS7". Every product other than the two RPOS values, including
            ' "DE6", gets the third folder.
            If SOLBENIA_ProductName = "RPOS7" Then
                restoreInstallPath = txtBrowse.Text + "\EvveVoRPOS7"
            ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                restoreInstallPath = txtBrowse.Text + "\EvveVoRPOS6"
            Else
                restoreInstallPath = txtBrowse.Text + "\EvveVoDE"
            End If

            WriteSetupLog("I", "Installation path " & restoreInstallPath, "frmRestoreInstall", "", True)

            'Kill backup process if it is running
            killApp("DatabaseBackup.exe")
            killApp("BackRest.exe")
            Set_disableButton(cmdBrowse)
            chkDownload.Visible = False
            cmdSelectPOS.Visible = False

            ' InstallationPath briefly holds the raw browse path. It is overwritten below with the
            ' subfolder path, and that later value is the one every install, ini and restore step
            ' uses.
            InstallationPath = txtBrowse.Text
            Set_disableButton(cmdBrowse)
            Set_disableButton(btnProceed)
            Set_disableButton(cmdPrev)
            InstallationPath = restoreInstallPath

            If btnProceed.Text.ToUpper = "REINSTALL" Then

                doPOSTtoCRM(59, "Reinstall-Proceeding for reinstallation")
                WriteSetupLog("I", "Proceeding for Reinstallation", "frmRestoreInstall", "", True)

                ' The flag comes from the most recent drive selection in
                ' cmbDrive_SelectedIndexChanged; a browsed folder does not recompute it.
                If IsShortOfSpace Then
                    showStatusMessage("Selected drive doesn't have sufficient space. Minimum free drive space required atleast 5 GB to continue the installation")
                    WriteSetupLog("I", "System does not enough space to Install", "frmRestoreInstall", "", True)
                    Exit Sub
                End If
                WriteSetupLog("I", "System Have enough space to Install", "frmRestoreInstall", "", True)
                ' The download branch returns as soon as the downloader starts, and the install
                ' continues later from downloader_Completed. The local-file branch runs the whole
                ' install right here before the click handler returns.
                If is_ihavesetup_enabled = False Then
                    'Download pos setup file
                    doPOSTtoCRM(60, "have to download")
                    WriteSetupLog("I", "Download setup starting", "frmRestoreInstall", "", True)
                    downloadPanel.Visible = True
                    pBarTotalProgress.Visible = True
                    WriteSetupLog("Download product for installation " & restoreInstallPath, "frmRestoreInstall", "", "", True)

                    ' The files are saved into restoreInstallPath, and downloader_Completed
                    ' rebuilds the setup path from the same folder plus SetupName, so the two must
                    ' agree.
                    downloadProduct(restoreInstallPath)
                Else
                    'install pos setup from the local setup file
                    doPOSTtoCRM(60, "Have local setup file")
                    WriteSetupLog("calling installation", "frmRestoreInstall", "", "", True)
                    WriteSetupLog("I", "Already Have setup so start installation with setup " & baseSetupFilePath, "frmRestoreInstall", "", True)
                    ' baseSetupFilePath is whatever cmdSelectPOS_Click left. If no file was
                    ' chosen, or the chosen one failed a check, it is empty, and installationType
                    ' re-enables the controls and asks for a path.
                    installationType(baseSetupFilePath)
                    WriteSetupLog("I", "Installation completed", "frmRestoreInstall", "", True)
                    WriteSetupLog("Installation completed", "frmRestoreInstall", "", "", True)
                End If
            ElseIf btnProceed.Text.ToUpper = "FINISH" Then
                ' Dispose closes the form, and End then ends the whole process at once.
                Dispose()
                End
            End If
        Catch ex As Exception
            ' Any exception is logged with fixed text only. The controls disabled above stay
            ' disabled.
            WriteSetupLog("E", "Proceeding to install", "frmRestoreInstall", "btnProceed_Click", True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the reinstall in order: check the path, call Installation (SQL checks plus the silent
    ''' setup), then only if that setup ran: the extra tools, the customer database restore, the
    ''' HQ-only steps, the ini and registry writes, and finally the completion screen. It is reached
    ''' from the local branch of btnProceed_Click and from downloader_Completed.
    ''' </summary>
    Public Sub installationType(ByVal restorePath As String)
        Try
            Dim restdb As New RestoreDb
            'select base setup file
            baseSetupFilePath = restorePath

            'validate blank path
            If baseSetupFilePath = "" Then
                ' An empty path puts back the controls from before Proceed was clicked, so the
                ' user can choose a setup or download again.
                chkDownload.Visible = True
                Set_enableButton(btnProceed)
                WriteSetupLog("I", "Installation path is empty.", "frmRestoreInstall", "", True)
                Set_enableButton(cmdBrowse)
                cmdSelectPOS.Visible = True
                MsgBox("Installation Path Cannot be empty")
                Exit Sub
            End If
            ' Only the install status panel stays visible while Installation blocks.
            HideAllPanels()
            pnlInsSts.Visible = True

            'Install sql configuration and pos setup
            WriteSetupLog("I", "Calling installation", "frmRestoreInstall", "", True)
            ' Installation can end the process (SQL not running, failed login test, setup exiting
            ' with an error), in which case none of the steps below run.
            Installation()

            doPOSTtoCRM(62, "installed  successfully")

            WriteSetupLog("I", "Installation completed", "frmRestoreInstall", "", True)

            'Restoring customer db backup and updating blob in inifile
            If isPosAlreadyNotInsalled Then

                ' The extra tools are handled only on the download path, because downloadProduct
                ' is what places Easy_print.exe and web_reporter.exe in the installation folder.
                If is_ihavesetup_enabled = False Then

                    WriteSetupLog("I", "Installing web reporter and print design", "frmRestoreInstall", "", True)

                    ' Slots 0 and 1 record which of the two tools had no installer file; the
                    ' message shown below is built from the array's slots.
                    Dim product_array(2) As String
                    If System.IO.File.Exists(InstallationPath + "\Easy_print.exe") Then
                        'install easy_print
                        InstallEasy_PrintandWebReporter(InstallationPath + "\Easy_print.exe", True)
                    Else
                        'collect failed info
                        product_array(0) = "Print Design tool"
                    End If
                    ' The report configuration file is written before the reporter installer is
                    ' launched.
                    WriteDBConfigini()
                    If System.IO.File.Exists(InstallationPath + "\web_reporter.exe") Then
                        'install webreporter
                        Shell("taskkill /F /IM tomcat5w.exe", AppWinStyle.Hide, True, 100000)
                        ' The reporter's service is stopped, after the force-kill on the line
                        ' above, before its installer runs again over the same folder.
                        stop_WebReporter()
                        InstallEasy_PrintandWebReporter(InstallationPath + "\web_reporter.exe", False)
                    Else
                        product_array(1) = "Smart Reports [WebReports]"
                    End If
                    If product_array.Count <> 0 Then
                        Dim msg As String
                        ' Joins the recorded names into one comma-separated message for the user.
                        For i = 0 To product_array.Count - 1
                            If msg <> "" Then
                                msg = msg + ", " + product_array(i)
                            Else
                                msg = product_array(i)
                            End If
                        Next
                        If msg <> "" Then
                            MsgBox(msg + " not installed. You can install it manually from menus whenever the feature required.", MsgBoxStyle.Information)

                        End If
                    End If

                    HideAllPanels()
                End If

                ' The restore panel is shown and painted by DoEvents before restoreDb takes the UI
                ' thread.
                bckPanel.Visible = True
                pgNTinsContious.Visible = False
                WriteSetupLog("I", "Starting restoration of customer DB After Installation.", "frmRestoreInstall", "", True)
                Application.DoEvents()
                ' Restores the customer backup found at the global restoreDbPath into the server
                ' that Installation has just checked.
                restdb.restoreDb(restoreDbPath, False)

                Dim dbname As String
                ' Maps the product to the database whose blob is written to localdata.ini and that
                ' createINI later opens through basedatabaseName.
                If SOLBENIA_ProductName = "RPOS7" Then
                    dbname = "RPOS7"
                ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                    dbname = "medishopdb"
                ElseIf SOLBENIA_ProductName = "DE6" Then
                    dbname = "RayMedi"
                End If

                ' HQ customers get the blob and the path written, then the NetTrade.exe install,
                ' then its URL settings, then the second database restore, in that order.
                If isHq = True Then
                    WriteSetupLog("I", "HQ Customer..", "frmRestoreInstall", "", True)
                    cdbObj = New clsDBConn
                    cdbObj.GetBlob(dbname)
                    WriteSetupLog("I", "Write blob to localdata.ini Completed.", "frmRestoreInstall", "", True)
                    Dim ProductNameHead = ""
                    If SOLBENIA_ProductName = "RPOS7" Then
                        ProductNameHead = "RPOS7PATH"
                    ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                        ProductNameHead = "RPOSPATH"
                    Else
                        ProductNameHead = "DEPATH"
                    End If

                    WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", ProductNameHead, InstallationPath)
                    writeInstalledini()


                    WriteSetupLog("I", "Calling NT Installation", "frmRestoreInstall", "", True)
                    ' CallNTinstallation returns False on a nonzero exit code and also when it
                    ' throws, because the caught path never assigns a result. Either way End stops
                    ' the program here.
                    If CallNTinstallation() = False Then
                        End
                    End If
                    WriteSetupLog("I", "NT Installation Completed.", "frmRestoreInstall", "", True)
                    ' The global ReHQURL is stored unchanged as FullHQURL, and then in a shortened
                    ' form as HQURL.
                    Dim sql As String = ReHQURL
                    HQURL = sql
                    WriteIniValue(InstallationPath + "\NetTrade\localdata.ini", "LOCAL", "CentralServerURL", peerGroupurl)
                    WriteIniValue(InstallationPath + "\NetTrade\localdata.ini", "LOCAL", "FullHQURL", HQURL)


                    HQURL = HQURL.Replace("http://", "")
                    HQURL = HQURL.Replace("/RayMedi_HQ", "")

                    WriteIniValue(InstallationPath + "\NetTrade\localdata.ini", "LOCAL", "HQURL", HQURL)
                    WriteSetupLog("I", "HQ URL " & HQURL, "frmRestoreInstall", "", True)

                    WriteSetupLog("I", "Nettrade database restore started", "frmRestoreInstall", "", True)
                    ' The second database is restored from the same restoreDbPath used for the
                    ' customer database.
                    restdb.restoreNetradeDb(restoreDbPath, False)
                    WriteSetupLog("I", "Nettrade database restore completed.", "frmRestoreInstall", "", True)
                End If
                WriteSetupLog("I", "Restoration of customer DB After Installation completed.", "frmRestoreInstall", "", True)

                ' Runs for every customer. For HQ customers the blob, the path entry and the
                ' writeInstalledini lines are written a second time.
                WriteSetupLog("I", "Write blob to localdata.ini", "frmRestoreInstall", "", True)
                cdbObj = New clsDBConn
                cdbObj.GetBlob(dbname)
                WriteSetupLog("I", "Write blob to localdata.ini Completed.", "frmRestoreInstall", "", True)
                Dim ProductHeadName = ""
                If SOLBENIA_ProductName = "RPOS7" Then
                    ProductHeadName = "RPOS7PATH"
                ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                    ProductHeadName = "RPOSPATH"
                Else
                    ProductHeadName = "DEPATH"
                End If
                ' Handed to createINI, which connects to this database to read the shop details.
                basedatabaseName = dbname

                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", ProductHeadName, InstallationPath)
                ' writeInstalledini appends to Installed.ini, but createINI then opens the same
                ' file for Output, which empties it first. Its lines survive only if createINI
                ' fails before that point.
                writeInstalledini()
                createINI()
            End If

            'Installation completion screen
            HideAllPanels()
            ' The completion screen. The path controls are hidden, and the two buttons get the
            ' captions that btnProceed_Click ("Finish") and cmdPrev_Click ("Restart now") test
            ' for.
            lblInstallationPath.Visible = False
            txtBrowse.Visible = False
            cmbDrive.Visible = False
            cmdBrowse.Visible = False
            lblfreediskspace.Visible = False
            doPOSTtoCRM(63, "Reinstall-Reinstallation Completed")
            BackgroundImage = My.Resources.Complete
            WriteSetupLog("I", "Re-Installation Completed.", "frmRestoreInstall", "", True)
            Set_enableButton(btnProceed)
            Set_enableButton(cmdPrev)
            btnProceed.Text = "Finish"
            cmdPrev.Text = "Restart now"
            Application.DoEvents()
        Catch ex As Exception
            ' Any exception is logged with its message, and the completion screen is skipped, so
            ' the form stays as the failed step left it.
            WriteSetupLog("E", ex.Message, "frmRestoreInstall", "installationType", True)
        End Try

    End Sub
    ''' <summary>
    ''' Runs NetTrade.exe from the installation folder silently and waits for it. For "RPOS7" the
    ''' argument string is "/VERYSILENT /PRODUCT=RPOS7 /TYPE=SERVER /BUSINESS=ENTERPRISE
    ''' /norestart". Returns True only when the exit code is 0.
    ''' </summary>
    Private Function CallNTinstallation() As Boolean

        Try
            PnlNetTrade.Visible = True
            PrgBarNetTrade.Visible = True
            PrgBarNetTrade.Style = ProgressBarStyle.Marquee
            PrgBarNetTrade.MarqueeAnimationSpeed = 50
            Dim NTinstallParam As String = "/VERYSILENT" & " /PRODUCT=" & SOLBENIA_ProductName & " /TYPE=SERVER" & " /BUSINESS=ENTERPRISE" & " /norestart"
            ' The executable path is wrapped in quotes so an installation folder with spaces is
            ' passed as one path.
            Dim proc As Process = Process.Start("""" & InstallationPath & "\NetTrade.exe""", NTinstallParam)
            Dim id As Integer = proc.Id
            ' Polls until the installer exits; DoEvents keeps the marquee moving and the window
            ' repainting meanwhile.
            While (Not proc.HasExited)
                Application.DoEvents()
            End While
            If proc.ExitCode <> 0 Then
                CallNTinstallation = False
                MsgBox("Sorry. NT Installation is not completed successfully.", MsgBoxStyle.Critical)
            Else
                CallNTinstallation = True
            End If

            ' The panel is hidden only on the normal path; when an exception occurs, the catch
            ' hides pgNTinsContious instead and the function returns False.
            PrgBarNetTrade.Visible = False
            PnlNetTrade.Visible = False
        Catch ex As Exception
            pgNTinsContious.Visible = False
            WriteSetupLog("E", ex.Message + vbCrLf + InstallationPath, "frmSetupWizard", "CallNTinstallation", True)
        End Try
    End Function

    ''' <summary>
    ''' status True (used for Easy_print.exe) passes only /VERYSILENT. status False (used for
    ''' web_reporter.exe) also passes /PRODUCT with the current product. The method waits for the
    ''' installer to exit while pumping messages; the exit code is not read, and exceptions are only
    ''' logged.
    ''' </summary>
    Public Sub InstallEasy_PrintandWebReporter(ByVal installpath As String, ByVal status As Boolean)
        'Installing print designer to local machine
        Try
            WriteSetupLog("I", "Calling  InstallEasy_PrintandWebReporter", "frmRestoreInstall", "", True)
            If status <> True Then
                Dim proc As Process = Process.Start(installpath, "/VERYSILENT" + " /PRODUCT=" & SOLBENIA_ProductName)
                Dim id As Integer = proc.Id
                While (Not proc.HasExited)
                    Application.DoEvents()
                End While
            Else
                Dim proc As Process = Process.Start(installpath, "/VERYSILENT")
                Dim id As Integer = proc.Id
                While (Not proc.HasExited)
                    Application.DoEvents()
                End While

            End If

        Catch ex As Exception
            WriteSetupLog("E", "InstallEasy_PrintandWebReporter", "frmRestoreInstall", "InstallEasy_PrintandWebReporter", True)
        End Try
    End Sub

    ''' <summary>
    ''' Queues the setup, plus the print and reporter installers when their links are present, into
    ''' the given folder, then starts the downloader. Completion arrives through
    ''' downloader_Completed. An empty SetupLink shows a message and ends the program, since nothing
    ''' could be installed.
    ''' </summary>
    Public Sub downloadProduct(ByVal filepath As String)
        Try
            WriteSetupLog("I", "Calling downloadProduct", "frmRestoreInstall", "", True)
            If SetupLink = "" Then
                MsgBox("The server version " & version & " is not available for download right now. If you have the setup in local machine, kindly browse and proceed the same.", MsgBoxStyle.Information)
                End
            End If

            With downloader
                .Files.Clear()
                .LocalDirectory = filepath
                .Files.Add(New FileDownloader.FileInfo(SetupLink, SetupName)) 'Setup exectable

                ' Any earlier copy is deleted first, so the file found at this path after
                ' completion is the one just downloaded.
                If File.Exists(filepath + "\" + SetupName) Then
                    File.Delete(filepath + "\" + SetupName)
                End If
                WriteSetupLog("I", "Setup Name : " & SetupName, "frmRestoreInstall", "", True)
                ' A link is used only if it is longer than 10 characters. A blank or short link
                ' skips that tool, and installationType later names it as not installed.
                If print_link.Length > 10 Then
                    'easy_print 
                    .Files.Add(New FileDownloader.FileInfo(print_link, "Easy_print.exe"))
                    If File.Exists(filepath + "\Easy_print.exe") Then
                        File.Delete(filepath + "\Easy_print.exe")
                    End If

                End If
                WriteSetupLog("I", "Print Link : " & print_link, "frmRestoreInstall", "", True)
                If web_ReporterLink.Length > 10 Then
                    'web reporter
                    .Files.Add(New FileDownloader.FileInfo(web_ReporterLink, "web_reporter.exe"))
                    If File.Exists(filepath + "\web_reporter.exe") Then
                        File.Delete(filepath + "\web_reporter.exe")
                    End If

                End If
                WriteSetupLog("I", "Web reporter Link : " & web_ReporterLink, "frmRestoreInstall", "", True)

                .SupportsProgress = True

                .Start()
            End With
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "restoredb", "downloadProduct", True)
        End Try


    End Sub

    ''' <summary>
    ''' Picks up the flow left by the download branch of btnProceed_Click. The setup path is rebuilt
    ''' as restoreInstallPath plus SetupName, which matches the LocalDirectory and file name given
    ''' in downloadProduct.
    ''' </summary>
    Private Sub downloader_Completed(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.Completed
        doPOSTtoCRM(61, "downloaded successfully")
        WriteSetupLog("I", "Download completed", "frmRestoreInstall", "", True)
        Dim restdb As New RestoreDb
        HideAllPanels()
        pnlInsSts.Visible = True
        baseSetupFilePath = restoreInstallPath + "\" + SetupName
        WriteSetupLog("I", "Calling Installation in " & baseSetupFilePath, "frmRestoreInstall", "", True)
        installationType(baseSetupFilePath)
        WriteSetupLog("I", "Installation completed", "frmRestoreInstall", "", True)

    End Sub

    ''' <summary>
    ''' Checks that SQL is usable, then runs the product setup silently. It ends the program when
    ''' the SQL service can't be started, the login test fails or the setup exits with an error. It
    ''' sets isPosAlreadyNotInsalled, which installationType uses to decide whether the later steps
    ''' run.
    ''' </summary>
    Public Sub Installation()
        WriteSetupLog("I", "Calling Installation", "frmRestoreInstall", "", True)
        Try
            InstallationisinProgress = True

            ' enable sql interact configuration only of not a evaluation or demo
            If EvaluationMode = "live" Then
                If EvaluationMode <> "demo" Then
                    Dim s As String = Environment.SystemDirectory
                    ' Reconfigures the SQL instance service with sc.exe through a hidden shell;
                    ' the call does not wait for sc.exe to finish.
                    Shell(s + "\sc.exe config MSSQL$GFT type= own type= interact", AppWinStyle.Hide)
                    WriteSetupLog("I", "Restaring sql in Installation()", "frmsetupwizard", "cmdstart_click", True)
                    WriteSetupLog("I", "SQL Interact configuration enabled", "frmsetupwizard", "cmdstart_click", True)
                End If
                ' IsSQLRunningCondition starts the service if it is stopped; a False result
                ' (already reported to the user) ends the program.
                If IsSQLRunningCondition() = False Then
                    WriteSetupLog("I", "SQL is not running", "frmRestoreInstall", "", True)
                    End
                End If
            End If
            WriteSetupLog("I", "SQL is running", "frmRestoreInstall", "", True)

            cdbObj = New clsDBConn
            ' A login test against the master database; a failure shows a message and ends the
            ' program.
            If cdbObj.testConnection("master", "SA_PASSWORD_PLACEHOLDER") = False Then
                MsgBox("Sql installation is not done properly [Please check the SQL 'GFT' instance username & password]. Kindly verify the sql installation log and try the same", MsgBoxStyle.Critical)

                WriteSetupLog("I", "Sql installation is not done properly. Kindly verify the sql installation log and try the same", "frmInstaller", "Installation", True)

                End
            End If
            WriteSetupLog("I", "SQL test connection is success.", "frmRestoreInstall", "", True)

            ' The setup runs only when the install type is neither "SWITCHTOLIVE" nor "REINSTALL"
            ' and the setup file exists; otherwise isPosAlreadyNotInsalled keeps whatever value it
            ' already had.
            If InstallType <> "SWITCHTOLIVE" And InstallType <> "REINSTALL" Then
                If System.IO.File.Exists(baseSetupFilePath) Then
                    'install pos setup 
                    lblInstallInfo.Visible = True
                    pgNTinsContious.Visible = True
                    pgNTinsContious.Style = ProgressBarStyle.Marquee
                    pgNTinsContious.MarqueeAnimationSpeed = 50
                    ' For the folder "D:\Apps\EvveVoRPOS7" this gives /VERYSILENT /NORESTART
                    ' /DIR="D:\Apps\EvveVoRPOS7" /INSTALL=AUTO; the quotes keep a folder with
                    ' spaces as one argument.
                    Dim install_param = "/VERYSILENT" + " /NORESTART" + " /DIR=" & """" & InstallationPath & """" & " /INSTALL=AUTO"
                    Dim process__ As Process = Process.Start(baseSetupFilePath, install_param)
                    WriteSetupLog("I", "Pos setup file installation process started.", "frmRestoreInstall", "", True)
                    Dim id As Integer = process__.Id
                    ' The flag is also set inside the loop, but the assignment after the loop
                    ' covers the case where the setup exits before the first check.
                    While (Not process__.HasExited)
                        Application.DoEvents()
                        isPosAlreadyNotInsalled = True
                    End While


                    ' A nonzero exit code ends the program without a message.
                    If (process__.ExitCode <> 0) Then
                        End

                    End If
                    isPosAlreadyNotInsalled = True
                    WriteSetupLog("I", "Installation completed.", "frmRestoreInstall", "", True)

                End If
            End If

        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "Installation", True)
        Finally
            InstallationisinProgress = False
        End Try
    End Sub
    ''' <summary>
    ''' calls folder browse dialogue to select path for installation
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click

        ' The dialog opens in Program Files. On OK the drive combo text, the path box and both
        ' global paths take the chosen folder; btnProceed_Click still adds the product subfolder
        ' to it.
        Dim FB As FolderBrowserDialog = New FolderBrowserDialog()
        FB.SelectedPath = Environment.ExpandEnvironmentVariables("%PROGRAMFILES%")
        If FB.ShowDialog() = Windows.Forms.DialogResult.OK Then

            cmbDrive.Text = System.IO.Path.GetPathRoot(FB.SelectedPath)
            txtBrowse.Text = FB.SelectedPath
            restoreInstallPath = txtBrowse.Text
            InstallationPath = restoreInstallPath

        End If

    End Sub

    ''' <summary>
    ''' Accepts a local setup executable only if each check passes in turn: the description contains
    ''' "SETUP", the version matches the expected one (when the local option is on), the description
    ''' names the product, and the version is at or above the minimum. Any failure shows a message,
    ''' clears baseSetupFilePath and resets the button image.
    ''' </summary>
    Private Sub cmdSelectPOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectPOS.Click
        Try

            Dim t As New ToolTip
            Dim openFileDialog1 As New OpenFileDialog()
            openFileDialog1.Title = "Browse the " + IIf(SOLBENIA_ProductName = "DE6", "DE", "POS") + " setup file"
            openFileDialog1.InitialDirectory = "C:\"
            openFileDialog1.Filter = "exe files (*.exe)|*.exe"
            openFileDialog1.FilterIndex = 2
            openFileDialog1.RestoreDirectory = True
            If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                baseSetupFilePath = openFileDialog1.FileName
                cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Selected, My.Resources.POS_Selected)
                t.SetToolTip(cmdSelectPOS, openFileDialog1.FileName)
                ' The checks below read the file's description (into the variable named
                ' CompanyName) and its file and product versions.
                Dim fv As FileVersionInfo = FileVersionInfo.GetVersionInfo(baseSetupFilePath)
                Dim CompanyName As String = fv.FileDescription
                If CompanyName Is Nothing OrElse (CompanyName.ToUpper.Contains("SETUP") = False) Then
                    MsgBox("This is not a valid setup file. Please choose any setup with version " & SOLBENIA_ProductName & _
                           ". If you do not have, uncheck the local file option and download the same to proceed.", _
                           MsgBoxStyle.Critical)
                    baseSetupFilePath = ""
                    cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                    t = Nothing

                    Exit Sub
                End If

                ' For "RPOS6.5" the version is built from the FileVersion text before the first
                ' "_", without spaces, plus "_" and the second dot-separated part of
                ' ProductVersion. For example, "6.5_x" with "1.83.0" gives "6.5_83".
                If SOLBENIA_ProductName = "RPOS6.5" Then
                    setup_filename = fv.FileVersion
                    If setup_filename.Contains("_") Then
                        setup_filename = Split(setup_filename, "_")(0)
                    End If
                    setup_filename = setup_filename.Replace(" ", "")
                    If fv.ProductVersion.Contains(".") Then
                        setup_filename = setup_filename + "_"
                        setup_filename = setup_filename + Split(fv.ProductVersion, ".")(1)
                        setup_filename = setup_filename.Replace(" ", "")
                    End If
                    'dealing with setup version
                    setup_file_version = setup_filename

                ElseIf SOLBENIA_ProductName = "RPOS7" Then
                    ' For "RPOS7" the version is "7.0.0.RC" followed by ProductVersion without
                    ' spaces; for example, "95" gives "7.0.0.RC95".
                    setup_filename = fv.ProductVersion
                    setup_filename = setup_filename.Replace(" ", "")
                    setup_file_version = "7.0.0.RC" + setup_filename
                ElseIf SOLBENIA_ProductName = "DE6" Then
                    setup_filename = fv.ProductVersion
                    setup_filename = setup_filename.Replace(" ", "")

                    ' For "DE6" a dot is inserted before every character and after the last one,
                    ' then the outer two characters are dropped. For "612": "612." then "61.2."
                    ' then "6.1.2." then ".6.1.2.", and Substring(1, 5) leaves "6.1.2".
                    Dim i As Integer = 0

                    i = setup_filename.Length
                    While i >= 0
                        setup_filename = setup_filename.Insert(i, ".")
                        i = i - 1
                    End While
                    setup_filename = setup_filename.Substring(1, setup_filename.Length - 2)

                    setup_file_version = setup_filename
                End If
                ' The version must equal the global version, but only when the local-file option
                ' is on.
                If is_ihavesetup_enabled = True Then
                    If version <> setup_file_version Then
                        MsgBox("There is a mismatch between the ConnectPlus version and the setup version. Please use " & version & " version to proceed with installation.")
                        baseSetupFilePath = ""
                        cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                        Exit Sub
                    End If
                End If
                ' The description, in upper case, must contain "6.5", "7" or "DE6" to match the
                ' current product.
                If SOLBENIA_ProductName = "RPOS6.5" Then
                    If (CompanyName.ToUpper.Contains("6.5") = False) Then
                        MsgBox("Invalid setup selection. Please verify the product", MsgBoxStyle.Critical)
                        baseSetupFilePath = ""
                        cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                        Exit Sub
                    End If
                ElseIf SOLBENIA_ProductName = "RPOS7" Then
                    If (CompanyName.ToUpper.Contains("7") = False) Then
                        MsgBox("Invalid setup selection. Please verify the product", MsgBoxStyle.Critical)
                        baseSetupFilePath = ""
                        cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                        Exit Sub
                    End If
                ElseIf SOLBENIA_ProductName = "DE6" Then
                    If (CompanyName.ToUpper.Contains("DE6") = False) Then
                        MsgBox("Invalid setup selection. Please verify the product", MsgBoxStyle.Critical)
                        baseSetupFilePath = ""
                        cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                        Exit Sub
                    End If
                End If

                ' And binds more tightly than Or, so this reads (RPOS7 and below 90) or (RPOS6.5
                ' and below 6583). Val reads the leading number, so ProductVersion "95" passes for
                ' RPOS7, and "6582" is rejected for RPOS6.5.
                If SOLBENIA_ProductName = "RPOS7" And Val(fv.ProductVersion) < 90 Or SOLBENIA_ProductName = "RPOS6.5" And Val(fv.ProductVersion) < 6583 Then

                    MsgBox("This installer will not support this version of the setup. Please choose any setup with version " & SOLBENIA_ProductName & " " & IIf(SOLBENIA_ProductName = "RPOS7", "RC90", "6583") & " and above." & vbCrLf & " If you do not have, uncheck the local file option and download the same to proceed.")
                    baseSetupFilePath = ""
                    cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                    t = Nothing
                    Exit Sub
                End If
            Else
                ' A cancelled dialog puts back the normal button image.
                cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                t = Nothing
            End If
        Catch ex As Exception

            WriteSetupLog("E", ex.Message, "frmRestoreInstall", "cmdSelectPOS.Click", True)
        End Try
    End Sub

    ''' <summary>
    ''' Checked switches to local-file mode; the setup picker is shown only when the install type is
    ''' not "SWITCHTOLIVE", but the flag is set either way.
    ''' </summary>
    Private Sub chkDownload_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDownload.CheckedChanged
        Try
            If chkDownload.Checked = True Then
                If InstallType <> "SWITCHTOLIVE" Then
                    cmdSelectPOS.Visible = True
                End If
                is_ihavesetup_enabled = True
            Else
                is_ihavesetup_enabled = False
                cmdSelectPOS.Visible = False
            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmRestoreInstall", "chkDownload.CheckedChanged", True)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the selected drive's free space in GB, rounded to two places: 5,368,709,120 bytes
    ''' divided by 1024 three times is 5.00 GB, which passes the 5 GB minimum. The path box is reset
    ''' to the drive root plus the default folder, replacing any browsed folder; btnProceed_Click
    ''' reads that box.
    ''' </summary>
    Private Sub cmbDrive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDrive.SelectedIndexChanged

        Dim free_space As Double
        free_space = Math.Round(My.Computer.FileSystem.GetDriveInfo(cmbDrive.Text).AvailableFreeSpace / 1024 / 1024 / 1024, 2)
        txtBrowse.Text = cmbDrive.Text + "EvveVo"
        ' The drive that holds the Windows system directory is shown in red as not recommended,
        ' but it can still be selected.
        If System.IO.Path.GetPathRoot(System.Environment.SystemDirectory) = cmbDrive.Text Then
            lblfreediskspace.Text = "Drive free space : " & free_space & " GB" & "  [NOT RECOMMENDED, SINCE ITS A WINDOWS INSTALLED DRIVE]"
            lblfreediskspace.ForeColor = Color.Red
        Else
            lblfreediskspace.Text = "Drive free space : " & free_space & " GB"
            lblfreediskspace.ForeColor = Color.FromArgb(79, 86, 100)
        End If

        If free_space < 5 Then
            'use a label to display that they dont have sufficient space tochoose a different drive or a different installation path and force it
            IsShortOfSpace = True
            showStatusMessage("Selected drive doesn't have sufficient space. Minimum free drive space required atleast 5 GB to continue the installation")
        Else
            IsShortOfSpace = False
            hideStatusMessage()
        End If

    End Sub
    'Checks whether sql is running
    Function IsSQLRunningCondition() As Boolean
        ' Starts the SQL instance service if it is not running and waits up to 100 seconds (100000
        ' ms) for it. WaitForStatus throws a timeout when that time runs out; any exception,
        ' including a missing service, shows the message and returns False.
        Try
            Using sc As New ServiceController("MSSQL$GFT")
                If sc.Status <> ServiceControllerStatus.Running Then
                    Dim tms As TimeSpan = TimeSpan.FromMilliseconds(100000)
                    sc.Start()
                    sc.WaitForStatus(ServiceControllerStatus.Running, tms)
                End If
            End Using
            Return True
        Catch ex As Exception
            MsgBox("SQL is available but it could not be initiated. Please check your SQL service whether is corrupted or re-install with GFT instance and try again.", MsgBoxStyle.Information)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lists every ready fixed drive in cmbDrive and returns the one with the most free space. When
    ''' none qualifies, it falls back to the root of the Windows system drive. The log shows free
    ''' space in MB (divided by 1024 twice).
    ''' </summary>
    Public Function get_freespaceDrivename() As String
        Try
            WriteSetupLog("I", "Get more free space drive for suggest to installation", "", "", True)
            cmbDrive.Items.Clear()
            Dim selecteddrv As String
            Dim freespace As Double
            For Each drv As System.IO.DriveInfo In My.Computer.FileSystem.Drives
                If drv.DriveType = IO.DriveType.Fixed And drv.IsReady = True Then
                    cmbDrive.Items.Add(drv.Name)
                    ' selecteddrv starts as Nothing, which VB compares equal to "", so the first
                    ' drive is always taken. A later drive replaces it only with strictly more
                    ' free space, so on a tie the earlier drive stays.
                    If selecteddrv = "" Or freespace < drv.AvailableFreeSpace Then
                        freespace = drv.AvailableFreeSpace
                        selecteddrv = drv.Name
                    End If
                End If
            Next
            If cmbDrive.Items.Count = 0 Then
                cmbDrive.Items.Add(System.IO.Path.GetPathRoot(System.Environment.SystemDirectory))
                selecteddrv = System.IO.Path.GetPathRoot(System.Environment.SystemDirectory)
                freespace = My.Computer.FileSystem.GetDriveInfo(System.IO.Path.GetPathRoot(System.Environment.SystemDirectory)).AvailableFreeSpace
            End If
            cmbDrive.Text = selecteddrv
            get_freespaceDrivename = selecteddrv
            WriteSetupLog("I", selecteddrv + "is has more space than other drives. Free space :" & Math.Round(freespace / 1024 / 1024, 2), "", "", True)
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "get_freespaceDrivename", True)
        End Try
    End Function

    ''' <summary>
    ''' Disabling keeps the button visible but grayed; enabling also makes it visible, which undoes
    ''' the Hide calls used elsewhere.
    ''' </summary>
    Public Sub Set_disableButton(btn As Button)
        btn.BackColor = clrEnable
        btn.ForeColor = Color.Black
        btn.Enabled = False
    End Sub
    Public Sub Set_enableButton(btn As Button)
        btn.Visible = True
        btn.BackColor = clrdisable
        btn.ForeColor = Color.White
        btn.Enabled = True
    End Sub
    ''' <summary>
    ''' The label height is 15 plus 10 for each whole 60 characters, rounded with Math.Round's
    ''' round-half-to-even rule. For example, 150 characters gives 2.5, which rounds to 2, so the
    ''' height is 35; under 31 characters the loop does not run.
    ''' </summary>
    Sub showStatusMessage(ByVal stsMessage As String)
        Try
            lblSts.Visible = True
            lblSts.Text = stsMessage
            lblSts.Height = 15
            For i As Double = 1 To Math.Round(Len(stsMessage) / 60) Step 1
                lblSts.Height = lblSts.Height + 10
            Next
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "showStatusMessage", True)
        End Try
    End Sub
    ''' <summary>
    ''' method to hide status message
    ''' </summary>
    Public Sub hideStatusMessage()
        Try
            lblSts.Visible = False
            lblSts.Text = ""
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "hideStatusMessage", True)
        End Try
    End Sub
    Private Sub downloader_StateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.StateChanged

    End Sub


    Private Sub downloader_CalculationFileSizesStarted(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.CalculationFileSizesStarted
    End Sub

    Private Sub downloader_FileSizesCalculationComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.FileSizesCalculationComplete
        start_time = DateTime.Now
    End Sub

    Private Sub downloader_CalculationFileSize(ByVal sender As Object, ByVal fileNumber As Integer) Handles downloader.CalculatingFileSize

    End Sub

    ''' <summary>
    ''' Speed is the bytes received so far divided by the seconds since start_time, and 0 when no
    ''' time has passed; for example, 10,485,760 bytes after 4 seconds is 2,621,440 bytes per second
    ''' before formatting. The display is not updated when TotalProgress is an exact multiple of
    ''' 1000. Otherwise the downloader's default indexer at 0 supplies the percentage for both the
    ''' bar and the text.
    ''' </summary>
    Private Sub downloader_ProgressChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.ProgressChanged

        Dim speed As String
        end_time = DateTime.Now
        speed = FileDownloader.FormatSizeBinary(If((end_time - start_time).TotalSeconds > 0, Math.Round(downloader.TotalProgress / (end_time - start_time).TotalSeconds), 0), 2) & "/sec"
        If downloader.TotalProgress Mod 1000 = 0 Then
        Else
            prg.Value = downloader(0)
            lblprg.Text = String.Format("Downloaded {0} of {1} ({2}%) - ({3})", FileDownloader.FormatSizeBinary(downloader.TotalProgress, 2), FileDownloader.FormatSizeBinary(downloader.TotalSize, 2), downloader(0), speed)
        End If
    End Sub

    Private Sub downloader_FileDownloadAttempting(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.FileDownloadAttempting

    End Sub

    Private Sub downloader_FileDownloadStarted(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.FileDownloadStarted

    End Sub

    Private Sub downloader_filedownloadsucceeded(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.FileDownloadSucceeded

    End Sub

    Private Sub downloader_CancelRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.CancelRequested
    End Sub


    Private Sub downloader_DeletingFilesAfterCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.DeletingFilesAfterCancel
    End Sub

    Private Sub downloader_Canceled(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.Canceled
    End Sub


    ''' <summary>
    ''' Label2 acts as a minimize control, and Label4 (below) closes the form by disposing it.
    ''' </summary>
    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' After the completion screen this button schedules a Windows restart in 15 seconds and ends
    ''' the program; before that it does nothing.
    ''' </summary>
    Private Sub cmdPrev_Click(sender As Object, e As EventArgs) Handles cmdPrev.Click
        If cmdPrev.Text = "Restart now" Then
            Shell("shutdown /r /t 15", AppWinStyle.Hide)
            End
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Appends the reinstall marker lines to Installed.ini; createINI later opens the same file for
    ''' Output, which replaces them.
    ''' </summary>
    Private Sub writeInstalledini()

        Dim Iname As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(InstallationPath + "\Installed.ini", True)
        Iname.WriteLine("REINSTALL-YES")
        Iname.WriteLine("Test Message")
        Iname.Close()
    End Sub

    ''' <summary>
    ''' Writes the web reporter's database settings to db_config.ini under
    ''' WebReporter\WebReporter\dev_help, creating the folder when needed. The file is opened for
    ''' append, so running it again adds another section after the old text. As a side effect it
    ''' sets the global TracDbName for the current product.
    ''' </summary>
    Private Sub WriteDBConfigini()
        Dim destinatioWeb As String = InstallationPath + "\WebReporter\WebReporter\dev_help"
        If Not Directory.Exists(destinatioWeb) Then
            Directory.CreateDirectory(destinatioWeb)
        End If

        Dim Iname As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(destinatioWeb + "\db_config.ini", True)
        Iname.WriteLine("[dbconfig]")
        Iname.WriteLine("tomcat_conf_cluster=false")
        Iname.WriteLine("IPAddress=localhost")
        Iname.WriteLine("PortNo=1433")
        Iname.WriteLine("Database_Driver=mssql")
        Iname.WriteLine("User_Name=sa")
        Iname.WriteLine("Password=SA_PASSWORD_PLACEHOLDER")
        Iname.WriteLine("User_Name1=t_raymedi_hq_dump")
        Iname.WriteLine("User_Name2=t_raymedi_hq_dump")
        Iname.WriteLine("resource.maxactive=100")
        Iname.WriteLine("resource.maxidle=30")
        Iname.WriteLine("Tns_Name=XE")
        Iname.WriteLine("cs_enable=True")
        Iname.WriteLine("App.webappname=WebReporter")
        Iname.WriteLine("Is_weborder=0")
        Dim baseproduct As String = ""
        If SOLBENIA_ProductName = "RPOS6.5" Then
            baseproduct = "RPOS6"
            TracDbName = "RPOSTRACDB"

        ElseIf SOLBENIA_ProductName = "RPOS7" Then
            baseproduct = "RPOS7"
            TracDbName = "RPOS7TRACDB"
        Else
            baseproduct = "DE6"
            TracDbName = "DETRAC_MASTER"
        End If

        Iname.WriteLine("BaseProduct=" & baseproduct)
        ' PRODUCT_NAME is "DE" for the DE6 product and equals BaseProduct otherwise; the database
        ' name comes from the global databaseNameforInfo.
        Iname.WriteLine("PRODUCT_NAME=" & IIf(baseproduct = "DE6", "DE", baseproduct))
        Iname.WriteLine("Database_Name=" + databaseNameforInfo)

        Iname.WriteLine("InstanceName=gft")
        Iname.WriteLine("srfw=false")
        Iname.WriteLine("rpostracdb.Database_Name=" + TracDbName)

        Iname.Close()
    End Sub

    ''' <summary>
    ''' Picks the reporter service name from the product and stops it with net stop in a hidden
    ''' shell, waiting up to 500 seconds (500000 ms). A product with no match leaves the name empty.
    ''' </summary>
    Private Sub stop_WebReporter()
        Dim WebReporter As String = ""
        If SOLBENIA_ProductName = "RPOS7" Then
            WebReporter = "EvveVoRPOS7WRP"
        ElseIf SOLBENIA_ProductName = "RPOS6" Then
            WebReporter = "EvveVoRPOS6WRP"
        ElseIf SOLBENIA_ProductName = "DE" Then
            WebReporter = "EvveVoDEWRP"
        End If
        Shell("net stop " & WebReporter, vbHide, True, 500000)

    End Sub

    ''' <summary>
    ''' The number box appears only for "Partner/Employee". Going back to "Self" clears it, and
    ''' since InlineHelp runs only at load, the box comes back empty rather than with the hint.
    ''' </summary>
    Private Sub cmbInstalledby_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbInstalledby.SelectedIndexChanged
        If cmbInstalledby.SelectedIndex = 1 Then
            txtInstalledBy.Visible = True
            txtInstalledBy.Focus()
            txtInstalledBy.SelectionLength = 0
        Else
            txtInstalledBy.Visible = False
            txtInstalledBy.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Reads the restored shop details, active vertical, edition and licence flags from
    ''' basedatabaseName. It then rewrites Installed.ini, writes DotNetVersion.ini and marks the
    ''' registry. ServerType, RegLang and EvaluationMode are forced to "S", "." and "live" first,
    ''' and the output below depends on them.
    ''' </summary>
    Public Sub createINI()
        ServerType = "S"
        RegLang = "."
        EvaluationMode = "live"
        Try
            Dim ProductName As String
            Dim corporateoffice As String
            Dim Finyear As String
            ' This local helper hides the form's cdbObj field; it connects to the database that
            ' installationType chose.
            Dim cdbObj As New clsDBConn
            cdbObj.DBConnection(basedatabaseName, "SA_PASSWORD_PLACEHOLDER")
            Dim Ddt As New DataTable
            ' The column list depends on the product. The "RPOS7" query also reads pincode, email
            ' and web, and the last query leaves out email, web and pincode, which the loop reads
            ' only in the matching product branch.
            If SOLBENIA_ProductName = "RPOS7" Then
                Ddt = cdbObj.GetDataTable("select msm_shop_name,MSM_RAD_LIC_NO,MSM_COUNTRY,MSM_STATE_CODE,MSM_GSTNO,MSM_EMAIL,MSM_SHOP_TEL,MSM_SHOP_PINCODE,MSM_SHOP_LICENCE_NO1,MSM_SHOP_LICENCE_NO2, MSM_SHOP_CST_NO,MSM_SHOP_ADDR1,MSM_SHOP_ADDR2,MSM_SHOP_ADDR3,MSM_SHOP_FAX_NO,MSM_WEB,MSM_BEG_DT,MSM_RAD_NARRA1 from med_shop_mast", Nothing)
            ElseIf SOLBENIA_ProductName = "RPOS6" Then
                Ddt = cdbObj.GetDataTable("select msm_shop_name,MSM_RAD_LIC_NO,MSM_COUNTRY,MSM_STATE_CODE,MSM_GSTNO,MSM_EMAIL,MSM_SHOP_TEL,MSM_SHOP_LICENCE_NO1,MSM_SHOP_LICENCE_NO2, MSM_SHOP_CST_NO,MSM_SHOP_ADDR1,MSM_SHOP_ADDR2,MSM_SHOP_ADDR3,MSM_SHOP_FAX_NO,MSM_WEB,MSM_BEG_DT,MSM_RAD_NARRA1 from med_shop_mast", Nothing)
            Else
                Ddt = cdbObj.GetDataTable("select msm_shop_name,MSM_RAD_LIC_NO,MSM_COUNTRY,MSM_STATE_CODE,MSM_GSTNO,MSM_SHOP_TEL,MSM_SHOP_LICENCE_NO1,MSM_SHOP_LICENCE_NO2, MSM_SHOP_CST_NO,MSM_SHOP_ADDR1,MSM_SHOP_ADDR2,MSM_SHOP_ADDR3,MSM_SHOP_FAX_NO,MSM_BEG_DT,MSM_RAD_NARRA1 from med_shop_mast", Nothing)

            End If
            ' Each row overwrites the shared globals, so the last row wins. With no rows the
            ' globals keep their earlier values and Finyear is never assigned.
            For Each sql_dr As DataRow In Ddt.Rows
                'Shop Name - msm_shop_name
                businessName = IIf(IsDBNull(fndecript(sql_dr.Item("msm_shop_name"), "DECRYPTION_KEY_PLACEHOLDER")), "", fndecript(sql_dr.Item("msm_shop_name"), "DECRYPTION_KEY_PLACEHOLDER"))
                'MSM_RAD_LIC_NO
                orderno = IIf(IsDBNull(sql_dr.Item("MSM_RAD_LIC_NO")), "", sql_dr.Item("MSM_RAD_LIC_NO"))

                ' Every column follows the same pattern: a database null becomes an empty string,
                ' and any other value is stored as read.
                corporateoffice = IIf(IsDBNull(sql_dr.Item("MSM_COUNTRY")), "", sql_dr.Item("MSM_COUNTRY"))
                GstStateCode = IIf(IsDBNull(sql_dr.Item("MSM_STATE_CODE")), "", sql_dr.Item("MSM_STATE_CODE"))
                VATTinno = IIf(IsDBNull(sql_dr.Item("MSM_GSTNO")), "", sql_dr.Item("MSM_GSTNO"))
                PhoneNo = IIf(IsDBNull(sql_dr.Item("MSM_SHOP_TEL")), "", sql_dr.Item("MSM_SHOP_TEL"))
                drugindex1 = IIf(IsDBNull(sql_dr.Item("MSM_SHOP_LICENCE_NO1")), "", sql_dr.Item("MSM_SHOP_LICENCE_NO1"))
                drugindex2 = IIf(IsDBNull(sql_dr.Item("MSM_SHOP_LICENCE_NO2")), "", sql_dr.Item("MSM_SHOP_LICENCE_NO2"))
                CstNo = IIf(IsDBNull(sql_dr.Item("MSM_SHOP_CST_NO")), "", sql_dr.Item("MSM_SHOP_CST_NO"))
                Address1 = IIf(IsDBNull(sql_dr.Item("MSM_SHOP_ADDR1")), "", sql_dr.Item("MSM_SHOP_ADDR1"))
                Address2 = IIf(IsDBNull(sql_dr.Item("MSM_SHOP_ADDR2")), "", sql_dr.Item("MSM_SHOP_ADDR2"))
                Address3 = IIf(IsDBNull(sql_dr.Item("MSM_SHOP_ADDR3")), "", sql_dr.Item("MSM_SHOP_ADDR3"))
                FaxNo = IIf(IsDBNull(sql_dr.Item("MSM_SHOP_FAX_NO")), "", sql_dr.Item("MSM_SHOP_FAX_NO"))
                ' The financial year start is written as day/month/four-digit year, and as an
                ' empty string when the column is null.
                If Not IsDBNull(sql_dr.Item("MSM_BEG_DT")) Then
                    Dim dtt As DateTime = Convert.ToDateTime(sql_dr.Item("MSM_BEG_DT"))
                    Finyear = dtt.ToString("dd/MM/yyyy")
                Else
                    Finyear = ""
                End If
                Naration = IIf(IsDBNull(sql_dr.Item("MSM_RAD_NARRA1")), "", sql_dr.Item("MSM_RAD_NARRA1"))
                If SOLBENIA_ProductName = "RPOS7" Then
                    webisteAddress = IIf(IsDBNull(sql_dr.Item("MSM_WEB")), "", sql_dr.Item("MSM_WEB"))
                    Emailid = IIf(IsDBNull(sql_dr.Item("MSM_EMAIL")), "", sql_dr.Item("MSM_EMAIL"))
                    Pincode = IIf(IsDBNull(sql_dr.Item("MSM_SHOP_PINCODE")), "", sql_dr.Item("MSM_SHOP_PINCODE"))
                ElseIf SOLBENIA_ProductName = "RPOS6" Then
                    Pincode = ""
                ElseIf SOLBENIA_ProductName = "DE6" Then
                    webisteAddress = ""
                    Emailid = ""
                    Pincode = ""
                End If

            Next

            ' Only active types are read, and the last row supplies both VerticalName and
            ' VerticalId.
            Ddt = cdbObj.GetDataTable("select MTM_TYPE_NAME,mtm_type_code from MED_TYPE_MASTER where mtm_type_active = 'Y'", Nothing)

            For Each sql_dr As DataRow In Ddt.Rows
                VerticalName = IIf(IsDBNull(sql_dr.Item("MTM_TYPE_NAME")), "", sql_dr.Item("MTM_TYPE_NAME"))
                VerticalId = IIf(IsDBNull(sql_dr.Item("mtm_type_code")), "", sql_dr.Item("mtm_type_code"))
            Next
            'fetching product edition from database
            ProductName = cdbObj.GetValueFromTbl("select msqm_tran_slno from med_seq_mast where msqm_tran_type like '%prdty%'", Nothing, True)
            ' Codes 1 to 4 become the edition names; any other value is written as read.
            If ProductName = "1" Then
                ProductName = "Starter"
            ElseIf ProductName = "2" Then
                ProductName = "Standard"
            ElseIf ProductName = "3" Then
                ProductName = "Professional"
            ElseIf ProductName = "4" Then
                ProductName = "Enterprise"
            End If
            ' "1" means chain; any other value, including empty, means local.
            LicenceType = cdbObj.GetValueFromTbl("select msqm_tran_slno from med_seq_mast where msqm_tran_type like '%ishqe%'", Nothing, True)
            If LicenceType = "1" Then
                LicenceType = "chain"
            Else
                LicenceType = "local"
            End If
            Dim ProductType As String
            ' Licensed when an order number exists; without one it is Starter if EditionValue is
            ' "ST" and Trial otherwise.
            If orderno <> "" Then
                ProductType = "Licensed"
            ElseIf orderno = "" And EditionValue = "ST" Then
                ProductType = "Starter"
            ElseIf orderno = "" Then
                ProductType = "Trial"
            End If


            Dim DotNetVer, osName As String
            Dim osVer As Integer

            DotNetVer = GetVersionFromRegistry()
            osName = getOsName()
            ' Only the major part of the OS version is kept.
            osVer = Environment.OSVersion.Version.Major


            ' File number 1 opened for Output empties Installed.ini before writing, so only what
            ' this method writes remains in it.
            FileOpen(1, InstallationPath + "\Installed.ini", OpenMode.Output)

            ' A first install writes the full product block; a reinstall writes only the
            ' "REINSTALL-YES" marker.
            If (is_Reinstall = False) Then
                If (SOLBENIA_ProductName = "RPOS7") Then
                    ' ServerType was set to "S" at the top of this method, so the IIf choices on
                    ' ServerType here take their first branch and the detailed block below is
                    ' written.
                    PrintLine(1, "ShopName-" & IIf(ServerType = "S", UCase(businessName), ""))
                    PrintLine(1, "LicNo-.")
                    PrintLine(1, "Corporate-" & IIf(ServerType = "S", UCase(corparateName), ""))
                    PrintLine(1, "LicPeriod-" & UCase(ServerType))
                    PrintLine(1, "AppPath-" & InstallationPath)
                    PrintLine(1, "DbPath-" & InstallationPath)
                    PrintLine(1, "ProductName-," & IIf(ServerType = "S", Trim(VerticalName), ""))
                    PrintLine(1, "ProductIdList-," & VerticalId)
                    PrintLine(1, "DefaultProductName-" & IIf(ServerType = "S", Trim(VerticalName), ""))
                    PrintLine(1, "Language-.")
                    PrintLine(1, "InstallType-" & IIf(Trim(LicenceType) = "", "local", LicenceType))
                    PrintLine(1, "SelectInstal_type-" & IIf(ServerType = "S", ProductName, ""))
                    PrintLine(1, "SerialNo-" & orderno)
                    PrintLine(1, "Service-No")
                    PrintLine(1, "Database-" & sqlversion)
                    PrintLine(1, "setup version-" & version)
                    PrintLine(1, "Username-Admin")
                    PrintLine(1, "Payvcwvw-18970X874U60B4H046279O9K9U913NY6")
                    PrintLine(1, "ProductSetup-" & ProductType)
                    PrintLine(1, "DotnetVer-" & DotNetVer)
                    PrintLine(1, "OsName-" & osName)
                    PrintLine(1, "OsVersion-" & osVer)
                    If ServerType = "S" Then
                        PrintLine(1, "VATTERRITORY-" & gstTeritory)
                        PrintLine(1, "[EVVEVO]")
                        PrintLine(1, "version=" & version)
                        PrintLine(1, "Country-" & corporateoffice)
                        PrintLine(1, "State-" & GstState)
                        PrintLine(1, "StateCode-" & GstStateCode)
                        PrintLine(1, "OrderNo-" & orderno)
                        PrintLine(1, "GSTtinno-" & Trim(VATTinno))
                        PrintLine(1, "Vattinno-" & Trim(VATTinno))
                        PrintLine(1, "cstno-" & Trim(CstNo))
                        PrintLine(1, "DLNO1-" & Trim(drugindex1))
                        PrintLine(1, "DLNO2-" & Trim(drugindex2))
                        PrintLine(1, "FSSAINO-" & Trim(tngstNo))
                        PrintLine(1, "Finyearbegin-" & Finyear)
                        PrintLine(1, "Address1-" & Trim(Address1))
                        PrintLine(1, "Address2-" & Trim(Address2))
                        PrintLine(1, "Address3-" & Trim(Address3))
                        PrintLine(1, "Pincode-" & Trim(Pincode))
                        PrintLine(1, "Phone-" & Trim(PhoneNo))
                        PrintLine(1, "Mobile-" & Trim(mobileNo))
                        PrintLine(1, "Fax-" & Trim(FaxNo))
                        PrintLine(1, "Email-" & Trim(Emailid))
                        PrintLine(1, "Web-" & Trim(webisteAddress))
                        PrintLine(1, "Narration-" & Trim(Naration))
                        PrintLine(1, "Billprintmsg-" & Trim(billMessage))
                        PrintLine(1, "TranYearList-")
                    End If
                ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                    PrintLine(1, "ShopName-" & IIf(ServerType = "S", UCase(businessName), ""))
                    PrintLine(1, "LicNo-.")
                    PrintLine(1, "Corporate-" & IIf(ServerType = "S", UCase(corparateName), ""))
                    PrintLine(1, "LicPeriod-" & UCase(ServerType))
                    PrintLine(1, "AppPath-" & InstallationPath)
                    PrintLine(1, "DbPath-" & InstallationPath)
                    PrintLine(1, "ProductName-," & IIf(ServerType = "S", Trim(VerticalName), ""))
                    PrintLine(1, "ProductIdList-," & VerticalId)
                    PrintLine(1, "DefaultProductName-" & IIf(ServerType = "S", Trim(VerticalName), ""))
                    PrintLine(1, "Language-" & RegLang)
                    PrintLine(1, "GSTstate-" & gstTeritory)
                    PrintLine(1, "InstallType-" & IIf(Trim(LicenceType) = "", "local", LicenceType))
                    PrintLine(1, "AppType-" & IIf(ServerType = "S", ProductName, ""))
                    PrintLine(1, "SerialNo-" & orderno)
                    PrintLine(1, "Service-No")
                    PrintLine(1, "Database-" & sqlversion)
                    PrintLine(1, "setup version-" & version)
                    PrintLine(1, "Username-Admin")
                    PrintLine(1, "Payvcwvw-18970X874U60B4H046279O9K9U913NY6")
                    PrintLine(1, "ProductSetup-" & ProductType)
                    PrintLine(1, "MallManagerinstalled-")
                    PrintLine(1, "MallManagerType-")
                    PrintLine(1, "MallManagerUploadMode-")
                    PrintLine(1, "DotnetVer-" & DotNetVer)
                    PrintLine(1, "OsName-" & osName)
                    PrintLine(1, "OsVersion-" & osVer)
                    If ServerType = "S" Then
                        PrintLine(1, "Country-" & corporateoffice)
                        PrintLine(1, "State-" & GstState)
                        PrintLine(1, "StateCode-" & GstStateCode)
                        PrintLine(1, "OrderNo-" & orderno)
                        PrintLine(1, "Vattinno-" & Trim(VATTinno))
                        PrintLine(1, "GSTtinno-" & Trim(VATTinno))
                        PrintLine(1, "cstno-" & Trim(CstNo))
                        PrintLine(1, "DLNO1-" & Trim(drugindex1))
                        PrintLine(1, "DLNO2-" & Trim(drugindex2))
                        PrintLine(1, "FSSAINO-" & Trim(tngstNo))
                        PrintLine(1, "Finyearbegin-" & Finyear)
                        PrintLine(1, "Address1-" & Trim(Address1))
                        PrintLine(1, "Address2-" & Trim(Address2))
                        PrintLine(1, "Address3-" & Trim(Address3))
                        PrintLine(1, "Pincode-" & Trim(Pincode))
                        PrintLine(1, "Phone-" & Trim(PhoneNo))
                        PrintLine(1, "Mobile-" & Trim(mobileNo))
                        PrintLine(1, "Fax-" & Trim(FaxNo))
                        PrintLine(1, "Email-" & Trim(Emailid))
                        PrintLine(1, "Web-" & Trim(webisteAddress))
                        PrintLine(1, "Narration-" & Trim(Naration))
                        PrintLine(1, "Billprintmsg-" & Trim(billMessage))
                        PrintLine(1, "TranYearList-")
                    End If
                ElseIf SOLBENIA_ProductName = "DE6" Or SOLBENIA_ProductName = "DE5" Then
                    PrintLine(1, "ShopName-" & UCase(businessName))
                    PrintLine(1, "LicNo-.")
                    PrintLine(1, "Corporate-" & UCase(corparateName))
                    PrintLine(1, "CustomerID-.")
                    PrintLine(1, "LicPeriod-" & UCase(ServerType))
                    PrintLine(1, "InsType-" & UCase(ServerType))
                    PrintLine(1, "SerialNo-" & orderno)
                    If (License = "L") Then
                        PrintLine(1, "LicenseType-P")
                    ElseIf License = "T" Or License = "S" Then
                        PrintLine(1, "LicenseType-S")
                    End If

                    PrintLine(1, "NatureBusiness-Stockist")
                    PrintLine(1, "AppType-" & IIf(ServerType = "S", ProductName, ""))
                    PrintLine(1, "AppPath-" & InstallationPath)
                    PrintLine(1, "DbPath-" & InstallationPath + "\Data")
                    PrintLine(1, "ProductName-," & Trim(VerticalName))
                    PrintLine(1, "ProductIdList-," & VerticalId)
                    PrintLine(1, "Language-" & RegLang)
                    PrintLine(1, "Payvcwvw-18970X874U60B4H046279O9K9U913NY6")
                    PrintLine(1, "DotnetVer-" & DotNetVer)
                    PrintLine(1, "OsName-" & osName)
                    PrintLine(1, "OsVersion-" & osVer)
                    If ServerType = "S" Then
                        PrintLine(1, "GSTTERRITORY-" & gstTeritory)
                        PrintLine(1, "InstallType-" & IIf(Trim(LicenceType) = "", "local", LicenceType))
                        PrintLine(1, "Country-" & corporateoffice)
                        PrintLine(1, "State-" & GstState)
                        PrintLine(1, "StateCode-" & GstStateCode)
                        PrintLine(1, "OrderNo-" & orderno)
                        PrintLine(1, "Vattinno-" & Trim(VATTinno))
                        PrintLine(1, "GSTtinno-" & Trim(VATTinno))
                        PrintLine(1, "cstno-" & Trim(CstNo))
                        PrintLine(1, "DLNO1-" & Trim(drugindex1))
                        PrintLine(1, "DLNO2-" & Trim(drugindex2))
                        PrintLine(1, "FSSAINO-" & Trim(tngstNo))
                        PrintLine(1, "Finyearbegin-" & Finyear)
                        PrintLine(1, "Address1-" & Trim(Address1))
                        PrintLine(1, "Address2-" & Trim(Address2))
                        PrintLine(1, "Address3-" & Trim(Address3))
                        PrintLine(1, "Pincode-" & Trim(Pincode))
                        PrintLine(1, "Phone-" & Trim(PhoneNo))
                        PrintLine(1, "Mobile-" & Trim(mobileNo))
                        PrintLine(1, "Fax-" & Trim(FaxNo))
                        PrintLine(1, "Email-" & Trim(Emailid))
                        PrintLine(1, "Web-" & Trim(webisteAddress))
                        PrintLine(1, "Narration-" & Trim(Naration))
                        PrintLine(1, "Billprintmsg-" & Trim(billMessage))
                        PrintLine(1, "TranYearList-")
                    End If
                    PrintLine(1, "Test Message")


                End If
            Else
                PrintLine(1, "REINSTALL-YES")
            End If

            ' Written in every case, after whichever block was chosen above.
            PrintLine(1, "Test Message")

            FileClose(1)

            ' DotNetVersion.ini gets the .NET version and the OS major version under the LOCAL
            ' section.
            WriteIniValue(InstallationPath + "\DotNetVersion.ini", "LOCAL", "DotNetVersion", DotNetVer)
            WriteIniValue(InstallationPath + "\DotNetVersion.ini", "LOCAL", "OSName", osVer)
            Dim k As RegistryKey
            ' Sets BizConf to "completed" under the current user's Software key for regNode. If
            ' that key does not exist, OpenSubKey returns Nothing, SetValue throws, and the catch
            ' below logs it.
            k = Registry.CurrentUser.OpenSubKey("Software\" & regNode, True)
            k.SetValue("BizConf", "completed")
            k.Close()

        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "createINI", True)
        End Try
    End Sub
    ''' <summary>
    ''' For each edition code it checks whether VerticalId is in that edition's unsupported list
    ''' (IndexOf returns -1 when absent). On a match it clears EditionValue and resets enbvalue to
    ''' 0; only the cash register case also shows a status message.
    ''' </summary>
    Private Sub editionVSvertical()
        ' ignoring the invalid edition for the selected vertical by editionVSverticaL()
        ' in bizconf it will save empty if any edition selected for the unsupportable editon 
        If CRnotsupportedList.IndexOf(VerticalId) <> -1 AndAlso EditionValue = "CR" Then
            showStatusMessage("Cash register edition not supported for selected vertical")
            EditionValue = ""
            enbvalue = 0
        End If
        If SRnotsupportedList.IndexOf(VerticalId) <> -1 AndAlso EditionValue = "SR" Then
            EditionValue = ""
            enbvalue = 0
        End If
        If SDnotsupportedList.IndexOf(VerticalId) <> -1 AndAlso EditionValue = "SD" Then
            EditionValue = ""
            enbvalue = 0
        End If
        If PFnotsupportedList.IndexOf(VerticalId) <> -1 AndAlso EditionValue = "PF" Then
            EditionValue = ""
            enbvalue = 0
        End If
        If EEnotsupportedList.IndexOf(VerticalId) <> -1 AndAlso EditionValue = "EE" Then
            EditionValue = ""
            enbvalue = 0
        End If
    End Sub
End Class
