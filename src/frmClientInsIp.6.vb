' Handles part of a client install: writing the client's Installed.ini and DotNetVersion.ini,
' letting the user pick a local setup executable and checking it against its version resource, and
' handling the downloader's events. The form shares module-level state with other code, mainly
' baseSetupFilePath, setup_file_version, sqlinstalled and the prg/lblprg pair that progress
' updates write to. downloadSql queues the SQL setup and starts the downloader. ProgressChanged
' refreshes the bar and label. Completed then asks IsSQLAvailable which stage has just finished
' and either installs SQL and moves to customer info, or runs the product installer.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports log4net
Imports Setup.ModCommon
Imports Setup.ModLicense
Partial Public Class frmClientInsIp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Settings are adjusted in a fixed order: vertical defaults, then edition overrides, then the
    ''' client reset. Because of that order, a "C" server type always ends with blank licence,
    ''' vertical and edition values. The INI files are written only for ServerType "C".
    ''' </summary>
    Public Sub createINI()
        WriteSetupLog("I", "createINI", "frmClientInsIp")
        Try
            Dim ProductSetup As String
            Dim lnDateToNumber As String
            lnDateToNumber = Now.ToString("ddyyhhMMss")
            lnDateToNumber = Mid(lnDateToNumber, 1, 5) & "-" & Mid(lnDateToNumber, 6, 5) & "-00000-0000"
            ' A non-zero defVerticalId replaces the current vertical with the defaults before
            ' editionVSvertical runs.
            If defVerticalId <> 0 Then
                VerticalId = defVerticalId
                VerticalName = defVerticalName
                editionVSvertical()
            End If
            ' The SD edition skips overrides entirely. SERVICE forces vertical 34. The other
            ' listed editions keep the vertical they already have.
            If Not EditionValue = "SD" Then
                If EditionValue = "SERVICE" Then
                    VerticalName = "SERVICE"
                    VerticalId = 34
                ElseIf EditionValue = "EE" Or EditionValue = "PF" Or EditionValue = "CR" Or EditionValue = "HO" Then
                ElseIf EditionValue = "SR" Then
                End If
            End If
            ' EditionValue is cleared here, so for client installs the "ST" test below can never
            ' match. ProductSetup then becomes "Licensed" when orderno is set and "Trial"
            ' otherwise.
            If ServerType = "C" Then
                LicenceType = ""
                VerticalId = 0
                VerticalName = ""
                EditionValue = ""
            End If
        
        ' Exactly one branch applies, because orderno is either empty or not. "Starter" needs an
        ' empty orderno and edition "ST".
        If Not orderno = "" Then
            ProductSetup = "Licensed"
        ElseIf orderno = "" And EditionValue = "ST" Then
            ProductSetup = "Starter"
        ElseIf orderno = "" Then
            ProductSetup = "Trial"
        End If
            Md5Obj = New MD5
            ' UserPwd goes through Md5Obj.DigestStrToHexStr and the result is upper-cased, so the
            ' INI holds that digest string rather than UserPwd itself.
            Dim passwd As String = UCase(Md5Obj.DigestStrToHexStr(UserPwd))
            Dim dotnet_version As String = GetVersionFromRegistry()
            Dim os_name As String = getOsName()
            ' Only the major part of the OS version is kept, for example "10" from 10.0.x.
            Dim os_version As String = Environment.OSVersion.Version.Major
        If ServerType = "C" Then
            FileOpen(1, InstallationPath & "\Installed.ini", OpenMode.Output)
            PrintLine(1, "ShopName-")
                PrintLine(1, "LicNo-.")
                PrintLine(1, "Corporate-")
                PrintLine(1, "LicPeriod-" & UCase(ServerType))
                PrintLine(1, "AppPath-" & InstallationPath)
                PrintLine(1, "DbPath-" & InstallationPath)
                PrintLine(1, "ProductName-")
                PrintLine(1, "ProductIdList-")
                PrintLine(1, "DefaultProductName-")
                PrintLine(1, "Language-.")
                PrintLine(1, "InstallType-")
                PrintLine(1, "SelectInstal_type-")
                PrintLine(1, "SerialNo-")
            PrintLine(1, "Service-No")
                PrintLine(1, "Database-")
                PrintLine(1, "setup version-")
                PrintLine(1, "Username-")
            PrintLine(1, "Password-" & passwd)
                PrintLine(1, "ProductSetup-" & ProductSetup)
            PrintLine(1, "ServerIP-" & srvr_ip)
                PrintLine(1, "ClientName-" & client_name)
                PrintLine(1, "Test Message")
                PrintLine(1, "DotnetVer-" & dotnet_version)
                PrintLine(1, "OsName-" & os_name)
                PrintLine(1, "OsVersion-" & os_version)
            FileClose(1)

                ' Both values go under section LOCAL. The OSName key receives os_version, the
                ' major version number.
                WriteIniValue(InstallationPath & "\DotNetVersion.ini", "LOCAL", "DotNetVersion", dotnet_version)
                WriteIniValue(InstallationPath & "\DotNetVersion.ini", "LOCAL", "OSName", os_version)
        End If
        Catch ex As Exception
            ' Closing file number 1 here means a failure partway through writing does not leave
            ' the handle open for the next FileOpen(1, ...).
            FileClose(1)
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "createINI")
        End Try

    End Sub

    ''' <summary>
    ''' The True argument opens Installed.ini for appending, so the REINSTALL marker is added after
    ''' whatever createINI wrote.
    ''' </summary>
    Private Sub writeInstalledini()

        Dim fs As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(InstallationPath & "\Installed.ini", True)
        fs.WriteLine("REINSTALL-YES")
        fs.WriteLine("Test Message")
        fs.Close()
    End Sub

    ''' <summary>
    ''' The chosen file passes several checks in order: FileDescription, the derived version string,
    ''' the product name, then the minimum build. Any failure clears baseSetupFilePath, restores the
    ''' normal button image and returns, so later code sees no selection.
    ''' </summary>
    Private Sub cmdSelectPOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectPOS.Click
        Try
            Dim tip As New ToolTip
            Dim openFD As New OpenFileDialog
            ' Every title and image choice here switches on the product name: "DE6" gets the DE
            ' variants and all other products get the POS variants.
            openFD.Title = "Browse the " & IIf(SOLBENIA_ProductName = "DE6", "DE", "POS") & " setup file"
            openFD.InitialDirectory = "C:\"
            openFD.Filter = "exe files (*.exe)|*.exe"
            openFD.FilterIndex = 2
            openFD.RestoreDirectory = True
            If openFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The path is stored before validation. Each rejection branch below resets it to
                ' "".
                baseSetupFilePath = openFD.FileName
                cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Selected, My.Resources.POS_Selected)
                tip.SetToolTip(cmdSelectPOS, openFD.FileName)


                Dim myFileVersionInfo As FileVersionInfo
                myFileVersionInfo =
                   FileVersionInfo.GetVersionInfo(baseSetupFilePath)

                ' A file with no FileDescription is rejected as not a valid setup file.
                If myFileVersionInfo.FileDescription Is Nothing OrElse myFileVersionInfo.FileDescription.ToUpper.Contains("SETUP") = False Then
                    MsgBox("This is not a valid setup file. Please choose any setup with version " + SOLBENIA_ProductName + ". If you do not have, uncheck the local file option and download the same to proceed.", MsgBoxStyle.Critical)
                    baseSetupFilePath = ""
                    cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                    tip = Nothing
                    Exit Sub
                End If
                If SOLBENIA_ProductName = "RPOS6.5" Then
                    setup_filename = myFileVersionInfo.FileVersion
                    If setup_filename.Contains("_") Then
                        setup_filename = Split(setup_filename, "_")(0)
                    End If
                    setup_filename = setup_filename.Replace(" ", "")
                    If myFileVersionInfo.ProductVersion.Contains(".") Then
                        setup_filename = setup_filename & "_"
                        setup_filename = setup_filename & Split(myFileVersionInfo.ProductVersion, ".")(1)
                        setup_filename = setup_filename.Replace(" ", "")
                    End If
                    setup_file_version = setup_filename
                ElseIf SOLBENIA_ProductName = "RPOS7" Then
                    ' RPOS7 uses ProductVersion without spaces behind a fixed prefix, for example
                    ' "95" becomes "7.0.0.RC95".
                    setup_filename = myFileVersionInfo.ProductVersion
                    setup_filename = setup_filename.Replace(" ", "")
                    setup_file_version = "7.0.0.RC" & setup_filename
                ElseIf SOLBENIA_ProductName = "DE6" Then
                    setup_filename = myFileVersionInfo.ProductVersion
                    setup_filename = setup_filename.Replace(" ", "")
                    ' The loop inserts "." at every position from the end down to 0, and the
                    ' Substring then drops the outer dots. Tracing "123": "123.", then "12.3.",
                    ' then "1.2.3.", then ".1.2.3.", and finally "1.2.3".
                    Dim len As Integer = 0
                    len = setup_filename.Length
                    While len >= 0
                        setup_filename = setup_filename.Insert(len, ".")
                        len = len - 1
                    End While
                    setup_filename = setup_filename.Substring(1, setup_filename.Length - 2)
                    setup_file_version = setup_filename
                End If


                ' When is_ihavesetup_enabled is set, the derived string must match version
                ' exactly. A different build number or a changed format is rejected.
                If is_ihavesetup_enabled AndAlso version <> setup_file_version Then
                    MsgBox("There is a mismatch between the ConnectPlus version and the setup version. Please use " + version + " version to proceed with installation.")
                    baseSetupFilePath = ""
                    cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                    Exit Sub
                End If

                If SOLBENIA_ProductName = "RPOS6.5" Then
                    If myFileVersionInfo.FileDescription.ToUpper.Contains("6.5") = False Then
                        MsgBox("Invalid setup selection. Please verify the product", MsgBoxStyle.Critical)
                        baseSetupFilePath = ""
                        cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                        Exit Sub
                    End If
                ElseIf SOLBENIA_ProductName = "RPOS7" Then
                    If myFileVersionInfo.FileDescription.ToUpper.Contains("7") = False Then
                        MsgBox("Invalid setup selection. Please verify the product", MsgBoxStyle.Critical)
                        baseSetupFilePath = ""
                        cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                        Exit Sub
                    End If
                ElseIf SOLBENIA_ProductName = "DE6" Then
                    If myFileVersionInfo.FileDescription.ToUpper.Contains("DE6") = False Then
                        MsgBox("Invalid setup selection. Please verify the product", MsgBoxStyle.Critical)
                        baseSetupFilePath = ""
                        cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                        Exit Sub
                    End If
                End If

                ' Val reads only the leading number of ProductVersion. For RPOS7, "89" is refused
                ' and "90" accepted; RPOS6.5 needs at least 6583. DE6 has no minimum.
                If (SOLBENIA_ProductName = "RPOS7" And Val(myFileVersionInfo.ProductVersion) < 90) Or (SOLBENIA_ProductName = "RPOS6.5" And Val(myFileVersionInfo.ProductVersion) < 6583) Then
                    MsgBox("This installer will not support this version of the setup. Please choose any setup with version " + SOLBENIA_ProductName + " " & IIf(SOLBENIA_ProductName = "RPOS7", "RC90", "6583") & " and above." & vbNewLine & " If you do not have, uncheck the local file option and download the same to proceed.", MsgBoxStyle.OkOnly)
                    baseSetupFilePath = ""
                    cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                    tip = Nothing
                    Exit Sub
                End If

            Else
                ' When the dialog is cancelled, only the image is reset. baseSetupFilePath keeps
                ' whatever value it had before.
                cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
                tip = Nothing
            End If
        Catch ex As Exception
            ' Exceptions are only logged, so the user gets no message when reading the file's
            ' version info fails.
            WriteSetupLog("E", ex.Message, "frmRestoreInstall", "cmdSelectPOS.Click")
        End Try

    End Sub

    Private Sub downloader_StateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.StateChanged
    End Sub

    Private Sub downloader_CalculationFileSizesStarted(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.CalculationFileSizesStarted
    End Sub

    Private Sub downloader_FileSizesCalculationComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.FileSizesCalculationComplete
        ' Speed is measured from this moment, after size calculation, not from when the download
        ' was requested.
        start_time = DateTime.Now
    End Sub
    Private Sub downloader_CalculationFileSize(ByVal sender As Object, ByVal fileNumber As Integer) Handles downloader.CalculatingFileSize
    End Sub
    Private Sub downloader_ProgressChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.ProgressChanged
        end_time = DateTime.Now
        ' A zero elapsed time yields a speed of 0 instead of dividing by zero. For example,
        ' 2,097,152 bytes after 4 seconds gives 524,288 per second, which FormatSizeBinary formats
        ' with two decimals.
        Dim elapsed As Double = (end_time - start_time).TotalSeconds
        Dim speed As String = FileDownloader.FormatSizeBinary(If(elapsed > 0, CLng((downloader.TotalProgress) / elapsed), 0L), 2) & "/sec"
        ' When TotalProgress is an exact multiple of 1000, the update is skipped and the bar and
        ' label keep their previous values.
        If downloader.TotalProgress Mod 1000 = 0 Then

        Else
            ' downloader(0) is the percentage of the first queued file. Only one file is ever queued
            ' here, so it serves for both the bar and the label.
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
    Private Sub downloader_Completed(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.Completed
        ' The SQL service is checked to tell which download just finished. If the service is still
        ' absent, the file is taken to be the SQL setup and gets installed. If it exists, the
        ' product setup is taken to have finished.
        If IsSQLAvailable() = 0 Then
            WriteSetupLog("Sql download completed..", "frmClientInsIp_Load", "downloader_Completed")
            WriteSetupLog("Sql Calling installation..", "frmClientInsIp_Load", "downloader_Completed")
            InstallationSql()
            WriteSetupLog("Sql Installation completed..", "frmClientInsIp_Load", "downloader_Completed")
            HideAllPanels()
            ' From here on, progress events drive the overall progress bar and status label
            ' instead of the controls used before.
            prg = pBarTotalProgress
            lblprg = lbldownloadsts
            bckPanel.Visible = True
            ' DoEvents lets the form repaint between the panel switches, because the handler keeps
            ' running on the UI thread.
            Application.DoEvents()
            HideAllPanels()
            showCustomerInfo()
            btnProceed.Text = "Confirm"
            customerInfoPnl.Visible = True
            ' This re-enables the Proceed button that downloadSql disabled when the download
            ' started.
            Set_enableButton(btnProceed)
            Application.DoEvents()
        Else
            WriteSetupLog("Pos downloaded completed.", "frmClientInsIp_Load", "downloader_Completed")
            doPOSTtoCRM(61, "ReInstall- Client Installation. Setup Downloaded Successfully.")
            WriteSetupLog("I", "Download completed", "frmRestoreInstall")
            Dim rdb As New RestoreDb()
            HideAllPanels()
            pnlInsSts.Visible = True
            ' The installer path is rebuilt from restoreInstallPath and SetupName, replacing any
            ' locally browsed path.
            baseSetupFilePath = restoreInstallPath & "\" & SetupName
            WriteSetupLog("I", "Calling Installation in " & baseSetupFilePath, "frmRestoreInstall")
            installationType(baseSetupFilePath)
            WriteSetupLog("I", "Installation completed", "frmRestoreInstall")
        End If
    End Sub
    Private Sub downloader_CancelRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.CancelRequested
    End Sub
    Private Sub downloader_DeletingFilesAfterCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.DeletingFilesAfterCancel
    End Sub
    Private Sub downloader_Canceled(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.Canceled
    End Sub
    ''' <summary>
    ''' The label starts at 15 pixels and grows 10 pixels per rounded 60 characters. Math.Round
    ''' rounds halves to even, so 150 characters gives 2.5, which rounds to 2, for a height of 35.
    ''' Fewer than 30 characters keeps it at 15.
    ''' </summary>
    Public Sub showStatusMessage(ByVal stsMessage As String)
        Try
            lblSts.Visible = True
            lblSts.Text = stsMessage
            lblSts.Height = 15
            Dim height As Double
            height = Math.Round(Len(stsMessage) / 60)
            For i = 1 To height
                lblSts.Height = lblSts.Height + 10
            Next
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "showStatusMessage")
        End Try

    End Sub
    ''' <summary>
    ''' This uses clrEnable with black text, while Set_enableButton uses clrdisable with white text
    ''' and also makes the button visible.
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

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        ' The flag is set before Dispose, so it is already true while the form tears down.
        isCloseForBrowseDb = True
        Me.Dispose()
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Callers hide everything here first and then show the single panel they need.
    ''' </summary>
    Public Sub HideAllPanels()
        Me.downloadPanel.Visible = False
        Me.pnlInsSts.Visible = False
        Me.PnSqlInstall.Visible = False
        Me.PnlInstallPath.Visible = False
        Me.pnlSvrPrdInfo.Visible = False
        Me.sqlbrowsePanel.Visible = False
        Me.Pnlsqldownloadsts.Visible = False
        Me.bckPanel.Visible = False
        Me.customerInfoPnl.Visible = False
    End Sub

    ''' <summary>
    ''' Nothing happens unless sqlinstalled is 0. The URL pair depends on whether _serverVersion
    ''' contains "2012". If SqlSetup.exe already exists in filepath, nothing is queued, but Start is
    ''' still called on the cleared list.
    ''' </summary>
    Public Sub downloadSql(ByVal filepath As String)
        Try
            WriteSetupLog("I", "Sql download starting", "frmBrowseDb")
            If _serverVersion.Contains("2012") Then
                SQLsetuplink_X86 = "https://download.microsoft.com/download/8/D/D/8DD7BDBA-CEF7-4D8E-8C16-D9F69527F909/ENU/x86/SQLEXPR_x86_ENU.exe"
                SQLsetuplink_X64 = "https://download.microsoft.com/download/8/D/D/8DD7BDBA-CEF7-4D8E-8C16-D9F69527F909/ENU/x64/SQLEXPR_x64_ENU.exe"
            Else
                SQLsetuplink_X86 = "https://download.microsoft.com/download/0/4/B/04BE03CD-EAF3-4797-9D8D-2E08E316C998/SQLEXPR_x86_ENU.exe"
                SQLsetuplink_X64 = "https://download.microsoft.com/download/0/4/B/04BE03CD-EAF3-4797-9D8D-2E08E316C998/SQLEXPR_x64_ENU.exe"
            End If
            WriteSetupLog("Sql download link" & SQLsetuplink_X64, "frmClientInsIp_Load", "downloadSql")
            With downloader
                If sqlinstalled = 0 Then
                    WriteSetupLog("Sql is not installed in this machine.", "frmClientInsIp_Load", "downloadSql")
                    sqlsetupPath = filepath & "\SqlSetup.exe"
                    WriteSetupLog("Sql Setup Path " & sqlsetupPath, "frmClientInsIp_Load", "downloadSql")
                    .Files.Clear()
                    .LocalDirectory = filepath
                    If Not File.Exists(sqlsetupPath) Then
                        ' OS_bit_type "x86" selects the 32-bit link; any other value selects the
                        ' 64-bit one.
                        If OS_bit_type = "x86" Then
                            .Files.Add(New FileDownloader.FileInfo(SQLsetuplink_X86, "SqlSetup.exe"))
                        Else
                            .Files.Add(New FileDownloader.FileInfo(SQLsetuplink_X64, "SqlSetup.exe"))
                        End If
                    End If

                    WriteSetupLog("I", "Sql download started in the path : " & sqlsetupPath, "frmBrowseDb")
                    downloader.SupportsProgress = True

                    .Start()
                    ' Proceed stays disabled until downloader_Completed enables it again.
                    Set_disableButton(btnProceed)
                End If
            End With
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmbrowsedb", "downloadProduct")
        End Try
    End Sub

    ''' <summary>
    ''' Returns 1 and sets sqlinstalled to 1 when the service exists. Otherwise it returns 0 and
    ''' leaves sqlinstalled unchanged. If enumerating services throws, the function also returns its
    ''' default of 0.
    ''' </summary>
    Public Function IsSQLAvailable() As Short
        Try
            Dim myController As ServiceController()

            myController = ServiceController.GetServices()

            ' The match is on the exact service name of the MSSQL$SOLBENIA instance; any other SQL
            ' Server instance counts as missing.
            Dim nodes = myController.FirstOrDefault(Function(s) s.ServiceName = "MSSQL$SOLBENIA")

            If nodes Is Nothing Then
                IsSQLAvailable = 0
            Else
                sqlinstalled = 1
                IsSQLAvailable = 1
            End If
        Catch ex As Exception
            WriteSetupLog("I", "Proc: restartSQLservice. " & vbNewLine & "Msg: " & ex.Message)
        End Try
    End Function
End Class
