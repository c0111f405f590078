' Runs the installer wizard form: on load it checks for administrator rights, reads six positional
' command-line parameters into shared setup fields and, when a Reinstall.ini sits beside the
' setup, overrides them with the saved settings before showing the first page. Download events
' from downloader update the progress bar and label that Load stores in prg and lblprg, so those
' references must be set before any download starts. When every queued file succeeds, Completed
' calls Installation. Page changes go through initPage keyed on insState, and the Start and Next
' buttons are switched with Set_enableButton and Set_disableButton.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports LumenWorks.Framework.IO.Csv
Imports System.Security.Principal

Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private Sub Txtmobile_TextChanged(sender As Object, e As EventArgs)
        ' Keeps mobileNo in step with the textbox on every edit, so other code reads the field
        ' rather than the control.
        mobileNo = Txtmobile.Text
    End Sub

    Private Sub txtEmail_TextChanged(sender As Object, e As EventArgs)
        Emailid = txtEmail.Text
    End Sub


    Private Sub frmInstaller_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Ctrl+Alt+Shift+S reveals the local server panel, prefilled with modCommon.serverPath.
        ' The server type falls back to the first entry when none is selected yet.
        If e.Control And e.Alt And e.Shift And e.KeyCode = Keys.S Then
            txtLocalserver.Text = modCommon.serverPath
            If cmbCPserverType.SelectedIndex = -1 Then
                cmbCPserverType.SelectedIndex = 0
            End If
            pnlLocalServer.Visible = True
        End If
    End Sub

    Private Sub frmInstaller_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim isUserAdministrator As Boolean
            ' Using disposes the identity's token once the role check is done.
            Using identity As WindowsIdentity = WindowsIdentity.GetCurrent()
                Dim principal As New WindowsPrincipal(identity)
                isUserAdministrator = principal.IsInRole(WindowsBuiltInRole.Administrator)
            End Using
            log.Info("Administrator Rights : " & isUserAdministrator.ToString)

            If isUserAdministrator = False Then

                ' Without administrator rights the error is logged and Load returns early, so none
                ' of the setup below runs.
                WriteSetupLog("E", "Please run as Administrator", "frmSetupWizard", "frmInstaller_Load", True)
                Exit Sub
            End If

            Me.TopMost = True

            ' User painting with optimized double buffering cuts flicker on redraw, and
            ' SupportsTransparentBackColor permits transparent background colours on the form.
            Dim styles As ControlStyles = ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor

            Me.SetStyle(styles, True)

            clrEnable = Color.FromArgb(185, 199, 212)
            clrdisable = Color.FromArgb(146, 208, 83)
            clrempty = Color.FromArgb(250, 167, 126)
            log.Info("Setup started")

            grpSAT.Visible = False

            ' All address and contact fields share one key filter, TxtFields_KeyPress, so any
            ' change to the allowed characters applies to each of them.
            AddHandler TxtAddress1.KeyPress, AddressOf TxtFields_KeyPress
            AddHandler TxtAddress2.KeyPress, AddressOf TxtFields_KeyPress
            AddHandler TxtPincode.KeyPress, AddressOf TxtFields_KeyPress
            AddHandler Txtmobile.KeyPress, AddressOf TxtFields_KeyPress
            AddHandler txtEmail.KeyPress, AddressOf TxtFields_KeyPress
            AddHandler txtBusName.KeyPress, AddressOf TxtFields_KeyPress
            AddHandler txtVATTin.KeyPress, AddressOf TxtFields_KeyPress
            pnlLocalServer.Visible = False

            Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)

            webinstaller_version.Text = "V" + versionInfo.FileVersion
            log.Info("Installer Version : " & webinstaller_version.Text)

            EditionValue = "PF"
            enbvalue = 3

            Dim args() As String

            args = Environment.GetCommandLineArgs()
            WriteSetupLog("I", String.Join(" ", args), "", "", True)
            ' args(0) is the executable path, so a length of 7 means six parameters in fixed
            ' order: SQL=, CUSTID=, BIT=, MODE=, ORDERNO=, SQL_VER=. Each position is checked only
            ' for its prefix; if the prefix is absent, that field keeps its prior value.
            If args.Length = 7 Then
                ' Only the presence of SQL= matters here. Its value is ignored, and availability
                ' is probed with IsSQLAvailable instead.
                If CStr(args(1)).Contains("SQL=") Then
                    sqlinstalled = IsSQLAvailable()
                End If

                If CStr(args(2)).Contains("CUSTID=") Then
                    ' Strips the prefix and anything from the first parenthesis on, e.g.
                    ' "CUSTID=1234(x)" gives "1234".
                    RegisteredCustomerId = Replace(args(2), "CUSTID=", "").ToString
                    If RegisteredCustomerId.Contains("(") Then
                        RegisteredCustomerId = RegisteredCustomerId.Substring(0, RegisteredCustomerId.IndexOf("("))
                    End If
                End If

                If CStr(args(3)).Contains("BIT=") Then
                    OS_bit_type = Replace(args(3), "BIT=", "").ToString
                    ' x32 is normalised to x86; any other value, such as x64, is kept unchanged.
                    If OS_bit_type = "x32" Then
                        OS_bit_type = "x86"
                    End If
                End If

                If CStr(args(4)).Contains("MODE=") Then
                    InstallType = Replace(args(4), "MODE=", "").ToString
                End If

                If CStr(args(5)).Contains("ORDERNO=") Then
                    orderno = Replace(args(5), "ORDERNO=", "").ToString
                End If

                If CStr(args(6)).Contains("SQL_VER=") Then
                    RequiredSQLVersion = Replace(args(6), "SQL_VER=", "").ToString
                End If
            Else
                ' Any other argument count is logged, and the End statement then terminates the
                ' whole process.
                WriteSetupLog("E", "Invalid command line arguments.", "frmSetupWizard", "frmInstaller_Load", True)
                End
            End If

            ' A Reinstall.ini in setupExePath forces REINSTALL mode over any MODE= argument. The
            ' stored values come from its [tags] section.
            If (System.IO.File.Exists(setupExePath & "\Reinstall.ini") = True) Then
                InstallType = "REINSTALL"
                customerType = "CUSTOMER"

                SOLBENIA_ProductName = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "product")
                ' Maps the short product code DE to DE6, so the financial-year lookup further down
                ' matches.
                If SOLBENIA_ProductName = "DE" Then
                    SOLBENIA_ProductName = "DE6"
                End If

                orderno = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "orderno")
                version = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "version")
                PFcode = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "PFcode")
                Prodgroup = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "Prodgroup")

                custId = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "custid")

                oldSystemName = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "SystemName")
                oldmachineIP = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "LocalIP")

                maindirname = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "MainDirectoryName")
                businessName = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "ShopName")

                ' Val yields 0 when the Ncl entry is missing or not numeric.
                OldTotNcl = Val(ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "Ncl"))

                ' The database lists are stored joined by "###", e.g. "A###B" splits into
                ' {"A","B"}. Archival_DBList is assigned only when its entry is non-empty,
                ' otherwise it keeps its earlier value.
                Main_DBList = Split(ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "Main_dblist"), "###")

                Dim arch As Object = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "Archival_dblist")

                If arch <> "" Then
                    Archival_DBList = Split(arch, "###")
                End If

                OldIsDhcp = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "Is_DHCP")

                If SOLBENIA_ProductName = "DE6" Then
                    de_financial_year_db = ReadIniValue(setupExePath & "\Reinstall.ini", "tags", "DE_Financial_year_dbname")
                End If

                lblversion.Text = "Ver : " & version

                ' INIT_VALUES runs only after every reinstall value above has been read.
                INIT_VALUES()

            End If

            ' The download event handlers write to prg and lblprg, so they must point at the real
            ' controls before any download begins.
            prg = Me.pBarTotalProgress
            lblprg = Me.lblTotalProgressDetails

            InlineHelp(txtContactinfo, "Mobile number or Email id")
            cmbInstalledby.Items.Add("Self")
            cmbInstalledby.Items.Add("Partner/Employee")
            cmbInstalledby.SelectedIndex = 0
            lblInstalledBy.Hide()

            log.Info("Command line arguments : SQL=" & sqlinstalled & "CUSTID=" & RegisteredCustomerId & "BIT=" & OS_bit_type & "InstallType=" & InstallType & "orderno=" & orderno)

            ' ReadSetupIni runs after the command line and Reinstall.ini have been processed.
            ReadSetupIni()

            ' A customer id supplied through CUSTID= is locked against editing; an empty one
            ' leaves the box editable.
            txtCustId.Text = RegisteredCustomerId.ToString
            If txtCustId.Text <> "" Then
                txtCustId.ReadOnly = True
            End If
            hideStatusMessage()
            RichTextBox1.LoadFile(InstallPath & "\Resources\license.rtf")
            Set_enableButton(cmdNext)
            ' A reinstall skips the welcome page and opens on the download page with Next
            ' disabled.
            If InstallType <> "REINSTALL" Then
                initPage("welcome", 1)
            Else
                initPage("download", 1)
                Set_disableButton(cmdNext)
            End If

            cmdSelectPOS.Visible = False
            cmdSelectPrint.Visible = False
            cmdSelectSQL.Visible = False
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "frmInstaller_Load", True)
        End Try
    End Sub

    Private Sub LoadSAT()
        Try
            ' The file sits in the WINDOWS folder of the system drive. Its text, minus
            ' "final_status=", must match a status exactly, so any other text leaves grpSAT as it
            ' was.
            Dim satFile As String = System.IO.Path.GetPathRoot(Environment.SystemDirectory) & "\WINDOWS\sat.txt"
            Dim strResult As String
            If InstallType = "REINSTALL" Then

                ' In reinstall mode the group is moved up 90 pixels.
                grpSAT.Top = grpSAT.Top - 90

            End If

            If System.IO.File.Exists(satFile) Then
                Using sr As IO.StreamReader = New IO.StreamReader(satFile)
                    strResult = Replace(sr.ReadToEnd(), "final_status=", "")
                End Using

                If strResult = "Mandatory Failed" Or strResult = "Passed" Then
                    grpSAT.Visible = False
                ElseIf strResult = "Failed" Then
                    lblSAT.Text = "Your system does not meet the EvveVo recommended system configuration. Please refer the system assessment tool report and take the necessary action."
                    grpSAT.Visible = True
                    lblSAT.Cursor = Cursors.Arrow
                    ' Start stays disabled while the SAT warning shows, unless CheckBox1 is
                    ' ticked.
                    If CheckBox1.Checked = False Then
                        Set_disableButton(cmdStart)
                    End If
                End If
            Else
                lblSAT.Text = "EvveVo System Assesment Tool is not executed in your system. This will help you to know your system fitness. <<< Click Here to download the tool >>>"
                grpSAT.Visible = True
                lblSAT.Cursor = Cursors.Hand
                If CheckBox1.Checked = False Then
                    Set_disableButton(cmdStart)
                End If
            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "LoadSAT", True)
        End Try

    End Sub

    ''' <summary>
    ''' Hides the Start button and every wizard panel listed here, so that exactly one page can then
    ''' be made visible.
    ''' </summary>
    Private Sub hideallPnls()
        cmdStart.Visible = False
        pnlWelcome.Visible = False
        pnlLocation.Visible = False
        framEdition.Visible = False
        FramStoredtls.Visible = False
        pnlverticallist.Visible = False
        PnlLastTrans.Visible = False
        panelOutletInfo.Visible = False
        pnlInsSts.Visible = False
        pnlConnectPlusDBrestoration.Visible = False
        pnlconnectPLus.Visible = False
        PnlWebreporter.Visible = False

    End Sub

