' Imports CSV files into SQL Server tables, running each table listed in dtTableList on its own
' worker thread. Import loops, claiming a free slot in boolarray and starting TaskA with a
' ThreadImportHelper that carries the slot and the row index, then advances rc. TaskA works out
' one or more file paths and table names, and insertintotable passes each existing file to
' bulkinsert, which streams it through SqlBulkCopy and raises shared counters. TaskA then frees
' its slot. The loop ends when bulkinsert finds the per-database count equal to the expected total
' and clears frmInstaller.importInProgress, or when any step sets the shared isimporterror flag.
Imports System.Management
Imports System.Threading
Imports ConnectPlusRestore
Imports System.IO
Imports System.Threading.Thread
Imports LumenWorks.Framework.IO.Csv
Imports System.Data.SqlClient
Imports System.IO.StreamReader

Public Class ThreadImporter

    '------------------------------------------------------------------------------------------
    '   ImportToDatabase --> This is the main method holding the complete logic for DB 
    '                       import. It picks the free thread to use and assigns them work to 
    '                       import a specific file in a specific database(tran year) 
    '------------------------------------------------------------------------------------------


    ' zero means free not used
    ' 1 means being used
    Private boolarray() As Integer

    ''' <summary>
    ''' static datatable holding table info which is to be imported in the database
    ''' </summary>
    ''' <remarks></remarks>
    Private dtTableList As New DataTable

    ''' <summary>
    ''' data directory path for export/import path
    ''' </summary>
    ''' <remarks></remarks>
    Private dataDirPath As String
    Private dbname As String
    Private strTranYearList As String
    ''' <summary>
    ''' Index of the next dtTableList row to hand to a worker; only the dispatch loop in Import
    ''' reads and advances it.
    ''' </summary>
    Private rc As New Integer
    ''' <summary>
    ''' Shared across all instances and raised under countLock after every table that bulkinsert
    ''' finishes.
    ''' </summary>
    Public Shared completedRowCount As Integer
    Private Shared ReadOnly countLock As New Object

    ''' <summary>
    ''' Shared failure flag: any catch block sets it, and Import stops dispatching once it is True.
    ''' </summary>
    Public Shared isimporterror As Boolean = False
    ''' <summary>
    ''' Per-instance count of finished tables, raised with Interlocked because several workers
    ''' finish concurrently.
    ''' </summary>
    Public localImportedCountPerDatabase As Integer
    ''' <summary>
    ''' Shared, so the value given to the most recently built instance is the target that every
    ''' instance compares against.
    ''' </summary>
    Public Shared localImportTableImportCount As Integer
    Sub New()
        rc = 0
    End Sub
    Sub New(ByVal dt As DataTable, ByVal dataDirPath As String, ByVal dbname As String, ByVal strTranYearList As String, ByVal threadcount As Integer, ByVal importCountForADb As Integer)
        Try
            ' ReDim takes an upper bound, so threadcount 4 gives slots 0 to 4, and up to five
            ' workers can run at once.
            ReDim boolarray(threadcount)
            localImportedCountPerDatabase = 0
            localImportTableImportCount = importCountForADb
            dtTableList = dt
            Me.dataDirPath = dataDirPath
            Me.dbname = dbname
            Me.strTranYearList = strTranYearList

        Catch ex As Exception
            isimporterror = True
            WriteSetupLog("E", "ThreadImportError  :" & ex.Message, "", "", True)
        End Try

    End Sub

    Public Function ImportToDatabase() As String
        Try
            Me.Import()
        Catch ex As Exception
            isimporterror = True
            WriteSetupLog("E", "ImportToDatabaseError  :" & ex.Message, "", "", True)
        End Try
    End Function
    Public Sub Import()
        Try
            WriteSetupLog("I", "Import method called. rc : " & rc, "", "", True)
            ' Keeps looping, with no wait, until bulkinsert clears importInProgress or an error
            ' occurs; once rc reaches the row count the loop only waits for that flag.
            While frmInstaller.importInProgress
                If (rc < dtTableList.Rows.Count) Then
                    If (isimporterror = False) Then
                        ' Returns the first slot holding 0, or -1 when all are busy, in which case
                        ' this pass does nothing and the loop tries again.
                        Dim freeThreadID As Integer = getFreeThread()
                        If (freeThreadID <> -1) Then
                            ' The slot is marked used before the thread starts, so the next pass
                            ' cannot hand the same slot to a second worker.
                            updateUsedThread(freeThreadID)
                            Dim workerThread As New Thread(New ParameterizedThreadStart(AddressOf TaskA))
                            Dim thrd As New ThreadImportHelper
                            ' The row index is copied into the helper before rc is advanced, so
                            ' each worker keeps its own row even while the loop moves on.
                            thrd.rc = rc
                            rc += 1
                            thrd.id = freeThreadID

                            workerThread.Start(thrd) ' pass the helper thread which contains thread id as well to signal importer about completion of work   
                        End If
                    Else
                        isimporterror = True
                        Exit While
                    End If
                End If
            End While
        Catch ex As Exception
            isimporterror = True
            Throw ex
        End Try
    End Sub

    Private Sub TaskA(ByVal param As Object)
        Try
            ' param is typed Object, so rc and id are read through late binding on the
            ' ThreadImportHelper passed in by Import.
            Dim tabname As String = dtTableList.Rows.Item(param.rc).Item("CTL_TABLENAME")
            Dim filefullpath As String
            ' A flag of 0 means one file named after the table; any other value means the table
            ' name is a base name that gets one file per transaction year.
            If (dtTableList.Rows.Item(param.rc).Item("ctl_is_dynamic_table") = 0) Then
                filefullpath = dataDirPath & "\" & dbname & "\" & tabname
                insertintotable(filefullpath, dbname, tabname)
            Else
                ' The name is upper-cased and the part after "BASETABLE_" is kept, so
                ' "basetable_Sales" becomes "SALES". A name without that marker has no element 1,
                ' which throws and lands in the catch below.
                tabname = Split(tabname.ToUpper, "BASETABLE_")(1)
                Dim tab As String = tabname
                Dim yearList As String = ""
                ' Gathers the tranYears of the entry whose DBName matches this database into a
                ' comma list, such as "Y1,Y2".
                For Each db In frmInstaller.connect_db_list
                    If db.DBName = dbname Then
                        For Each item As String In db.tranYears
                            If (yearList = "") Then
                                yearList = item
                            Else
                                yearList = yearList & "," & item
                            End If
                        Next
                    End If
                Next
                Dim arr() As String
                ' With "Y1,Y2" the base "SALES" is imported as SALESY1 and then SALESY2, one after
                ' the other on this thread.
                If (yearList.Contains(",")) Then

                    Dim count As Integer

                    arr = Split(yearList, ",")
                    For count = 0 To arr.Count - 1
                        tabname = tab & arr(count)
                        filefullpath = Me.dataDirPath & "\" & Me.dbname & "\" & tabname
                        Me.insertintotable(filefullpath, Me.dbname, tabname)
                    Next
                Else
                    ' One year gives a single table; an empty list leaves the base name with
                    ' nothing appended.
                    tabname = tabname & yearList
                    filefullpath = Me.dataDirPath & "\" & Me.dbname & "\" & tabname
                    Me.insertintotable(filefullpath, Me.dbname, tabname)
                End If

            End If
            ' This line runs only on success. After an exception the slot stays marked used, but
            ' isimporterror is set, so Import stops anyway.
            updateFreeThread(param.id)

        Catch ex As Exception
            isimporterror = True
            WriteSetupLog("E", "TaskA  :" & ex.Message, "", "", True)
        End Try

    End Sub

    Public Function insertintotable(ByVal filefullpath As String, ByVal dbname As String, ByVal tablename As String)
        Try

            Dim watch As New Stopwatch
            watch.Start()
            ' A missing file is skipped without error, and no counter is raised for it.
            If (System.IO.File.Exists(filefullpath)) Then
                'importing data into sql server database...

                bulkinsert(filefullpath, dbname, tablename)
                watch.Stop()
                Application.DoEvents()

            End If

        Catch ex As Exception
            ' Errors that bulkinsert rethrows end up here, where they are logged and raise the
            ' shared error flag.
            isimporterror = True
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "insertintotable", True)
        End Try
    End Function
    ''Changes are done in this function for import of data
    Public Function bulkinsert(ByVal fileName As String, ByVal schemaName As String, ByVal tablename As String)
        Dim csv As CsvReader
        Dim bulk As SqlBulkCopy
        Dim connexion As New SqlConnection
        Dim dr As System.Data.SqlClient.SqlDataReader
        Dim columnList As List(Of DataRow)
        Dim fromDB As DataTable

        ' Initial Catalog is the database named by schemaName; the same string later opens the
        ' separate SqlBulkCopy connection.
        Dim connectionString As String = "Persist Security Info=true; User id=sa;password=YOUR_PASSWORD;Initial Catalog=" & schemaName & ";data source=.\gft"
        connexion.ConnectionString = connectionString
        Try
            connexion.Open()
            ' get the column name and column type for the basetable

            '' to get the column list of the table
            Dim quotedSchema As String = "[" & schemaName.Replace("]", "]]") & "]"
            Dim columnCommand As New SqlCommand("select name,user_type_id from " & quotedSchema & ".sys.columns where object_id = (select object_id from " & quotedSchema & ".sys.tables where name = @tablename )", connexion) With {.CommandTimeout = 1000000}
            columnCommand.Parameters.AddWithValue("@tablename", tablename)
            dr = columnCommand.ExecuteReader()
            fromDB = New DataTable
            fromDB.Load(dr)
            ' Each row holds the column name at index 0 and user_type_id at index 1, and the loop
            ' below uses both.
            columnList = New List(Of DataRow)(fromDB.Select())
            fromDB = Nothing
            Using sReader As New StreamReader(fileName)
                ' True means the first CSV line is the header, so columns map by name; fields are
                ' split on commas, with a large read buffer.
                csv = New CsvReader(sReader, True, ","c, 10000000)
                ' Parse errors go to csv_ParseError rather than throwing, so that handler decides
                ' whether a bad line is skipped.
                csv.DefaultParseErrorAction = ParseErrorAction.RaiseEvent
                AddHandler csv.ParseError, AddressOf csv_ParseError
                ' KeepIdentity writes identity values from the file rather than letting the server
                ' generate them.
                bulk = New SqlBulkCopy(connectionString, SqlBulkCopyOptions.KeepIdentity)
                ' The "db..table" form leaves the schema empty, so the table resolves in the
                ' default schema of the database.
                bulk.DestinationTableName = schemaName & ".." & tablename 'tblFacts
                bulk.BulkCopyTimeout = 10000000

                For i = 0 To columnList.Count - 1
                    ' Each destination column is mapped to the CSV header of the same name, so any
                    ' header absent from the table is not mapped.
                    bulk.ColumnMappings.Add(columnList(i)(0), columnList(i)(0))
                    Dim tipo = CInt(Int(columnList(i)(1))) 'changes made for translog
                    ' Columns with these type ids are registered, under the lower-cased column
                    ' name, to be read as byte arrays, and id 36 to be read as Guid. All other
                    ' columns are registered with no type.
                    If tipo = 34 Or tipo = 173 Or tipo = 165 Then
                        csv.TypeMapping.Add(columnList(i)(0).ToString().ToLower(), GetType(Byte()))
                    ElseIf tipo = 36 Then
                        csv.TypeMapping.Add(columnList(i)(0).ToString().ToLower(), GetType(Guid))
                    End If


                Next
                ' run the import
                bulk.WriteToServer(csv)

                fromDB = Nothing
                bulk.Close()
                connexion.Close()
                ' status of the progress bar incremented by + 1
                SyncLock countLock
                    frmInstaller.rowCount += 1
                    completedRowCount += 1
                End SyncLock

                System.Threading.Interlocked.Increment(localImportedCountPerDatabase)
                WriteSetupLog("I", "Total table count : " & dbname & ".." & tablename & " Completed [  " & localImportedCountPerDatabase & " / " & localImportTableImportCount & " ] ", "", "", True)


                ' Reaching the expected count ends the dispatch loop in Import. Other tables still
                ' being copied keep running on their own threads.
                If localImportedCountPerDatabase = localImportTableImportCount Then
                    frmInstaller.importInProgress = False
                End If

            End Using

        Catch ex As Exception
            WriteSetupLog("I", "Exception in import  " & tablename & " " & ex.Message, "", "", True)
            ' Rethrown so that insertintotable logs it and raises isimporterror; the Finally block
            ' still closes both connections first.
            Throw ex
        Finally
            csv = Nothing
            If bulk IsNot Nothing Then bulk.Close()
            bulk = Nothing
            fromDB = Nothing
            connexion.Close()
            connexion = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Missing-field errors drop the current line and the import goes on. Any other parse error
    ''' keeps the action already set in the event args.
    ''' </summary>
    Private Sub csv_ParseError(ByVal sender As Object, ByVal e As ParseErrorEventArgs)
        ' If the error is a MissingFieldCsvException
        If TypeOf e.Error Is MissingFieldCsvException Then

            Console.Write("--MISSING FIELD ERROR OCCURRED")

            ' skip the faulty line and continue with the next one
            e.Action = ParseErrorAction.AdvanceToNextLine
            Return
        End If
    End Sub
    ''' <summary>
    ''' Scans from slot 0 upward, so lower slots are always reused first.
    ''' </summary>
    Private Function getFreeThread() As Integer
        Try

            Dim ret As Integer = -1
            For x As Integer = 0 To boolarray.Count - 1
                If boolarray(x) = 0 Then

                    Return x
                End If
            Next
            getFreeThread = ret
        Catch ex As Exception
            isimporterror = True
            WriteSetupLog("E", "getFreeThread  :" & ex.Message, "", "", True)
        End Try
    End Function
    ''' <summary>
    ''' Marks slot pid as in use; a pid outside the array matches nothing and changes nothing.
    ''' </summary>
    Private Sub updateUsedThread(ByVal pid As Integer)
        Try

            For x As Integer = 0 To boolarray.Count - 1
                If x = pid Then
                    boolarray(x) = 1

                End If
            Next
        Catch ex As Exception
            isimporterror = True
            WriteSetupLog("I", "updateUsedThread  :" & ex.Message, "", "", True)
        End Try
    End Sub
    ''' <summary>
    ''' Called by a worker on its own slot once TaskA succeeds, which lets getFreeThread hand that
    ''' slot out again.
    ''' </summary>
    Private Sub updateFreeThread(ByVal pid As Integer)
        Try

            For x As Integer = 0 To boolarray.Count - 1
                If x = pid Then
                    boolarray(x) = 0

                End If
            Next
        Catch ex As Exception
            isimporterror = True
            WriteSetupLog("E", "updateFreeThread  :" & ex.Message, "", "", True)
        End Try
    End Sub


End Class
''' <summary>
''' helper provided to multithreaded class to let main class release the thread and add work to it
''' </summary>
''' <remarks></remarks>
Public Class ThreadImportHelper
    ''' <summary>
    ''' Index of the boolarray slot this worker holds and must release.
    ''' </summary>
    Public id As Integer
    ''' <summary>
    ''' The dtTableList row this worker imports.
    ''' </summary>
    Public rc As Integer
End Class
