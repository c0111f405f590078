Imports System.IO
''' <summary>
''' A form that downloads one file into a "downloads" folder under the current directory, then runs
''' it with the given arguments and waits for it to exit. The Load handler queues that single file
''' and starts the downloader, whose events then drive the form. The size-calculation event stamps
''' the start time used for the speed figure, and progress events refresh the bar and label.
''' Completion either launches the file or shows an error and ends the program.
''' </summary>
Public Class frmDownloader
    Inherits Form
    Public start_time, end_time As DateTime
    Private title As String
    Private downName As String
    Private downFileName As String
    Private downLink As String
    ''' <summary>
    ''' Fixed from the current directory when the form is built; the completion handler joins it
    ''' with the file name to find the download.
    ''' </summary>
    Private downpath As String = Environment.CurrentDirectory & "\downloads"
    Private commandLineArgs As String

    Private WithEvents downloader As New FileDownloader(False)
    ''' <summary>
    ''' Index 0 starts every header, index 1 follows the name while downloading, index 2 while
    ''' installing.
    ''' </summary>
    Private defaultvalues() As String = {"Please Wait! ", " is getting downloaded", " is getting installed"}

    Sub New(ByVal title As String, ByVal downName As String, ByVal downLink As String, ByVal commandLineArgs As String)

        ' This call is required by the designer.
        InitializeComponent()

        Me.downName = downName
        Me.commandLineArgs = commandLineArgs
        Me.downLink = downLink
        ' Keeps only the text after the last "/", so a link ending in /tools/setup.exe gives
        ' setup.exe.
        downFileName = downLink.Split("/"c)(downLink.Split("/"c).Length - 1)

        lbl_frmdownload_title.Text = title
        pb_frmdload.Visible = False
        lbl_frmdload_progress.Visible = False
        lbl_frmdload_hdr.Text = defaultvalues(0) & Me.downName & defaultvalues(1)
        banner_frmdownload.Visible = False

        WriteSetupLog("I", "Download File Name : " & downName, "", "", True)


    End Sub
    Private Sub frmDownloader_load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The folder must exist before Start writes into it.
        Directory.CreateDirectory(downpath)
        With downloader
            .Files.Clear()
            .LocalDirectory = downpath
            .Files.Add(New FileDownloader.FileInfo(downLink, downFileName))
            downloader.SupportsProgress = True
            .Start()



        End With
    End Sub

    Private Sub downloader_FileDownloadStarted(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.FileDownloadStarted
        pb_frmdload.Visible = True
        lbl_frmdload_progress.Visible = True

        pb_frmdload.Value = downloader(0)
        lbl_frmdload_progress.Text = String.Format("Downloaded {0} of {1} ({2}%))", FileDownloader.FormatSizeBinary(downloader.TotalProgress, 2), FileDownloader.FormatSizeBinary(downloader.TotalSize, 2), downloader(0))
    End Sub

    Private Sub downloader_ProgressChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.ProgressChanged
        end_time = DateTime.Now
        ' Bytes so far divided by seconds since sizes were calculated; 2,048,000 bytes after 4
        ' seconds gives 512,000 per second, and zero elapsed seconds gives 0.
        Dim str_sec As String = FileDownloader.FormatSizeBinary(If((end_time - start_time).TotalSeconds > 0, Math.Round(downloader.TotalProgress / (end_time - start_time).TotalSeconds), 0), 2) & "/sec"

        ' A total that is an exact multiple of 1000, such as 5000, skips this refresh; 5120 does
        ' not.
        If (downloader.TotalProgress Mod 1000) <> 0 Then
            pb_frmdload.Value = downloader(0)
            lbl_frmdload_progress.Text = String.Format("Downloaded {0} of {1} ({2}%) - ({3})", FileDownloader.FormatSizeBinary(downloader.TotalProgress, 2), FileDownloader.FormatSizeBinary(downloader.TotalSize, 2), downloader(0), str_sec)
        End If
    End Sub

    Private Sub downloader_FileSizesCalculationComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.FileSizesCalculationComplete


        start_time = DateTime.Now

    End Sub

    Private Sub downloader_Completed(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.Completed
        If System.IO.File.Exists(downpath + "\" + downFileName) Then
            ' exists
            pb_frmdload.Style = ProgressBarStyle.Marquee
            lbl_frmdload_hdr.Text = defaultvalues(0) & downName & defaultvalues(2)
            ' The banner shows only if the form itself is visible.
            banner_frmdownload.Visible = Me.Visible
            lbl_frmdload_progress.Text = ""
            Application.DoEvents()
            Dim proc As Process = Process.Start(downpath + "\" + downFileName, commandLineArgs) ' process started
            Dim id As Integer = proc.Id
            ' Pumping messages keeps the form responsive until the launched process exits, then
            ' the form closes.
            Do While Not proc.HasExited
                Application.DoEvents()
            Loop
            Me.Close()
        Else
            MessageBox.Show(downName + "is not downloaded properly.", "Webinstaller", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If
    End Sub

End Class
