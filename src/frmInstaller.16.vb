' Prepares client databases for the setup form's data import. It refreshes the customer's outlet
' list from the license service, clears existing table data in each client database, and imports
' new data from a directory that has one subfolder per database. deleteFilebeforeimport and
' importData both walk the subfolders of a data path and treat each folder name as a database
' name. Deletion runs through delateTableData and DeleteFn on the shared cdbObj connection, so
' that connection must point at a database before its tables are processed. importData hands each
' database to TaskC on a worker thread, pumps UI events while importInProgress stays True, and
' then compares imported row counts with counts taken from a metadata file.
Imports System.IO
Imports System.Threading
Imports System.Xml
Imports Microsoft.Win32
Imports LumenWorks.Framework.IO.Csv
Imports log4net
Imports System.Management
Imports Setup.modCommon

Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

#Region " Global Declaration "




    Private Sub refreshPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refreshPic.Click
        Try
            ' The sunken border acts as a pressed look while the request runs, and each normal
            ' exit path below sets it back to None.
            refreshPic.BorderStyle = BorderStyle.Fixed3D

            If Not IsInternetOn() Then
                MsgBox("Internet is mandatory to proceed installation further. Kindly connect internet and try again.", vbInformation)
                WriteSetupLog("I", "Internet is mandatory to proceed installation further. Kindly connect internet and try again.", "", "", True)
                refreshPic.BorderStyle = BorderStyle.None
                Exit Sub
            End If

            ' Asks the license service for this customer's details by CorpCustId, and the reply is
            ' decoded before parsing so that encoded markup becomes loadable XML.
            Dim sReturn As String = WebRequest_overrided(serverPath & "/license_module/license_automation.php?purpose=cust_info&cust_id=" & modCommon.CorpCustId, "POST", "", "")
            sReturn = System.Web.HttpUtility.HtmlDecode(sReturn)
            ' A reply beginning with "error" is not XML, so it is logged and the outlet list is
            ' left as it was.
            If sReturn.ToString.StartsWith("error") Then
                WriteSetupLog("E", sReturn.ToString.ToLower, "frmInstaller", "getCustIdinfo", True)
                Exit Sub
            End If

            Call cmn_xd.LoadXml(sReturn)

            ' An empty ERROR_CODE counts as success; otherwise the service's ERROR_MESSAGE is
            ' shown and no field or outlet array is touched.
            If getXMLValue("ERROR_CODE") = "" Then
                customerType = getXMLValue("TYPE").ToString.ToUpper
                CustName = getXMLValue("BUSINESS_NAME")
                businessName = CustName
                mobileNo = getXMLValue("MOBILE_NO")
                Emailid = getXMLValue("EMAIL")

                SamMicroVerticalList = getXMLValue("VERTICAL_ID")

                ' Finding at least one OUTLET element is what marks the kit as HQ.
                Dim xmlNoResults As XmlNodeList = cmn_xd.GetElementsByTagName("OUTLET")
                If xmlNoResults.Count > 0 Then
                    IsHqKit = True
                    ' ReDim n gives n+1 slots, so with 3 outlets each array has indexes 0 to 3 and
                    ' the last slot stays unused.
                    ReDim outletAddr(xmlNoResults.Count)
                    ReDim outletId(xmlNoResults.Count)
                    ReDim outletName(xmlNoResults.Count)
                    ReDim outletLocation(xmlNoResults.Count)
                    ReDim outletEdition(xmlNoResults.Count)
                    ReDim outletMob(xmlNoResults.Count)
                    ReDim outletEmail(xmlNoResults.Count)
                    ReDim outletOrderNo(xmlNoResults.Count)
                Else
                    ' With no outlets each array keeps one empty slot, and the combo-fill loop
                    ' below then runs zero times.
                    ReDim outletAddr(0)
                    ReDim outletId(0)
                    ReDim outletName(0)
                    ReDim outletLocation(0)
                    ReDim outletEdition(0)
                    ReDim outletMob(0)
                    ReDim outletEmail(0)
                    ReDim outletOrderNo(0)
                End If

                Dim i As Integer = 0
                ' Every OUTLET element must carry all eight attributes, because a missing one
                ' yields Nothing and the .Value access throws into the Catch below.
                For Each oNode As XmlNode In xmlNoResults
                    outletId(i) = oNode.Attributes("OUTLET_ID").Value
                    outletName(i) = oNode.Attributes("NAME").Value
                    outletLocation(i) = oNode.Attributes("LOCATION").Value
                    outletEdition(i) = oNode.Attributes("EDITION").Value

                    outletAddr(i) = oNode.Attributes("ADDRESS").Value
                    outletMob(i) = oNode.Attributes("MOBILE").Value
                    outletEmail(i) = oNode.Attributes("EMAIL").Value
                    outletOrderNo(i) = oNode.Attributes("ORDER_NO").Value
                    i = i + 1
                Next

                cmbOutlet.Items.Clear()

                ' Count minus 2 skips the spare slot left by ReDim; with 3 outlets the arrays hold
                ' 4 entries and j runs 0 to 2, and with none j runs 0 to -1.
                For j As Integer = 0 To Enumerable.Count(outletId) - 2
                    cmbOutlet.Items.Add(outletName(j).ToString)
                Next j
                panelOutletInfo.Visible = False
                refreshPic.BorderStyle = BorderStyle.None

            Else
                MsgBox(getXMLValue("ERROR_MESSAGE"))
                refreshPic.BorderStyle = BorderStyle.None
            End If


        Catch ex As Exception
            ' Any failure here, including a parse error or a missing attribute, is only logged,
            ' and the combo keeps whatever state it had reached.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "refreshPic_Click", True)
        End Try

    End Sub

    Public Sub OnPictureMouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refreshPic.MouseHover
        ' Shows the refresh hint through tt while the pointer rests on refreshPic; the leave
        ' handler below hides it again.
        tt.Show("Click to refresh outlet list!", Me)
    End Sub

    Public Sub OnPictureMouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refreshPic.MouseLeave
        tt.Hide(Me)
    End Sub


