Imports Microsoft.Win32

''' <summary>
''' The cloud data restore through frmInstaller's own steps. Its request and database list are
''' made in Start Installation behind the licence (always refused here), and the .NET check of a
''' restore customer's verification ends on Mono; so the test starts the program where an
''' interrupted restore left it (status.ini status 5, download.ini, dblist.json, the request on
''' the cloud server) and clicks Continue: the resume downloads the backup's parts with their MD5,
''' merges them, checks the whole file's MD5, unzips it and goes on to the SQL Server import, the
''' host these machines lack, where the program ends.
''' </summary>
Public Class CloudRestoreTests
    ''' <summary>What an interrupted restore of customer 1002 leaves; returns its request id.</summary>
    Private Shared Function InterruptedRestore(folder As String) As Long
        Vendor()
        Dim installation As String = Path.Combine(folder, "EvveVoRPOS7")
        Directory.CreateDirectory(Path.Combine(installation, "CloudDirectory"))
        Dim cloud As New ConnectPlusRestore.clsRestore("rpos7", "1002", "cp-token-1002", "http://##custid##.connect-qa.example", "", "cp_qa")
        Dim requestId As Long = cloud.initRestore("7.0.0.RC95", "New machine")
        cloud.getDatabaseList("7.0.0.RC95", installation)
        File.WriteAllLines(Path.Combine(folder, "status.ini"), {"[LOCAL]", "Status=5", "Product=RPOS7", "Product_Path=" & installation, "txtBrowse=" & folder, "strTranYearList=2025,2026"})
        File.WriteAllLines(Path.Combine(installation, "CloudDirectory", "download.ini"), {"[LOCAL]", "RequestId=" & requestId, "CustId=1002", "api-Token=cp-token-1002"})
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\EvveVo")
            key.SetValue("RPOS7PATH", installation)
            key.Flush()
        End Using
        Return requestId
    End Function

    ''' <summary>
    ''' The scenario: customer 1002 on the QA cloud server, with what getCustIdinfo sets past its
    ''' .NET check (which Mono can't read), clicks Continue and resumes the restore.
    ''' </summary>
    Public Shared Sub ResumeTheRestore()
        Dim form As frmInstaller = StartInstaller()
        form.cmbCPserverType.SelectedItem = "QA"
        custId = "1002"
        ProductAlias = "rpos7"
        Product_Apppath = "RPOS7PATH"
        form.txtContactinfo.Text = "9840099999"
        form.chkLicense.Checked = True
        Answering(Sub() form.cmdNext.PerformClick(), DialogResult.Yes)
    End Sub

    Private Shared Function Restore(folder As String) As String
        Try
            Return RunEnding("CloudRestoreTests.ResumeTheRestore", folder, "SQL=1 CUSTID=1002 BIT=x64 MODE=NEW ORDERNO=0 SQL_VER=2010", "Proceeding to Delete before Import...")
        Finally
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\EvveVo", True)
                key.DeleteValue("RPOS7PATH")
                key.Flush()
            End Using
        End Try
    End Function

    <Fact>
    Public Sub AnInterruptedRestoreDownloadsChecksAndUnzipsTheBackupUpToTheImport()
        Dim folder As String = TestFolder.Create()
        Dim requestId As Long = InterruptedRestore(folder)
        Dim installation As String = Path.Combine(folder, "EvveVoRPOS7")

        Dim output As String = Restore(folder)

        Assert.Contains("dialog: Installation Is incomplete. Do you want to contiue the installation ?", output)
        Assert.Contains("Proceeding to Delete before Import...", output)
        Dim parts = Newtonsoft.Json.Linq.JArray.Parse(File.ReadAllText(Path.Combine(installation, "CloudDirectory", "install_status.json")))
        Assert.True(parts.Count > 5)
        Assert.All(parts, Sub(p) Assert.Equal("completed", CStr(p("status"))))
        For Each table As String In {"MED_PRODUCT_MAST.csv", "MED_SHOP_MAST.csv"}
            Assert.Equal(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "vendor-data", "backups", "1002", "RPOS7", table)),
                         File.ReadAllText(Path.Combine(installation, "1002", "RPOS7", table)))
        Next
        Assert.Contains("Status=7", File.ReadAllLines(Path.Combine(folder, "status.ini")))
        Dim steps As String() = Vendor().Received.Where(Function(r) r.StartsWith("POST 1002.connect-qa.example/api/restore/" & requestId & "/status")).
            Select(Function(r) CStr(Newtonsoft.Json.Linq.JObject.Parse(r.Substring(r.IndexOf("{"c)))("code"))).ToArray()
        Assert.Equal({"CHECK_CLOUD_DATA_READY_STATE", "CLOUD_DATA_DOWNLOAD_STARTED", "CLOUD_DATA_DOWNLOAD_COMPLETED", "DOWNLOAD_DATA_EXTRACTION_STARTED", "DOWNLOAD_DATA_EXTRACTION_COMPLETED"}, steps.Take(5))
    End Sub

    <Fact>
    Public Sub ABackupWhoseMergedFileFailsItsMd5IsDeletedAndNotUnzipped()
        Dim folder As String = TestFolder.Create()
        Dim requestId As Long = InterruptedRestore(folder)
        Dim installation As String = Path.Combine(folder, "EvveVoRPOS7")
        ' A part left in the download folder by an earlier, larger backup.
        Directory.CreateDirectory(Path.Combine(installation, "data_" & requestId))
        File.WriteAllText(Path.Combine(installation, "data_" & requestId, "ConnectPlusDB.0099.zip.temp"), "stale part")

        Dim output As String = Restore(folder)

        Assert.Contains("dialog: Checksum of the downloaded backup does not match.", output)
        Assert.Contains("[END ]", output)
        Assert.False(File.Exists(Path.Combine(installation, "1002.zip")))
        Assert.False(Directory.Exists(Path.Combine(installation, "1002")))
        Assert.Contains("Status=5", File.ReadAllLines(Path.Combine(folder, "status.ini")))
    End Sub
End Class
