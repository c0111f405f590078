Imports System.IO.Compression

''' <summary>
''' The cloud backup download: the parts of the backup come from the cloud server (stand-in),
''' five at a time with their own MD5, are merged in part order and checked against the
''' backup's MD5. The database list the restore leaves behind is read back as a resume does.
''' </summary>
Public Class CloudRestoreTests
    <Fact>
    Public Sub TheBackupIsDownloadedInPartsMergedAndCheckedAgainstItsMd5()
        Using form As frmInstaller = StartInstaller()
            custId = "1002"
            customerConnectPlusToken = "cp-token-1002"
            ProductAlias = "rpos7"
            SOLBENIA_ProductName = "RPOS7"
            connectServerpath = "http://##custid##.connect-qa.example"
            InstallationPath = TestFolder.Create()
            Directory.CreateDirectory(Path.Combine(InstallationPath, "CloudDirectory"))
            Dim cloud As New ConnectPlusRestore.clsRestore(ProductAlias, custId, customerConnectPlusToken, connectServerpath, websyncServerpath, cp_env)
            Dim requestId As Long = cloud.initRestore("7.0.0.RC95", "New machine")
            cloud.getDatabaseList("7.0.0.RC95", InstallationPath)
            frmInstaller.connect_db_list = Nothing
            form.getConnectDbList()
            Assert.Equal({"2025", "2026"}, frmInstaller.connect_db_list.Single(Function(db) db.DBType = "TRAC").tranYears)
            Dim backup As KeyValuePair(Of Boolean, String) = cloud.checkRestoreBackupSts(requestId)
            Assert.True(backup.Key)

            Dim zip As String = form.DownloadConnectPlusDatabackup(backup.Value, CInt(requestId), InstallationPath, custId)

            Assert.Equal(InstallationPath & "\1002.zip", zip)
            Using archive As ZipArchive = ZipFile.OpenRead(Path.Combine(InstallationPath, "1002.zip"))
                Assert.Equal({"RPOS7/MED_PRODUCT_MAST.csv", "RPOS7/MED_SHOP_MAST.csv"}, archive.Entries.Select(Function(e) e.FullName).ToArray())
            End Using
            Dim parts = Newtonsoft.Json.Linq.JArray.Parse(File.ReadAllText(Path.Combine(InstallationPath, "CloudDirectory", "install_status.json")))
            Assert.True(parts.Count > 5)
            Assert.All(parts, Sub(p) Assert.Equal("completed", CStr(p("status"))))

            Dim matches = GetType(frmInstaller).GetMethod("FileMatchesMd5", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
            Dim md5 As String = CStr(Newtonsoft.Json.Linq.JObject.Parse(backup.Value)("md5"))
            Assert.True(CBool(matches.Invoke(Nothing, {zip, md5.ToUpper()})))
            Assert.False(CBool(matches.Invoke(Nothing, {zip, "0" & md5.Substring(1)})))
            Assert.False(CBool(matches.Invoke(Nothing, {zip, ""})))
        End Using
    End Sub
End Class
