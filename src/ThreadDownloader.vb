' Downloads the chunks of a restore backup in parallel, up to five at a time, and records each
' chunk's progress in a JSON status file so an interrupted run can resume. downloadThreadPool
' first reloads any earlier status. For each chunk it then claims a free slot in boolarray, gets
' the chunk's URL and md5 from a ConnectPlusRestore.clsRestore client, and starts a thread that
' runs TaskA and downfile. Each worker checks the md5, marks its downobj "completed", rewrites the
' status file and releases its slot. The main thread spins until every slot is free, then offers a
' retry if any chunk is still "started". boolarray and downObjList are shared state and serve as
' their own lock objects; workers write gonext and iserror to stop the dispatch loop.
Imports System.IO
Imports System.Threading
Imports PostToCRM
Imports Plans
Imports Spicework
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Security.Cryptography

Public Class ThreadDownloader

    ''' <summary>
    ''' Five slots, indexes 0 to 4, one per concurrent download; 0 means free and 1 means in use.
    ''' The array is also the lock object for every slot read and write.
    ''' </summary>
    Dim boolarray(4) As Integer
    Dim serverpath As String
    Dim requestid As Long
    Dim auth_api_key As String
    Dim customerId As String
    Dim ProductName As String
    Dim downloadPath As String
    Dim InstallationPath As String
    ''' <summary>
    ''' One entry per chunk, shared with worker threads; the whole list is serialized as the content
    ''' of the status file.
    ''' </summary>
    Dim downObjList As New List(Of downobj)
    ''' <summary>
    ''' The status file lives under InstallationPath\CloudDirectory and is read back by
    ''' checkExistingDownloads on the next run or retry.
    ''' </summary>
    Dim jsonFileName As String = "install_status.json"
    ''' <summary>
    ''' gonext keeps the dispatch loop waiting for a slot for the current chunk; workers clear it,
    ''' and set iserror, when a download fails.
    ''' </summary>
    Dim gonext As Boolean = True
    Dim iserror As Boolean

    Public Sub New(ByVal serverPath As String, ByVal reqId As Long, ByVal authkey As String, ByVal cusId As String, ByVal prdname As String, ByVal downpath As String, ByVal InstallationPath As String)
        Me.serverpath = serverPath
        Me.requestid = reqId
        Me.auth_api_key = authkey
        Me.customerId = cusId
        Me.ProductName = prdname.ToLower
        Me.downloadPath = downpath
        Me.InstallationPath = InstallationPath
        WriteSetupLog("I", "serverpath :" & serverPath, "", "", True)
        WriteSetupLog("I", "requestid :" & requestid, "", "", True)
        ' The key is logged only as a mask, or blank when empty.
        WriteSetupLog("I", "auth_api_key :" & If(String.IsNullOrEmpty(auth_api_key), "", "****"), "", "", True)
        WriteSetupLog("I", "customerId :" & customerId, "", "", True)
        WriteSetupLog("I", "downloadPath :" & downloadPath, "", "", True)
        WriteSetupLog("I", "InstallationPath :" & InstallationPath, "", "", True)

    End Sub

    ''' <summary>
    ''' Function to download Connect Plus Restore Data backup
    ''' </summary>
    ''' <param name="jsonstr">response from sever for cloud folder</param>
    ''' <param name="requestid">request id</param>
    ''' <param name="DownloadPath">download path</param>
    ''' <param name="customerid">customer id</param>
    ''' <remarks></remarks>
    Public Function DownloadConnectPlusDatabackup(ByVal jsonstr As String, ByVal requestid As Integer, ByVal DownloadPath As String, ByVal customerid As String) As String
        ' Only jsonstr is used; the download itself takes its request id and paths from the
        ' constructor values held in the fields. The function sets no return value, so it returns
        ' Nothing. A malformed response is logged and nothing is downloaded.
        WriteSetupLog("I", "ThreadDOwnload Class starting", "", "", True)
        Try
            Dim dynObj As JObject = JObject.Parse(jsonstr)
            Dim restoreFileChunks As String = dynObj("restoreFileChunks").ToString
            Dim md5 As String = dynObj("md5").ToString
            ' restoreFileChunks is reparsed from its text into a JArray whose items carry id and
            ' partNumber.
            Dim objJarray As JArray = JArray.Parse(restoreFileChunks)
            downloadThreadPool(objJarray)
        Catch ex As Exception
            WriteSetupLog("I", "restore response could not be read : " & ex.Message, "", "", True)
        End Try

    End Function

    Public Sub downloadThreadPool(ByVal objJarray As JArray)

        ' Earlier status is reloaded first, so chunks already marked "completed" are skipped and
        ' "started" ones are restarted.
        checkExistingDownloads()

        iserror = False

        gonext = True
        ' Every slot is marked free again; this also runs on each retry, because a retry re-enters
        ' this method.
        For i = 0 To boolarray.Count - 1
            boolarray(i) = 0
        Next
        For i As Integer = 0 To objJarray.Count - 1
            gonext = True
            ' Busy-waits, without sleeping, until getFreeThread returns a slot. After a worker
            ' sets iserror, the loop makes one last pass and then moves on from the chunk if no
            ' slot is free.
            While gonext
                If iserror Then

                    gonext = False
                End If
                Dim pid As Integer = getFreeThread()
                If pid <> -1 Then
                    ' No entry for this id means a fresh chunk. The slot is claimed before the
                    ' thread starts, so getFreeThread cannot hand it out twice.
                    If getDownloadStatus(objJarray(i).SelectToken("id").ToString) Is Nothing Then
                        updateUsedThread(pid)
                        WriteSetupLog("I", "state 1 " & objJarray(i).SelectToken("id").ToString & " is " & Date.Now, "", "", True)
                        Dim clsrestore As New ConnectPlusRestore.clsRestore(ProductAlias, custId, customerConnectPlusToken, connectServerpath, websyncServerpath, cp_env)
                        Dim dparm As Integer = objJarray(i).SelectToken("partNumber")
                        ' result(0) is the URL and result(1) the md5. A short or missing result
                        ' blanks both; downfile then skips the transfer and the chunk stays
                        ' "started", which brings up the retry prompt.
                        Dim result() As String = clsrestore.getDownloadURL(requestid, objJarray(i).SelectToken("id"))
                        Dim url As String
                        Dim md5 As String
                        Try
                            url = result(0)
                            md5 = result(1)
                        Catch ex As Exception
                            url = ""
                            md5 = ""
                        End Try
                        WriteSetupLog("I", "state 2 " & objJarray(i).SelectToken("id").ToString & " is " & Date.Now, "", "", True)
                        Dim t1 As New Thread(AddressOf TaskA)
                        Dim d_obj As New downobj
                        d_obj.url = url
                        ' Part numbers are padded to four digits, so partNumber 7 becomes
                        ' ConnectPlusDB.0007.zip.temp in downloadPath.
                        d_obj.filepath = downloadPath & "\" & "ConnectPlusDB." & dparm.ToString("0000") & ".zip.temp"
                        d_obj.pid = pid
                        d_obj.fileid = objJarray(i).SelectToken("id")
                        d_obj.status = "started"
                        d_obj.starttime = Date.Now
                        d_obj.md5 = md5
                        ' The entry is added under the list lock because running workers may be
                        ' serializing the list into the status file at the same time.
                        SyncLock downObjList
                            downObjList.Add(d_obj)
                        End SyncLock
                        ' The slot index becomes the thread name, "0" to "4".
                        t1.Name = pid
                        t1.Start(d_obj)
                        WriteSetupLog("I", "state 3 " & objJarray(i).SelectToken("id").ToString & " is " & Date.Now, "", "", True)
                        gonext = False
                    Else
                        ' A "started" entry comes from an interrupted or failed run and is
                        ' restarted in place with a fresh URL and md5. A "completed" entry takes
                        ' no slot and is skipped.
                        If getDownloadStatus(objJarray(i).SelectToken("id")).status = "started" Then
                            updateUsedThread(pid)
                            WriteSetupLog("I", "state 1 " & objJarray(i).SelectToken("id").ToString & " is " & Date.Now, "", "", True)

                            Dim dparm As Integer = objJarray(i).SelectToken("partNumber")

                            Dim result() As String = New ConnectPlusRestore.clsRestore(ProductAlias, custId, customerConnectPlusToken, connectServerpath, websyncServerpath, cp_env).getDownloadURL(requestid, objJarray(i).SelectToken("id"))
                            Dim url As String
                            Dim md5 As String
                            Try
                                url = result(0)
                                md5 = result(1)
                            Catch ex As Exception
                                url = ""
                                md5 = ""
                            End Try
                            WriteSetupLog("I", "state 2 " & objJarray(i).SelectToken("id").ToString & " is " & Date.Now, "", "", True)

                            Dim d1 As Thread

                            d1 = New Thread(AddressOf TaskA)

                            ' The existing entry is updated rather than a new one added, so the
                            ' list keeps one entry per chunk id.
                            For Each d_obj As downobj In downObjList
                                If d_obj.fileid = objJarray(i).SelectToken("id").ToString Then
                                    d_obj.url = url
                                    d_obj.filepath = downloadPath & "\" & "ConnectPlusDB." & dparm.ToString("0000") & ".zip.temp"
                                    d_obj.pid = pid
                                    d_obj.fileid = objJarray(i).SelectToken("id")
                                    d_obj.status = "started"
                                    d_obj.starttime = Date.Now
                                    d_obj.md5 = md5
                                    d1.Start(d_obj)
                                    WriteSetupLog("I", "state 3 " & objJarray(i).SelectToken("id").ToString & " is " & Date.Now, "", "", True)
                                End If

                            Next

                        End If
                        gonext = False
                    End If

                End If
            End While

        Next
        Dim allposdone As Boolean = True

