' Runs the installer's external steps and reads its setup data. CallDBmanager, CallNTinstallation,
' callbackupandrestoreinstallation and CallReinstall each launch an executable under
' InstallationPath and wait for it to finish. The database step takes its result from
' localdata.ini, and the other installers take it from the process exit code. ReadSetupIni fills
' the form's lookup arrays and exclusion lists from Webinstaller.ini. SendRegistrationAck_OTP
' registers through a late-bound licence object and copies what it returns into the form's fields
' before writing the INI files. Failures are logged through WriteSetupLog, and the Boolean
' functions then return their default False.
Imports Microsoft.Win32
Imports System.Collections.Generic
Imports System.Security.Cryptography

Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

    ''Call DBmanager.EXE for CREATE NEW one
    Private Function CallDBmanager() As Boolean
        Try
            Dim iConn As Boolean
            Dim at As String = ""
            ' The command-line argument depends on the product name. For any other name the
            ' argument stays empty, so DBManager.exe is started with only a trailing space after
            ' its path.
            If SOLBENIA_ProductName = "RPOS7" Then
                at = "silent"
            ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                ' This is the first three letters of today's day name (culture dependent) in lower
                ' case, followed by the day of the month. For example, Monday the 5th gives
                ' "mon5".
                at = Mid(DateTime.Now.ToString("dddd"), 1, 3).ToLower & Now.Day
            ElseIf SOLBENIA_ProductName = "DE6" Then
                at = "Almighty"
            End If
            Me.Hide()
            doPOSTtoCRM(7, "")
            ' On reinstall the tool is started without waiting and End stops this application at
            ' once. Me.Show and the INI check below are then never reached.
            If chkReinstall.Checked = True Then
                Shell(InstallationPath & "\DBManager.exe" & " " & at, AppWinStyle.MinimizedFocus, False, -1)
                End
            Else
                WriteSetupLog("I", InstallationPath & "\DBManager.exe" & " " & at, "", "", True)
                ' Wait=True with timeout -1 blocks until DBManager.exe exits, so the INI check
                ' below reads the value it wrote.
                Shell(InstallationPath & "\DBManager.exe" & " " & at, AppWinStyle.MinimizedFocus, True, -1)

            End If
            Me.Show()
            ' Success is taken only from Dbmanagerval being "YES" in any letter case. Any other
            ' value, including an empty one, counts as failure.
            If ReadIniValue(InstallationPath & "\localdata.ini", "LOCAL", "Dbmanagerval").ToString.ToUpper = "YES" Then
                iConn = True 'is_cncted
            Else
                iConn = False 'not_cncted
                MsgBox("Sorry. DB creation is not completed successfully. Please verify the dbmanager log or contact EvveVo support center", MsgBoxStyle.Critical)
            End If
            Return iConn
        Catch ex As Exception
            ' No return value is set on this path, so the caller receives False.
            WriteSetupLog("E", ex.Message & vbNewLine & InstallationPath, "frmSetupWizard", "CallDBmanager", True)
        End Try
    End Function
    Private Function CallNTinstallation() As Boolean
        Try
            pnlInsSts.Visible = True
            pgNTinsContious.Visible = True
            ' The marquee style shows activity without progress figures, because the child
            ' installer reports none.
            pgNTinsContious.Style = ProgressBarStyle.Marquee
            pgNTinsContious.MarqueeAnimationSpeed = 50
            Set_disableButton(cmdNext)
            Dim scmd As String = "/VERYSILENT /PRODUCT=" & SOLBENIA_ProductName & " /TYPE=SERVER /BUSINESS=ENTERPRISE /norestart"
            Dim pr As Process = Process.Start(InstallationPath & "\NetTrade.exe", scmd)
            Dim pid As Integer = pr.Id
            ' This polls with DoEvents instead of WaitForExit so the form keeps painting and the
            ' marquee keeps moving while the installer runs.
            While pr.HasExited = False
                Application.DoEvents()
            End While
            ' Only exit code 0 counts as success.
            If pr.ExitCode <> 0 Then
                CallNTinstallation = False
                MsgBox("Sorry. NT Installation is not completed successfully.", MsgBoxStyle.Critical)
            Else
                CallNTinstallation = True
            End If
            pgNTinsContious.Visible = False
            Set_enableButton(cmdNext)
        Catch ex As Exception
            pgNTinsContious.Visible = False
            WriteSetupLog("E", ex.Message & vbNewLine & InstallationPath, "frmSetupWizard", "CallNTinstallation", True)
        End Try
    End Function
    Private Function callbackupandrestoreinstallation() As Boolean
        Try
            pnlConnectPlusDBrestoration.Visible = False
            pnlInsSts.Visible = True
            lblInstallInfo.Text = "Please Wait. EvveVo Datalocker Service is being installed."
            pgNTinsContious.Visible = True
            pgNTinsContious.Style = ProgressBarStyle.Marquee
            pgNTinsContious.MarqueeAnimationSpeed = 50
            Set_disableButton(cmdNext)
            ' DoEvents lets the new label text and the marquee paint before Process.Start.
            Application.DoEvents()
            Dim scmd As String = "/VERYSILENT /PRODUCT=" & SOLBENIA_ProductName
            Dim pr As Process = Process.Start(InstallationPath & "\ConnectPlusWebSync.exe", scmd)
            Dim pid As Integer = pr.Id
            While pr.HasExited = False
                Application.DoEvents()
            End While
            ' Success again means exit code 0. On either path cmdNext stays disabled after this
            ' method returns.
            If pr.ExitCode <> 0 Then
                callbackupandrestoreinstallation = False
                MsgBox("Sorry. EvveVo Datalocker Service Installation is not completed successfully.", MsgBoxStyle.Critical)
            Else
                callbackupandrestoreinstallation = True
            End If
            pgNTinsContious.Visible = False
        Catch ex As Exception
            pgNTinsContious.Visible = False
            WriteSetupLog("E", ex.Message & vbNewLine & InstallationPath, "frmSetupWizard", "callbackupandrestoreinstallation", True)
        End Try
    End Function

    Private Sub CallReinstall()
        Try
            Dim productCode As String = ""
            ' RPOS7 maps to code 91, and every other product name, including DE6, maps to 6583.
            If SOLBENIA_ProductName = "RPOS7" Then
                productCode = "91"
            Else
                productCode = "6583"
            End If
            Me.Hide()
            doPOSTtoCRM(7, "Selected reinstallation process")
            ' All parameters go as one comma-separated argument. RPOS6.5 is passed as "RPOS", and
            ' other names pass unchanged. The call waits for the tool to exit before the form is
            ' shown again.
            Shell(InstallationPath & "\RayMedi_Reinstall.exe " & productCode & ",E:\EvveVo\EvveVo" & SOLBENIA_ProductName & "\database," & baseDbName & ",.\SOLBENIA,sa,<sa-password>," & IIf(SOLBENIA_ProductName = "RPOS6.5", "RPOS", SOLBENIA_ProductName) & ",RC84 silent", AppWinStyle.MinimizedFocus, True, -1)
            Me.Show()
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "CallReinstall", True)
        End Try
    End Sub
    Sub ReadSetupIni()
        Try
            ' The INI value is converted implicitly to Integer. A non-numeric value throws, and
            ' the exception handler then skips every list after this one.
            Dim iValue As Integer = ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "SETUP", "MacroVerticalCount")
            ' The macro list uses indices 0 through the count. A count of 2 reads MV0, MV1 and
            ' MV2.
            ReDim MacroverticalList(0 To iValue)
            For li As Integer = 0 To iValue
                Dim str1 As String = ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "MACRO", "MV" & li & "")
                MacroverticalList(li) = str1
            Next

            Dim iValue1 As Integer = ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "SETUP", "VerticalCount")
            ' The vertical, GST, language and country arrays are sized 0 to the count but filled
            ' from 1. Index 0 stays Nothing, and a count of 0 leaves a single empty slot.
            ReDim verticalList(0 To iValue1)
            For li As Integer = 1 To iValue1
                Dim str2 As String = ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "VERTICAL", "V" & li & "")
                verticalList(li) = str2
            Next
            Dim iValue4 As Integer = ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "SETUP", "GstCount")
            ReDim GstList(0 To iValue4)
            ReDim GstListCode(0 To iValue4)
            For xy As Integer = 1 To iValue4
                ' Each GST entry is '#'-separated, and fields 0 and 2 are used. An entry with
                ' fewer than three fields raises IndexOutOfRange, which ends the whole read.
                Dim str1() As String = ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "GSTTERRITORY", "GST" & xy & "").Split("#"c)
                GstList(xy) = str1(0)
                GstListCode(xy) = str1(2)
            Next

            Dim iValue2 As Integer = ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "SETUP", "LanguageCount")
            ReDim LanguageList(0 To iValue2)
            For lk As Integer = 1 To iValue2
                Dim str3 As String = ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "LANGUAGE", "L" & lk & "")
                LanguageList(lk) = str3
            Next

            Dim iValue3 As Integer = ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "SETUP", "CountryCount")
            ReDim CountryList(0 To iValue3)
            For ci As Integer = 1 To iValue3
                Dim str1 As String = ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "COUNTRY", "C" & ci & "")
                CountryList(ci) = str1
            Next

            '''''''''''ONHAND Not Supported in CR Vertical list'''''''''''''
            Dim Stringtokens() As String = Split(ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "EXCLUDEVERTICALS", "CR"), ",")
            ' Split on an empty INI value still yields one empty token, so each list receives at
            ' least one entry. Add appends, so calling this method again adds duplicates.
            For i As Integer = 0 To UBound(Stringtokens)
                CRnotsupportedList.Add(Stringtokens(i).ToString)
            Next
            Stringtokens = Split(ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "EXCLUDEVERTICALS", "SR"), ",")
            For i As Integer = 0 To UBound(Stringtokens)
                SRnotsupportedList.Add(Stringtokens(i).ToString)
            Next
            Stringtokens = Split(ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "EXCLUDEVERTICALS", "SD"), ",")
            For i As Integer = 0 To UBound(Stringtokens)
                SDnotsupportedList.Add(Stringtokens(i).ToString)
            Next
            Stringtokens = Split(ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "EXCLUDEVERTICALS", "PF"), ",")
            For i As Integer = 0 To UBound(Stringtokens)
                PFnotsupportedList.Add(Stringtokens(i).ToString)
            Next
            Stringtokens = Split(ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "EXCLUDEVERTICALS", "EE"), ",")
            For i As Integer = 0 To UBound(Stringtokens)
                EEnotsupportedList.Add(Stringtokens(i).ToString)
            Next
            ' sqlversion comes from the Database key of the SETUP section.
            sqlversion = ReadIniValue(setupExePath & "\Resources\Webinstaller.ini", "SETUP", "Database")
            DTPStDt.Enabled = False
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "ReadSetupIni", True)
        End Try
    End Sub
    Private Sub Label19_Click(sender As Object, e As EventArgs) Handles Label19.Click
        Try
            Dim S As String
            ' The edition-comparison page is chosen by product name, and any name other than RPOS7
            ' or RPOS6.5 gets the last page.
            If SOLBENIA_ProductName = "RPOS7" Then
                S = "http://www.vendor.example/rpos7-compare-edition.html"
            ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                S = "http://www.vendor.example/rpos6-compare-edition.html"
            Else
                S = "http://www.vendor.example/de-compare-edition.html"
            End If
            ' The URL is passed as an argument to explorer.exe, which opens it in the default
            ' browser.
            Process.Start(New ProcessStartInfo("explorer.exe", S))
        Catch ex As Exception
            ' The method name written to the log differs from this handler's name.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "EditionCompareList", True)
        End Try
    End Sub
    Public Function SendRegistrationAck_OTP(otpStr As String) As Boolean
        Try
            ' With no connection the function only shows the message and returns its default
            ' False.
            If IsInternetOn() = False Then
                MsgBox("Internet is mandatory to proceed installation further. Kindly connect internet and try again.", MsgBoxStyle.Information)
            Else
                Dim lic = Nothing
                ' CreateObject binds by ProgID at run time, so every property and method below is
                ' resolved late. A misspelled member fails only when it is used.
                lic = CreateObject("Ray_Subscrib.clsLicence")
                lic.pApplicationPath = InstallationPath
                lic.pSAMserverPath = serverPath
                lic.pStoreServerPath = Storepath
                lic.pshopname = businessName
                lic.pEmailID = Emailid
                lic.pMobileNo = mobileNo
                lic.paddress = Address1
                lic.pSkuCode = skucode
                lic.pcity = Address2
                lic.pState = Address3
                lic.pCountry = cmbCountry.Text
                lic.pPincode = Pincode
                lic.pBusPhone = PhoneNo
                lic.pVertical = VerticalId
                ' The OTP is fixed to DEMOMODE and the licence status to 30DAYS, so this path
                ' always asks for a trial registration.
                lic.pOTP = "DEMOMODE"
                lic.pCustomerID = custId
                ' The setup file's version is sent instead of the application version when
                ' is_ihavesetup_enabled is set.
                If is_ihavesetup_enabled Then
                    lic.pVersion = setup_file_version
                Else
                    lic.pVersion = version
                End If

                lic.pFamilyCode = PFcode
                lic.pProductGroup = Prodgroup
                ' A blank installed-by box is sent as DIRECT.
                lic.pInstalledby = IIf(Trim(txtInstalledBy.Text) = "", "DIRECT", Trim(txtInstalledBy.Text))
                lic.pPeriodicCheck = "NO"
                lic.pProductLicSts = "30DAYS"
                lic.pSilentCall = True
                lic.pUKeyType = 2

                ' A True return makes the function True even when the response is not
                ' AKEYGENERATED. In that case no fields are copied and no INI files are written.
                If lic.InvokeSubscrib("regisatration_with_otp") = True Then
                    SendRegistrationAck_OTP = True
                    If lic.pSAMResponse = "AKEYGENERATED" Then
                        skucode = lic.pSkuCode
                        custId = lic.pCustomerID
                        orderno = lic.pOrderNo
                        productKey = lic.productKey
                        ActivationKey = lic.pAkey
                        InstallationType = lic.pInstallationtype
                        NCL = lic.Product_NCl
                        customerConnectPlusToken = lic.pConnectPlus_Tkn
                        FullfillMentNo = lic.Product_FulFilNum
                        ' Val reads the leading number of validupto, so "30" gives a date 30 days
                        ' after today in dd-MMM-yyyy form. A non-numeric value gives 0, which is
                        ' today.
                        Expdate = DateAdd(DateInterval.Day, Val(lic.validupto), Today).ToString("dd-MMM-yyyy")
                        GracePeriod = lic.GracePeriod
                        validupto = lic.validupto
                        LicName = lic.pLicName
                        LicType = lic.SubscriptionValue
                        CustName = lic.pCustName
                        hdd_id = lic.GetHardDiskID
                        licenseNote = lic.pLicenseNote
                        licenseurl = lic.pLicenseURL
                        licUAT = lic.pUAT
                        ' Both INI writers run only after every value returned by the licence
                        ' object has been copied into the form's fields.
                        createINI()
                        createSubscribINI()
                        lic = Nothing
                    End If
                Else
                    SendRegistrationAck_OTP = False
                    ' The server's message is shown only when it is not blank. cmdNext is then
                    ' re-enabled so the user can try again.
                    If Not Trim(lic.pErrorMessage) = "" Then
                        MsgBox(lic.pErrorMessage, MsgBoxStyle.Information, My.Application.Info.Title & " [ server response ]")
                    End If
                    lic = Nothing
                    cmdNext.Enabled = True
                End If

            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "SendRegistrationAck", True)
        End Try
    End Function
End Class
