Imports System.ServiceProcess
Imports System.Configuration
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.ControlChars
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Net.Dns
Imports System.IO.StringReader
Imports System.IO.StringWriter
Imports System.Xml


Imports LumenWorks.Framework.IO
Imports LumenWorks.Framework.IO.Csv

Imports System.IO
Imports System.IO.Directory
Imports System.ComponentModel
Imports System.Web
Imports Ionic.Zip
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


''' <summary>
''' Drives the reinstall wizard's local path. The user picks server or client install, installs or
''' downloads SQL Server when it is missing, and then chooses a database backup folder or zip. The
''' backup is read through RestoreDb, and the customer record is fetched from the licensing server
''' into shared module variables. The SAM service is queried for the setup link, and on CONFIRM the
''' wizard hands over to frmRestoreInstall. The text of btnProceed acts as the wizard's state: each
''' step sets it ("Next", "Download &amp; Install", "Install Sql", "CONFIRM", "Uninstall"), and
''' btnProceed_Click_1 branches on it. HideAllPanels runs before every panel switch.
''' </summary>
Public Class frmbrowsedb

    ''' <summary>
    ''' Not read by the restore flow below, which creates a fresh RestoreDb on each pass of its
    ''' loop.
    ''' </summary>
    Public restoreDb As New RestoreDb
    ''' <summary>
    ''' Set by chkZipFormat. True makes browseDb open a zip file picker and extract it; False makes
    ''' it open a folder picker on an already extracted backup.
    ''' </summary>
    Public isZipOrfolder As Boolean
    Public ConnObj
    ''' <summary>
    ''' Declared WithEvents so the downloader_* handlers below receive its progress and completion
    ''' events. downloader_Completed is what starts the SQL installation after a download.
    ''' </summary>
    Private WithEvents downloader As FileDownloader = New FileDownloader(False)
    ''' <summary>
    ''' Reassigned by browseAndSamPost, Installation and downloader_Completed. Each of them creates
    ''' a new clsDBConn before connecting to master.
    ''' </summary>
    Private cdbObj As clsDBConn
    ''' <summary>
    ''' Starts as the process's current directory in Load and is passed to downloadProduct as a
    ''' folder. downloadProduct and cmdSelectSQL then overwrite it with the full path of the SQL
    ''' setup executable that Installation runs.
    ''' </summary>
    Private sqlSetupPath As String
    ''' <summary>
    ''' Mirrors chkDownload. True means the user supplies a SQL setup file through cmdSelectSQL;
    ''' False means btnProceed downloads one.
    ''' </summary>
    Public is_ihavesetup_enabled As Boolean
    ''' <summary>
    ''' prg and lblprg are set in Load to the SQL download progress bar and status label, and they
    ''' are updated from downloader_ProgressChanged.
    ''' </summary>
    Dim prg As ProgressBar
    Dim lblprg As Label
    ''' <summary>
    ''' start_time is stamped when the file sizes are calculated. end_time is restamped on each
    ''' progress event, and the two give the transfer speed.
    ''' </summary>
    Public start_time As Date
    Public end_time As Date
    ''' <summary>
    ''' Fixed three-slot arrays (indices 0 to 2) filled from the PRODUCT nodes in getCustIdinfo.
    ''' Only slot 0 is copied into the module product fields.
    ''' </summary>
    Dim tmpProdName(2) As String
    Dim tmpVersion(2) As String
    Dim tmpFcode(2) As String
    Dim tmpPGroup(2) As String
    Dim tmpsetupLink(2) As String
    Dim tmpsampleDBLink(2) As String
    Dim tmpPrdAlias(2) As String
    ''' <summary>
    ''' Parallel outlet arrays, resized in getCustIdinfo only when the response contains OUTLET
    ''' nodes. Index u in each array describes the same outlet.
    ''' </summary>
    Public outletId() As String
    Public outletName() As String
    Public outletLocation() As String
    Public outletEdition() As String
    Public outletAddr() As String
    Public outletMob() As String
    Public outletEmail() As String
    Public outletOrderNo() As String
    ''' <summary>
    ''' Not assigned anywhere in this class.
    ''' </summary>
    Public splitOrderNum As String
    Public splitCustId As String
    Public HQURL As String
    ''' <summary>
    ''' Set to the first outlet's id when the customer is an HQ kit.
    ''' </summary>
    Public selectedOutletId As Integer
    ''' <summary>
    ''' Set True by getCustIdinfo when the response lists outlets. Nothing in this class sets it
    ''' back to False, so it stays True for the rest of the form's life.
    ''' </summary>
    Public IsHqKit As Boolean
    ''' <summary>
    ''' Set by getCustIdinfo from the cloud backup check. When it is True, browseAndSamPost ends the
    ''' application rather than restore locally.
    ''' </summary>
    Public isconnectplus_restore As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Hidden at construction, so the customer panel is not shown before Load runs
        ' HideAllPanels.
        customerInfoPnl.Hide()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form to browse and select any database backup from the current machine(client)
    Private Sub frmbrowsedb_Load(sender As [Object], e As EventArgs) Handles MyBase.Load
        ' WriteSetupLog is called throughout with a level code first ("I" or "E"), then the
        ' message, form and method. Some calls put the message first and leave the later arguments
        ' empty.
        ModLicense.WriteSetupLog("I", "FormLoading", "frmBrowseDb", "form loading", True)
        WiVersion = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).FileVersion

        prg = PrgsBarSql
        lblprg = Me.lbldownloadsts
        'Current Directory where sql setup will be downloaded
        sqlSetupPath = Environment.CurrentDirectory
        ModLicense.WriteSetupLog("I", "Sql setup Path" + sqlSetupPath, "frmBrowseDb", "form loading", True)

        ' The wizard opens on the server/client choice panel. Every other panel stays hidden until
        ' btnProceed moves it on.
        HideAllPanels()
        PnlServerClient.Visible = True

        Set_enableButton(btnProceed)
        Set_enableButton(cmdPrev)


        EvaluationMode = "live"

        ModLicense.WriteSetupLog("I", "Browse Db Form Loaded", "frmBrowseDb", "form loading", True)
    End Sub
    'open the system assessment tool to collect the system information
    Private Sub lblSAT_Click(sender As Object, e As EventArgs) Handles lblSAT.Click
        ' The hand cursor is set only by LoadSAT when no assessment result file exists. The
        ' warning text shown for a failed result uses the arrow cursor, so clicking it does
        ' nothing.
        If lblSAT.Cursor = Cursors.Hand Then
            System.Diagnostics.Process.Start("http://download.evvevo.example/SystemAssessmentTools/EvveVo_SysAssessment.exe")
        End If

    End Sub
    'To disable the button
    Public Sub Set_disableButton(ByVal btn As Button)
        ' Disabled look: clrEnable background with black text. Set_enableButton is the reverse
        ' pairing and also forces the button visible.
        btn.BackColor = clrEnable
        btn.ForeColor = Color.Black
        btn.Enabled = False
    End Sub
    ''To enable the button
    Public Sub Set_enableButton(ByVal btn As Button)
        ' Making the button visible here means any button hidden elsewhere comes back whenever it
        ' is enabled.
        btn.Visible = True
        btn.BackColor = clrdisable
        btn.ForeColor = Color.White
        btn.Enabled = True
    End Sub

    'Hide all the panels in this form
    Public Sub HideAllPanels()
        ' Each wizard step calls this before showing its own panels. Any new panel must be added
        ' here, or it will stay on screen across steps.
        PnlServerClient.Hide()
        PnlLastTrans.Hide()
        brwsePanel.Hide()
        bckPanel.Hide()
        customerInfoPnl.Hide()
        sqldownloadPanel.Hide()
        sqlbrowsePanel.Hide()
        pnlInsSts.Hide()
        PnlRcmOutletInfo.Hide()
    End Sub

    ''' <summary>
    ''' Starts the backup selection. The folder mode passes the chosen folder straight to
    ''' browseAndSamPost; the zip mode extracts the archive first and passes the extracted folder.
    ''' Both set the module-level restoreDbPath that browseAndSamPost reads.
    ''' </summary>
    Private Sub browseDb_Click_1(sender As Object, e As EventArgs) Handles browseDb.Click
        Try
            btnTestConnection.Visible = False
            ' The back button is disabled once browsing starts, so the user cannot leave
            ' mid-restore.
            Set_disableButton(cmdPrev)


            ' Internet is checked before any dialog opens, because browseAndSamPost and
            ' getCustIdinfo both call the licensing server.
            If Not IsInternetOn() Then
                MsgBox("You are not connected to the internet. Check your internet connection.")
                ModLicense.WriteSetupLog("I", "You are not connected to the internet. Check your internet connection.", "frmBrowseDb", "form loading", True)
                Exit Sub
            End If

            If isZipOrfolder = False Then
                ' restoreDbPath is cleared first, so a cancelled dialog leaves no stale path from
                ' an earlier browse.
                restoreDbPath = ""
                Dim smsd As New FolderBrowserDialog
                Dim samLink = serverPath + "/license_module/get_latest_version_url.php?"
                ' The folder picker opens at the expanded Program Files folder.
                smsd.SelectedPath = Environment.ExpandEnvironmentVariables("%PROGRAMFILES%")


                If smsd.ShowDialog() = DialogResult.OK Then
                    restoreDbPath = smsd.SelectedPath

                    ' Guards against a dialog that returns OK with no folder selected.
                    If restoreDbPath = "" Then
                        ModLicense.WriteSetupLog("I", "Path not selected", "frmBrowseDb", "", True)
                        MsgBox("Please Select the valid folder")
                        Exit Sub
                    Else
                        restoreDbPath = smsd.SelectedPath
                        ModLicense.WriteSetupLog("I", "Selected path = " + restoreDbPath, "frmBrowseDb", "", True)
                        btnHideTrans.Visible = False
                        btnLastTransHistory.Visible = False
                        PnlLastTrans.Visible = False
                        Set_disableButton(browseDb)
                        Set_disableButton(btnProceed)
                        bckPanel.Show()
                        bckPanel.Show()
                        ' DoEvents lets the newly shown panel and button states paint before the
                        ' long restore call blocks the UI thread.
                        Application.DoEvents()

                        ModLicense.WriteSetupLog("I", "Calling method BrowseAndSamPost " + restoreDbPath, "frmBrowseDb", "form loading", True)
                        browseAndSamPost()
                    End If
                End If
            Else

                Dim restoreDb1 As New OpenFileDialog
                btnHideTrans.Visible = False
                btnLastTransHistory.Visible = False
                Application.DoEvents()
                restoreDbPath = ""
                ' Filter with an empty description and a single *.zip pattern, so only zip files
                ' are listed.
                restoreDb1.Filter = "|*.zip"
                If restoreDb1.ShowDialog() = DialogResult.OK Then
                    restoreDbPath = restoreDb1.FileName
                    ModLicense.WriteSetupLog("I", "Selected zip = " + restoreDbPath, "frmBrowseDb", "", True)
                End If
                ' restoreDbPath stays empty when the dialog was cancelled, which leads to the
                ' "valid zip file" message below.
                If restoreDbPath <> "" Then
                    customerInfoPnl.Visible = False
                    PnlLastTrans.Visible = False
                    btnHideTrans.Visible = False
                    btnLastTransHistory.Visible = False
                    PnlLastTrans.Visible = False
                    Dim backupFileName = restoreDbPath
                    Set_disableButton(browseDb)
                    Set_disableButton(btnProceed)
                    bckPanel.Show()
                    Application.DoEvents()
                    ' Extracts next to the archive into a folder named after it. For example,
                    ' D:\backup\shop.zip is extracted into D:\backup\shop. Replace removes every
                    ' ".zip" occurrence in the path, not just the extension.
                    Unzip(backupFileName, Replace(backupFileName, ".zip", ""))
                    'restoring DB from zip file
                    restoreDbPath = Replace(restoreDbPath, ".zip", "")
                    ' The backup is expected one level down. restoreDbPath becomes the last
                    ' subfolder that GetDirectories returns. If there are no subfolders,
                    ' backupFileName still holds the original .zip path, and that path is used.
                    Dim DirInfo As New DirectoryInfo(restoreDbPath)
                    Dim foldersInDir() As DirectoryInfo
                    foldersInDir = DirInfo.GetDirectories
                    For Each d As DirectoryInfo In foldersInDir
                        backupFileName = d.FullName
                    Next
                    restoreDbPath = backupFileName
                    browseAndSamPost()
                Else
                    MsgBox("Please Select the valid zip file")
                End If
            End If

        Catch ex As Exception
            ' Any failure, including the exception Unzip rethrows, is only logged here. The
            ' buttons disabled above are not re-enabled.
            ModLicense.WriteSetupLog("E", "Browse DB clicked", "frmBrowseDb", "browseDbClick", True)
        End Try

    End Sub

    Private Sub btnLastTransHistory_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub btnHideTrans_Click(sender As Object, e As EventArgs)

    End Sub

    'Database in the seleced Path is browsed and trial period is generated 
    Private Sub browseAndSamPost()
        ' Restores the chosen backup's customer info and shows it, then fetches the customer
        ' record and the setup link. It ensures the SQL service is running, connects to master,
        ' and reads customer details from the backup through RestoreDb. It normalises the version
        ' per product, calls getCustIdinfo, fills the summary panels, posts CRM progress events,
        ' and asks SAM for the setup, print and web reporter links. On success btnProceed reads
        ' "CONFIRM".
        Try
            'checking whether SqlDataBase is started
            Dim isSqlRunning As String = IsSQLRunningCondition()
            ModLicense.WriteSetupLog("I", "IsSqlRunning Condition status  " + isSqlRunning, "frmBrowseDb", "form loading", True)

            ' isSqlRunning holds the Boolean result as its string form, "True" or "False". VB
            ' converts it back for this comparison and the one against True below.
            If isSqlRunning = False Then
                ModLicense.WriteSetupLog("I", "Restarting SQL and thread sleep for 9 seconds  " + isSqlRunning, "frmBrowseDb", "form loading", True)
                'Restart the Sql Service
                restartSQLservice("restart")
                ' Fixed 9 second pause after the restart. isSqlRunning is not re-read, so this
                ' call still ends in the "Test Connection" message further down.
                Threading.Thread.Sleep(9000)
            End If
            cdbObj = New clsDBConn
            cdbObj.DBConnection("master", "SA_PASSWORD_PLACEHOLDER")

            ' Only the base of the SAM query is built here. The customer id, product code and
            ' version are appended once the backup has been read.
            Dim samLink = serverPath + "/license_module/get_latest_version_url.php?"

            If isSqlRunning = True Then
                ModLicense.WriteSetupLog("I", "Sql is available and IS SQL running condition is true  ", "frmBrowseDb", "form loading", True)
                Dim isConnectionSuccess As Boolean = False
                ' A second, explicit check with the sa credentials. A running service that refuses
                ' the login goes to the "Instance is not running" message.
                isConnectionSuccess = cdbObj.testConnection("master", "SA_PASSWORD_PLACEHOLDER")
                ModLicense.WriteSetupLog("I", "Test Connection Status  " & isConnectionSuccess, "frmBrowseDb", "form loading", True)

                If isConnectionSuccess = True Then

                    ModLicense.WriteSetupLog("I", "Sql test connection success", "frmBrowseDb", "", True)
                    ' Buttons are locked while the restore runs. Each exit path below re-enables
                    ' the ones it needs.
                    Set_disableButton(btnTestConnection)
                    Set_disableButton(btnProceed)
                    Set_disableButton(browseDb)

                    Application.DoEvents()
                    'backup db is restored and product info is fetched and displayed


                    Dim count As Integer = 0
                    Dim productName As String
                    Dim customerId As String
                    Dim customerName As String
                    Dim version As String
                    Dim product_code As String
                    Dim Dbase As RestoreDb
                    Dim CustomerInfo As Dictionary(Of String, String)
                    ' Runs at most twice. It stops as soon as version is non-empty; otherwise it
                    ' repeats once with count set to 1 and then stops on the second pass whatever
                    ' version holds.
                    Do
                        Dbase = New RestoreDb
                        CustomerInfo = New Dictionary(Of String, String)
                        ModLicense.WriteSetupLog("I", "Calling Restoring db from selected path", "browsedb", "", True)
                        ' The isExitForOldInstallation and systemNameMismatch module flags are
                        ' read right after this call to decide whether to stop.
                        CustomerInfo = Dbase.FindCustInfo_frm_Dbase(restoreDbPath, True)
                        'AlreadyInstalled condition : we are exiting the flow since already installed
                        If isExitForOldInstallation Then
                            ModLicense.WriteSetupLog("I", "Exiting because old installation.", "frmBrowseDb", "form loading", True)
                            HideAllPanels()
                            brwsePanel.Hide()
                            ' Changing the text routes the next btnProceed click to
                            ' callUnInstaller.
                            btnProceed.Text = "Uninstall"
                            Set_enableButton(btnProceed)
                            ModLicense.WriteSetupLog("I", "Product Already Installed", "browsedb", "", True)
                            Exit Sub
                        End If
                        'This condition is when Sytem name mismatch exit the flow
                        If systemNameMismatch Then
                            HideAllPanels()
                            Set_enableButton(browseDb)
                            brwsePanel.Visible = True
                            Application.DoEvents()
                            ModLicense.WriteSetupLog("Sytem Name mismatch exitting sub.", "browsedb", "", "", True)
                            Exit Sub
                        End If
                        ' An empty dictionary means no usable customer data was found in the
                        ' selected folder. The user is sent back to browse.
                        If CustomerInfo.Count = 0 And Not systemNameMismatch Then
                            HideAllPanels()
                            brwsePanel.Visible = True
                            Set_enableButton(browseDb)
                            MsgBox("Please Select Vaild database Folder.")
                            Application.DoEvents()
                            ModLicense.WriteSetupLog("CustomerInfo.count = 0", "browsedb", "", "", True)
                            Exit Sub
                        End If
                        ModLicense.WriteSetupLog("Restoring db from selected path completed", "browsedb", "", "", True)
                        ' Indexing a key that is absent throws KeyNotFoundException. The outer
                        ' Catch of this method logs it, and the form stays with its buttons
                        ' disabled.
                        productName = CustomerInfo("ProductName")
                        'finding out product to notify in crm
                        If productName.ToUpper = "RPOS7" Then
                            ModLicense.WriteSetupLog("I", "Restored db is RPOS7", "frmBrowseDb", "", True)
                            SOLBENIA_ProductName = "RPOS7"
                            version = ""
                            version = "7.0.0.RC" + CustomerInfo("version")
                            modCommon.version = version
                            product_code = "500"
                        ElseIf productName.ToUpper = "RPOS6" Then
                            version = ""
                            SOLBENIA_ProductName = "RPOS6.5"
                            ModLicense.WriteSetupLog("I", "Restored db is RPOS6.5", "frmBrowseDb", "", True)
                            version = CustomerInfo("version")
                            Dim firstArray() As String = version.Split(New Char() {"."c})
                            Dim actVersion1 As String = firstArray(0)

                            Dim actVersion2 As String = ""
                            ' A version with no dot has no second part. The
                            ' IndexOutOfRangeException is swallowed, and actVersion2 stays empty,
                            ' so no "_" suffix is added.
                            Try
                                actVersion2 = firstArray(1)
                            Catch ex As Exception

                            End Try
                            Dim vlen As Integer = actVersion1.Length
                            Dim i As Integer = 0
                            For i = 0 To vlen + 1
                                Dim plen As Integer
                                plen = i Mod 2
                                If plen = 1 Then
                                    actVersion1 = actVersion1.Insert(i, ".")
                                End If
                            Next
                            'Assigning db version to rposversion
                            version = actVersion1
                            If actVersion2 <> "" Then
                                version = version + "_" + actVersion2
                            End If
                            product_code = "500"
                            modCommon.version = version
                        Else
                            SOLBENIA_ProductName = "DE6"
                            version = ""
                            version = CustomerInfo("version")
                            modCommon.version = version

                            ModLicense.WriteSetupLog("I", "Restored db is DE", "frmBrowseDb", "", True)
                            Dim deVersion As String = version.Substring(0, 4)
                            Dim deVersion_len As Integer = deVersion.Length
                            Dim i As Integer = 0
                            For i = 0 To deVersion_len + 1
                                Dim plen As Integer
                                plen = i Mod 2

                                If plen = 1 Then

                                    deVersion = deVersion.Insert(i, ".")
                                End If
                            Next
                            version = deVersion
                            product_code = "200"
                            modCommon.version = version
                        End If
                        'Assigning db version to versionName for sam post
                        version = version
                        ' The line above leaves version unchanged. The value that reaches the loop
                        ' exit and the SAM query is the one set in the branch.
                        If version <> "" OrElse count <> 0 Then Exit Do
                        count = 1
                    Loop

                    ' custId is module-level and is read by getCustIdinfo, so it must be set
                    ' before that call.
                    customerId = CustomerInfo("customerId")
                    custId = customerId
                    customerName = CustomerInfo("customerName")
                    Dim vertical = CustomerInfo("verticalName")
                    Dim serverOrClient = CustomerInfo("serverOrClient")
                    Dim lastTransactiondata = CustomerInfo("lastTransactiondata")
                    Dim lastBillNo = CustomerInfo("lastBillNo")

                    'Get customer id info
                    getCustIdinfo()
                    ' End terminates the whole application immediately. Customers with a cloud
                    ' backup cannot continue the local restore.
                    If isconnectplus_restore Then
                        MsgBox("You are having cloud backup. So you cannot do local restore. Please proceed with cloud restore.", MsgBoxStyle.Information)
                        End
                    End If
                    ' HQ kit layout: only the first outlet (index 0) is shown and recorded for the
                    ' restore, together with the outlet info panel.
                    If IsHqKit = True Then
                        isHq = True
                        lblName.Text = "Hi " & CustName & " Outlet Detail,"
                        If panelOutletInfo.Visible = False Then
                            panelOutletInfo.Visible = True
                        End If
                        Dim i As Integer
                        i = 0
                        txtOutletId.Text = outletId(i)
                        ' CInt throws if the outlet id is not numeric. The outer Catch logs it and
                        ' stops the flow.
                        selectedOutletId = CInt(outletId(i))
                        ReOutletId = outletId(i)
                        ReOutletOrderNo = outletOrderNo(i)
                        txtOutletLoc.Text = outletLocation(i)
                        txtOutletAddr.Text = outletAddr(i)
                        txtOutletMob.Text = outletMob(i)
                        txtOutletEmail.Text = outletEmail(i)

                        lblcustomerName.Visible = False
                        lblproduct.Text = "Product : " + productName
                        lblShopName.Text = "Shop Name : " + customerName
                        lblcustId.Text = "Customer Id : " + customerId
                        lblVertical.Text = "Business Type : " + vertical
                        lblversion.Text = "Version : " + version
                        lblLastTransaction.Text = "Last sales Bill No " + lastBillNo + " made on : " + lastTransactiondata
                        lblServerOrClient.Text = "Installation Type : " + serverOrClient
                        ModLicense.WriteSetupLog("I", "Version: " + version + "product_code: " + product_code + "CustomerId " + custId + "customerName: " + customerName + "vertical :" + vertical, "frmBrowseDb", "form loading", True)
                        Application.DoEvents()
                        customerId = custId
                        Set_enableButton(btnProceed)
                        ' HideAllPanels runs after the labels are filled and before the customer
                        ' and outlet panels are shown again, so they are the only panels visible.
                        HideAllPanels()
                        brwsePanel.Visible = False
                        customerInfoPnl.Visible = True
                        PnlRcmOutletInfo.Visible = True
                    Else
                        ModLicense.WriteSetupLog("I", "Version: " + version + "product_code: " + product_code + "CustomerId " + custId + "customerName: " + customerName + "vertical :" + vertical, "frmBrowseDb", "form loading", True)
                        lblcustomerName.Text = "Hi " + customerName + ","
                        lblproduct.Text = "Product : " + productName
                        lblShopName.Text = "Shop Name : " + customerName
                        lblcustId.Text = "Customer Id : " + customerId
                        lblVertical.Text = "Business Type : " + vertical
                        lblversion.Text = "Version : " + version
                        lblLastTransaction.Text = "Last sales Bill No " + lastBillNo + " made on : " + lastTransactiondata
                        lblServerOrClient.Text = "Installation Type : " + serverOrClient

                        ModLicense.WriteSetupLog("I", "Customer information displayed", "frmBrowseDb", "", True)

                        HideAllPanels()
                        brwsePanel.Visible = True
                        customerInfoPnl.Visible = True
                        Set_enableButton(btnProceed)
                        btnLastTransHistory.Visible = True
                    End If
                    ModLicense.WriteSetupLog("I", "Version: " + version + "product_code: " + product_code + "CustomerId " + custId + "customerName: " + customerName + "vertical :" + vertical, "frmBrowseDb", "form loading", True)
                    Set_enableButton(browseDb)
                    ModLicense.WriteSetupLog("I", "Calling Load Sat Method", "frmBrowseDb", "form loading", True)
                    ' Shows or hides the system assessment warning based on the result file the
                    ' tool leaves on disk.
                    LoadSAT()
                    ModLicense.WriteSetupLog("I", "Calling Load Sat Method Completed", "frmBrowseDb", "form loading", True)
                    Application.DoEvents()


                    ' CRM progress events are posted with fixed step codes, in order, after the
                    ' customer has been identified.
                    doPOSTtoCRM(51, "Reinstall-Reinstallation started") 'not to send db path for security issues
                    doPOSTtoCRM(52, " Reinstall-Database browsed")
                    doPOSTtoCRM(54, " SQL Installed")
                    doPOSTtoCRM(55, " Browsed sql setup is  valid")
                    doPOSTtoCRM(58, " Shop information db attached")
                    Dim si As SystemInformation_cls
                    ' A failure while collecting or posting system information is logged and does
                    ' not stop the reinstall.
                    Try
                        si = New SystemInformation_cls
                        doPOSTtoCRM(24, si.getinfo())
                        'System Info End
                    Catch ex As Exception
                        ModLicense.WriteSetupLog("I", ex.ToString, "frmbrowsedb", "SystemInformation", True)
                    Finally
                        si = Nothing
                    End Try

                    'To get the file download link for the customer from sam
                    ModLicense.WriteSetupLog("Getting download link from sam", "browsedb", "", "", True)
                    Try

                        samLink = samLink + "customer_id=" + customerId + "&product_code=" + product_code + "&version=" + version
                        ModLicense.WriteSetupLog("I", "sam url : " + samLink, "frmBrowseDb", "", True)
                        Dim samResGet As String = WebRequest_overrided(samLink, "GET", "", "")
                        ModLicense.WriteSetupLog("I", "sam response : " + samResGet, "frmBrowseDb", "", True)

                        ' The SAM reply is parsed as JSON. A non-JSON reply throws and lands in
                        ' the Catch below, which shows the message and still sets CONFIRM.
                        Dim JObjres As JObject = JsonConvert.DeserializeObject(Of JObject)(samResGet)
                        If CStr(JObjres.SelectToken("status")) = "success" Then
                            ' HQ kits take their setup link from gcm_path instead of url.
                            If IsHqKit <> True Then
                                SetupLink = JObjres.SelectToken("url").ToString()
                            Else
                                SetupLink = JObjres.SelectToken("gcm_path").ToString()
                            End If
                            ' SetupName is the last "/" segment of the link, so a link ending in
                            ' "/files/setup.exe" gives "setup.exe".
                            SetupName = SetupLink.Split("/"c)(SetupLink.Split("/"c).Length - 1)
                            ' SelectToken returns Nothing for a missing key, and ToString on
                            ' Nothing throws. The Catch below then shows the error text and the
                            ' flow still sets CONFIRM.
                            web_ReporterLink = JObjres.SelectToken("web_reporter_path").ToString()
                            print_link = JObjres.SelectToken("easy_print_path").ToString()
                            ModLicense.WriteSetupLog("I", "Setup Link " + SetupLink, "frmBrowseDb", "form loading", True)
                            ModLicense.WriteSetupLog("I", "Print Link " + print_link, "frmBrowseDb", "form loading", True)
                            ModLicense.WriteSetupLog("I", "Web Reporter Link " + web_ReporterLink, "frmBrowseDb", "form loading", True)
                        Else
                            Dim samMsg As String = CStr(JObjres.SelectToken("message"))
                            ModLicense.WriteSetupLog("I", "Sam status " + samMsg, "frmBrowseDb", "form loading", True)
                            MsgBox("Unable to fetch product setup link.!" + vbNewLine + "EvveVo CRM response : " + samMsg, MsgBoxStyle.Information)
                            ' The text changes here but the button is not re-enabled, because it
                            ' was disabled when the restore started.
                            btnProceed.Text = "CONFIRM"
                            Exit Sub
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    ' CONFIRM routes the next btnProceed click to frmRestoreInstall, which
                    ' continues with the module values set above.
                    btnProceed.Text = "CONFIRM"
                    Set_enableButton(btnProceed)
                Else
                    ' Reached when the service is up but the sa login test fails.
                    MsgBox("SOLBENIA Instance is not running. Please uninstall the Sql then do reinstallation")
                    ModLicense.WriteSetupLog("I", "SOLBENIA Instance is not running. Please uninstall the Sql then do reinstallation", "frmBrowseDb", "", True)
                End If

            Else
                ' Reached when IsSQLRunningCondition returned False. That method has already tried
                ' a restart and shown its own message.
                MsgBox("Click Test Connection and Try again..")
                ModLicense.WriteSetupLog("I", "Click Test Connection and Try again..", "frmBrowseDb", "", True)
            End If
        Catch ex As Exception
            ' Logs the failure and the full exception. The buttons disabled above stay disabled.
            ModLicense.WriteSetupLog("Error from browsesampost", "frmbrowsedb", "browseandpost", "", True)
            ModLicense.WriteSetupLog("E", ex.ToString, "frmbrowsedb", "", True)
        End Try

    End Sub
    'To get customer detail from crm

    Function getCustIdinfo() As Boolean
        ' Fetches the customer's registration from the licensing server and stores it in shared
        ' module variables. Returns True only when the response parses, has no ERROR_CODE, and the
        ' email and product checks pass. The default return value False is left in place on early
        ' exits.
        Try
            If Not IsInternetOn() Then
                getCustIdinfo = False
                MsgBox("Internet is mandatory to proceed installation further. Kindly connect internet and try again.", MsgBoxStyle.Information)
                ModLicense.WriteSetupLog("I", "Internet is mandatory to proceed installation further. Kindly connect internet and try again.", "", "", True)
                Exit Function
            End If
            WiVersion = WiVersion.Replace(".", "").Trim()
            Dim strResponse As String = ModLicense.WebRequest_overrided(serverPath + "/license_module/license_automation.php?purpose=cust_info&cust_id=" + custId + "&pcode=516&version=" + WiVersion, "POST", "", "")
            ' The response is HTML-decoded before parsing, so entity-encoded XML becomes loadable
            ' markup.
            strResponse = HttpUtility.HtmlDecode(strResponse)
            ' An "error" prefix is logged, and the function exits with its default False.
            If strResponse.ToString.StartsWith("error") Then
                ModLicense.WriteSetupLog("E", strResponse.ToString().ToLower(), "frmInstaller", "getCustIdinfo", True)
                Exit Function
            Else
                ' Loaded into the shared cmn_xd document. getXMLValue reads its values from that
                ' document, so this load must come first.
                ModLicense.cmn_xd.LoadXml(strResponse)

                ' An empty ERROR_CODE is treated as success. Anything else shows ERROR_MESSAGE and
                ' returns False.
                If ModLicense.getXMLValue("ERROR_CODE") = "" Then
                    customerType = ModLicense.getXMLValue("TYPE").ToString.ToUpper
                    CustName = ModLicense.getXMLValue("BUSINESS_NAME")
                    businessName = CustName
                    mobileNo = ModLicense.getXMLValue("MOBILE_NO")
                    Emailid = ModLicense.getXMLValue("EMAIL")
                    SamMicroVerticalList = ModLicense.getXMLValue("VERTICAL_ID")
                    customerLicenseType = ModLicense.getXMLValue("USER_TYPE")
                    customerOrderNo = ModLicense.getXMLValue("ORDER_NO")
                    customerConnectPlusToken = ModLicense.getXMLValue("CONNECT_PLUS_TOKEN")
                    Dim xnList As Xml.XmlNodeList = ModLicense.cmn_xd.GetElementsByTagName("OUTLET")

                    ' ReDim takes an upper bound, so each array gets Count+1 slots. For example, 2
                    ' outlets give indices 0 to 2, and the last slot stays Nothing.
                    If xnList.Count > 0 Then
                        IsHqKit = True
                        ReDim outletAddr(xnList.Count)
                        ReDim outletId(xnList.Count)
                        ReDim outletName(xnList.Count)
                        ReDim outletLocation(xnList.Count)
                        ReDim outletEdition(xnList.Count)
                        ReDim outletMob(xnList.Count)
                        ReDim outletEmail(xnList.Count)
                        ReDim outletOrderNo(xnList.Count)
                    End If
                    Dim HQ As Xml.XmlNodeList = ModLicense.cmn_xd.GetElementsByTagName("OUTLET_DETAILS")
                    ' With several OUTLET_DETAILS nodes, the HQ_URL of the last one wins.
                    For Each xn As Xml.XmlNode In HQ
                        HQURL = xn.Attributes("HQ_URL").Value
                        ReHQURL = HQURL
                    Next
                    Dim i As Integer
                    i = 0
                    Dim xnProdNodeList As XmlNodeList
                    xnProdNodeList = ModLicense.cmn_xd.GetElementsByTagName("PRODUCT")
                    ' Fills the three fixed product slots in document order. A fourth PRODUCT node
                    ' throws IndexOutOfRangeException, and the outer Catch returns False.
                    For Each xn As XmlNode In xnProdNodeList
                        tmpProdName(i) = xn.Attributes("NAME").Value
                        tmpVersion(i) = xn.Attributes("VERSION").Value
                        tmpFcode(i) = xn.Attributes("FCODE").Value
                        tmpPGroup(i) = xn.Attributes("GROUP").Value
                        tmpsetupLink(i) = xn.Attributes("SETUP").Value
                        tmpsampleDBLink(i) = xn.Attributes("SAMPLE_DB").Value
                        tmpPrdAlias(i) = xn.Attributes("ALIAS").Value
                        i = i + 1
                    Next
                    Dim u As Integer
                    u = 0
                    ' Outlets fill indices 0 to Count-1 of the arrays sized above. A missing
                    ' attribute throws NullReferenceException into the outer Catch.
                    For Each xn As XmlNode In xnList
                        outletId(u) = xn.Attributes("OUTLET_ID").Value
                        outletName(u) = xn.Attributes("NAME").Value
                        outletLocation(u) = xn.Attributes("LOCATION").Value
                        outletEdition(u) = xn.Attributes("EDITION").Value
                        outletAddr(u) = xn.Attributes("ADDRESS").Value
                        outletMob(u) = xn.Attributes("MOBILE").Value
                        outletEmail(u) = xn.Attributes("EMAIL").Value
                        outletOrderNo(u) = xn.Attributes("ORDER_NO").Value
                        u = u + 1
                    Next

                    ' Only CUSTOMER-type accounts copy the first listed product into the module
                    ' product and setup fields.
                    If (customerType.ToUpper = "CUSTOMER") Then
                        SOLBENIA_ProductName = tmpProdName(0)
                        PFcode = tmpFcode(0)
                        Prodgroup = tmpPGroup(0)
                        SetupLink = tmpsetupLink(0)
                        SmampleDBLink = tmpsampleDBLink(0)
                        ProductAlias = tmpPrdAlias(0)
                    End If
                    custId = custId


                    ' A non-empty cloud backup token triggers a check for a cloud backup.
                    ' Placeholders in the server paths are filled first: "#CUSTID#" gets the
                    ' customer id, and the lower-cased "##prod##" gets the product name in lower
                    ' case.
                    If customerConnectPlusToken.Trim.Length <> 0 Then
                        connectServerpath = connectServerpath.Replace("#CUSTID#", custId)
                        websyncServerpath = websyncServerpath.Replace("##PROD##".ToLower, SOLBENIA_ProductName.ToLower)
                        ' CInt(custId) throws on a non-numeric id, and the outer Catch returns
                        ' False.
                        Dim lastSyncCls As New ConnectPlusRestore.clsRestore(ProductAlias, CInt(custId), customerConnectPlusToken, connectServerpath, websyncServerpath, cp_env)
                        Dim lastSync As Dictionary(Of String, String) = New Dictionary(Of String, String)
                        lastSync = lastSyncCls.getLastSyncStatus()
                        ' A cloud server error ends the application after showing its message.
                        If lastSync.ContainsKey("error") Then
                            MsgBox("EvveVo Datalocker server response " + lastSync("error"))
                            End
                        End If
                        If Not lastSyncCls.is_backup_available Then
                            isconnectplus_restore = False
                        Else
                            isconnectplus_restore = True
                        End If
                    Else
                        isconnectplus_restore = False
                    End If

                    ' Set True here, but the email, product and contact checks below can still
                    ' turn it back to False.
                    getCustIdinfo = True
                Else
                    MsgBox(ModLicense.getXMLValue("ERROR_MESSAGE"))
                    getCustIdinfo = False
                    Exit Function
                End If
                ' Email is required. A blank value stops with False before the contact lists are
                ' processed.
                If Trim(Emailid) = "" Then
                    MsgBox("Email id is mandatory. Please update your email id with EvveVo and try again", MsgBoxStyle.Information)
                    getCustIdinfo = False
                    Exit Function
                End If
                ' An account of type CUSTOMER whose product name is "DE" is refused here.
                If Trim(SOLBENIA_ProductName) = "DE" And customerType = "CUSTOMER" Then
                    MsgBox("Sorry. As of now we are not supporting " + SOLBENIA_ProductName + " .Please try to install with RPOS7 supported verticals", MsgBoxStyle.Information)
                    getCustIdinfo = False
                    Exit Function
                End If
                If Trim(ModLicense.getXMLValue("VERTICAL_NAME") <> "") Then
                    RebrandVerticalName = ModLicense.getXMLValue("VERTICAL_NAME")
                    RebrandEditionName = ModLicense.getXMLValue("EDITION_NAME")
                End If

                ' Reset to False and then set True by each pass of the loops below. mobileNo and
                ' Emailid end up as the last comma-separated entry, trimmed, so "a@x, b@y" leaves
                ' "b@y". VB Split on an empty string still yields one element, so the loops run at
                ' least once.
                getCustIdinfo = False
                Dim mobs() As String
                mobs = Split(mobileNo, ",")
                For i As Integer = 0 To UBound(mobs)
                    mobileNo = mobs(i).ToString.Trim
                    getCustIdinfo = True
                Next
                Dim emails() As String
                emails = Split(Emailid, ",")
                For i As Integer = 0 To UBound(emails)
                    Emailid = emails(i).ToString.Trim
                    Emailid = emails(i).ToString.Trim
                    getCustIdinfo = True
                Next
                If getCustIdinfo = False Then
                    MsgBox("Please enter the registered contact information with EvveVo", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            ' Any exception, including a malformed XML response, returns False and is only logged.
            getCustIdinfo = False
            ModLicense.WriteSetupLog("I", ex.Message, "frmSetupWizard", "getCustIdinfo", True)
        End Try
    End Function
    'to download the product
    Public Sub downloadProduct(ByVal filepath As String)
        Try

            If Not IsInternetOn() Then
                MsgBox("You are not connected to Internet")
                Exit Sub
            End If

            ModLicense.WriteSetupLog("I", "Sql download starting", "frmBrowseDb", "", True)
            ' Fixed download addresses for the 32-bit and 64-bit installers. OS_bit_type decides
            ' which one is queued.
            SQLsetuplink_X86 = "https://download.microsoft.com/download/8/D/D/8DD7BDBA-CEF7-4D8E-8C16-D9F69527F909/ENU/x86/SQLEXPR_x86_ENU.exe"
            SQLsetuplink_X64 = "https://download.microsoft.com/download/8/D/D/8DD7BDBA-CEF7-4D8E-8C16-D9F69527F909/ENU/x64/SQLEXPR_x64_ENU.exe"
            Dim dlInstance = downloader
            ' Nothing is downloaded when sqlinstalled is non-zero.
            If (sqlinstalled = 0) Then
                ModLicense.WriteSetupLog("I", "Sql is not installed ", "frmBrowseDb", "form loading", True)
                ' The argument is treated as a folder. Called with "C:\Setup", sqlSetupPath
                ' becomes "C:\Setup\SqlSetup.exe", which is the path Installation later checks.
                sqlSetupPath = filepath + "\SqlSetup.exe"
                ModLicense.WriteSetupLog("I", "Sql setup Path " + sqlSetupPath, "frmBrowseDb", "form loading", True)

                dlInstance.Files.Clear()
                dlInstance.LocalDirectory = filepath

                ''checking to set x86 x64 sql setup file to be downloaded
                If Not (File.Exists(sqlSetupPath)) Then
                    If OS_bit_type = "x86" Then
                        dlInstance.Files.Add(New FileDownloader.FileInfo(SQLsetuplink_X86, "SqlSetup.exe"))
                    Else
                        dlInstance.Files.Add(New FileDownloader.FileInfo(SQLsetuplink_X64, "SqlSetup.exe"))
                    End If
                End If
                ModLicense.WriteSetupLog("I", "Sql download starting in the path : " + sqlSetupPath, "frmBrowseDb", "", True)
                downloader.SupportsProgress = True
                ' Returns at once. btnProceed is disabled until downloader_Completed resets the
                ' wizard.
                dlInstance.Start()
                ModLicense.WriteSetupLog("I", "Sql download started in the path " + sqlSetupPath, "frmBrowseDb", "form loading", True)
                Set_disableButton(btnProceed)
            End If
        Catch ex As Exception
            ModLicense.WriteSetupLog("E", ex.Message, "frmbrowsedb", "downloadProduct", True)
        End Try

    End Sub
    'To check whether sql service is running or not
    Public Function IsSQLAvailable() As Short
        ' Returns 1 when a service named MSSQL$SOLBENIA exists and 0 otherwise. It only checks
        ' that the service is installed, not that it runs. After an exception it falls through to
        ' the Short default of 0.
        Try
            Dim services As System.ServiceProcess.ServiceController() = ServiceProcess.ServiceController.GetServices()
            Dim ifAlreadyInstalled = services.FirstOrDefault(Function(s) s.ServiceName = "MSSQL$SOLBENIA")
            If (ifAlreadyInstalled Is Nothing) Then

                Return 0
            Else
                Return 1
            End If
        Catch ex As Exception
            ModLicense.WriteSetupLog("I", "Proc: restartSQLservice. " + vbCrLf + "Msg: " + ex.Message, "", "", True)
        End Try
    End Function
    'To install the sql setup 
    Public Sub Installation()
        ' Runs the SQL Server setup found at sqlSetupPath silently, then prepares the instance.
        ' Afterwards it tests the initial sa login, sets the service to run as LocalSystem,
        ' restarts it, and changes the sa password. It returns early if the instance already
        ' exists or the setup file is missing.
        Try

            Try
                'checking wether sql is installed for double security
                If IsSQLAvailable() Then
                    ModLicense.WriteSetupLog("I", "On checking sql availablity before installation, SQL IS INSTALLED.", "", "", True)
                    Exit Sub
                End If
            Catch ex As Exception
                ModLicense.WriteSetupLog("I", "On checking sql availablity before installation, SQL IS not INSTALLED.", "", "", True)
            End Try
            ' Without the setup file nothing happens and no message is shown. The caller still
            ' moves the wizard on to the browse step.
            If (File.Exists(sqlSetupPath)) Then

                HideAllPanels()
                pnlInsSts.Visible = True
                ModLicense.WriteSetupLog("I", "Sql Installation starting", "frmBrowseDb", "", True)
                cdbObj = New clsDBConn
                ' Setup is skipped for SWITCHTOLIVE and REINSTALL install types.
                If InstallType <> "SWITCHTOLIVE" And InstallType <> "REINSTALL" Then
                    ModLicense.WriteSetupLog("I", "SQL Setup File Exits in  " + sqlSetupPath, "frmBrowseDb", "form loading", True)
                    'installing sql
                    pgNTinsContious.Visible = True
                    pgNTinsContious.Style = ProgressBarStyle.Marquee
                    pgNTinsContious.MarqueeAnimationSpeed = 50

                    ModLicense.WriteSetupLog("Sql installation called", "Installation", "", "", True)
                    'Install SQL Process.

                    Dim SQLsetup As String = " /QS /IACCEPTSQLSERVERLICENSETERMS /ACTION=Install /SKIPRULES=RebootRequiredCheck /FEATURES=SQL,AS,RS,IS,Tools " + _
                        "/INSTANCENAME=SOLBENIA /SQLSVCACCOUNT=""NT AUTHORITY\NETWORK SERVICE"" /SQLCOLLATION=""SQL_Latin1_General_CP1_CI_AS"" /SQLSVCSTARTUPTYPE=Automatic /ADDCURRENTUSERASSQLADMIN " + _
                        "/ENABLERANU=1 /HIDECONSOLE /SECURITYMODE=SQL /SAPWD=""SA_INITIAL_PASSWORD_PLACEHOLDER"" /AGTSVCSTARTUPTYPE=Manual /NPENABLED=1 /TCPENABLED=1"

                    ' Starts setup with a quiet, unattended argument string. It creates the named
                    ' instance with SQL authentication, automatic service startup, and TCP and
                    ' named pipes enabled.
                    Dim SQLWIN = System.Diagnostics.Process.Start(sqlSetupPath, SQLsetup)
                    Dim SQLWINprocessID As Integer = SQLWIN.Id
                    ' Polls until setup exits, pumping messages so the marquee bar keeps moving.
                    ' The UI thread is busy for the whole install.
                    While SQLWIN.HasExited <> True
                        Application.DoEvents()
                    End While
                    ModLicense.WriteSetupLog("I", "Exit Code : " & SQLWIN.ExitCode, "frmBrowseDb", "", True)
                    ' Any non-zero setup exit code ends the application at once.
                    If SQLWIN.ExitCode <> 0 Then
                        End
                    End If
                    Dim cdb As New clsDBConn
                    ' The first login uses the sa password given in the setup arguments. If it
                    ' fails, the remaining configuration steps are skipped.
                    Dim isConnectionSuccess As Boolean = (cdb.testConnection("master", "SA_INITIAL_PASSWORD_PLACEHOLDER"))
                    ModLicense.WriteSetupLog("Sql test connection status " & isConnectionSuccess, "Installation", "", "", True)
                    If Not isConnectionSuccess Then
                        Exit Sub
                    End If
                    ModLicense.WriteSetupLog("I", "Sql installation finished", "sql finished", "", True)
                    pnlInsSts.Visible = True

                    'instance login update
                    Shell(Environment.SystemDirectory & "\sc.exe config MSSQL$SOLBENIA obj= LocalSystem password= """" type= own type= interact", AppWinStyle.Hide, True)

                    ' sc.exe changes the service logon to LocalSystem. The change takes effect
                    ' only after the restart that follows, hence the restart and the 9 second
                    ' wait.
                    ModLicense.WriteSetupLog("I", "Starting sql restart during sql installation ", "frmsetupwizard", "cmdstart_click", True)
                    restartSQLservice("restart")
                    Threading.Thread.Sleep(9000)
                    ModLicense.WriteSetupLog("Sql restarted ", "Installation", "", "", True)
                    ''password updating for sa
                    Dim cdb1 As New clsDBConn
                    Try
                        ModLicense.WriteSetupLog("Alter master password initated ", "Installation", "", "", True)

                        ' The connect-and-alter pair runs twice with the same credentials. Errors
                        ' are logged by the Catch below, and the method still returns normally.
                        For i = 0 To 1
                            cdb1.DBConnection("master", "SA_INITIAL_PASSWORD_PLACEHOLDER")
                            cdb1.ExecuteQry("ALTER LOGIN sa WITH PASSWORD = 'SA_PASSWORD_PLACEHOLDER', CHECK_POLICY = OFF ", Nothing, True, "")
                        Next


                        ModLicense.WriteSetupLog("I", "Instance login credentials updated", "frmsetupwizard", "cmdstart_click", True)
                    Catch ex As Exception
                        ModLicense.WriteSetupLog("E", "Instance login credentials update failed" + ex.ToString, "frmsetupwizard", "cmdstart_click", True)
                    Finally
                        cdb1 = Nothing
                    End Try

                End If
            End If
        Catch ex As Exception
            ModLicense.WriteSetupLog("E", ex.ToString, "frmbrowsedb", "Installation", True)
        End Try
    End Sub

    'To show the history in grid form 
    Public Sub ShowReinstallationGrid()
        ' Lists the last transactions from the reference restore database in the grid and shows
        ' the history panel. It reads a REINS_VU_LAST_TRANSACTIONS view inside tempReinsRefDB.
        Try
            Dim cd As New clsDBConn
            cd.DBConnection("tempReinsRefDB", "SA_PASSWORD_PLACEHOLDER")

            Dim tabName As String
            Dim dt As New DataTable
            ModLicense.WriteSetupLog("I", "Showing last transaction History", "frmBrowseDb", "", True)

            DgTransaction.Visible = True
            ' baseDbName is module-level. Other code reading it after this call sees
            ' "tempReinsRefDB".
            baseDbName = "tempReinsRefDB"
            btnHideTrans.Visible = True
            If SOLBENIA_ProductName = "DE6" Then
                dt = cd.GetDataTable("SELECT TRANSTYPE as [Transaction Type],TRANSNO as [Transcation No],TRANDATE as [Transcation Date] FROM " + tabName + ".DBO.REINS_VU_LAST_TRANSACTIONS", Nothing)
            Else
                dt = cd.GetDataTable("SELECT TRANSTYPE as [Transaction Type],TRANSNO as [Transcation No],TRANDATE as [Transcation Date] FROM " + baseDbName + ".DBO.REINS_VU_LAST_TRANSACTIONS", Nothing)
            End If

            ModLicense.WriteSetupLog("Loaded the Old Transaction History", "Installation", "", "", True)
            ' The grid is read-only, with no blank add row, because it only reports history.
            DgTransaction.AllowUserToAddRows = False
            DgTransaction.ReadOnly = True
            DgTransaction.DataSource = dt
            ' Each column is auto-sized to its contents, the width is captured, and the column is
            ' fixed at that width plus 133 pixels, so an 80 pixel fit becomes 213.
            For i As Integer = 0 To (DgTransaction.ColumnCount - 1)
                Dim column As DataGridViewColumn = DgTransaction.Columns(i)
                column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                Dim width As Integer = column.Width
                column.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                width = width + 133
                DgTransaction.Columns(i).Width = width

            Next
            ModLicense.WriteSetupLog("Assigned datatable as data source for Grid.", "Installation", "", "", True)

            HideAllPanels()
            PnlLastTrans.Visible = True
            brwsePanel.Visible = True
            Application.DoEvents()

        Catch ex As Exception
            ModLicense.WriteSetupLog("E", ex.ToString, "frmRestoreInstall", "ShowReinstallationGrid", True)
        End Try
    End Sub
    'To load System Assessment Tool
    Private Sub LoadSAT()
        ' Reads the assessment tool's result file from the WINDOWS folder on the system drive and
        ' decides whether to show the assessment warning group.
        Try
            ModLicense.WriteSetupLog("I", "SAT Tool analysis calling", "frmBrowseDb", "", True)
            Dim SATFilePath As String = IO.Path.GetPathRoot(Environment.SystemDirectory) + "\WINDOWS\sat.txt"
            If InstallType = "REINSTALL" Then
                ' In REINSTALL mode the group moves 90 pixels up on every call, so repeated
                ' browses keep moving it.
                grpSAT.Top = grpSAT.Top - 90
            End If
            If System.IO.File.Exists(SATFilePath) Then
                Dim SATResult As String
                Using file As System.IO.StreamReader = New System.IO.StreamReader(SATFilePath)
                    ' The file is expected to hold "final_status=<result>". The prefix is removed,
                    ' and the rest is compared whole, including any trailing newline.
                    SATResult = Replace(file.ReadToEnd, "final_status=", "")
                End Using
                ' "Passed" and "Mandatory Failed" both hide the warning. Any result other than
                ' those and "Failed" leaves the group as it was.
                If SATResult = "Mandatory Failed" Or SATResult = "Passed" Then
                    grpSAT.Visible = False

                ElseIf SATResult = "Failed" Then
                    lblSAT.Text = "Your system does not meet the EvveVo recommended system configuration. Please refer the system assessment tool report and take the necessary action."
                    grpSAT.Visible = True
                    lblSAT.Cursor = Cursors.Arrow
                End If
            Else
                ' With no result file, the label offers the tool. The hand cursor is what enables
                ' the download in lblSAT_Click.
                lblSAT.Text = "EvveVo System Assesment Tool is not executed in your system. This will help you to know your system fitness. <<< Click Here to download the tool >>>"
                grpSAT.Visible = True
                Application.DoEvents()
                lblSAT.Cursor = Cursors.Hand

            End If
        Catch ex As Exception
            ModLicense.WriteSetupLog("E", ex.Message, "frmSetupWizard", "LoadSAT", True)
        End Try


    End Sub
    'To close browse db 
    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click
        ' isClose is set before Dispose, so code outside this form can tell the user closed the
        ' wizard.
        isClose = True
        Dispose()
    End Sub
    'to minimize the form 
    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
    'To proceed further with the installation
    Private Sub btnProceed_Click_1(sender As Object, e As EventArgs) Handles btnProceed.Click
        Try
            ' btnProceed's text selects the step. "NEXT" starts a server or client install,
            ' "CONFIRM" opens the restore form, "INSTALL SQL" or "DOWNLOAD & INSTALL" sets up SQL
            ' Server, and "UNINSTALL" removes an existing installation.
            If btnProceed.Text.ToUpper = "NEXT" Then

                If rbtnServer.Checked Then
                    ModLicense.WriteSetupLog("I", "Proceeding for Server Installation", "frmBrowseDb", "rbtnServer_CheckedChanged", True)
                    HideAllPanels()
                    ' Without SQL Server the user must install it first, and the button becomes
                    ' "Download & Install". With SQL Server present, the browse panel opens, and
                    ' btnProceed waits until a backup has been read.
                    If sqlinstalled = 0 Then
                        ModLicense.WriteSetupLog("I", "Sql is not installed in this machine", "frmBrowseDb", "rbtnServer_CheckedChanged", True)
                        sqlbrowsePanel.Visible = True
                        btnProceed.Text = "Download & Install"
                        Set_enableButton(btnProceed)
                        Set_disableButton(btnTestConnection)
                        Application.DoEvents()
                    Else
                        ModLicense.WriteSetupLog("I", "Sql is  installed in this machine and Browse panel is enabled", "frmBrowseDb", "rbtnServer_CheckedChanged", True)
                        Set_enableButton(btnTestConnection)
                        brwsePanel.Visible = True
                        Set_enableButton(btnTestConnection)
                        Set_enableButton(browseDb)
                        ModLicense.WriteSetupLog("I", "Sql is installed in this machine", "frmBrowseDb", "", True)
                        Set_disableButton(btnProceed)
                        Application.DoEvents()
                    End If
                ElseIf rbtnClient.Checked Then
                    ModLicense.WriteSetupLog("I", "Proceeding for Client Installation", "frmBrowseDb", "rbtnServer_CheckedChanged", True)
                    ' Client installs hand over to the modal client IP form. On return,
                    ' isCloseForBrowseDb decides whether this form closes or reappears.
                    Me.Hide()
                    Dim frmClientIP As New frmClientInsIp
                    frmClientIP.ShowDialog()
                    If isCloseForBrowseDb Then
                        isClose = True
                        Dispose()
                    Else
                        Me.Show()
                    End If
                End If
            ElseIf btnProceed.Text.ToUpper = "CONFIRM" Then
                ModLicense.WriteSetupLog("Button Click " & btnProceed.Text.ToUpper, "Installation", "", "", True)
                ' DBsetType must be filled before the restore form opens. An empty value blocks
                ' CONFIRM.
                If DBsetType = "" Then
                    MsgBox("Backup set is not valid", MsgBoxStyle.Information)
                    Exit Sub
                End If
                grpSAT.Visible = False
                ModLicense.WriteSetupLog("Calling restoreInstall Form", "btnProceed_Click_1", "", "", True)
                ' The restore form opens modally while this form is hidden. Nothing here shows it
                ' again afterwards.
                Dim frmRestoreInstall1 As New frmRestoreInstall
                Me.Hide()
                frmRestoreInstall1.ShowDialog()
            ElseIf btnProceed.Text.ToUpper = "INSTALL SQL" Or btnProceed.Text.ToUpper = "DOWNLOAD & INSTALL" Then
                ModLicense.WriteSetupLog("Button Click DOWNLOAD & INSTALL", "btnProceed_Click_1", "", "", True)
                If sqlinstalled = 0 Then
                    ModLicense.WriteSetupLog("Sql is not installed.", "btnProceed_Click_1", "", "", True)

                    ' Three cases. A user-supplied setup that does not exist is rejected. A
                    ' user-supplied setup that exists is installed at once. Otherwise the setup is
                    ' downloaded into the sqlSetupPath folder.
                    If is_ihavesetup_enabled = True And Not File.Exists(sqlSetupPath) Then
                        ModLicense.WriteSetupLog("Sql setup file not found " + sqlSetupPath, "", "", "", True)
                        MsgBox("Please select valid SQL setup", MsgBoxStyle.Information)
                        Exit Sub
                    ElseIf sqlSetupPath <> "" And is_ihavesetup_enabled = True Then
                        ModLicense.WriteSetupLog("Calling SQL installation and customer browsed sql setup file " + sqlSetupPath, "btnProceed_Click_1", "", "", True)
                        ' Runs synchronously. The wizard then returns to "Next" and the browse
                        ' panel even if Installation skipped or failed.
                        Installation()
                        ModLicense.WriteSetupLog("SQL installation Finished", "", "", "", True)
                        btnProceed.Text = "Next"
                        Set_enableButton(btnTestConnection)
                        Set_disableButton(btnProceed)
                        HideAllPanels()
                        brwsePanel.Visible = True
                        Set_enableButton(browseDb)
                        Application.DoEvents()
                    ElseIf sqlSetupPath <> "" And is_ihavesetup_enabled = False Then
                        ModLicense.WriteSetupLog("Calling SQL installation and Have to download sql setup file " + sqlSetupPath, "btnProceed_Click_1", "", "", True)

                        HideAllPanels()

                        ModLicense.WriteSetupLog("Calling SQL installation", "", "", "", True)
                        sqldownloadPanel.Visible = True
                        Application.DoEvents()
                        Set_disableButton(btnProceed)
                        ModLicense.WriteSetupLog("Calling SQL download " + sqlSetupPath, "btnProceed_Click_1", "", "", True)
                        ' At this point sqlSetupPath still holds the folder from Load, and
                        ' downloadProduct turns it into the file path.
                        downloadProduct(sqlSetupPath)
                    Else
                        MsgBox("Please select the valid Setup File")
                        ModLicense.WriteSetupLog("Please select the valid Setup File", "", "", "", True)
                    End If

                End If
            ElseIf btnProceed.Text.ToUpper = "UNINSTALL" Then
                callUnInstaller()
            End If
        Catch ex As Exception
            ModLicense.WriteSetupLog("E", "Sql Installation Error " + ex.ToString, "frmBrowseDb", "btnProceedClick", True)
        End Try
    End Sub

    'To call the uninstaller to uninstall the product
    Private Sub callUnInstaller()
        Try

            ' Chooses the registry value name for the installed product. An unmatched product name
            ' leaves Product_Apppath at its previous value.
            If SOLBENIA_ProductName = "RPOS7" Then
                Product_Apppath = "RPOS7PATH"
            ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                Product_Apppath = "RPOSPATH"
            ElseIf SOLBENIA_ProductName = "DE6" Then
                Product_Apppath = "DEPATH"
            End If

            ' installedPathOfProduct's _uninst folder holds the uninstaller. The first matching
            ' executable is launched without waiting, and the application ends.
            If Directory.Exists(installedPathOfProduct + "\_uninst\") Then
                Dim dirInfo As New IO.DirectoryInfo(installedPathOfProduct + "\_uninst\")
                ModLicense.WriteSetupLog("Calling Uninstall Method " + sqlSetupPath, "callUnInstaller", "", "", True)
                For Each F In dirInfo.GetFiles()
                    ' Matches any .exe whose name contains UNINS but not OLD, ignoring case.
                    ' "unins000.exe" matches, and "unins000_old.exe" is skipped.
                    If F.Extension.ToUpper() = ".EXE" And F.Name.ToUpper().Contains("UNINS") And Not F.Name.ToUpper().Contains("OLD") Then
                        Shell("""" & F.FullName & """ /SILENT /SUPPRESSMSGBOXES", AppWinStyle.Hide)
                        End
                    End If
                Next

            Else
                ' When the uninstall folder is missing, the product's path value is deleted from
                ' the application's key under HKEY_CURRENT_USER\Software, and the application
                ' ends. DeleteValue throws if that value is absent, which reaches the Catch below.
                Dim rgs As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\EvveVo", True)
                If rgs IsNot Nothing Then
                    rgs.DeleteValue(Product_Apppath)
                End If
                MsgBox("Previous Un-installation was incomplete. Now system identified the pending app information and clread the same. Please retry the installation.", MsgBoxStyle.Critical)
                End
            End If

        Catch ex As Exception
            ' Exceptions are told apart by their message text. Only a "File not found" message
            ' ends the application; any other is logged.
            If ex.Message.Contains("File not found") Then
                MsgBox("Previous Un-installation was incomplete. Un-Installer not found in the existing Path.", MsgBoxStyle.Critical)
                End
            Else
                ModLicense.WriteSetupLog("E", ex.Message, "frmSetupWizard", "callUnInstaller", True)
            End If
        End Try
    End Sub
    'To go to previos form 
    Private Sub cmdPrev_Click(sender As Object, e As EventArgs) Handles cmdPrev.Click
        ' Closes the form only when the button reads "GO BACK".
        If (cmdPrev.Text.ToUpper = "GO BACK") Then
            Me.Dispose()
        End If
    End Sub
    'Downloading process and download the progress
    Private Sub downloader_StateChanged(sender As Object, e As System.EventArgs) Handles downloader.StateChanged

    End Sub
    Private Sub downloader_CalculationFileSizesStarted(sender As Object, e As System.EventArgs) Handles downloader.CalculationFileSizesStarted

    End Sub

    Private Sub downloader_FileSizesCalculationComplete(sender As Object, e As System.EventArgs) Handles downloader.FileSizesCalculationComplete
        ' Starts the speed clock once the total size is known, so size calculation time is not
        ' counted in the rate.
        start_time = DateTime.Now
    End Sub

    Private Sub downloader_CalculationFileSize(sender As Object, fileNumber As Integer) Handles downloader.CalculatingFileSize

    End Sub

    Private Sub downloader_ProgressChanged(sender As Object, e As System.EventArgs) Handles downloader.ProgressChanged
        end_time = DateTime.Now

        ' Average speed since start. For example, 50,000,000 bytes after 20 seconds gives
        ' 2,500,000 bytes per second. The rate is 0 until time has passed, which avoids dividing
        ' by zero.
        Dim BytesPerSecond As Long = If((end_time - start_time).TotalSeconds > 0, downloader.TotalProgress / (end_time - start_time).TotalSeconds, 0)

        Dim strBytesPerSecond As String = FileDownloader.FormatSizeBinary(BytesPerSecond, 2) & "/sec"
        ' Progress values that are exact multiples of 1000 bytes skip the UI update for that
        ' event.
        Dim x As Integer = (downloader.TotalProgress Mod 1000)
        If x <> 0 Then
            'this code is to reduce double value progress
            prg.Value = downloader(0)
            ' downloader(0) is used both as the progress bar value and as the percentage in the
            ' label.
            lblprg.Text = String.Format("Downloaded {0} of {1} ({2}%) - ({3})", FileDownloader.FormatSizeBinary(downloader.TotalProgress, 2), FileDownloader.FormatSizeBinary(downloader.TotalSize, 2), downloader(0), strBytesPerSecond)
        End If
    End Sub

    Private Sub downloader_FileDownloadAttempting(sender As Object, e As System.EventArgs) Handles downloader.FileDownloadAttempting

    End Sub

    Private Sub downloader_FileDownloadStarted(sender As Object, e As System.EventArgs) Handles downloader.FileDownloadStarted

    End Sub

    Private Sub downloader_filedownloadsucceeded(sender As Object, e As System.EventArgs) Handles downloader.FileDownloadSucceeded

    End Sub

    Private Sub downloader_Completed(sender As Object, e As System.EventArgs) Handles downloader.Completed
        ' Runs when the SQL setup download finishes. It installs SQL Server from the downloaded
        ' file and returns the wizard to the browse step with "Next" on btnProceed.
        ModLicense.WriteSetupLog("I", "download completed", "frmBrowseDb", "", True)
        Dim dbf As New FolderBrowserDialog
        cdbObj = New clsDBConn
        cdbObj.DBConnection("master", "SA_PASSWORD_PLACEHOLDER")

        Dim samLink = serverPath + "/license_module/get_latest_version_url.php?"

        ModLicense.WriteSetupLog("I", "Calling installation of sql setup", "frmBrowseDb", "", True)
        ' Installation runs synchronously on this handler, so the form is busy until setup and the
        ' sa password change finish.
        Installation()
        ModLicense.WriteSetupLog("I", "Installation completed", "frmBrowseDb", "", True)
        pnlInsSts.Visible = False
        'Check the Sql after Installation
        Dim ConditionSql As String = IsSQLRunningCondition()
        ModLicense.WriteSetupLog("After Installation SQL Status " + ConditionSql, "downloader_Completed", "", "", True)
        btnProceed.Text = "Next"
        Set_enableButton(btnTestConnection)
        Set_disableButton(btnProceed)
        HideAllPanels()
        brwsePanel.Visible = True
        Set_enableButton(browseDb)
        Application.DoEvents()

    End Sub

    Private Sub downloader_CancelRequested(sender As Object, e As System.EventArgs) Handles downloader.CancelRequested

    End Sub

    Private Sub downloader_DeletingFilesAfterCancel(sender As Object, e As System.EventArgs) Handles downloader.DeletingFilesAfterCancel

    End Sub

    Private Sub downloader_Canceled(sender As Object, e As System.EventArgs) Handles downloader.Canceled

    End Sub
    'Based on the condition , the function will return true or false
    Public Function IsSQLRunningCondition() As Boolean
        Try
            ' Starts the service when it is not running and waits up to 100000 ms (100 seconds)
            ' for it to reach Running. Returns True only if no exception occurs. A missing service
            ' or a timeout throws into the Catch.
            Using DBserviceController As ServiceProcess.ServiceController = New ServiceProcess.ServiceController("MSSQL$SOLBENIA")

                If DBserviceController.Status <> ServiceProcess.ServiceControllerStatus.Running Then
                    Dim timeoutMilliseconds As TimeSpan = TimeSpan.FromMilliseconds(100000)
                    DBserviceController.Start()
                    DBserviceController.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, timeoutMilliseconds)
                End If
            End Using
            ModLicense.WriteSetupLog("I", "Sql is running", "frmBrowseDb", "", True)
            Return True
        Catch ex As Exception
            ' After a failure it restarts the service, waits 5 seconds, tells the user to browse
            ' again, and returns False.
            ModLicense.WriteSetupLog("I", "Trying to Restarting Sql Service", "frmbrowsedb", "", True)
            restartSQLservice("restart")
            Threading.Thread.Sleep(5000)
            MsgBox("SQL is available but it could not be initiated.So Restarted the Sql service. Please Browse again and try once or Please check your SQL service whether is corrupted or re-install with SOLBENIA instance and try again.", MsgBoxStyle.Information)
            ModLicense.WriteSetupLog("E", ex.ToString, "frmBrowseDb", "", True)
            Return False
        End Try
    End Function
    'based on the tag value , restart, start, stop is done for the sql services 
    Public Sub restartSQLservice(ByVal tag As String)
        Try
            ' Uses only the literal tags "restart", "stop" and "start". Any other tag, or "start"
            ' while the service is already running, does nothing. The waits have no timeout, and
            ' every exception is swallowed.
            Using DBserviceController As ServiceProcess.ServiceController = New ServiceProcess.ServiceController("MSSQL$SOLBENIA")
                If tag = "restart" Then
                    ModLicense.WriteSetupLog("I", "restarting SQL", "", "", True)

                    DBserviceController.Stop()
                    DBserviceController.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped)

                    DBserviceController.Start()
                    DBserviceController.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running)


                ElseIf tag = "stop" Then

                    DBserviceController.Stop()
                    DBserviceController.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped)

                ElseIf tag = "start" And DBserviceController.Status <> ServiceProcess.ServiceControllerStatus.Running Then

                    DBserviceController.Start()
                    DBserviceController.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running)

                End If
            End Using
        Catch ex As Exception

        End Try
    End Sub
    'based on the connection status msg is given to te customer
    Private Sub btnTestConnection_Click(sender As Object, e As EventArgs) Handles btnTestConnection.Click
        ' The test starts the service if needed, because it reuses IsSQLRunningCondition. It does
        ' not log in to SQL Server.
        If IsSQLRunningCondition() Then
            MsgBox("Test connection is success", MsgBoxStyle.Information)
        Else
            MsgBox("Test connection is failed. Please check whether Sql service is running or not.", MsgBoxStyle.Information)
        End If

    End Sub
    'To enable the button selection
    Private Sub chkDownload_CheckedChanged(sender As Object, e As EventArgs) Handles chkDownload.CheckedChanged
        Try
            ' Checking the box shows the SQL setup picker and switches btnProceed's install step
            ' to the user-supplied file. Unchecking it switches back to downloading.
            If chkDownload.Checked = True Then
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
            ModLicense.WriteSetupLog("E", ex.Message, "frmSetupWizard", "chkDownload.CheckedChanged", True)
        End Try

    End Sub
    'To select the sql database from the client machine
    Private Sub cmdSelectSQL_Click(sender As Object, e As EventArgs) Handles cmdSelectSQL.Click
        ' Accepts a user-chosen SQL setup only if its hash is in the list for the OS architecture.
        ' It then records the file as the setup path and sets btnProceed to "Install Sql".
        Dim tt As ToolTip = New ToolTip()

        Dim BrowseSql = New OpenFileDialog()
        Try
            BrowseSql.Title = "Browse the MS SQL setup file"
            BrowseSql.Filter = "All Files (*.*)|*.*"
            If BrowseSql.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim sqlsetupCheck As New clsHashValue
                Dim SetupVersionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(BrowseSql.FileName)
                Dim IsSolbeniaBranded = SetupVersionInfo.ProductName.ToUpper.Contains("EVVEVO MSSQL2008R2") Or SetupVersionInfo.ProductName.ToUpper.Contains("EVVEVO MSSQL2012")
                ' The hash is compared as a string against fixed lists, so any case or format
                ' difference from getHashValue means no match.
                Dim HashCodebrowsed As String = sqlsetupCheck.getHashValue(BrowseSql.FileName)

                Dim validHashCodesX64() As String = {"1753DA397B4FF4185C0A2ECAA87578", "A2C6B43FA4F4D5D11A418525646463DD", "0CB44FEFAD74C122FB427DC91059", "943781C7090FCFDB0801F24963D814C", "7AEAFBBA666768AFFEC051731AC7D196", "51F445948DCD901D13ED792F31919", "8163C93F7A178DB45D62D3C33B73A6D"}
                Dim validHashCodesX86() As String = {"1753DA397B4FF4185C0A2ECAA87578", "A2C6B43FA4F4D5D11A418525646463DD", "1D53A5E1971D25ECA27A72FECECBEE4", "8610717FB9778B20F23949121431C9A", "7AEAFBBA666768AFFEC051731AC7D196", "51F445948DCD901D13ED792F31919", "8163C93F7A178DB45D62D3C33B73A6D"}
                Dim isValidHash As Boolean
                ' x64 systems use the x64 list. Any other OS_bit_type value uses the x86 list.
                If OS_bit_type = "x64" Then
                    For i = 1 To validHashCodesX64.Length
                        If HashCodebrowsed = validHashCodesX64(i - 1) Then
                            isValidHash = True
                            SQLsetuplink_X64 = BrowseSql.FileName
                            ' GoTo leaves the loop at the first match, with isValidHash already
                            ' True.
                            GoTo validhash
                        End If
                    Next

                Else
                    For i = 1 To validHashCodesX86.Length
                        If HashCodebrowsed = validHashCodesX86(i - 1) Then
                            isValidHash = True
                            SQLsetuplink_X86 = BrowseSql.FileName
                            GoTo validhash
                        End If
                    Next
                End If
validhash:
                ' isValidHash starts False, so a file whose hash matches nothing is rejected.
                If Not isValidHash Then
                    MsgBox("Not a valid SQL setup file selected.", MsgBoxStyle.Information)
                    cmdSelectSQL.BackgroundImage = My.Resources.SQL_Normal
                    Exit Sub
                Else
                    ' Installation runs this exact file when btnProceed is clicked again.
                    sqlSetupPath = BrowseSql.FileName
                    Set_enableButton(btnProceed)
                    cmdSelectSQL.BackgroundImage = My.Resources.SQL_Selected
                    btnProceed.Text = "Install Sql"
                End If

            End If

        Catch ex As Exception
            ModLicense.WriteSetupLog("E", ex.Message, "frmSetupWizard", "cmdSelectSQL.Click", True)
        End Try
    End Sub
    'To extract the backup database and to update the progress 

    Public Sub Unzip(ByVal FilePath As String, ByVal sourcePath As String)

        Try

            ' Extracts the whole archive into sourcePath, overwriting existing files without
            ' asking.
            Using zip As ZipFile = ZipFile.Read(FilePath)
                zip.CompressionLevel = Ionic.Zlib.CompressionLevel.Level6
                zip.CompressionMethod = CompressionMethod.None
                ' The progress handler is attached only for REINSTALL installs.
                If InstallType = "REINSTALL" Then
                    AddHandler zip.ExtractProgress, AddressOf zip_ExtractProgress
                End If
                zip.ExtractAll(sourcePath, ExtractExistingFileAction.OverwriteSilently)
            End Using

        Catch ex As Exception
            MsgBox("Given zip file may be corrupted or when extracting the zip may contain rar files or zip files inside it. For more information please check the setup log.")
            ModLicense.WriteSetupLog("E", ex.Message.ToString, "frmbrwosedb", "", True)
            ' The exception is rethrown after the message, so browseDb_Click_1's Catch stops the
            ' browse flow.
            Throw ex
        End Try
    End Sub

    Private Sub zip_ExtractProgress(ByVal sender As Object, ByVal e As ExtractProgressEventArgs)
    End Sub
    'To set the sql setup path 
    Private Sub browseSqlPath_Click(sender As Object, e As EventArgs)
        ' Stores a folder path in sqlSetupPath, unlike cmdSelectSQL, which stores a file path.
        Dim sqlpath As New FolderBrowserDialog

        If sqlpath.ShowDialog() = Windows.Forms.DialogResult.OK Then

            sqlSetupPath = sqlpath.SelectedPath
        End If
    End Sub
    'To show the progress in grid form 
    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnLastTransHistory.LinkClicked
        ' Clears the panels and then shows the history grid, which reopens its own panels.
        HideAllPanels()
        ShowReinstallationGrid()

    End Sub
    'To hide the grid panel , the product panel is shown
    Private Sub btnHideTrans_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnHideTrans.LinkClicked
        ' Returns from the history grid to the browse panel with the customer summary.
        HideAllPanels()
        brwsePanel.Visible = True
        customerInfoPnl.Visible = True
        btnLastTransHistory.Visible = True
        Set_enableButton(browseDb)
    End Sub

    Private Sub chkZipFormat_CheckedChanged(sender As Object, e As EventArgs) Handles chkZipFormat.CheckedChanged
        ' Only sets the flag. browseDb_Click_1 reads it to choose the zip or folder picker.
        If chkZipFormat.Checked = True Then
            isZipOrfolder = True
        Else
            isZipOrfolder = False
        End If


    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' The checkbox directly enables or disables btnProceed, whatever step the button's text
        ' shows.
        If CheckBox1.Checked = True Then
            Set_enableButton(btnProceed)
        Else
            Set_disableButton(btnProceed)
        End If

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub
End Class