#End Region

    ''' -------------------------------------------------------------------
    ''' <summary>
    ''' Delete the existing data before Import
    ''' </summary>
    ''' <param name="dataDirPath">Data dir path</param>
    Public Function deleteFilebeforeimport(ByVal dataDirPath As String)
        ' Clears every table listed in CONNECT_TABLE_LIST in each database folder under
        ' dataDirPath, before new data is imported.
        Try

            WriteLog("Inside of delete data", False)
            EvaluationMode = "live"

            Dim objStopWatch As New Stopwatch()
            objStopWatch.Start()

            Dim lowerDir As New DirectoryInfo(dataDirPath)

            'Master list for hierarchy
            Dim dbDirList() As DirectoryInfo = lowerDir.GetDirectories()

            'Loop based on connect plus branch
            For Each hqsubDirecory As DirectoryInfo In dbDirList
                lblconnectPlusSts.Text = hqsubDirecory.Name + " tables are getting deleted...."

                ' The shared cdbObj is switched to this folder's database, and delateTableData and
                ' DeleteFn rely on it, so this call must come before them.
                Call cdbObj.DBConnection(hqsubDirecory.Name, "Fiduciary")

                ' SELECT INTO fails if the target table already exists, so any tempForginKey_tbl
                ' left from an earlier run is dropped first.
                Dim DropOldTempTable As New System.Text.StringBuilder
                DropOldTempTable.Append("IF (EXISTS (SELECT * FROM INFORMATION_SCHEMA.TABLES  WHERE  TABLE_NAME = 'tempForginKey_tbl')) ")
                DropOldTempTable.Append("BEGIN ")
                DropOldTempTable.Append(" drop table tempForginKey_tbl ")
                DropOldTempTable.Append("END")
                Call cdbObj.ExecuteQry(DropOldTempTable.ToString, Nothing, True, "")

                Dim QryTempTable As New System.Text.StringBuilder
                With QryTempTable
                    ' Collects each listed table that a foreign key references, grouped so a table
                    ' referenced by several keys appears once, along with its dynamic flag and
                    ' order.
                    .Append("SELECT o2.name AS PK_table,ctl_is_dynamic_table,CTL_TABLEORDER into tempForginKey_tbl  ")
                    .Append("FROM sys.objects o1  INNER JOIN sys.foreign_keys fk ON o1.object_id = fk.parent_object_id ")
                    .Append("INNER JOIN sys.foreign_key_columns fkc  ON fk.object_id = fkc.constraint_object_id ")
                    .Append("INNER JOIN sys.columns c1  ON fkc.parent_object_id = c1.object_id ")
                    .Append("AND fkc.parent_column_id = c1.column_id INNER JOIN sys.columns c2 ")
                    .Append("ON fkc.referenced_object_id = c2.object_id AND fkc.referenced_column_id = c2.column_id ")
                    .Append("INNER JOIN sys.objects o2 ON fk.referenced_object_id = o2.object_id ")
                    .Append("INNER JOIN sys.key_constraints pk ON fk.referenced_object_id = pk.parent_object_id ")
                    .Append("inner join CONNECT_TABLE_LIST on  o2.name = CTL_TABLENAME ")
                    .Append("AND fk.key_index_id = pk.unique_index_id group by  o2.name,ctl_is_dynamic_table,CTL_TABLEORDER")
                End With
                Call cdbObj.ExecuteQry(QryTempTable.ToString, Nothing, True, "")

                Dim i = 0

                WriteLog(hqsubDirecory.Name + " data delete process database started", False)
                Dim dbname As String = hqsubDirecory.Name
                Dim dtTableList As DataTable = New DataTable
                ' Tables that no foreign key references can be truncated, and they are cleared
                ' first in descending CTL_TABLEORDER.
                dtTableList = cdbObj.GetDataTable("SELECT CTL_TABLENAME,ctl_is_dynamic_table FROM CONNECT_TABLE_LIST WHERE CTL_TABLENAME NOT IN(SELECT PK_TABLE FROM TEMPFORGINKEY_TBL) ORDER BY CTL_TABLEORDER DESC", Nothing)

                delateTableData(dtTableList, dbname, "TRUNCATE")

                dtTableList = Nothing
                ' SQL Server refuses TRUNCATE on a table referenced by a foreign key, so the
                ' referenced tables are emptied with DELETE afterwards, also in descending order.
                dtTableList = cdbObj.GetDataTable("SELECT PK_TABLE AS CTL_TABLENAME, ctl_is_dynamic_table FROM TEMPFORGINKEY_TBL order by CTL_TABLEORDER desc", Nothing)

                delateTableData(dtTableList, dbname, "DELETE")

                dtTableList = Nothing

                i += 1
                WriteLog(hqsubDirecory.Name + " delete process scope completed", False)
            Next hqsubDirecory

            objStopWatch.Stop()
            ' Elapsed milliseconds are divided by 1000, so the log shows seconds; for example 4500
            ' ms is logged as 4.5.
            WriteLog("Overall Time taken for delete default masters : " & CStr(objStopWatch.ElapsedMilliseconds / 1000), False)
        Catch ex As Exception
            ' An exception in any database stops the loop, so databases after it are not cleared,
            ' and the error is only logged.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "insertintotable", True)
        End Try
    End Function

    ''' <summary>
    ''' Empties each table in dtTableList through DeleteFn, where type selects DELETE or TRUNCATE.
    ''' Dynamic tables are expanded into one physical table per transaction year.
    ''' </summary>
    Public Sub delateTableData(ByVal dtTableList As DataTable, ByVal dbname As String, ByVal type As String)

        Dim FullTblName As String
        Try
            pgBarConnectPlus.Refresh()
            pgBarConnectPlus.Style = ProgressBarStyle.Marquee
            pgBarConnectPlus.MarqueeAnimationSpeed = 50

            For row As Int32 = 0 To dtTableList.Rows.Count - 1

                FullTblName = CStr(dtTableList.Rows(row)("CTL_TABLENAME"))
                ' Pumping events for each row keeps the marquee bar moving while long deletes run
                ' on the UI thread.
                Application.DoEvents()
                If CInt(dtTableList.Rows(row)("ctl_is_dynamic_table")) = 0 Then
                    Call DeleteFn(FullTblName, type, dbname)
                Else
                    ' The name is uppercased and the text after "BASETABLE_" is kept, so a name
                    ' without that marker has no index 1 and throws into the Catch.
                    FullTblName = Split(FullTblName.ToUpper, "BASETABLE_")(1)
                    Dim tableNameWOYear = FullTblName
                    ' The shared strTranYearList is rebuilt for each dynamic row from the years of
                    ' the connect_db_list entry whose DBName matches dbname.
                    strTranYearList = ""
                    For Each db In connect_db_list
                        'Locate particular client database
                        If db.DBName = dbname Then
                            For Each tranyear In db.tranYears
                                If strTranYearList = "" Then
                                    strTranYearList = tranyear
                                Else
                                    strTranYearList &= "," & tranyear
                                End If
                            Next
                        End If
                    Next
                    ' With years Y1,Y2 and base name SALES, this deletes SALESY1 and SALESY2; with
                    ' a single year it deletes SALESY1, and with no years it deletes SALES.
                    If strTranYearList.Contains(",") Then
                        Dim trancYrList As String() = Split(strTranYearList, ",")
                        For i As Int32 = 0 To trancYrList.Count - 1
                            FullTblName = tableNameWOYear & trancYrList(i)
                            Call DeleteFn(FullTblName, type, dbname)
                        Next
                    Else
                        FullTblName &= strTranYearList
                        Call DeleteFn(FullTblName, type, dbname)
                    End If
                End If

            Next

        Catch ex As Exception
            ' A failure ends processing of the remaining rows in this list, but
            ' deleteFilebeforeimport still goes on to its next step.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "delateTableData", True)
        End Try

    End Sub

    Public Sub DeleteFn(ByVal tblName As String, ByVal type As String, ByVal dbname As String)
        ' The table is touched only if it exists in the currently connected database, and single
        ' quotes are doubled so the name stays inside the literal.
        If cdbObj.GetValueFromTbl(" select count(*) from sys.tables where name ='" & tblName.Replace("'", "''") & "'", Nothing, True) <> 0 Then
            Dim objStopWatch As New Stopwatch()
            objStopWatch.Start()
            ' Only the exact string "DELETE" takes this branch; any other type value truncates.
            If type = "DELETE" Then
                Call cdbObj.ExecuteQry("delete from   " + QuoteIdentifier(tblName), Nothing, True, "")
            Else
                Call cdbObj.ExecuteQry("TRUNCATE TABLE    " + QuoteIdentifier(tblName), Nothing, True, "")
            End If
            objStopWatch.Stop()
            WriteLog("Table Name : [ " & tblName & "] Time taken for delete : " & CStr(objStopWatch.ElapsedMilliseconds / 1000), False)
            Exit Sub
        End If
        ' A missing table is only logged, so absent per-year tables do not stop the loop.
        WriteLog(tblName & " not there in database [" & dbname & "]", False)
    End Sub

#Region "ThreadStarted"

    ''' <summary>
    ''' Runs on the worker thread started by importData. param is late-bound and read as the
    ''' ImportHelper it was given, and its fields are passed to ThreadImporter along with a thread
    ''' count from SystemInformation_cls.
    ''' </summary>
    Public Sub TaskC(ByVal param As Object)
        Try
            Dim syinfo As New SystemInformation_cls
            Dim serverdbcount As Integer = syinfo.getThreadSize
            log.Info("Thread count based on your system info " & serverdbcount)
            ' This assigns the form-level impMstConnObj, which is not the local variable of the
            ' same name declared in importData.
            impMstConnObj = New clsDBConn
            impMstConnObj.DBConnection("master", "Fiduciary")
            Dim ipmobj As ThreadImporter = New ThreadImporter(param.dtTableList, param.dataDirPath, param.dbname, param.strTranYearList, serverdbcount, param.importcount)
            ipmobj.ImportToDatabase()

        Catch ex As Exception
            ' Errors are logged with a "TaskC" prefix, and importInProgress is not changed here.
            WriteSetupLog("E", "TaskC " & ex.Message, "", "", True)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Builds a two-column table of table names and record counts from a comma-separated file, and
    ''' skips any line that contains the header text.
    ''' </summary>
    Function csvToDataTable(ByVal filepath As String) As DataTable
        Dim lines() As String = IO.File.ReadAllLines(filepath)
        Dim dt As DataTable = New DataTable()
        dt.Columns.Add(New DataColumn("table_name", GetType(String)))
        dt.Columns.Add(New DataColumn("records", GetType(String)))
        For Each line In lines
            If Not line.Contains("table_name,records") Then
                ' Fields are split on plain commas with quotes kept, and importData strips the
                ' quotes later; a line with more than two fields gives more values than the two
                ' columns can hold.
                Dim fields() As String = line.Split(",")
                Dim values = fields.Select(Function(field) Convert.ToString(field))
                dt.Rows.Add().ItemArray = values.ToArray
            End If
        Next
        Return dt
    End Function


    ''' <summary>
    ''' Imports every database folder under dataDirPath in four passes: it stores the expected row
    ''' counts, forces other sessions off each database, imports each database on a worker thread,
    ''' and then, when possible, verifies the row counts.
    ''' </summary>
    Function importData(ByVal dataDirPath As String)
        Try

            WriteLog("Inside of import import data", False)
            Dim impMstConnObj As New clsDBConn
            EvaluationMode = "live"


            impMstConnObj.DBConnection("master", "Fiduciary")
            pgBarConnectPlus.Visible = True
            pgBarConnectPlus.Style = ProgressBarStyle.Continuous

            Dim objStopWatch As New Stopwatch()
            objStopWatch.Start()

            Dim lowerDir As New DirectoryInfo(dataDirPath)
            Dim generateDbsql As Boolean = True
            For Each hqsubDirecory As DirectoryInfo In lowerDir.GetDirectories()
                ' The expected counts come from metadata\table_row_count, and if any folder lacks
                ' this file, generateDbsql turns off the later verification.
                If File.Exists(hqsubDirecory.FullName & "\metadata\table_row_count") Then
                    Dim dt As DataTable = csvToDataTable(hqsubDirecory.FullName & "\metadata\table_row_count")
                    Dim obj As New clsDBConn
                    obj.DBConnection(hqsubDirecory.Name, "Fiduciary")
                    For Each drow In dt.Rows
                        Dim table_name As String = drow("table_name").ToString.Replace("""", "").Trim
                        Dim row_count As String = drow("records").ToString.Replace("""", "").Trim
                        ' The cloud counts are stored only when IMPORTED_ROW_COUNT_CHECK exists,
                        ' and otherwise isTableExists is cleared, which also turns off the
                        ' verification.
                        If obj.GetValueFromTbl("SELECT name FROM SYS.TABLES WHERE NAME = 'IMPORTED_ROW_COUNT_CHECK'", Nothing, True) <> "" Then
                            obj.ExecuteQry("INSERT INTO IMPORTED_ROW_COUNT_CHECK (TABLE_NAME,CLOUD_COUNT) VALUES('" & table_name.Replace("'", "''") & "', " & Convert.ToInt32(row_count) & ")", Nothing, True, "")
                        Else
                            isTableExists = False
                        End If
                    Next
                Else
                    generateDbsql = False
                End If
            Next

            For Each hqsubDirecory As DirectoryInfo In lowerDir.GetDirectories()
                ' Switching to SINGLE_USER WITH ROLLBACK IMMEDIATE rolls back and disconnects
                ' other sessions, and MULTI_USER then reopens the database with those connections
                ' gone.
                Call impMstConnObj.ExecuteQry("ALTER DATABASE " & QuoteIdentifier(hqsubDirecory.Name) & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE", Nothing, True, "")
                Call impMstConnObj.ExecuteQry("ALTER DATABASE " & QuoteIdentifier(hqsubDirecory.Name) & "  SET MULTI_USER", Nothing, True, "")
                For Each dbfile As FileInfo In hqsubDirecory.GetFiles
                    ' maxCount is increased once for each top-level file in the folder other than
                    ' table_row_count, with the name compared case-insensitively.
                    If dbfile.Name.ToUpper <> "TABLE_ROW_COUNT" Then
                        maxCount += 1
                    End If
                Next
            Next

            prg.Maximum = 100
            prg = pgBarConnectPlus
            lblprg = lblconnectPlusSts
            prg.Visible = True
            lblprg.Visible = True

            rowCount = 0
            For Each hqsubDirecory As DirectoryInfo In lowerDir.GetDirectories()

                ' Before each database is imported, sessions on every database are cleared again,
                ' not only on the one about to be imported.
                For Each hqsubDirecory1 As DirectoryInfo In lowerDir.GetDirectories()
                    Call impMstConnObj.ExecuteQry("ALTER DATABASE " & QuoteIdentifier(hqsubDirecory1.Name) & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE", Nothing, True, "")
                    Call impMstConnObj.ExecuteQry("ALTER DATABASE " & QuoteIdentifier(hqsubDirecory1.Name) & "  SET MULTI_USER", Nothing, True, "")
                Next

                lblconnectPlusSts.Text = hqsubDirecory.Name + " tables are getting imported...."
                Application.DoEvents()

                WriteLog(hqsubDirecory.Name + "  database started", False)
                WriteSetupLog("I", "Starting Import for " & hqsubDirecory.Name, "", "", True)

                Dim dbname As String = hqsubDirecory.Name
                Dim dtTableList As DataTable = New DataTable
                ' The table list is read across databases through the master connection, in
                ' ascending CTL_TABLEORDER.
                dtTableList = impMstConnObj.GetDataTable("SELECT * FROM " & QuoteIdentifier(dbname) & "..CONNECT_TABLE_LIST ORDER BY CTL_TABLEORDER ", Nothing)

                Dim ThrdOne As New Thread(AddressOf TaskC)

                ' ImportHelper carries the per-database arguments to TaskC, and importcount is the
                ' number of files in the folder.
                Dim helper As ImportHelper = New ImportHelper
                helper.dtTableList = dtTableList
                helper.dataDirPath = dataDirPath
                helper.dbname = dbname
                helper.importcount = hqsubDirecory.GetFiles().Count
                helper.strTranYearList = strTranYearList
                importInProgress = True
                ThrdOne.Start(helper)

                ' The UI thread waits here, raising ProgressChanged2 and pumping events while
                ' importInProgress stays True, so the form stays responsive during the import.
                While importInProgress
                    ' Once ThreadImporter.isimporterror is set, the failure is logged and End
                    ' terminates the whole process at once.
                    If ThreadImporter.isimporterror = True Then
                        WriteSetupLog("E", "Sorry! import process failed due to one of the table data import failed. Please check the setup log.", "", "", False)
                        End
                    End If
                    RaiseEvent ProgressChanged2(Me, New EventArgs())
                    Application.DoEvents()
                End While
                WriteLog(hqsubDirecory.Name + " scope completed", False)
            Next
            WriteSetupLog("I", "Importing the dynamic tables... It will take maximum of 30 minutes based on machine performance And sql data size.....", "", "", True)
            lblConnect.Text = "Please wait. Post data import process Is inprogress And it may take 10 to 15 minutes approximately!"
            lblprg.Visible = False
            WriteSetupLog("I", "Import completed successfully", "", "", True)

            ' Verification runs only when every folder had a metadata file and the count table
            ' existed in each database checked.
            If generateDbsql And isTableExists = True Then
                objconresPostRestoreStatus.postRestoreStatus(ConnectPlusReqId, "ROW_COUNT_VERIFICATION_STARTED", "Row Count Verification started")

                For Each hqsubDirecory As DirectoryInfo In lowerDir.GetDirectories()
                    Dim objconrespostrestore As New clsDBConn
                    objconrespostrestore.DBConnection(hqsubDirecory.Name, "Fiduciary")
                    For Each dbfile As FileInfo In hqsubDirecory.GetFiles
                        If dbfile.Name <> "table_row_count" Then
                            ' Each data file's name is used as its table name, and its current
                            ' COUNT(*) is stored next to the cloud count for that table.
                            Dim imported_count = objconrespostrestore.GetValueFromTbl("SELECT COUNT(*) FROM " & QuoteIdentifier(dbfile.Name), Nothing, True)
                            Dim cloud_count = objconrespostrestore.GetValueFromTbl("SELECT CLOUD_COUNT FROM IMPORTED_ROW_COUNT_CHECK WHERE TABLE_NAME = '" & dbfile.Name.Replace("'", "''") & "'", Nothing, True)
                            objconrespostrestore.ExecuteQry("UPDATE IMPORTED_ROW_COUNT_CHECK SET IMPORTED_COUNT = " & Convert.ToInt32(imported_count) & "  WHERE TABLE_NAME = '" & dbfile.Name.Replace("'", "''") & "'", Nothing, True, "")
                            ' Each table whose imported count differs from its cloud count is
                            ' added to importMismatchList with its database, table name and both
                            ' counts.
                            If cloud_count <> imported_count Then
                                Dim importMismatch As New ImportMismatchedTableList
                                importMismatch.dbname = hqsubDirecory.Name
                                importMismatch.table_name = dbfile.Name
                                importMismatch.imported_count = imported_count
                                importMismatch.cloud_count = cloud_count
                                importMismatchList.Add(importMismatch)
                            End If
                        End If
                    Next
                Next

            End If



            lblConnect.Text = ""
            WriteSetupLog("I", "Importing data Completed...", "", "", True)
            objStopWatch.Stop()
            WriteLog("Overall Time taken for import : " & CStr(objStopWatch.ElapsedMilliseconds / 1000), False)
            pgBarConnectPlus.Visible = False
            lblprg.Visible = False

            Application.DoEvents()
        Catch ex As Exception
            ' An exception skips the remaining passes and the UI clean-up below, and it is only
            ' logged.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "insertintotable", True)
        End Try
    End Function


    ''' <summary>
    ''' Returns True only when the file exists at path joined with filename by a backslash.
    ''' </summary>
    Private Function IsFileExistsToImport(ByVal path As String, ByVal filename As String)
        If Not File.Exists(path & "\" & filename) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Wraps a name in brackets and doubles any closing bracket, so the name a]b becomes [a]]b] and
    ''' is read as one identifier.
    ''' </summary>
    Private Shared Function QuoteIdentifier(ByVal name As String) As String
        Return "[" & name.Replace("]", "]]") & "]"
    End Function


End Class
