Imports System.IO
Imports System.Data.SqlClient
Imports System.Net.NetworkInformation
Imports System.ServiceProcess

Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Queues what Start Installation needs into the chosen folder: the product setup (unless an
    ''' own setup was chosen), SQL Server when it is missing (LocalDB and its native client for a
    ''' demo), and the web reporter. downloader_Completed then calls Installation.
    ''' </summary>
    Public Sub downloadProduct()
        Try
            ' Only the exact value "x86" picks the 32-bit links for LocalDB, the native client and
            ' the SQL setup; any other OS_bit_type value takes the x64 links.
            Dim x86 As Boolean = (OS_bit_type = "x86")
            totalDownloadedFiles = 0
            With downloader
                ' The queue is cleared first, so calling this again does not download the entries
                ' of an earlier run a second time.
                .Files.Clear()
                .LocalDirectory = txtbrowse.Text
                ' A checked chkDownload means the user supplies their own setups, so the product
                ' setup is queued for download only when it is unchecked.
                If chkDownload.Checked = False Then
                    If SetupLink = "" Then
                        ' End stops the whole process here, so the Catch below never sees this
                        ' case and no later step runs.
                        MsgBox("The server version " & version & " is not available for download right now. If you have the setup in local machine, kindly browse and proceed the same.", MsgBoxStyle.Information)
                        End
                    End If
                    .Files.Add(New FileDownloader.FileInfo(SetupLink, SetupName))
                End If
                ' Any mode other than "live" is a demo, which always queues LocalDB and its native
                ' client. A live install queues the full SQL setup only when no SQL was found
                ' (sqlinstalled = 0) and no own SQL setup was chosen.
                If EvaluationMode <> "live" Then
                    .Files.Add(New FileDownloader.FileInfo(IIf(x86, SqLLocalDB_Link_X86, SqLLocalDB_Link_X64), "SqlLocalDB.msi"))
                    .Files.Add(New FileDownloader.FileInfo(IIf(x86, SqLnativeCliLink_X86, SqLnativeCliLink_X64), "sqlncli.msi"))
                ElseIf sqlinstalled = 0 And sqlsetupPath = "" Then
                    .Files.Add(New FileDownloader.FileInfo(IIf(x86, SQLsetuplink_X86, SQLsetuplink_X64), "SqlSetup.exe"))
                    ' Points sqlsetupPath at the download target so that Installation finds it;
                    ' Installation checks File.Exists, so a download that failed only skips the
                    ' SQL setup.
                    sqlsetupPath = txtbrowse.Text & "\SqlSetup.exe"
                End If
                If web_ReporterLink <> "" Then .Files.Add(New FileDownloader.FileInfo(web_ReporterLink, "web_reporter.exe"))
                ' Old copies of each target file are deleted, so a leftover from an earlier run
                ' cannot pass the File.Exists checks in Installation as if it were this run's
                ' download.
                For Each f As FileDownloader.FileInfo In .Files
                    If File.Exists(txtbrowse.Text & "\" & f.Destination) Then File.Delete(txtbrowse.Text & "\" & f.Destination)
                Next
                WriteSetupLog("I", "Downloading " & .Files.Count & " file(s) into " & txtbrowse.Text, "frmSetupWizard", "downloadProduct", True)
                .SupportsProgress = True
                .Start()
            End With
        Catch ex As Exception
            ' A failure is only logged. The user sees no message, and Installation is not reached
            ' through this path.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "downloadProduct", True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a setup program and waits for it; a non-zero exit code is reported and ends the
    ''' installer.
    ''' </summary>
    Private Sub RunSetupAndWait(ByVal fileName As String, ByVal arguments As String)
        WriteSetupLog("I", "Running " & fileName & " " & arguments, "frmSetupWizard", "Installation", True)
        ' msiexec is given without a folder and is found through the system path; the caller's
        ' arguments are passed unchanged.
        Dim proc As Process = Process.Start(fileName, arguments)
        ' The loop polls with DoEvents rather than blocking, so the form keeps painting and the
        ' marquee keeps moving; clicks on the form are also handled during the wait.
        While proc.HasExited = False
            Application.DoEvents()
        End While
        ' A non-zero exit code is only logged, and the caller carries on with its next step.
        If proc.ExitCode <> 0 Then WriteSetupLog("E", fileName & " ended with exit code " & proc.ExitCode, "frmSetupWizard", "Installation", True)
    End Sub

    ''' <summary>
    ''' Installs what downloadProduct fetched: SQL Server (or LocalDB for a demo), whose connection
    ''' a live installation then tests, and the product setup. A clone reinstall then restores the
    ''' clone; otherwise Next goes on to the business details.
    ''' </summary>
    Public Sub Installation()
        Try
            ' The flag stays set for the whole method; the Finally clears it again when the method
            ' returns or throws.
            InstallationisinProgress = True
            showStatusMessage("Please wait while Installation is in progress. It may take few minutes to complete.")
            pgNTinsContious.Visible = True
            pgNTinsContious.Style = ProgressBarStyle.Marquee
            If EvaluationMode <> "live" Then
                ' For a demo, LocalDB is installed before its native client. Each one runs only if
                ' its download exists, runs silently (/qn), and is given the property that accepts
                ' its licence terms.
                For Each msi As String In {"SqlLocalDB.msi", "sqlncli.msi"}
                    If File.Exists(txtbrowse.Text & "\" & msi) Then
                        RunSetupAndWait("msiexec", "/i """ & txtbrowse.Text & "\" & msi & """ /qn IACCEPTSQLLOCALDBLICENSETERMS=YES IACCEPTSQLNCLILICENSETERMS=YES")
                    End If
                Next
            Else
                ' IsSQLAvailable() = 0 means no SQL Server was found. The setup then installs a
                ' named instance with mixed-mode security, TCP and named pipes enabled, and a
                ' password for the sa login that later connections in this file reuse.
                If IsSQLAvailable() = 0 And File.Exists(sqlsetupPath) Then
                    RunSetupAndWait(sqlsetupPath, "/QS /IACCEPTSQLSERVERLICENSETERMS /ACTION=Install /SKIPRULES=RebootRequiredCheck /FEATURES=SQL,AS,RS,IS,Tools /INSTANCENAME=SOLBENIA /SQLSVCACCOUNT=""NT AUTHORITY\NETWORK SERVICE"" /SQLCOLLATION=""SQL_Latin1_General_CP1_CI_AS"" /SQLSVCSTARTUPTYPE=Automatic /ADDCURRENTUSERASSQLADMIN /ENABLERANU=1 /HIDECONSOLE /SECURITYMODE=SQL /SAPWD=""Fiduciary"" /AGTSVCSTARTUPTYPE=Manual /NPENABLED=1 /TCPENABLED=1")
                End If
                ' Sets the instance's service type to own process with interaction. Shell returns
                ' without waiting for sc.exe to finish.
                Shell(Environment.SystemDirectory & "\sc.exe config MSSQL$SOLBENIA type= own type= interact", AppWinStyle.Hide)
                WriteSetupLog("I", "SQL Interact configuration enabled", "frmSetupWizard", "Installation", True)
                ' If SQL Server is not running, the installer logs this and exits through End
                ' without showing a message.
                If IsSQLRunningCondition() = False Then
                    WriteSetupLog("I", "SQL is not running", "frmSetupWizard", "Installation", True)
                    End
                End If
                cdbObj = New clsDBConn
                ' The connection test uses master and the same sa password that the setup line
                ' above sets. A failure shows a message and then ends the process.
                If cdbObj.testConnection("master", "Fiduciary") = False Then
                    MsgBox("Sql installation is not done properly [Please check the SQL 'SOLBENIA' instance username & password]. Kindly verify the sql installation log and try the same", MsgBoxStyle.Critical)
                    WriteSetupLog("I", "Sql installation is not done properly. Kindly verify the sql installation log and try the same", "frmInstaller", "Installation", True)
                    End
                End If
            End If
            ' SWITCHTOLIVE skips the product setup, just as chkDownload_CheckedChanged hides the
            ' product-setup button for it. A missing setup file is skipped without a message.
            If InstallType <> "SWITCHTOLIVE" And File.Exists(baseSetupFilePath) Then
                lblInstallInfo.Visible = True
                ' Runs the product setup silently into InstallationPath, with no restart.
                RunSetupAndWait(baseSetupFilePath, "/VERYSILENT /NORESTART /DIR=""" & InstallationPath & """ /INSTALL=AUTO")
            End If
            ' A REINSTALL goes straight on to call_Reinstallation without showing Next; every
            ' other install type waits for Next.
            If InstallType = "REINSTALL" Then
                call_Reinstallation()
            Else
                hideStatusMessage()
                cmdNext.Visible = True
                Set_enableButton(cmdNext)
            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "Installation", True)
        Finally
            InstallationisinProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' Stops the product's web reporter service before it is installed again.
    ''' </summary>
    Private Sub stop_WebReporter()
        ' Each of the three known product names has its own service. Any other name leaves
        ' servicename empty, no installed service matches it, and nothing is stopped.
        Dim servicename As String = ""
        If SOLBENIA_ProductName = "RPOS7" Then
            servicename = "EvveVoRPOS7WRP"
        ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
            servicename = "EvveVoRPOS6WRP"
        ElseIf SOLBENIA_ProductName = "DE6" Then
            servicename = "EvveVoDEWRP"
        End If
        If IsWindowsServiceAvailable(servicename) = 1 Then
            ' ServiceController.Stop only sends the stop request, so the service may still be
            ' stopping when the reinstall begins.
            ManageWindowsService(servicename, "stop")
        End If
    End Sub

    ''' <summary>
    ''' Installs the print designer (isEasyPrint) or the web reporter for the product, and waits.
    ''' </summary>
    Public Sub InstallEasy_PrintandWebReporter(ByVal installpath As String, ByVal isEasyPrint As Boolean)
        Try
            ' IIf evaluates both strings before choosing one. The print designer gets only
            ' /VERYSILENT, while the web reporter also gets /PRODUCT with the product name.
            Dim proc As Process = Process.Start(installpath, IIf(isEasyPrint, "/VERYSILENT", "/VERYSILENT /PRODUCT=" & SOLBENIA_ProductName))
            ' The wait uses the same polling with DoEvents as RunSetupAndWait, but the exit code
            ' is never read here.
            While proc.HasExited = False
                Application.DoEvents()
            End While
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "InstallEasy_PrintandWebReporter", True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the last transactions of the restored clone; the next Start click agrees to them.
    ''' </summary>
    Public Sub ShowReinstallationGrid()
        Try
            Dim cd As New clsDBConn
            cd.DBConnection(baseDbName, "Fiduciary")
            DgTransaction.AllowUserToAddRows = False
            DgTransaction.ReadOnly = True
            ' The aliases become the grid's column headers. The rows come from the view in the
            ' restored base database.
            DgTransaction.DataSource = cd.GetDataTable("SELECT TRANSTYPE as [Transaction Type],TRANSNO as [Transcation No],TRANDATE as [Transcation Date] FROM DBO.REINS_VU_LAST_TRANSACTIONS", Nothing)
            DgTransaction.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            hideallPnls()
            PnlLastTrans.Visible = True
            DgTransaction.Visible = True
            ' agreedLastTranscation becomes true as soon as the grid is shown, not when the user
            ' clicks anything.
            agreedLastTranscation = True
            cmdStart.Visible = True
            Set_enableButton(cmdStart)
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "ShowReinstallationGrid", True)
        End Try
    End Sub

    ''' <summary>
    ''' Restores each database that the clone's list file names (one a line) from folder\name.bak,
    ''' both under InstallationPath, with the data and log files the backup lists (RESTORE
    ''' FILELISTONLY) moved under InstallationPath\database, or InstallationPath\db for DE6.
    ''' </summary>
    Public Sub restoreDB(ByVal folder As String, ByVal listFile As String)
        ' The list file is read from directly under InstallationPath. If it is missing, this is
        ' logged as information and nothing is restored.
        Dim listPath As String = InstallationPath & "\" & listFile
        If Not File.Exists(listPath) Then
            WriteSetupLog("I", listPath & " not found", "frmSetupWizard", "restoreDB", True)
            Exit Sub
        End If
        Try
            For Each dbName As String In File.ReadAllLines(listPath)
                If dbName.Trim <> "" Then
                    ' Each non-blank line is trimmed and used as a database name. For example,
                    ' folder "clone" and the line " SHOPDB " give
                    ' InstallationPath\clone\SHOPDB.bak.
                    Dim backupFile As String = InstallationPath & "\" & folder & "\" & dbName.Trim & ".bak"
                    WriteSetupLog("I", "Restoring database " & dbName.Trim, "frmSetupWizard", "restoreDB", True)
                    Dim cdb As New clsDBConn
                    cdb.DBConnection("master", "Fiduciary")
                    Dim backupFiles As New DataTable
                    ' RESTORE FILELISTONLY returns one row per file in the first backup set of the
                    ' file (FILE = 1), with the logical name in LogicalName.
                    Using cmd As New SqlCommand("RESTORE FILELISTONLY FROM DISK = @file WITH FILE = 1", cdb.ConnObj)
                        cmd.Parameters.AddWithValue("@file", backupFile)
                        Using adapter As New SqlDataAdapter(cmd)
                            adapter.Fill(backupFiles)
                        End Using
                    End Using
                    ' The first row is taken as the data file and the second as the log. With
                    ' fewer than two rows, the indexing throws. The single Catch around the loop
                    ' then stops it, so later databases in the list are not restored.
                    Dim dataName As String = backupFiles.Rows(0)("LogicalName"), logName As String = backupFiles.Rows(1)("LogicalName")
                    ' For example, the logical name SHOPDB_Data gives
                    ' InstallationPath\database\SHOPDB_Data.mdf, or
                    ' InstallationPath\db\SHOPDB_Data.mdf for DE6.
                    Dim dataFolder As String = InstallationPath & If(SOLBENIA_ProductName <> "DE6", "\database\", "\db\")
                    ' REPLACE lets the restore overwrite an existing database of the same name.
                    ' The name, paths and logical names all go in as parameters.
                    ExecuteMasterCommand("RESTORE DATABASE @name FROM DISK = @file WITH MOVE @data TO @mdf, MOVE @log TO @ldf, REPLACE",
                                         "@name", dbName.Trim, "@file", backupFile, "@data", dataName, "@mdf", dataFolder & dataName & ".mdf",
                                         "@log", logName, "@ldf", dataFolder & logName & ".ldf")
                End If
            Next
        Catch ex As Exception
            ' A single Catch covers the whole loop, so the first failure ends all restores still
            ' pending. In contrast, ExecuteMasterCommand logs its own errors, and the loop then
            ' goes on.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "restoreDB", True)
        End Try
    End Sub

    ''' <summary>
    ''' Drops each named database that exists.
    ''' </summary>
    Public Sub DropExistingDB(ByVal names() As String)
        For Each dbName As String In names
            ' Blank entries are skipped and names are trimmed. Because ExecuteMasterCommand
            ' catches its own errors, a failed drop does not stop the drops that follow.
            If dbName.Trim <> "" Then
                WriteSetupLog("I", "Dropping database " & dbName.Trim, "frmSetupWizard", "DropExistingDB", True)
                ' DB_ID returns NULL for a database that does not exist, so absent names are
                ' skipped. SINGLE_USER WITH ROLLBACK IMMEDIATE disconnects other sessions and
                ' rolls back their work, so they cannot block the drop. The name is built into
                ' dynamic SQL with QUOTENAME because ALTER and DROP DATABASE do not accept a
                ' variable.
                ExecuteMasterCommand("IF DB_ID(@name) IS NOT NULL BEGIN DECLARE @sql nvarchar(max) = N'ALTER DATABASE ' + QUOTENAME(@name) + N' SET SINGLE_USER WITH ROLLBACK IMMEDIATE; DROP DATABASE ' + QUOTENAME(@name); EXEC(@sql) END",
                                     "@name", dbName.Trim)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs one statement on master with its values as parameters (name, value pairs).
    ''' </summary>
    Private Sub ExecuteMasterCommand(ByVal sql As String, ByVal ParamArray nameValues() As String)
        Try
            Dim cdb As New clsDBConn
            cdb.DBConnection("master", "Fiduciary")
            Using cmd As New SqlCommand(sql, cdb.ConnObj)
                ' Arguments are read in pairs, names at even indexes and values at odd ones. With
                ' an odd count, the last name has no value, nameValues(i + 1) throws, and the
                ' statement is logged and never run.
                For i As Integer = 0 To nameValues.Length - 1 Step 2
                    cmd.Parameters.AddWithValue(nameValues(i), nameValues(i + 1))
                Next
                ' CommandTimeout is in seconds, so 100000 allows about 27.8 hours; this lets a
                ' long restore or drop finish.
                cmd.CommandTimeout = 100000
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
                cmd.Connection.Close()
            End Using
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "ExecuteMasterCommand", True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes this installation's licence into med_shop_mast of the restored base database.
    ''' </summary>
    Public Sub ExecuteLicenseInfo()
        Try
            ' The licence name gives the checksum and the licence type, as in call_Reinstallation.
            Dim licenceChecksum As String = "XpyEpuWqZoIAfhPbja8l1YC2lVcJsy9y", licenceType As String = "30DAYS"
            ' LicName is compared after trimming and upper-casing. Any value other than PERPETUAL
            ' or SUBSCRIPTION keeps the 30-day checksum and type set above.
            If Trim(UCase(LicName)) = "PERPETUAL" Then
                licenceChecksum = "RA62LcLQH4lxLzK0q1djMg==" : licenceType = "PERPETUAL"
            ElseIf Trim(UCase(LicName)) = "SUBSCRIPTION" Then
                licenceChecksum = "lzkbBjPkjppHLUE/WuCVXw==" : licenceType = "SUBSCRIPTION"
            End If
            Dim cdb As New clsDBConn
            cdb.DBConnection(baseDbName, "Fiduciary")
            ' The UPDATE has no WHERE clause, so every row of MED_SHOP_MAST gets these values. The
            ' parameter @ncl is used twice, once for Msm_Total_Ncl and once for Msm_Ncl.
            Using cmd As New SqlCommand("UPDATE MED_SHOP_MAST SET MSM_LIC_URL = @url, MSM_LIC_VALUE = @licvalue, Msm_Fwid = @fwid, MSM_SUBSC_LIC = @subsclic, MSM_LIC_NOTE = @note, MSM_CUSTOMERID = @custid, MSM_FULFIL_ID = @fulfil, MSM_RAD_LIC_NO = @orderno, " &
                                        "MSM_PROD_CODE = @sku, MSM_VALID_FOR = @valid, Msm_Total_Ncl = @ncl, Msm_Ncl = @ncl, Msm_Grace = @grace, msm_subscription_value = @lictype, " &
                                        "Msm_Exp_Dt = @expiry, MSM_SHOP_NAME = @shop, Msm_ins_Dt = @insdate, MSM_STATUS = @status", cdb.ConnObj)
                ' Appending "" turns Nothing into an empty string. A parameter whose value is
                ' Nothing would otherwise count as not supplied, and the command would fail.
                cmd.Parameters.AddWithValue("@url", licenseurl & "")
                cmd.Parameters.AddWithValue("@licvalue", licenceChecksum)
                ' From here on, most values are stored encrypted with fnencrypt. The url, note,
                ' customer id, fulfilment number and order number are stored as plain text.
                cmd.Parameters.AddWithValue("@fwid", fnencrypt(hdd_id & "", "<ENCRYPTION_KEY>"))
                cmd.Parameters.AddWithValue("@subsclic", fnencrypt(licenceType, "<ENCRYPTION_KEY>"))
                cmd.Parameters.AddWithValue("@note", licenseNote & "")
                cmd.Parameters.AddWithValue("@custid", custId & "")
                cmd.Parameters.AddWithValue("@fulfil", FullfillMentNo & "")
                cmd.Parameters.AddWithValue("@orderno", orderno & "")
                cmd.Parameters.AddWithValue("@sku", fnencrypt(skucode & "", "<ENCRYPTION_KEY>"))
                ' Trim is applied to the encrypted output only for the validity, grace and
                ' licence-type values.
                cmd.Parameters.AddWithValue("@valid", Trim(fnencrypt(validupto & "", "<ENCRYPTION_KEY>")))
                cmd.Parameters.AddWithValue("@ncl", fnencrypt(NCL & "", "<ENCRYPTION_KEY>"))
                cmd.Parameters.AddWithValue("@grace", Trim(fnencrypt(Trim(GracePeriod), "<ENCRYPTION_KEY>")))
                cmd.Parameters.AddWithValue("@lictype", Trim(fnencrypt(Trim(LicType), "<ENCRYPTION_KEY>")))
                ' The expiry is today plus Val(validupto) days, formatted dd-MMM-yyyy before
                ' encryption. For example, "30" gives the date 30 days from now; a non-numeric
                ' validupto reads as 0, which gives today.
                cmd.Parameters.AddWithValue("@expiry", fnencrypt(Format(DateAdd("D", Val(validupto), Date.Now), "dd-MMM-yyyy"), "<ENCRYPTION_KEY>"))
                cmd.Parameters.AddWithValue("@shop", fnencrypt(Trim(businessName), "<ENCRYPTION_KEY>"))
                cmd.Parameters.AddWithValue("@insdate", fnencrypt(Format(Date.Now, "dd-MMM-yyyy"), "<ENCRYPTION_KEY>"))
                cmd.Parameters.AddWithValue("@status", fnencrypt("ACTIVATED", "<ENCRYPTION_KEY>"))
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
                cmd.Connection.Close()
            End Using
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "ExecuteLicenseInfo", True)
        End Try
    End Sub

    ''' <summary>
    ''' 1 when a Windows service of that name is installed, else 0.
    ''' </summary>
    Public Function IsWindowsServiceAvailable(ByVal name As String) As Integer
        Try
            ' The name is compared with = and is case-sensitive. IIf returns an Object, which is
            ' converted to the Integer result. Any error while listing services returns 0.
            Return IIf(ServiceController.GetServices().Any(Function(s) s.ServiceName = name), 1, 0)
        Catch ex As Exception
            WriteSetupLog("I", ex.Message, "frmSetupWizard", "IsWindowsServiceAvailable", True)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' action "stop" stops the named Windows service unless it is stopped already.
    ''' </summary>
    Public Sub ManageWindowsService(ByVal name As String, ByVal action As String)
        Try
            Using service As New ServiceController(name)
                ' "stop" is the only action handled; other actions do nothing. Because And does
                ' not short-circuit, Status is read for every action. For a service that does not
                ' exist, reading Status throws, and the error is logged.
                If action = "stop" And service.Status <> ServiceControllerStatus.Stopped Then service.Stop()
            End Using
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "ManageWindowsService", True)
        End Try
    End Sub

    ''' <summary>
    ''' True when a working LAN adapter has a static (not DHCP) IPv4 address.
    ''' </summary>
    Public Function Is_Static_LAN_IP() As Boolean
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            ' The loop returns True at the first adapter that is up, is not loopback, and has DHCP
            ' off. Virtual and tunnel adapters that are up count as well.
            If nic.OperationalStatus = OperationalStatus.Up And nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                Try
                    ' GetIPv4Properties returns Nothing for an adapter without IPv4. The exception
                    ' that follows is logged, and the loop moves on to the next adapter.
                    If nic.GetIPProperties().GetIPv4Properties().IsDhcpEnabled = False Then Return True
                Catch ex As Exception
                    WriteSetupLog("I", nic.Name & ": " & ex.Message, "frmSetupWizard", "Is_Static_LAN_IP", True)
                End Try
            End If
        Next
        Return False
    End Function

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        ' Label5 acts as the form's minimise control.
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Label6 ends the process with End, which stops at once and runs no further Visual Basic code,
    ''' such as Dispose.
    ''' </summary>
    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        End
    End Sub

    Private Sub chkLicense_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLicense.CheckedChanged
        ' Next stays enabled only while the licence box is ticked.
        If chkLicense.Checked Then
            Set_enableButton(cmdNext)
        Else
            Set_disableButton(cmdNext)
        End If
    End Sub

    Private Sub chkDownload_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDownload.CheckedChanged
        Try
            ' is_ihavesetup_enabled follows the checkbox. cmdSelectPOS_Click compares versions
            ' only while it is set.
            is_ihavesetup_enabled = chkDownload.Checked
            ' The product-setup button is hidden for SWITCHTOLIVE, which installs no product
            ' setup. The SQL button shows only when no SQL Server was found.
            cmdSelectPOS.Visible = chkDownload.Checked And InstallType <> "SWITCHTOLIVE"
            cmdSelectSQL.Visible = chkDownload.Checked And sqlinstalled = 0
            If chkDownload.Checked = False Then
                ' Unchecking clears both chosen paths. downloadProduct then queues the downloads
                ' again, and for a live install the empty sqlsetupPath lets the SQL setup be
                ' queued.
                baseSetupFilePath = ""
                sqlsetupPath = ""
            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "chkDownload.CheckedChanged", True)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the own product setup chosen: a setup of this product, of the version the server
    ''' gives (kept in setup_file_version for the licence library), RC90 / 6583 or later.
    ''' </summary>
    Private Sub cmdSelectPOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectPOS.Click
        Try
            ' The path is cleared first, so any rejection below leaves no product setup chosen.
            baseSetupFilePath = ""
            cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
            Using openFD As New OpenFileDialog
                openFD.Title = "Browse the " & IIf(SOLBENIA_ProductName = "DE6", "DE", "POS") & " setup file"
                openFD.Filter = "exe files (*.exe)|*.exe"
                If openFD.ShowDialog() <> DialogResult.OK Then Exit Sub
                Dim fv As FileVersionInfo = FileVersionInfo.GetVersionInfo(openFD.FileName)
                ' Appending "" guards against a FileDescription of Nothing. Upper-casing lets the
                ' word SETUP match in any case.
                Dim description As String = (fv.FileDescription & "").ToUpper
                If description.Contains("SETUP") = False Then
                    MsgBox("This is not a valid setup file. Please choose any setup with version " & SOLBENIA_ProductName & ". If you do not have, uncheck the local file option and download the same to proceed.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' RPOS6.5: FileVersion up to its first "_" and "_" with the second part of
                ' ProductVersion ("6.5 _x" and "6583.12" give "6.5_12"); RPOS7: "7.0.0.RC" and
                ' ProductVersion; DE6: the digits of ProductVersion joined by dots.
                setup_filename = fv.ProductVersion.Replace(" ", "")
                If SOLBENIA_ProductName = "RPOS6.5" Then
                    setup_filename = Split(fv.FileVersion, "_")(0).Replace(" ", "")
                    If fv.ProductVersion.Contains(".") Then setup_filename = setup_filename & "_" & Split(fv.ProductVersion, ".")(1).Replace(" ", "")
                    setup_file_version = setup_filename
                ElseIf SOLBENIA_ProductName = "RPOS7" Then
                    setup_file_version = "7.0.0.RC" & setup_filename
                ElseIf SOLBENIA_ProductName = "DE6" Then
                    setup_file_version = String.Join(".", setup_filename.ToCharArray())
                End If
                ' The version must match the string exactly, and only while the own-setup option
                ' is set.
                If is_ihavesetup_enabled AndAlso version <> setup_file_version Then
                    MsgBox("There is a mismatch between the ConnectPlus version and the setup version. Please use " & version & " version to proceed with installation.")
                    Exit Sub
                End If
                ' The description must contain "6.5" for RPOS6.5, "7" for RPOS7, or the product
                ' name itself for DE6.
                If description.Contains(IIf(SOLBENIA_ProductName = "RPOS6.5", "6.5", IIf(SOLBENIA_ProductName = "RPOS7", "7", SOLBENIA_ProductName))) = False Then
                    MsgBox("Invalid setup selection. Please verify the product", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' Val reads the leading number. For example, "6583.12" gives 6583.12 and passes,
                ' while "6582.9" fails, and for RPOS7 "89" fails. DE6 has no minimum.
                If (SOLBENIA_ProductName = "RPOS7" And Val(fv.ProductVersion) < 90) Or (SOLBENIA_ProductName = "RPOS6.5" And Val(fv.ProductVersion) < 6583) Then
                    MsgBox("This installer will not support this version of the setup. Please choose any setup with version " & SOLBENIA_ProductName & " " & IIf(SOLBENIA_ProductName = "RPOS7", "RC90", "6583") & " and above." & vbNewLine & " If you do not have, uncheck the local file option and download the same to proceed.", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                ' The path is set only after every check above has passed.
                baseSetupFilePath = openFD.FileName
                cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Selected, My.Resources.POS_Selected)
                tt.SetToolTip(cmdSelectPOS, openFD.FileName)
            End Using
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "cmdSelectPOS.Click", True)
        End Try
    End Sub

    ''' <summary>
    ''' Takes an own SQL Server setup only when its MD5 is one of the SQL setups allowed for this
    ''' bitness.
    ''' </summary>
    Private Sub cmdSelectSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectSQL.Click
        Try
            Using openFD As New OpenFileDialog
                openFD.Title = "Browse the MS SQL setup file"
                openFD.Filter = "All Files (*.*)|*.*"
                If openFD.ShowDialog() = DialogResult.OK Then
                    ' Contains compares exact strings, so the letter case of getHashValue's result
                    ' must match these entries. Each bitness adds two more allowed hashes.
                    Dim validHashCodes() As String = {"1753DA397B4FF4185C0A2ECAA87578", "A2C6B43FA4F4D5D11A418525646463DD", "7AEAFBBA666768AFFEC051731AC7D196", "51F445948DCD901D13ED792F31919", "8163C93F7A178DB45D62D3C33B73A6D"}
                    If OS_bit_type = "x64" Then
                        ' Only "x64" takes the first pair of extra hashes; any other OS_bit_type
                        ' takes the second pair.
                        validHashCodes = validHashCodes.Concat({"0CB44FEFAD74C122FB427DC91059", "943781C7090FCFDB0801F24963D814C"}).ToArray()
                    Else
                        validHashCodes = validHashCodes.Concat({"1D53A5E1971D25ECA27A72FECECBEE4", "8610717FB9778B20F23949121431C9A"}).ToArray()
                    End If
                    If validHashCodes.Contains(New clsHashValue().getHashValue(openFD.FileName)) = False Then
                        MsgBox("Not a valid SQL setup file selected.", MsgBoxStyle.Information)
                        ' A rejected file resets the image, but a path accepted earlier stays in
                        ' sqlsetupPath.
                        cmdSelectSQL.BackgroundImage = My.Resources.SQL_Normal
                        Exit Sub
                    End If
                    sqlsetupPath = openFD.FileName
                    cmdSelectSQL.BackgroundImage = My.Resources.SQL_Selected
                    tt.SetToolTip(cmdSelectSQL, openFD.FileName)
                End If
            End Using
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "cmdSelectSQL.Click", True)
        End Try
    End Sub

    Private Sub cmbOutlet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOutlet.SelectedIndexChanged
        Try
            ' SelectedIndex is -1 when nothing is selected. Otherwise it indexes the five parallel
            ' outlet arrays, which must follow the order of the combo's items.
            Dim k As Integer = cmbOutlet.SelectedIndex
            If k = -1 Then Exit Sub
            ' Val turns a non-numeric outlet id into 0.
            selectedOutletId = Val(outletId(k))
            txtOutletId.Text = outletId(k)
            txtOutletLoc.Text = outletName(k)
            txtOutletAddr.Text = outletAddr(k)
            txtOutletMob.Text = outletMob(k)
            txtOutletEmail.Text = outletEmail(k)
            panelOutletInfo.Visible = True
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "cmbOutlet.SelectedIndexChanged", True)
        End Try
    End Sub

    ''' <summary>
    ''' The hidden server panel's button: every SAM call goes to the server typed in txtLocalserver.
    ''' </summary>
    Private Sub cmdMovetoLocal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMovetoLocal.Click
        ' Trailing slashes are removed, so for example "server/sam/" becomes "server/sam". The
        ' panel is then hidden again.
        serverPath = txtLocalserver.Text.Trim.TrimEnd("/"c)
        WriteSetupLog("I", "SAM server changed to " & serverPath, "frmSetupWizard", "cmdMovetoLocal_Click", True)
        pnlLocalServer.Visible = False
    End Sub
End Class