' Spins until every started worker has called updateFreeThread and all slots read 0.
waitforComp:
        allposdone = True

        SyncLock boolarray
            For i As Integer = 0 To boolarray.Count - 1
                If boolarray(i) = 0 Then
                    allposdone = True
                Else
                    allposdone = False
                    Exit For
                End If

            Next
        End SyncLock

        If allposdone = False Then
            GoTo waitforComp
        End If

        Dim attempt As Boolean = False

        ' Any entry still "started" marks a chunk whose download failed, had an empty URL or did
        ' not match its md5.
        For Each d As downobj In downObjList

            WriteSetupLog("I", d.fileid & "   " & d.status, "", "", True)

            If d.status = "started" Then

                attempt = True
                Exit For
            End If

        Next


        If attempt Then

            ' Yes waits five seconds and calls this method again, which reloads the status file
            ' and redoes only unfinished chunks. No ends the whole process with End.
            If MessageBox.Show("Download failed, Do you wish to retry ?", "Webinstaller", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                Thread.Sleep(5000)
                downloadThreadPool(objJarray)
            Else
                End
            End If

        End If
        ' After a retry call returns, this outer call also writes the status file and clears the
        ' flag. Write failures are ignored.
        Try
            File.WriteAllText(InstallationPath & "\CloudDirectory\" & jsonFileName, JsonConvert.SerializeObject(downObjList).ToString)
        Catch ex As Exception

        End Try
        WriteSetupLog("I", "ThreadDOwnload Class exiting", "", "", True)
        ' Clearing frmInstaller.downloadinprogress signals that the download phase is over.
        frmInstaller.downloadinprogress = False
    End Sub

    Private Sub checkExistingDownloads()
        ' Rebuilds downObjList from the status file. If there is no file, the list keeps its
        ' current entries.
        If IO.File.Exists(InstallationPath & "\CloudDirectory\" & jsonFileName) Then
            Dim jdownfile As String = IO.File.ReadAllText(InstallationPath & "\CloudDirectory\" & jsonFileName)
            Dim dynObj As JArray = JArray.Parse(jdownfile)
            downObjList.Clear()
            ' Progress restarts from zero and counts completed entries, capped at one less than
            ' the entry count; with ten entries all completed it stops at 9. The status JToken is
            ' compared with the string through its implicit conversion.
            frmInstaller.prgprog = 0
            For Each dn As JObject In dynObj
                Dim d_obj As New downobj
                d_obj.fileid = CInt(dn.SelectToken("fileid").ToString)
                d_obj.filepath = dn.SelectToken("filepath").ToString
                d_obj.pid = CInt(dn.SelectToken("pid").ToString)
                d_obj.starttime = CDate(dn.SelectToken("starttime").ToString)
                d_obj.status = dn.SelectToken("status").ToString
                ' md5 is not read back; restarted chunks get a new one from getDownloadURL.
                d_obj.url = dn.SelectToken("url").ToString

                downObjList.Add(d_obj)
                If dn.SelectToken("status") = "completed" Then
                    If dynObj.Count - 1 > frmInstaller.prgprog Then
                        frmInstaller.prgprog += 1
                    End If
                End If
                d_obj = Nothing
            Next
        End If

    End Sub

    ''' <summary>
    ''' main task which will be executed in thread local
    ''' </summary>
    ''' <param name="param">downobj class used now (can be extended)</param>
    ''' <remarks></remarks>
    Private Sub TaskA(ByVal param)


        ' param is untyped and used late-bound as a downobj. Any leftover temp file is deleted
        ' first, so the download starts from an empty file; a failed delete is only logged and the
        ' download still runs.
        Try
            If IO.File.Exists(param.filepath) Then
                IO.File.Delete(param.filepath)
            End If
        Catch ex As Exception
            WriteSetupLog("I", "issue in fike  deleteing" & param.filepath, "", "", True)

        End Try


        downfile(param.url, param.filepath, param.pid, param.fileid, param.starttime, param.md5)
    End Sub

    ''' <summary>
    ''' function used to download the file 
    ''' </summary>
    ''' <param name="url">url fro which file needs to be downloaded</param>
    ''' <param name="filepath">file path in which url content needs to be downloaded</param>
    ''' <param name="pid">taread pool id (used to free pool once task is finished)</param>
    ''' <param name="id">id of file downloaded to update status</param>
    ''' <param name="starttime">start time</param>
    ''' <param name="md5">md5 value of file</param>
    ''' <remarks></remarks>
    Public Sub downfile(ByVal url As String, ByVal filepath As String, ByVal pid As Integer, ByVal id As Integer, ByVal starttime As DateTime, ByVal md5 As String)
        ' Runs on a worker thread and downloads synchronously. The slot is freed after a completed
        ' transfer, whether or not the hash matched. With an empty URL nothing is fetched, but the
        ' slot is still freed.
        Try
            If url <> "" Then
                Dim client As New WebClientWithTimeout()
                ' WebClient appends these values to the request URL, and the progress handlers
                ' read pid, id and starttime back from the client's QueryString.
                client.QueryString.Add("file", Path.GetFileName(filepath))
                client.QueryString.Add("id", Path.GetFileName(id))
                client.QueryString.Add("pid", pid)
                client.QueryString.Add("starttime", starttime)

                client.DownloadFile(New Uri(url), filepath)
                ' getMD5hash returns uppercase hex, so the comparison ignores case.
                ' A mismatch, or a hash that could not be computed, leaves the part "started".
                If String.Equals(findMd5(filepath), md5, StringComparison.OrdinalIgnoreCase) Then
                    updateDownloadStatus(Path.GetFileName(id), "completed")
                End If
                Try
                    ' The progress counter advances whether or not the hash matched, capped at
                    ' frmInstaller.totalchunk. The status file is rewritten under the list lock so
                    ' concurrent workers do not interleave their writes.
                    SyncLock downObjList

                        If frmInstaller.totalchunk > frmInstaller.prgprog Then

                            frmInstaller.prgprog += 1
                        End If

                        File.WriteAllText(InstallationPath & "\CloudDirectory\" & jsonFileName, JsonConvert.SerializeObject(downObjList).ToString)
                    End SyncLock
                Catch ex As Exception

                End Try
            End If

            updateFreeThread(pid)

        Catch ex As Net.WebException
            updateFreeThread(pid)
            iserror = True
            gonext = False
        Catch ex As Exception
            If ex.InnerException IsNot Nothing Then
                If ex.InnerException.Message.Contains("The process cannot access the file") = False Then

                    updateFreeThread(pid)
                    iserror = True
                    gonext = False
                End If
            Else
                updateFreeThread(pid)
                iserror = True
                gonext = False
            End If

        End Try
    End Sub

    ''' <summary>
    ''' funtion to handle progress changed event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub client_ProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        ' Frees the client's slot when the Minutes part of the time since its starttime query
        ' value exceeds 5. Once the received bytes equal the total, it marks the chunk completed
        ' by its id query value and rewrites the status file.
        Dim tmedif As TimeSpan = Date.Now.Subtract(DateTime.Parse(sender.QueryString("starttime")))

        If tmedif.Minutes > 5 Then
            updateFreeThread(CInt(sender.QueryString("pid")))
        End If
        Dim bytesIn As Double = Double.Parse(e.BytesReceived.ToString())
        Dim totalBytes As Double = Double.Parse(e.TotalBytesToReceive.ToString())
        Dim percentage As Double = bytesIn / totalBytes

        If e.TotalBytesToReceive = e.BytesReceived Then
            updateDownloadStatus(CStr(sender.QueryString("id")), "completed")

            Try
                File.WriteAllText(InstallationPath & "\CloudDirectory\" & jsonFileName, JsonConvert.SerializeObject(downObjList).ToString)
            Catch ex As Exception

            End Try


        End If

    End Sub

    ''' <summary>
    ''' funtion to handle download completed event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub client_DownloadCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        ' Frees the client's slot and advances the shared progress counter by one, with no cap.
        updateFreeThread(CInt(sender.QueryString("pid")))
        frmInstaller.prgprog += 1
    End Sub

    ''' <summary>
    ''' function to read final status of downloading /downloaded file status
    ''' </summary>
    ''' <param name="fileid">file id to find status</param>
    ''' <returns>Downloadfile object with current status</returns>
    ''' <remarks></remarks>
    Public Function getDownloadStatus(ByVal fileid As String) As downobj
        ' Linear search without a lock. The integer fileid is compared with the string argument
        ' through VB conversion, so "12" matches 12. Returns the first match, or Nothing.
        For Each d_obj As downobj In downObjList
            If d_obj.fileid = fileid Then
                Return d_obj
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' function to update dowbload status
    ''' </summary>
    ''' <param name="fileid">fileid to updatre</param>
    ''' <param name="state">updated state</param>
    ''' <remarks></remarks>
    Private Sub updateDownloadStatus(ByVal fileid As String, ByVal state As String)
        ' Sets the state on every entry whose id matches, under the list lock.
        SyncLock downObjList
            For Each d_obj As downobj In downObjList
                If d_obj.fileid = fileid Then
                    d_obj.status = state
                End If
            Next
        End SyncLock
    End Sub


    ''' <summary>
    ''' funtion to free pool once task is completed
    ''' </summary>
    ''' <param name="pid">pool id to free the data </param>
    ''' <remarks></remarks>
    Private Sub updateFreeThread(ByVal pid As Integer)
        ' Clears only slot pid; an index outside 0 to 4 changes nothing.
        SyncLock boolarray
            For i As Integer = 0 To boolarray.Count - 1
                If i = pid Then
                    boolarray(i) = 0
                End If
            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' function to get free pid from free pool
    ''' </summary>
    ''' <returns>pool id</returns>
    ''' <remarks></remarks>
    Private Function getFreeThread() As Integer
        ' Returns the lowest free slot, or -1 when all five are busy; for example, slots 1,1,0,1,0
        ' give 2. Returning inside SyncLock still releases the lock.
        Dim pid As Integer = -1

        SyncLock boolarray
            For i As Integer = 0 To boolarray.Count - 1
                If boolarray(i) = 0 Then
                    Return i
                End If

            Next
        End SyncLock
        Return pid
    End Function
    ''' <summary>
    ''' function to update pool id marked used
    ''' </summary>
    ''' <param name="pid">pool id used</param>
    ''' <remarks></remarks>
    Private Sub updateUsedThread(ByVal pid As Integer)
        ' Marks slot pid busy; it is called on the dispatch thread before the worker starts.
        SyncLock boolarray
            For i As Integer = 0 To boolarray.Count - 1
                If i = pid Then
                    boolarray(i) = 1
                End If
            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' fucntion to find md5 of file
    ''' </summary>
    ''' <param name="zippath">zip file path</param>
    ''' <returns>md5 value of file</returns>
    ''' <remarks></remarks>
    Public Shared Function findMd5(ByVal zippath As String) As String
        ' Returns the uppercase hex digest, or Nothing when the file cannot be read.
        Dim md5HashValue As New MD5HashValue()
        Return md5HashValue.getMD5hash(zippath)
    End Function

End Class

''' <summary>
''' function to find md5 valuse
''' </summary>
''' <remarks></remarks>
Public Class MD5HashValue
    ''' <summary>
    ''' function to fidn md5
    ''' </summary>
    ''' <param name="strPath">absolute zip file path</param>
    ''' <returns>md5 path of file</returns>
    ''' <remarks></remarks>
    Public Function getMD5hash(ByVal strPath As String) As String

        Dim fs As System.IO.FileStream
        Dim sb As StringBuilder
        Try

            ' The file is opened read-only with FileShare.Read and an 8 KB buffer, then hashed in
            ' a single ComputeHash call.
            fs = New IO.FileStream(strPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read, 8192)
            Dim md5 As New Security.Cryptography.MD5CryptoServiceProvider
            md5.ComputeHash(fs)
            fs.Close()
            Dim hash As Byte() = md5.Hash
            sb = New StringBuilder
            ' Each byte becomes two uppercase hex digits, giving 32 characters for the 16-byte
            ' digest.
            For Each b As Byte In hash
                sb.Append(String.Format("{0:X2}", b))
            Next
            Return sb.ToString

        Catch ex As Exception
            ' On any failure the error is logged and the function ends without a return value, so
            ' it returns Nothing, which does not match a non-empty expected hash in downfile.
            WriteSetupLog("I", "md5 could not be computed for " & strPath & " : " & ex.Message, "", "", True)
        Finally
            fs = Nothing
            sb = Nothing
        End Try

    End Function
End Class

''' <summary>
''' Makes every request from this client time out after 60 seconds instead of the WebClient default;
''' in downfile a timeout arrives as a WebException.
''' </summary>
Public Class WebClientWithTimeout
    Inherits System.Net.WebClient

    Protected Overrides Function GetWebRequest(ByVal address As Uri) As Net.WebRequest
        Dim wr As Net.WebRequest = MyBase.GetWebRequest(address)
        wr.Timeout = 60000 ' timeout in milliseconds (60 seconds)
        Return wr
    End Function
End Class



''' <summary>
''' One chunk's download record, serialized by Json.NET through its public fields into the status
''' file. status is "started" or "completed", pid is the slot index from 0 to 4, and filepath is the
''' .zip.temp target.
''' </summary>
Public Class downobj
    Public url As String
    Public filepath As String
    Public pid As Integer
    Public fileid As Integer
    Public status As String
    Public starttime As DateTime
    Public md5 As String
End Class
