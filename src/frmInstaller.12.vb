#Region "References"

Imports System.Management
Imports Microsoft.Win32
Imports System.IO.Compression
Imports System.Drawing
Imports System.ServiceProcess
Imports System.Net.Sockets
Imports Newtonsoft.Json
Imports RestoreOptions
Imports System.Xml.Serialization
Imports PostToCRM
Imports Microsoft.VisualBasic.Compatibility
Imports LumenWorks.Framework.IO.Csv
#End Region

Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form
#Region "Methods"

    ''' <summary>
    ''' Writes the Installed.ini settings file into InstallationPath from the installer's form
    ''' fields and shared globals, then records runtime and OS details in DotNetVersion.ini. It
    ''' first settles the edition label, vertical and licence state, and hashes UserPwd for the
    ''' Password line. It then picks one of three layouts: a blank skeleton when ServerType is "C",
    ''' a single REINSTALL-YES marker on reinstall, or a key list chosen by SOLBENIA_ProductName. In
    ''' the product layouts, business, tax and address lines appear only when ServerType is "S".
    ''' Every line goes through file number 1, so FileOpen must come before each PrintLine and
    ''' FileClose must follow. Only the non-client path ends by setting BizConf to completed in the
    ''' current user's registry, and any exception is logged and not rethrown.
    ''' </summary>
    Public Sub createINI()
        Try
            Dim ls_edville As String
            Dim strbizLicenceType As String
            Dim passwd As String
            Dim newOrderNo As Object = Now.ToString("ddyyhhMMss")
            newOrderNo = Mid(newOrderNo, 1, 5) + "-" + Mid(newOrderNo, 6, 5) + "-00000-0000"
            ' A nonzero default vertical replaces VerticalId and VerticalName before
            ' editionVSvertical runs, so that call sees the default values.
            If defVerticalId <> 0 Then
                VerticalId = defVerticalId
                VerticalName = defVerticalName
                editionVSvertical()
            End If
            ' Maps the two-letter EditionValue code to the label later written as
            ' SelectInstal_type or AppType; for example "PF" gives "Professional". Only "SERVICE"
            ' also forces the vertical, setting VerticalName to "SERVICE" and VerticalId to 34.
            If EditionValue = "SD" Then
                ls_edville = "Standard"
            ElseIf EditionValue = "SERVICE" Then
                ls_edville = "SERVICE"
                VerticalName = "SERVICE"
                VerticalId = 34
            ElseIf EditionValue = "EE" Then
                ls_edville = "Enterprise"
            ElseIf EditionValue = "PF" Then
                ls_edville = "Professional"
            ElseIf EditionValue = "CR" Then
                ls_edville = "CashRegister"
            ElseIf EditionValue = "HO" Then
                ls_edville = "HomeEdition"
            ElseIf EditionValue = "SR" Then
                ls_edville = "Starter"
            ElseIf EditionValue = "RC" Then
                ls_edville = "Sell"
            ElseIf EditionValue = "DS" Then
                ls_edville = "Manage"
            ElseIf EditionValue = "LP" Then
                ls_edville = "Warehouse"
            ElseIf EditionValue = "ER" Then
                ls_edville = "ERP"
            End If
            ' For a client install this clears the licence, vertical and edition after ls_edville
            ' has been set. Because EditionValue is now empty, the "ST" test below cannot match,
            ' so a client gets Trial unless orderno is set.
            If ServerType = "C" Then
                LicenceType = ""
                VerticalId = 0
                VerticalName = ""
                EditionValue = ""
            End If
            ' A non-empty orderno always gives Licensed, whatever the edition. With no order
            ' number, edition "ST" gives Starter and any other edition gives Trial.
            If Not orderno = "" Then
                strbizLicenceType = "Licensed"
            ElseIf orderno = "" And EditionValue = "ST" Then
                strbizLicenceType = "Starter"
            ElseIf orderno = "" Then
                strbizLicenceType = "Trial"
            End If
            ' The Password line stores the uppercased DigestStrToHexStr result of UserPwd rather
            ' than the typed text. Md5Obj is a shared field and is replaced on each call.
            Md5Obj = New MD5()
            passwd = UCase(Md5Obj.DigestStrToHexStr(UserPwd))
            Dim dotnetVersion As String = GetVersionFromRegistry()
            Dim OsName As String = getOsName()
            ' Only the major part of the OS version is kept, so the OsVersion line holds a whole
            ' number with no minor or build parts.
            Dim osVersion As Integer = Environment.OSVersion.Version.Major
            ' Output mode creates Installed.ini or overwrites any earlier copy. Each line written
            ' to it is "Key-value" with a hyphen as the separator.
            FileOpen(1, InstallationPath & "\Installed.ini", OpenMode.Output)
            ' The client layout keeps the same key order as the server layouts but leaves most
            ' values empty. Exit Sub returns before the registry step, so BizConf is not set for
            ' client installs.
            If ServerType = "C" Then
                PrintLine(1, "ShopName-")
                PrintLine(1, "LicNo-.")
                PrintLine(1, "Corporate-")
                PrintLine(1, "LicPeriod-" & UCase(ServerType))
                PrintLine(1, "AppPath-" & InstallationPath)
                PrintLine(1, "DbPath-" & InstallationPath)
                PrintLine(1, "ProductName-")
                PrintLine(1, "ProductIdList-")
                PrintLine(1, "DefaultProductName-")
                PrintLine(1, "Language-.")
                PrintLine(1, "InstallType-")
                PrintLine(1, "SelectInstal_type-")
                PrintLine(1, "SerialNo-")
                PrintLine(1, "Service-No")
                PrintLine(1, "Database-")
                PrintLine(1, "setup version-")
                PrintLine(1, "Username-")
                PrintLine(1, "Password-" & passwd)
                PrintLine(1, "ProductSetup-" & strbizLicenceType)
                PrintLine(1, "Test Message")
                PrintLine(1, "DotnetVer-" & dotnetVersion)
                PrintLine(1, "OsName-" & OsName)
                PrintLine(1, "OsVersion-" & osVersion)
                FileClose(1)
                ' WriteIniValue is called only after FileClose, so file number 1 is released
                ' first. The OSName key receives osVersion, the major version number.
                WriteIniValue(InstallationPath & "\DotNetVersion.ini", "LOCAL", "DotNetVersion", dotnetVersion)
                WriteIniValue(InstallationPath & "\DotNetVersion.ini", "LOCAL", "OSName", osVersion)
                Exit Sub
            End If
            ' On reinstall none of the product keys are rewritten; the file holds only
            ' REINSTALL-YES and the closing Test Message line.
            If is_Reinstall = False Then
                If SOLBENIA_ProductName = "RPOS7" Then
                    ' IIf evaluates both of its arguments, so UCase(businessName) runs even when
                    ' ServerType is not "S"; only the chosen value is written.
                    PrintLine(1, "ShopName-" & IIf(ServerType = "S", UCase(businessName), ""))
                    PrintLine(1, "LicNo-.")
                    PrintLine(1, "Corporate-" & IIf(ServerType = "S", UCase(corparateName), ""))
                    PrintLine(1, "LicPeriod-" & UCase(ServerType))
                    PrintLine(1, "AppPath-" & InstallationPath)
                    PrintLine(1, "DbPath-" & InstallationPath)
                    ' A comma comes before the vertical, so VerticalId 34 is written as
                    ' "ProductIdList-,34" and the name is written as "ProductName-,SERVICE".
                    PrintLine(1, "ProductName-," & IIf(ServerType = "S", Trim(VerticalName), ""))
                    PrintLine(1, "ProductIdList-," & VerticalId)
                    PrintLine(1, "DefaultProductName-" & IIf(ServerType = "S", Trim(VerticalName), ""))
                    PrintLine(1, "Language-.")
                    ' A blank or all-space LicenceType is written as "local"; any other value is
                    ' written unchanged.
                    PrintLine(1, "InstallType-" & IIf(Trim(LicenceType) = "", "local", LicenceType))
                    PrintLine(1, "SelectInstal_type-" & IIf(ServerType = "S", ls_edville, ""))
                    PrintLine(1, "SerialNo-" & orderno)
                    PrintLine(1, "Service-No")
                    PrintLine(1, "Database-" & sqlversion)
                    PrintLine(1, "setup version-" & version)
                    PrintLine(1, "Username-" & DefUserName)
                    PrintLine(1, "Password-" & passwd)
                    PrintLine(1, "ProductSetup-" & strbizLicenceType)
                    PrintLine(1, "DotnetVer-" & dotnetVersion)
                    PrintLine(1, "OsName-" & OsName)
                    PrintLine(1, "OsVersion-" & osVersion)
                    ' From here on, business, tax and address details are written only for
                    ' ServerType "S"; other server types stop at OsVersion.
                    If ServerType = "S" Then
                        PrintLine(1, "VATTERRITORY-" & gstTeritory)
                        ' This header line is written literally between key lines, and the version
                        ' line after it uses "=" instead of the hyphen separator used elsewhere.
                        PrintLine(1, "[EVVEVO]")
                        PrintLine(1, "version=" & version)
                        PrintLine(1, "Country-" & cmbCountry.Text)
                        PrintLine(1, "State-" & GstState)
                        PrintLine(1, "StateCode-" & GstStateCode)
                        PrintLine(1, "OrderNo-" & orderno)
                        ' GSTtinno and Vattinno both take the same trimmed VATTinno value.
                        PrintLine(1, "GSTtinno-" & Trim(VATTinno))
                        PrintLine(1, "Vattinno-" & Trim(VATTinno))
                        PrintLine(1, "cstno-" & Trim(CstNo))
                        PrintLine(1, "DLNO1-" & Trim(drugindex1))
                        PrintLine(1, "DLNO2-" & Trim(drugindex2))
                        PrintLine(1, "FSSAINO-" & Trim(tngstNo))
                        ' The financial year always starts on day 01 of the month picked in
                        ' DTPStDt. For example, month 4 of year Y is written as
                        ' "Finyearbegin-01/04/Y", with the month padded to two digits.
                        PrintLine(1, "Finyearbegin-01/" & Month(DTPStDt.Value).ToString("00") & "/" & Year(DTPStDt.Value))
                        PrintLine(1, "Address1-" & Trim(Address1))
                        PrintLine(1, "Address2-" & Trim(Address2))
                        PrintLine(1, "Address3-" & Trim(Address3))
                        PrintLine(1, "Pincode-" & Trim(Pincode))
                        PrintLine(1, "Phone-" & Trim(PhoneNo))
                        PrintLine(1, "Mobile-" & Trim(mobileNo))
                        PrintLine(1, "Fax-" & Trim(FaxNo))
                        PrintLine(1, "Email-" & Trim(Emailid))
                        PrintLine(1, "Web-" & Trim(webisteAddress))
                        PrintLine(1, "Narration-" & Trim(Naration))
                        PrintLine(1, "Billprintmsg-" & Trim(billMessage))
                        PrintLine(1, "TranYearList-" & strTranYearList)
                    End If
                ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                    PrintLine(1, "ShopName-" & IIf(ServerType = "S", UCase(businessName), ""))
                    PrintLine(1, "LicNo-.")
                    PrintLine(1, "Corporate-" & IIf(ServerType = "S", UCase(corparateName), ""))
                    PrintLine(1, "LicPeriod-" & UCase(ServerType))
                    PrintLine(1, "AppPath-" & InstallationPath)
                    PrintLine(1, "DbPath-" & InstallationPath)
                    PrintLine(1, "ProductName-," & IIf(ServerType = "S", Trim(VerticalName), ""))
                    PrintLine(1, "ProductIdList-," & VerticalId)
                    PrintLine(1, "DefaultProductName-" & IIf(ServerType = "S", Trim(VerticalName), ""))
                    PrintLine(1, "Language-" & RegLang)
                    PrintLine(1, "GSTstate-" & gstTeritory)
                    PrintLine(1, "InstallType-" & IIf(Trim(LicenceType) = "", "local", LicenceType))
                    PrintLine(1, "AppType-" & IIf(ServerType = "S", ls_edville, ""))
                    PrintLine(1, "SerialNo-" & orderno)
                    PrintLine(1, "Service-No")
                    PrintLine(1, "Database-" & sqlversion)
                    PrintLine(1, "setup version-" & version)
                    PrintLine(1, "Username-" & DefUserName)
                    PrintLine(1, "Password-" & passwd)
                    PrintLine(1, "ProductSetup-" & strbizLicenceType)
                    PrintLine(1, "MallManagerinstalled-")
                    PrintLine(1, "MallManagerType-")
                    PrintLine(1, "MallManagerUploadMode-")
                    PrintLine(1, "DotnetVer-" & dotnetVersion)
                    PrintLine(1, "OsName-" & OsName)
                    PrintLine(1, "OsVersion-" & osVersion)
                    If ServerType = "S" Then
                        PrintLine(1, "Country-" & cmbCountry.Text)
                        PrintLine(1, "State-" & GstState)
                        PrintLine(1, "StateCode-" & GstStateCode)
                        PrintLine(1, "OrderNo-" & orderno)
                        PrintLine(1, "Vattinno-" & Trim(VATTinno))
                        PrintLine(1, "GSTtinno-" & Trim(VATTinno))
                        PrintLine(1, "cstno-" & Trim(CstNo))
                        PrintLine(1, "DLNO1-" & Trim(drugindex1))
                        PrintLine(1, "DLNO2-" & Trim(drugindex2))
                        PrintLine(1, "FSSAINO-" & Trim(tngstNo))
                        PrintLine(1, "Finyearbegin-01/" & Month(DTPStDt.Value).ToString("00") & "/" & Year(DTPStDt.Value))
                        PrintLine(1, "Address1-" & Trim(Address1))
                        PrintLine(1, "Address2-" & Trim(Address2))
                        PrintLine(1, "Address3-" & Trim(Address3))
                        PrintLine(1, "Pincode-" & Trim(Pincode))
                        PrintLine(1, "Phone-" & Trim(PhoneNo))
                        PrintLine(1, "Mobile-" & Trim(mobileNo))
                        PrintLine(1, "Fax-" & Trim(FaxNo))
                        PrintLine(1, "Email-" & Trim(Emailid))
                        PrintLine(1, "Web-" & Trim(webisteAddress))
                        PrintLine(1, "Narration-" & Trim(Naration))
                        PrintLine(1, "Billprintmsg-" & Trim(billMessage))
                        PrintLine(1, "TranYearList-" & strTranYearList)
                    End If
                ElseIf SOLBENIA_ProductName = "DE6" Or SOLBENIA_ProductName = "DE5" Then
                    PrintLine(1, "ShopName-" & UCase(businessName))
                    PrintLine(1, "LicNo-.")
                    PrintLine(1, "Corporate-" & UCase(corparateName))
                    PrintLine(1, "CustomerID-.")
                    PrintLine(1, "LicPeriod-" & UCase(ServerType))
                    PrintLine(1, "InsType-" & UCase(ServerType))
                    PrintLine(1, "SerialNo-" & orderno)
                    ' License "L" is written as LicenseType P, while "T" or "S" are written as S.
                    ' Any other License value leaves out the LicenseType line.
                    If License = "L" Then
                        PrintLine(1, "LicenseType-P")
                    ElseIf License = "T" Or License = "S" Then
                        PrintLine(1, "LicenseType-S")
                    End If
                    PrintLine(1, "NatureBusiness-Stockist")
                    PrintLine(1, "AppType-" & IIf(ServerType = "S", ls_edville, ""))
                    PrintLine(1, "AppPath-" & InstallationPath)
                    PrintLine(1, "DbPath-" & InstallationPath & "\Data")
                    PrintLine(1, "ProductName-," & Trim(VerticalName))
                    PrintLine(1, "ProductIdList-," & VerticalId)
                    PrintLine(1, "Language-" & RegLang)
                    PrintLine(1, "Password-" & passwd)
                    PrintLine(1, "DotnetVer-" & dotnetVersion)
                    PrintLine(1, "OsName-" & OsName)
                    PrintLine(1, "OsVersion-" & osVersion)
                    ' In this layout InstallType is written only inside the "S" block, after
                    ' GSTTERRITORY, while the other two layouts write it for every server type.
                    If ServerType = "S" Then
                        PrintLine(1, "GSTTERRITORY-" & gstTeritory)
                        PrintLine(1, "InstallType-" & IIf(Trim(LicenceType) = "", "local", LicenceType))
                        PrintLine(1, "Country-" & cmbCountry.Text)
                        PrintLine(1, "State-" & GstState)
                        PrintLine(1, "StateCode-" & GstStateCode)
                        PrintLine(1, "OrderNo-" & orderno)
                        PrintLine(1, "Vattinno-" & Trim(VATTinno))
                        PrintLine(1, "GSTtinno-" & Trim(VATTinno))
                        PrintLine(1, "cstno-" & Trim(CstNo))
                        PrintLine(1, "DLNO1-" & Trim(drugindex1))
                        PrintLine(1, "DLNO2-" & Trim(drugindex2))
                        PrintLine(1, "FSSAINO-" & Trim(tngstNo))
                        PrintLine(1, "Finyearbegin-01/" & Month(DTPStDt.Value).ToString("00") & "/" & Year(DTPStDt.Value))
                        PrintLine(1, "Address1-" & Trim(Address1))
                        PrintLine(1, "Address2-" & Trim(Address2))
                        PrintLine(1, "Address3-" & Trim(Address3))
                        PrintLine(1, "Pincode-" & Trim(Pincode))
                        PrintLine(1, "Phone-" & Trim(PhoneNo))
                        PrintLine(1, "Mobile-" & Trim(mobileNo))
                        PrintLine(1, "Fax-" & Trim(FaxNo))
                        PrintLine(1, "Email-" & Trim(Emailid))
                        PrintLine(1, "Web-" & Trim(webisteAddress))
                        PrintLine(1, "Narration-" & Trim(Naration))
                        PrintLine(1, "Billprintmsg-" & Trim(billMessage))
                        PrintLine(1, "TranYearList-" & strTranYearList)
                    End If
                    PrintLine(1, "Test Message")
                End If
            Else
                PrintLine(1, "REINSTALL-YES")
            End If
            ' When SOLBENIA_ProductName matches none of the branches, this closing line is the
            ' only one written on a first install.
            PrintLine(1, "Test Message")
            FileClose(1)
            WriteIniValue(InstallationPath & "\DotNetVersion.ini", "LOCAL", "DotNetVersion", dotnetVersion)
            WriteIniValue(InstallationPath & "\DotNetVersion.ini", "LOCAL", "OSName", osVersion)
            Dim RegKey As RegistryKey
            ' The subkey is opened writable under HKEY_CURRENT_USER\Software plus regNode. The
            ' BizConf flag is set only after both INI files have been written.
            RegKey = Registry.CurrentUser.OpenSubKey("Software\" & regNode, True)
            RegKey.SetValue("BizConf", "completed")
            RegKey.Close()
        Catch ex As Exception
            ' The error is logged with the form and method names and the exception is not
            ' rethrown, so the caller returns normally whether or not the files were written.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "createINI", True)
        End Try
    End Sub

#End Region
End Class
