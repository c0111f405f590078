' Runs a Windows Forms installer through a fresh install, reinstall or client install of a
' point-of-sale product. installationType checks the chosen path and calls Installation, which
' makes sure the SQL Server service is running, tests a master connection and may run the base
' setup silently. It then rebuilds the two ini files, records the install path in the ini file and
' in the per-user registry, and either restores a backup or runs DBManager.exe through
' CallDBmanager. call_Reinstall_or_Clientinstall instead extracts a client zip beside the program,
' copies the product folder to InstallationPath, registers DLLs and sets up the database. Shared
' fields such as InstallationPath, InstallType and isPosAlreadyNotInsalled carry state between
' these steps, and several failures stop the whole process with End instead of returning.
Imports System.IO
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports Ionic.Zip
Imports ConnectPlusRestore

Partial Public Class frmClientInsIp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the full install for the path the user chose. Nothing is changed on disk unless the
    ''' path is non-empty, and the ini files are rebuilt only after Installation returns.
    ''' </summary>
    Public Sub installationType(ByVal restorePath As String)
        Try
            ' Installation reads baseSetupFilePath rather than this parameter, so the value must
            ' be stored before that call.
            baseSetupFilePath = restorePath
            ' A VB string comparison with "" also matches Nothing, so an unset path takes this
            ' branch as well and turns the browse and proceed controls back on.
            If baseSetupFilePath = "" Then
                chkDownload.Visible = True
                Set_enableButton(btnProceed)
                Set_enableButton(cmdBrowse)
                cmdSelectPOS.Visible = True
                MsgBox("Installation Path Cannot be empty")
                Exit Sub
            End If
            HideAllPanels()
            PnlInstallPath.Visible = True
            pnlInsSts.Visible = True

            WriteSetupLog("I", "Calling installation", "frmRestoreInstall", "", True)
            ' Installation can end the process. If it returns, it has either run the base setup or
            ' skipped it, depending on InstallType and whether the setup file exists.
            Installation()
            ' Any earlier Installed.ini and localdata.ini are deleted, so no copy from a previous
            ' install is left when createINI and createLocaldata run.
            If FileIO.FileSystem.FileExists(InstallationPath & "\Installed.ini") Then
                FileIO.FileSystem.DeleteFile(InstallationPath & "\Installed.ini")
            End If

            createINI()
            If FileIO.FileSystem.FileExists(InstallationPath & "\localdata.ini") Then
                FileIO.FileSystem.DeleteFile(InstallationPath & "\localdata.ini")
            End If
            createLocaldata()
            ' Each product has its own key name, used in both localdata.ini and
            ' HKCU\Software\EvveVo. CreateSubKey opens the key for writing, creating it when it
            ' does not exist.
            If SOLBENIA_ProductName = "RPOS7" Then
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "RPOS7PATH", InstallationPath)
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ADB_REINS", "1")
                Using evveVoKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\EvveVo")
                    evveVoKey.SetValue("RPOS7PATH", InstallationPath)
                End Using
            ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "RPOSPATH", InstallationPath)
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ADB_REINS", "1")
                Using evveVoKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\EvveVo")
                    evveVoKey.SetValue("RPOSPATH", InstallationPath)
                End Using
            ElseIf SOLBENIA_ProductName = "DE6" Then
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "DEPATH", InstallationPath)
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ADB_REINS", "1")
                ' For DE6 only, the trimmed product key is also stored under Scathed after being
                ' passed through fnencrypt.
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Scathed", fnencrypt(Trim(productKey), "<ENCRYPTION_KEY>"))
                Using evveVoKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\EvveVo")
                    evveVoKey.SetValue("DEPATH", InstallationPath)
                End Using
            End If

            ' A selected backup is restored from restoreDbPath with DBsetType set to "BAK".
            ' Otherwise CallDBmanager must return True, or the process ends before the completion
            ' marker below is written.
            If isBackupSelected = True Then
                Dim restoreDb As New RestoreDb()
                DBsetType = "BAK"
                restoreDb.restoreDb(restoreDbPath, False)
            Else
                If Not CallDBmanager() Then
                    End
                End If
            End If
            ' The "running" value is written only after the database step above has returned, so
            ' it marks that database setup finished.
            WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "running", fnencrypt("completed", ""))
            Dim errorAddons As String
            WriteSetupLog("I", "installation completed", "frmRestoreInstall", "", True)

            ' Installation sets isPosAlreadyNotInsalled only when it actually ran the base setup.
            ' Add-ons, the path value and Installed.ini are therefore handled here only on a fresh
            ' install, not for switch-to-live or reinstall.
            If isPosAlreadyNotInsalled Then

                ' is_ihavesetup_enabled follows chkDownload through chkDownload_CheckedChanged.
                ' When the box is checked, both add-on installers are skipped.
                If is_ihavesetup_enabled = False Then

                    WriteSetupLog("I", "Installing web reporter and print design", "frmRestoreInstall", "", True)
                    ' Slot 0 or 1 is filled only when the matching installer file is missing from
                    ' InstallationPath.
                    Dim failedproducts(2) As String

                    'Install print design tool
                    If File.Exists(InstallationPath & "\Easy_print.exe") Then
                        ' Passing True makes InstallEasy_PrintandWebReporter start the print
                        ' design installer with only /VERYSILENT.
                        InstallEasy_PrintandWebReporter(InstallationPath & "\Easy_print.exe", True)
                    Else
                        failedproducts(0) = "Print Design tool"
                    End If
                    WriteDBConfigini()
                    'Start web reporter
                    If File.Exists(InstallationPath & "\web_reporter.exe") Then
                        'To Stop task of web reporter
                        Shell("taskkill /F /IM tomcat5w.exe", AppWinStyle.Hide, True, 100000)
                        ' The Shell call above forcibly ends tomcat5w.exe and waits for taskkill.
                        ' The product's web reporter service is then stopped, and only after that
                        ' is its installer started.
                        stop_WebReporter()
                        ' Passing False adds /PRODUCT= followed by the product name to the
                        ' reporter installer's arguments.
                        InstallEasy_PrintandWebReporter(InstallationPath & "\web_reporter.exe", False)
                    Else
                        failedproducts(1) = "Smart Reports [WebReports]"
                    End If

                    ' errorAddons joins the slot values with ", ". It starts as Nothing, which the
                    ' <> "" test treats as empty.
                    If failedproducts.Count <> 0 Then
                        For i As Integer = 0 To failedproducts.Count - 1
                            If errorAddons <> "" Then
                                errorAddons = errorAddons & ", " & failedproducts(i)
                            Else
                                errorAddons = failedproducts(i)
                            End If
                        Next
                    End If
                    HideAllPanels()
                End If

                pgNTinsContious.Visible = False

                Application.DoEvents()

                ' Picks the same key name used for the earlier ini write. Any product other than
                ' the first two, DE6 included, maps to DEPATH.
                Dim ProductAppPath As String = ""
                If SOLBENIA_ProductName = "RPOS7" Then
                    ProductAppPath = "RPOS7PATH"
                ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                    ProductAppPath = "RPOSPATH"
                Else
                    ProductAppPath = "DEPATH"
                End If
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", ProductAppPath, InstallationPath)

                writeInstalledini()

            End If

            ' The completion screen is reached only when no exception occurred above. It posts
            ' codes 62 and 63, hides the path controls and relabels the two buttons Finish and
            ' Restart now.
            doPOSTtoCRM(62, "ReInstall- Client Installation. Installed Successfully.")
            HideAllPanels()
            lblInstallationPath.Visible = False
            txtBrowse.Visible = False
            cmbDrive.Visible = False
            cmdBrowse.Visible = False
            lblfreediskspace.Visible = False

            doPOSTtoCRM(63, "Reinstall-Client Completed")
            Me.BackgroundImage = My.Resources.Complete
            Set_enableButton(btnProceed)
            Set_enableButton(cmdPrev)
            btnProceed.Text = "Finish"
            cmdPrev.Text = "Restart now"
            showStatusMessage("Installation Completed.")
            Application.DoEvents()

        Catch ex As Exception
            ' Every exception in the steps above is logged with a fixed text rather than
            ' ex.Message. The form stays in whatever state it was in when the failure happened,
            ' and no completion is posted.
            WriteSetupLog("E", "InstallationType", "frmRestoreInstall", "installationType", True)
        End Try
    End Sub
    ''' <summary>
    ''' Queues a single download of SetupLink, saved as SetupName in filepath. When SetupLink is
    ''' empty, nothing happens.
    ''' </summary>
    Public Sub downloadProduct(ByVal filepath As String)
        Try
            If SetupLink <> "" Then
                With downloader
                    ' Clearing the list first means only this one file is fetched, even if earlier
                    ' calls queued others.
                    .Files.Clear()
                    .LocalDirectory = filepath
                    .Files.Add(New FileDownloader.FileInfo(SetupLink, SetupName))
                    ' A copy of the target file already in filepath is deleted before the download
                    ' starts.
                    If File.Exists(filepath & "\" & SetupName) Then File.Delete(filepath & "\" & SetupName)
                    WriteSetupLog("Starting download for POS setup " & SetupLink, "frmClientInsIp_Load", "", "", True)
                    downloader.SupportsProgress = True
                    .Start()
                End With
            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "restoredb", "downloadProduct", True)
        End Try

    End Sub
    ''' <summary>
    ''' Checks that the SOLBENIA SQL instance is usable, then runs the product setup silently when
    ''' this is a fresh install. If SQL is unreachable or the setup fails, the application ends.
    ''' </summary>
    Public Sub Installation()

        Try
            ' InstallationisinProgress stays set while the checks and the setup run; the Finally
            ' block clears it.
            InstallationisinProgress = True
            ' The service and interact-mode steps run only in "live" mode. Other modes go straight
            ' to the connection test.
            If EvaluationMode = "live" Then
                WriteSetupLog("Starting Installation of Product", "frmClientInsIp_Load", "Installation", "", True)
                ' Check if trial version then enable sql interact mode condition
                If EvaluationMode <> "demo" Then

                    ' If the installation is license mode then enable sql interact mode
                    Shell(Environment.SystemDirectory & "\sc.exe config MSSQL$SOLBENIA type= own type= interact", AppWinStyle.Hide, False, -1)
                    ' sc config sets the SQL service to run in its own process with desktop
                    ' interaction. Shell is called with Wait False, so the command is not awaited
                    ' and its result is not checked.
                    WriteSetupLog("I", "Restaring sql in Installation()", "frmsetupwizard", "cmdstart_click", True)
                    WriteSetupLog("I", "SQL Interact configuration enabled", "frmsetupwizard", "cmdstart_click", True)
                End If

                ' IsSQLRunningCondition starts the service if it is not running. A False result
                ' ends the process here.
                Dim isSQLAvailable As Boolean = IsSQLRunningCondition()
                If isSQLAvailable = False Then
                    WriteSetupLog("Sql is not running.", "frmClientInsIp_Load", "Installation", "", True)
                    End 'quit from the installation if sql instance SOLBENIA not running and not proceed for further steps.
                End If
            End If
            WriteSetupLog("Sql is  running.", "frmClientInsIp_Load", "Installation", "", True)
            cdbObj = New clsDBConn
            ' The master test uses the configured password. If it fails, a critical message is
            ' shown and the process ends, so nothing below runs without a working connection.
            If cdbObj.testConnection("master", "<DB_PASSWORD>") = False Then
                MsgBox("Sql installation is not done properly [Please check the SQL 'SOLBENIA' instance username & password]. Kindly verify the sql installation log and try the same", MsgBoxStyle.Critical)
                WriteSetupLog("I", "Sql installation is not done properly. Kindly verify the sql installation log and try the same", "frmInstaller", "Installation", True)
                End 'quit from the installation if sql instance SOLBENIA not running and not proceed for further steps.
            End If
            WriteSetupLog("Sql test connection is success.", "frmClientInsIp_Load", "Installation", "", True)
            ' The base setup runs only for install types other than switch-to-live and reinstall,
            ' and only when baseSetupFilePath names an existing file. In every other case
            ' isPosAlreadyNotInsalled is left as it was.
            If InstallType <> "SWITCHTOLIVE" And InstallType <> "REINSTALL" Then
                If (File.Exists(baseSetupFilePath) = True) Then
                    WriteSetupLog("File Exists in " & baseSetupFilePath, "frmClientInsIp_Load", "Installation", "", True)
                    lblInstallInfo.Visible = True
                    pgNTinsContious.Visible = True
                    pgNTinsContious.Style = ProgressBarStyle.Marquee
                    pgNTinsContious.MarqueeAnimationSpeed = 50
                    Dim procInfo As Process
                    ' Starts the setup with silent and no-restart switches. The install directory
                    ' is quoted so that paths containing spaces stay one argument.
                    procInfo = Process.Start(baseSetupFilePath, "/VERYSILENT /NORESTART /DIR=""" & InstallationPath & """ /INSTALL=AUTO")
                    WriteSetupLog("Installation process started of " & baseSetupFilePath & "in " & InstallationPath, "frmClientInsIp_Load", "Installation", "", True)
                    ' Polls with DoEvents so the form stays responsive while the setup runs. The
                    ' flag is also set after the loop, once the setup has exited with code zero.
                    While procInfo.HasExited = False
                        Application.DoEvents()
                        isPosAlreadyNotInsalled = True
                    End While
                    ' A non-zero exit code ends the process, so isPosAlreadyNotInsalled stays True
                    ' only when the setup succeeded.
                    If procInfo.ExitCode <> 0 Then
                        End
                    End If
                    isPosAlreadyNotInsalled = True
                End If
            End If
            WriteSetupLog("Installation Completed.", "frmClientInsIp_Load", "Installation", "", True)


        Catch ex As Exception
            ' Exceptions are logged and swallowed, so installationType goes on to the ini and
            ' database steps afterwards.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "Installation", True)
        Finally
            InstallationisinProgress = False
        End Try


    End Sub
    ''' <summary>
    ''' "Clientinstall" extracts the bundled zip, copies the product files and sets up the database.
    ''' Any other Purpose value only rewrites the path values and reruns DLL registration against
    ''' files already in InstallationPath.
    ''' </summary>
    Public Sub call_Reinstall_or_Clientinstall(ByRef Purpose As String)
        WriteSetupLog("call_Reinstall_or_Clientinstall Called.", "frmClientInsIp_Load", "call_Reinstall_or_Clientinstall", "", True)
        InstallationisinProgress = True
        HideAllPanels()
        showStatusMessage("Please wait while Installation is in progress. It may take few minutes to complete [approximately 2 to 10 mins]. This variation is based on the system performance.")
        pnlInsSts.Visible = True
        pgNTinsContious.Visible = True
        ' The Continuous style lets the bar show progress against the Maximum that is set below
        ' from the archive size.
        pgNTinsContious.Style = ProgressBarStyle.Continuous
        pgNTinsContious.MarqueeAnimationSpeed = 50
        ServerType = "C"
        Dim procInfo As Process

        If Purpose = "Clientinstall" Then
            ' fileCount is reset here. fileCount and totalZipFileSize are both added to once per
            ' archive entry.
            fileCount = 0
            Dim blobzip As New ZipFile
            WriteSetupLog("Starting Extraction of Blob setup Zip file.", "frmClientInsIp_Load", "call_Reinstall_or_Clientinstall", "", True)
            Try
                blobzip = ZipFile.Read(Environment.CurrentDirectory & "\CLIENT_INSTALL_SOLBENIA.zip")
                For Each en As ZipEntry In blobzip
                    fileCount += 1
                    totalZipFileSize += en.UncompressedSize
                Next
                ' The archive is read once only to count entries and sizes, and is disposed before
                ' Unzip opens it again.
                blobzip.Dispose()
                ' Maximum is in units of 1000 bytes. For example, entries totalling 2,500,000
                ' uncompressed bytes give a Maximum of 2500.
                pgNTinsContious.Maximum = totalZipFileSize / 1000

                Application.DoEvents()
                lblInstallStatus.Text = "Extraction In Progress.."
                WriteSetupLog("Unzipping Zip file.", "frmClientInsIp_Load at " & Environment.CurrentDirectory, "call_Reinstall_or_Clientinstall", "", True)

                ' The RPOS7 extraction folder left by an earlier run is deleted before extracting.
                If Directory.Exists(Environment.CurrentDirectory & "\EvveVoRPOS7") Then Directory.Delete(Environment.CurrentDirectory & "\EvveVoRPOS7", True)
                Unzip(Environment.CurrentDirectory & "\CLIENT_INSTALL_SOLBENIA.zip", Environment.CurrentDirectory)
            Catch ex As Exception

                ' Any failure while reading or extracting the archive lands here. Using cdbObj, it
                ' deletes the stored CLIENT_SETUP rows from client_install_blob through a master
                ' connection, asks for a restart of the server POS and leaves the method.
                cdbObj.DBConnection("master", "<DB_PASSWORD>")
                cdbObj.ExecuteQry("delete from client_install_blob where CIB_FILE_TYPE = 'CLIENT_SETUP'", Nothing, True, "")
                MsgBox("Please restart your Server POS and try again.")
                WriteSetupLog("I", "Corrupted Zip File", "", "", True)
                Exit Sub

            End Try

            ' Chooses the extracted folder for the product. Any product other than the first two
            ' uses the DE folder.
            Dim ProductPATH As String = ""
            If SOLBENIA_ProductName = "RPOS7" Then
                ProductPATH = "EvveVoRPOS7"
            ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                ProductPATH = "EvveVoRPOS6"
            Else
                ProductPATH = "EvveVoDE"
            End If
            ' Directories are created first so that every file copy below has an existing target
            ' folder. The source prefix is replaced by InstallationPath, so <current>\<folder>\bin
            ' becomes InstallationPath\bin.
            Dim foldersToCopy As String() = Directory.GetDirectories(Environment.CurrentDirectory & "\" & ProductPATH, "*", SearchOption.AllDirectories)

            For Each d As String In foldersToCopy
                Directory.CreateDirectory(d.Replace(Environment.CurrentDirectory & "\" & ProductPATH, InstallationPath))
            Next
            'Copy all files to new destination directory 
            Dim filesToCopy As String() = Directory.GetFiles(Environment.CurrentDirectory & "\" & ProductPATH, "*.*", SearchOption.AllDirectories)
            For Each sourceFile As String In filesToCopy
                ' The overwrite flag True replaces files that already exist at the destination.
                File.Copy(sourceFile, sourceFile.Replace(Environment.CurrentDirectory & "\" & ProductPATH, InstallationPath), True)
            Next

            If FileIO.FileSystem.FileExists(InstallationPath & "\Installed.ini") Then
                FileIO.FileSystem.DeleteFile(InstallationPath & "\Installed.ini")
            End If
            WriteSetupLog("Calling Create Ini Method.", "frmClientInsIp_Load at " & InstallationPath, "call_Reinstall_or_Clientinstall", "", True)
            createINI()
            WriteSetupLog("Calling Create Ini Method Completed.", "frmClientInsIp_Load at " & InstallationPath, "call_Reinstall_or_Clientinstall", "", True)

            If FileIO.FileSystem.FileExists(InstallationPath & "\localdata.ini") Then
                FileIO.FileSystem.DeleteFile(InstallationPath & "\localdata.ini")
            End If
            WriteSetupLog("Calling Create local data Method.", "frmClientInsIp_Load at " & InstallationPath, "call_Reinstall_or_Clientinstall", "", True)
            createLocaldata()
            WriteSetupLog("Calling Create local data Method.", "frmClientInsIp_Load at " & InstallationPath, "call_Reinstall_or_Clientinstall", "", True)
        End If
        ' The progress flag is cleared here, although the registry writes, DLL registration and
        ' database setup below still run.
        InstallationisinProgress = False
        If SOLBENIA_ProductName = "RPOS7" Then
            WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "RPOS7PATH", InstallationPath)
            WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ADB_REINS", "1")
            Using evveVoKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\EvveVo")
                evveVoKey.SetValue("RPOS7PATH", InstallationPath)
            End Using
        ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
            WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "RPOSPATH", InstallationPath)
            WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ADB_REINS", "1")
            Using evveVoKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\EvveVo")
                evveVoKey.SetValue("RPOSPATH", InstallationPath)
            End Using
        ElseIf SOLBENIA_ProductName = "DE6" Then
            WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "DEPATH", InstallationPath)
            WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ADB_REINS", "1")
            WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Scathed", fnencrypt(Trim(productKey), "<ENCRYPTION_KEY>"))
            Using evveVoKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\EvveVo")
                evveVoKey.SetValue("DEPATH", InstallationPath)
            End Using
        End If
        ' dllregister.exe comes from the files just copied. When Purpose is not "Clientinstall",
        ' it must already be present in InstallationPath.
        procInfo = Process.Start(InstallationPath & "\sys_app_dll_files\dllregister.exe", "/VERYSILENT /NORESTART /DIR=""" & InstallationPath & """")

        Dim idOfProcess As Integer = procInfo.Id
        While procInfo.HasExited = False
            Application.DoEvents()
        End While
        ' A non-zero exit code deletes the Product_Apppath value from the same registry key and
        ' ends the process, skipping the database setup.
        If procInfo.ExitCode <> 0 Then
            Registry.CurrentUser.OpenSubKey("Software\EvveVo", True).DeleteValue(Product_Apppath)
            End
        End If

        WriteSetupLog("Calling DB Manager.", "frmClientInsIp_Load", "call_Reinstall_or_Clientinstall", "", True)
        ' Database setup and the "running" marker happen only for a client install.
        If Purpose = "Clientinstall" Then
            If isBackupSelected = True Then
                Dim restoreDb As New RestoreDb()
                DBsetType = "BAK"
                restoreDb.restoreDb(restoreDbPath, False)
            Else
                If Not CallDBmanager() Then
                    End
                End If
            End If

            WriteSetupLog("Calling DB Manager Completed.", "frmClientInsIp_Load", "call_Reinstall_or_Clientinstall", "", True)
            WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "running", fnencrypt("completed", ""))
        End If
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Runs DBManager.exe with an argument that depends on the product and reports success through
    ''' a value DBManager leaves in localdata.ini.
    ''' </summary>
    Private Function CallDBmanager() As Boolean
        Try
            Dim dbsetType As String = ""
            If SOLBENIA_ProductName = "RPOS7" Then
                dbsetType = "silent"
            ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                ' The argument is the lowercase first three letters of today's day name plus the
                ' day of the month. For example, Tuesday the 5th gives "tue5". The day name comes
                ' from the current culture.
                dbsetType = Mid(Date.Now.ToString("dddd"), 1, 3).ToLower & Now.Day
            ElseIf SOLBENIA_ProductName = "DE6" Then
                dbsetType = "Almighty"
            End If
            ' The form is hidden while DBManager runs. Shell waits for it with no timeout (-1),
            ' and the form is shown again after it exits.
            Me.Hide()
            doPOSTtoCRM(7, "")
            WriteSetupLog("I", InstallationPath & "\DBManager.exe " & dbsetType, "", "", True)
            Shell(InstallationPath & "\DBManager.exe " & dbsetType, AppWinStyle.MinimizedFocus, True, -1)
            MyBase.Show()
            ' Only a Dbmanagerval of YES, in any letter case, counts as success.
            If ReadIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Dbmanagerval").ToString.ToUpper() = "YES" Then
                Return True
            Else
                MsgBox("Sorry. DB creation is not completed successfully. Please verify the dbmanager log or contact EvveVo support center", MsgBoxStyle.Critical)
                Return False
            End If
        Catch ex As Exception
            ' An exception is logged and the function ends without a Return, so callers receive
            ' the Boolean default, False.
            WriteSetupLog("E", ex.Message & vbCrLf & InstallationPath, "frmSetupWizard", "CallDBmanager", True)
        End Try
    End Function
    ''' <summary>
    ''' A checked box sets is_ihavesetup_enabled, which makes installationType skip the add-on
    ''' installers. The POS selection button is shown only when InstallType is not switch-to-live.
    ''' </summary>
    Private Sub chkDownload_CheckedChanged(sender As Object, e As EventArgs) Handles chkDownload.CheckedChanged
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
    ''' The dialog starts at the Program Files folder. On OK, cmbDrive gets the root of the chosen
    ''' folder, so "C:\Program Files\X" gives "C:\".
    ''' </summary>
    Private Sub cmdBrowse_Click(sender As Object, e As EventArgs) Handles cmdBrowse.Click
        Dim FBD As New FolderBrowserDialog
        FBD.SelectedPath = Environment.ExpandEnvironmentVariables("%PROGRAMFILES%")
        If FBD.ShowDialog() = DialogResult.OK Then
            cmbDrive.Text = System.IO.Path.GetPathRoot(FBD.SelectedPath)
            txtBrowse.Text = FBD.SelectedPath
            ' Both restoreInstallPath and InstallationPath are updated, so the later install steps
            ' use the chosen folder. Cancel leaves both unchanged.
            restoreInstallPath = txtBrowse.Text
            InstallationPath = restoreInstallPath
        End If
    End Sub
    ''' <summary>
    ''' Starts the SOLBENIA instance if it is not running and waits up to 100 seconds. A missing
    ''' service, a failed start or a timeout all return False.
    ''' </summary>
    Public Function IsSQLRunningCondition() As Boolean
        Try
            Using oServiceController As New ServiceProcess.ServiceController("MSSQL$SOLBENIA")
                If oServiceController.Status <> ServiceProcess.ServiceControllerStatus.Running Then
                    ' 100000 ms is 100 seconds. If the service is not running by then,
                    ' WaitForStatus throws a System.ServiceProcess.TimeoutException, which the
                    ' Catch below turns into False.
                    Dim timeout As TimeSpan = TimeSpan.FromMilliseconds(100000)
                    oServiceController.Start()
                    oServiceController.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, timeout)
                End If
            End Using
            Return True
        Catch ex As Exception
            MsgBox("SQL is available but it could not be initiated. Please check your SQL service whether is corrupted or re-install with SOLBENIA instance and try again.", MsgBoxStyle.Information)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Starts an add-on installer silently and blocks with a DoEvents polling loop until it exits.
    ''' When status is False, the product name is passed as /PRODUCT=.
    ''' </summary>
    Public Sub InstallEasy_PrintandWebReporter(ByVal installpath As String, ByVal status As Boolean)
        Try
            Dim procInfo As Process
            If status = False Then
                procInfo = Process.Start(installpath, "/VERYSILENT /PRODUCT=" & SOLBENIA_ProductName)
            Else
                procInfo = Process.Start(installpath, "/VERYSILENT")
            End If
            ' The exit code is not read, so a failed add-on install is not reported to
            ' installationType.
            Dim idOfProcess As Integer = procInfo.Id
            While procInfo.HasExited = False
                Application.DoEvents()
            End While
        Catch ex As Exception
            ' Start failures, such as a missing file, are logged with a fixed text and do not stop
            ' the caller.
            WriteSetupLog("E", "InstallEasy_PrintandWebReporter", "frmRestoreInstall", "InstallEasy_PrintandWebReporter", True)
        End Try
    End Sub

    ''' <summary>
    ''' Stops the web reporter service that belongs to the current product. An unrecognised product
    ''' leaves the service name empty, and "net stop " is run without one.
    ''' </summary>
    Private Sub stop_WebReporter()
        Dim servicename As String = ""
        If SOLBENIA_ProductName = "RPOS7" Then
            servicename = "EvveVoRPOS7WRP"
        ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
            servicename = "EvveVoRPOS6WRP"
        ElseIf SOLBENIA_ProductName = "DE6" Then
            servicename = "EvveVoDEWRP"
        End If
        ' Shell waits for net stop to finish, for at most 500000 ms (500 seconds).
        Shell("net stop " & servicename, AppWinStyle.Hide, True, 500000)
    End Sub
End Class
