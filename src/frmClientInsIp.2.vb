' Runs the client-side reinstall wizard against a database server that is already set up. On load
' the form resets its buttons and panels, and it picks which progress bar and label the shared prg
' and lblprg references point to. Test Connection opens cdbObj against the server's master
' database and lists which known product databases exist there. The single btnProceed button then
' works as a state machine keyed on its caption: Next, Confirm, Install, with a Download & Install
' / Install SQL detour when SQL is missing, and Finish. Module-level state (cdbObj,
' SOLBENIA_ProductName, baseDbName, Product_Apppath, prg, lblprg) carries values between handlers,
' so Test Connection must succeed before Next can work.
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Management
Imports Newtonsoft.Json
Partial Public Class frmClientInsIp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the wizard on its first panel each time the form loads and chooses the progress
    ''' controls from sqlinstalled before any download or install code uses them.
    ''' </summary>
    Private Sub frmClientInsIp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        WriteSetupLog("I", "Form client Installation IP loaded.", "frmClientInsIp_Load", "", True)


        ' btnProceed stays disabled until btnTestConnection_Click finds at least one product
        ' database; cmdPrev is disabled and then re-enabled, so it ends up enabled.
        Set_disableButton(btnProceed)
        Set_disableButton(cmdPrev)
        Set_enableButton(cmdBrowse)
        Set_enableButton(cmdPrev)
        ' sqlsetupPath starts as the working directory; the Download & Install branch passes it to
        ' downloadSql as the download location.
        sqlsetupPath = System.Environment.CurrentDirectory
        ' A leftover client archive in the working directory is deleted on every load.
        If File.Exists(System.Environment.CurrentDirectory + "\CLIENT_INSTALL_SOLBENIA.zip") Then
            File.Delete(System.Environment.CurrentDirectory + "\CLIENT_INSTALL_SOLBENIA.zip")
        End If
        WriteSetupLog("I", "Sql Setup Path " + sqlsetupPath, "frmClientInsIp_Load", "", True)

        HideAllPanels()
        pnlSvrPrdInfo.Visible = True
        ' prg and lblprg are shared references, not copies of the controls: when SQL is missing
        ' they target the SQL download bar, and the proceed handler later points them back at the
        ' overall bar.
        If sqlinstalled = 0 Then
            WriteSetupLog("I", "Sql is not installed in this machine.", "frmClientInsIp_Load", "", True)
            prg = PrgsBarSql
            lblprg = lblSqlDownloadSts
        Else
            WriteSetupLog("I", "Sql is installed in this machine.", "frmClientInsIp_Load", "", True)
            prg = pBarTotalProgress
            lblprg = lbldownloadsts
        End If

        Set_enableButton(btnTestConnection)
        ' Three helper processes are passed to killApp by name on every load.
        killApp("solbeniaWNSClient")
        killApp("DatabaseBackup")
        killApp("BackRest")
    End Sub

    ''' <summary>
    ''' Builds a new cdbObj on each click; the Next branch of btnProceed_Click later reuses this
    ''' connection object for its client-name lookup.
    ''' </summary>
    Private Sub btnTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConnection.Click
        Try
            Set_disableButton(btnProceed)
            cdbObj = New clsDBConn
            srvr_ip = txtserverip.Text

            ' Unbinding clears the product list from any earlier test, so a server change cannot
            ' leave stale choices.
            cmbPrdAvailableList.DataSource = Nothing
            If srvr_ip = "" Then
                showStatusMessage("Please enter Server IP...")
                Exit Sub
            End If

            If txtClientName.Text.Trim = "" Then
                showStatusMessage("Please enter client name")
                Exit Sub
            End If
            WriteSetupLog("I", "Serve Ip : " & srvr_ip & "client Name: " & txtClientName.Text, "frmClientInsIp_Load", "btnTestConnection_Click", True)

            showStatusMessage("Plese wait establishing connectivity to server..")
            ' Rejects an entry that matches this machine's own address from getIP() after
            ' trimming, because the client must point at a separate server.
            If Trim(getIP() & "") = Trim(srvr_ip) Then
                MsgBox("Invalid IP." & vbNewLine & "as entered IP is connecting to local machine. Which is invalid. Therefore enter a valid server name (or) IP address of the  Server.", MsgBoxStyle.Critical, SOLBENIA_ProductName + "..")
                WriteSetupLog("I", "Invalid IP." & vbNewLine & "as entered IP is connecting to local machine. Which is invalid. Therefore enter a valid server name (or) IP address of the " & SOLBENIA_ProductName & " Server.", "", "", True)

                Exit Sub
            End If
            If cdbObj.testConnectionForClient("master", srvr_ip) = True Then
                _serverVersion = cdbObj.GetValueFromTbl("SELECT @@VERSION", Nothing, True)
                WriteSetupLog("I", "Server Sql version " & _serverVersion, "", "", True)

                WriteSetupLog("I", "Test connection is success.", "frmClientInsIp_Load", "btnTestConnection_Click", True)

                Dim sqlcmd As String
                sqlcmd = "select name as dbname from sys.databases"
                Dim dt As DataTable
                dt = cdbObj.GetDataTable(sqlcmd, Nothing)
                Dim lstDbNames As List(Of String)
                lstDbNames = New List(Of String)
                ' Each database name is upper-cased and compared with three known names, and each
                ' match adds its display label; other databases are ignored. For example, a server
                ' holding two of the three known databases yields a two-item list in sys.databases
                ' row order.
                For Each r As Object In dt.Rows
                    If r("dbname").ToString.ToUpper = "RPOS7" Then
                        lstDbNames.Add("RPOS7")
                    ElseIf r("dbname").ToString.ToUpper = "MEDISHOPDB" Then
                        lstDbNames.Add("RPOS6.5")
                    ElseIf r("dbname").ToString.ToUpper = "RAYMEDI" Then
                        lstDbNames.Add("DE6")
                    End If
                Next
                ' The list is bound before the count check, so an empty result also leaves the
                ' combo empty.
                cmbPrdAvailableList.DataSource = lstDbNames

                If lstDbNames.Count = 0 Then
                    WriteSetupLog("I", "Server machine does not have any product get installed.", "frmClientInsIp_Load", "btnTestConnection_Click", True)
                    showStatusMessage("Server does not contain any of the products get installed.")
                    Exit Sub
                End If
                cmbPrdAvailableList.Visible = True
                lblSelectPrd.Visible = True
                showStatusMessage("Please Select the product.")

                Set_enableButton(btnProceed)
            Else
                showStatusMessage("Enter valid IP Address or please check the connection to the server and click ""Test Connection""")
                WriteSetupLog("I", "Enter valid IP Address or please check the connection to the server and click ""Test Connection""", "frmClientInsIp_Load", "btnTestConnection_Click", True)
            End If
        Catch ex As Exception
            ' Only messages containing SqlClient's "error: 26" text raise a message box; other
            ' exceptions end the click with no message and Proceed left disabled.
            If ex.Message.Contains("error: 26") Then
                MsgBox("Enter valid IP Address or please check the connection to the server and click ""Test Connection""")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The button caption selects the step, and each branch sets the caption for the next step:
    ''' Next leads to Confirm (or Download &amp; Install), Confirm leads to Install, Install SQL
    ''' leads to Confirm, and Finish exits.
    ''' </summary>
    Private Sub btnProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProceed.Click
        If btnProceed.Text.ToUpper = "NEXT" Then
            WriteSetupLog("I", "Button Click Next.", "frmClientInsIp_Load", "btnProceed_Click", True)
            ServerType = "C"
            client_name = txtClientName.Text
            selectedPrdToInstall = cmbPrdAvailableList.Text

            ' Maps the chosen display label back to the database name and to the registry value
            ' name that ChecKoldinstallation reads through Product_Apppath; the match ignores
            ' case.
            Select Case selectedPrdToInstall.ToString.ToUpper
                Case "RPOS7"
                    SOLBENIA_ProductName = "RPOS7"
                    baseDbName = "RPOS7"
                    Product_Apppath = "RPOS7PATH"
                Case "RPOS6.5"
                    SOLBENIA_ProductName = "RPOS6.5"
                    baseDbName = "MEDISHOPDB"
                    Product_Apppath = "RPOSPATH"
                Case "DE6"
                    SOLBENIA_ProductName = "DE6"
                    baseDbName = "RAYMEDI"
                    Product_Apppath = "DEPATH"
            End Select
            Dim clntFieldName
            If SOLBENIA_ProductName = "RPOS6.5" Then
                clntFieldName = "CN_CTR_TAG"
            ElseIf SOLBENIA_ProductName = "RPOS7" Then
                clntFieldName = "CN_ACTIVE"
            End If

            If SOLBENIA_ProductName <> "DE6" Then
                ' Looks up the typed client in counter_name inside the chosen product database
                ' using db..table naming, and skips the 'SERVE' row. Apostrophes are doubled so
                ' that a name such as O'Neil goes into the literal as O''Neil.
                Dim ExistCountCnName = cdbObj.GetValueFromTbl("select " & clntFieldName & " from " & baseDbName & "..counter_name where cn_ctr_code <> 'SERVE' and cn_ctr_code = '" & client_name.Replace("'", "''") & "'", Nothing, True)

                ' The two counter-based products read different flag columns, and their blocking
                ' value differs: one blocks on "Y" in CN_ACTIVE, the other on "N" in CN_CTR_TAG.
                If UCase(ExistCountCnName) = "Y" And SOLBENIA_ProductName = "RPOS7" Then
                    showStatusMessage("The client name is already existing.Please provide another name.")
                    Exit Sub
                End If
                If UCase(ExistCountCnName) = "N" And SOLBENIA_ProductName = "RPOS6.5" Then
                    showStatusMessage("The client name is already existing. Please provide another name.")
                    Exit Sub
                End If
            End If
            ' Shows the background panel and pumps messages so the screen repaints before the CRM
            ' calls below run on the UI thread.
            HideAllPanels()
            bckPanel.Visible = True
            Set_disableButton(btnProceed)
            Set_disableButton(cmdPrev)
            Application.DoEvents()


            WriteSetupLog("I", "SOLBENIA_Product Name: " + SOLBENIA_ProductName + "DBName: " + baseDbName, "frmClientInsIp_Load", "btnProceed_Click", True)
            showStatusMessage("Getting Information from CRM.")
            WriteSetupLog("I", "Getting Information from CRM.", "frmClientInsIp", "", True)
            ' getVersion runs first, and then three status posts go out in fixed order before the
            ' branch on SQL presence.
            getVersion()
            doPOSTtoCRM(51, "Reinstall-Client Reinstallation.")
            doPOSTtoCRM(52, "Reinstall-Client Reinstallation Started.")
            doPOSTtoCRM(54, "Reinstall-Client SQL is installed.")
            WriteSetupLog("I", "Getting Information from CRM Completed.", "frmClientInsIp", "", True)
            ' Without SQL, the caption becomes Download & Install and the SQL panel is shown;
            ' otherwise the customer details are shown and the caption becomes Confirm.
            If sqlinstalled = 0 Then
                WriteSetupLog("I", "Showing Sql Installation panel because of sql is not installed in this machine.", "frmClientInsIp_Load", "btnProceed_Click", True)
                showStatusMessage("Sql is not installed in your machine.")
                btnProceed.Text = "Download & Install"
                Set_enableButton(btnProceed)
                HideAllPanels()
                sqlbrowsePanel.Visible = True
            Else
                ' Points progress reporting back at the overall bar, since the SQL download bar is
                ' not used on this path.
                prg = pBarTotalProgress
                lblprg = lbldownloadsts
                HideAllPanels()

                showCustomerInfo()
                showStatusMessage("Please confirm the details and proceed next.")

                btnProceed.Text = "Confirm"
                customerInfoPnl.Visible = True


                Set_enableButton(btnProceed)
                Application.DoEvents()
            End If
        ElseIf btnProceed.Text.ToUpper = "CONFIRM" Then


            HideAllPanels()
            showStatusMessage("Installation Initiated.")
            btnProceed.Text = "Install"
            If dwldsetup = True Then
                chkDownload.Visible = False
                cmdSelectPOS.Visible = False

            Else
                chkDownload.Visible = True
                cmdSelectPOS.Visible = True

            End If
            bckPanel.Visible = False
            ' The default path is get_freespaceDrivename() with the product folder name appended;
            ' for example, a return of D:\ gives D:\EvveVo.
            txtBrowse.Text = get_freespaceDrivename() + "EvveVo"
            PnlInstallPath.Visible = True
            btnProceed.Text = "Install"
            Set_enableButton(btnProceed)
            cmdSelectPOS.Visible = False
            Me.BackgroundImage = My.Resources._3_Install
            doPOSTtoCRM(59, "ReInstall- Client Installation. Agreed to Install")
            ' Offers Self or Partner/Employee, and InlineHelp shows a gray hint in the
            ' mobile-number box.
            cmbInstalledby.Items.Add("Self")
            cmbInstalledby.Items.Add("Partner/Employee")
            cmbInstalledby.SelectedIndex = 0
            InlineHelp(txtInstalledBy, "Registered mobile no")
            Application.DoEvents()

        ElseIf btnProceed.Text.ToUpper = "INSTALL" Then
            ' Clears the gray hint first so that it is not taken as a typed number. With
            ' Partner/Employee (index 1), fewer than 8 trimmed characters are rejected; for
            ' example, 1234567 fails.
            ClearInlineText(txtInstalledBy)
            If cmbInstalledby.SelectedIndex = 1 And (Trim(txtInstalledBy.Text)).Length < 8 Then
                showStatusMessage("Please enter valid mobile number in Installed by")
                txtInstalledBy.Focus()
                txtInstalledBy.SelectionLength = 0
                Exit Sub
            End If
            cmbInstalledby.Enabled = False
            txtInstalledBy.Enabled = False
            Application.DoEvents()
            ' Posts either the word Self or the typed mobile number as the installer.
            If cmbInstalledby.Text = "Self" Then
                doPOSTtoCRM(53, "Self")
            Else
                doPOSTtoCRM(53, txtInstalledBy.Text)
            End If
            showStatusMessage("Installation Started")
            Try
                ' frmSysInfo runs modally while this form is hidden, and installation continues
                ' only when its doproceed is True; an exception is logged and stops the install.
                Dim newfrm As New frmSysInfo(serverPath, custId, txtInstalledBy.Text, True, client_name)
                Me.Hide()
                newfrm.ShowDialog()
                MyBase.Show()
                If newfrm.doproceed = False Then
                    Exit Sub
                End If
            Catch ex As Exception
                WriteSetupLog("E", ex.ToString, "frmClientInsIp_Load", "btnProceed_Click", True)
                Exit Sub
            Finally

            End Try


            WriteSetupLog("I", "Installation Started", "frmClientInsIp_Load", "btnProceed_Click", True)
            ' Appends the base folder only when the text does not contain it anywhere
            ' (case-sensitive); that folder is created, while the product subfolder appended below
            ' is not created here.
            InstallationPath = txtBrowse.Text
            If InstallationPath.Contains("EvveVo") = False Then
                InstallationPath = txtBrowse.Text & "\EvveVo"
            End If
            chkDownload.Visible = False
            cmdSelectPOS.Visible = False
            If System.IO.Directory.Exists(InstallationPath) = False Then
                System.IO.Directory.CreateDirectory(InstallationPath)
            End If
            ' Any product other than the two counter-based ones falls to the last subfolder.
            If SOLBENIA_ProductName = "RPOS7" Then
                InstallationPath += "\EvveVoRPOS7"
            ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                InstallationPath += "\EvveVoRPOS6"
            Else
                InstallationPath += "\EvveVoDE"
            End If
            WriteSetupLog("I", "Button Click INSTALL.", "frmClientInsIp_Load", "btnProceed_Click", True)
            Set_disableButton(btnProceed)
            Set_disableButton(cmdBrowse)
            ' A detected earlier install hands off to callUnInstaller and stops; otherwise the
            ' client name is checked again because the textbox could have changed after the test.
            If ChecKoldinstallation() = True Then
                callUnInstaller()
                Exit Sub
            Else
                WriteSetupLog("I", "Product is not installed before.", "frmClientInsIp_Load", "btnProceed_Click", True)
                If txtClientName.Text = "" Then
                    showStatusMessage("Please enter the client name")
                    Exit Sub
                End If
                WriteSetupLog("I", "Calling client_installation method.", "frmClientInsIp_Load", "btnProceed_Click", True)
                client_installation()

            End If
        ElseIf btnProceed.Text.ToUpper = "DOWNLOAD & INSTALL" Then
            Set_disableButton(btnProceed)
            WriteSetupLog("I", "Button Click INSTALL.", "frmClientInsIp_Load", "btnProceed_Click", True)
            WriteSetupLog("I", "Trying to get Sql setup file from server machine.", "frmClientInsIp_Load", "btnProceed_Click", True)
            dwldSqlSetup = False
            If dwldSqlSetup = True Then
                WriteSetupLog("I", "Sql setup successfully taken from server", "frmClientInsIp_Load", "btnProceed_Click", True)
                Unzip(Environment.CurrentDirectory + "\SqlSetup.zip", Environment.CurrentDirectory)
                sqlsetupPath = System.Environment.CurrentDirectory + "\GFTMSSQL2012_setup.exe"
                InstallationSql()
                HideAllPanels()
                prg = pBarTotalProgress
                lblprg = lbldownloadsts
                bckPanel.Visible = True
                Application.DoEvents()
                HideAllPanels()
                showCustomerInfo()
                btnProceed.Text = "Confirm"
                customerInfoPnl.Visible = True
                Set_enableButton(btnProceed)
                Application.DoEvents()
            Else
                ' Shows the SQL download status panel and starts downloading into sqlsetupPath.
                WriteSetupLog("I", "Sql setup is not in server", "frmClientInsIp_Load", "btnProceed_Click", True)
                WriteSetupLog("I", "Starting download of Sql setup in " + sqlsetupPath, "frmClientInsIp_Load", "btnProceed_Click", True)
                HideAllPanels()
                Pnlsqldownloadsts.Visible = True
                downloadSql(sqlsetupPath)
            End If
        ElseIf btnProceed.Text.ToUpper = "INSTALL SQL" Then
            ' After installing SQL, follows the same steps as the SQL-present path of Next:
            ' progress goes back to the overall bar, customer details are shown and the caption
            ' becomes Confirm.
            Set_disableButton(btnProceed)
            InstallationSql()
            HideAllPanels()
            WriteSetupLog("Enabling Pos Install panel.", "frmClientInsIp_Load", "downloader_Completed", "", True)
            prg = pBarTotalProgress
            lblprg = lbldownloadsts
            bckPanel.Visible = True
            Application.DoEvents()
            HideAllPanels()
            showCustomerInfo()
            btnProceed.Text = "Confirm"
            customerInfoPnl.Visible = True
            Set_enableButton(btnProceed)
            Application.DoEvents()
        ElseIf btnProceed.Text.ToUpper = "FINISH" Then
            ' Disposes the form, and End then terminates the whole process.
            MyBase.Dispose()
            End
        End If
    End Sub
    ''' <summary>
    ''' Fills the confirmation labels from shared fields, and the installation type label is always
    ''' set to SERVER.
    ''' </summary>
    Public Sub showCustomerInfo()
        lblcustomerName.Text = "Hi " + _customername
        lblproduct.Text = "Product :  " + _prdName
        lblcustId.Text = "Customer Id : " + _custid
        lblShopName.Text = "Shop Name : " + _customername
        lblVertical.Text = "Business Type : " + _vertical
        lblServerOrClient.Text = "Installation Type : SERVER"
        lblLastTransaction.Text = "Last sales bill made on : " + _lastTransactiondata
        lblversion.Text = "Version : " + version
    End Sub

    ''' <summary>
    ''' Any key press or mouse click in the box removes the gray hint before the user types.
    ''' </summary>
    Private Sub txtInstalledBy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInstalledBy.KeyPress
        ClearInlineText(txtInstalledBy)
    End Sub

    Private Sub txtInstalledBy_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtInstalledBy.MouseDown
        ClearInlineText(txtInstalledBy)
    End Sub

    ''' <summary>
    ''' Uses the LightGray fore color as the sign that the box holds a hint; text the user typed is
    ''' black, so it is never wiped.
    ''' </summary>
    Public Sub ClearInlineText(ByVal txtb As TextBox)
        With txtb
            If .ForeColor = Color.LightGray Then
                .Text = ""
                .ForeColor = Color.Black
            End If
        End With
    End Sub
    ''' <summary>
    ''' Turns non-empty text that differs from the hint black; only an empty box gets the hint in
    ''' gray, and text equal to the hint is left as it is.
    ''' </summary>
    Public Sub InlineHelp(ByVal txtb As TextBox, ByVal inlinetext As String)
        If (txtb.Text <> "") And (txtb.Text <> inlinetext) Then
            txtb.ForeColor = Color.Black
        Else
            If txtb.Text = "" Then
                txtb.Text = inlinetext
                txtb.ForeColor = Color.LightGray
            End If
        End If


    End Sub
    ''' <summary>
    ''' Reads the install path stored under the value named by Product_Apppath in
    ''' HKCU\Software\EvveVo. It returns True and warns the user only when that path is non-empty
    ''' and InstallType is not SWITCHTOLIVE; exceptions are logged and give False.
    ''' </summary>
    Public Function ChecKoldinstallation() As Boolean
        WriteSetupLog("I", "Checking Old Installation.", "frmClientInsIp_Load", "ChecKoldinstallation", True)
        Dim isInstalled = False
        Try
            WriteSetupLog("I", "Checking for old installation", "frmBrowseDb", "", True)
            Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\EvveVo", True)
            If Not regKey Is Nothing = True Then
                prdpath = regKey.GetValue(Product_Apppath)
                installedPathOfProduct = prdpath
            End If

            ' A missing registry value comes back as Nothing, which VB compares equal to an empty
            ' string, so it counts as no earlier install.
            If prdpath <> "" And InstallType <> "SWITCHTOLIVE" Then
                MsgBox("System has identified the previous installation present in your PC, Please use the ""Uninstall"" option and try again. ", MsgBoxStyle.Critical)
                isInstalled = True
            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "frmInstaller_Activated", True)
        End Try
        Return isInstalled
    End Function

End Class
