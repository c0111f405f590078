Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices.ComTypes
Imports System.ServiceProcess
Imports log4net
Imports Microsoft.Win32
Imports System.Threading
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports System.Net
Imports System.Net.Mail
Imports System.Data.SqlTypes
Imports System.IO
Imports System.Security.Permissions
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Ionic.Zip
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Management
Imports System.Web
Imports System.Web.HttpUtility


Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

#Region "Variables declarations"


#End Region

#Region "Control Handler Area"

#Region "Form Life Cycle events"

    ''' <summary>
    ''' Runs when Start is clicked: it checks the user's choices, picks the setup source, prepares
    ''' the installation folder and then starts the product download. SetupLink comes from the
    ''' customer type, evaluation mode and kit flag, or, for a ConnectPlus restore, from the license
    ''' server's latest-version reply. A REINSTALL first stops the product's Windows service and
    ''' checks the machine name and static LAN IP against the old environment. It also verifies the
    ''' backup with the license server and compares the SQL Server now installed with the values in
    ''' Reinstall.ini, dropping the existing databases when an instance is present. After the
    ''' frmSysInfo dialog agrees, it posts progress to CRM and locks the inputs. A live install with
    ''' an order number then validates and activates the license and may start a ConnectPlus
    ''' restore; a demo install, or a live install without an order number, sends a registration
    ''' acknowledgement instead.
    ''' </summary>
    Private Sub cmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click
        Dim strPrevStatus As String
        Try
            Dim j As Integer
            Dim bln_IPcorrect As Boolean = True
            ' A reinstall whose last transaction was already agreed skips every check below and
            ' goes straight to step 3 of the loadprod page.
            If InstallType = "REINSTALL" And agreedLastTranscation Then
                initPage("loadprod", 3)
                Exit Sub
            End If


            hideStatusMessage()
            ' An empty EvaluationMode means neither the demo nor the live installation type has
            ' been chosen yet.
            If EvaluationMode = "" Then
                showStatusMessage("Please choose any one of the installation type")
                Exit Sub
            End If

            ' Only CUSTOMER users get SetupLink set here. In live mode a KIT_Based value of "Y"
            ' takes the first tmprcmsetup entry and any other value takes the first stable setup
            ' link; every other mode takes the first tmpsetupLink entry. Other customer types keep
            ' whatever SetupLink already holds.
            If customerType.ToUpper = "CUSTOMER" Then
                If EvaluationMode = "live" Then
                    If KIT_Based = "Y" Then
                        SetupLink = tmprcmsetup(0)
                    Else
                        SetupLink = tmpstablesetupLink(0)
                    End If
                Else
                    SetupLink = tmpsetupLink(0)
                End If
            End If
            'If a connectplus_restore and package version is not equal to connectplus last sync version we have to show this page.
            If EvaluationMode = "live" And isconnectplus_restore = True And lastSyncSts <> "COMPLETED" Then
                ' The handler stops here after checkConnectPlusDataSts, so none of the later
                ' checks or installation steps run on this click.
                checkConnectPlusDataSts()
                Exit Sub
            End If
            lblversion.Text = "Ver : " & version
            ' During a ConnectPlus restore the label shows the backup's version instead of the
            ' package version.
            If isconnectplus_restore = True Then
                lblversion.Text = "Ver : " & ConnectPlusPreVersion
            End If
            ' A restore without the user's own setup asks the server for the setup URL that
            ' matches ConnectPlusPreVersion, so the installed build matches the restored data.
            If isconnectplus_restore = True And is_ihavesetup_enabled = False Then

                Dim samreq As String = serverPath & "/license_module/get_latest_version_url.php?"
                Dim samres As String = WebRequest_overrided(samreq & "customer_id=" & custId & "&product_code=" & PFcode & "&version=" & ConnectPlusPreVersion, "GET", "", "")
                WriteSetupLog("I", "sam response : " & samres, "frmBrowseDb", "", True)
                Dim samjson As JObject = JsonConvert.DeserializeObject(Of JObject)(samres)

                ' The returned URLs replace SetupLink and web_ReporterLink only on a non-client
                ' machine (ClientMode False and ServerType not "C"). On any other status or
                ' machine type the server message is only logged, and the earlier SetupLink stays.
                If samjson.SelectToken("status") = "success" And ClientMode = False And ServerType <> "C" Then
                    SetupLink = samjson.SelectToken("url").ToString
                    web_ReporterLink = samjson.SelectToken("web_reporter_path").ToString
                    WriteSetupLog("I", "Web Reporter Link " & SetupLink, "frmBrowseDb", "form loading", True)
                Else
                    Dim msg As String = samjson.SelectToken("message")
                    WriteSetupLog("I", "Sam status " & msg, "frmBrowseDb", "form loading", True)
                End If
            End If

            ' The check relies only on the IsShortOfSpace flag for the chosen drive; the 5 GB
            ' minimum appears only in the message text.
            If IsShortOfSpace Then
                showStatusMessage("Selected drive doesn't have sufficient space. Minimum free drive space required atleast 5 GB to continue the installation")
                Exit Sub
            End If


            ' When download is ticked, a base setup file must already be chosen. SWITCHTOLIVE is
            ' the one install type exempt from this rule.
            If chkDownload.Checked And baseSetupFilePath = "" And InstallType <> "SWITCHTOLIVE" Then
                showStatusMessage("Setup selection is incomplete. Please choose the valid setup.")
                Exit Sub
            End If

            If InstallType = "REINSTALL" Then
                'for reinstallation the running product services are stopped
                If SOLBENIA_ProductName = "RPOS7" Then
                    ' A return of 1 from IsWindowsServiceAvailable gates the stop. This lets the
                    ' service be stopped before its installation folder is deleted further down.
                    If IsWindowsServiceAvailable("EvveVoRPOS7WRP") = 1 Then
                        ManageWindowsService("EvveVoRPOS7WRP", "stop")
                    End If
                ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                    If IsWindowsServiceAvailable("EvveVoRPOS6WRP") = 1 Then
                        ManageWindowsService("EvveVoRPOS6WRP", "stop")
                    End If
                ElseIf SOLBENIA_ProductName = "DE6" Then
                    If IsWindowsServiceAvailable("EvveVoDEWRP") = 1 Then
                        ManageWindowsService("EvveVoDEWRP", "stop")
                    End If
                End If
                ' An OldTotNcl of zero skips the computer-name check. Any other value needs the
                ' current machine name to equal oldSystemName, or the reinstall is refused.
                If OldTotNcl = 0 Then
                Else
                    If oldSystemName <> System.Environment.MachineName Then
                        MsgBox("Computer Name mismatch! Your previous computer name was [" & oldSystemName & "].  Please change the same to avoid Clients machine re-configuration.", MsgBoxStyle.Information)
                        Exit Sub
                    Else
                    End If
                End If

                ' NewIsDhcp uses the same encoding as OldIsDhcp: "0" for a static LAN IP and "1"
                ' for DHCP.
                If Is_Static_LAN_IP() = True Then
                    NewIsDhcp = "0"
                Else
                    NewIsDhcp = "1"
                End If


                If OldIsDhcp = "0" And NewIsDhcp = "0" Then
                    Dim totLocalIP As Integer = Dns.GetHostByName(Dns.GetHostName()).AddressList.Count
                    j = 1
                    While j <= totLocalIP
                        If oldmachineIP.Contains(Dns.GetHostByName(Dns.GetHostName()).AddressList(j - 1).ToString) Then
                            bln_IPcorrect = True
                            Exit While
                        Else
                            bln_IPcorrect = False
                        End If
                        j = j + 1
                    End While
                End If
                If bln_IPcorrect = False Then
                    MsgBox("System LAN IP mismatch! Your previous computer IP address was [" & oldmachineIP & "].  Please change the same to avoid WhatsNow, SmartReports and Other addons re-configuration.", MsgBoxStyle.Information)
                    Exit Sub
                End If
                Dim data As String
                Dim identity, eidentity, BackupTimestamp, sqlEdition, SQLVersion, SQLInternalVersion As String
                ' The identity, eidentity and backup timestamp written to Reinstall.ini beside the
                ' setup exe are sent to the server's verify_backup action. Its XML reply goes into
                ' cmn_xd, and any non-empty ERROR_MESSAGE stops the reinstall.
                identity = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "identity")
                eidentity = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "eidentity")
                BackupTimestamp = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "BackupTimestamp")
                data = WebRequest_overrided(serverPath & "/license_module/license_automation.php?purpose=verify_backup&idendity=" & identity & "&eidendity=" & eidentity & "&clone_timestamp=" & Trim(BackupTimestamp), "POST", "", "")

                cmn_xd.LoadXml(data)

                If getXMLValue("ERROR_MESSAGE") <> "" Then
                    MsgBox(getXMLValue("ERROR_MESSAGE"), MsgBoxStyle.Information)
                    Exit Sub
                End If

                ' These values describe the SQL Server of the previous environment and are
                ' compared below with the server now present.
                sqlEdition = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "sqlEdition")
                SQLVersion = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "SQLVersion")
                SQLInternalVersion = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "SQLInternalVersion")
                ''# installed SQL Version check
                ''# Compare it with Older mssql edi. version & service packs info
                If sqlinstalled <> 0 Then
                    ' Outside demo mode the SQL instance's service is reconfigured with sc.exe and
                    ' then restarted. The fixed 5 second sleep gives the service time to come up
                    ' before the running check.
                    If EvaluationMode <> "demo" Then
                        'Reinitializing the SQL instance Protocol
                        Shell(System.Environment.SystemDirectory & "\sc.exe config MSSQL$SOLBENIA type= own type= interact", AppWinStyle.Hide)
                        WriteSetupLog("I", "restarting SQL after sqlinstalled checking", "frmsetupwizard", "cmdstart_click", True)
                        restartSQLservice("restart")
                        Thread.Sleep(5000)
                        WriteSetupLog("I", "SQL Interact configuration enabled", "frmsetupwizard", "cmdstart_click", True)
                    End If
                    ' If SQL is not running, End stops the whole installer process, not just this
                    ' handler.
                    If IsSQLRunningCondition() = False Then
                        End
                    End If
                    cdbObj = New clsDBConn

                    ' A failed test login to master also ends the process, after the message and
                    ' the log entry.
                    If cdbObj.testConnection("master", "Fiduciary") = False Then
                        MsgBox("Sql installation is not done properly [Please check the SQL 'SOLBENIA' instance username & password]. Kindly verify the sql installation log and try the same", MsgBoxStyle.Critical)
                        WriteSetupLog("I", "Sql installation is not done properly. Kindly verify the sql installation log and try the same", "frmInstaller", "Installation", True)
                        End
                    End If


                    ' A fresh clsDBConn is opened on master for the drops and queries that follow
                    ' the connection test.
                    cdbObj = New clsDBConn
                    cdbObj.DBConnection("master", "Fiduciary")

                    'It will drop the Existing DB
                    DropExistingDB(Main_DBList)
                    ' The main databases are always dropped here; the archival ones only when
                    ' Archival_DBList has entries.
                    If Archival_DBList.Length <> 0 Then
                        DropExistingDB(Archival_DBList)
                    End If

                    Dim SQLEd, SQLV As String
                    SQLEd = ""
                    SQLV = ""
                    Dim dt As New DataTable
                    ' The version column of sys.sysdatabases is the database format version. A
                    ' server older than the recorded SQLInternalVersion cannot open databases from
                    ' the newer one, so the reinstall stops.
                    Dim getsqlversion As Integer = cdbObj.GetValueFromTbl("SELECT top 1 version FROM sys.sysdatabases where version is not null", Nothing, True)

                    If SQLInternalVersion > getsqlversion Then
                        MsgBox("Mismatch between Installed and previous environment MS SQL versions. Find the previous environment MS SQL version details below " & vbCrLf &
                               "SQL Version -" & SQLVersion & vbCrLf &
                               "SQL Edition -" & sqlEdition, MsgBoxStyle.Critical)
                        Exit Sub
                    Else
                        ' SQLV keeps @@version up to and including its first ")". For example,
                        ' "Microsoft SQL Server 2008 R2 (RTM) - 10.50..." becomes "Microsoft SQL
                        ' Server 2008 R2 (RTM)".
                        dt = cdbObj.GetDataTable("SELECT @@version as Vr, SERVERPROPERTY('Edition') AS Edition,  SERVERPROPERTY('ProductLevel') AS spack,    SERVERPROPERTY('ProductVersion') AS ProductVersion", Nothing)
                        If dt.Rows.Count <> 0 Then
                            SQLEd = dt.Rows(0)("Edition")
                            SQLV = Strings.Left(dt.Rows(0)("Vr"), InStr(1, dt.Rows(0)("Vr"), ")"))
                        End If

                        ' An existing SQL 2005 Express is refused outright, whatever the recorded
                        ' version was.
                        If (SQLV.Trim.ToLower.Contains("2005") And SQLEd.Trim.ToLower.Contains("express")) Then
                            MsgBox("We found that MS SQL server 2005 Express is installed in this machine. We require MS SQL 2008 to proceed. Please Un-install your existing SQL installation and Continue the Re-installation.  This will take care of SQL 2008 installation also.", MsgBoxStyle.Information)
                            Exit Sub
                        Else
                            ' With a non-Express edition on record and sqlinstalled = -1, the
                            ' edition and the trimmed version text must both match exactly.
                            If (sqlEdition.Trim.ToLower.Contains("express") = False And sqlinstalled = -1) Then
                                If (SQLEd <> sqlEdition Or SQLV <> SQLVersion) Then
                                    MsgBox("You have used the customised MS SQL on your existing environement. Kindly request you to use the same version here to continue the Reinstallation. Find the Existing MS sql details" & vbCrLf &
                                           "SQL Version -" & SQLVersion & vbCrLf &
                                           "SQL Edition -" & sqlEdition, MsgBoxStyle.Information)
                                    Exit Sub
                                Else
                                End If
                            ElseIf (sqlEdition.Trim.ToLower.Contains("express") And sqlinstalled = -1) Then
                                ' Characters 20 to 24 of the version text hold a space and the
                                ' year. "Microsoft SQL Server 2008 ..." gives " 2008", which
                                ' converts to 2008. The new server's year must not be below the
                                ' old one's.
                                Dim SQLV_OLD As Integer = SQLVersion.Substring(20, 5).ToString
                                Dim SQLV_NEW As Integer = SQLV.Substring(20, 5).ToString
                                If (SQLV_OLD > SQLV_NEW) Then
                                    MsgBox("You have used the customised MS SQL on your existing environement. Kindly request you to use the same version here to continue the Reinstallation. Find the Existing MS sql details" & vbCrLf &
                                           "SQL Version -" & SQLVersion & vbCrLf &
                                           "SQL Edition -" & sqlEdition, MsgBoxStyle.Information)
                                    Exit Sub
                                End If
                            Else
                            End If
                        End If
                    End If
                Else
                    ' With no SQL instance present, the reinstall goes on only if the recorded
                    ' edition was Express with year 2005 or 2008. Any other edition or year asks
                    ' the user to set up the same SQL version first.
                    Dim SQLV_OLD As Integer = SQLVersion.Substring(20, 5).ToString
                    If (sqlEdition.Trim.ToLower.Contains("express") = False) Or (sqlEdition.Trim.ToLower.Contains("express") And (SQLV_OLD <> 2005) And (SQLV_OLD <> 2008)) Then
                        MsgBox("You have used the customised MS SQL on your existing environement. Kindly request you to use the same version here to continue the Reinstallation. Find the Existing MS sql details" & vbCrLf &
                               "SQL Version -" & SQLVersion & vbCrLf &
                               "SQL Edition -" & sqlEdition, MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
            End If

            ClearInlineText(txtInstalledBy)
            ' When index 1 of cmbInstalledby is chosen, the Installed by field must hold a mobile
            ' number of at least 8 characters after trimming.
            If cmbInstalledby.SelectedIndex = 1 And Trim(txtInstalledBy.Text).Length < 8 Then
                showStatusMessage("Please enter valid mobile number in Installed by")
                txtInstalledBy.Focus()
                txtInstalledBy.SelectionLength = 0
                Exit Sub
            End If

            ' The handler goes past this point only once lblInstalledBy's text contains "hi".
            ' Until then the SAM mobile-number prompt is shown and focus returns to the field.
            If cmbInstalledby.SelectedIndex = 1 And Trim(lblInstalledBy.Text.ToLower).Contains("hi") = False Then
                lblInstalledBy.Text = "Please enter mobile number associated with SAM"
                lblInstalledBy.Show()
                txtInstalledBy.Focus()
                txtInstalledBy.SelectionLength = 0
                Exit Sub
            End If


            ' Only new live installs on a non-client machine with the order-number box ticked need
            ' an order number. The masked text with dashes removed must be exactly 19 characters
            ' long.
            If InstallType <> "REINSTALL" And EvaluationMode = "live" And ServerType <> "C" And chkordno.Checked Then
                orderno = Replace(maskedOrdNo.Text, "-", "")

                If orderno.Length <> 19 Then
                    showStatusMessage("Please enter a valid order number")
                    Exit Sub
                End If

            End If


            ' The system-info dialog is shown modally while this form is hidden. If its doproceed
            ' is False, or the dialog throws, the handler exits and nothing below runs.
            Using getinfo As New frmSysInfo(serverPath, custId, txtInstalledBy.Text, False, "")
                Try
                    Me.Hide()
                    getinfo.ShowDialog()
                    Me.Show()
                    If getinfo.doproceed = False Then
                        Exit Sub
                    End If
                Catch ex As Exception
                    log.Error(ex.Message, ex)
                    Exit Sub
                End Try
            End Using

            Try
                ' Creating the chosen folder also checks the path. CreateDirectory does nothing
                ' for a folder that already exists and throws for an invalid path.
                Directory.CreateDirectory(txtbrowse.Text)
            Catch ex As Exception
                showStatusMessage("Not a valid path")
                Exit Sub
            End Try

            ' These are the download links for the .NET Framework, SQL native client and LocalDB,
            ' each for x86 and x64. The SQL Express links depend on whether RequiredSQLVersion is
            ' "2012" or anything else.
            DontnetFwLink = "http://download.microsoft.com/download/9/5/A/95A9616B-7A37-4AF6-BC36-D6EA96C8DAAE/dotNetFx40_Full_x86_x64.exe"
            SqLnativeCliLink_X86 = "http://download.microsoft.com/download/F/E/D/FEDB200F-DE2A-46D8-B661-D019DFE9D470/ENU/x86/sqlncli.msi"
            SqLnativeCliLink_X64 = "http://download.microsoft.com/download/F/E/D/FEDB200F-DE2A-46D8-B661-D019DFE9D470/ENU/x64/sqlncli.msi"
            SqLLocalDB_Link_X86 = "http://download.microsoft.com/download/8/D/D/8DD7BDBA-CEF7-4D8E-8C16-D9F69527F909/ENU/x86/SqlLocaLDB.MSI"
            SqLLocalDB_Link_X64 = "http://download.microsoft.com/download/8/D/D/8DD7BDBA-CEF7-4D8E-8C16-D9F69527F909/ENU/x64/SqlLocalDB.MSI"
            If RequiredSQLVersion = "2012" Then
                SQLsetuplink_X86 = "https://download.microsoft.com/download/8/D/D/8DD7BDBA-CEF7-4D8E-8C16-D9F69527F909/ENU/x86/SQLEXPR_x86_ENU.exe"
                SQLsetuplink_X64 = "https://download.microsoft.com/download/8/D/D/8DD7BDBA-CEF7-4D8E-8C16-D9F69527F909/ENU/x64/SQLEXPR_x64_ENU.exe"
            Else
                SQLsetuplink_X86 = "http://download.microsoft.com/download/0/4/B/04BE03CD-EAF3-4797-9D8D-2E08E316C998/SQLEXPR_x86_ENU.exe"
                SQLsetuplink_X64 = "http://download.microsoft.com/download/0/4/B/04BE03CD-EAF3-4797-9D8D-2E08E316C998/SQLEXPR_x64_ENU.exe"
            End If
            ' Without download, the base setup is expected to be already in the chosen folder
            ' under SetupName.
            If chkDownload.Checked = False Then
                baseSetupFilePath = txtbrowse.Text & "\" & SetupName
            End If

            ' On a live reinstall with no SQL present, picking the manual-install button ends the
            ' process; Download closes the box and carries on.
            If sqlinstalled = 0 And InstallType = "REINSTALL" And EvaluationMode = "live" Then
                Using ObjFrm As New CustomMsgBox()
                    ObjFrm.Text = "Confirm"
                    ObjFrm.Message.Text = IIf(InstallType = "REINSTALL" And strPrevStatus <> "", strPrevStatus, "") & "SQL server is not installed in your system. How do you want to proceed?"
                    ObjFrm.OK_Button.Text = "I will install manually"
                    ObjFrm.OK_Button.Width = 150
                    ' The OK button is widened to 150 and placed left of Cancel, 30 pixels in from
                    ' the dialog's right edge.
                    ObjFrm.OK_Button.Left = ObjFrm.Width - ObjFrm.Cancel_Button.Width - ObjFrm.OK_Button.Width - 30
                    ObjFrm.Cancel_Button.Text = "Download"
                    ObjFrm.OK_Button.DialogResult = DialogResult.OK
                    ObjFrm.Cancel_Button.DialogResult = DialogResult.Cancel
                    If ObjFrm.ShowDialog() = DialogResult.OK Then
                        End
                    End If
                End Using
            End If
            ' Progress code 3 records the chosen mode and code 24 the system information. A
            ' failure while gathering system information is logged and does not stop the install.
            doPOSTtoCRM(3, "Selected Installation type :" & EvaluationMode)
            Using ObjSysInfo As New SystemInformation_cls()
                Try
                    doPOSTtoCRM(24, ObjSysInfo.getinfo())
                Catch ex As Exception
                    WriteSetupLog("I", ex.ToString(), "frmSetupWizard", "SystemInformation", True)
                End Try
            End Using
            Dim maindirname As String = ""
            ' New installs use "EvveVo" plus the product name as the folder name; reinstalls reuse
            ' the folder name kept in modCommon.
            If InstallType <> "REINSTALL" Then
                maindirname = "EvveVo" & SOLBENIA_ProductName
            Else
                maindirname = modCommon.maindirname
            End If

            If InstallType = "REINSTALL" Then
                ' For a reinstall the folder name is added with exactly one backslash, so "D:\"
                ' and "D:" both become "D:\" plus the folder name.
                If txtbrowse.Text.Last = "\" Then
                    InstallationPath = txtbrowse.Text & maindirname
                Else
                    InstallationPath = txtbrowse.Text & "\" & maindirname
                End If
            Else
                InstallationPath = txtbrowse.Text
            End If
            ' On reinstallation the existing product installation directory is cleared
            If InstallType = "REINSTALL" Then
                ' The whole previous installation tree is deleted recursively. If that fails, the
                ' reinstall stops before anything new is written.
                If Directory.Exists(InstallationPath) Then
                    Try
                        Directory.Delete(InstallationPath, True)
                    Catch ex As Exception
                        MsgBox("Exception in Clearing existing product installation directory. Please clear it manually & try again.", MsgBoxStyle.Information)
                        Exit Sub
                    End Try
                End If
            End If

            If InstallType <> "REINSTALL" Then
                ' The product folder is appended only if the path does not already contain it.
                ' "D:\" becomes "D:\EvveVoRPOS7", "D:\Apps" becomes "D:\Apps\EvveVoRPOS7", and
                ' "D:\Apps\EvveVoRPOS7" stays as it is.
                If txtbrowse.Text.Last = "\" And txtbrowse.Text.Contains("EvveVo" & SOLBENIA_ProductName) = False Then
                    InstallationPath = txtbrowse.Text & "EvveVo" & SOLBENIA_ProductName
                ElseIf txtbrowse.Text.Last <> "\" And txtbrowse.Text.Contains("EvveVo" & SOLBENIA_ProductName) = False Then
                    InstallationPath = txtbrowse.Text & "\" & "EvveVo" & SOLBENIA_ProductName
                Else
                End If
                Directory.CreateDirectory(InstallationPath)
            Else
                Directory.CreateDirectory(InstallationPath)
            End If

            ' All inputs are locked while preparing. The failure paths below unlock a subset of
            ' them together with the Start button.
            cmdSelectSQL.Enabled = False
            cmdSelectPOS.Enabled = False
            cmbInstalledby.Enabled = False
            txtInstalledBy.Enabled = False
            txtbrowse.Enabled = False
            Rbdemomode.Enabled = False
            RbGOLive.Enabled = False
            maskedOrdNo.Enabled = False
            cmdBrowse.Enabled = False
            cmbDrive.Enabled = False
            Set_disableButton(cmdStart)
            showStatusMessage("Please wait. Preparing for installation")

            ' The license, restore and download steps run only while the Start caption reads
            ' "start installation", in any letter case.
            If LCase(cmdStart.Text) = "start installation" Then
                If EvaluationMode = "live" And ServerType <> "C" And chkordno.Checked Then

                    ' When the order number fails validation, the inputs are unlocked again. A
                    ' SWITCHTOLIVE install keeps the path and product choices locked. The demo
                    ' option comes back only for customer types other than EMPLOYEE and PARTNER.
                    If CheckValideOrderNo(orderno) = False Then
                        If InstallType <> "SWITCHTOLIVE" Then
                            txtbrowse.Enabled = True
                            cmdBrowse.Enabled = True
                            cmbDrive.Enabled = True
                            cmdSelectPOS.Enabled = True
                            If customerType <> "EMPLOYEE" And customerType <> "PARTNER" Then
                                Rbdemomode.Enabled = True
                            End If
                        End If
                        hideStatusMessage()
                        RbGOLive.Enabled = True
                        maskedOrdNo.Enabled = True
                        Set_enableButton(cmdStart)

                        Exit Sub
                    Else
                        ' Send Activation request to SAM/GoVersion and store the registration key
                        If ActivateLicense() = False Then
                            ' A failed activation unlocks the same controls as a failed
                            ' order-number check.
                            If InstallType <> "SWITCHTOLIVE" Then
                                txtbrowse.Enabled = True
                                cmdBrowse.Enabled = True
                                cmbDrive.Enabled = True
                                cmdSelectPOS.Enabled = True
                                If customerType <> "EMPLOYEE" And customerType <> "PARTNER" Then
                                    Rbdemomode.Enabled = True
                                End If
                            End If
                            hideStatusMessage()
                            RbGOLive.Enabled = True
                            maskedOrdNo.Enabled = True
                            Set_enableButton(cmdStart)
                            Exit Sub
                        End If
                    End If
                    If isconnectplus_restore Then
                        Dim ConnectServername As String = ""
                        ' RPOS6.5 is passed to PostIssuesToSAM as "RPOS6"; every other product
                        ' name is passed unchanged.
                        If SOLBENIA_ProductName = "RPOS6.5" Then
                            ConnectServername = "RPOS6"
                        Else
                            ConnectServername = SOLBENIA_ProductName
                        End If

                        postToCRM = New PostToCRM.PostIssuesToSAM(ConnectServername, custId, orderno, skucode, version, serverPath, "516-04.0")


                        postErrorinitialized = True
                        ' "##CUSTID##".ToLower() yields "##custid##", so only the lowercase
                        ' placeholder in connectServerpath is replaced with custId.
                        connectServerpath = connectServerpath.Replace("##CUSTID##".ToLower(), custId)
                        Dim breakloop = True
                        ' The prompt repeats until IsInternetOn returns True. Retry checks again,
                        ' and Cancel ends the whole process.
                        While breakloop
                            If IsInternetOn() Then
                                breakloop = False
                            Else
                                Dim intc As DialogResult
                                intc = MessageBox.Show("Please check your internet connection and try again.!", "WebInstaller", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question)
                                WriteSetupLog("I", "Internet not available.", "", "", True)
                                If intc = DialogResult.Cancel Then
                                    End
                                End If
                            End If
                        End While


                        Dim objrestore As New ConnectPlusRestore.clsRestore(ProductAlias,
                                                                            custId,
                                                                            customerConnectPlusToken,
                                                                            connectServerpath,
                                                                            websyncServerpath,
                                                                            cp_env)


                        ' initRestore returns the request id that every later status post uses. A
                        ' value of -1 ends the installer.
                        ConnectPlusReqId = objrestore.initRestore(version, restoreReasonFromCustomer)


                        If ConnectPlusReqId = -1 Then
                            End
                        End If

                        avTranYearList = New List(Of String)
                        ' The restore supplies the database list, and localdata.ini records
                        ' InstallationPath\dblist.json under LOCAL/DatabaseList.
                        connect_db_list = objrestore.getDatabaseList(version, InstallationPath)

                        WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "DatabaseList", InstallationPath & "\dblist.json")

                        ' For RPOS products, the transaction years of every TRAC database are
                        ' gathered into avTranYearList.
                        If SOLBENIA_ProductName.ToUpper.Contains("RPOS") Then
                            For Each db As ConnectPlusRestore.DbList In connect_db_list
                                If db.DBType = "TRAC" Then
                                    For Each tranyear As String In db.tranYears
                                        avTranYearList.Add(tranyear)
                                    Next
                                End If
                            Next
                        End If
                        ' The restore object is kept in objconresPostRestoreStatus so status posts
                        ' can use it outside this handler. The two statuses are posted in this
                        ' order.
                        objconresPostRestoreStatus = objrestore
                        objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "RESTORE_INITIATED", "Restore initiated")
                        objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "PRODUCT_INSTALLATION_STARTED", "Product installation started")
                        ' The years are joined with commas, for example 2021 and 2022 become
                        ' "2021,2022". The years are added to whatever strTranYearList already
                        ' holds.
                        For j = 0 To avTranYearList.Count - 1
                            strTranYearList = IIf(strTranYearList = "", avTranYearList(j), strTranYearList & "," & avTranYearList(j))
                        Next
                        WriteSetupLog("I", "TranyearList :" & strTranYearList, "frmInstaller", "Installation", True)
                    End If

                ElseIf EvaluationMode = "demo" Or (EvaluationMode = "live" And chkordno.Checked = False And ServerType <> "C") Then

                    ' This branch covers demo mode, and live mode without an order number on a
                    ' non-client machine.
                    GetproductSku()

                    'Send Acknowlegement Request to SAM
                    If SendRegistrationAck_OTP("") = False Then
                        hideStatusMessage()
                        txtbrowse.Enabled = True
                        Rbdemomode.Enabled = True
                        RbGOLive.Enabled = True
                        maskedOrdNo.Enabled = True
                        cmdSelectPOS.Enabled = True
                        cmdBrowse.Enabled = True
                        cmbDrive.Enabled = True
                        Set_enableButton(cmdStart)
                        Exit Sub
                    Else
                        ' demopos is set and the demo INI written for a demo installed by index 1.
                        ' The same happens for a live install without an order number where
                        ' go-live is chosen and index 1 is selected.
                        If (cmbInstalledby.SelectedIndex = 1 And EvaluationMode = "demo") Or (EvaluationMode = "live" And chkordno.Checked = False And RbGOLive.Checked = True And cmbInstalledby.SelectedIndex = 1) Then
                            demopos = True
                            createDemoINI()
                        End If
                    End If
                End If

                grpSAT.Visible = False

                ' The download starts only when DownloadState is False. Prev and Browse stay
                ' disabled while it runs.
                If DownloadState = False Then
                    Set_disableButton(cmdPrev)
                    Set_disableButton(cmdBrowse)
                    'downloading product setup
                    downloadProduct()
                End If
            End If
        Catch ex As Exception
            ' An exception anywhere above is only logged at level "E"; the user sees no message.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "cmdStart_Click", True)
        End Try
    End Sub

#End Region


#End Region

End Class
