' Handles the Next button of the installer wizard: each click reads insState, runs that page's
' checks and work, and then calls initPage to show the next page. The welcome step checks the
' licence, locale and customer id, and it can resume an interrupted cloud restore. The Edition
' step fixes the product and any split order. The Bizinfo step checks business details, writes the
' local config and database schema, and in restore mode downloads, verifies, extracts and imports
' the cloud backup, reporting each milestone through clsRestore. Restore progress is saved in
' status.ini and CloudDirectory\download.ini so a later run can jump with GoTo straight to the
' download, unzip or import stage, using fields that one step sets and later steps read.
Imports System.IO
Imports System.Threading
Imports System.Web
Imports PostToCRM
Imports ConnectPlusRestore
Imports Newtonsoft.Json.Linq

Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works as a state machine on insState. Each branch checks its page and either stops with Exit
    ''' Sub, which leaves the wizard where it is, or moves on through initPage with the next page
    ''' name and step number. The Bizinfo branch runs the whole installation, including any cloud
    ''' restore, in one click and ends on the loadprod page.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        Try
            ' Becomes True when the registry's default language value contains any code in
            ' AllowedLocale. If it stays False, the welcome step stops.
            Dim ArchType As Boolean
            ' This check comes before the state dispatch, so every Next click on every page is
            ' refused while the licence box is unchecked.
            If chkLicense.Checked = False Then
                MsgBox("Please accept license agreement and continue", MsgBoxStyle.Information)
                Exit Sub
            End If
            LicTypeFLG = 1
            TopMost = False
            ' Clears a status message left by the previous click, so only the message from this
            ' click can appear.
            hideStatusMessage()
            ' Welcome page: the locale checks, the customer lookup and the optional restore resume
            ' all happen here before the Edition page is shown.
            If insState = "welcome" Then
                log.Info("Vertical selection page.")
                'GET CURRENT LOCALE VALUE
                Dim currentLocale As String
                ' Kills every running process whose name contains the given text. A partial match
                ' is enough, so more than one process can be ended.
                Dim p() As Process = Process.GetProcesses()
                For Each item As Process In p
                    If item.ProcessName.Contains("RayMedi24x7SupportDesk") Then
                        item.Kill()
                    End If
                Next

                ' First locale check: the current culture name, lower-cased, must contain "en-". A
                ' culture such as "fr-FR" fails, and the user is told to change the region
                ' settings and restart.
                If CurrentCulture.Name.ToString().ToLower().Contains("en-") = False Then
                    MsgBox("Please change your locale setting to 'English(United states)' to continue further. " & _
                           "Since we are not supporting your current locale language now. Note: Goto Control panel -> Region & language." & vbCrLf & _
                           "1. Format" & vbCrLf & _
                           "2. Location " & vbCrLf & _
                           "3. KeyBoard & Languages " & vbCrLf & _
                           "4. System Locale " & vbCrLf & _
                           "After changing the setting kindly restart your system and try again.", MsgBoxStyle.Information)
                    Exit Sub
                End If

                ' Second check reads the machine's default language from the registry.
                ' Registry.GetValue returns Nothing when the key is missing; the ToUpper call
                ' below then throws, the outer Catch logs it, and the wizard stays on the welcome
                ' page.
                currentLocale = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Nls\Language\", _
                                                      "Default", Nothing)
                ' Lists sixteen accepted codes. The test is a substring match on the trimmed,
                ' upper-cased registry value, so the value only has to contain one code, not equal
                ' it.
                Dim AllowedLocale As String() = {"0C09", "2809", "1009", "2409", "1809", "2009", "1409", "3409", "1C09", "2C09", _
                                                 "0809", "0409", "3009", "4009", "4409", "4809"}
                For Each Cculture As String In AllowedLocale
                    If currentLocale.ToUpper().Trim().Contains(Cculture.ToUpper()) Then
                        ArchType = True
                    End If
                Next
                If ArchType = False Then
                    MsgBox("Please change your System locale and try again, " & _
                           "Since we are not supporting your current locale language." & vbCrLf & vbCrLf & _
                           "Note: Goto Control panel -> Region & language / Region." & vbCrLf & _
                           "Under Administrative tab -> Change System Locale and change Current System Locale to 'English(United States)'.", MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' A switch-to-live install is refused in client mode. This check runs before
                ' client mode is set up.
                If InstallType = "SWITCHTOLIVE" And txtContactinfo.Text.ToUpper = "CLIENT" Then
                    showStatusMessage("Sorry. Client installation not allowed for demo POS to live mode")
                    Exit Sub
                End If

                Dim bGood As Boolean = False
                ' Typing CLIENT, in any case, in the contact field starts a client install. It
                ' sets server type C and customer type CUSTOMER, goes straight to the download
                ' page with the demo, live and order-number controls hidden, forces live mode, and
                ' disables Next and Start. The Exit Sub skips customer-id checking for this path.
                If txtContactinfo.Text.ToUpper = "CLIENT" Then
                    ClientMode = True
                    ServerType = "C"
                    customerType = "CUSTOMER"
                    initPage("download", 3)
                    Rbdemomode.Visible = False
                    Label4.Visible = False
                    RbGOLive.Checked = True
                    RbGOLive.Visible = False

                    Rbdemomode.Enabled = False
                    chkClient.Checked = True
                    chkClient.Enabled = False
                    pnlOrderno.Visible = False
                    Label10.Visible = False
                    chkDownload.Checked = False
                    Set_disableButton(cmdNext)
                    cmdNext.Visible = False
                    Set_disableButton(cmdStart)
                    Exit Sub
                Else
                    ' A non-client install clears any client choice from an earlier click, so
                    ' chkClient starts unticked and editable.
                    ClientMode = False
                    Rbdemomode.Enabled = True
                    chkClient.Enabled = True
                    chkClient.Checked = False

                    If bGood = True Then
                        Rbdemomode.Checked = True
                    End If

                    ' Takes the installer's own file version from the running assembly's file
                    ' metadata.
                    WiVersion = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).FileVersion
                    ' A customer id is required for non-client installs. When it is empty, the
                    ' matching Else shows a message and the wizard stays on the welcome page.
                    If StrSetupCustId <> "" Then
                        WriteSetupLog("I", "", "", "", True)
                        WriteSetupLog("I", "Cust Id verifification started...", "", "", True)
                        showStatusMessage("Please wait. Retrieving your information from our CRM")
                        ' DoEvents lets the status message paint before getCustIdinfo blocks the
                        ' UI thread with its CRM lookup.
                        System.Windows.Forms.Application.DoEvents()
                        bGood = getCustIdinfo()
                        ' Restore resume: status.ini in the working folder records how far an
                        ' earlier restore got. Status 5 is written before download, 6 after the
                        ' MD5 check, 7 after extraction, 8 after import and 9 at the end. A resume
                        ' is tried only when status.ini exists, prdPathFromReg returns a non-empty
                        ' path, and CloudDirectory\download.ini exists under the saved
                        ' Product_Path.
                        If isconnectplus_restore = True Then
                            log.Info("Backup and restore customer.")
                            If System.IO.File.Exists(Environment.CurrentDirectory & "\status.ini") AndAlso prdPathFromReg() <> "" Then

                                ' The browse folder is copied back only when status.ini holds a
                                ' non-blank value, so the text box is not overwritten with an
                                ' empty one.
                                If ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "txtBrowse").ToString().Trim() <> "" Then
                                    txtbrowse.Text = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "txtbrowse")
                                End If
                                InstallationPath = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Product_Path")
                                ResumableDownloadStatus = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Status")
                                If File.Exists(InstallationPath & _
                                               "\CloudDirectory\download.ini") Then
                                    ' Status 5 means the download started but never passed
                                    ' verification. Every value the download stage needs is
                                    ' reloaded from the two INI files: request id, token, chunk
                                    ' count, last chunk id, part and MD5, and the year list. The
                                    ' jump to Downloadcontinue can then carry on from there.
                                    If ResumableDownloadStatus.ToString() = "5" Then
                                        'DOWNLOAD IS RESUMABLE.
                                        InstallationPath = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Product_Path")
                                        ' Every resume branch calls getConnectDbList and sets
                                        ' EvaluationMode to live before jumping, because the jump
                                        ' skips the steps that would normally run first.
                                        getConnectDbList()
                                        EvaluationMode = "live"
                                        log.Info("Resume to dowload the data from cloud and installation path is " & InstallationPath)
                                        If File.Exists(InstallationPath & _
                                                       "\CloudDirectory\download.ini") Then
                                            SOLBENIA_ProductName = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Product")
                                            DownloadedId = ReadIniValue(InstallationPath & "\CloudDirectory\download.ini", "LOCAL", "DownloadedId")
                                            ConnectPlusRequestId = ReadIniValue(InstallationPath & _
                                                   "\CloudDirectory\download.ini", "LOCAL",
                                                           "RequestId")
                                            ConnectPlusReqId = ConnectPlusRequestId

                                            customerConnectPlusToken = ReadIniValue(InstallationPath & _
                                                   "\CloudDirectory\download.ini", "LOCAL",
                                                           "api-Token")
                                            WholeMD5 = ReadIniValue(InstallationPath & _
                                                   "\CloudDirectory\download.ini", "LOCAL",
                                                           "MD5")
                                            TotalChunks = ReadIniValue(InstallationPath & _
                                                       "\CloudDirectory\download.ini", "LOCAL",
                                                               "TotalChunks")
                                            lastSuccessID = ReadIniValue(InstallationPath & _
                                                       "\CloudDirectory\download.ini", "LOCAL",
                                                               "LastTimeStampId")
                                            lastPartNumber = ReadIniValue(InstallationPath & _
                                                       "\CloudDirectory\download.ini", "LOCAL",
                                                               "LastPartNumber")
                                            lastMD5 = ReadIniValue(InstallationPath & _
                                                       "\CloudDirectory\download.ini", "LOCAL",
                                                               "LastMD5")
                                            strTranYearList = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "strTranYearList")
                                            log.Info("Product name " + SOLBENIA_ProductName)
                                            ' A new clsRestore built with the reloaded token
                                            ' becomes objconresPostRestoreStatus, the shared
                                            ' object that every later postRestoreStatus milestone
                                            ' call goes through.
                                            Dim objconresPostIstallationStatus As New clsRestore(ProductAlias, custId, customerConnectPlusToken, connectServerpath, websyncServerpath, cp_env)
                                            objconresPostRestoreStatus = objconresPostIstallationStatus
                                            If File.Exists(InstallationPath & _
                                               "\CloudDirectory\download.ini") Then
                                                Dim option1 As MsgBoxResult

                                                ' No deletes the whole CloudDirectory and status.ini
                                                ' and ends the process with End, so the next run
                                                ' starts from scratch. Yes jumps to Downloadcontinue
                                                ' in the Bizinfo branch, skipping the bGood check,
                                                ' the edition and business-info steps and database
                                                ' schema creation.
                                                option1 = MessageBox.Show("Installation Is incomplete. Do you want to contiue the installation ?", "EvveVo Datalocker", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                                If option1 = MsgBoxResult.No Then
                                                    Directory.Delete(InstallationPath & "\CloudDirectory", True)
                                                    File.Delete(Environment.CurrentDirectory & "\status.ini")
                                                    End
                                                ElseIf option1 = MsgBoxResult.Yes Then
                                                    ConnectPlusReinstalling = "Download"
                                                    GoTo Downloadcontinue
                                                End If

                                            End If
                                        End If
                                    ElseIf ResumableDownloadStatus.ToString() = "7" Then
                                        ' Status 7 means extraction finished. FileName is the
                                        ' downloaded zip path. If its extracted folder, the same
                                        ' path with ".zip" removed, still exists, control jumps to
                                        ' importcontinue and only import and the later stages run
                                        ' again. If the folder is gone, there is no jump and the
                                        ' normal welcome flow goes on.
                                        FileName = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "FileName")
                                        InstallationPath = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Product_Path")

                                        getConnectDbList()
                                        EvaluationMode = "live"
                                        If File.Exists(InstallationPath & _
                                                       "\CloudDirectory\download.ini") Then
                                            DownloadedId = ReadIniValue(InstallationPath & "\CloudDirectory\download.ini", "LOCAL", "DownloadedId")
                                            ConnectPlusRequestId = ReadIniValue(InstallationPath & _
                                                   "\CloudDirectory\download.ini", "LOCAL",
                                                           "RequestId")
                                            ConnectPlusReqId = ConnectPlusRequestId

                                            customerConnectPlusToken = ReadIniValue(InstallationPath & _
                                                   "\CloudDirectory\download.ini", "LOCAL",
                                                           "api-Token")
                                            WholeMD5 = ReadIniValue(InstallationPath & _
                                                   "\CloudDirectory\download.ini", "LOCAL",
                                                           "MD5")
                                            TotalChunks = ReadIniValue(InstallationPath & _
                                                       "\CloudDirectory\download.ini", "LOCAL",
                                                               "TotalChunks")
                                            lastSuccessID = ReadIniValue(InstallationPath & _
                                                       "\CloudDirectory\download.ini", "LOCAL",
                                                               "LastTimeStampId")
                                            lastPartNumber = ReadIniValue(InstallationPath & _
                                                       "\CloudDirectory\download.ini", "LOCAL",
                                                               "LastPartNumber")
                                            lastMD5 = ReadIniValue(InstallationPath & _
                                                       "\CloudDirectory\download.ini", "LOCAL",
                                                               "LastMD5")

                                            Dim objconresPostIstallationStatus As New clsRestore(ProductAlias, custId, customerConnectPlusToken, connectServerpath, websyncServerpath, cp_env)
                                            objconresPostRestoreStatus = objconresPostIstallationStatus
                                            log.Info("Resume proceeding for resume and the file name " & FileName)
                                            If Directory.Exists(Replace(FileName, ".zip", "")) Then

                                                SOLBENIA_ProductName = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Product")
                                                strTranYearList = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "strTranYearList")
                                                GoTo importcontinue
                                            End If
                                        End If
                                    ElseIf ResumableDownloadStatus.ToString() = "6" Then
                                        ' Status 6 means the download passed its MD5 check but
                                        ' extraction may not have finished. When the target folder
                                        ' exists, the jump to unzipcontinue runs Unzip over it
                                        ' again, and import follows.
                                        FileName = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "FileName")
                                        InstallationPath = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Product_Path")
                                        getConnectDbList()
                                        If File.Exists(InstallationPath & _
                                                       "\CloudDirectory\download.ini") Then
                                            DownloadedId = ReadIniValue(InstallationPath & "\CloudDirectory\download.ini", "LOCAL", "DownloadedId")
                                            ConnectPlusRequestId = ReadIniValue(InstallationPath & _
                                                   "\CloudDirectory\download.ini", "LOCAL",
                                                           "RequestId")
                                            ConnectPlusReqId = ConnectPlusRequestId
                                            customerConnectPlusToken = ReadIniValue(InstallationPath & _
                                                   "\CloudDirectory\download.ini", "LOCAL",
                                                           "api-Token")
                                            WholeMD5 = ReadIniValue(InstallationPath & _
                                                   "\CloudDirectory\download.ini", "LOCAL",
                                                           "MD5")
                                            TotalChunks = ReadIniValue(InstallationPath & _
                                                       "\CloudDirectory\download.ini", "LOCAL",
                                                               "TotalChunks")
                                            lastSuccessID = ReadIniValue(InstallationPath & _
                                                       "\CloudDirectory\download.ini", "LOCAL",
                                                               "LastTimeStampId")
                                            lastPartNumber = ReadIniValue(InstallationPath & _
                                                       "\CloudDirectory\download.ini", "LOCAL",
                                                               "LastPartNumber")
                                            lastMD5 = ReadIniValue(InstallationPath & _
                                                       "\CloudDirectory\download.ini", "LOCAL",
                                                               "LastMD5")
                                            EvaluationMode = "live"

                                            Dim objconresPostIstallationStatus As New clsRestore(ProductAlias, custId, customerConnectPlusToken, connectServerpath, websyncServerpath, cp_env)
                                            objconresPostRestoreStatus = objconresPostIstallationStatus
                                            log.Info("Resume proceeding for unzip and the file name " & FileName)
                                            If Directory.Exists(Replace(FileName, ".zip", "")) Then
                                                SOLBENIA_ProductName = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Product")
                                                strTranYearList = ReadIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "strTranYearList")
                                                GoTo unzipcontinue
                                            End If
                                        End If

                                    End If
                                End If
                            End If

                        End If

                        ' Reached only when no resume jump was taken.
                        hideStatusMessage()
                        ' bGood is set only by getCustIdinfo, so a failed lookup keeps the wizard
                        ' on the welcome page.
                        If bGood <> True Then
                            Exit Sub
                        End If

                        ' Employees and partners skip the earlier-installation check here, because
                        ' their product is chosen on the Edition page, where the check is
                        ' repeated. For other customers, a True result from ChecKoldinstallation
                        ' stops the wizard.
                        If customerType = "EMPLOYEE" Or customerType = "PARTNER" Then
                        ElseIf ChecKoldinstallation() Then
                            Exit Sub
                        End If

                        ReadSetupIni()
                        LoadControls()
                        ' Staff installs choose a macro from cmbMacro. They are forced to live
                        ' mode with the order-number box ticked and locked.
                        If customerType = "EMPLOYEE" Or customerType = "PARTNER" Then
                            cmbMacro.Visible = True
                            Rbdemomode.Enabled = False
                            chkordno.Checked = True
                            chkordno.Enabled = False
                            RbGOLive.Checked = True
                            LoadcmbMacro()
                        End If
                        ' For licence type L the edition frame is hidden, the installation-type
                        ' panel is shown, the customer's order number is filled in, and live mode
                        ' is forced.
                        If customerLicenseType = "L" Then
                            framEditiontype.Visible = False
                            PnlInstallationType.Visible = True
                            maskedOrdNo.Text = customerOrderNo
                            RbGOLive.Checked = True
                        End If
                    Else
                        showStatusMessage("Customer Id Is Must")
                        Exit Sub
                    End If
                    cmdNext.Text = "Next"
                    ' Reports wizard step 1 to the CRM; the note text is filled in only for a
                    ' switch-to-live install. Then shows the Edition page as step 2.
                    doPOSTtoCRM(1, IIf(InstallType = "SWITCHTOLIVE", "Switch To Live", ""))
                    initPage("Edition", 2)
                End If


            ElseIf insState = "Edition" Then
                ' The step 2 post is sent before the checks below, so it goes out even when the
                ' edition or vertical is still empty and the click is then refused.
                doPOSTtoCRM(2, "selected edition : " & EditionValue & "'  Vertical : " & VerticalName)
                If EditionValue = "" Then
                    showStatusMessage("Edition selection is must")
                    Exit Sub
                End If

                If VerticalName = "" Then
                    showStatusMessage("Vertical selection is must")
                    Exit Sub
                End If

                ' The optClient choice on the Edition page is copied into chkClient, which the
                ' later steps test.
                If optClient.Checked = True Then
                    chkClient.Checked = True
                Else
                    chkClient.Checked = False
                End If
                ' For an HQ kit an outlet must be chosen. That outlet's split order is then
                ' fetched from the licence server.
                If (IsHqKit) Then
                    If cmbOutlet.Text = "" Then
                        MsgBox("Please choose an outlet and then proceed.")
                        Exit Sub
                    Else
                        ' The request is a small XML document with the customer id and outlet id.
                        ' It is encrypted with getBlowFishValue mode E, URL-encoded into the s
                        ' query parameter and sent by GET. The reply is decrypted with mode D
                        ' before it is parsed.
                        Dim order_xml As String = "<SPLIT_ORDER>" _
                                            & "<CUSTOMER_ID>" & txtCustId.Text & "</CUSTOMER_ID>" _
                                            & "<OUTLET_ID>" & selectedOutletId & "</OUTLET_ID>" _
                                            & "</SPLIT_ORDER>"

                        order_xml = getBlowFishValue("E", order_xml)
                        order_xml = HttpUtility.UrlEncode(order_xml)
                        Dim strRoot_Order As String = WebRequest_overrided(serverPath & "/license_module/get_root_order.php?type=split_order&s=" & order_xml, "GET", "", "")
                        strRoot_Order = getBlowFishValue("D", strRoot_Order)

                        ' An empty decrypted reply counts as no response. A reply containing
                        ' "error" in any case is parsed as XML and its ERROR_MESSAGE element is
                        ' shown. In both cases the wizard stays on the Edition page.
                        If strRoot_Order = "" Then
                            MsgBox("No response from server")
                            Exit Sub
                        ElseIf strRoot_Order.ToLower.Contains("error") Then
                            cmn_xd.LoadXml(strRoot_Order)
                            MsgBox(getXMLValue("ERROR_MESSAGE"))
                            Exit Sub
                        End If

                        ' On success, the returned ORDER_NO and CUSTOMER_ID replace the order
                        ' number and both customer-id fields. Every later step, including CRM
                        ' posts and restore calls, therefore uses the split customer id. Live mode
                        ' is forced.
                        cmn_xd.LoadXml(strRoot_Order)
                        splitOrderNum = getXMLValue("ORDER_NO")
                        splitCustId = getXMLValue("CUSTOMER_ID")
                        maskedOrdNo.Text = splitOrderNum
                        StrSetupCustId = splitCustId
                        custId = splitCustId
                        Rbdemomode.Enabled = False
                        RbGOLive.Enabled = True
                        RbGOLive.Checked = True
                    End If
                End If

                ' Staff installs look up the chosen product in three parallel arrays; Loop Until i
                ' > 2 runs the body for indexes 0, 1 and 2. A matching name copies the version,
                ' code, group, setup link and sample DB link and runs INIT_VALUES. If no name
                ' matches, nothing changes. The arrays need at least three entries or the index
                ' access throws.
                If customerType = "EMPLOYEE" Or customerType = "PARTNER" Then
                    Dim i As Integer = 0
                    Do
                        If tmpProdName(i) = SOLBENIA_ProductName Then
                            SOLBENIA_ProductName = tmpProdName(i)
                            version = tmpVersion(i)
                            PFcode = tmpFcode(i)
                            Prodgroup = tmpPGroup(i)
                            SetupLink = tmpsetupLink(i)
                            SmampleDBLink = tmpsampleDBLink(i)
                            INIT_VALUES()
                        End If
                        i = i + 1
                    Loop Until i > 2
                    If customerType = "EMPLOYEE" Or customerType = "PARTNER" Then

                        ' This is the earlier-installation check for staff that the welcome step
                        ' put off; it runs now that the product is known.
                        If ChecKoldinstallation() Then
                            Exit Sub
                        End If

                    End If
                End If

                If optClient.Checked = True Then
                    pnlInstall.Visible = False
                Else
                    pnlInstall.Visible = True
                End If


                ' Shows the download page as step 3. checkConnectPlusDataSts runs after the page
                ' switch and before the panel changes below.
                initPage("download", 3)

                checkConnectPlusDataSts()
                ' Client installs get the install panel but no demo, live or order-number
                ' controls, and download unticked. A live install that is not a switch-to-live
                ' shows the order-number panel instead. Demo and switch-to-live installs keep
                ' whatever initPage set.
                If optClient.Checked = True Then
                    pnlInstall.Visible = True
                    RbGOLive.Visible = False
                    Label4.Visible = False
                    Rbdemomode.Visible = False
                    pnlOrderno.Visible = False
                    Label10.Visible = False
                    chkDownload.Visible = True
                    chkDownload.Checked = False
                ElseIf EvaluationMode <> "demo" And InstallType <> "SWITCHTOLIVE" Then
                    pnlOrderno.Visible = True
                    chkDownload.Visible = True
                    chkDownload.Checked = False
                End If

                Application.DoEvents()
                ' Business details are loaded now, so the Bizinfo page is already filled when the
                ' next click shows it.
                LoadBizInfoDtls()

            ElseIf (insState = "download") Then

                ' The download page has no checks of its own; Next just moves to business info as
                ' step 4.
                initPage("Bizinfo", 4)

            ElseIf (insState = "Bizinfo") Then
                ' Mandatory-field check, skipped for reinstall, client and restore installs.
                ' Because And binds tighter than Or, an empty GST territory only counts when the
                ' country is India; for other countries only the text fields matter. The label of
                ' each empty field is recoloured with clrempty.
                If (txtBusName.Text = "" Or txtVATTin.Text = "" Or TxtAddress1.Text = "" Or TxtPincode.Text = "" Or _
                Txtmobile.Text = "" Or Txtmobile.Text = "" Or gstTeritory = "" And cmbCountry.Text.ToUpper() = "INDIA") And (chkReinstall.Checked = False And chkClient.Checked = False) And isconnectplus_restore = False Then
                    showStatusMessage("Please fill the mandatory fields")
                    If txtBusName.Text = "" Then
                        lblBusinessname.ForeColor = clrempty
                    End If
                    If txtVATTin.Text = "" Then
                        lblTinNo.ForeColor = clrempty
                    End If
                    If TxtAddress1.Text = "" Then
                        lblAddress.ForeColor = clrempty
                    End If
                    If TxtPincode.Text = "" Then
                        lblPincode.ForeColor = clrempty
                    End If
                    If Txtmobile.Text = "" Then
                        lblContactNo.ForeColor = clrempty
                    End If
                    If Txtmobile.Text = "" Then
                        lblEmail.ForeColor = clrempty
                    End If
                    If gstTeritory = "" Then
                        lblstategst.ForeColor = clrempty
                    End If
                    Exit Sub
                End If
                ' Mobile length rules, skipped in restore mode. For India exactly 10 characters
                ' are required, and for every country the length must be 6 to 13. For example, a
                ' 9-character Indian number fails the first test, and a 15-character number from
                ' any country fails the second.
                If Txtmobile.Text.Count <> 10 And isconnectplus_restore = False And cmbCountry.Text.ToUpper() = "INDIA" Then
                    MsgBox("Please enter a valid mobile number.", MsgBoxStyle.Information)
                    Txtmobile.Focus()
                    Exit Sub
                ElseIf (Txtmobile.Text.Count <= 5 Or Txtmobile.Text.Count > 13) And isconnectplus_restore = False Then
                    MsgBox("Please enter a valid mobile number.", MsgBoxStyle.Information)
                    Txtmobile.Focus()
                    Exit Sub
                End If
                ' Only the first checked option applies. Hypermart sets vertical id 0 and the
                ' vertical name and leaves LicenceType unchanged. The other three set LicenceType
                ' to Local, Chain or VPNStoreServer.
                If optHypermart.Checked = True Then
                    VerticalId = 0
                    VerticalName = "HyperMarket"
                ElseIf optLocal.Checked = True Then
                    LicenceType = "Local"
                ElseIf optChain.Checked = True Then
                    LicenceType = "Chain"
                ElseIf optVSS.Checked Then
                    LicenceType = "VPNStoreServer"
                End If
                ' From here the click does the actual install. It saves the business details,
                ' shows the dbmanager page as step 5, then writes local data and the INI files
                ' before the database manager runs.
                assignBizInfoDtls()
                initPage("dbmanager", 5)

                createLocaldata()
                createINI()
                createSubscribINI()
                ' The auth config is written only for HQ kits or kit-based installs.
                If IsHqKit = True Or KIT_Based = "Y" Then
                    CreateAuthCFG()
                End If
                ' In restore mode each stage is wrapped in postRestoreStatus calls with the
                ' request id. The server sees the milestones in order: product installed, schema
                ' creation started, schema creation completed.
                If isconnectplus_restore = True Then
                    objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "PRODUCT_INSTALLATION_COMPLETED", "Product installation completed")
                End If

                If isconnectplus_restore = True Then
                    objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "DB_SCHEMA_CREATION_STARTED", "Db schema creation started")
                End If

                ' If CallDBmanager returns False, the process ends with End and no status or
                ' cleanup is written first.
                If CallDBmanager() = False Then End

                If isconnectplus_restore = True Then
                    objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "DB_SCHEMA_CREATION_COMPLETED", "Db schema creation completed")
                End If

                Dim obj2 As New clsDBConn
                obj2.DBConnection(baseDbName, "Fiduciary")
                ' Stores the entered mobile number on employee id 1 in the base database. Single
                ' quotes are doubled so the text stays inside the SQL string literal.
                obj2.ExecuteQry("update RSM_EMPLOYEE_MASTER SET  REM_MOBILE   = '" & Txtmobile.Text.Replace("'", "''") & "' where REM_EMP_ID = 1", Nothing, True, "")
                If IsHqKit = True Then
                    WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "CustPhoneNumber", Txtmobile.Text)
                    If Not CallNTinstallation() Then End
                    WriteIniValue(InstallationPath & "\NetTrade\localdata.ini", "LOCAL", "CentralServerURL", peerGroupurl)
                    WriteIniValue(InstallationPath & "\NetTrade\localdata.ini", "LOCAL", "FullHQURL", HQURL)
                    HQURL = HQURL.Replace("http://", "")
                    HQURL = HQURL.Replace("/RayMedi_HQ", "")
                    WriteIniValue(InstallationPath & "\NetTrade\localdata.ini", "LOCAL", "HQURL", HQURL)
                End If

                ' For a fresh restore that is not a client install, any leftover CloudDirectory is
                ' removed and localdata.ini marks the restore as started. status.ini gets Status 5
                ' plus the product, path and browse folder, the same keys the welcome step reads
                ' back to resume.
                If isconnectplus_restore = True And chkClient.Checked <> True Then
                    If System.IO.Directory.Exists(InstallationPath & "\CloudDirectory") Then
                        System.IO.Directory.Delete(InstallationPath & "\CloudDirectory", True)
                    End If
                    WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ConnectPlusInstallationStatus", "started")
                    WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "running", fnencrypt("downloading", "<encryption-key>"))
                    WriteIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Status", 5)
                    WriteIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Product", SOLBENIA_ProductName)
                    WriteIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Product_Path", InstallationPath)
                    WriteIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "txtBrowse", txtbrowse.Text)
                    log.Info("Executing scripts before starting download.")
' Resume target for Status 5. From here to importcontinue, the code waits for the cloud backup,
' downloads it and verifies it.
Downloadcontinue:
                    initPage("connectplus", 6)
                    Set_disableButton(cmdNext)
                    pnlConnectPlusDBrestoration.Visible = True
                    lblConnect.Visible = True
                    lblConnect.Text = "Please wait. EvveVo Datalocker scripts executing now..."
                    System.Windows.Forms.Application.DoEvents()
                    Set_disableButton(cmdNext)
                    ' Replaces the lower-case tokens ##custid## and ##prod## in the server URLs
                    ' with the customer id and the lower-cased product alias. Once replaced, the
                    ' tokens are gone, so running this again changes nothing.
                    connectServerpath = connectServerpath.Replace("##CUSTID##".ToLower(), custId)
                    websyncServerpath = websyncServerpath.Replace("##PROD##".ToLower(), ProductAlias.ToLower())
                    log.Info("ConnectServerPath " & connectServerpath)
                    log.Info("websyncServerPath " & websyncServerpath)
                    ' Blocks until the internet check passes. Retry loops again, and any other
                    ' answer ends the process.
                    Do
                        If IsInternetOn() Then
                            log.Info("Initiating connection to check backup restore status.")
                            Exit Do
                        Else
                            Dim option1 As MsgBoxResult
                            option1 = MessageBox.Show("Please check your internet connection and try again.!", "WebInstaller", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question)
                            WriteSetupLog("I", "Internet not available.", "", "", True)
                            If option1 <> MsgBoxResult.Retry Then
                                End
                            End If
                        End If
                    Loop
                    Dim restoreStatusClient As New clsRestore(ProductAlias, custId, customerConnectPlusToken, connectServerpath, websyncServerpath, cp_env)
                    Dim checkstatus As KeyValuePair(Of Boolean, String)
                    ' Polls checkRestoreBackupSts until its Key is True, sleeping 25 one-second
                    ' steps between polls; a backup that becomes ready on the third poll costs
                    ' about 50 seconds. There is no retry limit, and the window repaints only once
                    ' per poll. The Value of the last result is the JSON used for the download and
                    ' its MD5.
                    Do
                        checkstatus = restoreStatusClient.checkRestoreBackupSts(ConnectPlusReqId)

                        lblConnect.Text = "Please wait... Your cloud data getting prepared..."
                        System.Windows.Forms.Application.DoEvents()
                        objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "CHECK_CLOUD_DATA_READY_STATE", "Check cloud data ready state")
                        If (checkstatus.Key = True) Then
                            Exit Do
                        Else
                            For i As Integer = 1 To 25
                                Thread.Sleep(1000)
                            Next
                        End If
                    Loop
                    log.Info("Backup set is ready in cloud to download.")
                    ' CloudDirectory\download.ini receives the request id, customer id and token.
                    ' Its existence is what lets the welcome step offer a resume. The token is
                    ' written to the file but masked in the log.
                    If Not System.IO.Directory.Exists(InstallationPath & "\CloudDirectory") Then
                        System.IO.Directory.CreateDirectory((InstallationPath & "\CloudDirectory"))
                    End If
                    lblConnect.Text = "Please wait... Your cloud data getting synced!"
                    System.Windows.Forms.Application.DoEvents()
                    WriteIniValue(InstallationPath & _
                                                "\CloudDirectory\download.ini", "LOCAL",
                                                        "RequestId", ConnectPlusReqId)
                    WriteIniValue(InstallationPath & "\CloudDirectory\download.ini", "LOCAL",
                                                        "CustId", custId)
                    WriteIniValue(InstallationPath & "\CloudDirectory\download.ini", "LOCAL",
                                                        "api-Token", customerConnectPlusToken)
                    WriteIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "strTranYearList", strTranYearList)
                    log.Info("RequestId " & ConnectPlusReqId)
                    log.Info("CustId " & custId)
                    log.Info("api-Token ********")
                    log.Info("strTranYearList " & strTranYearList)

                    log.Info("Proceeding to Download..")
                    Set_disableButton(cmdNext)

                    log.Info("Starting the download backup")
                    objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "CLOUD_DATA_DOWNLOAD_STARTED", "Cloud data download started")
                    ' DownloadConnectPlusDatabackup returns the local zip path. It is saved to
                    ' status.ini as FileName so the Status 6 and 7 resumes can find it.
                    FileName = DownloadConnectPlusDatabackup(checkstatus.Value, ConnectPlusReqId, InstallationPath, custId)
                    objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "CLOUD_DATA_DOWNLOAD_COMPLETED", "Cloud data download completed")
                    log.Info("Filename " & FileName)
                    Set_disableButton(cmdNext)
                    WriteIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "FileName", FileName)
                    hideallPnls()

                    pnlConnectPlusDBrestoration.Visible = True
                    lblConnect.Visible = True
                    lblConnect.Text = "Please wait... Your cloud data is getting extracted.!"
                    System.Windows.Forms.Application.DoEvents()
                    ' Marks the restore as downloaded in localdata.ini before the hash check.
                    WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ConnectPlusInstallationStatus", "downloaded")
                    ' The expected hash is the md5 field of the server's ready-state JSON. This
                    ' local WholeMD5 hides the field of the same name, so the value read from
                    ' download.ini on resume is not the one compared. Both sides are lower-cased,
                    ' so the case of hex digits does not matter.
                    Dim objRow As JObject = JObject.Parse(checkstatus.Value)
                    Dim WholeMD5 As String = objRow("md5").ToString
                    Dim localMD5 As String = ThreadDownloader.findMd5(FileName).ToLower()
                    log.Info("Downloaded MD5 " & localMD5)
                    log.Info("Whole MD5 : " & WholeMD5)
                    ' On a mismatch, Status is set back to 5, install_status.json is removed and
                    ' the process ends. The next run offers to resume from the download stage.
                    If localMD5 <> WholeMD5.ToLower() Then
                        MessageBox.Show("Download file is corrupted. MD5 mismatch occured. Please proceed for reinstallation.!", "Webinstaller", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        WriteIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Status", 5)
                        If File.Exists(InstallationPath & "\CloudDirectory\install_status.json") Then
                            File.Delete(InstallationPath & "\CloudDirectory\install_status.json")
                        End If
                        End
                    End If
                    ' Status 6 is written only after the hash matches.
                    WriteIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Status", 6)
' Resume target for Status 6.
unzipcontinue:
                    log.Info("Proceeding to Unzip..")

                    objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "DOWNLOAD_DATA_EXTRACTION_STARTED", "Download data extraction started")
                    ' Extracts into a folder named after the zip with ".zip" removed; for example,
                    ' C:\data\backup.zip goes to C:\data\backup. Replace removes every ".zip" in
                    ' the path, and the resume checks and the import build the folder the same
                    ' way, so they always agree.
                    Unzip(FileName, Replace(FileName, ".zip", ""))
                    objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "DOWNLOAD_DATA_EXTRACTION_COMPLETED", "Download data extraction completed")

                    log.Info("Unzip Completed....")
                    ' Status 7 and the year list let a restart skip straight to import.
                    WriteIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Status", 7)
                    WriteIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "strTranYearList", strTranYearList)
' Resume target for Status 7.
importcontinue:
                    hideallPnls()

                    pnlConnectPlusDBrestoration.Visible = True
                    lblConnect.Visible = True
                    lblConnect.Text = "Please wait... We are processing your data.!"
                    System.Windows.Forms.Application.DoEvents()
                    cdbObj = New clsDBConn
                    log.Info("Proceeding to Delete before Import...")
                    ' Triggers are disabled before existing rows are deleted and the backup is
                    ' imported, and are turned back on only after import. An exception in between
                    ' goes to the outer Catch, which logs it and does not reach the ENABLE call.
                    DisableOrEnableTrigger("DISABLE", 0)
                    deleteFilebeforeimport(Replace(FileName, ".zip", ""))
                    log.Info("Deleting database data " & FileName)
                    Dim importstartTime As DateTime = DateTime.Now
                    log.Info("Import start time " & importstartTime)
                    log.Info("Proceeding to import data " & FileName)
                    lblConnect.Text = "Please wait... Your cloud data is getting imported.!"
                    System.Windows.Forms.Application.DoEvents()
                    objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "DOWNLOAD_DATA_IMPORT_STARTED", "Download data import started")
                    importData(Replace(FileName, ".zip", ""))
                    ' When isTableExists is True, importMismatchList holds the tables whose
                    ' imported row count differs from the cloud count. Each mismatch is logged by
                    ' table, and together they are sent to the CRM as one high-severity issue and
                    ' reported as failed verification. A modal dialog lists them while the wizard
                    ' is hidden, and then the restore goes on.
                    If isTableExists = True Then
                        If importMismatchList.Count > 0 Then
                            Me.Hide()
                            WriteSetupLog("I", "Row count mismatch information..", "", "", True)
                            WriteSetupLog("I", "Creating object for postToCrm", "", "", True)
                            Dim sbrow As New System.Text.StringBuilder
                            For Each row As ImportMismatchedTableList In importMismatchList
                                sbrow.Append("Table Name - " & row.table_name & " DB Name - " & row.dbname & " Cloud Count - " & row.cloud_count & " Imported Count - " & row.imported_count)
                                WriteSetupLog("I", "Table Name - " & row.table_name & " DB Name - " & row.dbname & " Cloud Count - " & row.cloud_count & " Imported Count - " & row.imported_count, "", "", True)
                            Next
                            WriteSetupLog("I", "Posting to CRM", "", "", True)
                            postToCRM.postError(sbrow.ToString(), PostIssuesToSAM.severity.High, PostIssuesToSAM.priority.High, "PENDING DEVELOPER")
                            objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "ROW_COUNT_VERIFICATION_FAILED", "Row Count Verification failed")
                            Dim frm As New ImportMismatchedResults()
                            frm.ShowDialog()
                            Me.Show()
                        Else
                            WriteSetupLog("I", "Row count validation successful and there is no mismatch between cloud and imported table rows.", "", "", True)
                            objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "ROW_COUNT_VERIFICATION_COMPLETED", "Row Count Verification completed")
                        End If
                    Else
                        objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "ROW_COUNT_VERIFICATION_FAILED", "IMPORT_ROW_COUNT_CHECK Table not exists.")
                    End If
                    objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "DOWNLOAD_DATA_IMPORT_COMPLETED", "Download data import completed")

                    DisableOrEnableTrigger("ENABLE", 1)

                    WriteIniValue(InstallationPath & _
                                                "\localdata.ini", "LOCAL",
                                                        "ConnectPlusInstallationStatus", "imported")
                    log.Info("Import Completed...")
                    Dim importEndTime As DateTime = DateTime.Now
                    log.Info("Import End time " & importEndTime)
                    WriteIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Status", 8)
                    log.Info("Getting the lasttimestamp.")
                    ' getlasttimestamp returns the timestamps that are matched below, by index,
                    ' with connect_db_list.
                    Dim lastTimeStamp As List(Of String) = getlasttimestamp()
                    objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "CLOUD_TS_UPDATE_SUCCESS", "Cloud timestamp update success")
                    WriteSetupLog("I", "GetLastTimestamp Completed.. ", "", "", True)
                    Do
                        If IsInternetOn() Then
                            log.Info("Post last time stamp proceeding")
                            ' For one product name a shorter alias is passed to clsRestore; for
                            ' any other, the product name is used as it is.
                            Dim ConnectPlusrestore1 As New clsRestore(IIf(SOLBENIA_ProductName = "RPOS6.5", "rpos6", SOLBENIA_ProductName), custId, customerConnectPlusToken, connectServerpath, websyncServerpath, cp_env)

                            Dim objConnect As New clsDBConn
                            objConnect.DBConnection(baseDbName, "Fiduciary")
                            ' The installer posts the timestamps to the server itself when the
                            ' LASTRESTORETIMESTAMP table is missing or ConnectPlusDBversion is
                            ' below the threshold for the two product names checked (1033 and
                            ' 1022). Otherwise it inserts one row per database, pairing
                            ' lastTimeStamp(i) with connect_db_list(i), so lastTimeStamp must have
                            ' at least as many entries as connect_db_list.
                            If objConnect.GetValueFromTbl("SELECT COUNT(*)  AS A FROM SYS.TABLES WHERE NAME ='LASTRESTORETIMESTAMP'", Nothing, True) = 0 Or (SOLBENIA_ProductName = "RPOS7" And ConnectPlusDBversion < 1033) Or (SOLBENIA_ProductName = "RPOS6.5" And ConnectPlusDBversion < 1022) Then
                                log.Info("POst Restore timestamp posting done by Instlaller due to anyone of following reason. LASTRESTORETIMESTAMP Table not exists OR Not a suitable version of base product" & ChrW(160) & " ")
                                log.Info("ConnectPlusDBversion :" & ConnectPlusDBversion)
                                ConnectPlusrestore1.postRestoredtimeStamp(ConnectPlusReqId, lastTimeStamp, connect_db_list)
                            Else
                                log.Info("LASTRESTORETIMESTAMP Table exists ")
                                For i = 0 To connect_db_list.Count - 1
                                    objConnect.ExecuteQry("INSERT INTO LASTRESTORETIMESTAMP(CONNECTPLUSREQID, lastTimeStamp, DBNAME) VALUES('" & Replace(CStr(ConnectPlusReqId), "'", "''") & _
                                                        "', '" & Replace(lastTimeStamp(i), "'", "''") & "', '" & Replace(connect_db_list(i).DBName, "'", "''") & "')", Nothing, True, "")
                                Next
                                log.Info("Insert into LASTRESTORETIMESTAMP Table ")
                            End If
                            objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "CLOUD_TS_UPDATE_SUCCESS", "Cloud timestamp update success")
                            log.Info("Last time posted.")

                            lblConnect.Text = "Please wait... Your cloud data is getting verified.!"
                            System.Windows.Forms.Application.DoEvents()
                            log.Info("ExecureStart DashBoard started. ")
                            ' ExecuteStartDashBoard runs before reseeding begins.
                            ExecuteStartDashBoard()
                            log.Info("ExecureStart DashBoard Completed..")
                            objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "TABLE_DATA_RESEED_STARTED", "Table data reseed started")

                            ' Reseeds every restored database. The first failure shows a message
                            ' and ends the process with Status left at 8, and the welcome step has
                            ' no resume branch for 8.
                            Try
                                For Each connectlist As ConnectPlusRestore.DbList In connect_db_list
                                    log.Info("Reseeding for  " & connectlist.DBName)
                                    doReseed(connectlist.DBName)
                                Next
                            Catch ex As Exception
                                MessageBox.Show("Reseeding the database failed.", "EvveVo DataLocker")
                                End
                            End Try
                            objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "TABLE_DATA_RESEED_COMPLETED", "Table data reseed completed")
                            pnlconnectPLus.Visible = True
                            lblconnectPlusSts.Visible = False
                            Exit Do
                        Else
                            Dim option1 As MsgBoxResult
                            option1 = MessageBox.Show("Please check your internet connection and try again.!", "WebInstaller", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question)
                            WriteSetupLog("I", "Internet not available.", "", "", True)
                            If option1 <> MsgBoxResult.Retry Then
                                End
                            End If
                        End If
                    Loop
                End If
                ' Status 9 is written after every Bizinfo run, whether or not it was a restore.
                WriteIniValue(Environment.CurrentDirectory & "\status.ini", "LOCAL", "Status", 9)
                log.Info("Reseeding completed.")

                If isconnectplus_restore = True Then
                    objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "DATA_LOCKER_SERVICE_INSTALLATION_STARTED", "Data locker service installation started")
                    Dim ConnectPlusDBConn As New clsDBConn
                    ' The main database name is read from localdata.ini and decrypted before
                    ' connecting.
                    ConnectPlusDBConn.DBConnection(fndecript(ReadIniValue(InstallationPath & _
                                                "\localdata.ini", "LOCAL",
                                                       "MainDB"), "<encryption-key>"), "Fiduciary")
                    Dim params As Dictionary(Of String, String) = New Dictionary(Of String, String)
                    params.Add("@ADDON_CODE", "706")
                    params.Add("@ENABLESTATE", "1")
                    Dim out_params As Dictionary(Of String, String) = New Dictionary(Of String, String)
                    out_params.Add("@RESULT", "")
                    log.Info("Execute procedure SP_ENABLE_ADDON started.")
                    ' Calls SP_ENABLE_ADDON with addon code 706, enable state 1 and a timeout
                    ' value of 3000. Its @RESULT output is a code and a message joined by ##;
                    ' "1##done" splits into "1" and "done". Code 1 means success. Any other code
                    ' logs and posts the message and ends the process. A result without ## gives a
                    ' one-element array, so reading outParams(1) throws into the outer Catch.
                    ConnectPlusDBConn.ExecuteStoredProcedure("SP_ENABLE_ADDON", params, out_params, 3000)
                    Dim strOutParam As String = out_params("@RESULT")
                    log.Info("Execute procedure SP_ENABLE_ADDON completed.")
                    Dim outParams As String() = Split(strOutParam, "##")
                    If outParams(0) = "1" Then 'Success
                        log.Info("Stored Procedure SP_ENABLE_ADDON Executed Successfully")
                    Else
                        log.Info("Stored Procedure SP_ENABLE_ADDON Not Executed - " & outParams(1))

                        Dim strErrMsg As String = " SP_ENABLE_ADDON stored procedure execution failed. Message : " & outParams(1)
                        postToCRM.postError(strErrMsg, PostIssuesToSAM.severity.High, PostIssuesToSAM.priority.High, "PENDING DEVELOPER")
                        MsgBox("Datalocker schema provisioning failure." & ChrW(160) & " [Info: SP_ENABLE_ADDON stored procedure execution failed]. Please verify the setup log for more information", MsgBoxStyle.Information)
                        End
                    End If

                    log.Info("Executing med_shop_mast update")

                    ExecuteLicenseInfo()
                    log.Info("Executing med_shop_mast process completed")
                    pnlConnectPlusDBrestoration.Visible = False
                    ' The sync service is installed and started as Automatic only if its
                    ' executable was deployed. Otherwise this is logged and the restore still goes
                    ' on.
                    If System.IO.File.Exists(InstallationPath & "\ConnectPlusWebSync.exe") Then
                        callbackupandrestoreinstallation()
                        log.Info("Starting the service...")
                        StartupType = "Automatic"
                        StartService(ServiceName)
                        log.Info("Service started..")
                    Else
                        log.Info("ConnectPlusWebSync.exe is not present. Installation is not done.")
                    End If

                    If System.IO.File.Exists(InstallationPath & "\websync\connectplusDP.exe") Then
                        ' Starts the executable minimized without waiting for it. The path is
                        ' wrapped in quotes so spaces in it still work.
                        Shell(Chr(34) & InstallationPath & "\websync\connectplusDP.exe" & Chr(34), AppWinStyle.MinimizedFocus, False, -1)
                    Else
                        log.Info("connectplusDP.exe is not present. Installation is not done.")
                    End If

                    Try
                        log.Info("Shrink database started")
                        ' Shrinks each restored database while connected to master. The name is
                        ' wrapped in brackets with any ] doubled. A failure is only logged, and
                        ' the databases left in the loop are skipped.
                        For Each connectdblst As DbList In connect_db_list
                            Dim shrinkDBConn As New clsDBConn
                            shrinkDBConn.DBConnection("master", "Fiduciary")
                            WriteSetupLog("I", "Dbcc shrink  " & connectdblst.DBName, "", "", True)
                            shrinkDBConn.ExecuteQry("DBCC SHRINKDATABASE" & "([" & Replace(connectdblst.DBName, "]", "]]") & "])", Nothing, True, "")
                        Next
                        log.Info("Databases shrinked.")
                    Catch ex As Exception
                        log.Info("Databases shrinked Error.")
                    End Try
                    ' The last two milestones close the restore on the server side.
                    objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "DATA_LOCKER_SERVICE_INSTALLATION_COMPLETED", "Data locker service installation completed")
                    objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "RESTORE_COMPLETED", "Restore completed")
                End If
                ' Marks the run as completed in localdata.ini.
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "running", fnencrypt("completed", ""))
                Dim Errorlist(2) As String

                Dim obj As New clsDBConn
                obj.DBConnection(baseDbName, "Fiduciary")
                ' For non-restore installs, the admin user row for product code 703 is deleted and
                ' then inserted again, so repeated runs leave one row for user 1 instead of
                ' duplicates.
                If isconnectplus_restore = False Then
                    obj.ExecuteQry("Delete from med_addon_lic_user_dtl where prod_code=703 and user_code= '1'", Nothing, True, "")
                    obj.ExecuteQry("insert into med_addon_lic_user_dtl (prod_code,user_code,user_name,user_identity,active) values(703,'1','admin','<ADMIN_USER_IDENTITY>',1)", Nothing, True, "")
                End If
                ' The optional web reporter is installed only when its setup exe is in the browse
                ' folder. First the named server process is force-killed, waiting up to 100
                ' seconds for taskkill, and the reporter is stopped. When the exe is missing, its
                ' name goes into Errorlist.
                If File.Exists(txtbrowse.Text + "\web_reporter.exe") Then
                    PnlWebreporter.Visible = True
                    Set_disableButton(cmdNext)
                    System.Windows.Forms.Application.DoEvents()
                    log.Info("Webreported installation started.")
                    Shell("taskkill /F /IM tomcat5w.exe", AppWinStyle.Hide, True, 100000)
                    stop_WebReporter()
                    InstallEasy_PrintandWebReporter(txtbrowse.Text + "\web_reporter.exe", False)
                    log.Info("Webreporter installation completed.")
                Else
                    Errorlist(1) = "Smart Reports [WebReports]"
                End If
                Dim Wrninglist As String
                If Errorlist.Count > 0 Then
                    For i As Integer = 0 To Errorlist.Count - 1
                        If Wrninglist <> "" Then
                            Wrninglist = Wrninglist & ", " & Errorlist(i)
                        Else
                            Wrninglist = Errorlist(i)
                        End If
                    Next
                End If

                ' Hides the reporter panel, turns Next and Start back on, hides Prev, marks the
                ' restore completed in localdata.ini when restoring, and moves to the loadprod
                ' page.
                PnlWebreporter.Visible = False
                Set_enableButton(cmdNext)
                If isconnectplus_restore = True Then
                    WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ConnectPlusInstallationStatus", "completed")
                End If
                System.Windows.Forms.Application.DoEvents()
                Set_enableButton(cmdStart)
                cmdPrev.Visible = False
                log.Info("Installation completed.")
                initPage("loadprod", 6)
            ElseIf insState = "uninstall" Then
                ' On the uninstall page, Next hands over to callUnInstaller.
                callUnInstaller()
            ElseIf insState = "loadprod" Then

                ' Demo installs record the path and product in webinstallerdemo.ini next to the
                ' installer. Yes starts the demo executable with the argument webinstaller and
                ' exits the installer; No starts the product directly.
                If demopos Then
                    WriteIniValue(AppDomain.CurrentDomain.BaseDirectory & "webinstallerdemo.ini", "details", "InstallationPath", InstallationPath)
                    WriteIniValue(AppDomain.CurrentDomain.BaseDirectory & "webinstallerdemo.ini", "details", "InstalledProduct", SOLBENIA_ProductName)

                    Dim option2 As MsgBoxResult
                    option2 = MessageBox.Show("Do you wish to show product demonstration to the customer now ?", "Instant product demonstration", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

                    If option2 = MsgBoxResult.No Then
                        startProduct()
                    ElseIf option2 = MsgBoxResult.Yes Then
                        Process.Start(AppDomain.CurrentDomain.BaseDirectory & "WebinstallerDemo.exe", "webinstaller")
                        Application.Exit()
                    End If

                Else

                    startProduct()

                End If

            End If
        Catch ex As Exception
            ' Any exception is logged under the form and method name and not rethrown, so the
            ' wizard stays on its current page.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "Button2_Click", True)
        End Try
    End Sub

End Class
