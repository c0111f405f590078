' Restores SQL Server backup files into a scratch database named tempReinsRefDB so that the
' customer's recorded version can be read, and also holds handlers for the form's back/restart
' button and installed-by selector plus a helper that kills processes by name.
' FindCustInfo_frm_Dbase clears any leftover tempReinsRefDB and then walks the .BAK files in a
' folder. It identifies each backup by the logical name of its first file and restores the
' qualifying ones as tempReinsRefDB. It then calls getClientVersion, which queries that restored
' database, so getClientVersion must only run after such a restore.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.ServiceProcess

Partial Public Class frmClientInsIp
    Inherits System.Windows.Forms.Form

#Region "Restore Db File"
    ''' <summary>
    ''' The result is the version read from the last qualifying backup. It is an empty string when
    ''' the folder is empty or no backup qualifies, and Nothing when _prdName is empty or an
    ''' exception is caught, because the Catch only logs.
    ''' </summary>
    Public Function FindCustInfo_frm_Dbase(ByVal path As String, ByVal status As Boolean) As String
        Try
            WriteSetupLog("I", "Calling FindCustInfo_frm_Dbase", "frmRestoreDb", "", True)
            Dim custInfo As String = ""
            Dim Sql As String
            Dim strSql As String
            Dim dbName As String
            Dim mdfPath As String
            Dim ldfPath As String
            Dim objclass As New clsDBConn
            Dim dir = New IO.DirectoryInfo(path)
            objclass.DBConnection("master", "Fiduciary")
            ' In sys.databases, state 1 is RESTORING and state 3 is RECOVERY_PENDING, so a
            ' tempReinsRefDB left in either state by an earlier run is dropped before anything new
            ' is restored.
            Sql = "select b.name as NameOfDb , b.filename as filename from sys.databases A inner join  sysdatabases B on a.database_id = b.dbid   where a.state = 1 or a.state = 3 group by b.name,b.dbid,b.filename"
            WriteSetupLog("I", "Getting list of Inactive db's.", "frmRestoreDb", "", True)
            Dim dt As DataTable = objclass.GetDataTable(Sql, Nothing)
            For Each row As Object In dt.Rows
                If row("NameOfDb").ToString.ToUpper = "TEMPREINSREFDB" Then
                    WriteSetupLog("I", "Dropping database TEMPREINSREFDB", "frmRestoreDb", "", True)
                    objclass.ExecuteQry("if db_id('tempReinsRefDB') is not null begin Drop Database tempReinsRefDB end", Nothing, True, "")
                End If
            Next
            ' This counts every file, not just backups, so a folder holding only non-.BAK files
            ' passes this check and ends with an empty result.
            If dir.GetFiles.Count > 0 Then
            Else
                WriteSetupLog("I", "Folder is empty.", "frmRestoreDb", "", True)
                MsgBox("Folder is Empty", MsgBoxStyle.Information)
                Return custInfo
            End If
            For Each file In dir.GetFiles
                If file.Extension.ToUpper = ".BAK" Then
                    WriteSetupLog("I", "BAK files selected", "frmRestoreDb", "", True)
                    Dim dtTable As New DataTable
                    ' FILELISTONLY returns one row per database file in the backup without
                    ' restoring it; the name match uses row 0, and the restore below also reads
                    ' row 1.
                    dtTable = objclass.GetDataTable("RESTORE FILELISTONLY FROM DISK = '" & file.FullName.Replace("'", "''") & "' WITH FILE = 1", Nothing)
                    Dim ret As String = ""
                    If dtTable.Rows.Count <> 0 Then
                        ' The branches are tested top to bottom and the first match wins, so a
                        ' logical name containing both AUD and TRAC gets the first AUD name.
                        ' RAYMEDIMASTER is checked before the EndsWith test, and the EndsWith test
                        ' before the plain Contains test.
                        If dtTable.Rows.Item(0)("LogicalName").ToString.ToUpper.Contains("AUD") Then
                            ret = "MedAudDBRPOS7"
                        ElseIf dtTable.Rows.Item(0)("LogicalName").ToString().ToUpper.Contains("MEDISHOPDB") Then
                            ret = "MEDISHOPDB"
                        ElseIf dtTable.Rows.Item(0)("LogicalName").ToString().ToUpper.Contains("AUD") Then
                            ret = "rposauditdb"
                        ElseIf dtTable.Rows.Item(0)("LogicalName").ToString().ToUpper.Contains("TRAC") Then
                            ret = "RPOS7TRACDB"
                        ElseIf dtTable.Rows.Item(0)("LogicalName").ToString().ToUpper.Contains("TRAC") Then
                            ret = "RPOSTracDB"
                        ElseIf dtTable.Rows.Item(0)("LogicalName").ToString().ToUpper.Contains("AUD") Then
                            ret = "MedAudDBDE"
                        ElseIf dtTable.Rows.Item(0)("LogicalName").ToString().ToUpper.Contains("DETRAC_MASTER") Then
                            ret = "DETrac_Master"
                        ElseIf dtTable.Rows.Item(0)("LogicalName").ToString().ToUpper.Contains("DETRACDB") Then
                            ret = "DETracDB"
                        ElseIf dtTable.Rows.Item(0)("LogicalName").ToString().ToUpper.Contains("RAYMEDIMASTER") Then
                            ret = "Raymedimaster"
                        ElseIf dtTable.Rows.Item(0)("LogicalName").ToString().ToUpper.EndsWith("RAYMEDI") Then
                            ret = "RayMedi"
                        ElseIf dtTable.Rows.Item(0)("LogicalName").ToString().ToUpper.Contains("RAYMEDI") Then
                            ' This builds a financial-year name: in month 4 or later of year Y the
                            ' name is Raymedi1_Y_Y+1, and in months 1 to 3 it is Raymedi1_Y-1_Y.
                            If Now.Month >= 4 Then
                                ret = "Raymedi1_" & Now.Year & "_" & Now.Year + 1
                            Else
                                ret = "Raymedi1_" & Now.Year - 1 & "_" & Now.Year
                            End If
                        ElseIf dtTable.Rows.Item(0)("LogicalName").ToString().ToUpper.Contains("RPOS7") Then
                            ret = "RPOS7"
                        End If
                    End If
                    If ret <> "" Then
                        ' Only these three names lead to a restore; other recognised names set ret
                        ' but their backups are skipped.
                        If ret = "RPOS7" Or ret = "MEDISHOPDB" Or ret.ToUpper = "RAYMEDI" Then
                                ' When _prdName is empty, the first qualifying backup shows the
                                ' message and leaves the function, so no later files are examined.
                                If _prdName <> "" Then
                                    WriteSetupLog("I", "Pos is not already installed.", "frmRestoreDb", "", True)
                                    DBsetType = "BAK"
                                    WriteSetupLog("I", "Dropping database tempReinsRefDb", "frmRestoreDb", "", True)
                                    ' Single-user mode with ROLLBACK IMMEDIATE disconnects other
                                    ' sessions so the drop cannot fail on open connections; the
                                    ' MULTI_USER step runs only if the database still exists
                                    ' afterwards.
                                    objclass.ExecuteQry("if db_id('tempReinsRefDB') is not null begin ALTER DATABASE tempReinsRefDB SET SINGLE_USER WITH ROLLBACK IMMEDIATE end ", Nothing, True, "")
                                    objclass.ExecuteQry("if db_id('tempReinsRefDB') is not null begin Drop Database tempReinsRefDB end", Nothing, True, "")
                                    objclass.ExecuteQry("if db_id('tempReinsRefDB') is not null begin  ALTER DATABASE tempReinsRefDB SET MULTI_USER end ", Nothing, True, "")
                                    WriteSetupLog("I", "Restoring " + ret + "database", "frmRestoreDb", "", True)
                                    ' The path depends on the process working directory;
                                    ' CreateDirectory does nothing if the folder already exists.
                                    Dim sDir = Environment.CurrentDirectory & "\TempDBPath"
                                    Dim di As IO.DirectoryInfo = IO.Directory.CreateDirectory(sDir)
                                    WriteSetupLog("I", "Create Directory at " + sDir, "frmRestoreDb", "", True)
                                    ' Single quotes are doubled so that paths and names are valid
                                    ' T-SQL literals. Row 0 is moved to a .mdf file and row 1 to a
                                    ' .ldf file under TempDBPath, and REPLACE overwrites any
                                    ' existing tempReinsRefDB.
                                    strSql = "RESTORE DATABASE  tempReinsRefDB FROM DISK='" & file.FullName.Replace("'", "''") & "' WITH MOVE '" & dtTable.Rows.Item(0)("LogicalName").ToString.Replace("'", "''") & "' TO '" & sDir.Replace("'", "''") & "\" & dtTable.Rows.Item(0)("LogicalName").ToString.Replace("'", "''") & ".mdf'," & "Move '" & dtTable.Rows.Item(1)("LogicalName").ToString.Replace("'", "''") & "' TO '" & sDir.Replace("'", "''") & "\" & dtTable.Rows.Item(1)("LogicalName").ToString.Replace("'", "''") & ".ldf', replace"
                                    WriteSetupLog("I", "Restoring tempReinsRefDB database started", "frmRestoreDb", "", True)
                                    objclass.ExecuteQry(strSql, Nothing, True, "")
                                    WriteSetupLog("I", "tempReinsRefDB database restoration completed", "frmInstaller", "dbcreation", True)
                                    WriteSetupLog("I", "getting the customer Information", "frmRestoreDb", "", True)
                                    Dim dtver As DataTable = getClientVersion()
                                    Dim tempVer As String = ""
                                    ' Each row overwrites tempVer, so only the last returned row's
                                    ' version is kept.
                                    For Each row As Object In dtver.Rows
                                        ' This column choice must match the query that
                                        ' getClientVersion runs for the same product setting.
                                        If SOLBENIA_ProductName <> "DE6" Then
                                            tempVer = row("msm_rcver")
                                        Else
                                            tempVer = row("GPC_CRNT_VERID")
                                        End If
                                    Next
                                    ' custInfo is overwritten for each qualifying backup, so when
                                    ' several are present the last one processed decides the
                                    ' result.
                                    custInfo = tempVer
                                    WriteSetupLog("I", "Customer Information fetched from database.", "frmRestoreDb", "", True)
                                Else
                                    MsgBox("Not a valid database set", MsgBoxStyle.Information)
                                    WriteSetupLog("I", "Not a valid database set.", "frmRestoreDb", "", True)
                                    Exit Function
                                End If
                        End If
                    End If
                End If
            Next
            Return custInfo
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmRestoreDb", "findcustomerInfo", True)
        End Try
    End Function
#End Region
#Region "Get Client Version"
    Public Function getClientVersion() As DataTable
        Try
            WriteSetupLog("Version Check", "frmClientInsIp_Load", "VersionCheck", "", True)
            Dim dt As New DataTable
            Dim objClass As New clsDBConn
            ' For non-DE6 products only the shop row flagged MSM_DEFAULT=1 is read; DE6 reads its
            ' version from the product configuration table. On an exception the error is logged
            ' and Nothing is returned, so a caller reading Rows will throw.
            If SOLBENIA_ProductName <> "DE6" Then
                dt = objClass.GetDataTableRestore("select msm_rcver,msm_customerid,MSM_SHOP_DEC_NAME from MED_SHOP_MAST where MSM_DEFAULT=1", "tempReinsRefDB", Nothing)
            Else
                dt = objClass.GetDataTableRestore("select GPC_CRNT_VERID from solbenia_product_config", "tempReinsRefDB", Nothing)
            End If
            Return dt
        Catch ex As Exception
            WriteSetupLog("E", "Failed to get info for versioncheck", "frmRestoreDb", "VersionCheck", True)
        End Try
    End Function
#End Region
#Region "Maintain Button"
    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        ' The button's current caption selects the action.
        If cmdPrev.Text.ToUpper = "RESTART NOW" Then
            ' This schedules a reboot in 15 seconds, and End then stops the application at once,
            ' without waiting for the reboot.
            Shell("shutdown /r /t 15", AppWinStyle.Hide)
            End
        ElseIf cmdPrev.Text.ToUpper = "GO BACK" Then
            ' Disposing the form closes it.
            Me.Dispose()
        End If
    End Sub
#End Region
#Region "Kill Application"
    Private Function killApp(ByVal applicationName As String) As Boolean
        ' Every process whose name matches, given without the .exe extension, is killed; the
        ' function returns True whenever no Kill call throws.
        Dim Pro = System.Diagnostics.Process.GetProcessesByName(applicationName)
        For ProZ = 0 To Pro.Length - 1
            Pro(ProZ).Kill()
        Next
        Return True
    End Function
#End Region
#Region "Installed By"
    Private Sub cmbInstalledby_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInstalledby.SelectedIndexChanged
        ' Index 1 is the choice that needs a typed name. Any other selection hides the text box
        ' and clears it, so a stale name is not kept.
        If cmbInstalledby.SelectedIndex = 1 Then
            txtInstalledBy.Visible = True
            txtInstalledBy.Focus()
            txtInstalledBy.SelectionLength = 0
        Else
            txtInstalledBy.Visible = False
            txtInstalledBy.Text = ""
        End If
    End Sub

#End Region


End Class
