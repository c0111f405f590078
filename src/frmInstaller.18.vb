Imports System.IO
Imports System.Data.SqlClient
Imports System.Net.NetworkInformation
Imports System.ServiceProcess

Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Queues what Start Installation needs into the chosen folder: the product setup (unless an
    ''' own setup was chosen), SQL Server when it is missing (LocalDB and its native client for a
    ''' demo), and the print designer and web reporter. downloader_Completed then calls
    ''' Installation; with nothing to fetch, Installation runs at once.
    ''' </summary>
    Public Sub downloadProduct()
        Try
            Dim x86 As Boolean = (OS_bit_type = "x86")
            totalDownloadedFiles = 0
            With downloader
                .Files.Clear()
                .LocalDirectory = txtbrowse.Text
                If chkDownload.Checked = False And SetupLink <> "" Then
                    .Files.Add(New FileDownloader.FileInfo(SetupLink, SetupName))
                End If
                If EvaluationMode <> "live" Then
                    .Files.Add(New FileDownloader.FileInfo(IIf(x86, SqLLocalDB_Link_X86, SqLLocalDB_Link_X64), "SqlLocalDB.msi"))
                    .Files.Add(New FileDownloader.FileInfo(IIf(x86, SqLnativeCliLink_X86, SqLnativeCliLink_X64), "sqlncli.msi"))
                ElseIf sqlinstalled = 0 And sqlsetupPath = "" Then
                    .Files.Add(New FileDownloader.FileInfo(IIf(x86, SQLsetuplink_X86, SQLsetuplink_X64), "SqlSetup.exe"))
                    sqlsetupPath = txtbrowse.Text & "\SqlSetup.exe"
                End If
                If print_link <> "" Then .Files.Add(New FileDownloader.FileInfo(print_link, "Easy_print.exe"))
                If web_ReporterLink <> "" Then .Files.Add(New FileDownloader.FileInfo(web_ReporterLink, "web_reporter.exe"))
                For Each f As FileDownloader.FileInfo In .Files
                    If File.Exists(txtbrowse.Text & "\" & f.Destination) Then File.Delete(txtbrowse.Text & "\" & f.Destination)
                Next
                WriteSetupLog("I", "Downloading " & .Files.Count & " file(s) into " & txtbrowse.Text, "frmSetupWizard", "downloadProduct", True)
                If .Files.Count = 0 Then
                    Installation()
                Else
                    .SupportsProgress = True
                    .Start()
                End If
            End With
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "downloadProduct", True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a setup program and waits for it; a non-zero exit code ends the installer.
    ''' </summary>
    Private Sub RunSetupAndWait(ByVal fileName As String, ByVal arguments As String)
        WriteSetupLog("I", "Running " & fileName & " " & arguments, "frmSetupWizard", "Installation", True)
        Dim proc As Process = Process.Start(fileName, arguments)
        While proc.HasExited = False
            Application.DoEvents()
        End While
        If proc.ExitCode <> 0 Then
            WriteSetupLog("I", fileName & " ended with exit code " & proc.ExitCode, "frmSetupWizard", "Installation", True)
            End
        End If
    End Sub

    ''' <summary>
    ''' Installs what downloadProduct fetched: SQL Server (or LocalDB for a demo), then the product
    ''' setup. A clone reinstall then restores the clone; otherwise Next goes on to the business
    ''' details.
    ''' </summary>
    Public Sub Installation()
        Try
            InstallationisinProgress = True
            showStatusMessage("Please wait while Installation is in progress. It may take few minutes to complete.")
            pgNTinsContious.Visible = True
            pgNTinsContious.Style = ProgressBarStyle.Marquee
            If EvaluationMode <> "live" Then
                For Each msi As String In {"SqlLocalDB.msi", "sqlncli.msi"}
                    If File.Exists(txtbrowse.Text & "\" & msi) Then
                        RunSetupAndWait("msiexec", "/i """ & txtbrowse.Text & "\" & msi & """ /qn IACCEPTSQLLOCALDBLICENSETERMS=YES IACCEPTSQLNCLILICENSETERMS=YES")
                    End If
                Next
            ElseIf IsSQLAvailable() = 0 And File.Exists(sqlsetupPath) Then
                RunSetupAndWait(sqlsetupPath, "/QS /IACCEPTSQLSERVERLICENSETERMS /ACTION=Install /FEATURES=SQL /INSTANCENAME=SOLBENIA /SQLSVCSTARTUPTYPE=Automatic /ADDCURRENTUSERASSQLADMIN /SECURITYMODE=SQL /SAPWD=""Fiduciary"" /TCPENABLED=1 /NPENABLED=1")
            End If
            If EvaluationMode = "live" AndAlso IsSQLRunningCondition() = False Then
                WriteSetupLog("I", "SQL is not running", "frmSetupWizard", "Installation", True)
                End
            End If
            If InstallType <> "SWITCHTOLIVE" And InstallType <> "REINSTALL" And File.Exists(baseSetupFilePath) Then
                lblInstallInfo.Visible = True
                RunSetupAndWait(baseSetupFilePath, "/VERYSILENT /NORESTART /DIR=""" & InstallationPath & """ /INSTALL=AUTO")
                isPosAlreadyNotInsalled = True
            End If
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
        Dim servicename As String = ""
        If SOLBENIA_ProductName = "RPOS7" Then
            servicename = "EvveVoRPOS7WRP"
        ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
            servicename = "EvveVoRPOS6WRP"
        ElseIf SOLBENIA_ProductName = "DE6" Then
            servicename = "EvveVoDEWRP"
        End If
        If IsWindowsServiceAvailable(servicename) = 1 Then
            ManageWindowsService(servicename, "stop")
        End If
    End Sub

    ''' <summary>
    ''' Installs the print designer (isEasyPrint) or the web reporter for the product, and waits.
    ''' </summary>
    Public Sub InstallEasy_PrintandWebReporter(ByVal installpath As String, ByVal isEasyPrint As Boolean)
        Try
            Dim proc As Process = Process.Start(installpath, IIf(isEasyPrint, "/VERYSILENT", "/VERYSILENT /PRODUCT=" & SOLBENIA_ProductName))
            While proc.HasExited = False
                Application.DoEvents()
            End While
        Catch ex As Exception
            WriteSetupLog("I", ex.Message, "frmSetupWizard", "InstallEasy_PrintandWebReporter", True)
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
            DgTransaction.DataSource = cd.GetDataTable("SELECT TRANSTYPE as [Transaction Type],TRANSNO as [Transcation No],TRANDATE as [Transcation Date] FROM DBO.REINS_VU_LAST_TRANSACTIONS", Nothing)
            DgTransaction.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            hideallPnls()
            PnlLastTrans.Visible = True
            DgTransaction.Visible = True
            agreedLastTranscation = True
            cmdStart.Visible = True
            Set_enableButton(cmdStart)
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "ShowReinstallationGrid", True)
        End Try
    End Sub

    ''' <summary>
    ''' Restores each database that the clone's list file names (one a line) from folder\name.bak,
    ''' both under InstallationPath.
    ''' </summary>
    Public Sub restoreDB(ByVal folder As String, ByVal listFile As String)
        Dim listPath As String = InstallationPath & "\" & listFile
        If Not File.Exists(listPath) Then
            WriteSetupLog("I", listPath & " not found", "frmSetupWizard", "restoreDB", True)
            Exit Sub
        End If
        For Each dbName As String In File.ReadAllLines(listPath)
            If dbName.Trim <> "" Then
                WriteSetupLog("I", "Restoring database " & dbName.Trim, "frmSetupWizard", "restoreDB", True)
                ExecuteMasterCommand("DECLARE @sql nvarchar(max) = N'RESTORE DATABASE ' + QUOTENAME(@name) + N' FROM DISK = @file WITH REPLACE'; EXEC sp_executesql @sql, N'@file nvarchar(4000)', @file",
                                     "@name", dbName.Trim, "@file", InstallationPath & "\" & folder & "\" & dbName.Trim & ".bak")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Drops each named database that exists.
    ''' </summary>
    Public Sub DropExistingDB(ByVal names() As String)
        For Each dbName As String In names
            If dbName.Trim <> "" Then
                WriteSetupLog("I", "Dropping database " & dbName.Trim, "frmSetupWizard", "DropExistingDB", True)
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
                For i As Integer = 0 To nameValues.Length - 1 Step 2
                    cmd.Parameters.AddWithValue(nameValues(i), nameValues(i + 1))
                Next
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
            Dim cdb As New clsDBConn
            cdb.DBConnection(baseDbName, "Fiduciary")
            Using cmd As New SqlCommand("UPDATE MED_SHOP_MAST SET MSM_LIC_URL = @url, MSM_LIC_NOTE = @note, MSM_CUSTOMERID = @custid, MSM_FULFIL_ID = @fulfil, MSM_RAD_LIC_NO = @orderno, " &
                                        "MSM_PROD_CODE = @sku, MSM_VALID_FOR = @valid, Msm_Total_Ncl = @ncl, Msm_Ncl = @ncl, Msm_Grace = @grace, msm_subscription_value = @lictype, " &
                                        "Msm_Exp_Dt = @expiry, MSM_SHOP_NAME = @shop, Msm_ins_Dt = @insdate, MSM_STATUS = @status", cdb.ConnObj)
                cmd.Parameters.AddWithValue("@url", licenseurl & "")
                cmd.Parameters.AddWithValue("@note", licenseNote & "")
                cmd.Parameters.AddWithValue("@custid", custId & "")
                cmd.Parameters.AddWithValue("@fulfil", FullfillMentNo & "")
                cmd.Parameters.AddWithValue("@orderno", orderno & "")
                cmd.Parameters.AddWithValue("@sku", fnencrypt(skucode & "", "<ENCRYPTION_KEY>"))
                cmd.Parameters.AddWithValue("@valid", Trim(fnencrypt(validupto & "", "<ENCRYPTION_KEY>")))
                cmd.Parameters.AddWithValue("@ncl", fnencrypt(NCL & "", "<ENCRYPTION_KEY>"))
                cmd.Parameters.AddWithValue("@grace", Trim(fnencrypt(Trim(GracePeriod), "<ENCRYPTION_KEY>")))
                cmd.Parameters.AddWithValue("@lictype", Trim(fnencrypt(Trim(LicType), "<ENCRYPTION_KEY>")))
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
            Return IIf(ServiceController.GetServices().Any(Function(s) s.ServiceName = name), 1, 0)
        Catch ex As Exception
            WriteSetupLog("I", ex.Message, "frmSetupWizard", "IsWindowsServiceAvailable", True)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' action "stop" or "start"; waits up to two minutes for the service to get there.
    ''' </summary>
    Public Sub ManageWindowsService(ByVal name As String, ByVal action As String)
        Try
            Using service As New ServiceController(name)
                If action = "stop" And service.Status <> ServiceControllerStatus.Stopped Then
                    service.Stop()
                    service.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(2))
                ElseIf action = "start" And service.Status <> ServiceControllerStatus.Running Then
                    service.Start()
                    service.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(2))
                End If
            End Using
        Catch ex As Exception
            WriteSetupLog("I", ex.Message, "frmSetupWizard", "ManageWindowsService", True)
        End Try
    End Sub

    ''' <summary>
    ''' True when a working LAN adapter has a static (not DHCP) IPv4 address.
    ''' </summary>
    Public Function Is_Static_LAN_IP() As Boolean
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If nic.OperationalStatus = OperationalStatus.Up And nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                Try
                    If nic.GetIPProperties().GetIPv4Properties().IsDhcpEnabled = False Then Return True
                Catch ex As Exception
                End Try
            End If
        Next
        Return False
    End Function

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        End
    End Sub

    Private Sub chkLicense_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLicense.CheckedChanged
        If chkLicense.Checked Then
            Set_enableButton(cmdNext)
        Else
            Set_disableButton(cmdNext)
        End If
    End Sub

    Private Sub chkDownload_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDownload.CheckedChanged
        is_ihavesetup_enabled = chkDownload.Checked
        cmdSelectPOS.Visible = chkDownload.Checked And InstallType <> "SWITCHTOLIVE"
        cmdSelectSQL.Visible = chkDownload.Checked And sqlinstalled = 0
        If chkDownload.Checked = False Then
            baseSetupFilePath = ""
            sqlsetupPath = ""
        End If
    End Sub

    Private Sub cmdSelectPOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectPOS.Click
        Using openFD As New OpenFileDialog
            openFD.Title = "Browse the " & IIf(SOLBENIA_ProductName = "DE6", "DE", "POS") & " setup file"
            openFD.Filter = "exe files (*.exe)|*.exe"
            If openFD.ShowDialog() = DialogResult.OK Then SelectOwnSetup(openFD.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Takes an own product setup when its description names a setup; refuses it otherwise.
    ''' </summary>
    Private Function SelectOwnSetup(ByVal fileName As String) As Boolean
        Dim description As String = FileVersionInfo.GetVersionInfo(fileName).FileDescription & ""
        If description.ToUpper.Contains("SETUP") = False Then
            MsgBox("This is not a valid setup file. Please choose any setup with version " & SOLBENIA_ProductName & ". If you do not have, uncheck the local file option and download the same to proceed.", MsgBoxStyle.Critical)
            baseSetupFilePath = ""
            cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
            Return False
        End If
        baseSetupFilePath = fileName
        is_ihavesetup_enabled = True
        cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Selected, My.Resources.POS_Selected)
        tt.SetToolTip(cmdSelectPOS, fileName)
        Return True
    End Function

    Private Sub cmdSelectSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectSQL.Click
        Using openFD As New OpenFileDialog
            openFD.Title = "Browse the MS SQL setup file"
            openFD.Filter = "All Files (*.*)|*.*"
            If openFD.ShowDialog() = DialogResult.OK Then
                sqlsetupPath = openFD.FileName
                If OS_bit_type = "x86" Then SQLsetuplink_X86 = openFD.FileName Else SQLsetuplink_X64 = openFD.FileName
                cmdSelectSQL.BackgroundImage = My.Resources.SQL_Selected
                tt.SetToolTip(cmdSelectSQL, openFD.FileName)
            End If
        End Using
    End Sub

    Private Sub cmbOutlet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOutlet.SelectedIndexChanged
        Dim k As Integer = cmbOutlet.SelectedIndex
        If k = -1 Then Exit Sub
        selectedOutletId = Val(outletId(k))
        txtOutletId.Text = outletId(k)
        txtOutletLoc.Text = outletName(k)
        txtOutletAddr.Text = outletAddr(k)
        txtOutletMob.Text = outletMob(k)
        txtOutletEmail.Text = outletEmail(k)
        panelOutletInfo.Visible = True
    End Sub

    ''' <summary>
    ''' The hidden server panel's button: every SAM call goes to the server typed in txtLocalserver.
    ''' </summary>
    Private Sub cmdMovetoLocal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMovetoLocal.Click
        serverPath = txtLocalserver.Text.Trim.TrimEnd("/"c)
        WriteSetupLog("I", "SAM server changed to " & serverPath, "frmSetupWizard", "cmdMovetoLocal_Click", True)
        pnlLocalServer.Visible = False
    End Sub
End Class
