' Reads product, customer and version details from a restored database, turns the stored version
' into the form the license web service expects, and asks that service for the matching setup
' download link. getVersion picks its queries by SOLBENIA_ProductName: non-DE6 products use
' VersionCheck, getVerticalName, getLastTransactionDetails and getServerOrclient, while DE6 uses
' DECustomerandShopInfo and DEVersionCheck. Each query helper runs one SQL statement against
' baseDbName through cdbObj.GetDataTableRestore and logs a failure instead of rethrowing it. The
' results are stored in shared form fields such as _custid, version, SetupLink and SetupName.
' client_installation reads SetupLink when it downloads, so getVersion has to run first;
' callUnInstaller launches the existing product's uninstaller or clears its leftover registry
' entry.
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports Microsoft.Win32
Imports System.ServiceProcess

Partial Public Class frmClientInsIp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the shared product fields from the restored database, normalises the version, then
    ''' queries the license service and stores the setup, print and web reporter links. Nothing here
    ''' is inside a Try until the web call, so a query helper that returned Nothing makes the For
    ''' Each over its Rows throw out of this method.
    ''' </summary>
    Public Sub getVersion()

        WriteSetupLog("I", "Get Version", "frmClientInsIp_Load", "getVersion")
        cdbObj.DBConnection("master", "Fiduciary")
        ' Both branches below replace this table before it is read, so these first rows are never
        ' used.
        Dim vchck As DataTable = VersionCheck()
        Dim product_code As String = ""
        _prdName = SOLBENIA_ProductName
        If (_prdName <> "DE6") Then
            vchck = VersionCheck()
            ' Each loop copies every row in turn, so the last row wins; with no rows the fields
            ' keep whatever they held before.
            For Each dr As DataRow In vchck.Rows
                _version = dr("msm_rcver").ToString()
                _custid = dr("msm_customerid").ToString()
                _customername = dr("MSM_SHOP_DEC_NAME").ToString()
            Next
            WriteSetupLog("I", "_version :" & _version, "frmRestoreDb")
            WriteSetupLog("I", "_custid :" & _custid, "frmRestoreDb")
            WriteSetupLog("I", "_customername :" & _customername, "frmRestoreDb")
            vchck = getVerticalName()
            For Each dr As DataRow In vchck.Rows
                _vertical = dr("mtm_type_name").ToString()
            Next
            WriteSetupLog("I", "_vertical :" & _vertical, "frmRestoreDb")
            vchck = getLastTransactionDetails()
            For Each dr As DataRow In vchck.Rows
                _lastTransactiondata = dr("MBH_BILL_DATE").ToString()
                _lastBillNo = dr("MBH_BILL_NO").ToString()
            Next
            WriteSetupLog("I", "_lastTransactiondata :" & _lastBillNo, "frmRestoreDb")
            vchck = getServerOrclient()
            ' counter_name is read without a filter, so _serverOrClient ends up holding the
            ' description of the last counter row returned.
            For Each dr As DataRow In vchck.Rows
                _serverOrClient = dr("cn_ctr_desc").ToString()
            Next
            WriteSetupLog("I", "_lastTransactiondata :" & _serverOrClient, "frmRestoreDb")
        Else
            vchck = DECustomerandShopInfo()
            For Each dr As DataRow In vchck.Rows
                ' Only non-blank columns overwrite the fields, so an empty value in the DE shop
                ' row leaves the earlier value in place.
                If dr("msm_customerid").ToString <> "" Then _custid = dr("msm_customerid").ToString
                If dr("MSM_SHOP_DEC_NAME").ToString <> "" Then _customername = dr("MSM_SHOP_DEC_NAME").ToString
                If dr("msm_vertical").ToString <> "" Then _vertical = dr("msm_vertical").ToString
            Next
            WriteSetupLog("I", "_custid :" & _custid, "frmRestoreDb")
            WriteSetupLog("I", "_customername :" & _customername, "frmRestoreDb")
            WriteSetupLog("I", "_vertical :" & _vertical, "frmRestoreDb")
            vchck = DEVersionCheck()
            For Each dr As DataRow In vchck.Rows
                _version = dr("GPC_CRNT_VERID").ToString()
            Next
            WriteSetupLog("I", "_version :" & _version, "frmRestoreDb")

            vchck = getLastTransactionDetails()

            For Each dr As DataRow In vchck.Rows
                _lastTransactiondata = dr("MBH_BILL_DATE").ToString()
                _lastBillNo = dr("MBH_BILL_NO").ToString()
            Next
            _serverOrClient = ""
            WriteSetupLog("I", "_lastBillNo :" & _lastBillNo, "frmRestoreDb")
            WriteSetupLog("I", "_lastTransactiondata :" & _lastTransactiondata, "frmRestoreDb")
        End If

        If (_version = "6589.0") Then
            _version = "6589"
        End If

        version = _version

        WriteSetupLog("I", "Changing the extracted version from server db to get matched with api version. ", "frmBrowseDb", "form loading")

        ' RPOS7 prefixes the stored value, e.g. "123" becomes "7.0.0.RC123", and sends product
        ' code 500.
        If (SOLBENIA_ProductName.ToUpper() = "RPOS7") Then
            WriteSetupLog("I", "Restored db is RPOS7", "frmBrowseDb")
            SOLBENIA_ProductName = "RPOS7"
            version = "7.0.0.RC" + version
            product_code = "500"
        ElseIf (SOLBENIA_ProductName.ToUpper() = "RPOS6.5") Then
            WriteSetupLog("I", "Restored db is RPOS6.5", "frmBrowseDb")
            ' Splits into major and minor, e.g. "6589.12" gives major "6589" and minor "12".
            Dim rpos_version() As String = version.Split(".")
            Dim major As String = rpos_version(0)
            Dim minor As String = ""
            ' A version without a dot has no second element; the out-of-range exception is
            ' swallowed and minor stays empty.
            Try
                minor = rpos_version(1)
            Catch ex As Exception

            End Try
            For i As Integer = 0 To major.Length() + 1 Step 1
                If (i Mod 2 = 1) Then
                    major = major.Insert(i, ".")
                End If
            Next
            version = major
            If minor <> "" Then version += "_" & minor
            product_code = "500"
        Else
            WriteSetupLog("I", "Restored db is DE", "frmBrowseDb")

            Dim version_parts As String = version.Substring(0, 4)

            For iterator As Integer = 0 To version_parts.Length() + 1 Step 1
                If (iterator Mod 2 = 1) Then
                    version_parts = version_parts.Insert(iterator, ".")
                End If
            Next
            version = version_parts
            product_code = "200"
        End If
        custId = _custid
        WriteSetupLog("I", "Version: " & version & "Customer Id: " & _custid, "frmClientInsIp_Load", "getVersion")
        Dim Url As String = serverPath & "/license_module/get_latest_version_url.php?"
        Try
            ' The query string carries the customer id, the product code (500 for RPOS, 200 for
            ' DE) and the dotted version.
            Dim parameters As String = "customer_id=" & _custid & "&product_code=" & product_code & "&version=" & version
            WriteSetupLog("I", "sam url : " & Url & parameters, "frmBrowseDb")
            Dim response As String = WebRequest_overrided(Url & parameters, "GET", "", "")
            WriteSetupLog("I", "sam response : " & response, "frmBrowseDb")
            ' The response must be a JSON object with a "status" token. On "success", the url,
            ' web_reporter_path and easy_print_path tokens are read.
            Dim json As JObject = JsonConvert.DeserializeObject(Of JObject)(response)
            If json.SelectToken("status") = "success" Then
                SetupLink = json.SelectToken("url").ToString
                ' SetupName is the last "/" segment of the link, e.g. ".../setups/pos.zip" gives
                ' "pos.zip".
                SetupName = SetupLink.Split("/")(SetupLink.Split("/").Length - 1)
                web_ReporterLink = json.SelectToken("web_reporter_path").ToString
                print_link = json.SelectToken("easy_print_path").ToString
                WriteSetupLog("I", "Setup Link " & SetupLink, "frmBrowseDb", "form loading")
                WriteSetupLog("I", "Print Link " & print_link, "frmBrowseDb", "form loading")
                WriteSetupLog("I", "Web Reporter Link " & web_ReporterLink, "frmBrowseDb", "form loading")
            Else
                ' Any status other than "success" shows the service's message, and SetupLink keeps
                ' its previous value.
                Dim msg As String = json.SelectToken("message")
                WriteSetupLog("I", "Sam status " & msg, "frmBrowseDb", "form loading")
                MsgBox("Unable to fetch product setup link.!" & vbNewLine & "EvveVo CRM response : " & msg, MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ' Network errors, a non-JSON reply or a missing token all end here with only a message
            ' box, and the link fields stay unchanged.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the default shop row for non-DE6 products. When the query throws, the failure is
    ''' logged and the function ends without a Return, so the caller gets Nothing; every helper
    ''' below behaves the same way.
    ''' </summary>
    Function VersionCheck() As DataTable
        Try
            WriteSetupLog("Version Check", "frmClientInsIp_Load", "VersionCheck", "")
            Dim dtTableNames As DataTable = New DataTable
            ' For DE6 this runs the same product-config query as DEVersionCheck.
            If SOLBENIA_ProductName <> "DE6" Then
                dtTableNames = cdbObj.GetDataTableRestore("select msm_rcver,msm_customerid,MSM_SHOP_DEC_NAME from MED_SHOP_MAST where MSM_DEFAULT=1", baseDbName)
            Else
                dtTableNames = cdbObj.GetDataTableRestore("select GPC_CRNT_VERID from solbenia_product_config", baseDbName)
            End If
            Return dtTableNames
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for versioncheck", "frmRestoreDb", "VersionCheck")
        End Try
    End Function


    ''' <summary>
    ''' Reads the current version id of a DE database from solbenia_product_config; getVersion takes
    ''' the last row's GPC_CRNT_VERID.
    ''' </summary>
    Function DEVersionCheck() As DataTable
        Try
            WriteSetupLog("I", "DEVersionCheck", "frmRestoreDb")
            Dim dtTableNames As DataTable = New DataTable
            dtTableNames = cdbObj.GetDataTableRestore("select GPC_CRNT_VERID from solbenia_product_config", baseDbName)
            Return dtTableNames
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for DEVersionCheck", "frmRestoreDb", "DEVersionCheck")
        End Try
    End Function

    ''' <summary>
    ''' Reads customer id, shop name and vertical from the default shop row, the DE counterpart of
    ''' VersionCheck plus getVerticalName.
    ''' </summary>
    Function DECustomerandShopInfo() As DataTable
        Try
            WriteSetupLog("I", "DECustomerandShopInfo", "frmRestoreDb")
            Dim dtTableNames As DataTable = New DataTable
            dtTableNames = cdbObj.GetDataTableRestore("select msm_customerid,MSM_SHOP_DEC_NAME,msm_vertical from MED_SHOP_MAST where MSM_DEFAULT=1", baseDbName)
            Return dtTableNames
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for DECustomerandShopInfo", "frmRestoreDb", "DECustomerandShopInfo")
        End Try
    End Function

    ''' <summary>
    ''' Reads MSM_TOTAL_NCL from the default shop row; failures are logged under the
    ''' DECustomerandShopInfo label.
    ''' </summary>
    Function GetServerInformation() As DataTable
        Try
            WriteSetupLog("I", "GetServerInformation", "frmRestoreDb")
            Dim dtTableNames As DataTable = New DataTable
            dtTableNames = cdbObj.GetDataTableRestore("select MSM_TOTAL_NCL from med_shop_mast where MSM_DEFAULT=1", baseDbName)
            Return dtTableNames
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for DECustomerandShopInfo", "frmRestoreDb", "DECustomerandShopInfo")
        End Try
    End Function
    ''' <summary>
    ''' Reads the system name of the counter whose code is 'SERVE'; failures are logged under the
    ''' DECustomerandShopInfo label.
    ''' </summary>
    Function GetSystemName() As DataTable
        Try
            WriteSetupLog("I", "GetSystemName", "frmRestoreDb")
            Dim dtTableNames As DataTable = New DataTable
            dtTableNames = cdbObj.GetDataTableRestore("select  cn_sys_name from counter_name where cn_ctr_code = 'SERVE'", baseDbName)
            Return dtTableNames
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for DECustomerandShopInfo", "frmRestoreDb", "DECustomerandShopInfo")
        End Try
    End Function

    ''' <summary>
    ''' Returns every active type name; getVersion keeps the last one as the vertical.
    ''' </summary>
    Function getVerticalName() As DataTable
        Try
            WriteSetupLog("I", "getVerticalName", "frmRestoreDb")
            Dim dtTableNames As DataTable = New DataTable
            dtTableNames = cdbObj.GetDataTableRestore("select mtm_type_name from med_type_master where mtm_type_active='Y'", baseDbName)
            Return dtTableNames
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for getVerticalName", "frmRestoreDb", "getVerticalName")
        End Try
    End Function


    ''' <summary>
    ''' Returns at most one bill, the one with the highest bill number, not necessarily the latest
    ''' bill date.
    ''' </summary>
    Function getLastTransactionDetails() As DataTable
        Try
            WriteSetupLog("I", "getLastTransactionDetails", "frmRestoreDb")
            Dim dtTableNames As DataTable = New DataTable
            dtTableNames = cdbObj.GetDataTableRestore("select TOP 1 MBH_BILL_DATE,MBH_BILL_NO from med_bill_hdr order by MBH_BILL_NO desc", baseDbName)
            Return dtTableNames
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for getLastTransactionDetails", "frmRestoreDb", "getLastTransactionDetails")
        End Try
    End Function


    ''' <summary>
    ''' Returns every counter description, with no condition on counter code.
    ''' </summary>
    Function getServerOrclient() As DataTable
        Try
            WriteSetupLog("I", "getServerOrclient", "frmRestoreDb")
            Dim dtTableNames As DataTable = New DataTable
            dtTableNames = cdbObj.GetDataTableRestore("SELECT cn_ctr_desc FROM counter_name", baseDbName)
            Return dtTableNames
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for getServerOrclient", "frmRestoreDb", "getServerOrclient")
        End Try
    End Function

    ''' <summary>
    ''' Launches the installed product's uninstaller if its _uninst folder exists. Otherwise it
    ''' deletes the product's path value from the registry and tells the user to retry. Both
    ''' successful paths end the whole application with End.
    ''' </summary>
    Private Sub callUnInstaller()
        WriteSetupLog("I", "Calling Uninstaller", "frmClientInsIp_Load", "callUnInstaller")

        Try
            ' Maps the product to the registry value name used below; an unrecognised product
            ' leaves Product_Apppath at its earlier value.
            If SOLBENIA_ProductName = "RPOS7" Then

                Product_Apppath = "RPOS7PATH"
            ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                Product_Apppath = "RPOSPATH"
            ElseIf SOLBENIA_ProductName = "DE6" Then
                Product_Apppath = "DEPATH"
            End If

            If IO.Directory.Exists(installedPathOfProduct & "\_uninst\") Then
                Dim directory As New DirectoryInfo(installedPathOfProduct & "\_uninst\")
                For Each F As FileInfo In directory.GetFiles

                    ' Picks the first executable whose name contains "UNINS" and not "OLD",
                    ' ignoring case.
                    If F.Extension.ToUpper() = ".EXE" And F.Name.ToUpper().Contains("UNINS") And Not F.Name.ToUpper().Contains("OLD") Then

                        ' Starts the uninstaller hidden and silent without waiting for it; the End
                        ' that follows terminates this application immediately.
                        Call Shell(Chr(34) & F.FullName & Chr(34) & " /SILENT" & " /SUPPRESSMSGBOXES", AppWinStyle.Hide, False)

                        End
                    End If
                Next
            Else
                ' With no uninstaller folder, the stale install is treated as half-removed. The
                ' value named by Product_Apppath is deleted from HKCU Software\EvveVo, and the
                ' subkey is opened writable so that delete is allowed.
                flg = True
                Dim delAppPath As RegistryKey
                delAppPath = Registry.CurrentUser.OpenSubKey("Software\EvveVo", True)

                If (Not delAppPath Is Nothing) Then
                    delAppPath.DeleteValue(Product_Apppath)
                End If

                MsgBox("Previous Un-installation was incomplete. Now system identified the pending app information and clread the same. Please retry the installation.", MsgBoxStyle.Critical)
                End
            End If


        Catch ex As Exception
            ' Only a "File not found" message stops the application; any other error, including a
            ' missing registry value on delete, is logged and the method returns normally.
            If ex.Message.Contains("File not found") Then

                MsgBox("Previous Un-installation was incomplete. Un-Installer not found in the existing Path.", MsgBoxStyle.Critical)
                End
            Else
                WriteSetupLog("E", ex.Message, "frmSetupWizard", "callUnInstaller")
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Installs the product on this machine by one of three routes: from a
    ''' CLIENT_INSTALL_SOLBENIA.zip in the current directory, by downloading the setup from
    ''' SetupLink, or from a setup file the user chose. Exceptions are logged only, so the user sees
    ''' no message from this level.
    ''' </summary>
    Public Sub client_installation()
        Try

            WriteSetupLog("I", "Client Installation.", "frmClientInsIp_Load", "client_installation")
            WriteSetupLog("I", "Initialising Values", "frmClientInsIp_Load", "client_installation")
            INIT_VALUES()
            showStatusMessage("Installation process started.")

            ' A zip beside the running program marks a client install copied from the server,
            ' handled by call_Reinstall_or_Clientinstall.
            If IO.File.Exists(Environment.CurrentDirectory & "\CLIENT_INSTALL_SOLBENIA.zip") Then
                WriteSetupLog("I", "Copied the setup blob to client machine from server at " & InstallationPath, "frmClientInsIp_Load", "client_installation")
                WriteSetupLog("I", "Calling call_Reinstall_or_Clientinstall", "frmClientInsIp_Load", "client_installation")
                call_Reinstall_or_Clientinstall("Clientinstall")
                ' In live mode the uninsevl.txt marker in the install folder is removed; a failed
                ' delete is ignored so installation still reports success.
                If (EvaluationMode = "live") Then
                    Try
                        If File.Exists(InstallationPath & "\uninsevl.txt") Then
                            File.Delete(InstallationPath & "\uninsevl.txt")
                        End If
                    Catch ex As Exception
                    End Try
                End If
                WriteSetupLog("I", "Extraction and Installation Completed.", "frmClientInsIp_Load", "client_installation")
                showStatusMessage("Installation Completed.")
                ' Switches the form to its completion state: panels hidden, background replaced,
                ' and the two buttons relabelled "Finish" and "Restart now".
                HideAllPanels()

                Set_enableButton(btnProceed)
                Set_enableButton(cmdPrev)

                Me.BackgroundImage = My.Resources.Complete
                WriteSetupLog("I", "Product Installed.", "frmClientInsIp_Load", "client_installation")
                btnProceed.Text = "Finish"
                cmdPrev.Text = "Restart now"
                showStatusMessage("Installation Completed.")

            ElseIf Not IO.File.Exists(Environment.CurrentDirectory & "\CLIENT_INSTALL_SOLBENIA.zip") Then
                WriteSetupLog("I", "Have to download the pos setup file.", "frmClientInsIp_Load", "client_installation")
                If SOLBENIA_ProductName = "RPOS7" Then
                    ' The install folder is a product-specific subfolder of the browsed path, e.g.
                    ' "D:\Apps" becomes "D:\Apps\EvveVoRPOS7".
                    restoreInstallPath = txtBrowse.Text & "\EvveVoRPOS7"
                ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                    restoreInstallPath = txtBrowse.Text & "\EvveVoRPOS6"
                Else
                    restoreInstallPath = txtBrowse.Text & "\EvveVoDE"
                End If
                InstallationPath = restoreInstallPath

                WriteSetupLog("I", "Installation Path " & InstallationPath, "frmClientInsIp_Load", "client_installation")

                ' Stops before any download or install when the drive check fails, leaving only
                ' the status message.
                If IsShortOfSpace Then
                    showStatusMessage("Selected drive doesn't have sufficient space. Minimum free drive space required atleast 5 GB to continue the installation")
                    Return
                End If

                ' Without a user-supplied setup, the progress is reported to the CRM and the
                ' download panel is shown. An empty SetupLink (getVersion got no success reply)
                ' ends the application after telling the user.
                If is_ihavesetup_enabled = False Then
                    ' download the setup from web server.
                    doPOSTtoCRM(60, "ReInstall- Client Installation. Have to download setup File.")
                    WriteSetupLog("I", "Download setup starting", "frmClientInsIp_Load")
                    downloadPanel.Visible = True
                    pgNTinsContious.Visible = True
                    WriteSetupLog("Download product for installation at " & InstallationPath, "frmClientInsIp_Load")
                    If SetupLink = "" Then
                        MsgBox("The server version " & version & " is not available for download right now. If you have the setup in local machine, kindly browse and proceed the same.", MsgBoxStyle.Information)
                        End
                    End If

                    ' Downloads into restoreInstallPath, which equals InstallationPath at this
                    ' point.
                    downloadProduct(restoreInstallPath)
                Else
                    ' do the installation with the given setup.
                    If baseSetupFilePath = "" Then
                        ' Shows the setup chooser again and re-enables Proceed so the user can
                        ' pick a file and retry.
                        chkDownload.Visible = True
                        cmdSelectPOS.Visible = True
                        Set_enableButton(btnProceed)

                        MsgBox("Pos Setup path cannot be empty. Please choose setup path.", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                    doPOSTtoCRM(60, "ReInstall- Client Installation. Have a setup File.")

                    WriteSetupLog("calling installation", "frmClientInsIp_Load")
                    WriteSetupLog("I", "Already Have setup so start installation with  " & baseSetupFilePath, "frmClientInsIp_Load")
                    ' Runs the installation directly from the chosen local setup file.
                    installationType(baseSetupFilePath)
                    WriteSetupLog("Installation Completed.", "frmClientInsIp_Load")
                    WriteSetupLog("I", "Installation completed", "frmClientInsIp_Load")
                    WriteSetupLog("Installation completed", "frmClientInsIp_Load")
                End If
            End If

        Catch ex As Exception
            ' Errors from any branch land here and are written to the setup log with the method
            ' name.
            WriteSetupLog("E", ex.Message, "frmClientInsIp_Load", "client_installation")
        End Try

    End Sub


End Class
