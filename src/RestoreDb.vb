' Stages and restores a customer's SQL Server databases during setup, from a folder of backup
' (.bak) files or data and log (.mdf/.ldf) files. FindCustInfo_frm_Dbase finds the main database
' in the folder and stops if the registry shows an earlier installation. Otherwise it loads that
' database as the staging database tempReinsRefDB and reads customer and shop details from it
' through the small query functions. It stores the file mode in DBsetType and the product in
' shared globals. restoreDb reads these to restore or attach the full set into the installation
' folder, then drops the staging database. Service helpers stop, start or wait for the SQL Server
' instance.
Option Explicit On
Imports System.IO
Imports System.ServiceProcess
Public Class RestoreDb

#Region "Variable Declarations..."
    Public ConnObj As Object
    Dim WithEvents downloader As New FileDownloader(False)
    Dim sqlsetupPath As String
    Dim IsFullFile As Boolean
    Dim cdbObj As clsDBConn
    ''' <summary>
    ''' Holds the install path read by ChecKoldinstallation. Being a field, it keeps its value
    ''' across calls, so a later call that cannot open the registry key still sees the path read
    ''' earlier.
    ''' </summary>
    Dim prdpath As String = ""
    Dim InstallationisinProgress As Boolean
    Dim _dblist As New Dictionary(Of String, String)
    Dim _ProductName As String
#End Region


    Dim _aud_db As String
    Dim _main_db As String
    Dim _trac_db As String


    Dim MainDBName As String


    ''' <summary>
    ''' Returns True, after showing a message, when the registry holds an install path for the value
    ''' named by Product_Apppath and InstallType is not SWITCHTOLIVE. Otherwise the function ends
    ''' without Return and yields False. Product_Apppath must be set first, as
    ''' FindCustInfo_frm_Dbase does just before each call.
    ''' </summary>
    Public Function ChecKoldinstallation() As Boolean
        Try
            WriteSetupLog("I", "Checking for old installation", "frmBrowseDb", "", True)
            Dim objok As Microsoft.Win32.RegistryKey
            ' The key is opened under the current user's hive. When the key is absent, no value is
            ' read and the earlier contents of prdpath stand.
            objok = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\EvveVo", True)
            If Not objok Is Nothing Then
                ' GetValue gives Nothing when the named value is missing. Visual Basic treats a
                ' Nothing string as equal to "", so the check below reads that as no installation.
                ' The global installedPathOfProduct takes the same value either way.
                prdpath = objok.GetValue(Product_Apppath)
                installedPathOfProduct = prdpath
            End If
            ' And does not short-circuit, so both sides are evaluated. A SWITCHTOLIVE install is
            ' allowed to proceed even when a path exists.
            If prdpath <> "" And InstallType <> "SWITCHTOLIVE" Then
                MsgBox("System has identified the previous installation present in your PC, Please use the ""Uninstall"" option and try again. ", vbCritical)
                Return True
            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "frmInstaller_Activated", True)
        End Try
    End Function

    ''' <summary>
    ''' Finds the first main database in the folder, stages it as tempReinsRefDB and returns the
    ''' customer details read from it. Each .bak file is checked on its own using its file list. The
    ''' first .mdf or .ldf file instead makes the code scan the whole folder for primary data files,
    ''' and that branch always ends the loop. An empty folder, or no recognised main database, gives
    ''' an empty dictionary. An old installation, a rejected set or an unhandled error gives
    ''' Nothing.
    ''' </summary>
    Public Function FindCustInfo_frm_Dbase(ByVal path As String, ByVal status As Boolean) As Dictionary(Of String, String)
        Try
            WriteSetupLog("I", "Calling FindCustInfo_frm_Dbase", "frmRestoreDb", "", True)

            Dim CustInfoDt As New Dictionary(Of String, String)

            Dim cdb As New clsDBConn
            Dim strsql As String
            Dim bkupsetpath As String
            Dim cdbmainDbFilePath As String
            Dim dirInfo As DirectoryInfo = New DirectoryInfo(path)
            cdb.DBConnection("master", "Fiduciary")

            ' In sys.databases, state 1 is RESTORING and state 3 is RECOVERY_PENDING. Only
            ' databases stuck in those states are listed, so a leftover staging database in either
            ' state is dropped before new staging starts.
            strsql = "select b.name as NameOfDb , b.filename as filename from sys.databases A inner join  sysdatabases B on a.database_id = b.dbid   where a.state = 1 or a.state = 3 group by b.name,b.dbid,b.filename"
            WriteSetupLog("I", "Getting list of Inactive db's.", "frmRestoreDb", "", True)
            Dim dts As DataTable = cdb.GetDataTable(strsql, Nothing)
            ' Only tempReinsRefDB is acted on. Any other listed database is left as it is.
            For Each dbname As Object In dts.Rows

                If (dbname("NameOfDb").ToString.ToUpper = "TEMPREINSREFDB") Then
                    WriteSetupLog("I", "Dropping database TEMPREINSREFDB", "frmRestoreDb", "", True)
                    cdb.ExecuteQry("if db_id('tempReinsRefDB') is not null begin Drop Database tempReinsRefDB end", Nothing, True, "")
                End If
            Next


            ' An empty folder shows a message and returns an empty dictionary, so the caller gets
            ' no details but no exception.
            If (dirInfo.GetFiles().Count <= 0) Then
                WriteSetupLog("I", "Folder is empty.", "frmRestoreDb", "", True)
                MsgBox("Folder is Empty", MsgBoxStyle.Information)
                Return CustInfoDt
            End If
            For Each file1 As FileInfo In dirInfo.GetFiles()

                If file1.Extension.ToUpper = ".BAK" Then
                    Try
                        WriteSetupLog("I", "BAK files selected", "frmRestoreDb", "", True)
                        Dim backupdbInfo As New DataTable
                        Dim errmsg As String = ""
                        ' RESTORE FILELISTONLY returns one row per file in the backup, and the
                        ' path is quoted by doubling single quotes. This overload fills errmsg,
                        ' which lets the log separate a "media family" error from other read
                        ' failures.
                        backupdbInfo = cdb.GetDataTable("RESTORE FILELISTONLY FROM DISK = '" & Replace(file1.FullName, "'", "''") & "' WITH FILE = 1", errmsg, Nothing)
                        Dim dbName As String = ""
                        ' Both branches only log. A Nothing table then fails at the Rows check
                        ' below, the per-file Catch logs that, and the scan moves to the next
                        ' file.
                        If backupdbInfo Is Nothing Then
                            If errmsg.Contains("media family") Then
                                WriteSetupLog("E", "Selected Backup SQL version is higher than the installed version.Kindly use same version of SQL", "frmRestoreDb", "", True)
                            Else
                                WriteSetupLog("E", "Could not get the database info [" & file1.FullName & "] to restore the database" & Environment.NewLine & "Please check the folder/directory permission rights or move the backup folder to some other drive which has full permission.", "frmRestoreDb", "", True)
                            End If
                        End If

                        ' The first file's logical name picks the database name by substring,
                        ' tested in order. A name containing AUD is matched before the MEDISHOPDB
                        ' and TRAC tests, and EndsWith RAYMEDI is tested before the broader
                        ' Contains RAYMEDI.
                        If backupdbInfo.Rows.Count <> 0 Then
                            If backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("AUD") Then
                                dbName = "MedAudDBRPOS7"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("MEDISHOPDB") Then
                                dbName = "MEDISHOPDB"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("AUD") Then
                                dbName = "rposauditdb"


                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("TRAC") Then
                                dbName = "RPOS7TRACDB"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("TRAC") Then
                                dbName = "RPOSTracDB"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("AUD") Then
                                dbName = "MedAudDBDE"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("DETRAC_MASTER") Then
                                dbName = "DETrac_Master"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("DETRACDB") Then
                                dbName = "DETracDB"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("RAYMEDIMASTER") Then
                                dbName = "Raymedimaster"
                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.EndsWith("RAYMEDI") Then
                                dbName = "RayMedi"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("RAYMEDI") Then
                                ' The yearly name turns over in April. In month 4 or later of year
                                ' Y the name ends Y_Y+1; in months 1 to 3 it ends Y-1_Y. Such a
                                ' name maps to no product in findProduct, so it is not staged.
                                If Now.Month >= 4 Then
                                    dbName = "Raymedi1_" & Now.Year & "_" & Now.Year + 1
                                Else
                                    dbName = "Raymedi1_" & Now.Year - 1 & "_" & Now.Year
                                End If

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("RPOS7") Then
                                dbName = "RPOS7"

                            End If


                        End If
                        If dbName <> "" Then
                            ' Only the three main database names map to a product. That product
                            ' code goes into the shared product-name global, which later selects
                            ' restore targets in restoreDb and restoreNetradeDb.
                            Dim product As String = findProduct(dbName)
                            If product <> "" Then SOLBENIA_ProductName = product
                            ' Only a main database is staged. Audit, tracking and other recognised
                            ' backups pass through this method untouched.
                            If dbName = "RPOS7" Or dbName = "MEDISHOPDB" Or dbName.ToUpper = "RAYMEDI" Then
                                If product <> "" Then
                                    ' Product_Apppath names the registry value that
                                    ' ChecKoldinstallation reads, so it must be set before the
                                    ' call below.
                                    If dbName = "RPOS7" Then
                                        Product_Apppath = "RPOS7PATH"
                                    ElseIf dbName = "MEDISHOPDB" Then
                                        Product_Apppath = "RPOSPATH"
                                    Else
                                        Product_Apppath = "DEPATH"
                                    End If
                                    ' An existing installation stops the scan.
                                    ' isExitForOldInstallation tells the caller, and Exit Function
                                    ' leaves the return value as Nothing.
                                    If ChecKoldinstallation() = True Then
                                        WriteSetupLog("I", "Already pos installed", "frmBrowseDb", "form closing", True)
                                        isExitForOldInstallation = True
                                        Exit Function
                                    Else
                                        WriteSetupLog("I", "Pos is not already installed.", "frmRestoreDb", "", True)
                                        DBsetType = "BAK"
                                        WriteSetupLog("I", "Dropping database tempReinsRefDb", "frmRestoreDb", "", True)
                                        Try
                                            ' The drop is sent twice, with different final
                                            ' arguments to ExecuteQry. Any exception is swallowed,
                                            ' so a missing or busy staging database does not stop
                                            ' the staging restore.
                                            cdb.ExecuteQry("if db_id('tempReinsRefDB') is not null begin Drop Database tempReinsRefDB end", Nothing, True, "tempReinsRefDB")
                                            cdb.ExecuteQry("if db_id('tempReinsRefDB') is not null begin Drop Database tempReinsRefDB end", Nothing, True, "")
                                        Catch ex As Exception
                                        End Try


                                        WriteSetupLog("I", "Restoring " + dbName + "database", "frmRestoreDb", "", True)
                                        ' The staging files go under the process's current
                                        ' directory, away from InstallationPath, so staging never
                                        ' writes into the product's data folder.
                                        Dim demoDBLocation1 As String = Environment.CurrentDirectory + "\TempDBPath"

                                        ' CreateDirectory does nothing when the folder already
                                        ' exists, so repeated runs reuse the same folder.
                                        Directory.CreateDirectory(demoDBLocation1)
                                        WriteSetupLog("I", "Create Directory at " & demoDBLocation1, "frmRestoreDb", "", True)
                                        ' Assumes the file list has the data file in row 0 and the
                                        ' log in row 1. MOVE writes them as <logical name>.mdf and
                                        ' <logical name>.ldf in the staging folder, and REPLACE
                                        ' overwrites any existing tempReinsRefDB. With fewer than
                                        ' two rows, Rows(1) throws and the per-file Catch logs it.
                                        bkupsetpath = "RESTORE DATABASE  tempReinsRefDB FROM DISK='" & Replace(file1.FullName, "'", "''") & "' WITH MOVE '" & Replace(backupdbInfo.Rows(0).Item("LogicalName").ToString, "'", "''") & "' TO '" & Replace(demoDBLocation1, "'", "''") & "\" & Replace(backupdbInfo.Rows(0).Item("LogicalName").ToString, "'", "''") & ".mdf'," & "Move '" & Replace(backupdbInfo.Rows(1).Item("LogicalName").ToString, "'", "''") & "' TO '" & Replace(demoDBLocation1, "'", "''") & "\" & Replace(backupdbInfo.Rows(1).Item("LogicalName").ToString, "'", "''") & ".ldf', replace"
                                        WriteSetupLog("I", "Restoring tempReinsRefDB database started", "frmRestoreDb", "", True)
                                        cdb.ExecuteQry(bkupsetpath, Nothing, True, "")
                                        WriteSetupLog("I", "tempReinsRefDB database restoration completed", "frmInstaller", "dbcreation", True)


                                        ' The name passed on only selects the product branch in
                                        ' getInformationfromDatabase; every query there reads
                                        ' tempReinsRefDB.
                                        databaseNameforInfo = dbName
                                        WriteSetupLog("I", "getting the customer Information", "frmRestoreDb", "", True)
                                        ' The loop carries on after this. A later main-database
                                        ' backup in the same folder restages tempReinsRefDB and
                                        ' replaces these details.
                                        CustInfoDt = getInformationfromDatabase(databaseNameforInfo)
                                        WriteSetupLog("I", "Customer Information fetched from database.", "frmRestoreDb", "", True)
                                    End If
                                Else
                                    MsgBox("Not a valid database set", MsgBoxStyle.Information)
                                    WriteSetupLog("I", "Not a valid database set.", "frmRestoreDb", "", True)
                                    ' errorFlagRestore tells the caller the set was rejected, and
                                    ' Exit Function returns Nothing.
                                    errorFlagRestore = True
                                    Exit Function
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        WriteSetupLog("E", ex.Message, "frmRestoreDb", "FindCustInfo_frm_Dbase", True)
                    End Try
                ElseIf file1.Extension.ToUpper = ".LDF" Or file1.Extension.ToUpper = ".MDF" Then

                    WriteSetupLog("I", "LDF and MDF Files are being attached", "frmRestoreDb", "", True)
                    Dim dbNames As List(Of String) = New List(Of String)
                    WriteSetupLog("I", "Calling Detach database of tempReinsRefDb", "frmRestoreDb", "", True)
                    ' Removes any staging database left from an earlier run before one is attached
                    ' from this folder.
                    detachdatabase("tempReinsRefDB")
                    ' listOfDbNames is shared with attachDatabaseForBackupRestore, which clears
                    ' and refills it too. Here it pairs each database name stored in a primary
                    ' file with the path of that file's copy.
                    listOfDbNames.Clear()
                    Dim savecthomepath As String

                    Dim dt As DataTable
                    savecthomepath = Environment.CurrentDirectory + "\tempReinsDBPathMdf"

                    ' The copy folder is deleted and recreated, so File.Copy below, which does not
                    ' overwrite, never meets an earlier copy.
                    If Directory.Exists(savecthomepath) Then

                        Directory.Delete(savecthomepath, True)

                    End If

                    Directory.CreateDirectory(savecthomepath)
                    WriteSetupLog("I", "Moving mdf files to SOLBENIA Path", "frmRestoreDb", "", True)

                    ' Every file in the folder, logs included, is probed. Only files reported with
                    ' IsMDF = 1 are copied, so only primary data files reach the copy folder.
                    For Each dbFile As FileInfo In dirInfo.GetFiles
                        dt = cdb.GetDataTable("DBCC CHECKPRIMARYFILE ('" & Replace(dbFile.FullName(), "'", "''") & "', 0)", Nothing)
                        For Each dr As Object In dt.Rows
                            If dr("IsMDF") = 1 Then
                                File.Copy(dbFile.FullName(), savecthomepath + "\" + dbFile.Name())
                            End If
                        Next
                    Next

                    Dim dirInfoCopiedFiles As DirectoryInfo = New DirectoryInfo(savecthomepath)

                    For Each copiedFile As FileInfo In dirInfoCopiedFiles.GetFiles()


                        ' Option 0 confirms the copy is a primary file. Option 2 then returns
                        ' property/value rows, and the row labelled "Database name" gives the name
                        ' stored inside the file.
                        dt = cdb.GetDataTable("DBCC CHECKPRIMARYFILE ('" & Replace(copiedFile.FullName(), "'", "''") & "', 0)", Nothing)
                        For Each dr1 As Object In dt.Rows
                            If dr1("IsMDF") = 1 Then
                                dbNames.Add(dirInfo.Name)
                                dt = cdb.GetDataTable("DBCC CHECKPRIMARYFILE ('" & Replace(copiedFile.FullName(), "'", "''") & "', 2)", Nothing)
                                For Each dr As Object In dt.Rows
                                    If dr("property").ToString = "Database name" Then
                                        Dim dblist As String = dr("value").ToString()

                                        listOfDbNames.Add(dblist, copiedFile.FullName())

                                    End If

                                Next

                            End If

                        Next


                    Next

                    ' If several of the three main names are present, the last one in the listing
                    ' wins. If none is present, cdbmainDbFilePath stays unassigned and the product
                    ' globals keep their earlier values.
                    For Each item In listOfDbNames
                        If item.Key.ToUpper.Equals("RPOS7") Then
                            SOLBENIA_ProductName = "RPOS7"
                            cdbmainDbFilePath = item.Value
                            ' databaseNameforInfo chooses the product branch later in
                            ' getInformationfromDatabase.
                            databaseNameforInfo = "RPOS7"
                            Product_Apppath = "RPOS7PATH"
                        ElseIf item.Key.ToUpper.Equals("MEDISHOPDB") Then
                            SOLBENIA_ProductName = "RPOS6.5"
                            databaseNameforInfo = "MEDISHOPDB"
                            Product_Apppath = "RPOSPATH"
                            cdbmainDbFilePath = item.Value
                        ElseIf item.Key.ToUpper.Equals("RAYMEDI") Then
                            SOLBENIA_ProductName = "DE6"
                            databaseNameforInfo = "RAYMEDI"
                            Product_Apppath = "DEPATH"
                            cdbmainDbFilePath = item.Value
                        End If

                    Next
                    ' An unassigned String is Nothing, which joins as empty text in this log line.
                    WriteSetupLog("I", "Product Name :" + SOLBENIA_ProductName + "Db Name: " + databaseNameforInfo + "MainDBFilePath :" + cdbmainDbFilePath, "frmRestoreDb", "", True)

                    If ChecKoldinstallation() = True Then
                        WriteSetupLog("I", "Already pos installed", "frmBrowseDb", "form closing", True)
                        isExitForOldInstallation = True
                        Exit Function
                    Else
                        WriteSetupLog("I", "Pos is not installed already", "frmRestoreDb", "", True)

                        ' Nothing compares equal to "", so a folder without a recognised main
                        ' database returns an empty dictionary without attaching anything.
                        If cdbmainDbFilePath = "" Then
                            Return CustInfoDt
                        End If
                        'Attach the mdf file
                        DBsetType = "MDF"
                        ' Only the primary data file is named. It is attached under the staging
                        ' name, whatever name is stored inside the file.
                        cdb.ExecuteQry("CREATE DATABASE tempReinsRefDB  ON (FILENAME = '" & Replace(cdbmainDbFilePath, "'", "''") & "') FOR ATTACH", Nothing, True, "")
                        WriteSetupLog("I", "Attaching completed", "frmRestoreDb", "", True)

                        WriteSetupLog("I", "getting the customer Information", "frmRestoreDb", "", True)
                        CustInfoDt = getInformationfromDatabase(databaseNameforInfo)
                        WriteSetupLog("I", "Customer information is fetched.", "frmRestoreDb", "", True)
                        ' The whole folder was handled on this pass, so Exit For stops later files
                        ' from repeating it.
                        Exit For
                    End If
                End If
            Next

            Return CustInfoDt
        Catch ex As Exception
            ' Any failure not caught per file is logged here, and the function then returns
            ' Nothing rather than a dictionary.
            WriteSetupLog("E", ex.Message, "frmRestoreDb", "findcustomerInfo", True)
        End Try

    End Function
    ''' <summary>
    ''' Restores every recognised backup in the folder into the product's data folder; in MDF mode
    ''' it copies and attaches the data files instead. It then removes the staging database. The
    ''' mode comes from DBsetType, and any value other than BAK counts as MDF. Target names depend
    ''' on the product-name global, so one logical name can map to different databases per product.
    ''' The function has no Return, so callers receive Nothing.
    ''' </summary>
    Public Function restoreDb(ByVal path As String, ByVal status As Boolean) As Object
        Try
            WriteSetupLog("I", "Calling restoreDb", "frmRestoreDb", "", True)

            Dim dbcnt As Integer = 0
            Dim CustInfoDt As New Dictionary(Of String, String)
            Dim cdb As New clsDBConn
            Dim strsql As String
            Dim bkupsetpath As String
            cdb.DBConnection("master", "Fiduciary")
            Dim bak_MDF As String = ""
            ' The extension is used only for the log line and the file filter in the BAK branch.
            If DBsetType = "BAK" Then
                bak_MDF = ".BAK"
            Else
                bak_MDF = ".MDF"
            End If
            WriteSetupLog("I", "DB Type: " & bak_MDF, "frmRestoreDb", "", True)
            If DBsetType = "BAK" Then
                Dim dirInfo As DirectoryInfo = New DirectoryInfo(path)


                ' Every .bak file in the folder is handled in the order GetFiles returns them;
                ' other extensions are skipped.
                For Each file1 As FileInfo In dirInfo.GetFiles()

                    If file1.Extension.ToString.ToUpper = bak_MDF Then

                        Dim backupdbInfo As New DataTable
                        backupdbInfo = cdb.GetDataTable("RESTORE FILELISTONLY FROM DISK = '" & Replace(file1.FullName, "'", "''") & "' WITH FILE = 1", Nothing)
                        Dim dbName As String = ""

                        ' The name is chosen from a substring of the first logical name plus the
                        ' current product, tested in order. The last test does not check the
                        ' product.
                        If backupdbInfo.Rows.Count <> 0 Then
                            If backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("AUD") And SOLBENIA_ProductName = "RPOS7" Then
                                dbName = "MedAudDBRPOS7"
                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("MEDISHOPDB") And SOLBENIA_ProductName = "RPOS6.5" Then
                                dbName = "MEDISHOPDB"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("AUD") And SOLBENIA_ProductName = "RPOS6.5" Then
                                dbName = "rposauditdb"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("TRAC") And SOLBENIA_ProductName = "RPOS7" Then
                                dbName = "RPOS7TRACDB"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("TRAC") And SOLBENIA_ProductName = "RPOS6.5" Then
                                dbName = "RPOSTracDB"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("AUD") And SOLBENIA_ProductName = "DE6" Then
                                dbName = "MedAudDBDE"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("DETRAC_MASTER") And SOLBENIA_ProductName = "DE6" Then
                                dbName = "DETrac_Master"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("DETRACDB_") And SOLBENIA_ProductName = "DE6" Then
                                dbName = backupdbInfo.Rows(0).Item("LogicalName").ToString

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("DETRACDB") And SOLBENIA_ProductName = "DE6" Then
                                dbName = "DETracDB"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("RAYMEDIMASTER") And SOLBENIA_ProductName = "DE6" Then
                                dbName = "Raymedimaster"
                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.EndsWith("RAYMEDI") And SOLBENIA_ProductName = "DE6" Then
                                dbName = "RayMedi"

                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("RAYMEDI") And SOLBENIA_ProductName = "DE6" Then
                                dbName = backupdbInfo.Rows(0).Item("LogicalName").ToString


                            ElseIf backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("RPOS7") Then
                                dbName = "RPOS7"

                            End If


                        End If
                        If dbName <> "" Then
                            ' dbNameText is for string literals, with single quotes doubled.
                            ' dbNameIdent is a bracketed identifier, with closing brackets
                            ' doubled. Together they keep the SQL valid for names that contain
                            ' quotes or brackets.
                            Dim dbNameText As String = Replace(dbName, "'", "''")
                            Dim dbNameIdent As String = "[" & Replace(dbName, "]", "]]") & "]"
                            WriteSetupLog("I", "Dropping database " + dbName, "frmRestoreDb", "", True)
                            Try
                                ' The old database is dropped first, twice with different final
                                ' arguments to ExecuteQry, and any failure is ignored.
                                cdb.ExecuteQry("if db_id('" & dbNameText & "') is not null begin Drop Database " & dbNameIdent & " end", Nothing, True, dbName)
                                cdb.ExecuteQry("if db_id('" & dbNameText & "') is not null begin Drop Database " & dbNameIdent & " end", Nothing, True, "")
                            Catch ex As Exception
                            End Try
                            WriteSetupLog("I", "Restoring database " + dbName, "frmRestoreDb", "", True)
                            ' Files are placed under InstallationPath\database, or under
                            ' InstallationPath\db for DE6, and named after their logical names.
                            ' REPLACE overwrites an existing database of the same name.
                            Dim dataFolder As String = If(SOLBENIA_ProductName <> "DE6", "\database\", "\db\")
                            ' Needs at least two rows in the file list. With only one, Rows(1)
                            ' throws, the outer Catch ends the whole restore, and the staging
                            ' cleanup below is skipped.
                            bkupsetpath = "RESTORE DATABASE " & dbNameIdent & " FROM DISK='" & Replace(file1.FullName, "'", "''") & "' WITH MOVE '" & Replace(backupdbInfo.Rows(0).Item("LogicalName").ToString, "'", "''") & "' TO '" & Replace(InstallationPath, "'", "''") & dataFolder & Replace(backupdbInfo.Rows(0).Item("LogicalName").ToString, "'", "''") & ".mdf'," & "Move '" & Replace(backupdbInfo.Rows(1).Item("LogicalName").ToString, "'", "''") & "' TO '" & Replace(InstallationPath, "'", "''") & dataFolder & Replace(backupdbInfo.Rows(1).Item("LogicalName").ToString, "'", "''") & ".ldf', replace"
                            WriteSetupLog("I", "Restoring " + dbName + " database", "frmInstaller", "dbcreation", True)
                            cdb.ExecuteQry(bkupsetpath, Nothing, True, "")
                            WriteSetupLog("I", dbName + " database restoration completed", "frmInstaller", "dbcreation", True)
                        End If
                    End If

                Next
            Else


                ' MDF mode copies the folder's files into the data folder and attaches every
                ' database found. It then detaches the staging database attached by
                ' FindCustInfo_frm_Dbase.
                attachDatabaseForBackupRestore(path, False)
                WriteSetupLog("I", "Detaching tempReinsRefDb", "frmRestoreDb", "", True)
                detachdatabase("tempReinsRefDB")
                WriteSetupLog("I", "Detached tempReinsRefDb", "frmRestoreDb", "", True)
            End If
            WriteSetupLog("I", "Drop tempReinsRefDb", "frmRestoreDb", "", True)
            ' SINGLE_USER WITH ROLLBACK IMMEDIATE ends other sessions so the drop is not blocked.
            ' The MULTI_USER step runs only if the database still exists, that is, if the drop
            ' failed.
            cdb.ExecuteQry("if db_id('tempReinsRefDB') is not null begin ALTER DATABASE tempReinsRefDB SET SINGLE_USER WITH ROLLBACK IMMEDIATE end ", Nothing, True, "")
            cdb.ExecuteQry("if db_id('tempReinsRefDB') is not null begin Drop Database tempReinsRefDB end", Nothing, True, "")
            cdb.ExecuteQry("if db_id('tempReinsRefDB') is not null begin  ALTER DATABASE tempReinsRefDB SET MULTI_USER end ", Nothing, True, "")
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmRestoreDb", "restoreDBs", True)
        End Try
    End Function

    ''' <summary>
    ''' Removes the named database from the server by detaching it; its files stay on disk. If the
    ''' name does not exist, an empty database is first created in a throwaway folder and then
    ''' detached, and the folder is deleted. Each SQL step is guarded by db_id, so it runs only when
    ''' it applies. Errors are logged; callers ignore the result.
    ''' </summary>
    Function detachdatabase(ByVal databaseName As String) As Boolean
        Try
            Dim cdb As New clsDBConn
            cdb.DBConnection("master", "Fiduciary")
            Dim strsql As String
            WriteSetupLog("I", "detaching database", "frmRestoreDb", "", True)
            Dim time1 As Long
            ' time1 is the current hour plus the current millisecond. At hour 14 and millisecond
            ' 250 it is 264. It is appended to the folder name and to the data file's logical
            ' name.
            time1 = Int(DateAndTime.Now.Hour() + DateAndTime.Now.Millisecond)
            ' There is no separator before the database name. For tempReinsRefDB with time1 = 264
            ' the folder is <current directory>\TempDBPathtempReinsRefDB264.
            Dim demoDBLocation As String = Environment.CurrentDirectory + "\TempDBPath" + databaseName & time1
            Directory.CreateDirectory(demoDBLocation)
            Dim dbNameText As String = Replace(databaseName, "'", "''")
            Dim dbNameIdent As String = "[" & Replace(databaseName, "]", "]]") & "]"
            Dim locationText As String = Replace(demoDBLocation, "'", "''")
            ' The data and log logical names differ, since the data name carries time1, because
            ' one database cannot use the same logical name twice.
            cdb.ExecuteQry("if db_id('" & dbNameText & "') is  null begin create DATABASE " & dbNameIdent & " on(NAME='" & dbNameText & time1 & ".dat', FILENAME= '" & locationText & "\" & dbNameText & ".MDF') LOG ON (NAME='" & dbNameText & ".dat', FILENAME='" & locationText & "\" & dbNameText & ".log') end ", Nothing, True, "")
            ' Other sessions are rolled back so sp_detach_db is not blocked. The MULTI_USER line
            ' matters only if the detach left the database in place.
            cdb.ExecuteQry("if db_id('" & dbNameText & "') is not null begin ALTER DATABASE " & dbNameIdent & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE end ", Nothing, True, "")
            cdb.ExecuteQry("if db_id('" & dbNameText & "') is not null begin exec sp_detach_db '" & dbNameText & "' end", Nothing, True, "")
            cdb.ExecuteQry("if db_id('" & dbNameText & "') is not null begin  ALTER DATABASE " & dbNameIdent & " SET MULTI_USER end ", Nothing, True, "")
            ' Deletes the throwaway folder and its contents. For a database created above, this
            ' also removes the files just detached.
            Directory.Delete(demoDBLocation, True)
            WriteSetupLog("I", "Database detached", "frmRestoreDb", "", True)
        Catch ex As Exception
            WriteSetupLog("E", "Detach database failed", "frmRestoreDb", "detachdatabase", True)
        End Try

    End Function

    ''' <summary>
    ''' Copies every file from the given folder into the product's data folder: \database, or \db
    ''' for the code mapped from RAYMEDI. It then finds each primary data file now in that folder,
    ''' detaches any database of the same stored name and attaches the file under that name. Any
    ''' error stops the remaining work and is only logged.
    ''' </summary>
    Function attachDatabaseForBackupRestore(ByVal demoDBdirPath As String, Optional ByVal isdefaultdb As Boolean = False) As Boolean
        Try
            Dim cdb As New clsDBConn
            cdb.DBConnection("master", "Fiduciary")


            ' listOfDbNames is shared with FindCustInfo_frm_Dbase and is rebuilt here from
            ' scratch.
            listOfDbNames.Clear()
            Dim savecthomepath As String = ""
            If SOLBENIA_ProductName <> "DE6" Then
                savecthomepath = InstallationPath + "\database"
            Else
                savecthomepath = InstallationPath + "\db"
            End If


            Dim dirInfoCopiedFiles1 As DirectoryInfo = New DirectoryInfo(demoDBdirPath)


            For Each dbFile In dirInfoCopiedFiles1.GetFiles()

                ' Deletes both the target copy and a file with the same name minus its extension;
                ' for X.mdf, both X.mdf and X go. File.Copy, which does not overwrite, then finds
                ' no file in its way.
                If System.IO.File.Exists(savecthomepath + "\" + Path.GetFileNameWithoutExtension(savecthomepath + "\" + dbFile.Name)) Then
                    System.IO.File.Delete(savecthomepath + "\" + Path.GetFileNameWithoutExtension(savecthomepath + "\" + dbFile.Name))
                End If

                If System.IO.File.Exists(savecthomepath + "\" + dbFile.Name) Then
                    System.IO.File.Delete(savecthomepath + "\" + dbFile.Name)
                End If


                File.Copy(dbFile.FullName(), savecthomepath + "\" + dbFile.Name())
            Next


            Dim dirInfoCopiedFiles As DirectoryInfo = New DirectoryInfo(savecthomepath)
            Dim dt As DataTable
            ' The scan covers the whole data folder, not only the files just copied, so primary
            ' files already there are reattached too.
            For Each file1 As FileInfo In dirInfoCopiedFiles.GetFiles()


                dt = cdb.GetDataTable("DBCC CHECKPRIMARYFILE ('" & Replace(file1.FullName(), "'", "''") & "', 0)", Nothing)
                For Each dr1 As Object In dt.Rows
                    If dr1("IsMDF") = 1 Then

                        ' dt is reassigned inside the loop over its own rows. The For Each keeps
                        ' enumerating the first result, and option 2 supplies the "Database name"
                        ' row.
                        dt = cdb.GetDataTable("DBCC CHECKPRIMARYFILE ('" & Replace(file1.FullName(), "'", "''") & "', 2)", Nothing)
                        For Each dr As Object In dt.Rows
                            If dr("property").ToString = "Database name" Then
                                Dim dblist As String = dr("value").ToString()

                                listOfDbNames.Add(dblist, file1.FullName())

                            End If

                        Next

                    End If

                Next


            Next

            For Each item In listOfDbNames

                ' Detaching first frees the name so CREATE DATABASE ... FOR ATTACH can claim it.
                ' The key is bracket-escaped and the path quote-escaped.
                detachdatabase(item.Key)
                cdb.ExecuteQry("CREATE DATABASE [" & Replace(item.Key, "]", "]]") & "]  ON (FILENAME = '" & Replace(item.Value, "'", "''") & "') FOR ATTACH", Nothing, True, "")


            Next


        Catch ex As Exception
            WriteSetupLog("E", "Attach database failed", "frmRestoreDb", "attachDatabaseForBackupRestore", True)
        End Try

    End Function


    ''' <summary>
    ''' Restores only backups whose first logical name contains NET, and only when the product-name
    ''' global holds the code mapped from RPOS7. The target is always the fixed name NetTrade, which
    ''' is why it appears in the SQL without escaping. Files go under InstallationPath\database, and
    ''' errors are logged.
    ''' </summary>
    Public Function restoreNetradeDb(ByVal path As String, ByVal status As Boolean) As Object
        Try

            WriteSetupLog("I", "Getting Files from " + path, "frmRestoreDb", "", True)
            Dim cdb As New clsDBConn
            Dim bkupsetpath As String
            cdb.DBConnection("master", "Fiduciary")
            WriteSetupLog("I", "DBConnection", "frmRestoreDb", "", True)
            Dim bak_MDF As String = ""
            If DBsetType = "BAK" Then
                bak_MDF = ".BAK"
            Else
                bak_MDF = ".MDF"
            End If
            Dim dirInfo As DirectoryInfo = New DirectoryInfo(path)

            For Each file1 As FileInfo In dirInfo.GetFiles()

                If file1.Extension.ToString.ToUpper = bak_MDF Then

                    Dim backupdbInfo As New DataTable
                    WriteSetupLog("I", "File Name " + file1.FullName, "frmRestoreDb", "", True)
                    backupdbInfo = cdb.GetDataTable("RESTORE FILELISTONLY FROM DISK = '" & Replace(file1.FullName, "'", "''") & "' WITH FILE = 1", Nothing)
                    WriteSetupLog("I", "Getting databae Name ", "frmRestoreDb", "", True)
                    Dim dbName As String = ""

                    If backupdbInfo.Rows.Count <> 0 Then
                        If backupdbInfo.Rows(0).Item("LogicalName").ToString.ToUpper.Contains("NET") And SOLBENIA_ProductName = "RPOS7" Then
                            dbName = "NetTrade"
                        End If
                        If dbName <> "" Then
                            WriteSetupLog("I", "Dropping database " + dbName, "frmRestoreDb", "", True)
                            Try
                                cdb.ExecuteQry("if db_id('" & dbName & "') is not null begin Drop Database " & dbName & " end", Nothing, True, dbName)
                                cdb.ExecuteQry("if db_id('" & dbName & "') is not null begin Drop Database " & dbName & " end", Nothing, True, "")
                            Catch ex As Exception
                            End Try
                            WriteSetupLog("I", "Restoring database " + dbName, "frmRestoreDb", "", True)
                            ' Uses the same two-row rule as restoreDb: row 0 becomes the .mdf and
                            ' row 1 the .ldf, both named after their logical names.
                            bkupsetpath = "RESTORE DATABASE " & dbName & " FROM DISK='" & Replace(file1.FullName, "'", "''") & "' WITH MOVE '" & Replace(backupdbInfo.Rows(0).Item("LogicalName").ToString, "'", "''") & "' TO '" & Replace(InstallationPath, "'", "''") & "\database\" & Replace(backupdbInfo.Rows(0).Item("LogicalName").ToString, "'", "''") & ".mdf'," & "Move '" & Replace(backupdbInfo.Rows(1).Item("LogicalName").ToString, "'", "''") & "' TO '" & Replace(InstallationPath, "'", "''") & "\database\" & Replace(backupdbInfo.Rows(1).Item("LogicalName").ToString, "'", "''") & ".ldf', replace"
                            WriteSetupLog("I", "Restoring " + dbName + " database", "frmInstaller", "dbcreation", True)
                            cdb.ExecuteQry(bkupsetpath, Nothing, True, "")
                            WriteSetupLog("I", dbName + " database restoration completed", "frmInstaller", "dbcreation", True)
                        End If
                    End If


                End If

            Next

        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmRestoreDb", "restoreDBs", True)
        End Try
    End Function


    ''' <summary>
    ''' Builds a dictionary of product, version, customer id and name, vertical, last bill date and
    ''' number, and a server/client label, all read from tempReinsRefDB. dbname only chooses the
    ''' product via findProduct. For each helper table, the last row's values are kept. An empty
    ''' name gives an empty dictionary, a computer-name mismatch also gives an empty one with
    ''' systemNameMismatch set, and any exception gives Nothing.
    ''' </summary>
    Public Function getInformationfromDatabase(ByVal dbname As Object) As Dictionary(Of String, String)
        Dim _version As String
        Dim _custid As String
        Dim _customername As String
        Dim _vertical As String
        Dim _serverOrclient As String
        Dim _lastTransactiondata As String
        Dim _lastBillNo As String
        Dim _totalNCL As Integer

        Try
            Dim result As New Dictionary(Of String, String)
            If dbname = "" Then
                Return result


            End If
            Dim productName = findProduct(dbname)
            WriteSetupLog("I", "Product :" + productName, "frmRestoreDb", "", True)

            ' Every product code except the one for RAYMEDI takes this branch, including an empty
            ' code for an unknown name.
            If productName <> "DE6" Then

                Dim dtresult As DataTable = VersionCheck()
                For Each dr As DataRow In dtresult.Rows
                    ' With several default rows, each overwrites these variables and only the last
                    ' remains.
                    _version = dr.Item("msm_rcver").ToString
                    _custid = dr.Item("msm_customerid").ToString
                    _customername = dr.Item("MSM_SHOP_DEC_NAME").ToString
                Next

                ' Normalises one stored form: 6589.0 is reported as 6589, and other values pass
                ' through unchanged.
                If _version = "6589.0" Then
                    _version = "6589"
                End If
                WriteSetupLog("I", "_version :" + _version, "frmRestoreDb", "", True)
                WriteSetupLog("I", "_custid :" + _custid, "frmRestoreDb", "", True)
                WriteSetupLog("I", "_customername :" + _customername, "frmRestoreDb", "", True)

                dtresult = getVerticalName()
                For Each dr As DataRow In dtresult.Rows
                    ' Only active types are read; if several are active, the last row returned
                    ' wins.
                    _vertical = dr.Item("mtm_type_name").ToString
                Next
                WriteSetupLog("I", "_vertical :" + _vertical, "frmRestoreDb", "", True)

                dtresult = getLastTransactionDetails()
                For Each dr As DataRow In dtresult.Rows
                    _lastTransactiondata = dr.Item("MBH_BILL_DATE").ToString
                    _lastBillNo = dr.Item("MBH_BILL_NO").ToString
                Next
                WriteSetupLog("I", "_lastTransactiondata :" + _lastBillNo, "frmRestoreDb", "", True)
                dtresult = getServerOrclient()
                For Each dr As DataRow In dtresult.Rows
                    _serverOrclient = dr.Item("cn_ctr_desc").ToString
                Next
                WriteSetupLog("I", "_lastTransactiondata :" + _serverOrclient, "frmRestoreDb", "", True)

                ' Only the product mapped from RPOS7 checks the licence count and the server's
                ' computer name.
                If productName = "RPOS7" Then
                    dtresult = GetServerInformation()
                    For Each dr As DataRow In dtresult.Rows
                        Dim encrypted_licence_num As String = dr.Item("MSM_TOTAL_NCL").ToString

                        ' fndecript decodes the stored count. Empty output leaves _totalNCL at 0,
                        ' while non-numeric output makes Convert.ToInt32 throw and sends the
                        ' method to its Catch.
                        encrypted_licence_num = fndecript(encrypted_licence_num, "LICENSE_DECRYPT_KEY")
                        If encrypted_licence_num <> "" Then
                            _totalNCL = Convert.ToInt32(encrypted_licence_num)
                        End If

                        ' A positive count requires this machine's name to match the one stored
                        ' for the SERVE counter. A mismatch warns the user, sets the global flag
                        ' and returns the still-empty result.
                        If _totalNCL > 0 Then
                            Dim SystemName As String
                            ' dtresult is reassigned while the outer For Each still enumerates the
                            ' server-information rows it began with.
                            dtresult = GetSystemName()
                            For Each dr_sysname As DataRow In dtresult.Rows
                                SystemName = dr_sysname.Item("cn_sys_name").ToString.Trim
                                If Not SystemName = Environment.MachineName Then
                                    MsgBox("Computer Name mismatch! Your previous computer name was [" + SystemName + "].  Please change the same to avoid Clients machine re-configuration.", MsgBoxStyle.Information)
                                    WriteSetupLog("I", "Computer Name mismatch! Your previous computer name was [" + SystemName + "].  Please change the same to avoid Clients machine re-configuration.", "frmRestoreDb", "", True)
                                    systemNameMismatch = True
                                    Return result
                                Else
                                    WriteSetupLog("I", "System Name matched.", "frmRestoreDb", "", True)
                                    systemNameMismatch = False
                                End If
                            Next
                        End If

                    Next
                End If

            Else
                ' This product reads customer, shop and vertical in one query and the version from
                ' its config table. It makes no licence or computer-name check, and its
                ' serverOrClient is empty.
                Dim dtresult As DataTable = DECustomerandShopInfo()
                For Each dr As DataRow In dtresult.Rows
                    _custid = dr.Item("msm_customerid").ToString
                    _customername = dr.Item("MSM_SHOP_DEC_NAME").ToString
                    _vertical = dr.Item("msm_vertical").ToString
                Next
                WriteSetupLog("I", "_custid :" + _custid, "frmRestoreDb", "", True)
                WriteSetupLog("I", "_customername :" + _customername, "frmRestoreDb", "", True)
                WriteSetupLog("I", "_vertical :" + _vertical, "frmRestoreDb", "", True)

                dtresult = DEVersionCheck()
                For Each dr As DataRow In dtresult.Rows
                    _version = dr.Item("GPC_CRNT_VERID").ToString
                Next
                WriteSetupLog("I", "_version :" + _version, "frmRestoreDb", "", True)
                dtresult = getLastTransactionDetails()
                For Each dr As DataRow In dtresult.Rows
                    _lastTransactiondata = dr.Item("MBH_BILL_DATE").ToString
                    _lastBillNo = dr.Item("MBH_BILL_NO").ToString
                Next
                _serverOrclient = ""
                WriteSetupLog("I", "_lastBillNo :" + _lastBillNo, "frmRestoreDb", "", True)
                WriteSetupLog("I", "_lastTransactiondata :" + _lastTransactiondata, "frmRestoreDb", "", True)

            End If


            ' The dictionary is new, so each key is added once. A value that no row filled stays
            ' Nothing.
            result.Add("ProductName", productName)
            result.Add("version", _version)
            result.Add("customerId", _custid)
            result.Add("customerName", _customername)
            result.Add("verticalName", _vertical)
            result.Add("lastTransactiondata", _lastTransactiondata)
            result.Add("lastBillNo", _lastBillNo)
            result.Add("serverOrClient", _serverOrclient)
            WriteSetupLog("I", "Customer Shop information Completed.", "frmRestoreDb", "", True)
            Return result

        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info from db", "frmRestoreDb", "getInformationfromDatabase", True)
        End Try
    End Function


    ''' <summary>
    ''' Reads version, customer id and shop name from the default shop row (MSM_DEFAULT = 1) of
    ''' tempReinsRefDB. Like the helpers below, it logs a failure and returns Nothing; the caller's
    ''' loop over that result then throws into the caller's Catch.
    ''' </summary>
    Public Function VersionCheck() As DataTable
        Try
            WriteSetupLog("I", "VersionCheck", "frmRestoreDb", "", True)
            Dim dtVersionCheck As New DataTable
            Dim cdbObj As New clsDBConn
            dtVersionCheck = cdbObj.GetDataTableRestore("select msm_rcver,msm_customerid,MSM_SHOP_DEC_NAME from MED_SHOP_MAST where MSM_DEFAULT=1", "tempReinsRefDB", Nothing)
            Return dtVersionCheck
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for versioncheck", "frmRestoreDb", "VersionCheck", True)

        End Try
    End Function

    ''' <summary>
    ''' Reads the current version id from the product config table of the staging database; the
    ''' caller keeps the last row.
    ''' </summary>
    Public Function DEVersionCheck() As DataTable
        Try
            WriteSetupLog("I", "DEVersionCheck", "frmRestoreDb", "", True)
            Dim dtVersionCheck As New DataTable
            Dim cdbObj As New clsDBConn
            dtVersionCheck = cdbObj.GetDataTableRestore("select GPC_CRNT_VERID from solbenia_product_config", "tempReinsRefDB", Nothing)

            Return dtVersionCheck
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for DEVersionCheck", "frmRestoreDb", "DEVersionCheck", True)
        End Try
    End Function
    ''' <summary>
    ''' Reads customer id, shop name and vertical from the default shop row of the staging database,
    ''' all in one query.
    ''' </summary>
    Public Function DECustomerandShopInfo() As DataTable
        Try
            WriteSetupLog("I", "DECustomerandShopInfo", "frmRestoreDb", "", True)
            Dim dtVersionCheck As New DataTable
            Dim cdbObj As New clsDBConn
            dtVersionCheck = cdbObj.GetDataTableRestore("select msm_customerid,MSM_SHOP_DEC_NAME,msm_vertical from MED_SHOP_MAST where MSM_DEFAULT=1", "tempReinsRefDB", Nothing)


            Return dtVersionCheck
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for DECustomerandShopInfo", "frmRestoreDb", "DECustomerandShopInfo", True)
        End Try
    End Function
    ''' <summary>
    ''' Reads the stored licence count of the default shop, which the caller decrypts before use.
    ''' </summary>
    Public Function GetServerInformation() As DataTable
        Try
            WriteSetupLog("I", "GetServerInformation", "frmRestoreDb", "", True)
            Dim dtVersionCheck As New DataTable
            Dim cdbObj As New clsDBConn
            dtVersionCheck = cdbObj.GetDataTableRestore("select MSM_TOTAL_NCL from med_shop_mast where MSM_DEFAULT=1", "tempReinsRefDB", Nothing)


            Return dtVersionCheck
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for DECustomerandShopInfo", "frmRestoreDb", "DECustomerandShopInfo", True)
        End Try
    End Function
    ''' <summary>
    ''' Reads the computer name stored for the SERVE counter, which getInformationfromDatabase
    ''' compares with Environment.MachineName.
    ''' </summary>
    Public Function GetSystemName() As DataTable
        Try
            WriteSetupLog("I", "GetSystemName", "frmRestoreDb", "", True)
            Dim dtVersionCheck As New DataTable
            Dim cdbObj As New clsDBConn
            dtVersionCheck = cdbObj.GetDataTableRestore("select  cn_sys_name from counter_name where cn_ctr_code = 'SERVE'", "tempReinsRefDB", Nothing)


            Return dtVersionCheck
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for DECustomerandShopInfo", "frmRestoreDb", "DECustomerandShopInfo", True)
        End Try
    End Function


    Public Function getVerticalName() As DataTable
        Try
            WriteSetupLog("I", "getVerticalName", "frmRestoreDb", "", True)
            Dim dtVerticalName As New DataTable
            Dim cdbObj As New clsDBConn
            dtVerticalName = cdbObj.GetDataTableRestore("select mtm_type_name from med_type_master where mtm_type_active='Y'", "tempReinsRefDB", Nothing)


            Return dtVerticalName
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for getVerticalName", "frmRestoreDb", "getVerticalName", True)
        End Try
    End Function
    ''' <summary>
    ''' TOP 1 with ORDER BY MBH_BILL_NO DESC returns the row with the highest bill number as that
    ''' column orders. An empty bill table returns no rows and leaves both values unset in the
    ''' caller.
    ''' </summary>
    Public Function getLastTransactionDetails() As DataTable
        Try
            WriteSetupLog("I", "getLastTransactionDetails", "frmRestoreDb", "", True)
            Dim dtLastTransactionDetails As New DataTable
            Dim cdbObj As New clsDBConn
            dtLastTransactionDetails = cdbObj.GetDataTableRestore("select TOP 1 MBH_BILL_DATE,MBH_BILL_NO from med_bill_hdr order by MBH_BILL_NO desc", "tempReinsRefDB", Nothing)


            Return dtLastTransactionDetails
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for getLastTransactionDetails", "frmRestoreDb", "getLastTransactionDetails", True)
        End Try
    End Function
    ''' <summary>
    ''' Reads every counter's description with no filter, so the caller keeps whichever row comes
    ''' last.
    ''' </summary>
    Public Function getServerOrclient() As DataTable
        Try
            WriteSetupLog("I", "getServerOrclient", "frmRestoreDb", "", True)
            Dim dtServerOrclient As New DataTable
            Dim cdbObj As New clsDBConn
            dtServerOrclient = cdbObj.GetDataTableRestore("SELECT cn_ctr_desc FROM counter_name", "tempReinsRefDB", Nothing)

            Return dtServerOrclient
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for getServerOrclient", "frmRestoreDb", "getServerOrclient", True)
        End Try
    End Function


    ''' <summary>
    ''' Maps the three main database names, ignoring case, to product codes; any other name gives
    ''' "". An empty name exits early and returns Nothing, which still compares equal to "" in
    ''' Visual Basic. An error shows a message box and also returns Nothing.
    ''' </summary>
    Private Function findProduct(ByVal dbName As String) As String
        Try
            WriteSetupLog("I", "findProduct", "frmRestoreDb", "", True)
            Dim product As String = ""
            If dbName = "" Then
                Exit Function

            End If
            Dim proname As String = dbName.ToUpper()

            Select Case proname
                Case "RPOS7"
                    product = "RPOS7"
                Case "MEDISHOPDB"
                    product = "RPOS6.5"

                Case "RAYMEDI"
                    product = "DE6"

            End Select
            Return product
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
#Region "Process Management"

    ''' <summary>
    ''' Controls the SQL Server instance service by tag. "restart" stops it if needed and then
    ''' starts it, "stop" stops it, and "start" starts it only when it is not running; other tags do
    ''' nothing. These waits have no timeout, so the call blocks until the state is reached.
    ''' </summary>
    Public Sub restartSQLservice(ByVal tag As String)

        Try

            Using sc As ServiceController = New ServiceController("MSSQL$SOLBENIA")
                If tag = "restart" Then
                    WriteSetupLog("I", "restarting SQL", "", "", True)
                    ' Stop is only called when the service is not already stopped. Any other
                    ' error is ignored by the empty catch.
                    If sc.Status <> ServiceControllerStatus.Stopped Then
                        sc.Stop()
                        sc.WaitForStatus(ServiceControllerStatus.Stopped)
                    End If
                    sc.Start()
                    sc.WaitForStatus(ServiceControllerStatus.Running)
                ElseIf tag = "stop" Then
                    ' Unlike restart, this branch calls Stop without a status check.
                    ' ServiceController throws when the service is already stopped, and the Catch
                    ' below swallows that.
                    sc.Stop()
                    sc.WaitForStatus(ServiceControllerStatus.Stopped)
                ElseIf tag = "start" And Not sc.Status = ServiceControllerStatus.Running Then
                    sc.Start()
                    sc.WaitForStatus(ServiceControllerStatus.Running)
                End If

            End Using

        Catch ex As Exception
        End Try

    End Sub


    Public Function IsSQLRunningCondition() As Boolean
        Try

            Using sc As ServiceController = New ServiceController("MSSQL$SOLBENIA")
                If Not sc.Status = ServiceControllerStatus.Running Then
                    Dim spW As TimeSpan
                    ' 100000 ms is 100 seconds. If the start fails or the wait times out, the
                    ' exception goes to the Catch, which shows a message and returns False; a
                    ' service already running returns True at once.
                    spW = TimeSpan.FromMilliseconds(100000)
                    sc.Start()
                    sc.WaitForStatus(ServiceControllerStatus.Running, spW)
                End If
            End Using
            Return True
        Catch ex As Exception
            MsgBox("SQL is available but it could not be initiated. Please check your SQL service whether is corrupted or re-install with SOLBENIA instance and try again.", MsgBoxStyle.Information)
            Return False
        End Try
    End Function

#End Region

End Class
