' Checks for and restores a customer's cloud backup during installation, alongside several wizard
' button and option handlers. checkConnectPlusDataSts asks the restore service for the last sync
' status, shows it, and compares the cloud and local SQL Server editions.
' DownloadConnectPlusDatabackup starts TaskB on a worker thread to download the chunk list into a
' per-request folder. Meanwhile the UI thread raises ProgressChanged1 until the shared
' downloadinprogress flag clears, then merges the chunks into one zip and verifies its MD5. Form
' fields such as prg, lblprg, prgprog and totalchunk carry progress state between the threads and
' handlers.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Windows.Forms
Imports System.ServiceProcess
Imports log4net
Imports ConnectPlusRestore
Imports Newtonsoft.Json.Linq
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Threading
Imports setup.modCommon
Imports System.Management

Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups the inputs of one import pass: the table list, data directory, database name, a
    ''' running count and the transaction-year list string.
    ''' </summary>
    Class ImportHelper
        Public dtTableList As DataTable
        Public dataDirPath As String
        Public dbname As String
        Public importcount As Integer
        Public strTranYearList As String
    End Class
    ''' <summary>
    ''' Thread.Start passes a single Object, so DownloadConnectPlusDatabackup packs TaskB's inputs
    ''' into this holder; requestid arrives as an Int32 and is stored as its string form.
    ''' </summary>
    Public Class threadHelper
        Public jsonstr As String
        Public requestid As String
        Public customerId As String
        Public downloadpath As String
    End Class

    ''' <summary>
    ''' Percent is computed from prgprog over totalchunk, e.g. 3 of 12 chunks gives 25 and
    ''' "Downloaded (3/12). 25.00% Completed."; any value the bar rejects raises an exception that
    ''' the empty Catch discards.
    ''' </summary>
    Public Sub progbar_ProgressChanged(sender As Object, e As EventArgs) Handles Me.ProgressChanged1

        Try
            prg.Value = ((prgprog / totalchunk) * 100)

            ' Once the count passes the total, the label keeps its last text while the bar
            ' assignment above is still attempted.
            If prgprog <= totalchunk Then
                lblprg.Text = "Downloaded (" & prgprog & "/" & totalchunk & "). " & Format((prgprog / totalchunk) * 100, "0.00") & "% Completed."
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same calculation for imports, e.g. rowCount 250 of maxCount 1000 sets 25 and "25.00%
    ''' Completed."; errors are discarded just as in the download handler.
    ''' </summary>
    Public Sub progbar1_ProgressChanged(sender As Object, e As EventArgs) Handles Me.ProgressChanged2

        Try
            prg.Value = ((rowCount / maxCount) * 100)

            lblprg.Text = "Imported (" & rowCount & "/" & maxCount & "). " & Format((rowCount / maxCount) * 100, "0.00") & "% Completed."

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the worker thread; param is typed Object, so jsonstr, requestid and the other
    ''' members are resolved late at run time against the threadHelper passed in.
    ''' </summary>
    Private Sub TaskB(ByVal param As Object)
        Dim jObj As JObject = JObject.Parse(param.jsonstr)
        ' restoreFileChunks holds a JSON array serialized as a string, so it is read as text and
        ' parsed a second time below.
        Dim restoreFileChunks As String = jObj.Item("restoreFileChunks").ToString()
        Dim md5 As String = jObj.Item("md5").ToString()

        Dim jURLs As JArray = JArray.Parse(restoreFileChunks)
        ' Controls must be changed on the thread that created them, so the Maximum update is
        ' marshalled through Invoke; 12 chunk URLs give a Maximum of 11.
        Me.Invoke(Sub() PrgConnectTotalCount.Maximum = jURLs.Count - 1)

        ' A restore client is built from the current modCommon environment settings only to
        ' generate the API key for the downloader.
        Dim clsrstr As New ConnectPlusRestore.clsRestore(ProductAlias, custId, customerConnectPlusToken, modCommon.connectServerpath, modCommon.websyncServerpath, modCommon.cp_env)
        ' Chunks are written to downloadPath\data_<requestid>, the same folder the caller creates
        ' beforehand and merges afterwards.
        Dim tdwn As New ThreadDownloader(serverPath, param.requestid, clsrstr.generateAPIkey(param.customerId, customerConnectPlusToken, SOLBENIA_ProductName, modCommon.cp_env), param.customerId, SOLBENIA_ProductName, param.downloadPath & "\data_" & param.requestid, InstallationPath)
        tdwn.downloadThreadPool(jURLs)
    End Sub
    ''' <summary>
    ''' Returns the path of the merged &lt;customerid&gt;.zip in DownloadPath; on any exception,
    ''' including a checksum mismatch, it logs the message and falls off the end, so the caller gets
    ''' Nothing.
    ''' </summary>
    Public Function DownloadConnectPlusDatabackup(jsonstr As String, requestid As Int32, DownloadPath As String, customerid As String) As String
        Try
            log.Info("downloading chunks started")
            Dim jObj As JObject = JObject.Parse(jsonstr)
            Dim restoreFileChunks As String = jObj.Item("restoreFileChunks").ToString()
            Dim md5 As String = jObj.Item("md5").ToString()

            Dim jURLs As JArray = JArray.Parse(restoreFileChunks)
            ' totalchunk is the denominator used by progbar_ProgressChanged, so it must be set
            ' before the wait loop raises ProgressChanged1.
            totalchunk = jURLs.Count
            WriteSetupLog("I", "Total Chunk  " & totalchunk, "", "", True)
            ConnectPlusDownloadflg = True


            WriteSetupLog("I", "Deleting the path ", "", "", True)

            ' An existing data_<requestid> folder is reused as is; only a missing one is created.
            If Not IO.Directory.Exists(DownloadPath & "\data_" & requestid) Then
                IO.Directory.CreateDirectory(DownloadPath & "\data_" & requestid)
            End If

            ' The flag was set True just above, so the progress bar and label always point at the
            ' ConnectPlus panel controls here.
            If ConnectPlusDownloadflg Then
                pnlConnectPlusDBrestoration.Visible = True
                prg = pgBarConnectPlus
                lblprg = lblconnectPlusSts
            End If
            ' Visible is the form's own Visible property, so the bar and label follow the form's
            ' visibility.
            prg.Visible = Visible
            lblprg.Visible = Visible

            log.Info("Starting the thread to download.")
            Try

                Dim oThread As Thread
                oThread = New Thread(AddressOf Me.TaskB)
                Dim tHelper As New threadHelper
                tHelper.customerId = customerid
                tHelper.jsonstr = jsonstr
                tHelper.requestid = requestid
                tHelper.downloadpath = DownloadPath
                log.Info("jsonstr " & jsonstr)
                log.Info("request Id " & requestid)
                log.Info("Download path " & DownloadPath)
                oThread.Start(tHelper)

                ' The UI thread spins here until downloadinprogress turns False; raising
                ' ProgressChanged1 runs the progress handler synchronously, and DoEvents keeps the
                ' window painting and responding.
                While downloadinprogress
                    RaiseEvent ProgressChanged1(Me, New EventArgs())
                    Application.DoEvents()
                End While
                log.Info("Download Completed...")

                prg.Visible = False
                lblprg.Visible = False
                Application.DoEvents()
            Catch ex As Exception

                WriteSetupLog("E", ex.Message, "frmSetupWizard", "DownloadConnectPlusDatabackup", True)
            End Try

            PrgConnectTotalCount.Visible = False
            lblConnectTotal.Visible = False

            Dim downloadfile As String = DownloadPath & "\" & customerid & ".zip"
            log.Info("Dowloaded Full File " & downloadfile)

            ' A zip left by an earlier run is removed so the merge writes a fresh file.
            If IO.File.Exists(downloadfile) Then
                IO.File.Delete(downloadfile)
            End If
            log.Info("Starting Merge " & DownloadPath & "\data_" & requestid)
            ' Joins the chunk files from the request folder into the single zip named above.
            Call clsMerge.MergeFile(DownloadPath & "\data_" & requestid, downloadfile)
            log.Info("Merge Completed ")

            ' A mismatched or missing file is deleted before throwing, so the caller never
            ' receives a path to unverified data.
            If Not FileMatchesMd5(downloadfile, md5) Then
                If IO.File.Exists(downloadfile) Then
                    IO.File.Delete(downloadfile)
                End If
                Throw New IO.InvalidDataException("Checksum of the downloaded backup does not match.")
            End If
            log.Info("Checksum verified ")


            Return downloadfile
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "DownloadConnectPlusDatabackup", True)
        End Try
    End Function

    ''' <summary>
    ''' Accepts the expected MD5 as hex, compared case-insensitively, or as base64, compared exactly
    ''' because base64 letters are case-significant. The 16-byte hash gives 32 hex characters or 24
    ''' base64 characters ending in "==". An empty expected value or a missing file returns False.
    ''' </summary>
    Private Shared Function FileMatchesMd5(filePath As String, expected As String) As Boolean
        If String.IsNullOrEmpty(expected) OrElse Not IO.File.Exists(filePath) Then
            Return False
        End If
        Dim hash As Byte()
        Using hasher As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            Using fs As New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
                hash = hasher.ComputeHash(fs)
            End Using
        End Using
        Dim expectedValue As String = expected.Trim()
        ' BitConverter yields pairs such as "AB-CD-…", so the dashes are removed to get plain hex.
        Dim hexValue As String = BitConverter.ToString(hash).Replace("-", "")
        Dim base64Value As String = Convert.ToBase64String(hash)
        Return String.Equals(hexValue, expectedValue, StringComparison.OrdinalIgnoreCase) OrElse
               String.Equals(base64Value, expectedValue, StringComparison.Ordinal)
    End Function

    ''' <summary>
    ''' Returns one rowversion value per database name in dblist, in list order. dblist is a field
    ''' that this loop appends to, so names it already held are queried too. On error the message is
    ''' logged and Nothing is returned.
    ''' </summary>
    Public Function getlasttimestamp() As List(Of String)
        Try
            Dim lastrowversion As List(Of String) = New List(Of String)
            For Each row As ConnectPlusRestore.DbList In connect_db_list
                dblist.Add(row.DBName)
            Next

            For Each db As String In dblist
                Dim cdbObj As New clsDBConn
                ' MIN_ACTIVE_ROWVERSION is the lowest rowversion still in an open transaction, so
                ' subtracting one gives the highest value already committed; the bigint cast lets
                ' the binary rowversion take part in arithmetic.
                Dim strSelect As String = "SELECT MIN_ACTIVE_ROWVERSION()-cast(1 as bigint)"
                cdbObj.DBConnection(db, "Fiduciary")
                Dim tranval = cdbObj.GetValueFromTbl(strSelect, Nothing, True)
                lastrowversion.Add(tranval)
            Next
            Return lastrowversion
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "getlasttimestamp", True)
        Finally
            cdbObj = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Text is compared in lower case, so "Live" and "LIVE" both match; any other text leaves all
    ''' endpoints unchanged. Pre-prod reuses the cp_qa environment name with its own hosts, and
    ''' ##custid## and ##prod## stay in the URLs as template tokens.
    ''' </summary>
    Private Sub cmbCPserverType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCPserverType.SelectedIndexChanged

        If cmbCPserverType.Text.ToLower = "live" Then
            cp_env = "cp_live"
            modCommon.connectServerpath = "https://##custid##.connect-live.example"
            modCommon.websyncServerpath = "https://##prod##-upload.connect-live.example"
            txtLocalserver.Text = "http://sam.vendor.example"
            modCommon.chatBotServerPath = "http://www.vendor.example"
        ElseIf cmbCPserverType.Text.ToLower = "qa" Then
            cp_env = "cp_qa"
            modCommon.connectServerpath = "http://##custid##.connect-qa.example"
            modCommon.websyncServerpath = "http://##prod##-upload.connect-qa.example"
            txtLocalserver.Text = "http://labtest.vendor.example"
            modCommon.chatBotServerPath = "http://staging.vendor.example"
        ElseIf cmbCPserverType.Text.ToLower = "pre-prod" Then
            cp_env = "cp_qa"
            modCommon.connectServerpath = "http://##custid##.connect-preprod.example"
            modCommon.websyncServerpath = "http://##prod##-upload.connect-preprod.example"
            txtLocalserver.Text = "http://sam-preprod.vendor.example"
            modCommon.chatBotServerPath = "http://staging.vendor.example"

        End If

    End Sub

    ''' <summary>
    ''' Hides the wizard while the client dialog runs modally; the isCloseForBrowseDb flag it leaves
    ''' behind decides whether the wizard is disposed or shown again.
    ''' </summary>
    Private Sub optClient_CheckedChanged(sender As Object, e As EventArgs) Handles optClient.CheckedChanged
        If optClient.Checked = True Then
            ModLicense.WriteSetupLog("I", "Proceeding for Client Installation", "frmBrowseDb", "rbtnServer_CheckedChanged", True)
            Me.Hide()
            Dim clientinst As New frmClientInsIp()
            clientinst.ShowDialog()
            If isCloseForBrowseDb = True Then
                isClose = True
                Me.Dispose()
                Return
            End If
            ' Reselects the server option so the wizard reappears in server mode after the client
            ' dialog closes without finishing.
            Me.optServer.Checked = True
            Me.Show()

        End If
    End Sub

    ''' <summary>
    ''' Sets fixed lead values in modCommon, logs an error entry and calls callNewleadInterative
    ''' with "exception".
    ''' </summary>
    Private Sub Button2_Click_3(sender As Object, e As EventArgs) Handles Button2.Click
        leadSts = "new"
        modCommon.custId = "100001"
        modCommon.mobileNo = "9000000000"
        modCommon.PFcode = "500"
        modCommon.Prodgroup = "07.0"

        WriteSetupLog("E", "File not found", Me.Name, "Button1_Click", True)
        Call callNewleadInterative("exception", "")
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired elsewhere; it opens the "Bizinfo" page with
    ''' 4.
    ''' </summary>
    Private Sub Button2_Click_2(sender As Object, e As EventArgs)
        initPage("Bizinfo", 4)
    End Sub

    Private Sub butReinstallation_Click(sender As Object, e As EventArgs) Handles butReinstallation.Click
        ' Only culture names containing "en-" pass, e.g. "en-US" or "en-IN"; "fr-FR" shows the
        ' message and stops.
        If Not CurrentCulture.Name.ToString.ToLower.Contains("en-") Then
            MsgBox("Please change your locale setting to 'English(United states)' to continue further. Since we are not supporting your current locale language now. Note: Goto Control panel -> Region & language." & vbCrLf &
                   "1. Format" & vbCrLf &
                   "2. Location " & vbCrLf &
                   "3. KeyBoard & Languages " & vbCrLf &
                   "4. System Locale " & vbCrLf &
                   "After changing the setting kindly restart your system and try again.", vbInformation)
            Return
        End If
        Me.Hide()
        ' LicTypeFLG is set to 2 before frmbrowsedb opens, and isClose afterwards decides between
        ' disposing and showing the wizard again.
        LicTypeFLG = 2
        Dim cli As New frmbrowsedb()
        cli.ShowDialog()
        If isClose = True Then
            Me.Dispose()
            Return
        End If
        Me.Show()
    End Sub

    Private Sub txtInstalledBy_TextChanged(sender As Object, e As EventArgs) Handles txtInstalledBy.TextChanged
        Dim mob_no As String = txtInstalledBy.Text

        ' Below 10 characters the label is cleared; from 10 on, every further keystroke sends
        ' another blocking GET on the UI thread.
        If mob_no.Length >= 10 Then
            ' The number goes into the query string URL-encoded.
            Dim data As String = WebRequest_overrided(serverPath & "/service/process_the_request.php?purpose=employee_info_from_mobile&ph_no=" & Uri.EscapeDataString(mob_no), "GET", "", "")

            ' An empty response is treated as no connection; otherwise status "success" greets the
            ' employee and any other status shows the server's message in red.
            If data <> "" Then
                Dim response As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(data)
                If response.SelectToken("status").ToString.ToLower.Equals("success") Then
                    lblInstalledBy.Show()
                    lblInstalledBy.Text = "Hi, " & response.SelectToken("employee_name").ToString
                    lblInstalledBy.ForeColor = Color.FromArgb(79, 86, 100)
                Else
                    lblInstalledBy.Text = response.SelectToken("message").ToString
                    lblInstalledBy.ForeColor = Color.Red
                End If
            Else
                MessageBox.Show("Cannot connect to server", "Trial Demo")
            End If
        Else
            lblInstalledBy.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Works only through side effects: the return value is never assigned, so it returns False.
    ''' The check runs only when restore is enabled and the client box is unchecked.
    ''' </summary>
    Public Function checkConnectPlusDataSts() As Boolean
        Try
            If (isconnectplus_restore And chkClient.Checked = False) Then


                lblclouddatalastbackupDate.Text = "Please wait. We are fetching cloud backup status..."
                Application.DoEvents()
                modCommon.connectServerpath = modCommon.connectServerpath.Replace("#CUSTID#", modCommon.custId)
                WriteSetupLog("I", "ProductAlias=" & ProductAlias, "", "", True)
                WriteSetupLog("I", "custId=" & custId, "", "", True)
                WriteSetupLog("I", "customerConnectPlusToken=" & If(String.IsNullOrEmpty(customerConnectPlusToken), "", "****"), "", "", True)
                WriteSetupLog("I", "connectServerpath=" & connectServerpath, "", "", True)
                ' Retry checks the connection again; any other choice runs End, which terminates
                ' the whole application at once.
                Do Until modCommon.IsInternetOn = True
                    Dim dr As DialogResult = MessageBox.Show("Please check your internet connection and try again.!", _
                                      "WebInstaller", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question)


                    WriteSetupLog("I", "Internet not available.", "", "", True)
                    If dr = Windows.Forms.DialogResult.Retry Then
                    Else
                        End
                    End If
                Loop
                Dim clsrestore As New ConnectPlusRestore.clsRestore(ProductAlias, custId, customerConnectPlusToken, modCommon.connectServerpath, modCommon.websyncServerpath, modCommon.cp_env)
                Dim lastSts As Dictionary(Of String, String) = New Dictionary(Of String, String)

                lastSts = clsrestore.getLastSyncStatus()

                ' An "error" key from the restore service shows its text and ends the application.
                If lastSts.ContainsKey("error") Then
                    MsgBox("EvveVo Datalocker server response " & lastSts("error"))
                    End
                End If

                ' With no backup available, the display and SQL checks are skipped, but the reason
                ' dialog below can still appear.
                If clsrestore.is_backup_available = False Then
                    isconnectplus_restore = False
                End If

                If lastSts.ContainsKey("lastSyncStatus") Then
                    lastSyncSts = lastSts("lastSyncStatus")
                End If
                If isconnectplus_restore Then
                    ' These keys are read without checks; a missing one throws
                    ' KeyNotFoundException, which the outer Catch logs.
                    Dim lastbackup_time_stamp As String = lastSts("lastSuccessfulSyncTimestamp")
                    modCommon.ConnectPlusPreVersion = lastSts("appVersion")
                    modCommon.ConnectPlusDBversion = lastSts("dbVersion")

                    Rbdemomode.Visible = False
                    Label4.Visible = False
                    RbGOLive.Visible = False
                    Label10.Visible = False
                    pnlconnectPLus.Visible = True
                    With lblclouddatalastbackupDate
                        .Text = "Please wait. while retrieving your cloud data information..."
                        .TextAlign = ContentAlignment.MiddleCenter
                        Application.DoEvents()


                        ' An empty timestamp moves the wizard to the Edition page, and Exit Try
                        ' skips the SQL checks and the reason dialog.
                        If lastbackup_time_stamp = "" Then
                            Call initPage("Edition", 2)
                            Exit Try
                        End If

                        ' Rewrites the timestamp from year-month-day to day-month-year order; any
                        ' other input layout makes ParseExact throw, which the outer Catch logs.
                        lastbackup_time_stamp = DateTime.ParseExact(lastbackup_time_stamp, "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture).ToString("dd-MM-yyyy HH:mm:ss")


                        .TextAlign = ContentAlignment.TopLeft
                        ' A status other than these four leaves the "Please wait" text in place.
                        If (lastSyncSts = "COMPLETED") Then
                            .Text = "Your cloud data is available till [ " & lastbackup_time_stamp & " ] and version [" & modCommon.ConnectPlusPreVersion & "].  The system will sync your data along with installation data and can get started in a click!"
                        ElseIf (lastSyncSts = "PENDING" Or lastSyncSts = "INPROGRESS") Then

                            .Text = "Your last cloud data sync is [" & lastSyncSts.ToLower & "]. Please wait for some time and try again!"
                        ElseIf (lastSyncSts = "FAILED") Then
                            .Text = "Your last cloud data sync is failed. Please get help from support team to analiyze the same. [Its just sample text need to reviewed and changed in final release]!"
                        End If
                    End With

                    cloudSQLVersion = clsrestore.getDBSQLVersion()

                    ' In VB a String compared with Nothing equals the empty string, so both a null
                    ' and an empty version skip the check.
                    If cloudSQLVersion <> Nothing Then
                        Try

                            If IsSQLAvailable() Then
                                Dim lcldbObj As New clsDBConn
                                lcldbObj.DBConnection("master", "Fiduciary")

                                Me.localSQLVersion = lcldbObj.GetValueFromTbl("SELECT @@VERSION", Nothing, True)
                                WriteSetupLog("I", "Local Server Sql version " & Me.localSQLVersion, "", "", True)
                                WriteSetupLog("I", "Cloud Server Sql version " & Me.cloudSQLVersion, "", "", True)

                                Dim sqlVerCheck As New SQLVersionCheck(Me.cloudSQLVersion, Me.localSQLVersion)
                                ' An edition or version mismatch between cloud and local SQL
                                ' Server ends the application after the message.
                                If Not sqlVerCheck.isSQLVersionMatchLocal Then
                                    WriteSetupLog("I", "SQL Version mismatch.", "", "", True)
                                    MsgBox("Your cloud has SQL Server " & SQLVersionCheck.sqlCloudEdition & " [" & SQLVersionCheck.sqlCloudVersion & "] and SQL Server " & SQLVersionCheck.sqlLocalEdition & " [" & SQLVersionCheck.sqlLocalVersion & "] is installed in local machine. Due to this version and edition mismatch, installation can't be done. Kindly install SQL Server " & SQLVersionCheck.sqlCloudEdition & " [" & SQLVersionCheck.sqlCloudVersion & "] in your machine and proceed for installation.")
                                    End
                                Else
                                    WriteSetupLog("I", "SQL Version is same between cloud and local.", "", "", True)
                                End If
                            Else
                                ' Without local SQL Server, only a cloud edition other than
                                ' Express asks the user to install the matching version; Express
                                ' is just logged.
                                If Not cloudSQLVersion.ToUpper.Contains("EXPRESS") Then
                                    MsgBox("SQL is not available in this machine. Your cloud has SQL Server " & SQLVersionCheck.sqlCloudEdition & " [" & SQLVersionCheck.sqlCloudVersion & "]. Kindly browse and install this SQL version.")
                                    WriteSetupLog("I", "SQL is not available. Cloud version is not Express edition.", "", "", True)
                                Else
                                    WriteSetupLog("I", "SQL is not available. Cloud version is Express edition.", "", "", True)
                                End If
                            End If

                        Catch ex As Exception
                            ' Any failure while connecting to or reading the local server counts
                            ' as SQL not being available and gets the same Express test.
                            If Not cloudSQLVersion.ToUpper.Contains("EXPRESS") Then
                                MsgBox("SQL is not available in this machine. Your cloud SQL Server version is [" & Me.cloudSQLVersion & "]. Kindly browse and install this SQL version.")
                                WriteSetupLog("I", "SQL is not available. Cloud version is not Express edition.", "", "", True)
                            Else
                                WriteSetupLog("I", "SQL is not available. Cloud version is Express edition.", "", "", True)
                            End If
                        End Try
                    Else
                        WriteSetupLog("I", "Cloud SQL Version is not available.", "", "", True)
                    End If
                End If
                ' The flag limits the reason dialog to one showing per run; TopMost is cleared so
                ' the dialog can appear above the wizard.
                If Not is_reason_screen_already_shown Then
                    Me.TopMost = False
                    restoreReasonFromCustomer = ""
                    Dim rstr As New RestoreReason(lastSts("lastSuccessfulSyncTimestamp"), lastSyncSts, CustName)
                    rstr.ShowDialog()
                    is_reason_screen_already_shown = True
                End If
            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "checkConnectPlusDataSts", True)
        End Try


    End Function
End Class
