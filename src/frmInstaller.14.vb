' Drives part of an installer wizard form: it answers control events for drive, mode,
' client/server, reinstall and product choices, extracts the setup archive, and writes the install
' settings file. Event handlers and the business-detail methods fill shared fields such as
' ServerType, EvaluationMode, SOLBENIA_ProductName and businessName, and createLocaldata later
' reads them. So assignBizInfoDtls has to run before createLocaldata for the typed business name
' to be stored. Most methods log exceptions through WriteSetupLog and carry on, but Unzip passes
' its exceptions up to the caller.
Imports System
Imports System.IO
Imports System.Management

Imports System.IO.Path
Imports Microsoft.Win32.Registry
Imports System.Windows.Forms.Form
Imports Microsoft.VisualBasic.Compatibility.VB6

Imports System.Security.Cryptography
Imports System.XML
Imports Microsoft.VisualBasic.FileIO.FileSystem

Imports SystemInformation
Imports System.Web

Partial Public Class frmInstaller
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Copies the shared business fields into the text boxes. It mirrors assignBizInfoDtls field for
  ''' field, so a field added to one needs adding to the other.
  ''' </summary>
  Public Sub LoadBizInfoDtls()
    Try
      txtBusName.Text = businessName
      txtVATTin.Text = VATTinno
      TxtAddress1.Text = Address1
      TxtPincode.Text = Pincode
      Txtmobile.Text = mobileNo
      TxtAddress2.Text = Address2
      txtEmail.Text = Emailid
    Catch ex As Exception
      WriteSetupLog("E", ex.Message, "frmSetupWizard", "LoadBizInfoDtls", True)
    End Try
  End Sub
  ''' <summary>
  ''' Copies the text boxes back into the shared fields. createLocaldata reverses and encrypts
  ''' businessName, so it only stores what was typed if this runs first.
  ''' </summary>
  Public Sub assignBizInfoDtls()
    Try
      businessName = txtBusName.Text
      VATTinno = txtVATTin.Text
      Address1 = TxtAddress1.Text
      Pincode = TxtPincode.Text
      mobileNo = Txtmobile.Text
      Address2 = TxtAddress2.Text
      Emailid = txtEmail.Text
    Catch ex As Exception
      WriteSetupLog("E", ex.Message, "frmSetupWizard", "assignBizInfoDtls", True)
    End Try
  End Sub
  Private Sub lblshowMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblshowMore.Click
    frmadditionalinfo.ShowDialog()
  End Sub

  ''' <summary>
  ''' Switching radio buttons raises CheckedChanged on both the unchecked and the checked button, so
  ''' EvaluationModeSelection runs twice per switch.
  ''' </summary>
  Private Sub Rbdemomode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rbdemomode.CheckedChanged
    EvaluationModeSelection()
  End Sub

  Private Sub RbGOLive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbGOLive.CheckedChanged
    EvaluationModeSelection() : maskedOrdNo.Focus()
  End Sub
  ''' <summary>
  ''' Extracts every entry into sourcePath and overwrites existing files without asking. Unlike the
  ''' other methods here, it re-throws failures so the caller can stop the install.
  ''' </summary>
  Public Sub Unzip(ByVal FilePath As String, ByVal sourcePath As String)
    Try
      Using zipFile As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(FilePath)
        zipFile.CompressionLevel = Ionic.Zlib.CompressionLevel.Default
        zipFile.CompressionMethod = Ionic.Zip.CompressionMethod.None
        ' The progress bar is only driven during a reinstall, because the handler is attached only
        ' in that case.
        If InstallType = "REINSTALL" Then
          AddHandler zipFile.ExtractProgress, AddressOf zip_ExtractProgress
        End If
        zipFile.ExtractAll(sourcePath, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
      End Using
    Catch ex As Exception : Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Accumulates extracted bytes across all entries in units of 1010 bytes. lastVal and total are
  ''' the previous event's byte count and entry size, and a change in total marks a new entry.
  ''' </summary>
  Private Sub zip_ExtractProgress(sender As Object, e As Ionic.Zip.ExtractProgressEventArgs)
    ' ExtractAll runs synchronously, so this lets the form repaint and handle input between
    ' progress events.
    Application.DoEvents()
    If total <> e.TotalBytesToTransfer Then
      ' On a new entry, this adds whatever of the previous entry was not yet counted plus the new
      ' entry's progress. For example, if the previous total was 5050 with lastVal 4040 and the
      ' new entry reports 2020, then (5050-4040+2020)/1010 adds 3.
      sumZipFile += (total - lastVal + e.BytesTransferred) / 1010
      total = e.TotalBytesToTransfer
    Else
      ' Within the same entry only the delta is added. Going from 2020 to 4040 bytes adds 2.
      sumZipFile += (e.BytesTransferred - lastVal) / 1010
    End If
    lastVal = e.BytesTransferred
    ' A ProgressBar throws ArgumentOutOfRangeException if Value falls outside Minimum..Maximum, so
    ' Maximum must be set in the same 1010-byte units.
    pBarTotalProgress.Value = CInt(sumZipFile)
  End Sub

  ''' <summary>
  ''' Writes through the log object; if logging itself throws, the error goes to the setup log
  ''' instead.
  ''' </summary>
  Public Sub WriteLog(ByVal msg As String, Optional ByVal Formatter As Boolean = False)
    Try
      log.Info(msg)
    Catch ex As Exception
      WriteSetupLog("E", ex.Message, "frmSetupWizard", "WriteLog", True)
    End Try
  End Sub

  Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click
    Dim ULR As String = "http://www.vendor.example/register.html"
    ' The URL is handed to explorer.exe, which opens it in the default browser.
    Process.Start(New ProcessStartInfo("explorer.exe", ULR))
  End Sub
  ''' <summary>
  ''' Lists ready fixed drives in cmbDrive, selects the one with the most free space, and returns
  ''' its root, such as "D:\". It returns Nothing if an exception is logged.
  ''' </summary>
  Function get_freespaceDrivename() As String
    Try
      WriteSetupLog("I", "Get more free space drive for suggest to installation", "", "", True)
      cmbDrive.Items.Clear()
      Dim drivename As String, freespace As Double
      For Each d In My.Computer.FileSystem.Drives
        ' And does not short-circuit, so IsReady is evaluated even for non-fixed drives. Only
        ' drives that are both fixed and ready are considered.
        If d.DriveType = DriveType.Fixed And d.IsReady = True Then
          cmbDrive.Items.Add(d.Name)
          ' drivename starts as Nothing, which VB treats as equal to "", so the first drive is
          ' always taken. After that a drive wins only with strictly more space; with C: at 20 GB
          ' and D: at 50 GB, D: is chosen.
          If drivename = "" Or freespace < d.AvailableFreeSpace Then freespace = d.AvailableFreeSpace : drivename = d.Name
        End If
      Next

      ' If no fixed drive is ready, this falls back to the root of the Windows system directory so
      ' the combo is never empty.
      If cmbDrive.Items.Count = 0 Then
        cmbDrive.Items.Add(System.IO.Path.GetPathRoot([Environment].SystemDirectory))
        drivename = System.IO.Path.GetPathRoot([Environment].SystemDirectory) : freespace = My.Computer.FileSystem.GetDriveInfo(System.IO.Path.GetPathRoot([Environment].SystemDirectory)).AvailableFreeSpace
      End If

      cmbDrive.Text = drivename
      get_freespaceDrivename = drivename
      WriteSetupLog("I", drivename & "is has more space than other drives. Free space :" & Math.Round((freespace / 1024) / 1024, 2), "", "", True)
    Catch ex As Exception
      WriteSetupLog("E", ex.Message, "frmSetupWizard", "get_freespaceDrivename", True)
    End Try
  End Function


  Private Sub txtContactinfo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtContactinfo.KeyPress
    ClearInlineText(txtContactinfo)
  End Sub
  ''' <summary>
  ''' Calls a late-bound COM object by ProgID. "E" encrypts and "D" decrypts; any other type, or a
  ''' logged error, returns Nothing.
  ''' </summary>
  Function getBlowFishValue(ByVal encType As String, ByVal encStr As String) As String
    Try
      Dim vObj As Object = Nothing
      vObj = CreateObject("Ray_Subscrib.clsLicence")
      If encType = "E" Then
        getBlowFishValue = vObj.EncryptStrToBlowFish(encStr)
      ElseIf encType = "D" Then
        getBlowFishValue = vObj.DecryptBlowFishToString(encStr)
      End If
      vObj = Nothing
    Catch ex As Exception
      WriteSetupLog("E", ex.Message, "frmSetupWizard", "getBlowFishValue", True)
    End Try
  End Function


  ''' <summary>
  ''' Writes the install settings into localdata.ini under the LOCAL section, many of them passed
  ''' through fnencrypt. An exception stops the sequence, so every key after the failing write is
  ''' left unwritten.
  ''' </summary>
  Private Sub createLocaldata()
    Try
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ProductName", SOLBENIA_ProductName)
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "InsSessionID", PosttoCRMHeaderValue)
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "username", fnencrypt("sa", ""))
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "pwassword", fnencrypt("<DB_PASSWORD>", ""))
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "datasourcename", fnencrypt(".\solbenia", ""))
      ' Go-live installs record SQL as the server type, and every other mode records LOCALDB.
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "sqltype", fnencrypt(IIf(EvaluationMode = "live", "SQL", "LOCALDB"), ""))
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "instype", fnencrypt("SERVER", ""))
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", Product_Apppath, InstallationPath)
      ' Only the product code "DE6" stores the shared base database name and a DATA folder path.
      ' Other products get a fixed database name chosen by product code.
      If SOLBENIA_ProductName = "DE6" Then
        WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "DBName", baseDbName)
        WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "DBPath", InstallationPath & "\DATA")
      Else
        WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "DBName", IIf(SOLBENIA_ProductName = "RPOS7", "RPOS7", "medishopdb"))
      End If
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "name", fnencrypt(StrReverse(businessName), ""))
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Tribulation", fnencrypt(LicName, ""))
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Benefaction", validupto)
      ' The expiry is today plus Val(validupto) days. For example, "30" gives 30 days from now,
      ' and a non-numeric value gives 0, which means today.
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Terminus", fnencrypt(Format(DateAdd("D", Val(validupto), DateTime.Now), "dd-mmm-yyyy"), "<ENCRYPTION_KEY>"))
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Respitdage", fnencrypt(Trim(GracePeriod), "<ENCRYPTION_KEY>"))
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Scathed", fnencrypt(Trim(productKey), "<ENCRYPTION_KEY>"))
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Conectar", fnencrypt(Trim(ActivationKey), "<ENCRYPTION_KEY>"))
      ' Only the first 17 characters of the order number are stored.
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Snog", fnencrypt(Mid(orderno, 1, 17), "<ENCRYPTION_KEY>"))

      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Inaugural", fnencrypt(DateTime.Now.ToString("yyyy-MM-dd"), "<ENCRYPTION_KEY>"))

      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "GFTSERVER", serverPath)
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "GFTPROV_SERVERPATH", serverPath)
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "GFTSTORESERVER", gftstorePath)
      ' The restore flag is written only for a server install that restored data. Client installs
      ' skip it.
      If isconnectplus_restore And Not (chkClient.Checked) Then WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "ConnectPlus_DB_RES_sts", "YES")
      ' Demo installs also get completion markers and account-related keys. The install type is
      ' recorded in a separate text file in the install folder.
      If EvaluationMode = "demo" Then
        WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "running", fnencrypt("completed", ""))
        WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Dbmanagerval", "YES")


        WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Software\RayAccounts\InstType", "0")
        If SOLBENIA_ProductName = "RPOS7" Then
          WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Software\RayAccounts\RPOS7TracDB", "RPOS7TracDB")
        ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
          WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Software\RayAccounts\RPOSTracDB", "RPOSTracDB")
        ElseIf SOLBENIA_ProductName = "DE6" Then
          WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Software\RayAccounts\DETracDB", "DETracDB")
        End If
        WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Software\RayAccounts\EdType", "Server")
        WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Software\RayAccounts\Password", fnencrypt("<DB_PASSWORD>", ""))
        WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Software\RayAccounts\running", fnencrypt("completed", ""))
        WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Software\RayAccounts\Server", "")
        WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Software\RayAccounts\Login", DefUserName)
        WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Software\RayAccounts\Password", UserPwd)
        WriteIniValue(InstallationPath & "\uninsevl.txt", "LOCAL", "Instype", EvaluationMode)


      End If

      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "MainDB", fnencrypt(baseDbName, ""))
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "AuditDB", fnencrypt(AudDbName, ""))
      WriteIniValue(InstallationPath & "\localdata.ini", "LOCAL", "AccountsDB", fnencrypt(TracDbName, ""))
    Catch ex As Exception
      WriteSetupLog("E", ex.Message, "frmSetupWizard", "createLocaldata", True)
    End Try
  End Sub

  Private Sub Label16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label16.Click
    Process.Start("http://www.vendor.example/livechat-presales.html")
  End Sub


  ''' <summary>
  ''' Refreshes the install path and free-space label for the chosen drive. IsShortOfSpace records
  ''' whether the drive passes the minimum-space check.
  ''' </summary>
  Private Sub cmbDrive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDrive.SelectedIndexChanged
    Dim drive_freedisp As Double

    ' drive_freedisp keeps two decimal places. For example, 4.6 GB shows and tests as 4.6, and
    ' 4.4 GB as 4.4.
    drive_freedisp = Math.Round(My.Computer.FileSystem.GetDriveInfo(cmbDrive.Text).AvailableFreeSpace / 1024 / 1024 / 1024, 2)
    ' Drive names end in a backslash, so "D:\" gives "D:\EvveVo".
    txtbrowse.Text = cmbDrive.Text & "EvveVo"
    ' The chosen drive is compared with the root of the Windows system directory, and a match is
    ' shown in red as a warning. Installation still continues.
    If System.IO.Path.GetPathRoot([Environment].SystemDirectory) = cmbDrive.Text Then
      lblfreediskspace.Text = "Drive free space : " & drive_freedisp & " GB  [NOT RECOMMENDED, SINCE ITS A WINDOWS INSTALLED DRIVE]"
      lblfreediskspace.ForeColor = Color.Red
    Else
      lblfreediskspace.Text = "Drive free space : " & drive_freedisp & " GB"
      lblfreediskspace.ForeColor = Color.FromArgb(79, 86, 100)
    End If
    ' The test uses the rounded figure, so 4.996 GB rounds to 5.0 and passes.
    If drive_freedisp < 5 Then
      IsShortOfSpace = True
      showStatusMessage("Selected drive doesn't have sufficient space. Minimum free drive space required atleast 5 GB to continue the installation")
      Exit Sub
    Else
      IsShortOfSpace = False
      hideStatusMessage()
    End If

  End Sub

  ''' <summary>
  ''' Shows grey placeholder text in an empty box and turns real entries black. A box already
  ''' holding the placeholder is left as it is.
  ''' </summary>
  Public Sub InlineHelp(ByVal txtb As TextBox, ByVal inlinetext As String)
    If txtb.Text <> "" And txtb.Text <> inlinetext Then
      txtb.ForeColor = Color.Black
    ElseIf txtb.Text = "" Then
      txtb.Text = inlinetext
      txtb.ForeColor = Color.LightGray
    End If
  End Sub

  ''' <summary>
  ''' The grey colour, not the text, marks a placeholder. A grey box is emptied on first key press
  ''' or click, and a black one is never touched.
  ''' </summary>
  Public Sub ClearInlineText(ByVal txtb As TextBox)
    With txtb
      If .ForeColor = Color.LightGray Then
        .Text = ""
        .ForeColor = Color.Black
      End If
    End With
  End Sub

  Private Sub txtContactinfo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtContactinfo.MouseDown
    ClearInlineText(txtContactinfo)
  End Sub

  ''' <summary>
  ''' Any mouse movement over the form puts the placeholder back if the contact box was left empty.
  ''' </summary>
  Private Sub frmInstaller_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
    If txtContactinfo.Text = "" Then InlineHelp(txtContactinfo, "Mobile number or Email id")
  End Sub

  ''' <summary>
  ''' Client mode sets ServerType to "C" and disables the business type, business info and contact
  ''' panels, while server mode re-enables them. chkReinstall toggles the same panels, so the last
  ''' box changed wins.
  ''' </summary>
  Private Sub chkClient_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Dim status As Boolean = False
    If chkClient.Checked = True Then
      ServerType = "C"
      status = False
    Else
      ServerType = "S"
      status = True
    End If
    pnlBtype.Enabled = status : pnlBinfo.Enabled = status
    pnlCinfo.Enabled = status
  End Sub

  Private Sub maskedOrdNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles maskedOrdNo.GotFocus
    ' A mask holding only dashes and blanks counts as empty. The caret is then moved to the start
    ' so typing fills from the first position.
    If (Trim(Replace(maskedOrdNo.Text, "-", "")).Length = 0) Then
      Me.maskedOrdNo.SelectionStart = 0
    End If
  End Sub
  Private Sub maskedOrdNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles maskedOrdNo.KeyPress
    If (Trim(Replace(maskedOrdNo.Text, "-", "")).Length = 0) Then
      Me.maskedOrdNo.SelectionStart = 0
    End If

    ' A typed space is replaced, so the control does not receive it as a space.
    If CStr(e.KeyChar) = " " Then e.KeyChar = ""

  End Sub
  ''' <summary>
  ''' RunOnce values under the current user are run once at the next logon, and Windows then removes
  ''' them. If the key cannot be opened, the error is logged.
  ''' </summary>
  Public Sub LoadAutoinNextLogin()
    Try
      CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\RunOnce", True).SetValue("RayMediRPOS.exe", InstallationPath & "\RayMediRPOS.exe")
    Catch ex As Exception
      WriteSetupLog("E", ex.Message, "frmSetupWizard", "LoadAutoinNextLogin", True)
    End Try
  End Sub

  ''' <summary>
  ''' Changes the short date format of the system default locale: dd/MM/yy for "DE6" and MM/dd/yy
  ''' otherwise. SetLocaleInfo returns 0 on failure. On Error Resume Next lets the broadcast still
  ''' run after any error.
  ''' </summary>
  Public Sub prcseregtime(ByVal prdname As String)
    On Error Resume Next
    Dim uZone As Integer
    uZone = GetSystemDefaultLCID()

    If prdname = "DE6" Then
      If Not SetLocaleInfo(uZone, LOCALE_SSHORTDATE, "dd/MM/yy") = 0 Then
      Else
        MsgBox("Failed")
      End If
    Else
      If Not SetLocaleInfo(uZone, LOCALE_SSHORTDATE, "MM/dd/yy") = 0 Then
      Else
        MsgBox("Failed")
      End If
    End If
    'Notifies all open windows that shortdate has been changed...

    PostMessage(HWND_BROADCAST, WM_SETTINGCHANGE, 0, 0)
  End Sub
  ''' <summary>
  ''' A reinstall sets is_Reinstall and disables the same three panels as client mode.
  ''' </summary>
  Private Sub chkReinstall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReinstall.CheckedChanged
    Dim status As Boolean = False
    If chkReinstall.Checked = True Then
      is_Reinstall = True
      status = False
    Else
      is_Reinstall = False
      status = True
    End If
    pnlBtype.Enabled = status : pnlBinfo.Enabled = status
    pnlCinfo.Enabled = status


  End Sub
  ''' <summary>
  ''' Client mode locks the order number and forces the download option on. Server mode unlocks it
  ''' and sets the download option from isManualSelection.
  ''' </summary>
  Private Sub chkClient_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClient.CheckedChanged
    If chkClient.Checked = True Then
      ServerType = "C"
      maskedOrdNo.Enabled = False
      chkDownload.Checked = True
      showStatusMessage("Browse the setup which is same as server version")
    Else
      ServerType = "S"
      maskedOrdNo.Enabled = True
      If isManualSelection Then
        chkDownload.Checked = True
      Else
        chkDownload.Checked = False
      End If
      hideStatusMessage()
    End If
  End Sub

  Private Sub cmbMacro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMacro.SelectedIndexChanged
    ' The first entry that contains the combo text as a substring wins. Each entry must split on
    ' the delimiter into at least three fields, or indexing throws.
    For I As Integer = 0 To UBound(MacroverticalList)
      If MacroverticalList(I).Contains(cmbMacro.Text) Then
        Dim Verticaldtl() As String
        Verticaldtl = Split(MacroverticalList(I), "~!@#$%")
        SamMicroVerticalList = Verticaldtl(1)
        SOLBENIA_ProductName = Verticaldtl(2)
        LoadControls()
        ' Clearing the setup path drops any setup file chosen for the previous product.
        baseSetupFilePath = ""
        cmdSelectPOS.BackgroundImage = IIf(SOLBENIA_ProductName = "DE6", My.Resources.DE_Normal, My.Resources.POS_Normal)
        Exit For
      End If
    Next
  End Sub

  Private Sub frmInstaller_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    ' Forces any pending repaint to happen immediately during a resize.
    Me.Update()
  End Sub

  Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
    ' The start button is enabled only while this box is checked.
    If CheckBox1.Checked = True Then Set_enableButton(cmdStart) Else Set_disableButton(cmdStart)
  End Sub

  Private Sub lblSAT_Click(sender As Object, e As EventArgs) Handles lblSAT.Click
    ' The hand cursor serves as the link's enabled state; with any other cursor a click does
    ' nothing.
    If lblSAT.Cursor = Cursors.Hand Then Process.Start("http://download.vendor.example/SystemAssessmentTools/EvveVo_SysAssessment.exe")
  End Sub

  Private Sub txtInstalledBy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInstalledBy.KeyPress
    ClearInlineText(txtInstalledBy)
  End Sub

  Private Sub txtInstalledBy_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtInstalledBy.MouseDown
    ClearInlineText(txtInstalledBy)
  End Sub

  Private Sub cmbInstalledby_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInstalledby.SelectedIndexChanged
    ' Only the second item shows a free-text box for the installer's name. Any other choice hides
    ' the box and clears it.
    If cmbInstalledby.SelectedIndex = 1 Then
      txtInstalledBy.Visible = True
      txtInstalledBy.Focus()
      txtInstalledBy.SelectionLength = 0
    Else
      txtInstalledBy.Visible = False
      txtInstalledBy.Text = ""
    End If
  End Sub
End Class
