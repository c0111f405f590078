' Drives the SQL Server part of a client setup form: picking and checking a SQL Server installer,
' running it silently, reconfiguring and restarting the new service, and choosing a database
' backup whose version must match the server. cmdSelectSQL_Click hashes the chosen file and, on a
' match, stores it in sqlsetupPath, which InstallationSql later reads to launch the installer.
' InstallationSql and restartSQLservice depend on the same service name, fixed by the installer's
' INSTANCENAME argument. The check boxes set form-level flags, and isZipOrFolder decides how
' browseDb_Click asks for a backup. browseDb_Click leaves restoreDbPath set and btnProceed enabled
' only when the backup's formatted version equals version.
Imports System.IO
Imports System.Security.AccessControl
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports Setup.ModLicense
Imports System.Net
Imports LumenWorks.Framework.IO.Csv
Imports System.Management
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports Ionic.Zip

Partial Public Class frmClientInsIp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Installs SQL Server only when IsSQLAvailable does not report it. A True result returns at
    ''' once, while an exception from that check is logged and treated as not installed. The install
    ''' block is skipped for the SWITCHTOLIVE and REINSTALL types and when sqlsetupPath does not
    ''' exist. Any other exception is logged by the outer catch.
    ''' </summary>
    Public Sub InstallationSql()
        Try
            Try
                If IsSQLAvailable() Then
                    WriteSetupLog("I", "On checking sql availablity before installation, SQL IS INSTALLED.")
                    Return
                End If
            Catch ex As Exception
                WriteSetupLog("I", "On checking sql availablity before installation, SQL IS not INSTALLED.")
            End Try
            ' Hides the other panels and shows PnSqlInstall, whose marquee bar animates while the
            ' installer runs.
            HideAllPanels()

            PnSqlInstall.Visible = True
            WriteSetupLog("I", "Sql Installation starting", "frmBrowseDb")
            cdbObj = New clsDBConn

            If Not (InstallType = "SWITCHTOLIVE" Or InstallType = "REINSTALL") Then

                If System.IO.File.Exists(sqlsetupPath) Then


                    WriteSetupLog("File Exists in  " & sqlsetupPath, "frmClientInsIp_Load", "Installation")
                    PrgSqlInstall.Visible = True
                    PrgSqlInstall.Style = ProgressBarStyle.Marquee
                    PrgSqlInstall.MarqueeAnimationSpeed = 50

                    WriteSetupLog("Sql installation called", "Installation")

                    ' INSTANCENAME fixes the service name MSSQL$SOLBENIA that sc.exe and
                    ' restartSQLservice rely on. SQL security mode is needed for the sa logins
                    ' used below.
                    Dim sqlsetupArgument As String = " /QS /IACCEPTSQLSERVERLICENSETERMS /ACTION=Install /SKIPRULES=RebootRequiredCheck /FEATURES=SQL,AS,RS,IS,Tools /INSTANCENAME=SOLBENIA /SQLSVCACCOUNT=""NT AUTHORITY\NETWORK SERVICE"" /SQLCOLLATION=""SQL_Latin1_General_CP1_CI_AS"" /SQLSVCSTARTUPTYPE=Automatic /ADDCURRENTUSERASSQLADMIN /ENABLERANU=1 /HIDECONSOLE /SECURITYMODE=SQL /SAPWD=""<SA_PASSWORD>"" /AGTSVCSTARTUPTYPE=Manual /NPENABLED=1 /TCPENABLED=1"
                    ' Process.Start returns at once. The loop below polls HasExited and pumps
                    ' messages with DoEvents, so the form keeps repainting and the marquee keeps
                    ' moving until setup ends.
                    Dim p = Process.Start(sqlsetupPath, sqlsetupArgument)
                    WriteSetupLog("I", "Sql Setup file process started.", "frmClientInsIp")

                    While p.HasExited = False
                        Application.DoEvents()
                    End While

                    WriteSetupLog("I", "Exit Code : " & p.ExitCode, "frmBrowseDb")

                    ' A nonzero installer exit code runs End, which terminates the whole
                    ' application immediately, with no further logging or cleanup.
                    If p.ExitCode <> 0 Then
                        End
                    End If

                    WriteSetupLog("Sql Installed.", "frmClientInsIp_Load", "Installation")

                    Dim dbconn As New clsDBConn
                    ' If the new instance does not accept the initial sa login on master, the
                    ' method returns before the service reconfiguration, restart and password
                    ' change.
                    If Not dbconn.testConnection("master", "<SA_PASSWORD>") Then
                        Return
                    End If

                    WriteSetupLog("Test connection is success.", "frmClientInsIp_Load", "Installation")

                    WriteSetupLog("I", "Sql installation finished", "sql finished")
                    ' The service name must match INSTANCENAME in the setup arguments. Shell
                    ' waits for sc.exe to finish before the restart.
                    Shell(Environment.SystemDirectory + "\sc.exe config MSSQL$SOLBENIA obj= LocalSystem password= """"" & " type= own type= interact", AppWinStyle.Hide, True)
                    WriteSetupLog("I", "Starting sql restart during sql installation ", "frmsetupwizard", "cmdstart_click")
                    ' restartSQLservice blocks until the service reports Running or fails
                    ' silently. The 9 second sleep after it runs on the UI thread, so the form
                    ' does not respond during it.
                    restartSQLservice("restart")
                    System.Threading.Thread.Sleep(9000)
                    WriteSetupLog("Sql Restarted..", "frmClientInsIp_Load", "Installation")
                    Dim obdbConn As New clsDBConn
                    Try
                        WriteSetupLog("Altering master password.", "frmClientInsIp_Load", "Installation")
                        ' The connect and ALTER LOGIN pair runs twice, opening with the initial sa
                        ' password each time. An exception in either pass skips the rest, is
                        ' logged as a failed credential update, and does not stop the method.
                        For k = 0 To 1
                            obdbConn.DBConnection("master", "<SA_PASSWORD>")
                            obdbConn.ExecuteQry("ALTER LOGIN sa WITH PASSWORD = '<SA_NEW_PASSWORD>', CHECK_POLICY = OFF ", Nothing)
                        Next
                        WriteSetupLog("I", "Instance login credentials updated", "frmsetupwizard", "cmdstart_click")
                    Catch ex As Exception
                        WriteSetupLog("E", "Instance login credentials update failed" & ex.ToString, "frmsetupwizard", "cmdstart_click")
                    Finally
                        obdbConn = Nothing
                    End Try

                End If

            End If

            ' Reached both after a completed install and when the install block was skipped.
            IsSQLAvailable()

        Catch ex As Exception
            WriteSetupLog("E", ex.ToString, "frmbrowsedb", "Installation")
        End Try

    End Sub

    ''' <summary>
    ''' tag is "restart", "stop" or "start", and any other value does nothing. WaitForStatus has no
    ''' timeout, so a service stuck between states blocks here. Every error is swallowed, and a
    ''' restart stops the service only when it is not already stopped.
    ''' </summary>
    Public Sub restartSQLservice(ByVal tag As String)
        Try
            ' The name must match the INSTANCENAME passed to the installer in InstallationSql.
            Using servicecon = New ServiceController("MSSQL$SOLBENIA")
                If tag = "restart" Then
                    WriteSetupLog("I", "restarting SQL")
                    If servicecon.Status <> ServiceControllerStatus.Stopped Then
                        servicecon.Stop()
                        servicecon.WaitForStatus(ServiceControllerStatus.Stopped)
                    End If
                    servicecon.Start()
                    servicecon.WaitForStatus(ServiceControllerStatus.Running)
                ElseIf tag = "stop" Then
                    ' Unlike restart, stop does not check the current status. Calling Stop on a
                    ' service that is already stopped raises an exception, which the empty catch
                    ' discards.
                    servicecon.Stop()
                    servicecon.WaitForStatus(ServiceControllerStatus.Stopped)
                ElseIf tag = "start" And servicecon.Status <> ServiceControllerStatus.Running Then
                    servicecon.Start()
                    servicecon.WaitForStatus(ServiceControllerStatus.Running)
                End If
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Accepts a SQL Server installer only if its hash equals an entry in the list for the
    ''' machine's bitness. A match sets sqlsetupPath, which InstallationSql reads, and switches
    ''' btnProceed to an enabled "Install Sql" state.
    ''' </summary>
    Private Sub cmdSelectSQL_Click(sender As Object, e As EventArgs) Handles cmdSelectSQL.Click
        Dim ToolTip1 = New ToolTip()
        Dim txtLogFile = New OpenFileDialog()
        Dim strsql As String
        Dim isSQLFile As Boolean
        Try
            txtLogFile.Title = "Browse the MS SQL setup file"
            txtLogFile.Filter = "All Files (*.*)|*.*"

            If txtLogFile.ShowDialog = Windows.Forms.DialogResult.OK Then

                Dim getHash As New clsHashValue
                Dim versionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(txtLogFile.FileName)
                Dim isProductExecutableFile As Boolean
                ' ProductName is Nothing for files without version resources. The ToUpper call
                ' then throws, the catch logs it, and no file is accepted.
                isProductExecutableFile = If(versionInfo.ProductName.ToUpper.Contains("EVVEVO MSSQL2008R2") Or versionInfo.ProductName.ToUpper.Contains("EVVEVO MSSQL2012"), True, False)
                ' The comparison below is exact and case-sensitive, so getHashValue must return
                ' text in the same form as these entries.
                strsql = getHash.getHashValue(txtLogFile.FileName)
                Dim sqlhas64() As String = {"1753DA397B4FF4185C0A2ECAA87578", "A2C6B43FA4F4D5D11A418525646463DD", "0CB44FEFAD74C122FB427DC91059", "943781C7090FCFDB0801F24963D814C", "7AEAFBBA666768AFFEC051731AC7D196", "51F445948DCD901D13ED792F31919", "8163C93F7A178DB45D62D3C33B73A6D"}
                Dim sqlhas32() As String = {"1753DA397B4FF4185C0A2ECAA87578", "A2C6B43FA4F4D5D11A418525646463DD", "1D53A5E1971D25ECA27A72FECECBEE4", "8610717FB9778B20F23949121431C9A", "7AEAFBBA666768AFFEC051731AC7D196", "51F445948DCD901D13ED792F31919", "8163C93F7A178DB45D62D3C33B73A6D"}

                ' Only the list for OS_bit_type is searched, so a hash found only in the other
                ' list is rejected. The loop counts from 1 and indexes i - 1, which covers each
                ' entry once. A match also stores the path in SQLsetuplink_X64 or
                ' SQLsetuplink_X86.
                If OS_bit_type = "x64" Then

                    For i = 1 To sqlhas64.Length
                        If strsql = sqlhas64(i - 1) Then
                            isSQLFile = True
                            SQLsetuplink_X64 = txtLogFile.FileName
                            Exit For
                        End If
                    Next

                Else
                    For i = 1 To sqlhas32.Length
                        If strsql = sqlhas32(i - 1) Then
                            isSQLFile = True
                            SQLsetuplink_X86 = txtLogFile.FileName
                            Exit For
                        End If
                    Next
                End If
                ' On rejection, sqlsetupPath and btnProceed are left as they were and only the
                ' button image is reset.
                If Not isSQLFile Then
                    MsgBox("Not a valid SQL setup file selected.", MsgBoxStyle.Information)
                    cmdSelectSQL.BackgroundImage = My.Resources.SQL_Normal
                    Exit Sub
                Else
                    sqlsetupPath = txtLogFile.FileName
                    Set_enableButton(btnProceed)
                    cmdSelectSQL.BackgroundImage = My.Resources.SQL_Selected
                    btnProceed.Text = "Install Sql"
                End If

            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "cmdSelectSQL.Click")
        End Try
    End Sub

    ''' <summary>
    ''' Checking shows the installer picker unless the install type is SWITCHTOLIVE, though it is
    ''' still shown for that type when sqlinstalled is 0. Unchecking hides the picker and clears
    ''' is_ihavesetup_enabled.
    ''' </summary>
    Private Sub chckBoxSql_CheckedChanged(sender As Object, e As EventArgs) Handles chckBoxSql.CheckedChanged
        Try

            If chckBoxSql.Checked = True Then
                If InstallType <> "SWITCHTOLIVE" Then
                    cmdSelectSQL.Visible = True
                End If
                If sqlinstalled = 0 Then
                    cmdSelectSQL.Visible = True
                End If

                is_ihavesetup_enabled = True
            Else
                is_ihavesetup_enabled = False
                cmdSelectSQL.Visible = False
                cmdSelectSQL.Visible = False


            End If

        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "chkDownload.CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Returns, as a late-bound Object, the first address of the last IP-enabled adapter that WMI
    ''' enumerates, since each loop pass overwrites strIpAddress. A WMI failure returns an empty
    ''' string. With no enabled adapters the result stays Nothing.
    ''' </summary>
    Private Function getIP()
        Dim objWMIService
        Dim objItems
        Dim objItem
        Dim strIpAddress
        Try
            WriteSetupLog("I", "getIP", "frmClientInsIp")
            objWMIService = GetObject("winmgmts:\\.\root\cimv2")
            objItems = objWMIService.ExecQuery _
                ("SELECT * FROM Win32_NetworkAdapterConfiguration WHERE IPEnabled = True")
            For Each objItem In objItems
                strIpAddress = objItem.IPAddress(0)
            Next
            objItems = Nothing
        Catch ex As Exception
            strIpAddress = ""
            WriteSetupLog("E", ex.Message, "clsClientInstallation", "checkIfServereligibleforSetupFreeClient")
        End Try
        Return strIpAddress
    End Function
    Private Sub chckHaveBckp_CheckedChanged(sender As Object, e As EventArgs) Handles chckHaveBckp.CheckedChanged

        ' A ticked backup option blocks btnProceed until browseDb_Click validates a backup and
        ' re-enables it. Clearing the option drops any chosen path and re-enables proceeding
        ' without one.
        If chckHaveBckp.Checked = True Then
            Set_disableButton(btnProceed)
            isBackupSelected = True

        Else
            Set_enableButton(btnProceed)
            isBackupSelected = False
            restoreDbPath = ""
        End If
    End Sub

    Private Sub browseDb_Click(sender As Object, e As EventArgs) Handles browseDb.Click
        Try
            Dim dbVerFromClient As String


            ' Both buttons stay disabled through the analysis. In this method btnProceed is
            ' enabled again only when the backup's version matches, and browseDb only in the
            ' catch.
            Set_disableButton(browseDb)
            Set_disableButton(btnProceed)

            showStatusMessage("Please Wait for sometime. We are analyzing your database backup")

            ' isZipOrFolder, set by chkZipFormat, picks between a folder dialog and a zip file
            ' dialog. Both paths leave restoreDbPath empty on cancel, which the check further down
            ' reports before exiting.
            If Not isZipOrFolder Then


                Dim FolderBrowserDialog1 As New FolderBrowserDialog
                Dim backupstr As String
                restoreDbPath = ""
                backupstr = serverPath + "/license_module/get_latest_version_url.php?"
                FolderBrowserDialog1.SelectedPath = Environment.ExpandEnvironmentVariables("%PROGRAMFILES%")

                If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then

                    restoreDbPath = FolderBrowserDialog1.SelectedPath

                    If restoreDbPath = "" Then
                        WriteSetupLog("I", "Path not selected", "frmBrowseDb")
                        MsgBox("Please Select the valid folder")
                        Exit Sub
                    Else

                        restoreDbPath = FolderBrowserDialog1.SelectedPath

                        WriteSetupLog("I", "Selected path = " & restoreDbPath, "frmBrowseDb")
                        Application.DoEvents()

                        WriteSetupLog("I", "Calling method BrowseAndSamPost " & restoreDbPath, "frmBrowseDb", "form loading")
                    End If

                End If
            Else

                Dim zippath_rposdb As String
                Dim zip_extract_rposdb As String
                Dim Zip_FileBrowserDialog1 As New OpenFileDialog
                Application.DoEvents()
                restoreDbPath = ""
                Zip_FileBrowserDialog1.Filter = "|*.zip"
                If Zip_FileBrowserDialog1.ShowDialog() = DialogResult.OK Then
                    restoreDbPath = Zip_FileBrowserDialog1.FileName
                    If restoreDbPath = "" Then

                        WriteSetupLog("I", "Path not selected", "frmBrowseDb")
                        MsgBox("Please Select the valid folder")
                        Exit Sub
                    Else

                        WriteSetupLog("I", "Selected zip = " & restoreDbPath, "frmBrowseDb")

                    End If


                End If
                If restoreDbPath <> "" Then

                    Application.DoEvents()

                    zippath_rposdb = restoreDbPath

                    ' The extraction folder is the zip path with ".zip" removed, so D:\bk\db.zip
                    ' extracts into D:\bk\db. restoreDbPath is reduced the same way so it points
                    ' there.
                    zip_extract_rposdb = Replace(zippath_rposdb, ".zip", "")
                    Unzip(zippath_rposdb, zip_extract_rposdb)

                    restoreDbPath = Replace(restoreDbPath, ".zip", "")

                    Dim dir_Zip_extract_rposdb1 As New IO.DirectoryInfo(restoreDbPath)

                    Dim allZipedDirectories1 As IO.DirectoryInfo() = dir_Zip_extract_rposdb1.GetDirectories()

                    ' restoreDbPath ends up as the last subfolder GetDirectories returns. With no
                    ' subfolders it keeps the extraction folder.
                    zippath_rposdb = restoreDbPath
                    For Each dir As IO.DirectoryInfo In allZipedDirectories1
                        zippath_rposdb = dir.FullName

                    Next
                    restoreDbPath = zippath_rposdb
                Else
                    MsgBox("Please Select the valid zip file")

                End If

            End If
            If restoreDbPath = "" Then

                WriteSetupLog("I", "Path not selected", "frmBrowseDb")
                MsgBox("Please Select the valid folder")
                Exit Sub
            Else
                WriteSetupLog("I", "Selected Path is " & restoreDbPath, "frmClientInsIp")
                Dim rdfc As New RestoreDb()
                WriteSetupLog("I", "Calling Restoring db from selected path", "browsedb")
                ' FindCustInfo_frm_Dbase reads version text from the chosen backup. The branch
                ' below follows SOLBENIA_ProductName as it stands after that call, and any value
                ' other than the two named ones falls to the last branch.
                dbVerFromClient = FindCustInfo_frm_Dbase(restoreDbPath, True)
                If SOLBENIA_ProductName.ToUpper = "RPOS7" Then
                    WriteSetupLog("I", "Restored db is RPOS7", "frmBrowseDb")
                    SOLBENIA_ProductName = "RPOS7"
                    dbVerFromClient = "7.0.0.RC" + dbVerFromClient
                ElseIf SOLBENIA_ProductName.ToUpper = "RPOS6.5" Then
                    SOLBENIA_ProductName = "RPOS6.5"
                    WriteSetupLog("I", "Restored db is RPOS6.5", "frmBrowseDb")
                    Dim textonly, remaining As String
                    ' Only the parts before and after the first dot are kept. A version without a
                    ' dot leaves remaining empty through the caught index error.
                    Dim splitversion() As String = dbVerFromClient.Split("."c)
                    textonly = splitversion(0)
                    remaining = ""
                    Try
                        remaining = splitversion(1)
                    Catch ex As Exception

                    End Try

                    For loopcount As Integer = 0 To textonly.Length + 1
                        If loopcount Mod 2 = 1 Then
                            textonly = textonly.Insert(loopcount, ".")
                        End If

                    Next

                    dbVerFromClient = textonly

                    If remaining <> "" Then
                        dbVerFromClient = textonly + "_" + remaining
                    End If
                Else
                    SOLBENIA_ProductName = "DE6"
                    WriteSetupLog("I", "Restored db is DE", "frmBrowseDb")
                    Dim textonly As String
                    textonly = dbVerFromClient.Substring(0, 4)
                    For loopcount As Integer = 0 To textonly.Length + 1
                        If loopcount Mod 2 = 1 Then
                            textonly = textonly.Insert(loopcount, ".")
                        End If
                    Next

                    dbVerFromClient = textonly
                End If
                ' The formatted value must equal version exactly. On mismatch the path is cleared
                ' and btnProceed stays disabled, so a wrong backup is not carried into the next
                ' step.
                If dbVerFromClient <> version Then
                    MsgBox("Client backup version Mismatched with Server version. Kindly choose the correct database backup.")
                    WriteSetupLog("I", "Client backup version Mismatched with Server version. Kindly choose the correct database backup")
                    restoreDbPath = ""
                    Set_disableButton(btnProceed)
                    Exit Sub
                End If
                Set_enableButton(btnProceed)
            End If
        Catch ex As Exception
            ' Any failure during extraction or analysis re-enables only browseDb, leaving
            ' btnProceed disabled until a later attempt succeeds.
            WriteSetupLog("I", "Browse DB clicked " & ex.ToString, "frmBrowseDb", "browseDbClick")
            MsgBox("The selected database backup could not be analyzed. Kindly choose the correct database backup.")
            Set_enableButton(browseDb)

        End Try
    End Sub

    ''' <summary>
    ''' Stores the choice in isZipOrFolder for the next browseDb_Click. It does not change a
    ''' restoreDbPath that was already chosen.
    ''' </summary>
    Private Sub chkZipFormat_CheckedChanged(sender As Object, e As EventArgs) Handles chkZipFormat.CheckedChanged
        If chkZipFormat.Checked = True Then
            isZipOrFolder = True
        Else
            isZipOrFolder = False
        End If
    End Sub

End Class
