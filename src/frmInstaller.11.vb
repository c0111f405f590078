Imports System.ServiceProcess
Imports System.text
Imports System.Windows.Forms
Imports Microsoft.SqlServer
Imports System.Data.SqlClient
Imports System.Xml
Imports Microsoft.Win32
Imports Ionic.Zip
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Security.AccessControl
Imports System.Management

Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form


    Public Function getCustIdinfo() As Boolean
        getCustIdinfo = False
        Try
            If IsInternetOn() = False Then
                getCustIdinfo = False
                MsgBox("Internet is mandatory to proceed installation further. Kindly connect internet and try again.", MsgBoxStyle.Information)
                WriteSetupLog("I", "Internet is mandatory to proceed installation further. Kindly connect internet and try again.", "", "", True)
                Exit Function
            End If
            ' Strips the dots from the shared WiVersion field in place (for example "7.1.2"
            ' becomes "712"), so later uses of WiVersion in this run see the dot-free form, and a
            ' repeated call leaves it unchanged.
            WiVersion = WiVersion.Replace(".", "").Trim()
            ' Asks the license server for the customer's record, keyed by StrSetupCustId; the
            ' reply is expected to be XML unless it starts with "error".
            Dim Nodeval As String = WebRequest_overrided(serverPath & "/license_module/license_automation.php?purpose=cust_info&cust_id=" & StrSetupCustId & "&pcode=516&version=" & WiVersion, "POST", "", "")
            ' The reply is HTML-decoded before parsing, so markup that arrives entity-encoded can
            ' still be loaded as XML.
            Nodeval = System.Web.HttpUtility.HtmlDecode(Nodeval)
            ' A server-side error reply is only logged, in lower case, and the function returns
            ' False without showing the user a message.
            If Nodeval.ToString.StartsWith("error") Then
                WriteSetupLog("E", Nodeval.ToString.ToLower(), "frmInstaller", "getCustIdinfo", True)
                Exit Function
            End If
            cmn_xd.LoadXml(Nodeval)
            ' An empty ERROR_CODE means the lookup succeeded; any other value sends control to the
            ' Else branch, which shows ERROR_MESSAGE.
            If getXMLValue("ERROR_CODE") = "" Then
                customerType = getXMLValue("TYPE").ToString.ToUpper
                CustName = getXMLValue("BUSINESS_NAME")
                businessName = CustName
                mobileNo = getXMLValue("MOBILE_NO")
                Emailid = getXMLValue("EMAIL")
                SamMicroVerticalList = getXMLValue("VERTICAL_ID")
                KIT_Based = getXMLValue("KIT_BASED")
                customerLicenseType = getXMLValue("USER_TYPE")
                customerOrderNo = getXMLValue("ORDER_NO")
                customerConnectPlusToken = getXMLValue("CONNECT_PLUS_TOKEN")
                leadSts = getXMLValue("LEAD_STATUS")
                customerCountry = getXMLValue("COUNTRY")
                ' A non-blank restore token only marks the customer as a restore candidate here;
                ' the flag is settled later from the restore client's answer.
                If customerConnectPlusToken.Trim.Length <> 0 Then
                    isconnectplus_restore = True
                Else
                    isconnectplus_restore = False
                End If
                If isconnectplus_restore Then
                    ' Loops until the registry reports a framework version above 452; for example
                    ' "4.5.2" becomes 452, so the downloader dialog opens and the check runs again
                    ' after it closes.
                    While True
                        Dim frameworkversion As String = modCommon.GetVersionFromRegistry().Replace(".", "")
                        WriteSetupLog("I", "DotNet Version : " + frameworkversion, "", "", True)
                        If CDbl(frameworkversion) <= 452 Then
                            Me.Hide()
                            Dim updateoffline As New frmDownloader(".Net FrameWork 4.5.2 is required for EvveVo Datalocker. It will be downloaded and installed", ".Net FrameWork 4.5.2", "http://download.evvevo.example/UAT/FW_upgrade4.5/FrameWorkUpgrade_UI.exe", "/verysilent")
                            updateoffline.ShowDialog()
                            MyBase.Show()
                        Else
                            Exit While
                        End If
                    End While
                End If
                Dim xnL As XmlNodeList
                Dim xmlLst As XmlNodeList
                Dim prdlist As XmlNodeList
                xnL = cmn_xd.GetElementsByTagName("OUTLET")
                ' IsHqKit is only ever set to True here; when no OUTLET elements exist it keeps
                ' whatever value it already had.
                If xnL.Count > 0 Then
                    IsHqKit = True

                    ' ReDim takes an upper bound, so three outlets give arrays indexed 0 to 3; the
                    ' loop further down fills indexes 0 to 2.
                    ReDim outletAddr(xnL.Count)
                    ReDim outletId(xnL.Count)
                    ReDim outletName(xnL.Count)
                    ReDim outletLocation(xnL.Count)
                    ReDim outletEdition(xnL.Count)
                    ReDim outletMob(xnL.Count)
                    ReDim outletEmail(xnL.Count)
                    ReDim outletOrderNo(xnL.Count)

                End If

                xmlLst = cmn_xd.GetElementsByTagName("OUTLET_DETAILS")
                ' When several OUTLET_DETAILS elements exist, HQURL ends up holding the value from
                ' the last one.
                For Each xn10 As XmlNode In xmlLst
                    HQURL = xn10.Attributes.GetNamedItem("HQ_URL").Value
                Next
                prdlist = cmn_xd.GetElementsByTagName("PRODUCT")
                Dim prdindex As Integer = 0
                ' Every listed attribute must be present on each PRODUCT. GetNamedItem returns
                ' Nothing for a missing attribute, so reading .Value throws, and the outer Catch
                ' then makes the function return False.
                For Each xn1 As XmlNode In prdlist

                    tmpProdName(prdindex) = CStr(xn1.Attributes.GetNamedItem("NAME").Value)
                    tmpVersion(prdindex) = CStr(xn1.Attributes.GetNamedItem("VERSION").Value)
                    tmpstableVersion(prdindex) = CStr(xn1.Attributes.GetNamedItem("STABLE_VERSION").Value)
                    tmpFcode(prdindex) = CStr(xn1.Attributes.GetNamedItem("FCODE").Value)
                    tmpPGroup(prdindex) = CStr(xn1.Attributes.GetNamedItem("GROUP").Value)
                    tmpsetupLink(prdindex) = CStr(xn1.Attributes.GetNamedItem("SETUP").Value)
                    tmpsampleDBLink(prdindex) = CStr(xn1.Attributes.GetNamedItem("SAMPLE_DB").Value)
                    tmpstablesetupLink(prdindex) = CStr(xn1.Attributes.GetNamedItem("STABLE_SETUP").Value)
                    tmpstablesampleDBLink(prdindex) = CStr(xn1.Attributes.GetNamedItem("STABLE_SAMPLE_DB").Value)
                    tmpPrdAlias(prdindex) = CStr(xn1.Attributes.GetNamedItem("ALIAS").Value)
                    tmprcmsetup(prdindex) = CStr(xn1.Attributes.GetNamedItem("RCM_SETUP").Value)

                    prdindex += 1


                Next
                ''basic details assignment Value
                Dim temp_outlet As Integer = 0
                ' Fills the outlet arrays in document order, so index k describes the k-th OUTLET
                ' element; the same missing-attribute rule as for products applies.
                For Each xn As XmlNode In xnL
                    outletId(temp_outlet) = CStr(xn.Attributes.GetNamedItem("OUTLET_ID").Value)
                    outletName(temp_outlet) = CStr(xn.Attributes.GetNamedItem("NAME").Value)
                    outletLocation(temp_outlet) = CStr(xn.Attributes.GetNamedItem("LOCATION").Value)
                    outletEdition(temp_outlet) = CStr(xn.Attributes.GetNamedItem("EDITION").Value)
                    outletAddr(temp_outlet) = CStr(xn.Attributes.GetNamedItem("ADDRESS").Value)
                    outletMob(temp_outlet) = CStr(xn.Attributes.GetNamedItem("MOBILE").Value)
                    outletEmail(temp_outlet) = CStr(xn.Attributes.GetNamedItem("EMAIL").Value)
                    outletOrderNo(temp_outlet) = CStr(xn.Attributes.GetNamedItem("ORDER_NO").Value)
                    temp_outlet += 1

                Next
                ' Only CUSTOMER records make the first PRODUCT the active product and run
                ' INIT_VALUES. For other types, the product fields used below keep their earlier
                ' values.
                If customerType.ToUpper = "CUSTOMER" Then
                    SOLBENIA_ProductName = tmpProdName(0)
                    version = tmpVersion(0)
                    PFcode = tmpFcode(0)
                    Prodgroup = tmpPGroup(0)
                    SetupLink = tmpsetupLink(0)
                    SmampleDBLink = tmpsampleDBLink(0)
                    ProductAlias = tmpPrdAlias(0)
                    RcmSetupLink = tmprcmsetup(0)
                    INIT_VALUES()

                End If
                custId = StrSetupCustId

                If customerConnectPlusToken.Trim.Length <> 0 Then
                    ' "##PROD##".ToLower() yields "##prod##", so the placeholder in
                    ' websyncServerpath is replaced only if it is written in lower case.
                    connectServerpath = connectServerpath.Replace("#CUSTID#", custId)
                    websyncServerpath = websyncServerpath.Replace("##PROD##".ToLower(), ProductAlias.ToLower())
                    Dim backupExecuter As ConnectPlusRestore.clsRestore = New ConnectPlusRestore.clsRestore(ProductAlias, custId, customerConnectPlusToken, connectServerpath, websyncServerpath, cp_env)
                    Dim backupinfo As Dictionary(Of String, String) = New Dictionary(Of String, String)
                    backupinfo = backupExecuter.getLastSyncStatus()
                    ' A server error from the restore status check ends the whole process with
                    ' End, right after the message box is closed.
                    If backupinfo.ContainsKey("error") Then
                        MsgBox("EvveVo Datalocker server response " + backupinfo("error"))
                        End
                    End If
                    ' Restore is only offered when the server confirms that a backup exists;
                    ' otherwise the token alone does not enable it.
                    If backupExecuter.is_backup_available = False Then
                        isconnectplus_restore = False
                    Else
                        isconnectplus_restore = True
                    End If
                Else
                    isconnectplus_restore = False
                End If

                Dim sampath As String = serverPath & "/license_module/get_latest_version_url.php?"
                ' Uses the product code and version chosen above to ask for the latest-version
                ' URL; the reply is parsed as JSON, and a parse failure lands in the Catch.
                Dim tmp_request As String = WebRequest_overrided(sampath & "customer_id=" & custId & "&product_code=" & PFcode & "&version=" & version, "GET", "", "")
                WriteSetupLog("I", "sam response : " & tmp_request, "frmBrowseDb", "", True)
                Dim parsed_string As JObject = JsonConvert.DeserializeObject(Of JObject)(tmp_request)
                ' The web reporter link is kept only when the status is "success", the install is
                ' not in client mode, and ServerType is not "C". In every other case the server
                ' message is just logged.
                If CStr(parsed_string.SelectToken("status")) = "success" And ClientMode = False And ServerType <> "C" Then
                    web_ReporterLink = parsed_string.SelectToken("web_reporter_path").ToString()
                    WriteSetupLog("I", "Web Reporter Link " & web_ReporterLink, "frmBrowseDb", "form loading", True)
                Else
                    Dim sam_msg As String = CStr(parsed_string.SelectToken("message"))
                    WriteSetupLog("I", "Sam status " & sam_msg, "frmBrowseDb", "form loading", True)
                End If
                ' This True is provisional: the result is reset at the contact check below, so the
                ' final value depends on whether the typed contact matches.
                getCustIdinfo = True

            Else
                MsgBox(getXMLValue("ERROR_MESSAGE"))
                ' When the error message mentions the download site, the web installer is launched
                ' and the current process ends.
                If getXMLValue("ERROR_MESSAGE").ToString().Contains("download.evvevo.example") Then
                    Process.Start("http://download.evvevo.example/WebInstaller/webinstaller.exe")
                    End
                End If
                getCustIdinfo = False
                Exit Function
            End If

            If Trim(Emailid) = "" Then
                MsgBox("Email id is mandatory. Please update your email id with EvveVo and try again", MsgBoxStyle.Information)
                getCustIdinfo = False
                Exit Function
            End If
            ' Refuses a CUSTOMER whose active product name is "DE", after trimming.
            If Trim(SOLBENIA_ProductName) = "DE" And customerType = "CUSTOMER" Then
                MsgBox("Sorry. As of now we are not supporting " & SOLBENIA_ProductName & " .Please try to install with RPOS7 supported verticals", MsgBoxStyle.Information)
                getCustIdinfo = False
                Exit Function
            End If
            If Trim(getXMLValue("VERTICAL_NAME") <> "") Then
                RebrandVerticalName = getXMLValue("VERTICAL_NAME")
            End If

            If KIT_Based = "Y" Then
                Dim tmpKitType As String = getXMLValue("KIT_TYPE")
                ' A kit type of RCM, in any case, is shown as "chain"; any other kit type is used
                ' exactly as received.
                RebrandEditionName = IIf(tmpKitType.ToString().ToUpper() = "RCM", "chain", tmpKitType)
            End If
            ' From here on, the result depends only on whether the text in txtContactinfo matches
            ' one of the registered mobile numbers or email addresses.
            getCustIdinfo = False
            Dim splitedString() As String
            ' mobileNo may hold several comma-separated numbers. On a match it is narrowed to that
            ' one trimmed number; the loop keeps running, so a later identical entry changes
            ' nothing.
            splitedString = Split(mobileNo, ",")
            Dim i As Integer
            For i = 0 To UBound(splitedString)
                If splitedString(i).ToString().Trim() = txtContactinfo.Text.Trim() Then
                    mobileNo = splitedString(i).ToString().Trim()

                    getCustIdinfo = True

                End If
            Next
            Dim splitedmailString() As String
            splitedmailString = Split(Emailid, ",")
            Dim m As Integer
            ' Each pass overwrites Emailid with the current trimmed entry. With a match the loop
            ' stops on that address; with no match Emailid is left as the last entry in the list.
            For m = 0 To UBound(splitedmailString)
                Emailid = splitedmailString(m).ToString().Trim()
                If splitedmailString(m).ToString().Trim() = txtContactinfo.Text.Trim() Then
                    Emailid = splitedmailString(m).ToString().Trim()

                    getCustIdinfo = True
                    Exit For

                End If
            Next
            If getCustIdinfo = False Then
                MsgBox("Please enter the registered contact information with EvveVo", MsgBoxStyle.Information)

            End If

            Exit Function
        Catch ex As Exception
            ' Any exception, including XML or JSON parse errors and missing attributes, gives
            ' False and is logged with the "I" level.
            getCustIdinfo = False
            WriteSetupLog("I", ex.Message, "frmSetupWizard", "getCustIdinfo", True)
        End Try

    End Function

    ''' <summary>
    ''' Returns True when VerId equals any entry of the comma-separated SamMicroVerticalList; for
    ''' example the list "3,7" with VerId 7 gives True.
    ''' </summary>
    Function IsitBelongsToMacroVetical(ByRef VerId As Short) As Boolean

        IsitBelongsToMacroVetical = False
        Try
            Dim SplitedMacroVetical() As String = Split(SamMicroVerticalList, ",")
            Dim iIndex As Short
            For iIndex = 0 To UBound(SplitedMacroVetical)
                ' Val reads only the leading number of each entry, so an entry with extra text
                ' after its digits still compares on those digits. The loop does not stop at the
                ' first match, and VerId itself is never changed.
                If VerId = Val(SplitedMacroVetical(iIndex) & "") Then
                    IsitBelongsToMacroVetical = True
                End If
            Next
        Catch ex As Exception
            ' On an exception the function keeps its default False and only logs the error.
            WriteSetupLog("E", ex.Message(), "frmSetupWizard", "IsitBelongsToMacroVetical", True)
        End Try
    End Function

End Class
