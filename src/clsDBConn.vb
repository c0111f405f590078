' Wraps database access for the setup program around one shared connection, ConnObj, which
' DBConnection builds as a SqlClient connection to the gft instance when EvaluationMode is "live"
' and as an OLE DB LocalDB connection otherwise. Each query helper takes an optional connection,
' falls back to ConnObj, opens it if closed, builds the command type that matches EvaluationMode,
' and usually closes it afterwards. DBConnection, or a method that calls it, must therefore run
' before any helper that relies on ConnObj. Most failures are written to the setup log and
' swallowed, so callers get Nothing or False instead of an exception.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class clsDBConn

    ''' <summary>
    ''' Untyped, so it holds either a SqlConnection or an OleDbConnection, and every State, Open and
    ''' Close call on it is late bound.
    ''' </summary>
    Public ConnObj
    ''' <summary>
    ''' Empty means the local machine: for client installs DBConnection turns "" into "." and keeps
    ''' that value for later calls, and testConnectionForClient overwrites it.
    ''' </summary>
    Public server_ip As String = ""
    Public sqlInstance As String = ".\gft"
    Public sqlPwd As String

    Public Sub DBConnection(Optional dbname As String = "master", Optional dbconpassword As String = "SA_PASSWORD_PLACEHOLDER")
        Dim comm
        Try

            If EvaluationMode = "live" Then
                If InstallType = "Client" Then
                    If server_ip = "" Then
                        server_ip = "."
                    End If
                    ConnObj = New System.Data.SqlClient.SqlConnection("Data Source=" & server_ip & "\gft;Initial Catalog=" & dbname & ";User ID=sa;Password=" & dbconpassword & ";Connection Timeout=100;")
                Else

                ConnObj = New System.Data.SqlClient.SqlConnection("Persist Security Info=true; User id=sa;password=" & dbconpassword & ";connect timeout=180;Initial Catalog=" & dbname & ";data source=.\gft")
                End If
                comm = New SqlCommand
            Else
                comm = New OleDbCommand

                ' Non-live mode uses the mygft LocalDB instance with Windows authentication, so
                ' dbconpassword has no effect here.
                ConnObj = New OleDbConnection("Provider=SQLNCLI11;Data Source=(localdb)\mygft;Initial Catalog=" & dbname & ";Integrated Security=SSPI")
            End If
            ' The command only exists for this assignment and is released in Finally, so the new
            ' ConnObj is the only lasting result.
            comm.Connection = ConnObj
        Catch ex As Exception
            If ConnObj IsNot Nothing Then
                ConnObj.Close()
            End If
            ' End stops the whole application after logging, so a failure while building the
            ' connection never returns to the caller.
            WriteSetupLog("E", ex.Message, "clsConnection", "DBConnection", True)
            End
        Finally
            comm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns ExecuteScalar's first column of the first row, or Nothing when the query fails.
    ''' Because conn is ByRef, a caller passing Nothing gets ConnObj back, and boolClosecon False
    ''' leaves it open for the next call.
    ''' </summary>
    Public Function GetValueFromTbl(ByVal strQry As String, Optional ByRef conn As Object = Nothing, Optional ByVal boolClosecon As Boolean = True)
        Dim result
        Dim comm
        Try
            If conn Is Nothing Then
                conn = ConnObj
            End If
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            If EvaluationMode = "live" Then
                comm = New SqlCommand(strQry, conn)
            Else
                comm = New OleDbCommand(strQry, conn)
            End If
            ' Timeouts are in seconds, so long-running setup queries are effectively never cut
            ' off.
            comm.CommandTimeout = 1000000

            result = comm.ExecuteScalar()
            If boolClosecon Then
                conn.Close()
            End If
        Catch ex As Exception
            ' On failure the connection is closed even when boolClosecon is False.
            MsgBox(ex.Message)
            WriteSetupLog("E", ex.Message, "clsConnection", "GetValueFromTbl", True)
            conn.Close()
        Finally
            comm = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Runs a non-query, retrying at most once; i records whether the single retry has been used.
    ''' </summary>
    Public Sub ExecuteQry(ByVal strQry As String, Optional ByRef Conn As Object = Nothing, Optional ByVal boolClosecon As Boolean = True, Optional ByVal dbname As String = "")
        Dim comm
        Dim i As Integer = 0
        ' Each pass runs strQry once. Success or a final error leaves with Exit While, and only
        ' the one-time retry cases use Continue While.
        While True
            Try
                If Conn Is Nothing Then
                    Conn = ConnObj
                End If
                If Conn.State = ConnectionState.Closed Then
                    Conn.Open()
                End If
                If EvaluationMode = "live" Then
                    comm = New SqlCommand(strQry, Conn)
                Else
                    comm = New OleDbCommand(strQry, Conn)
                End If
                comm.CommandTimeout = 100000
                comm.ExecuteNonQuery()

                If boolClosecon Then
                    Conn.Close()
                End If
                Exit While
            Catch ex As Exception
                Conn.Close()
                ' A login failure ends the method silently, without a log entry.
                If ex.Message.Contains("Login failed for user") Then
                    Exit While
                ElseIf ex.Message.Contains("in use") And i = 0 Then
                    i = 1
                    strQry = "ALTER DATABASE [" & Replace(dbname, "]", "]]") & "] SET SINGLE_USER WITH ROLLBACK IMMEDIATE;"
                    Continue While
                ElseIf (ex.Message.Contains("The system cannot find the file specified") Or ex.Message.Contains("The system cannot find the path specified") Or ex.Message.Contains("Unable to open the physical") Or ex.Message.Contains("find") Or ex.Message.Contains("physical") Or ex.Message.Contains("Operating system")) And i = 0 Then
                    i = 1
                    Continue While
                ElseIf ex.Message.Contains("collation conflict") Then
                    MsgBox("Warning! Wrong SQL collation were configured. Please check your SQL installation and fix the same.", MsgBoxStyle.Information)
                Else
                    ' The query text is logged as information before the error, so the failing
                    ' statement can be found in the log.
                    WriteSetupLog("I", strQry, "ClsConnection", "ExceuteQry", True)
                    WriteSetupLog("E", ex.Message, "ClsConnection", "ExceuteQry", True)
                End If
                Exit While
            Finally
                comm = Nothing
            End Try
        End While
    End Sub
    ''' <summary>
    ''' A single attempt with the default 30-second command timeout, no retry and no message box;
    ''' errors are only logged.
    ''' </summary>
    Public Sub ExecuteQryUHE(ByVal strQry As String, Optional ByRef Conn As Object = Nothing, Optional ByVal boolClosecon As Boolean = True)
        Dim comm
        Try
            If Conn Is Nothing Then
                Conn = ConnObj
            End If
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            If EvaluationMode = "live" Then
                comm = New SqlCommand(strQry, Conn)
            Else
                comm = New OleDbCommand(strQry, Conn)
            End If
            comm.ExecuteNonQuery()

            If boolClosecon Then
                Conn.Close()
            End If
        Catch ex As Exception
            Conn.Close()
            WriteSetupLog("E", ex.Message, "ClsConnection", "ExecuteQryUHE", True)
        Finally
            comm = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Conn is ByVal, so ConnObj is never handed back. The connection is always closed after
    ''' loading, even if the caller passed it in open.
    ''' </summary>
    Public Function GetDataTable(ByVal strQry As String, Optional ByVal Conn As Object = Nothing) As DataTable
        Dim comm
        Dim dtr
        Try
            If Conn Is Nothing Then
                Conn = ConnObj
            End If
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            If EvaluationMode = "live" Then
                comm = New SqlCommand(strQry, Conn)
            Else
                comm = New OleDbCommand(strQry, Conn)
            End If
            comm.CommandTimeout = 1000000

            dtr = comm.ExecuteReader
            Dim dt As New DataTable
            dt.Load(dtr)
            Conn.Close()
            Return dt
        Catch ex As Exception
            ' Failures are logged at information level and the method returns Nothing, so callers
            ' must check for Nothing before using the table.
            WriteSetupLog("I", ex.Message, "clsConnection", "GetDataTable", True)
            Conn.Close()
            Return Nothing
        Finally
            comm = Nothing
            dtr = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Same as the overload above, but the exception message is also written to errinfo. errinfo is
    ''' left untouched on success, so callers must clear it before the call to tell the two outcomes
    ''' apart.
    ''' </summary>
    Public Function GetDataTable(ByVal strQry As String, ByRef errinfo As String, Optional ByVal Conn As Object = Nothing) As DataTable
        Dim comm
        Dim dtr
        Try
            If Conn Is Nothing Then
                Conn = ConnObj
            End If
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            If EvaluationMode = "live" Then
                comm = New SqlCommand(strQry, Conn)
            Else
                comm = New OleDbCommand(strQry, Conn)
            End If
            comm.CommandTimeout = 1000000

            dtr = comm.ExecuteReader
            Dim dt As New DataTable
            dt.Load(dtr)
            Conn.Close()
            Return dt
        Catch ex As Exception
            WriteSetupLog("I", ex.Message, "clsConnection", "GetDataTable", True)
            errinfo = ex.Message
            Conn.Close()
            Return Nothing
        Finally
            comm = Nothing
            dtr = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Rebuilds ConnObj for dbName and uses SqlClient or OLE DB by EvaluationMode. Writes the first row's value over
    ''' localdata.ini under InstallationPath. The return value is always Nothing.
    ''' </summary>
    Public Function GetBlob(ByVal dbName As String) As DataTable
        ' Rebuilds ConnObj with the default password. Any exception after this point is not caught
        ' here and reaches the caller once Finally has closed the connection.
        DBConnection(dbName)

        Dim comm
        If EvaluationMode = "live" Then
            comm = New SqlCommand("select mld_local_data from med_local_data", ConnObj)
        Else
            comm = New OleDbCommand("select mld_local_data from med_local_data", ConnObj)
        End If
        Try
            ConnObj.Open()

            ' ExecuteScalar yields Nothing when the table has no rows, and that is the only case
            ' the message box below reports.
            Dim blobData() As Byte = comm.ExecuteScalar()
            If blobData IsNot Nothing Then
                System.IO.File.WriteAllBytes(InstallationPath + "\localdata.ini", blobData)
            Else
                MsgBox("Localdata.ini meta data record is empty in Alrelin database [med_local_data]", MsgBoxStyle.Information)
            End If
        Finally
            ConnObj.Close()
            comm.Dispose()
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes each byte as two uppercase hex digits, so {10, 255} becomes "0AFF"; the buffer is
    ''' sized at two characters per byte.
    ''' </summary>
    Private Function Bytes_To_String2(ByVal bytes_Input() As Byte) As String
        Dim SB As New System.Text.StringBuilder(bytes_Input.Length * 2)
        For Each myByte As Byte In bytes_Input
            SB.Append(myByte.ToString("X02"))
        Next
        Return SB.ToString()
    End Function

    ''' <summary>
    ''' Parses each pair of hex digits in base 16 and appends Chr of the result, so "4142" gives the
    ''' characters with codes 65 and 66. With an odd length the last digit is skipped, because the
    ''' loop stops at Length - 2.
    ''' </summary>
    Public Function HexToString(ByVal hex As String) As String
        Dim result As New System.Text.StringBuilder(hex.Length \ 2)
        For I As Integer = 0 To hex.Length - 2 Step 2
            result.Append(Chr(Convert.ToByte(hex.Substring(I, 2), 16)))
        Next
        Return result.ToString()
    End Function

    Private Sub OlDbBlob2File(ByVal DestFilePath As String)
        ' Used as the column ordinal for GetBytes, so column 0 of the first row is read.
        Dim CategoryID As Integer = 0
        Dim SourceConn As New System.Data.OleDb.OleDbConnection("provider=sqloledb;server=localhost;user id=myuser;password=mypassword;initial catalog=NorthWind")
        Dim SourceCmd As New System.Data.OleDb.OleDbCommand("SELECT Picture FROM Categories WHERE CategoryName='Test'", SourceConn)
        SourceConn.Open()
        Dim SourceRdr As System.Data.OleDb.OleDbDataReader = SourceCmd.ExecuteReader()
        SourceRdr.Read() '-- pointing the reader to the first record...
        ' GetBytes with a Nothing buffer returns the field's total length. One is subtracted
        ' because a VB array is declared by its upper bound: 5 bytes gives ImgLength 4 and a
        ' 5-element array.
        Dim ImgLength As Long = SourceRdr.GetBytes(CategoryID, 0, Nothing, 0, Integer.MaxValue) - 1
        Dim ImgByteArray(ImgLength) As Byte
        SourceRdr.GetBytes(CategoryID, 0, ImgByteArray, 0, ImgByteArray.Length)
        SourceRdr.Close()
        SourceConn.Close()
        ' FileMode.Create overwrites any existing file at DestFilePath.
        Dim DestStream As New System.IO.FileStream(DestFilePath, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        'Write the full size of the buffer to the output stream
        DestStream.Write(ImgByteArray, 0, ImgByteArray.Length)
        DestStream.Close()
    End Sub

    ''' <summary>
    ''' When no connection is passed, ConnObj is rebuilt for dbname first. Setting Conn to Nothing
    ''' only clears the local ByVal copy, and ConnObj still holds the connection object.
    ''' </summary>
    Public Function GetDataTableRestore(ByVal strQry As String, ByVal dbname As String, Optional ByVal Conn As Object = Nothing) As DataTable
        Dim comm
        Dim dtr
        Try
            If Conn Is Nothing Then
                DBConnection(dbname)
                Conn = ConnObj
            End If
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            If EvaluationMode = "live" Then
                comm = New SqlCommand(strQry, Conn)
            Else
                comm = New OleDbCommand(strQry, Conn)
            End If

            dtr = comm.ExecuteReader
            Dim dt As New DataTable
            dt.Load(dtr)
            Conn.Close()
            Conn = Nothing
            Return dt
        Catch ex As Exception
            ' Logged under the name GetDataTable, so log entries from this method and the plain
            ' GetDataTable overloads look the same.
            WriteSetupLog("E", ex.Message, "clsConnection", "GetDataTable", True)
            Conn.Close()
            Conn = Nothing
            Return Nothing
        Finally
            comm = Nothing
            dtr = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Success means the connection opened and sysdatabases could be read; the rows are discarded.
    ''' ConnObj stays rebuilt for database and pwd, so later helpers use those settings.
    ''' </summary>
    Public Function testConnection(Optional ByVal database As String = "master", Optional ByVal pwd As String = "SA_PASSWORD_PLACEHOLDER") As Boolean
        Try
            DBConnection(database, pwd)
            Dim dt As New DataTable
            Dim dtr
            Dim comm
            If EvaluationMode = "live" Then
                comm = New SqlCommand("select * from sysdatabases", ConnObj)
            Else
                comm = New OleDbCommand("select * from sysdatabases", ConnObj)
            End If
            ConnObj.Open()
            dtr = comm.ExecuteReader
            dt = New DataTable
            dt.Load(dtr)
            dtr.Close()
            ConnObj.Close()
            Return True
        Catch ex As Exception
            WriteSetupLog("I", "Test Connection : " & ex.Message, "clsConnection", "testConnection", True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sets the global InstallType to "Client" for good, so the check that follows always passes
    ''' and later DBConnection calls also take the client branch.
    ''' </summary>
    Public Function testConnectionForClient(Optional ByVal database As String = "master", Optional ByVal _server_ip As String = "") As Boolean
        Try
            InstallType = "Client"
            If InstallType = "Client" Then
                server_ip = _server_ip
            End If

            ' Uses the default password, with server_ip taken from _server_ip; an empty value
            ' becomes "." inside DBConnection.
            DBConnection(database)
            Dim dt As New DataTable
            Dim dtr
            Dim comm

            If EvaluationMode = "live" Then
                comm = New SqlCommand("select * from sysdatabases", ConnObj)
            Else
                comm = New OleDbCommand("select * from sysdatabases", ConnObj)
            End If
            ConnObj.Open()

            dtr = comm.ExecuteReader

            dt = New DataTable
            dt.Load(dtr)
            dtr.Close()
            ConnObj.Close()
            Return True
        Catch ex As Exception
            ' Only messages containing "error: 26" or "error: 40" get a prompt, with the texts
            ' shown. Every other failure returns False with no log and no message.
            If ex.Message.Contains("error: 26") And InstallType = "Client" Then
                MsgBox("Enter valid IP Address or please check the connection to the server and click ""Test Connection""")
            ElseIf ex.Message.Contains("error: 40") And InstallType = "Client" Then
                MsgBox("The connectivity to the server has been blocked. Please make sure the TCP/IP port configurations are properly configured in the Server machine.")
            End If
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Always builds an OleDbCommand, so ConnObj must be an OleDbConnection. The connection is left
    ''' open, and on any exception the message text is returned in place of the output value.
    ''' </summary>
    Public Function executeSAmpleDBuptodateSP(SPname As String) As String

        Try
            If ConnObj.State = ConnectionState.Closed Then
                ConnObj.Open()
            End If
            Dim cmd As OleDbCommand
            cmd = New OleDbCommand(SPname, ConnObj)
            cmd.CommandType = CommandType.StoredProcedure

            ' OLE DB passes stored-procedure parameters by position, so these must stay in the
            ' procedure's declared order.
            cmd.Parameters.Add("@POS_DB_Name", OleDbType.VarChar, 50, 1).Value = baseDbName
            cmd.Parameters.Add("@AUD_DB_Name", OleDbType.VarChar, 50, 1).Value = AudDbName
            cmd.Parameters.Add("@TRAC_DB_Name", OleDbType.VarChar, 50, 1).Value = TracDbName
            cmd.Parameters.Add("@RPOS_OUT", OleDbType.VarChar, 1000)
            cmd.Parameters("@RPOS_OUT").Direction = ParameterDirection.Output

            cmd.ExecuteNonQuery()
            Return (cmd.Parameters("@RPOS_OUT").Value.ToString)
        Catch ex As Exception
            Return (ex.Message)
        End Try


    End Function


    ''' <summary>
    ''' Fills output's values from the procedure's output parameters, whose names are output's keys.
    ''' The connection is left open afterwards, and errors are logged and rethrown.
    ''' </summary>
    Public Sub ExecuteStoredProcedure(ByVal Spname As String, ByVal param As Dictionary(Of String, String), ByRef output As Dictionary(Of String, String), Optional ByVal commandtimeout As Integer = 30)
        Try

            If ConnObj.State = ConnectionState.Closed Then
                ConnObj.Open()
            End If
            Dim comm
            ' Chooses the command type from the decrypted sqltype in localdata.ini rather than
            ' EvaluationMode, so that setting must agree with the kind of connection ConnObj
            ' holds.
            If fndecript(ReadIniValue(setupExePath & "\localdata.ini", "local", "sqltype"), "INI_KEY_PLACEHOLDER").ToString().ToLower() = "localdb" Then
                comm = New OleDbCommand
                comm.Connection = ConnObj
            Else
                comm = New SqlClient.SqlCommand
                comm.Connection = ConnObj
            End If
            Dim cmd As New SqlClient.SqlCommand
            comm.CommandType = CommandType.StoredProcedure
            comm.CommandText = Spname
            comm.CommandTimeout = commandtimeout
            Dim Parameters As Dictionary(Of String, String) = output
            For Each Param2 As KeyValuePair(Of String, String) In param
                ' Every input parameter is declared Int, so each dictionary value must be an
                ' integer string such as "42".
                comm.Parameters.Add(Param2.Key, SqlDbType.Int).value = Param2.Value

            Next


            Dim param1 As SqlParameter
            For Each outParam As KeyValuePair(Of String, String) In output
                ' Each key of output becomes an NVarChar(200) output parameter, and whatever the
                ' caller stored as its value is not sent.
                param1 = New SqlParameter(outParam.Key, SqlDbType.NVarChar, 200)
                param1.Direction = ParameterDirection.Output
                comm.Parameters.Add(param1)

            Next

            comm.ExecuteNonQuery()

            ' The keys are copied first because assigning to output while enumerating its own Keys
            ' would throw; Parameters and output are the same dictionary.
            Dim lst As New List(Of String)(Parameters.Keys)

            For Each key As String In lst
                output(key) = comm.Parameters.Item(key).value
            Next


        Catch ex As SqlClient.SqlException
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "ExecuteStoredProcedure", True)
            Throw (ex)
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "ExecuteStoredProcedure", True)
            Throw (ex)
        End Try
    End Sub

End Class
