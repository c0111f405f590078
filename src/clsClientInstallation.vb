Imports System.Data.SqlClient
Imports Ionic.Zip
Imports System.IO

Public Class clsClientInstallation

    ''' <summary>
    ''' These fields are shared across methods. client_setup_download fills installation_path,
    ''' maindbname, serverip, filetype and FILE_NAME and opens connection. download_file then reads
    ''' them, and deleteExistingClone reuses serverip, maindbname and filetype, so it depends on an
    ''' earlier client_setup_download call on the same instance.
    ''' </summary>
    Dim connection As SqlConnection
    Dim data_table As DataTable
    Dim command As SqlDataAdapter
    Dim command_build As SqlCommandBuilder
    Dim connection_string As String
    Dim maindbname As String
    Dim query_string As String
    Dim current_version, zip_version, zip_size As Double
    Dim installation_path As String
    Dim pwd As String = "<db-password>"
    Dim fs As FileStream
    Dim FILE_NAME As String
    Dim serverip As String
    Dim filetype As String
    Dim client_lic_check As Integer

    ''' <summary>
    ''' Query helper whose GetDataTable, ExecuteQry and GetValueFromTbl calls run the SQL built in
    ''' this class against the connection passed to them.
    ''' </summary>
    Dim objcon As New clsDBConn

    ''' <summary>
    ''' Records the arguments in the shared fields, connects to the server's named instance, picks
    ''' the zip file name from file_type and writes the stored blob to disk through download_file.
    ''' The outer Finally closes the connection on every exit, including after retries.
    ''' </summary>
    Public Function client_setup_download(ByRef server_ip As String, ByRef installpath As String, ByRef dbname As String, ByRef file_type As String) As Boolean

        data_table = New DataTable
        installation_path = installpath
        maindbname = dbname
        serverip = server_ip
        filetype = file_type


        Try

' Target of the GoTo in the Catch below. When the error text contains "error: 26", the user is
' told to check the address, and the whole attempt, including establish_connection, runs again
' with the same server_ip.
Retry:
            Try


                connection = establish_connection("Data Source=" & server_ip & "\solbenia;Initial Catalog=" & maindbname & ";User ID=sa;Password=" & pwd & ";Connection Timeout=400;")


                frmInstaller.lbldownloadheading.Text = "Please wait setup is being downloaded..."

                ' Any other file_type leaves FILE_NAME as an earlier call set it, or Nothing on
                ' the first call.
                If file_type = "SQL_SETUP" Then
                    FILE_NAME = "SqlSetup.zip"
                ElseIf file_type = "CLIENT_SETUP" Then
                    FILE_NAME = "CLIENT_INSTALL_SOLBENIA.zip"
                End If

                If Directory.Exists(installation_path + "\" + FILE_NAME) = True Then

                    Directory.Delete(installation_path + "\" + FILE_NAME)

                End If

                ' The result of download_file is passed straight through; it is False when no blob
                ' row exists or the write fails.
                If download_file(file_type) = True Then

                    Return True
                Else
                    Return False
                End If


            Catch ex As Exception

                If ex.Message.Contains("error: 26") Then
                    MsgBox("Enter valid IP Address or please check the connection to the server and click ""Test Connection""")
                    GoTo Retry
                Else
                    ' Any other failure is logged and reported as False instead of being rethrown.
                    WriteSetupLog("E", ex.Message, "clsClientInstallation", "client_setup_download", True)
                    Return False
                End If
            End Try


        Finally

            If connection IsNot Nothing Then
                connection.Close()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Opens and returns a new connection. The Catch only rethrows, so failures such as an
    ''' unreachable server reach the caller, whose own Catch decides between retrying and logging;
    ''' the caller must close the returned connection.
    ''' </summary>
    Public Function establish_connection(ByRef connection_String As String) As SqlConnection

        Try

            Dim con As New SqlConnection With {.ConnectionString = connection_String}
            con.Open()

            Return con

        Catch ex As Exception
            Throw
        End Try

    End Function

    Public Function download_file(ByRef file_type As String) As Boolean

        Dim data_row As DataRow
        Try


            ' The database name is bracket-quoted and quotes in file_type are doubled, so O'X
            ' becomes 'O''X' inside the literal. The two dots leave the schema empty, so SQL
            ' Server uses the default schema.
            query_string = "select (cib_zip_file) from " & quote_identifier(maindbname) & "..client_install_blob where cib_file_type = '" & Replace(file_type, "'", "''") & "'"
            data_table = objcon.GetDataTable(query_string, connection)

            If data_table.Rows.Count > 0 Then
                data_row = data_table.Rows(0)
            Else
                MsgBox("Client setup not found in server database. Please restart your POS application and try after few minutes")
                ' Exit Try skips the rest of the block and the Catch, so the function ends without
                ' a Return and yields False, the Boolean default; Finally still runs.
                Exit Try
            End If

            Dim buffer As Byte() = data_row.Item("cib_zip_file")
            Dim bUBound As Long

            ' UBound gives the last index, so bUBound + 1 is the blob length: a 1000-byte blob
            ' gives 999 and writes 1000 bytes.
            bUBound = UBound(buffer)


            ' Avoids a doubled separator: C:\Setup\ and C:\Setup both produce
            ' C:\Setup\SqlSetup.zip for the SQL setup. FileMode.Create replaces any existing file.
            If installation_path.Last() = "\" Then
                fs = New FileStream(installation_path & FILE_NAME, FileMode.Create, FileAccess.Write)
            ElseIf Not installation_path.Last() = "\" Then
                fs = New FileStream(installation_path & "\" & FILE_NAME, FileMode.Create, FileAccess.Write)
            End If

            fs.Write(buffer, 0, bUBound + 1)

            fs.Close()

            Return True


        Catch ex As Exception
            MsgBox("The setup download from server has failed. Please close you POS in the server once and then try again after few minutes.")
            WriteSetupLog("", ex.Message, "clsClientInstallation", "download_file", True)
            Return False

        Finally
            ' fs is a field, so this closes the stream opened above even when Write throws;
            ' closing an already closed FileStream has no effect.
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try

    End Function


    ''' <summary>
    ''' Deletes the stored blob rows for the file type remembered from client_setup_download, on
    ''' that server and database. Any error is discarded by the empty Catch, and Finally closes the
    ''' connection.
    ''' </summary>
    Public Sub deleteExistingClone()

        Try
            connection = establish_connection("Data Source=" & serverip & "\solbenia;Initial Catalog=" & maindbname & ";User ID=sa;Password=" & pwd & ";Connection Timeout=400;")

            query_string = "delete " & quote_identifier(maindbname) & "..client_install_blob where cib_file_type = '" & Replace(filetype, "'", "''") & "'"
            objcon.ExecuteQry(query_string, connection, True, "")

        Catch ex As Exception
        Finally
            If connection IsNot Nothing Then
                connection.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when exactly one table named client_install_blob exists in the given
    ''' database. The Catch logs the error and has no Return, so a failure yields False. The
    ''' maindbname parameter hides the field of the same name, which stays unchanged.
    ''' </summary>
    Public Function checkIfServereligibleforSetupFreeClient(ByRef server_ip As String, ByRef maindbname As String) As Boolean

        Try

            connection = establish_connection("Data Source=" & server_ip & "\solbenia;Initial Catalog=" & maindbname & ";User ID=sa;Password=" & pwd & ";Connection Timeout=150;")


            query_string = "select count(*) from  sys.tables where name = 'client_install_blob' "

            Dim objval = objcon.GetValueFromTbl(query_string, connection, True)

            If objval = 1 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "clsClientInstallation", "checkIfServereligibleforSetupFreeClient", True)
        End Try
    End Function

    ''' <summary>
    ''' Validates the entered server in three steps. It must not be this machine; its
    ''' med_local_system code, when set, must be SERVE; and counter_name must hold at least one
    ''' active SERVE row. Each failed step shows and logs a message and returns False.
    ''' </summary>
    Public Function test_client_connection(ByRef server_ip As String, ByRef maindbname As String) As Boolean

        Try


            Dim objval

            connection = establish_connection("Data Source=" & server_ip & "\solbenia;Initial Catalog= master ;User ID=sa;Password=" & pwd & ";Connection Timeout=150;")

            If sqlinstalled = -1 Then ' Check whether server_ip is Localhost only when Sql server is installed in the system

                query_string = "SELECT SERVERPROPERTY('MachineName') AS MCN"
                ' Nothing is passed as the connection, so the query runs on whatever connection
                ' GetValueFromTbl falls back to. The comparison ignores case and trims the input,
                ' so "pos01 " matches POS01.
                Dim objdbVal = objcon.GetValueFromTbl(query_string, Nothing, True)

                If UCase(objdbVal) = UCase(Trim(server_ip)) Then
                    MsgBox("Invalid server name." & vbCrLf & "as entered server name is connecting to local machine. Which is invalid. Therefore enter a valid server name (or) IP address of the " & SOLBENIA_ProductName & " Server.", MsgBoxStyle.Critical, SOLBENIA_ProductName)
                    WriteSetupLog("I", "Invalid server name." & vbCrLf & "as entered server name is connecting to local machine. Which is invalid. Therefore enter a valid server name (or) IP address of the " & SOLBENIA_ProductName & " Server.", "", "", True)
                    Return False
                End If

            End If


            ' The master connection is closed before connection is reassigned to the product
            ' database; otherwise the first object would stay open.
            connection.Close()


            connection = establish_connection("Data Source=" & server_ip & "\solbenia;Initial Catalog=" & maindbname & ";User ID=sa;Password=" & pwd & ";Connection Timeout=150;")
            objval = objcon.GetValueFromTbl("select mls_ctr_code from med_local_system", connection, True)

            ' An empty code skips this check. Only a non-empty code other than SERVE, after
            ' trimming, marks the target as a client.
            If objval <> "" Then
                If Trim(objval) <> "SERVE" Then
                    MsgBox("Invalid server_ip name/IP." & vbCrLf & "as entered server name/IP is an another " & SOLBENIA_ProductName & " client machine. Which is invalid, therefore enter a valid server name (or) IP address of the " & SOLBENIA_ProductName & " server machine.", MsgBoxStyle.Critical, SOLBENIA_ProductName & "..")
                    WriteSetupLog("I", "Invalid server_ip name/IP." & vbCrLf & "as entered server name/IP is an another " & SOLBENIA_ProductName & " client machine. Which is invalid, therefore enter a valid server name (or) IP address of the " & SOLBENIA_ProductName & " server machine.", "", "", True)
                    Return False
                End If
            End If

            objval = objcon.GetValueFromTbl("SELECT COUNT(CN_CTR_CODE) as cnt FROM counter_name where cn_ctr_code='SERVE' and cn_Active='Y'", connection, True)

            If objval >= 1 Then
                Return True
            Else
                MsgBox("Entered server name/IP is not a valid " & SOLBENIA_ProductName & " server. Therefore enter a valid server name (or) IP adddress of the " & SOLBENIA_ProductName & " Server.", MsgBoxStyle.Critical, SOLBENIA_ProductName & "..")
                WriteSetupLog("", "Entered server name/IP is not a valid " & SOLBENIA_ProductName & " server. Therefore enter a valid server name (or) IP adddress of the " & SOLBENIA_ProductName & " Server.", "", "", True)
                Return False
            End If


        Catch ex As Exception
            ' A server-not-found error is logged with a network hint. Every exception ends in
            ' False, and Finally closes whichever connection was assigned last.
            If InStr(1, ex.Message, "SQL Server does not exist") > 0 Then
                WriteSetupLog("E", "SQL server does not exists, please check your LAN connectivity." & vbCrLf & "[You may entered invalid " & SOLBENIA_ProductName & " server name (or) IP address].", 64, SOLBENIA_ProductName & "..", True)
            Else
                WriteSetupLog("E", ex.Message, "clsClientInstallation", "", True)

            End If

            Return False
        Finally
            If connection IsNot Nothing Then
                connection.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Wraps a name in brackets and doubles any closing bracket, so a]b becomes [a]]b].
    ''' </summary>
    Private Function quote_identifier(ByVal name As String) As String
        Return "[" & Replace(name, "]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Queries WMI for IP-enabled adapters. The loop overwrites the result on each pass, so it
    ''' returns the first address of the last adapter listed. On error it logs and returns an empty
    ''' string.
    ''' </summary>
    Private Function getIP()
        Try
            Dim ip
            Dim ipAddresses
            ipAddresses = GetObject("winmgmts:\\.\root\cimv2").ExecQuery("SELECT * FROM Win32_NetworkAdapterConfiguration WHERE IPEnabled = True")


            For Each ip In ipAddresses
                getIP = ip.IPAddress(0)
            Next

            ipAddresses = Nothing

        Catch ex As Exception
            getIP = ""
            WriteSetupLog("E", ex.Message, "clsClientInstallation", "checkIfServereligibleforSetupFreeClient", True)

        End Try
    End Function


End Class
