' Carries the installer wizard's page flow and its database and service upkeep. A JSON array in
' the install folder fills the shared connect_db_list, and the trigger routine walks that list, so
' getConnectDbList must run before it. Reseeding reads a control table of table and auto-id column
' pairs and resets each identity to its current maximum. Other routines set a Windows service's
' start mode through WMI, launch the installed program, hand over to a leftover uninstaller, and
' switch the wizard's panels, buttons and background by a page name kept in insState.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.IO
Imports Ionic.Zip
Imports System.Management
Imports System.Data.OleDb
Imports Newtonsoft.Json.Linq
Imports System.Text.RegularExpressions

Partial Public Class frmInstaller
    Inherits Form

    ''' <summary>
    ''' Rebuilds connect_db_list from dblist.json in InstallationPath. When the file is absent the
    ''' list is left as it was, which may be Nothing. With no Try here, a malformed file makes
    ''' JArray.Parse throw to the caller. Each array element must be an object with dbName, type,
    ''' dbSet, isDynamic and a tranYears array.
    ''' </summary>
    Public Sub getConnectDbList()
        If System.IO.File.Exists(InstallationPath & "\dblist.json") Then
            Dim mydata = System.IO.File.ReadAllText(InstallationPath & "\dblist.json")
            Dim json As JArray = JArray.Parse(mydata)
            ' The list is replaced, not appended to, so repeated calls never duplicate entries.
            connect_db_list = New List(Of ConnectPlusRestore.DbList)
            For Each tran As JToken In json

                Dim dbds As ConnectPlusRestore.DbList
                dbds = New ConnectPlusRestore.DbList

                ' The JToken indexer returns Nothing for a key absent from the object.
                dbds.DBName = tran("dbName")
                dbds.DBType = tran("type")
                dbds.dbSet = tran("dbSet")
                dbds.Is_Dynamic = tran("isDynamic")
                dbds.tranYears = New List(Of String)
                Dim jarr As New JArray
                ' Each element of tranYears is added in file order, converted to text.
                jarr = tran("tranYears")

                For Each tranYrs As JToken In jarr
                    dbds.tranYears.Add(tranYrs)
                Next

                connect_db_list.Add(dbds)

            Next
        End If
    End Sub

    ''' <summary>
    ''' status is spliced into ALTER TABLE as the verb, while state picks triggers by their current
    ''' disabled flag. For example, status "DISABLE" with state "0" finds enabled triggers and
    ''' disables each one, and "ENABLE" with "1" reverses that. Any exception stops the remaining
    ''' databases and is only logged, so some databases may end up changed and others not.
    ''' </summary>
    Public Sub DisableOrEnableTrigger(ByVal status As String, ByVal state As String)
        Try
            For i = 0 To connect_db_list.Count - 1
                ' Each database in the list gets its own connection, opened before any query runs.
                Dim clsDBConn As New clsDBConn
                clsDBConn.DBConnection(connect_db_list(i).DBName, "Fiduciary")
                WriteSetupLog("I", "Starting for " & connect_db_list(i).DBName)
                Dim tr As DataTable
                ' Only triggers that fire on insert or delete are listed; update-only triggers are
                ' never touched. The join to sys.tables and sys.schemas supplies the schema needed
                ' to address the parent table.
                tr = clsDBConn.GetDataTable("SELECT SYSOBJECTS.NAME AS TRIGGER_NAME " & _
   ",USER_NAME(SYSOBJECTS.UID) AS TRIGGER_OWNER " & _
   ",S.NAME AS TABLE_SCHEMA " & _
   ",OBJECT_NAME(PARENT_OBJ) AS TABLE_NAME " & _
   "FROM SYSOBJECTS INNER JOIN SYSUSERS " & _
   "ON SYSOBJECTS.UID = SYSUSERS.UID INNER JOIN SYS.TABLES T " & _
   "ON SYSOBJECTS.PARENT_OBJ = T.OBJECT_ID INNER JOIN SYS.SCHEMAS S " & _
   "ON T.SCHEMA_ID = S.SCHEMA_ID WHERE SYSOBJECTS.TYPE = 'TR'  AND (OBJECTPROPERTY( ID, 'EXECISINSERTTRIGGER') =1  or OBJECTPROPERTY( ID, 'EXECISDELETETRIGGER') =1) AND OBJECTPROPERTY(ID, 'EXECISTRIGGERDISABLED')=" & state, Nothing)
                For Each row In tr.Rows
                    WriteSetupLog("I", "For DB name " & connect_db_list(i).DBName & " " & status & " trigger for table " & row("TABLE_NAME").ToString & " and trigger name " & row("TRIGGER_NAME").ToString)
                    ' Schema and table are bracketed; the trigger name is passed as returned.
                    clsDBConn.ExecuteQry("ALTER TABLE  [" & row("TABLE_SCHEMA").ToString & "].[" & row("TABLE_NAME").ToString & "] " & status & " TRIGGER " & row("TRIGGER_NAME").ToString, Nothing)
                Next
                WriteSetupLog("I", "Completed for " & connect_db_list(i).DBName)
            Next
            ' Both messages are written after every database has been processed.
            WriteSetupLog("I", "Execute trigger " & status & " started.")
            WriteSetupLog("I", "Execute trigger " & status & " completed..")
        Catch ex As Exception
            WriteSetupLog("E", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For each row of connect_table_list, reads the column's current maximum and, when the table
    ''' has an identity column, reseeds it to that value through ReseedHelper. For example, a
    ''' maximum id of 57 gives RESEED 57. Errors are logged and rethrown, so one failing table
    ''' aborts the rest and reaches the caller.
    ''' </summary>
    Public Sub doReseed(ByVal seedDbName As String)
        Try
            Dim clsDBConn As New clsDBConn
            clsDBConn.DBConnection(seedDbName, "Fiduciary")
            Dim dt As New DataTable
            dt = clsDBConn.GetDataTable("select CTL_TABLENAME, CTL_AUTO_ID_COL from connect_table_list", Nothing)
            Dim tbName = ""
            Dim idCol = ""
            Dim idValue = "0"
            If dt.Rows.Count <> 0 Then
                For Each row As DataRow In dt.Rows
                    If row("CTL_TABLENAME") <> Nothing And row("CTL_AUTO_ID_COL") <> Nothing Then
                        tbName = row("CTL_TABLENAME").ToString
                        idCol = row("CTL_AUTO_ID_COL").ToString
                        ' ISNULL turns an empty table, or a column holding only nulls, into 0.
                        idValue = clsDBConn.GetValueFromTbl("SELECT ISNULL(MAX(" & idCol & "),0) As LastId FROM " & tbName, Nothing)
                        ' The identity lookup matches the table by name alone, with single quotes
                        ' doubled. A reseed is issued only when the lookup yields a value.
                        If CStr(clsDBConn.GetValueFromTbl("SELECT is_identity FROM sys.identity_columns WHERE OBJECT_NAME(object_id) = '" & tbName.Replace("'", "''") & "'", Nothing)) IsNot Nothing Then
                            ' Convert.ToInt32 throws for a maximum beyond the Int32 range, which
                            ' ends the whole loop through the Catch below.
                            ReseedHelper(seedDbName, tbName, Convert.ToInt32(idValue))
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Rethrown after logging so the caller sees the failure.
            WriteSetupLog("I", ex.Message, "frmSetupWizard", "doReseed")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens its own connection and issues DBCC CHECKIDENT with RESEED. Failures are only logged,
    ''' so a table that cannot be reseeded does not stop doReseed.
    ''' </summary>
    Public Sub ReseedHelper(ByVal seedDbName As String, ByVal tableName As String, ByVal id As Integer)
        Try
            Dim clsDBConn As New clsDBConn
            clsDBConn.DBConnection(seedDbName, "Fiduciary")
            ' A maximum of 0 from an empty table is raised to 1, so the reseed value is never 0.
            If (id = 0) Then
                id = 1
            End If
            clsDBConn.ExecuteQry("DBCC CHECKIDENT ('[" & tableName & "]', RESEED, " & id & ")", Nothing)
        Catch ex As Exception
            WriteSetupLog("I", ex.Message, "frmSetupWizard", "ReseedHelper")
        End Try
    End Sub

    ''' <summary>
    ''' Reads or changes the start mode of the service named by ServiceName through its WMI
    ''' Win32_Service object. The getter returns Nothing when there is no service name. Otherwise it
    ''' returns WMI's StartMode text, which reads "Auto" for automatic services, not the setter's
    ''' "Automatic".
    ''' </summary>
    Public Property StartupType() As String
        Get
            Dim tServiceName As String = ServiceName
            If tServiceName Is Nothing Then
                Return Nothing
            End If

            Dim servicePath As String
            servicePath = "Win32_Service.Name='" & tServiceName & "'"

            Dim objManagementPath As ManagementPath
            objManagementPath = New ManagementPath(servicePath)

            Dim objManagementObject As ManagementObject
            objManagementObject = New ManagementObject(objManagementPath)
            Return objManagementObject("StartMode").ToString()
        End Get
        Set(ByVal value As String)
            ' The check is case-sensitive and runs before the service is looked up, so an invalid
            ' value throws even when ServiceName is Nothing.
            If value <> "Automatic" AndAlso value <> "Manual" AndAlso value <> "Disabled" Then
                Throw New Exception("The valid values are Automatic, Manual or Disabled")
            End If

            Dim tServiceName As String = ServiceName
            If tServiceName Is Nothing Then
                ' With no service name the setter returns without doing anything.
                Return
            End If

            Dim servicePath As String
            servicePath = "Win32_Service.Name='" & tServiceName & "'"

            Dim objManagementPath As ManagementPath
            objManagementPath = New ManagementPath(servicePath)

            Dim objManagementObject As ManagementObject
            objManagementObject = New ManagementObject(objManagementPath)

            Dim args(0) As Object
            args(0) = value
            Dim result As Object
            result = objManagementObject.InvokeMethod("ChangeStartMode", args)
            ' ChangeStartMode returns 0 on success. Other codes are logged, not thrown, so callers
            ' cannot tell that the change failed.
            If Convert.ToInt32(result) <> 0 Then
                WriteSetupLog("I", "ChangeStartMode failed with return code " & result.ToString())
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts the named service. Every exception, such as an unknown name or a service already
    ''' running, is swallowed, so the caller gets no signal of failure.
    ''' </summary>
    Public Shared Sub StartService(ByVal serviceName As String)
        Dim service As System.ServiceProcess.ServiceController
        service = New System.ServiceProcess.ServiceController(serviceName)
        Try
            service.Start()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' In baseDbName, inserts an active, unsuspended row into WEBSYNC_LAST_SYNC_STATUS when the
    ''' table is empty; otherwise sets every row active. Errors are logged, and no value is ever
    ''' returned.
    ''' </summary>
    Function ExecuteStartDashBoard()
        Try
            Dim clsDBConn As New clsDBConn
            clsDBConn.DBConnection(baseDbName, "Fiduciary")
            If clsDBConn.GetValueFromTbl("select count(*) from WEBSYNC_LAST_SYNC_STATUS", Nothing) = 0 Then
                clsDBConn.ExecuteQry("insert into websync_last_sync_status(wls_isActive,wls_isSuspended)  values('Y',0)", Nothing)
            Else
                clsDBConn.ExecuteQry("update WEBSYNC_LAST_SYNC_STATUS set wls_isActive = 'Y'", Nothing)
            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "ExecuteStartDashBoard")
        End Try
    End Function

    ''' <summary>
    ''' True only for "+" followed by exactly nine digits: "+123456789" passes, while "+1234567890"
    ''' and "123456789" fail.
    ''' </summary>
    Public Shared Function IsPhoneNumber(ByVal number As String) As Boolean
        Return Regex.Match(number, "^(\+[0-9]{9})$").Success
    End Function

    Public Sub startProduct()
        ' The product name is checked first, then REPOS.exe if it exists, otherwise
        ' AlreLinRPOS.exe. Shell is outside the Try, so a missing executable throws to the caller
        ' before the exit.
        If SOLBENIA_ProductName = "DE6" Then
            Shell(InstallationPath & "\AlreLinDE.exe", AppWinStyle.MinimizedFocus)
        ElseIf SOLBENIA_ProductName = "RPOS7" Then
            Shell(InstallationPath & "\RetailPOS.exe", AppWinStyle.MinimizedFocus)
        ElseIf System.IO.File.Exists(InstallationPath & "\REPOS.exe") Then
            Shell(InstallationPath & "\REPOS.exe", AppWinStyle.MinimizedFocus)
        Else
            Shell(InstallationPath & "\AlreLinRPOS.exe", AppWinStyle.MinimizedFocus)
        End If
        Try
            End
            Application.Exit()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' When prdpath holds an _uninst folder, the first executable whose name contains UNINS but not
    ''' OLD is run silently and the installer ends. Without the folder, the earlier uninstall is
    ''' treated as incomplete: the stored product path value is removed, the user is told, and the
    ''' process ends.
    ''' </summary>
    Private Sub callUnInstaller()
        Try
            If Directory.Exists(prdpath & "\_uninst\") Then
                Dim uninstDir As DirectoryInfo = New DirectoryInfo(prdpath & "\_uninst\")
                Dim k As FileInfo
                For Each k In uninstDir.GetFiles

                    ' The upper-casing makes the extension and name checks case-insensitive.
                    If (k.Extension.ToUpper = ".EXE") And k.Name.ToUpper.Contains("UNINS") And Not k.Name.ToUpper.Contains("OLD") Then
                        ' Shell does not wait for the uninstaller, and End exits at once, so only
                        ' the first matching file is run.
                        Shell(k.FullName + " /SILENT /SUPPRESSMSGBOXES", AppWinStyle.Hide)
                        End
                    End If

                Next k


            Else
                flg = True
                Dim regkey As RegistryKey
                regkey = Registry.CurrentUser.OpenSubKey("Software\EvveVo", True)
                If regkey IsNot Nothing Then
                    ' DeleteValue throws when the value is missing. That exception lands in the
                    ' general Catch branch, so no message box is shown and the process does not
                    ' end.
                    regkey.DeleteValue(Product_Apppath)
                End If
                MsgBox("Previous Un-installation was incomplete. Now system identified the pending app information and clread the same. Please retry the installation.", MsgBoxStyle.Critical)
                End
            End If
        Catch ex As Exception
            ' The branch depends on the exception's message text, not its type.
            If ex.Message.Contains("File not found") Then
                MsgBox("Previous Un-installation was incomplete. Un-Installer not found in the existing Path.", MsgBoxStyle.Critical)
                End
            Else
                WriteSetupLog("E", ex.Message, "frmSetupWizard", "callUnInstaller")
            End If
        End Try
    End Sub

    Private Sub getSystemInfo()

        ' Registry.GetValue returns Nothing when the key or value is absent.
        Dim SQLInstanceName As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL", "SOLBENIA", Nothing)
    End Sub

    ''' <summary>
    ''' Grows the label by 10 pixels for every 60 characters, after Math.Round, which uses banker's
    ''' rounding. A 150-character message gives 2.5, which rounds to 2, so the height is 15 + 20 =
    ''' 35. A 90-character message gives 1.5, which rounds to 2. Under 31 characters the label stays
    ''' at 15.
    ''' </summary>
    Public Sub showStatusMessage(ByVal stsMessage As String)
        Try
            lblSts.Visible = True
            lblSts.Text = stsMessage
            lblSts.Height = 15
            Dim msgLength, xCount As Double
            msgLength = Len(stsMessage) / 60
            For xCount = 1 To Math.Round(msgLength)
                lblSts.Height = lblSts.Height + 10
            Next
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "showStatusMessage")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on any click on the form, so a shown status message lasts until the next click.
    ''' </summary>
    Public Sub hideStatusMessage()
        Try
            lblSts.Visible = False
            lblSts.Text = ""
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "hideStatusMessage")
        End Try
    End Sub
    ''' <summary>
    ''' Hides every panel, then shows one page chosen by istate and records it in insState. An
    ''' unrecognised istate leaves all panels hidden and insState unchanged. Errors are logged,
    ''' which can leave a page partly set up.
    ''' </summary>
    Private Sub initPage(ByVal istate As String, ByVal insid As Integer)
        Try
            hideallPnls()
            Select Case istate
                Case "welcome"
                    insState = "welcome"
                    pnlWelcome.Visible = True
                    cmdPrev.Visible = False
                    cmdNext.Visible = True
                    cmdNext.Text = "Continue"
                    Me.BackgroundImage = My.Resources._1_Welcome
                    ' Returning to the welcome page clears the order number only when the HQ kit
                    ' flag was set, then resets the flag.
                    If IsHqKit = True Then
                        maskedOrdNo.Text = ""
                    End If
                    IsHqKit = False
                Case "Edition"
                    insState = "Edition"
                    framEdition.Visible = True
                    If IsHqKit = False Then
                        panelOutletInfo.Visible = False
                        Label13.Visible = True
                    Else
                        ' For an HQ kit, outlet details appear only once an outlet has been
                        ' chosen.
                        If IsHqKit = True And cmbOutlet.SelectedIndex <> -1 Then
                            panelOutletInfo.Visible = True
                        End If
                    End If


                    cmdNext.Text = "Next"
                    lblName.Text = "Hi " & CustName & ","
                    lblName1.Text = "Hi " & CustName & ","
                    Me.BackgroundImage = My.Resources._2_Business
                    Set_enableButton(cmdNext)
                    Set_enableButton(cmdPrev)
                Case "download"
                    If InstallType = "SWITCHTOLIVE" Then
                        ' The path comes from the running program's own folder, minus its final 17
                        ' characters. A folder path shorter than that makes Mid's length negative,
                        ' which throws.
                        txtbrowse.Text = Mid(My.Application.Info.DirectoryPath.ToString, 1, My.Application.Info.DirectoryPath.ToString.Length - 17)
                    Else
                        txtbrowse.Text = get_freespaceDrivename() & "EvveVo"
                    End If
                    insState = "download"
                    pnlLocation.Visible = True
                    lblInstallationPath.Text = "Please choose the path to install. Start your evaluation with a quick demo or activate with a valid license key."
                    Set_disableButton(cmdNext)
                    Set_enableButton(cmdPrev)
                    Set_enableButton(cmdBrowse)
                    ' An empty path leaves Start disabled. Otherwise Next is hidden, so Start
                    ' becomes the only way forward.
                    If txtbrowse.Text = "" Then
                        Set_disableButton(cmdStart)
                    Else
                        cmdNext.Visible = False
                        Set_enableButton(cmdStart)
                    End If
                    If customerType = "EMPLOYEE" Then
                        grpSAT.Visible = False
                    End If
                    ' Switch-to-live locks the page into live mode with the known order number.
                    ' The download box appears only when sqlinstalled is 0.
                    If InstallType = "SWITCHTOLIVE" Then
                        chkordno.Checked = True
                        chkordno.Enabled = False
                        RbGOLive.Checked = True
                        Rbdemomode.Enabled = False
                        txtbrowse.Enabled = False
                        Rbdemomode.Enabled = False
                        maskedOrdNo.Enabled = True
                        cmdBrowse.Enabled = False
                        cmbDrive.Enabled = False
                        If sqlinstalled = 0 Then
                            chkDownload.Visible = True
                        Else
                            chkDownload.Visible = False
                        End If
                        chkReinstall.Enabled = False
                        chkClient.Enabled = False
                        maskedOrdNo.Text = orderno
                    End If
                    cmdPrev.Text = "Go Back"
                    Me.BackgroundImage = My.Resources._3_Install
                    ' Reinstall reshapes the same page: it forces live mode and points the clone
                    ' path at Reinstall.REINS beside the setup program. When ChecKoldinstallation
                    ' finds an old install, it has already switched to the uninstall page, so this
                    ' page stops before ticking the license box.
                    If InstallType = "REINSTALL" Then
                        pnlInstall.Visible = False
                        cmdPrev.Visible = False
                        pnlLocation.Visible = True
                        lblInstallationPath.Text = "Please choose the path to install"
                        txtClonepath.Text = setupExePath & "\Reinstall.REINS"
                        EvaluationMode = "live"
                        Me.BackgroundImage = My.Resources._1_reins
                        If ChecKoldinstallation() = True Then
                            Exit Sub
                        End If
                        chkLicense.Checked = True
                    End If

                Case "Bizinfo"
                    insState = "Bizinfo"
                    Set_enableButton(cmdNext)
                    Set_disableButton(cmdPrev)
                    If EditionValue = "EE" Then
                        optHypermart.Enabled = True
                        optVSS.Enabled = True
                    Else
                        optHypermart.Enabled = False
                        optVSS.Enabled = False
                    End If
                    If SOLBENIA_ProductName = "RPOS7" Then
                        optHypermart.Visible = True
                    Else
                        optHypermart.Visible = False
                        If SOLBENIA_ProductName = "DE6" Then
                            optVSS.Visible = False
                        End If
                    End If
                    prcseregtime(SOLBENIA_ProductName)
                    ' The start date defaults to April 1 of the current financial year. From
                    ' January to March that is the previous calendar year; from April on, the
                    ' current one.
                    If Month(Today) < 4 Then
                        DTPStDt.Value = New Date(Year(Today) - 1, 4, 1)
                    Else
                        DTPStDt.Value = New Date(Year(Today), 4, 1)
                    End If
                    DTPStDt.Enabled = False
                    doPOSTtoCRM(6)
                    cmdNext.Text = "Next"
                    FramStoredtls.Visible = True
                    txtBusName.Focus()
                    Me.BackgroundImage = My.Resources._4_Company
                    ' Outlet fields are indexed by the chosen outlet. A SelectedIndex of -1 throws
                    ' here, and the Catch below only logs it.
                    If IsHqKit = True Then
                        optChain.Checked = True
                        optHypermart.Enabled = False
                        optLocal.Enabled = False
                        optVSS.Enabled = False
                        Dim selIndx As Integer
                        selIndx = cmbOutlet.SelectedIndex
                        TxtAddress1.Text = outletAddr(selIndx)
                        Txtmobile.Text = outletMob(selIndx)
                        txtEmail.Text = outletEmail(selIndx)
                    End If
                Case "dbmanager"
                    insState = "dbmanager"
                    cmdPrev.Visible = False
                    Me.BackgroundImage = My.Resources._5_DB_Creation
                Case "connectplus"
                    insState = "connectplus"
                    cmdPrev.Visible = False
                    Me.BackgroundImage = My.Resources._5_DB_Creation
                Case "uninstall"
                    insState = "uninstall"
                    pnlWelcome.Visible = True
                    cmdPrev.Visible = False
                    Me.BackgroundImage = My.Resources._1_Welcome
                Case "loadprod"
                    insState = "loadprod"
                    ' The demo finish removes the restart value from the volatile environment key.
                    ' OpenSubKey returns Nothing when the key is absent, and the resulting
                    ' exception is swallowed.
                    If EvaluationMode = "demo" Then
                        hideallPnls()
                        Me.BackgroundImage = My.Resources._6_Complete
                        picFinish.Visible = True
                        cmdNext.Text = "Start demo"
                        cmdPrev.Text = "Restart now"
                        callNewleadInterative("installed")
                        Try
                            Registry.CurrentUser.OpenSubKey("Volatile Environment", True).DeleteValue("EvveVo-Restart")
                        Catch ex As Exception
                        End Try
                    Else
                        ' The live finish deletes the uninsevl.txt marker, ignoring any failure.
                        If EvaluationMode = "live" Then
                            Try
                                If File.Exists(InstallationPath & "\uninsevl.txt") Then
                                    File.Delete(InstallationPath & "\uninsevl.txt")
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                        picFinish.Visible = False
                        If InstallType = "REINSTALL" Then
                            Me.BackgroundImage = My.Resources._2_reins
                        Else
                            Me.BackgroundImage = My.Resources.Complete
                        End If
                        cmdNext.Text = "Start application"
                        cmdPrev.Text = "Restart now"
                    End If

                    doPOSTtoCRM(8)
                    ' Both finish variants end with both buttons enabled and visible.
                    Set_enableButton(cmdNext)
                    Set_enableButton(cmdPrev)
                    cmdPrev.Visible = True
                    cmdNext.Visible = True
            End Select
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "initPage")
        End Try
    End Sub
    Private Sub frmInstaller_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "frmInstaller_Activated")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stored product path from the current user's key, or Nothing when the key does
    ''' not exist, since the function's result is never assigned then. It also sets the shared flg.
    ''' </summary>
    Public Function prdPathFromReg() As String
        flg = True
        Dim regkey As RegistryKey
        regkey = Registry.CurrentUser.OpenSubKey("Software\EvveVo", True)
        If regkey IsNot Nothing Then
            prdPathFromReg = regkey.GetValue(Product_Apppath)
            regkey.Close()
        End If
    End Function

    Public Function ChecKoldinstallation() As Boolean
        Try

            prdpath = prdPathFromReg()
            ' Nothing <> "" is False in Visual Basic string comparison, so a missing key counts as
            ' no previous install. Switch-to-live never triggers the uninstall prompt, and the
            ' function returns False unless a path is found.
            If prdpath <> "" And InstallType <> "SWITCHTOLIVE" Then
                cmdNext.Text = "Uninstall"
                initPage("uninstall", Nothing)
                MsgBox("System has identified the previous installation present in your PC, Please use the ""Uninstall"" option and try again. ", MsgBoxStyle.Critical)
                showStatusMessage("System has identified the previous installation present in your PC, Please use the ""Uninstall"" option and try again. ")
                ChecKoldinstallation = True
            End If

            ' Runs whether or not an old install was found, so the Next button is always
            ' re-enabled.
            txtContactinfo.Focus()
            txtContactinfo.SelectionLength = 0
            Set_enableButton(cmdNext)
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "frmInstaller_Activated")
        End Try
    End Function

    Private Sub frmInstaller_Click(sender As Object, e As EventArgs) Handles Me.Click
        Try
            hideStatusMessage()
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "frmInstaller_Click")
        End Try
    End Sub
End Class
