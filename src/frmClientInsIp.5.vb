' Handles several steps of the install wizard. It writes the reporting web app's db_config.ini and
' the local localdata.ini settings, suggests the install drive with the most free space, lists
' existing client counters from the counter_name table, sets database and path names for each
' product, clears editions the selected vertical can't use, and extracts zip packages while moving
' a progress bar. INIT_VALUES sets baseDbName, TracDbName, AudDbName, Product_Apppath and the
' default login, which loadclientList and createLocaldata read later, so it has to run first.
' WriteDBConfigini overwrites TracDbName with its own spelling, for example DETRAC_MASTER instead
' of DETRACDB for DE6, so the order of these calls changes what createLocaldata stores as
' AccountsDB.
Imports Setup.modCommon
Imports System.IO
Imports Setup.ModLicense
Imports LumenWorks.Framework.IO.Csv
Imports System.Data.SqlClient
Imports System.Data
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Ionic.Zip
Partial Public Class frmClientInsIp
    Inherits System.Windows.Forms.Form

    'Zip class

#Region "19-04-2022 Client changes"
    ''' <summary>
    ''' Appends a [dbconfig] section to db_config.ini, because OpenTextFileWriter is called with
    ''' True, and creates the dev_help folder first if it is missing. Calling it twice leaves two
    ''' sections in the file.
    ''' </summary>
    Private Sub WriteDBConfigini()
        Dim Folderpath As String = modCommon.InstallationPath + "\WebReporter\WebReporter\dev_help"
        If Not Directory.Exists(Folderpath) Then
            Directory.CreateDirectory(Folderpath)
        End If
        Dim oSW As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(Folderpath + "\db_config.ini", True)
        oSW.WriteLine("[dbconfig]")
        oSW.WriteLine("tomcat_conf_cluster=false")
        oSW.WriteLine("IPAddress=localhost")
        oSW.WriteLine("PortNo=1433")
        oSW.WriteLine("Database_Driver=mssql")
        oSW.WriteLine("User_Name=sa")
        oSW.WriteLine("Password=<sa-password>")
        oSW.WriteLine("User_Name1=t_raymedi_hq_dump")
        oSW.WriteLine("User_Name2=t_raymedi_hq_dump")
        oSW.WriteLine("resource.maxactive=100")
        oSW.WriteLine("resource.maxidle=30")
        oSW.WriteLine("Tns_Name=XE")
        oSW.WriteLine("cs_enable=True")
        oSW.WriteLine("App.webappname=WebReporter")
        oSW.WriteLine("Is_weborder=0")
        ' Picks the base product and the trac database name. Any product name other than RPOS6.5
        ' or RPOS7 falls through to DE6, and the shared TracDbName field is changed here as well.
        Dim baseproduct As String = ""
        If SOLBENIA_ProductName = "RPOS6.5" Then
            baseproduct = "RPOS6"
            TracDbName = "RPOSTRACDB"
        ElseIf SOLBENIA_ProductName = "RPOS7" Then
            baseproduct = "RPOS7"
            TracDbName = "RPOS7TRACDB"
        Else
            baseproduct = "DE6"
            TracDbName = "DETRAC_MASTER"
        End If
        oSW.WriteLine("BaseProduct=" & baseproduct)
        ' PRODUCT_NAME is the base product, except that DE6 is written as DE. So RPOS7 gives RPOS7
        ' and DE6 gives DE.
        oSW.WriteLine("PRODUCT_NAME=" & IIf(baseproduct = "DE6", "DE", baseproduct))
        oSW.WriteLine("rpostracdb.Database_Name=" & TracDbName)
        oSW.WriteLine("Database_Name=" & databaseNameforInfo)
        oSW.WriteLine("InstanceName=solbenia")
        oSW.WriteLine("srfw=false")
        oSW.WriteLine("rpostracdb.Database_Name=" & TracDbName)
        oSW.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Fills cmbDrive with every fixed drive that is ready, and returns the one with the most
    ''' available free space, which is also put into the combo text. In VB an unset string compares
    ''' equal to "", so the first qualifying drive always seeds the maximum. Because the test is a
    ''' strict less-than, a tie keeps the earlier drive: with C: at 20 GB and D: and E: both at 50
    ''' GB, D: is chosen.
    ''' </summary>
    Public Function get_freespaceDrivename() As String
        Dim freespacedrive As String
        Try
            Dim max_freespace As Double
            Dim max_Drivename As String

            Call WriteSetupLog("I", "Get more free space drive for suggest to installation", "", "", True)

            cmbDrive.Items.Clear()
            For Each drive_info As System.IO.DriveInfo In My.Computer.FileSystem.Drives
                If (drive_info.DriveType = IO.DriveType.Fixed) And (drive_info.IsReady = True) Then

                    cmbDrive.Items.Add(drive_info.Name)

                    'get drive has more free space(max free space drive)
                    If max_Drivename = "" Or max_freespace < drive_info.AvailableFreeSpace Then
                        max_freespace = drive_info.AvailableFreeSpace
                        max_Drivename = drive_info.Name
                    End If
                End If
            Next
            ' When no fixed, ready drive was found, the root of the Windows system directory (for
            ' example C:\) becomes both the only entry and the suggestion.
            If cmbDrive.Items.Count = 0 Then
                cmbDrive.Items.Add(Path.GetPathRoot(System.Environment.SystemDirectory))
                max_Drivename = Path.GetPathRoot(System.Environment.SystemDirectory)
                max_freespace = My.Computer.FileSystem.GetDriveInfo(Path.GetPathRoot(System.Environment.SystemDirectory)).AvailableFreeSpace
            End If
            cmbDrive.Text = max_Drivename
            freespacedrive = max_Drivename
            ' Logs the free space in MB, that is bytes divided by 1024 squared and rounded to two
            ' places.
            Call WriteSetupLog("I", max_Drivename + "is has more space than other drives. Free space :" & (Math.Round(max_freespace / (1024 * 1024), 2)), "", "", True)

        Catch ex As Exception
            ' On an error the exception is only logged, and the function returns whatever drive
            ' name was found before the failure, which may be Nothing.
            Call WriteSetupLog("E", ex.Message, "frmSetupWizard", "get_freespaceDrivename", True)
        End Try
        Return freespacedrive
    End Function

    ''' <summary>
    ''' Runs on each drive change. It sets the install folder on the new drive, shows the drive's
    ''' free space, colours the label red when the drive holds Windows, and sets the shared
    ''' IsShortOfSpace flag.
    ''' </summary>
    Private Sub cmbDrive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDrive.SelectedIndexChanged
        ' Bytes become GB rounded to two places. So 4.5 GB shows and tests as 4.5 and fails the 5 GB
        ' check.
        Dim space As Double : space = Math.Round((My.Computer.FileSystem.GetDriveInfo(cmbDrive.Text).AvailableFreeSpace) / (1024 * 1024 * 1024), 2)
        ' cmbDrive.Text is a root such as "D:\" that already ends in a separator, so the result is
        ' "D:\EvveVo".
        txtBrowse.Text = cmbDrive.Text + "EvveVo"
        ' The Windows drive only gets a warning label. It does not set IsShortOfSpace, so choosing
        ' it is still allowed.
        If Path.GetPathRoot(System.Environment.SystemDirectory) = cmbDrive.Text Then
            lblfreediskspace.Text = "Drive free space : " & space & " GB" + "  [NOT RECOMMENDED, SINCE ITS A WINDOWS INSTALLED DRIVE]"
            lblfreediskspace.ForeColor = Color.Red
        Else
            lblfreediskspace.Text = "Drive free space : " & space & " GB"
            lblfreediskspace.ForeColor = Color.FromArgb(79, 86, 100)
        End If
        ' Only the 5 GB threshold decides IsShortOfSpace. The flag is set back to False when a
        ' drive with enough space is picked.
        If space < 5 Then
            IsShortOfSpace = True
            showStatusMessage("Selected drive doesn't have sufficient space. Minimum free drive space required atleast 5 GB to continue the installation")
            Exit Sub
        Else
            IsShortOfSpace = False
        End If
    End Sub


    ''' <summary>
    ''' Connects to baseDbName, so INIT_VALUES must have set it already. It lists every counter code
    ''' except SERVE in cmbPrdAvailableList. When there are none, it hides the list and shows the
    ''' free-text client name box, so the user has to enter a new client.
    ''' </summary>
    Sub loadclientList()
        Dim strSQl As String = ""
        Dim cntVal As Object
        Dim dtLoadDrug As New DataTable


        cdbObj.DBConnection(baseDbName, "<sa-password>")
        cntVal = cdbObj.GetValueFromTbl("select count(*) from counter_name where cn_ctr_code <> 'SERVE'", Nothing, True)
        cmbPrdAvailableList.Items.Clear()
        ' cntVal is an Object from a scalar query, and comparing it to 0 relies on VB's late-bound
        ' numeric conversion.
        If cntVal = 0 Then
            txtClientName.Visible = True
            lblClientName.Visible = True
            cmbPrdAvailableList.Visible = False
            showStatusMessage("You have not installed any clients. Please continue with New Client Installation")
            Exit Sub
        Else

            ' The filter depends on the product: RPOS6.5 keeps rows where CN_CTR_TAG is 'N', RPOS7
            ' keeps rows where cn_active is 'Y', and other products keep every code except SERVE.
            If SOLBENIA_ProductName = "RPOS6.5" Then
                strSQl = "select cn_ctr_code from counter_name where cn_ctr_code <> 'SERVE' AND CN_CTR_TAG = 'N'"
            ElseIf SOLBENIA_ProductName = "RPOS7" Then
                strSQl = "select cn_ctr_code from counter_name where cn_ctr_code <> 'SERVE' and cn_active = 'Y'"
            Else
                strSQl = "select cn_ctr_code from counter_name where cn_ctr_code <> 'SERVE'"
            End If
            dtLoadDrug = cdbObj.GetDataTable(strSQl, Nothing)

            ' Adds the first column of each row as text, in the order the query returns them.
            For i = 0 To dtLoadDrug.Rows.Count - 1
                cmbPrdAvailableList.Items.Add(dtLoadDrug.Rows(i).Item(0).ToString)
            Next
            lblClientName.Visible = True
            cmbPrdAvailableList.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Writes the install settings into the LOCAL section of localdata.ini. Most values pass
    ''' through fnencrypt, and the licence fields use a separate key argument. It depends on
    ''' INIT_VALUES having set Product_Apppath, baseDbName, AudDbName, TracDbName and the default
    ''' login. An exception stops the remaining writes and is only logged.
    ''' </summary>
    Private Sub createLocaldata()
        Try
            Call WriteSetupLog("I", "createLocaldata", "frmClientInsIp", "", True)

            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "ProductName", SOLBENIA_ProductName)
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "InsSessionID", PosttoCRMHeaderValue)
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "username", fnencrypt("sa", ""))

            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "pwassword", fnencrypt("<sa-password>", ""))
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "datasourcename", fnencrypt(".\solbenia", ""))

            ' sqltype is SQL only when EvaluationMode is exactly "live". Any other mode stores
            ' LOCALDB.
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "sqltype", fnencrypt(IIf(EvaluationMode = "live", "SQL", "LOCALDB"), ""))

            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "instype", fnencrypt("SERVER", ""))
            ' The key name is the product's path key from INIT_VALUES, for example RPOS7PATH for
            ' RPOS7, and its value is the install folder.
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", Product_Apppath, InstallationPath)

            ' Only DE6 gets a DBPath entry. Other products store DBName as RPOS7 or medishopdb,
            ' which matches what INIT_VALUES puts in baseDbName.
            If SOLBENIA_ProductName = "DE6" Then
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "DBName", baseDbName)
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "DBPath", InstallationPath + "\DATA")
            Else
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "DBName", IIf(SOLBENIA_ProductName = "RPOS7", "RPOS7", "medishopdb"))
            End If

            ' The business name is reversed before it is encrypted.
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "name", fnencrypt(StrReverse(businessName), ""))
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Tribulation", fnencrypt(LicName, ""))
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Benefaction", validupto)
            ' Terminus is the current date plus validupto days, formatted with the pattern
            ' dd-mmm-yyyy. If validupto is "30", that is 30 days from now; if it is not numeric,
            ' Val gives 0 and the date is today.
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Terminus", fnencrypt(Format(DateAdd("D", Val(validupto), DateTime.Now), "dd-mmm-yyyy"), "<encryption-key>"))
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Respitdage", fnencrypt(Trim(GracePeriod), "<encryption-key>"))
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Scathed", fnencrypt(Trim(productKey), "<encryption-key>"))
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Conectar", fnencrypt(Trim(ActivationKey), "<encryption-key>"))
            ' Only the first 17 characters of orderno are stored.
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Snog", fnencrypt(Mid(orderno, 1, 17), "<encryption-key>"))
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Inaugural", fnencrypt(DateTime.Now.ToString("yyyy-MM-dd"), "<encryption-key>"))
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "GFTSERVER", serverPath)
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "GFTSTORESERVER", gftstorePath)
            ' Demo installs also get the accounts keys, the trac database key for the product, and
            ' an uninsevl.txt file that records the install type.
            If EvaluationMode = "demo" Then
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "running", fnencrypt("completed", ""))
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Dbmanagerval", "YES")
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Software\RayAccounts\InstType", "0")
                If SOLBENIA_ProductName = "RPOS7" Then
                    WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Software\RayAccounts\RPOS7TracDB", "RPOS7TracDB")
                ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                    WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Software\RayAccounts\RPOSTracDB", "RPOSTracDB")
                ElseIf SOLBENIA_ProductName = "DE6" Then
                    WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Software\RayAccounts\DETracDB", "DETracDB")
                End If
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Software\RayAccounts\EdType", "Server")
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Software\RayAccounts\Password", fnencrypt("<sa-password>", ""))
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Software\RayAccounts\running", fnencrypt("completed", ""))
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Software\RayAccounts\Server", "")
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Software\RayAccounts\Login", DefUserName)
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "Software\RayAccounts\Password", UserPwd)
                WriteIniValue(InstallationPath + "\uninsevl.txt", "LOCAL", "Instype", EvaluationMode)
            End If

            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "MainDB", fnencrypt(baseDbName, ""))
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "AuditDB", fnencrypt(AudDbName, ""))
            WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "AccountsDB", fnencrypt(TracDbName, ""))

            ' Client installs write the instype key again, this time as Client instead of the
            ' SERVER value written above, and add a client data source.
            If InstallType = "Client" Then
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "instype", fnencrypt("Client", ""))
                WriteIniValue(InstallationPath + "\localdata.ini", "LOCAL", "clientdatasourcename", fnencrypt(".\SOLBENIA", ""))
            End If
        Catch ex As Exception
            Call WriteSetupLog("E", ex.Message, "frmSetupWizard", "createLocaldata", True)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the setup executable, the three database names, the app path key and the default login
    ''' from SOLBENIA_ProductName. An unrecognised product leaves all of these values unchanged.
    ''' </summary>
    Private Sub INIT_VALUES()
        Call WriteSetupLog("I", "INIT_VALUES", "frmClientInsIp", "", True)
        If SOLBENIA_ProductName = "RPOS7" Then
            SetupName = "RPOS7SETUP.exe"
            baseDbName = "RPOS7"
            TracDbName = "RPOS7TracDB"
            AudDbName = "MedAudDBRPOS7"
            Product_Apppath = "RPOS7PATH"
            DefUserName = "Admin"
            UserPwd = "admin"
        ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
            SetupName = "RPOSSETUP.exe"
            baseDbName = "medishopdb"
            TracDbName = "RPOSTracDB"
            AudDbName = "rposauditdb"
            Product_Apppath = "RPOSPATH"
            DefUserName = "Admin"
            UserPwd = "admin"
        ElseIf SOLBENIA_ProductName = "DE6" Then
            SetupName = "DE6SETUP.exe"
            baseDbName = "RayMedi"
            TracDbName = "DETRACDB"
            AudDbName = "MedAudDBDE"
            Product_Apppath = "DEPATH"
            DefUserName = "SUPERUSER"
            UserPwd = "SUPER"
        End If
    End Sub

    ''' <summary>
    ''' For each edition code, membership is tested with IndexOf(VerticalId) &lt;&gt; -1. If the
    ''' vertical is in that edition's not-supported list and that edition is the one selected,
    ''' EditionValue is cleared and enbvalue is reset to 0. For example, a vertical listed in
    ''' SRnotsupportedList with EditionValue "SR" ends up with "" and no message. Only the CR case
    ''' shows a message.
    ''' </summary>
    Private Sub editionVSvertical()
        If CRnotsupportedList.IndexOf(VerticalId) <> -1 Then
            If EditionValue = "CR" Then
                showStatusMessage("Cash register edition not supported for selected vertical")
                EditionValue = ""
                enbvalue = 0
            End If
        End If
        If SRnotsupportedList.IndexOf(VerticalId) <> -1 Then
            If EditionValue = "SR" Then
                EditionValue = ""
                enbvalue = 0
            End If
        End If

        If SDnotsupportedList.IndexOf(VerticalId) <> -1 Then
            If EditionValue = "SD" Then
                EditionValue = ""
                enbvalue = 0
            End If
        End If
        If PFnotsupportedList.IndexOf(VerticalId) <> -1 Then
            If EditionValue = "PF" Then
                EditionValue = ""
                enbvalue = 0
            End If
        End If
        If EEnotsupportedList.IndexOf(VerticalId) <> -1 Then
            If EditionValue = "EE" Then
                EditionValue = ""
                enbvalue = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Extracts every entry of the archive at FilePath into sourcePath and silently overwrites
    ''' existing files. The progress handler is attached only for a REINSTALL or when ServerType is
    ''' "C". On failure during a Client install, deleteExistingClone is called before the error is
    ''' logged and thrown again to the caller.
    ''' </summary>
    Public Sub Unzip(ByVal FilePath As String, ByVal sourcePath As String)
        Try
            Call WriteSetupLog("I", "Unzip", "frmClientInsIp", "", True)
            Using zip As ZipFile = ZipFile.Read(FilePath)
                zip.CompressionLevel = Ionic.Zlib.CompressionLevel.Default
                zip.CompressionMethod = CompressionMethod.None
                If InstallType = "REINSTALL" Then
                    AddHandler zip.ExtractProgress, AddressOf zip_ExtractProgress
                ElseIf ServerType = "C" Then
                    AddHandler zip.ExtractProgress, AddressOf zip_ExtractProgress
                End If

                zip.ExtractAll(sourcePath, ExtractExistingFileAction.OverwriteSilently)
            End Using
        Catch ex As Exception
            If InstallType = "Client" Then
                objCI.deleteExistingClone()
            End If
            Call WriteSetupLog("I", ex.Message.ToString, "frmClientInsIp", "Unzip", True)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Keeps a running total in sumZipFile, in units of bytes divided by 1010, across all entries
    ''' and shows it on pgNTinsContious. The total and lastVal fields track the current entry
    ''' between calls. A ProgressBar throws if Value goes above its Maximum, so the bar's range must
    ''' fit the archive size in these units.
    ''' </summary>
    Private Sub zip_ExtractProgress(ByVal sender As Object, ByVal e As Ionic.Zip.ExtractProgressEventArgs)
        ' Extraction runs on the UI thread, so DoEvents lets the form repaint and show progress.
        System.Windows.Forms.Application.DoEvents()
        ' A new TotalBytesToTransfer marks a new entry. The rest of the previous entry plus the
        ' bytes already done in the new one are added. For example, with a previous total of 5000
        ' and lastVal of 4000, a new entry at 1000 bytes adds (5000 - 4000 + 1000) / 1010, about
        ' 1.98.
        If total <> e.TotalBytesToTransfer Then
            sumZipFile += (total - lastVal + e.BytesTransferred) / 1010
            total = e.TotalBytesToTransfer
        Else
            sumZipFile += (e.BytesTransferred - lastVal) / 1010
        End If
        lastVal = e.BytesTransferred
        pgNTinsContious.Value = sumZipFile

    End Sub
End Class
