' Stand-in for the vendor's servers, which can't be had here: the SAM server (customer lookup,
' setup links, progress posts, employee lookup, fault reports, system requirements), the licence
' server (always refuses), the cloud backup server, the chat server and the download hosts. An
' HTTP server on 127.0.0.1 that the program reaches through the http_proxy setting (README.md);
' it answers from its data folder (customers, products, employees, backups, files), computed
' from each request, and records there the progress posts (crm.json) and fault reports
' (issues.json) it gets; each cloud restore request keeps the steps and timestamps posted to it.
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Xml.Linq
Imports Newtonsoft.Json.Linq

Public Class VendorServer
    Implements IDisposable

    Private ReadOnly listener As New HttpListener()
    Private ReadOnly dataFolder As String
    Private ReadOnly dataLock As New Object
    ''' <summary>Each cloud restore request: its customer, version, reason, and the steps and timestamps posted.</summary>
    Private ReadOnly restores As New Dictionary(Of Long, JObject)
    Private nextRequestId As Long = 7000

    ''' <summary>Every request the program sent: method, host and path with query, and body.</summary>
    Public ReadOnly Received As New List(Of String)

    Public Sub New(port As Integer, dataFolder As String)
        Me.dataFolder = dataFolder
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Dim worker As New Thread(AddressOf Serve) With {.IsBackground = True}
        worker.Start()
    End Sub

    Public Shared Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8899)
        Dim folder As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "vendor-data"))
        Using server As New VendorServer(port, folder)
            Console.WriteLine("Vendor server stand-in on http://127.0.0.1:" & port & "/ (data: " & folder & ")")
            Thread.Sleep(Timeout.Infinite)
        End Using
    End Sub

    Private Sub Serve()
        While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Exit While
            End Try
            ThreadPool.QueueUserWorkItem(Sub() Answer(context))
        End While
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Dim body As String = New StreamReader(request.InputStream).ReadToEnd()
        SyncLock Received
            Received.Add(request.HttpMethod & " " & request.Url.Host & request.Url.PathAndQuery & If(body = "", "", " " & body))
        End SyncLock
        Dim status As Integer = 200
        Dim reply As Byte()
        Try
            reply = Route(request, body, status)
        Catch ex As Exception
            status = 500
            reply = Text.Encoding.UTF8.GetBytes("error: " & ex.Message)
        End Try
        If reply Is Nothing Then
            status = 404
            reply = Text.Encoding.UTF8.GetBytes("not found")
        End If
        Try
            context.Response.StatusCode = status
            context.Response.ContentLength64 = reply.Length
            context.Response.OutputStream.Write(reply, 0, reply.Length)
            context.Response.Close()
        Catch ex As Exception
            ' The client went away, or the listener already answered (411 to a POST without a length).
        End Try
    End Sub

    Private Function Data(name As String) As JToken
        Return JToken.Parse(File.ReadAllText(Path.Combine(dataFolder, name)))
    End Function

    Private Function Customer(id As String) As JObject
        Return Data("customers.json").OfType(Of JObject).FirstOrDefault(Function(c) CStr(c("id")) = id)
    End Function

    Private Shared Function Utf8(value As String) As Byte()
        Return Text.Encoding.UTF8.GetBytes(value)
    End Function

    Private Shared Function Refused() As Byte()
        Return Utf8("<RESPONSE><ERROR_CODE>403</ERROR_CODE><ERROR_MESSAGE>The licence server refused the request.</ERROR_MESSAGE></RESPONSE>")
    End Function

    ''' <summary>Adds the entry to the list kept in the data folder under name; returns its number in the list.</summary>
    Private Function Record(name As String, entry As JObject) As Integer
        SyncLock dataLock
            Dim file As String = Path.Combine(dataFolder, name)
            Dim list As JArray = If(IO.File.Exists(file), JArray.Parse(IO.File.ReadAllText(file)), New JArray())
            list.Add(entry)
            IO.File.WriteAllText(file, list.ToString())
            Return list.Count
        End SyncLock
    End Function

    ''' <summary>
    ''' Records a progress post (customer, state, remarks) in crm.json. Its session is the key_id the
    ''' program sends back once it has one, while that session is of this customer (or of none yet);
    ''' otherwise a new installation, with the next session id.
    ''' </summary>
    Private Function CrmPost(q As Specialized.NameValueCollection) As Long
        SyncLock dataLock
            Dim file As String = Path.Combine(dataFolder, "crm.json")
            Dim posts As List(Of JObject) = If(IO.File.Exists(file), JArray.Parse(IO.File.ReadAllText(file)).OfType(Of JObject).ToList(), New List(Of JObject))
            Dim session As Long = CLng(Val(q("key_id")))
            Dim owner As String = posts.Where(Function(p) CLng(p("session")) = session).Select(Function(p) CStr(p("customer"))).LastOrDefault()
            If session = 0 OrElse owner Is Nothing OrElse (owner <> "" AndAlso q("cust_id") <> "" AndAlso owner <> q("cust_id")) Then
                session = posts.Select(Function(p) CLng(p("session"))).DefaultIfEmpty(5000).Max() + 1
            End If
            Record("crm.json", New JObject(New JProperty("session", session), New JProperty("customer", q("cust_id") & ""), New JProperty("state", q("sm_state")), New JProperty("remarks", q("sm_remarks"))))
            Return session
        End SyncLock
    End Function

    Private Function Route(request As HttpListenerRequest, body As String, ByRef status As Integer) As Byte()
        Dim q As Specialized.NameValueCollection = request.QueryString
        Dim path As String = request.Url.AbsolutePath
        Dim host As String = request.Url.Host
        If host.Contains(".connect") Then Return Cloud(host, path, body, request.Headers("api-token"), status)
        Select Case path
            Case "/license_module/license_automation.php"
                If q("purpose") = "cust_info" Then Return Utf8(CustomerInfo(q("cust_id")))
                ' The licence server's calls (verify_backup, inactive_last_backup): always refused.
                Return Refused()
            Case "/license_module/get_root_order.php"
                Return Refused()
            Case "/license_module/get_latest_version_url.php"
                Return Utf8(LatestVersion(q("customer_id"), q("product_code")).ToString())
            Case "/post_to_crm.php"
                Return Utf8("Recorded" & vbCrLf & "Header = " & CrmPost(q))
            Case "/service/process_the_request.php"
                Dim employee As JObject = Data("employees.json").OfType(Of JObject).FirstOrDefault(Function(x) CStr(x("mobile")) = q("ph_no"))
                If employee Is Nothing Then Return Utf8(New JObject(New JProperty("status", "failure"), New JProperty("message", "No employee or partner has the mobile number " & q("ph_no"))).ToString())
                Return Utf8(New JObject(New JProperty("status", "success"), New JProperty("employee_name", employee("name")), New JProperty("message", "")).ToString())
            Case "/service/post_issue.php"
                Dim issue As Specialized.NameValueCollection = Web.HttpUtility.ParseQueryString(body)
                Return Utf8("Issue " & Record("issues.json", New JObject(issue.AllKeys.Select(Function(k) New JProperty(k, issue(k))))) & " recorded for customer " & issue("cust_id"))
            Case "/service/system_requirements.php"
                Return Utf8(Data("requirements.json").ToString())
            Case "/chat/schedule_call.php"
                Return Utf8(ScheduleCall(Web.HttpUtility.ParseQueryString(body), host))
        End Select
        Dim fileName As String = IO.Path.Combine(dataFolder, "files", IO.Path.GetFileName(path))
        Dim match As String = If(Directory.Exists(IO.Path.GetDirectoryName(fileName)), Directory.GetFiles(IO.Path.GetDirectoryName(fileName)).FirstOrDefault(Function(f) String.Equals(f, fileName, StringComparison.OrdinalIgnoreCase)), Nothing)
        Return If(match Is Nothing, Nothing, File.ReadAllBytes(match))
    End Function

    ''' <summary>The customer record as the SAM server's cust_info XML.</summary>
    Private Function CustomerInfo(id As String) As String
        Dim c As JObject = Customer(id)
        If c Is Nothing Then
            Return New XElement("CUSTOMER", New XElement("ERROR_CODE", "404"), New XElement("ERROR_MESSAGE", "Customer id " & id & " is not registered. Please check the customer id and try again.")).ToString()
        End If
        Dim products As JObject = CType(Data("products.json"), JObject)
        Dim xml As New XElement("CUSTOMER",
            New XElement("TYPE", CStr(c("type"))), New XElement("BUSINESS_NAME", CStr(c("business_name"))), New XElement("MOBILE_NO", CStr(c("mobile"))),
            New XElement("EMAIL", CStr(c("email"))), New XElement("VERTICAL_ID", CStr(c("vertical_id"))), New XElement("KIT_BASED", CStr(c("kit_based"))),
            New XElement("USER_TYPE", CStr(c("user_type"))), New XElement("ORDER_NO", CStr(c("order_no"))), New XElement("CONNECT_PLUS_TOKEN", CStr(c("connect_plus_token"))),
            New XElement("LEAD_STATUS", CStr(c("lead_status"))), New XElement("COUNTRY", CStr(c("country"))), New XElement("VERTICAL_NAME", CStr(c("vertical_name"))),
            New XElement("KIT_TYPE", CStr(c("kit_type"))), New XElement("ERROR_CODE", ""))
        For Each name As String In c("products").Select(Function(p) CStr(p))
            Dim p As JObject = CType(products(name), JObject)
            Dim setup As String = "http://download.vendor.example/files/" & CStr(p("setup"))
            xml.Add(New XElement("PRODUCT", New XAttribute("NAME", name), New XAttribute("VERSION", CStr(p("version"))), New XAttribute("STABLE_VERSION", CStr(p("stable_version"))),
                New XAttribute("FCODE", CStr(p("fcode"))), New XAttribute("GROUP", CStr(p("group"))), New XAttribute("SETUP", setup),
                New XAttribute("SAMPLE_DB", "http://download.vendor.example/files/" & CStr(p("sample_db"))), New XAttribute("STABLE_SETUP", setup),
                New XAttribute("STABLE_SAMPLE_DB", "http://download.vendor.example/files/" & CStr(p("sample_db"))), New XAttribute("ALIAS", CStr(p("alias"))), New XAttribute("RCM_SETUP", setup)))
        Next
        For Each o As JObject In c("outlets")
            xml.Add(New XElement("OUTLET", New XAttribute("OUTLET_ID", CStr(o("id"))), New XAttribute("NAME", CStr(o("name"))), New XAttribute("LOCATION", CStr(o("location"))),
                New XAttribute("EDITION", CStr(o("edition"))), New XAttribute("ADDRESS", CStr(o("address"))), New XAttribute("MOBILE", CStr(o("mobile"))),
                New XAttribute("EMAIL", CStr(o("email"))), New XAttribute("ORDER_NO", CStr(o("order_no")))))
        Next
        If c("hq_url") IsNot Nothing Then xml.Add(New XElement("OUTLET_DETAILS", New XAttribute("HQ_URL", CStr(c("hq_url")))))
        Return xml.ToString()
    End Function

    Private Function LatestVersion(customerId As String, productCode As String) As JObject
        Dim c As JObject = Customer(customerId)
        Dim product As JProperty = CType(Data("products.json"), JObject).Properties().FirstOrDefault(Function(p) CStr(p.Value("fcode")) = productCode)
        If c Is Nothing OrElse product Is Nothing OrElse Not c("products").Any(Function(p) CStr(p) = product.Name) Then
            Return New JObject(New JProperty("status", "failure"), New JProperty("message", "No setup of product " & productCode & " for customer " & customerId))
        End If
        Dim files As String = "http://download.vendor.example/files/"
        Return New JObject(New JProperty("status", "success"), New JProperty("url", files & CStr(product.Value("setup"))),
            New JProperty("web_reporter_path", files & CStr(product.Value("web_reporter"))), New JProperty("easy_print_path", files & CStr(product.Value("easy_print"))),
            New JProperty("gcm_path", ""), New JProperty("message", ""))
    End Function

    Private Function ScheduleCall(form As Specialized.NameValueCollection, host As String) As String
        Dim c As JObject = Customer(form("customerId"))
        Dim agents As JArray = CType(Data("agents.json"), JArray)
        Dim agent As JToken = agents(Math.Abs(CInt(Val(form("customerId")))) Mod agents.Count)
        Dim shopName As String = If(c Is Nothing, "there", CStr(c("business_name")))
        Dim topic As String = If(form("action") = "exception", "the problem you met during the installation", "your new installation")
        Return New JObject(New JProperty("customerId", form("customerId")), New JProperty("agentName", agent("name")),
            New JProperty("message", "Hi " & shopName & ", " & CStr(agent("name")) & " will call you on " & form("mobileNo") & " about " & topic & "."),
            New JProperty("status", "SCHEDULED"), New JProperty("agagentImageURL", "http://" & host & CStr(agent("image")))).ToString()
    End Function

    ''' <summary>The customer's backup as one zip of its data folder, cut into parts.</summary>
    Private Function BackupParts(custId As String, ByRef wholeMd5 As String) As List(Of Byte())
        Dim folder As String = Path.Combine(dataFolder, "backups", custId)
        Dim zip As Byte()
        Using buffer As New MemoryStream()
            Using archive As New ZipArchive(buffer, ZipArchiveMode.Create, True)
                For Each f As String In Directory.GetFiles(folder, "*.csv", SearchOption.AllDirectories).OrderBy(Function(x) x)
                    Dim entry As ZipArchiveEntry = archive.CreateEntry(f.Substring(folder.Length + 1).Replace("\", "/"))
                    entry.LastWriteTime = New DateTimeOffset(2026, 1, 1, 0, 0, 0, TimeSpan.Zero)
                    Using s As Stream = entry.Open()
                        Dim bytes As Byte() = File.ReadAllBytes(f)
                        s.Write(bytes, 0, bytes.Length)
                    End Using
                Next
            End Using
            zip = buffer.ToArray()
        End Using
        wholeMd5 = Md5Hex(zip)
        Dim size As Integer = CInt(Data(Path.Combine("backups", custId, "backup.json"))("partSize"))
        Dim parts As New List(Of Byte())
        For offset As Integer = 0 To zip.Length - 1 Step size
            parts.Add(zip.Skip(offset).Take(size).ToArray())
        Next
        Return parts
    End Function

    Private Shared Function Md5Hex(bytes As Byte()) As String
        Using md5 As MD5 = MD5.Create()
            Return BitConverter.ToString(md5.ComputeHash(bytes)).Replace("-", "").ToLower()
        End Using
    End Function

    ''' <summary>The cloud backup server: http://CUSTID.connect.../api/restore/...</summary>
    Private Function Cloud(host As String, path As String, body As String, token As String, ByRef status As Integer) As Byte()
        Dim custId As String = host.Split("."c)(0)
        Dim backupFile As String = IO.Path.Combine(dataFolder, "backups", custId, "backup.json")
        Dim segments As String() = path.Trim("/"c).Split("/"c)
        If Not File.Exists(backupFile) Then
            Return Utf8(New JObject(New JProperty("error", "No cloud backup for customer " & custId)).ToString())
        End If
        Dim backup As JObject = CType(Data(IO.Path.Combine("backups", custId, "backup.json")), JObject)
        ' Every call but a part download carries the customer's api-token.
        If Not path.Contains("/part/") AndAlso token <> CStr(Customer(custId)("connect_plus_token")) Then
            status = 401
            Return Utf8(New JObject(New JProperty("error", "The api-token is not the one of customer " & custId)).ToString())
        End If
        Select Case If(segments.Length > 2, segments(2), "")
            Case "last_sync"
                Return Utf8(New JObject(New JProperty("backupAvailable", True), New JProperty("lastSyncStatus", backup("lastSyncStatus")),
                    New JProperty("lastSuccessfulSyncTimestamp", backup("lastSuccessfulSyncTimestamp")), New JProperty("appVersion", backup("appVersion")),
                    New JProperty("dbVersion", backup("dbVersion")), New JProperty("sqlVersion", backup("sqlVersion"))).ToString())
            Case "init"
                Dim request As JObject = JObject.Parse(body)
                Dim id As Long = Interlocked.Increment(nextRequestId)
                SyncLock restores
                    restores(id) = New JObject(New JProperty("custId", custId), New JProperty("version", request("version")), New JProperty("reason", request("reason")),
                                               New JProperty("steps", New JArray()), New JProperty("timestamps", New JArray()))
                End SyncLock
                Return Utf8(New JObject(New JProperty("requestId", id)).ToString())
            Case "databases"
                Return Utf8(New JObject(New JProperty("databases", backup("databases"))).ToString())
        End Select
        Dim requestId As Long = CLng(Val(segments(2)))
        Dim restore As JObject = Nothing
        SyncLock restores
            restores.TryGetValue(requestId, restore)
        End SyncLock
        If restore Is Nothing OrElse CStr(restore("custId")) <> custId Then
            status = 404
            Return Utf8(New JObject(New JProperty("error", "Unknown restore request " & segments(2))).ToString())
        End If
        Dim md5 As String = ""
        Dim parts As List(Of Byte()) = BackupParts(custId, md5)
        Select Case segments(3)
            Case "backup"
                Return Utf8(New JObject(New JProperty("ready", True), New JProperty("md5", md5),
                    New JProperty("restoreFileChunks", New JArray(Enumerable.Range(1, parts.Count).Select(Function(n) New JObject(New JProperty("id", 100 + n), New JProperty("partNumber", n)))))).ToString())
            Case "chunk"
                Dim n As Integer = CInt(segments(4)) - 100
                Return Utf8(New JObject(New JProperty("url", "http://" & host & "/api/restore/" & requestId & "/part/" & n), New JProperty("md5", Md5Hex(parts(n - 1)))).ToString())
            Case "part"
                Return parts(CInt(segments(4)) - 1)
            Case "status"
                SyncLock restores
                    CType(restore("steps"), JArray).Add(JObject.Parse(body))
                    Return Utf8(New JObject(New JProperty("requestId", requestId), New JProperty("code", JObject.Parse(body)("code")), New JProperty("steps", CType(restore("steps"), JArray).Count)).ToString())
                End SyncLock
            Case "timestamps"
                SyncLock restores
                    restore("timestamps") = JArray.Parse(body)
                    Return Utf8(New JObject(New JProperty("requestId", requestId), New JProperty("timestamps", restore("timestamps"))).ToString())
                End SyncLock
        End Select
        Return Nothing
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub
End Class
