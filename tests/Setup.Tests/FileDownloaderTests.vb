''' <summary>
''' FileDownloader fetching files from a local HTTP server, with its events as the forms' handlers
''' see them.
''' </summary>
Public Class FileDownloaderTests
    <Fact>
    Public Sub DownloadsEveryFileAndCompletesOnceAfterTheLast()
        Dim files As New Dictionary(Of String, Byte()) From {{"/a.exe", New Byte(2999) {}}, {"/b.msi", New Byte(1499) {}}}
        Using server As New LocalHttpServer(Function(path) If(files.ContainsKey(path), files(path), Nothing))
            Dim folder As String = TestFolder.Create()
            Dim downloader As New FileDownloader(True)
            Dim events As New List(Of String)
            AddHandler downloader.CalculationFileSizesStarted, Sub() events.Add("sizes")
            AddHandler downloader.CalculatingFileSize, Sub(sender, fileNumber) events.Add("size" & fileNumber)
            AddHandler downloader.FileDownloadAttempting, Sub() events.Add("attempt")
            AddHandler downloader.FileDownloadSucceeded, Sub() events.Add("ok" & downloader.CurrentIndex)
            AddHandler downloader.Completed, Sub() events.Add("completed:" & downloader(0) & "%," & downloader(1) & "%")
            downloader.LocalDirectory = folder
            downloader.Files.Add(New FileDownloader.FileInfo(server.Url & "a.exe", "a.exe"))
            downloader.Files.Add(New FileDownloader.FileInfo(server.Url & "b.msi", "b.msi"))

            downloader.Start()

            Assert.Equal({"sizes", "size0", "size1", "attempt", "ok0", "attempt", "ok1", "completed:100%,100%"}, events.ToArray())
            Assert.Equal(4500L, downloader.TotalSize)
            Assert.Equal(4500L, downloader.TotalProgress)
            Assert.Equal(3000L, New IO.FileInfo(Path.Combine(folder, "a.exe")).Length)
        End Using
    End Sub

    <Fact>
    Public Sub AMissingFileIsNotCountedAsSucceededAndTheDownloaderCanStartAgain()
        Using server As New LocalHttpServer(Function(path) If(path = "/a.exe", New Byte(9) {}, Nothing))
            Dim downloader As New FileDownloader(False)
            Dim succeeded As Integer, completed As Integer
            AddHandler downloader.FileDownloadSucceeded, Sub() succeeded += 1
            AddHandler downloader.Completed, Sub() completed += 1
            downloader.LocalDirectory = TestFolder.Create()
            downloader.Files.Add(New FileDownloader.FileInfo(server.Url & "missing.exe", "missing.exe"))
            downloader.Files.Add(New FileDownloader.FileInfo(server.Url & "a.exe", "a.exe"))

            downloader.Start()
            downloader.Start()

            Assert.Equal(2, succeeded)
            Assert.Equal(2, completed)
        End Using
    End Sub
End Class