#Region "Controller Method for FileDownloader"

    Private Sub downloader_StateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.StateChanged
    End Sub

    Private Sub downloader_CalculationFileSizesStarted(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.CalculationFileSizesStarted
    End Sub

    ''' <summary>
    ''' Timing starts once the file sizes are known, so the size calculation is not counted in the
    ''' speed.
    ''' </summary>
    Private Sub downloader_FileSizesCalculationComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.FileSizesCalculationComplete
        start_time = DateTime.Now
    End Sub

    Private Sub downloader_CalculationFileSize(ByVal sender As Object, ByVal fileNumber As System.Int32) Handles downloader.CalculatingFileSize
    End Sub

    Private Sub downloader_ProgressChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.ProgressChanged
        end_time = DateTime.Now

        Dim TotalTimeTaken As TimeSpan

        TotalTimeTaken = (end_time - start_time)


        Dim time_second As Integer


        ' Average speed is bytes so far divided by elapsed seconds, e.g. 5,000,000 bytes over 10 s
        ' gives 500,000 per second. The result is stored in an Integer, and a zero elapsed time
        ' yields 0 instead of dividing by zero.
        time_second = If(TotalTimeTaken.TotalSeconds > 0, downloader.TotalProgress / TotalTimeTaken.TotalSeconds, 0)

        Dim speed_text As String
        speed_text = FileDownloader.FormatSizeBinary(time_second, 2) & "/sec"

        ' The bar and label refresh only when TotalProgress is an exact multiple of 1000.
        ' downloader(0) supplies both the bar value and the shown percentage.
        If downloader.TotalProgress Mod 1000 = 0 Then
            prg.Value = downloader(0)
            lblprg.Text = String.Format("Downloaded {0} of {1} ({2}%) - ({3})", FileDownloader.FormatSizeBinary(downloader.TotalProgress, 2), FileDownloader.FormatSizeBinary(downloader.TotalSize, 2), downloader(0), speed_text)
        End If
    End Sub

    Private Sub downloader_FileDownloadAttempting(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.FileDownloadAttempting
    End Sub

    Private Sub downloader_FileDownloadStarted(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.FileDownloadStarted
        prg.Visible = True
        lblprg.Visible = True
        prg.Value = downloader(0)
        lblprg.Text = String.Format("Downloaded {0} of {1} ({2}%)", FileDownloader.FormatSizeBinary(downloader.TotalProgress, 2), FileDownloader.FormatSizeBinary(downloader.TotalSize, 2), downloader(0))
    End Sub

    Private Sub downloader_filedownloadsucceeded(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.FileDownloadSucceeded
        ' The count is checked against downloader.Files.Count in Completed to decide whether to
        ' install.
        totalDownloadedFiles += 1
    End Sub

    Private Sub downloader_Completed(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.Completed

        ' During a connect-plus restore, the download completion is reported, and the returned id
        ' replaces ConnectPlusReqId.
        If isconnectplus_restore Then
            ConnectPlusReqId = objconresPostRestoreStatus.postRestorestatus(ConnectPlusReqId, "PRODUCT_DOWNLOAD_COMPLETED", "Product download completed")
        End If

        ' For a connect-plus download only the completion flag is set, and installation is not
        ' started from here.
        If ConnectPlusDownloadflg Then
            ConnectplusDownloadCompleted = True
            Exit Sub
        End If
        ' Installation runs only when every queued file succeeded; otherwise the user is told to
        ' retry.
        If totalDownloadedFiles = downloader.Files.Count Then
            Installation()
        Else
            MsgBox("Due to some internet connectivity issues could not download all the required components. Please try again after resolving the issue")
        End If

    End Sub

    Private Sub downloader_CancelRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.CancelRequested
    End Sub

    Private Sub downloader_DeletingFilesAfterCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.DeletingFilesAfterCancel
    End Sub

    Private Sub downloader_Canceled(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloader.Canceled
        ' Cancelling resets the bar to 0 and the label to "-".
        prg.Value = 0
        lblprg.Text = "-"
    End Sub
#End Region

    Private Sub cmdPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        Try
            ' Back behaviour depends on insState. The non-client download page returns to Edition
            ' and clears any chosen base setup. The client download page and the Edition page both
            ' return to welcome. From loadprod, it registers the next-login start, schedules a
            ' restart in 15 seconds and ends the process.
            If insState = "download" And Not ClientMode Then
                is_ihavesetup_enabled = False
                baseSetupFilePath = ""
                ' IIf evaluates both resource images before choosing; DE6 shows the selected DE
                ' image, otherwise the normal POS image.
                cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Selected, My.Resources.POS_Normal)
                initPage("Edition", 2)
            ElseIf (insState = "download" And ClientMode) Then
                initPage("welcome", 1)
                Set_enableButton(cmdNext)
            ElseIf insState = "Edition" Then
                initPage("welcome", 1)
            ElseIf insState = "loadprod" Then
                LoadAutoinNextLogin()
                Shell("shutdown /r /t 15", vbHide)
                End
            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "cmdPrev_Click", True)
        End Try
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click

        Dim fbd As New FolderBrowserDialog
        ' The dialog opens at the expanded Program Files folder.
        fbd.SelectedPath = Environment.ExpandEnvironmentVariables("%PROGRAMFILES%")

        If fbd.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The drive box gets the root of the chosen path, e.g. "C:\".
            cmbDrive.Text = Path.GetPathRoot(fbd.SelectedPath)
            txtbrowse.Text = (fbd.SelectedPath)
            cmdNext.Visible = False

            Set_enableButton(cmdStart)
        End If
    End Sub

    Private Sub txtbrowse_TextChanged(sender As Object, e As EventArgs) Handles txtbrowse.TextChanged
        ' Start is enabled only while a path is entered, whether typed or picked through Browse.
        If txtbrowse.Text = "" Then
            Set_disableButton(cmdStart)
        Else
            Set_enableButton(cmdStart)
        End If
    End Sub

End Class
