' Reinstalls a product from a zip archive onto its SQL Server instance, then points the restored
' data back at the new install folder. call_Reinstallation first sizes the archive for the
' progress bar and extracts it with Unzip. It then starts the database service through
' restartSQLservice and restores the databases listed in text files. After that it rewrites
' licence fields, paths, INI values, registry values and printer profile paths, and finally runs a
' DLL registration tool. INIT_VALUES has to run before it, since it sets the database names and
' the registry value name that the reinstallation reads for each product. The service helpers
' share one fixed instance name and log failures instead of throwing.
Imports System.Data.SqlClient
Imports System.IO
Imports Ionic.Zip
Imports System.Data
Imports System.Collections.Generic
Imports System.ServiceProcess
Imports Microsoft.Win32

Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

    Public Sub call_Reinstallation()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' InstallationisinProgress stays True only while the archive is being extracted, and
            ' is cleared as soon as Unzip returns.
            InstallationisinProgress = True
            lblTotalProgressDetails.Text = "Please wait. Installation is in progress"
            showStatusMessage("Please wait while Installation is in progress. It may take few minutes to complete [approximately 2 to 10 mins]. This variation is based on the system performance.")


            pBarTotalProgress.Visible = True
            pBarTotalProgress.Style = ProgressBarStyle.Continuous
            fileCount = 0
            ' A first pass over the archive only counts entries and sums their uncompressed sizes,
            ' so the progress bar has a total before extraction begins.
            Using ZipFiles As ZipFile = ZipFile.Read(txtClonepath.Text)
                Dim e As ZipEntry
                For Each e In ZipFiles
                    fileCount += 1
                    totalZipFileSize = totalZipFileSize + e.UncompressedSize
                Next
            End Using

            ' The bar counts in thousands of bytes; the Double quotient is rounded on assignment,
            ' e.g. 2,500,499 bytes gives 2500.499 and a Maximum of 2500.
            pBarTotalProgress.Maximum = totalZipFileSize / 1000

            Unzip(txtClonepath.Text, txtbrowse.Text)
            InstallationisinProgress = False
            ' The restores below need the instance running, so it is started right after
            ' extraction; "start" does nothing when the service already runs.
            restartSQLservice("start")

            cdbObj.DBConnection("master", "Fiduciary")
            Dim cdt As New DataTable
            Dim dt As New DataTable
            Dim filesdt As New DataTable
            Dim listowner As New List(Of String)
            Dim listfiles As New List(Of String)
            Dim datalistfiles As New List(Of String)

            cdbObj.DBConnection("master", "Fiduciary")
            ' DE6 keeps its backups under Data and the other products under Database. Archive
            ' databases are restored only for products other than DE6, and only when
            ' Archival_DBList is non-empty.
            If SOLBENIA_ProductName <> "DE6" Then
                restoreDB("Database", "Database\databaselist.txt")
            Else
                restoreDB("Data", "Data\databaselist.txt")
            End If
            If Archival_DBList.Length <> 0 And SOLBENIA_ProductName <> "DE6" Then
                restoreDB("Database\Archive", "Database\Archive\databaselist.txt")
            End If
            Dim strLicCheckSum As String

            Dim strLicType As String
            ' The licence name is trimmed and compared case-insensitively; any name other than
            ' Perpetual or Subscription falls through to the 30DAYS type.
            If Trim(UCase(LicName)) = UCase("Perpetual") Then
                strLicCheckSum = "RA62LcLQH4lxLzK0q1djMg=="
                strLicType = "PERPETUAL"
            ElseIf Trim(UCase(LicName)) = UCase("Subscription") Then
                strLicCheckSum = "lzkbBjPkjppHLUE/WuCVXw=="
                strLicType = "SUBSCRIPTION"
            Else
                strLicCheckSum = "XpyEpuWqZoIAfhPbja8l1YC2lVcJsy9y"
                strLicType = "30DAYS"
            End If
            ' This UPDATE has no WHERE clause, so it writes every row of MED_SHOP_MAST. Free-text
            ' values have their single quotes doubled, and the rest pass through fnencrypt with
            ' one key. The expiry is today plus Val(validupto) days, formatted dd-MMM-yyyy before
            ' encryption. For example, validupto "30" gives a date thirty days ahead, while a
            ' non-numeric value gives Val 0 and so today's date.
            strQry = "Update " & baseDbName & "..MED_SHOP_MAST set MSM_LIC_URL='" & Replace(licenseurl, "'", "''") & "' ,MSM_LIC_VALUE ='" & strLicCheckSum & "', MSM_LIC_NOTE='" & Replace(licenseNote, "'", "''") & "', MSM_CUSTOMERID ='" & Replace(custId, "'", "''") & "',Msm_Fwid='" & fnencrypt(hdd_id, "<ENCRYPTION_KEY>") & "'" _
                & ",MSM_SUBSC_LIC = '" & fnencrypt(strLicType, "<ENCRYPTION_KEY>") & "',MSM_PROD_CODE ='" & fnencrypt(skucode, "<ENCRYPTION_KEY>") & "'," _
                & " MSM_VALID_FOR = '" & Trim(fnencrypt(validupto, "<ENCRYPTION_KEY>")) & "', Msm_Total_Ncl= '" & fnencrypt(NCL, "<ENCRYPTION_KEY>") & "'," _
                & " Msm_Ncl= '" & fnencrypt(NCL, "<ENCRYPTION_KEY>") & "',Msm_ins_Dt = '" & fnencrypt(Format(Date.Now, "dd-MMM-yyyy"), "<ENCRYPTION_KEY>") & "'" _
                & ",MSM_FULFIL_ID ='" & Replace(FullfillMentNo, "'", "''") & "',msm_subscription_value='" & Trim(fnencrypt(Trim(LicType), "<ENCRYPTION_KEY>")) & "'," _
                & " Msm_Exp_Dt = '" & fnencrypt(Format(DateAdd("D", Val(validupto), Date.Now), "dd-MMM-yyyy"), "<ENCRYPTION_KEY>") & "'," _
                & " MSM_SHOP_NAME = '" & fnencrypt(Trim(businessName), "<ENCRYPTION_KEY>") & "',MSM_RAD_LIC_NO ='" & Replace(orderno, "'", "''") & "',Msm_Grace = '" & Trim(fnencrypt(Trim(GracePeriod), "<ENCRYPTION_KEY>")) & "',MSM_STATUS = '" & fnencrypt("ACTIVATED", "<ENCRYPTION_KEY>") & "'"
            cdbObj.ExecuteQry(strQry, Nothing, True, "")
            If SOLBENIA_ProductName <> "DE6" Then
                WriteSetupLog("I", "DBRestoreHistory insert ", "frmInstaller", "dbcreation", True)
                ' The history table is emptied and then refilled with the three newest msdb
                ' restore records for the base, trace, audit and VPN log databases, newest first
                ' by restore_history_id.
                strQry = "Truncate table " & baseDbName & "..DBRestoreHistory"
                cdbObj.ExecuteQry(strQry, Nothing, True, "")
                strQry = "insert into " & baseDbName & "..DBRestoreHistory (RES_DATE,DB_NAME) SELECT  top 3 restore_date,destination_database_name FROM msdb..RestoreHistory LEFT join " & baseDbName & "..DBRestoreHistory on destination_database_name=DB_name where destination_database_name in('" & baseDbName & "','" & TracDbName & "','" & AudDbName & "','RAY_VPN_LOG') ORDER BY restore_history_id DESC "
                cdbObj.ExecuteQry(strQry, Nothing, True, "")
            End If

            ' The product's adb_config row is deleted only when RM_Products exists as a user table
            ' in the connection's current database.
            strQry = "IF EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID('[dbo].[RM_Products]') AND type in ('U')) delete from master..adb_config where productName ='" & Replace(SOLBENIA_ProductName, "'", "''") & "'"
            cdbObj.ExecuteQry(strQry, Nothing, True, "")

            ' Each product writes the install path to three places: its own database's RPTPATH
            ' row, its own key in localdata.ini and a value under one per-user registry key. All
            ' three branches also set ADB_REINS to 1.
            If SOLBENIA_ProductName = "RPOS7" Then
                cdbObj.ExecuteQry("UPDATE RPOS7..MED_INV_CONFIG SET MIC_CAT_NAME='" & Replace(InstallationPath, "'", "''") & "' where MIC_TYPE='RPTPATH'", Nothing, True, "")

                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "RPOS7PATH", InstallationPath)
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ADB_REINS", "1")
                ' CreateSubKey opens the key for writing, creating it when it does not exist.
                Using regKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\EvveVo")
                    regKey.SetValue("RPOS7PATH", InstallationPath)
                End Using
            ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                cdbObj.ExecuteQry("UPDATE medishopdb..MED_INV_CONFIG SET MIC_CAT_NAME='" & Replace(InstallationPath, "'", "''") & "' where MIC_TYPE='RPTPATH'", Nothing, True, "")
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "RPOSPATH", InstallationPath)
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ADB_REINS", "1")
                Using regKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\EvveVo")
                    regKey.SetValue("RPOSPATH", InstallationPath)
                End Using
            ElseIf SOLBENIA_ProductName = "DE6" Then
                cdbObj.ExecuteQry("UPDATE Alrelin..MED_INV_CONFIG SET MIC_CAT_NAME='" & Replace(InstallationPath, "'", "''") & "' where MIC_TYPE='RPTPATH'", Nothing, True, "")

                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "DEPATH", InstallationPath)
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ADB_REINS", "1")

                ' Only DE6 also stores the trimmed, encrypted product key in the INI file.
                WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Scathed", fnencrypt(Trim(productKey), "<ENCRYPTION_KEY>"))
                Using regKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\EvveVo")
                    regKey.SetValue("DEPATH", InstallationPath)
                End Using
            End If

            cdbObj.ExecuteQry("Delete from " & baseDbName & "..med_request_process where MRP_REQUEST_ID in(500,501,502)", Nothing, True, "")

            If Directory.Exists(InstallationPath & "\PRNs") Then
                ' Get the files in the directory 
                Dim di = New DirectoryInfo(InstallationPath & "\PRNs")
                Dim fi As FileInfo

                ' A file's name, lowercased and with ".prn" removed, is the profile key, e.g.
                ' Label1.PRN updates profile "label1" with its full path. For RPOS6.5, any file
                ' whose full path contains "275" updates device setting row 275 instead. For DE6
                ' the loop changes nothing.
                Dim fiArr As FileInfo() = di.GetFiles()
                For Each fi In fiArr

                    If SOLBENIA_ProductName = "RPOS7" Then
                        cdbObj.ExecuteQry("update " & baseDbName & "..med_barcode_profile set MBP_PROFILE_PATH= '" & Replace(fi.FullName, "'", "''") & "' where MBP_PROFILE_ID='" & Replace(Replace(fi.Name.ToLower, ".prn", ""), "'", "''") & "'", Nothing, True, "")
                    ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                        If fi.FullName.Contains("275") = True Then
                            cdbObj.ExecuteQry("update " & baseDbName & "..DEVICE_SETTINGS_LIST_DTL set DSLD_VALUES= '" & Replace(fi.FullName, "'", "''") & "' where DSLD_PK=275", Nothing, True, "")
                        Else
                            cdbObj.ExecuteQry("update " & baseDbName & "..med_barprint_profile set mbp_filename= '" & Replace(fi.FullName, "'", "''") & "' where mbp_name='" & Replace(Replace(fi.Name.ToLower, ".prn", ""), "'", "''") & "'", Nothing, True, "")
                        End If
                    End If
                Next
            End If

            ' The registration tool runs silently against the install folder. The loop below pumps
            ' window messages until the tool exits, so the form keeps repainting while it waits.
            Dim dllreg As Process = Process.Start(InstallationPath & "\sys_app_dll_files\dllregister.exe", "/VERYSILENT /NORESTART /DIR=" & Chr(34) & InstallationPath & Chr(34))
            Dim idpid As Long = dllreg.Id
            'Wait for completion
            Do
                Application.DoEvents()


            Loop While dllreg.HasExited = False

            ' On a nonzero exit code, the product's path value is deleted from the registry key
            ' and End stops the whole application, so none of the later steps run.
            If dllreg.ExitCode <> 0 Then
                Registry.CurrentUser.OpenSubKey("Software\EvveVo", True).DeleteValue(Product_Apppath)
                End
            End If
            ' Reached only after the registration tool exits with code 0; the grid is refreshed
            ' and the normal cursor restored.
            UpdateReinsSts(modCommon.orderno, modCommon.skucode)
            ShowReinstallationGrid()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' An exception at any earlier step is logged here and ends the reinstallation without
            ' rethrowing.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "call_Reinstallation", True)
        End Try
    End Sub

    ''' <summary>
    ''' tag selects the action. "restart" stops the service unless it is already stopped and then
    ''' starts it, "stop" stops it unconditionally, and "start" starts it only when it is not
    ''' running. Any other tag does nothing. These waits have no timeout, so the call blocks until
    ''' the state is reached; errors are logged and not rethrown.
    ''' </summary>
    Public Sub restartSQLservice(ByVal tag As String)
        Try

            Using service As New ServiceController("MSSQL$SOLBENIA")
                If tag = "restart" Then
                    WriteSetupLog("I", "restarting SQL", "", "", True)
                    If service.Status <> ServiceControllerStatus.Stopped Then
                        service.Stop()
                        service.WaitForStatus(ServiceControllerStatus.Stopped)
                    End If
                    service.Start()
                    service.WaitForStatus(ServiceControllerStatus.Running)
                ElseIf tag = "stop" Then
                    service.Stop()
                    service.WaitForStatus(ServiceControllerStatus.Stopped)
                ElseIf tag = "start" And service.Status <> ServiceControllerStatus.Running Then
                    service.Start()
                    service.WaitForStatus(ServiceControllerStatus.Running)

                End If

            End Using
        Catch ex As Exception
            WriteLog("Proc: restartSQLservice. " & Chr(13) + Chr(10) & "Msg: " & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 1 when the SOLBENIA service is installed and 0 when it is not. On an exception, the
    ''' function ends without a Return and yields 0.
    ''' </summary>
    Function IsSQLAvailable() As Short
        Try
            Dim arrService As ServiceController() = ServiceController.GetServices()
            ' The service name has to match exactly among all services on the machine.
            Dim sqlInstance = arrService.FirstOrDefault(Function(s) s.ServiceName = "MSSQL$SOLBENIA")
            If sqlInstance Is Nothing Then
                Return 0
            Else
                Return 1
            End If
        Catch ex As Exception
            WriteLog("Proc: restartSQLservice. " & Chr(13) + Chr(10) & "Msg: " & ex.Message, False)
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the service is already running or reaches Running within 100 seconds. A
    ''' missing service, a failed start or a timed-out wait throws, which shows a message, logs it
    ''' and returns False.
    ''' </summary>
    Function IsSQLRunningCondition() As Boolean
        Try
            Using service As New ServiceController("MSSQL$SOLBENIA")
                If service.Status <> ServiceControllerStatus.Running Then
                    Dim timeout As TimeSpan = TimeSpan.FromMilliseconds(100000)
                    service.Start()
                    service.WaitForStatus(ServiceControllerStatus.Running, timeout)
                End If
            End Using
            Return True
        Catch ex As Exception
            MsgBox("SQL is available but it could not be initiated. Please check your SQL service whether is corrupted or re-install with SOLBENIA instance and try again.", MsgBoxStyle.Information)
            WriteLog("SQL is available but it could not be initiated. Please check your SQL service whether is corrupted or re-install with SOLBENIA instance and try again.", False)
            Return False
        End Try
    End Function

    Private Sub chkDownload_Click(sender As Object, e As EventArgs) Handles chkDownload.Click
        If chkDownload.Checked Then
            ' isManualSelection follows the checkbox state after every click.
            isManualSelection = True
        Else
            isManualSelection = False
        End If
    End Sub
    ''' <summary>
    ''' Sets the product-specific values that call_Reinstallation reads: setup file, base, trace and
    ''' audit database names, registry value name, default credentials and image. A product name not
    ''' listed here leaves all of them unchanged.
    ''' </summary>
    Private Sub INIT_VALUES()

        If SOLBENIA_ProductName = "RPOS7" Then
            SetupName = "RPOS7SETUP.exe"
            baseDbName = "RPOS7"
            TracDbName = "RPOS7TracDB"
            AudDbName = "MedAudDBRPOS7"
            Product_Apppath = "RPOS7PATH"
            DefUserName = "Admin"
            UserPwd = "admin"
            picProduct.Image = My.Resources.RPOS7
        ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
            SetupName = "RPOSSETUP.exe"
            baseDbName = "medishopdb"
            TracDbName = "RPOSTracDB"
            AudDbName = "rposauditdb"
            Product_Apppath = "RPOSPATH"
            DefUserName = "Admin"
            UserPwd = "admin"
            picProduct.Image = My.Resources.RPOS6_5
        ElseIf SOLBENIA_ProductName = "DE6" Then
            SetupName = "DE6SETUP.exe"
            baseDbName = "AlreLin"
            TracDbName = "DETRACDB"
            AudDbName = "MedAudDBDE"
            Product_Apppath = "DEPATH"
            DefUserName = "SUPERUSER"
            UserPwd = "SUPER"
            picProduct.Image = My.Resources.DE6
        End If
        ' The version label is shown only when customerType, compared in upper case, is CUSTOMER.
        If customerType.ToUpper = "CUSTOMER" Then
            lblversion.Visible = True
            lblversion.Text = "Ver : " + version
        End If

    End Sub

    Private Sub picFinish_Click(sender As Object, e As EventArgs)
        ' The web address is passed to explorer.exe, which hands it to the system's default
        ' handler.
        Process.Start(New ProcessStartInfo("explorer.exe", "http://www.evvevo.com/pos-reports-app.html"))
    End Sub

End Class
