' Stand-in for the vendor's cloud backup and restore client library (ConnectPlusRestore), which
' is not to be had here. It holds only the members the installer calls, written from those
' calls, and speaks plain HTTP/JSON to the cloud server at connectServerPath (in this repository
' the vendor server stand-in, stubs/VendorServer). See README.md.
Imports System.Net
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Global.ConnectPlusRestore

    ''' <summary>One database of the cloud backup.</summary>
    Public Class DbList
        Public DBName As String
        Public DBType As String
        Public dbSet As String
        Public Is_Dynamic As Boolean
        Public tranYears As List(Of String)
    End Class

    Public Class clsRestore
        Private ReadOnly productAlias As String
        Private ReadOnly custId As String
        Private ReadOnly apiToken As String
        Private ReadOnly baseUrl As String
        Private backupAvailable As Boolean
        Private sqlVersion As String

        Public Sub New(productAlias As String, custId As String, apiToken As String, connectServerPath As String, websyncServerPath As String, cpEnv As String)
            Me.productAlias = productAlias
            Me.custId = custId
            Me.apiToken = apiToken
            Me.baseUrl = Replace(Replace(connectServerPath, "##custid##", custId, Compare:=CompareMethod.Text), "##prod##", LCase(productAlias), Compare:=CompareMethod.Text).TrimEnd("/"c) & "/api/restore"
        End Sub

        Public ReadOnly Property is_backup_available As Boolean
            Get
                Return backupAvailable
            End Get
        End Property

        Private Function Send(method As String, path As String, Optional body As String = "") As JObject
            Using client As New WebClient()
                client.Headers("api-token") = apiToken
                client.Headers("cust-id") = custId
                client.Headers("product") = productAlias
                client.Headers(HttpRequestHeader.ContentType) = "application/json"
                Dim text As String = If(method = "GET", client.DownloadString(baseUrl & path), client.UploadString(baseUrl & path, method, body))
                Return JObject.Parse(text)
            End Using
        End Function

        ''' <summary>Keys: error, or lastSyncStatus, lastSuccessfulSyncTimestamp, appVersion, dbVersion.</summary>
        Public Function getLastSyncStatus() As Dictionary(Of String, String)
            Dim result As New Dictionary(Of String, String)
            Try
                Dim reply As JObject = Send("GET", "/last_sync")
                For Each prop As JProperty In reply.Properties
                    Select Case prop.Name
                        Case "backupAvailable" : backupAvailable = CBool(prop.Value)
                        Case "sqlVersion" : sqlVersion = CStr(prop.Value)
                        Case Else : result(prop.Name) = CStr(prop.Value)
                    End Select
                Next
            Catch ex As Exception
                result("error") = ex.Message
            End Try
            Return result
        End Function

        Public Function getDBSQLVersion() As String
            If sqlVersion Is Nothing Then getLastSyncStatus()
            Return sqlVersion
        End Function

        ''' <summary>Asks the cloud server to prepare a restore; -1 when it is refused.</summary>
        Public Function initRestore(version As String, reason As String) As Long
            Try
                Return CLng(Send("POST", "/init", New JObject(New JProperty("version", version), New JProperty("reason", reason)).ToString())("requestId"))
            Catch ex As Exception
                Return -1
            End Try
        End Function

        ''' <summary>The backup's databases; also written to installationPath\dblist.json for a resume.</summary>
        Public Function getDatabaseList(version As String, installationPath As String) As List(Of DbList)
            Dim dbs As JArray = CType(Send("GET", "/databases?version=" & Uri.EscapeDataString(version))("databases"), JArray)
            IO.File.WriteAllText(installationPath & "\dblist.json", dbs.ToString())
            Dim list As New List(Of DbList)
            For Each db As JToken In dbs
                list.Add(New DbList With {.DBName = CStr(db("dbName")), .DBType = CStr(db("type")), .dbSet = CStr(db("dbSet")),
                         .Is_Dynamic = CBool(db("isDynamic")), .tranYears = db("tranYears").Select(Function(y) CStr(y)).ToList()})
            Next
            Return list
        End Function

        ''' <summary>Key: whether the backup is ready; Value: the JSON with restoreFileChunks and md5.</summary>
        Public Function checkRestoreBackupSts(reqId As Long) As KeyValuePair(Of Boolean, String)
            Dim reply As JObject = Send("GET", "/" & reqId & "/backup")
            Return New KeyValuePair(Of Boolean, String)(CBool(reply("ready")), reply.ToString())
        End Function

        ''' <summary>{url, md5} of one part of the backup.</summary>
        Public Function getDownloadURL(reqId As Long, chunkId As Object) As String()
            Dim reply As JObject = Send("GET", "/" & reqId & "/chunk/" & CStr(chunkId))
            Return New String() {CStr(reply("url")), CStr(reply("md5"))}
        End Function

        ''' <summary>The key that the part downloads send, derived from the customer's token.</summary>
        Public Function generateAPIkey(custId As String, token As String, product As String, env As String) As String
            Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
                Return BitConverter.ToString(sha.ComputeHash(Text.Encoding.UTF8.GetBytes(custId & "|" & token & "|" & LCase(product) & "|" & env))).Replace("-", "")
            End Using
        End Function

        ''' <summary>Records a step of the restore; returns the request id.</summary>
        Public Function postRestoreStatus(reqId As Long, code As String, text As String) As Long
            Send("POST", "/" & reqId & "/status", New JObject(New JProperty("code", code), New JProperty("text", text)).ToString())
            Return reqId
        End Function

        Public Sub postRestoredtimeStamp(reqId As Long, timestamps As List(Of String), dbList As List(Of DbList))
            Dim body As New JArray()
            For i As Integer = 0 To dbList.Count - 1
                body.Add(New JObject(New JProperty("dbName", dbList(i).DBName), New JProperty("timestamp", If(i < timestamps.Count, timestamps(i), Nothing))))
            Next
            Send("POST", "/" & reqId & "/timestamps", body.ToString())
        End Sub
    End Class
End Namespace
