' Collects the installer wizard's choices and turns them into files and server calls. Text boxes
' and combo boxes copy their values into shared fields and recolour their labels when they are
' emptied. LoadControls builds one radio button per vertical at run time, and each click routes
' through verticalSelection into editionVSvertical, which clears an edition that the chosen
' vertical does not allow. createSubscribINI writes the encrypted license file and the unins.ini
' identity pair, and assigns Md5Obj, which UpdateReinsSts later needs to rebuild the same identity
' for its server request.
Option Explicit On
Imports System.ServiceProcess
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Security.Principal
Imports System.IO

Imports log4net
Imports log4net.Config
Imports System.Net.Mail
Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' If a default vertical is set, it replaces the current selection first. webinstallerdemo.ini
    ''' is then recreated in the application's own folder, not under InstallationPath, with four
    ''' keys in its details section.
    ''' </summary>
    Sub createDemoINI()
        ' In VB, comparing with Nothing tests against the type's default value, so an empty or
        ' default defVerticalId counts as no default and keeps the user's choice.
        If defVerticalId <> Nothing Then
            VerticalId = defVerticalId
            VerticalName = defVerticalName
        End If
        Dim filename As String
        If Not (Directory.Exists(InstallationPath & "\Binn")) Then
            Directory.CreateDirectory(InstallationPath & "\Binn")
        End If
        filename = AppDomain.CurrentDomain.BaseDirectory & "webinstallerdemo.ini"
        ' Deleting the file first means no section or key from an earlier run survives next to the
        ' four written below.
        If File.Exists(filename) Then
            File.Delete(AppDomain.CurrentDomain.BaseDirectory & "webinstallerdemo.ini")
        End If
        WriteIniValue(AppDomain.CurrentDomain.BaseDirectory & "webinstallerdemo.ini", "details", "custid", custId)
        WriteIniValue(AppDomain.CurrentDomain.BaseDirectory & "webinstallerdemo.ini", "details", "verticalid", VerticalId)
        WriteIniValue(AppDomain.CurrentDomain.BaseDirectory & "webinstallerdemo.ini", "details", "installedby", txtInstalledBy.Text)
        WriteIniValue(AppDomain.CurrentDomain.BaseDirectory & "webinstallerdemo.ini", "details", "verticalname", VerticalName)

    End Sub
    ''' <summary>
    ''' Each of the five lists holds vertical ids that do not support one edition code. For example,
    ''' if VerticalId is in SRnotsupportedList and EditionValue is "SR", the edition and enbvalue
    ''' are cleared. If VerticalId is only in CRnotsupportedList while the edition is "SR", nothing
    ''' changes. Only the CR case shows a status message.
    ''' </summary>
    Private Sub editionVSvertical()
        If CRnotsupportedList.IndexOf(VerticalId) <> -1 Then
            If EditionValue = "CR" Then
                showStatusMessage("Cash register edition not supported for selected vertical")
                EditionValue = ""
                enbvalue = Nothing
            End If

        End If
        If SRnotsupportedList.IndexOf(VerticalId) <> -1 Then
            If EditionValue = "SR" Then
                EditionValue = ""
                enbvalue = Nothing
            End If

        End If
        If SDnotsupportedList.IndexOf(VerticalId) <> -1 Then
            If EditionValue = "SD" Then
                EditionValue = ""
                enbvalue = Nothing
            End If

        End If
        If PFnotsupportedList.IndexOf(VerticalId) <> -1 Then
            If EditionValue = "PF" Then
                EditionValue = ""
                enbvalue = Nothing
            End If

        End If
        If EEnotsupportedList.IndexOf(VerticalId) <> -1 Then
            If EditionValue = "EE" Then
                EditionValue = ""
                enbvalue = Nothing
            End If

        End If
    End Sub
    ''' <summary>
    ''' Writes Subscrib.ini as plain "Key-value" lines, with only the value passed through
    ''' fnencrypt, so key names stay readable. It then writes unins.ini with an identity string and
    ''' its hash.
    ''' </summary>
    Public Sub createSubscribINI()
        Try
            Dim intFN As Integer
            Dim tmp As String
            ' FreeFile returns an unused file number; OpenMode.Output creates the file or
            ' truncates an existing one.
            intFN = FreeFile()
            FileOpen(intFN, InstallationPath & "\Subscrib.ini", OpenMode.Output)
            PrintLine(intFN, "ShopName-" & fnencrypt(businessName))
            PrintLine(intFN, "OrderNo-" & fnencrypt(orderno))
            PrintLine(intFN, "ncl-" & fnencrypt(NCL))
            PrintLine(intFN, "FullfillmentNo-" & fnencrypt(FullfillMentNo))
            PrintLine(intFN, "subscriptionvalue-" & fnencrypt(LicType))
            PrintLine(intFN, "ValidUpto-" & fnencrypt(validupto))
            PrintLine(intFN, "GracePeriod-" & fnencrypt(GracePeriod))
            PrintLine(intFN, "ProductKey-" & fnencrypt(productKey))
            PrintLine(intFN, "ActivationKey-" & fnencrypt(ActivationKey))
            PrintLine(intFN, "LicName-" & fnencrypt(LicName))
            PrintLine(intFN, "Productcode-" & fnencrypt(skucode))
            PrintLine(intFN, "CustId-" & fnencrypt(custId))
            PrintLine(intFN, "Hddid-" & fnencrypt(hdd_id))
            PrintLine(intFN, "LicenseNote-" & fnencrypt(licenseNote))
            PrintLine(intFN, "LicenseURL-" & fnencrypt(licenseurl))
            PrintLine(intFN, "UAT-" & fnencrypt(licUAT))
            PrintLine(intFN, "api_token-" & fnencrypt(customerConnectPlusToken))
            PrintLine(intFN, "Test Message")
            FileClose(intFN)
            If FileIO.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\unins.ini") Then
                FileIO.FileSystem.DeleteFile(My.Application.Info.DirectoryPath & "\unins.ini")
            End If
            intFN = Nothing
            intFN = FreeFile()
            ' Example: orderno "AB-12-34" with skucode "X9" gives tmp "AB1234X9"; eidendity is the
            ' upper-case hex MD5 digest of that string.
            tmp = Replace(orderno, "-", "") & skucode
            ' Md5Obj is assigned here and reused by UpdateReinsSts, so that method depends on this
            ' one having run.
            Md5Obj = New MD5
            FileOpen(intFN, InstallationPath & "\unins.ini", OpenMode.Output)
            PrintLine(intFN, "[UNI]")
            PrintLine(intFN, "idendity=" + tmp)
            PrintLine(intFN, "eidendity=" + UCase(Md5Obj.DigestStrToHexStr(tmp)))
            FileClose(intFN)

        Catch ex As Exception
            ' Failures are logged and swallowed, so callers carry on even if one of the files was
            ' not written.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "createSubscribINI", True)
        End Try
    End Sub
    ''' <summary>
    ''' Writes auth.CFG with an [INFO] section whose two values are the rebranded vertical and
    ''' edition names, passed through getBlowFishValue in "E" mode.
    ''' </summary>
    Public Sub CreateAuthCFG()
        Try
            Dim intFN As Integer
            intFN = FreeFile()
            FileOpen(intFN, InstallationPath & "\auth.CFG", OpenMode.Output)
            PrintLine(intFN, "[INFO]", "")
            PrintLine(intFN, "AProdName" & "=" & getBlowFishValue("E", RebrandVerticalName))
            PrintLine(intFN, "SolutionName" & "=" & getBlowFishValue("E", RebrandEditionName))
            FileClose(intFN)
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "createSubscribINI", True)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the same identity pair that createSubscribINI writes to unins.ini: the order number
    ''' with dashes removed plus the sku code, and its upper-case MD5 hex. It sends both in a GET to
    ''' the server's license_automation.php with purpose inactive_last_backup. The parameters shadow
    ''' the like-named fields. If Md5Obj is still Nothing, the resulting exception is caught and
    ''' logged.
    ''' </summary>
    Private Sub UpdateReinsSts(ByVal orderno As String, ByVal skucode As String)
        Try
            Dim tmp As String
            tmp = Replace(orderno, "-", "") & skucode
            Dim idendity = UCase(Md5Obj.DigestStrToHexStr(tmp))
            WebRequest_overrided(serverPath + "/license_module/license_automation.php" + "?purpose=inactive_last_backup" + "&idendity=" + tmp + "&eidendity=" + idendity + "&initiated_by=admin", "GET", "", "")
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "UpdateReinsSts", True)
        End Try
    End Sub

    ''' <summary>
    ''' businessName is later encrypted into Subscrib.ini as ShopName.
    ''' </summary>
    Private Sub txtBusName_TextChanged(sender As Object, e As EventArgs)
        businessName = txtBusName.Text
    End Sub

    Private Sub txtVATTin_TextChanged(sender As Object, e As EventArgs)
        VATTinno = txtVATTin.Text
    End Sub

    Private Sub TxtAddress1_TextChanged(sender As Object, e As EventArgs)
        Address1 = TxtAddress1.Text
    End Sub


    Private Sub TxtAddress2_TextChanged(sender As Object, e As EventArgs)
        Address2 = TxtAddress2.Text
    End Sub

    Private Sub TxtPincode_TextChanged(sender As Object, e As EventArgs)
        Pincode = TxtPincode.Text
    End Sub

    ''' <summary>
    ''' Keeps DefUserName in step with the box on every keystroke.
    ''' </summary>
    Private Sub txtuserNAme_TextChanged(sender As Object, e As EventArgs) Handles txtuserNAme.TextChanged
        DefUserName = txtuserNAme.Text
    End Sub

    ''' <summary>
    ''' UserPwd holds the typed password as plain text on every change.
    ''' </summary>
    Private Sub txtpwd_TextChanged(sender As Object, e As EventArgs) Handles txtpwd.TextChanged
        UserPwd = txtpwd.Text
    End Sub

    ''' <summary>
    ''' Rebuilds the vertical radio buttons only when loadedVerticalList differs from
    ''' SamMicroVerticalList, so repeat calls with the same list keep the user's selection. It then
    ''' refills the country and GST lists, and the outlet list for HQ kits.
    ''' </summary>
    Public Sub LoadControls()
        Try

            panelOutletInfo.Visible = False
            cmbOutlet.Visible = False
            refreshPic.Visible = False
            lblChooseOutlet.Visible = False
            If loadedVerticalList <> SamMicroVerticalList Then
                loadedVerticalList = SamMicroVerticalList
                VerticalId = Nothing
                VerticalName = ""
                Dim count5 As Integer
                Dim i As Integer
                ' inc_ver is one past the last button added, so this loop removes every button
                ' from the previous build before the counter resets.
                count5 = inc_ver
                For i = 0 To count5
                    Me.pnlVertical.Controls.Remove(Dyn_RadioButton(i))
                Next
                ' The layout starts at x 20, y 30 with a one-row panel of height 64; inc_ver
                ' restarts at 1, leaving slot 0 unused.
                Xpos_vertical = 20
                Ypos_vertical = 30
                Me.pnlVertical.Height = 64
                inc_ver = 1
                For k As Integer = 1 To verticalList.Count - 1
                    ' Each entry is split on the delimiter into an id (result(0)), used as the
                    ' button Name, and a display text (result(1)). Entry 0 of verticalList is
                    ' skipped.
                    Dim result() As String = Split(verticalList(k), "~!@#$%")
                    If IsitBelongsToMacroVetical(result(0)) Then
                        Dyn_RadioButton(inc_ver) = New RadioButton
                        ' Buttons sit 220 px apart, at x 20, 240, 460 and 680. After the fourth, x
                        ' becomes 900, so the fifth wraps to x 20 one row lower, and the panel
                        ' grows by 25.
                        If Xpos_vertical > 700 Then
                            Xpos_vertical = 20
                            Ypos_vertical = Ypos_vertical + 25
                            Me.pnlVertical.Height = Me.pnlVertical.Height + 25
                        End If
                        Dyn_RadioButton(inc_ver).Name = result(0)
                        Dyn_RadioButton(inc_ver).Location = New System.Drawing.Point(Xpos_vertical, Ypos_vertical)
                        Dyn_RadioButton(inc_ver).Text = result(1)
                        Dyn_RadioButton(inc_ver).Size = New System.Drawing.Size(210, 25)
                        Dyn_RadioButton(inc_ver).ForeColor = Color.FromArgb(79, 86, 100)
                        Dyn_RadioButton(inc_ver).Font = New System.Drawing.Font("Verdana", 7.75!, System.Drawing.FontStyle.Regular)
                        pnlVertical.Controls.Add(Dyn_RadioButton(inc_ver))
                        ' verticalSelection reads the clicked button's Name and Text as the
                        ' vertical id and name.
                        AddHandler Dyn_RadioButton(inc_ver).Click, AddressOf verticalSelection
                        Xpos_vertical = Xpos_vertical + 220
                        inc_ver = inc_ver + 1
                    End If
                Next
                ' inc_ver still 1 means no vertical passed IsitBelongsToMacroVetical.
                If inc_ver = 1 Then
                    lblVerticalWarning.TextAlign = ContentAlignment.MiddleCenter
                    lblVerticalWarning.Visible = True
                    lblVerticalWarning.Text = "Sorry! Non supported vertical is mapped for you in our CRM. Please contact EvveVo team and correct it."

                Else
                    lblVerticalWarning.Visible = False
                End If
                cmbCountry.Items.Clear()
                ' CountryList and GstList are read from index 1, so combo index i matches list
                ' index i+1, which cmbGSTTer_SelectedIndexChanged relies on.
                For p As Integer = 1 To CountryList.Count - 1
                    cmbCountry.Items.Add(CountryList(p))
                Next

                cmbGSTTer.Items.Clear()
                For p As Integer = 1 To GstList.Count - 1
                    cmbGSTTer.Items.Add(GstList(p))
                Next

                ' Exactly one button was added, so it is selected automatically and checked
                ' against the edition.
                If inc_ver = 2 Then
                    Dyn_RadioButton(1).Checked = True
                    VerticalId = Dyn_RadioButton(1).Name
                    VerticalName = Dyn_RadioButton(1).Text
                    editionVSvertical()
                End If
            End If
            If IsHqKit = True Then
                framEditiontype.Visible = False
                ' This tests the selection before the list is cleared below, so the info panel
                ' reflects the previous outlet choice.
                If cmbOutlet.SelectedIndex <> -1 Then
                    panelOutletInfo.Visible = True
                End If
                cmbOutlet.Visible = True
                refreshPic.Visible = True
                lblChooseOutlet.Visible = True
                cmbOutlet.Items.Clear()
                ' Iterates over outletId.Count - 1 names. For example, four outlet ids add names 0
                ' through 2.
                For k As Integer = 0 To outletId.Count - 2
                    cmbOutlet.Items.Add(outletName(k).ToString)
                Next

            End If
            ' Setting Text to a matching item selects it, which runs
            ' cmbCountry_SelectedIndexChanged and sets the start date.
            cmbCountry.Text = "India"
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "LoadControls", True)
        End Try
    End Sub

    Private Sub txtCustId_DoubleClick(sender As Object, e As EventArgs) Handles txtCustId.DoubleClick
        txtCustId.ReadOnly = False
    End Sub

    ''' <summary>
    ''' The trimmed id is stored in both StrSetupCustId and CorpCustId.
    ''' </summary>
    Private Sub txtCustId_TextChanged(sender As Object, e As EventArgs) Handles txtCustId.TextChanged
        StrSetupCustId = txtCustId.Text.Trim
        CorpCustId = txtCustId.Text.Trim
    End Sub

    Private Sub Label21_Click(sender As Object, e As EventArgs) Handles lblMoreVertical.Click
        pnlverticallist.Visible = True
        Set_enableButton(bntAddVertical)

    End Sub
    ''' <summary>
    ''' Disables the button with black text, using clrEnable as its back colour.
    ''' </summary>
    Public Sub Set_disableButton(ByVal btn As Button)
        btn.BackColor = clrEnable
        btn.ForeColor = System.Drawing.Color.Black
        btn.Enabled = False
    End Sub
    ''' <summary>
    ''' Shows and enables the button with white text on clrdisable.
    ''' </summary>
    Public Sub Set_enableButton(ByVal btn As Button)
        btn.Visible = True
        btn.BackColor = clrdisable
        btn.ForeColor = Color.White
        btn.Enabled = True
    End Sub
    ''' <summary>
    ''' Live mode shows the order-number and download controls. Demo mode hides them, unchecks
    ''' download and enables Start. If neither radio button is checked, nothing changes.
    ''' </summary>
    Public Sub EvaluationModeSelection()
        Try
            If RbGOLive.Checked Then
                EvaluationMode = "live"
                chkordno.Visible = True
                maskedOrdNo.Visible = True
                chkDownload.Visible = True
                pnlOrderno.Visible = True
                ' Employees and partners get CheckBox1 ticked automatically.
                If customerType = "EMPLOYEE" Or customerType = "PARTNER" Then
                    CheckBox1.Checked = True
                End If

                If chkDownload.Checked Then
                    cmdSelectPOS.Visible = True
                End If

                ' The SQL button appears only when download is ticked and sqlinstalled still holds
                ' its default value.
                If chkDownload.Checked And sqlinstalled = Nothing Then
                    cmdSelectSQL.Visible = True
                End If
            ElseIf Rbdemomode.Checked Then
                EvaluationMode = "demo"
                chkordno.Visible = False
                maskedOrdNo.Visible = False
                chkDownload.Checked = False
                chkDownload.Visible = False
                pnlOrderno.Visible = False
                grpSAT.Visible = False
                cmdSelectPOS.Visible = False
                cmdSelectSQL.Visible = False
                Set_enableButton(cmdStart)
            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "EvaluationModeSelection", True)
        End Try
    End Sub

    ''' <summary>
    ''' Shared Click handler for the dynamic vertical buttons. It clears any status message before
    ''' re-running the edition check.
    ''' </summary>
    Sub verticalSelection(sender As Object, e As EventArgs)
        hideStatusMessage()
        Dim selectedControl As Control = DirectCast(sender, Control)
        VerticalId = selectedControl.Name
        VerticalName = selectedControl.Text
        editionVSvertical()
    End Sub

    ''' <summary>
    ''' Required-field cue: a non-empty box restores the normal label colour, and an empty one
    ''' switches it to clrempty. The handlers below for TIN, address, pincode, mobile and email
    ''' follow the same pattern.
    ''' </summary>
    Private Sub txtBusName_TextChanged_1(sender As Object, e As EventArgs) Handles txtBusName.TextChanged
        If txtBusName.Text <> "" Then
            lblBusinessname.ForeColor = Color.FromArgb(79, 86, 100)
        Else
            lblBusinessname.ForeColor = clrempty
        End If
    End Sub

    ''' <summary>
    ''' Only a 15-character number is used. Its first two characters are the state code, and Val
    ''' drops a leading zero, so "07" becomes "7" while "10" stays "10". A code found in GstListCode
    ''' selects the state name at the same index in GstList, and India as the country.
    ''' </summary>
    Private Sub txtVATTin_Leave(sender As Object, e As EventArgs) Handles txtVATTin.Leave
        Dim number As String = txtVATTin.Text
        Dim res As String
        If number <> "" Then
            If number.Length = 15 Then
                res = number.Substring(0, 2)
                If res.Contains("0") Then
                    res = Val(res).ToString
                End If
                Dim GeIndex As Integer = Array.IndexOf(GstListCode, res)
                If GeIndex <> -1 Then
                    cmbGSTTer.SelectedIndex = cmbGSTTer.FindString(GstList(GeIndex))
                    cmbCountry.SelectedIndex = cmbCountry.FindString("India")
                End If
            End If
        End If

    End Sub

    Private Sub txtVATTin_TextChanged_1(sender As Object, e As EventArgs) Handles txtVATTin.TextChanged
        If txtVATTin.Text <> "" Then
            lblTinNo.ForeColor = Color.FromArgb(79, 86, 100)
        Else
            lblTinNo.ForeColor = clrempty
        End If
    End Sub


    ''' <summary>
    ''' A quote or double quote is replaced by ChrW(0) and a message is shown; any other key clears
    ''' the message.
    ''' </summary>
    Private Sub TxtFields_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = "'" OrElse e.KeyChar = """" Then
            e.KeyChar = ChrW(0)
            showStatusMessage("Special characters like ' and " & Chr(34) & " are not allowed")
        Else
            hideStatusMessage()
        End If
    End Sub

    Private Sub TxtAddress1_TextChanged_1(sender As Object, e As EventArgs) Handles TxtAddress1.TextChanged
        If TxtAddress1.Text <> "" Then
            lblAddress.ForeColor = Color.FromArgb(79, 86, 100)
        Else
            lblAddress.ForeColor = clrempty
        End If
    End Sub

    Private Sub TxtPincode_TextChanged_1(sender As Object, e As EventArgs) Handles TxtPincode.TextChanged
        If TxtPincode.Text <> "" Then
            lblPincode.ForeColor = Color.FromArgb(79, 86, 100)
        Else
            lblPincode.ForeColor = clrempty
        End If
    End Sub

    Private Sub Txtmobile_TextChanged_1(sender As Object, e As EventArgs) Handles Txtmobile.TextChanged
        If Txtmobile.Text <> "" Then
            lblContactNo.ForeColor = Color.FromArgb(79, 86, 100)
        Else
            lblContactNo.ForeColor = clrempty
        End If
    End Sub


    ''' <summary>
    ''' For India, the start date is April 1 of the current financial year. In month 2 of year Y it
    ''' becomes April 1 of Y-1; in month 5 it becomes April 1 of Y. For other countries, it is
    ''' January 1 of the current year and the picker ends up editable.
    ''' </summary>
    Private Sub cmbCountry_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCountry.SelectedIndexChanged
        If cmbCountry.Text <> "" Then
            lblcountry.ForeColor = Color.FromArgb(79, 86, 100)
        Else
            lblcountry.ForeColor = clrempty
        End If
        If cmbCountry.Text.ToUpper = "INDIA" Then
            cmbGSTTer.Visible = True
            lblstategst.Visible = True
            If Month(Today) < 4 Then
                DTPStDt.Value = New Date(Year(Today) - 1, 4, 1)
            Else
                DTPStDt.Value = New Date(Year(Today), 4, 1)
            End If
            DTPStDt.Enabled = False
        Else
            cmbGSTTer.Visible = False
            lblstategst.Visible = False
            DTPStDt.Value = New Date(Year(Today), 1, 1)
            DTPStDt.Enabled = False

            DTPStDt.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Combo index i maps to GstListCode(i + 1) because the combo was filled from list index 1.
    ''' gstTeritory is updated even when the text is empty.
    ''' </summary>
    Private Sub cmbGSTTer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbGSTTer.SelectedIndexChanged
        If cmbGSTTer.Text <> "" Then
            cmbGSTTer.ForeColor = Color.FromArgb(79, 86, 100)
            GstState = cmbGSTTer.Text
            GstStateCode = GstListCode(cmbGSTTer.SelectedIndex + 1)
        Else
            cmbGSTTer.ForeColor = clrempty
        End If
        gstTeritory = cmbGSTTer.Text
    End Sub

    Private Sub txtEmail_TextChanged_1(sender As Object, e As EventArgs) Handles txtEmail.TextChanged
        If txtEmail.Text <> "" Then
            lblEmail.ForeColor = Color.FromArgb(79, 86, 100)
        Else
            lblEmail.ForeColor = clrempty
        End If
    End Sub


End Class
