' Validates an order number and then activates a license through a late-bound licensing COM
' object, copying the server's results into the installer form's shared fields. CheckValideOrderNo
' confirms that the order belongs to the current customer id, locks the business name, enables the
' store details frame and applies SKU-dependent changes. ActivateLicense repeats the call in
' activation mode, stores the fuller license data and writes the two INI files. Both need an
' internet connection, fill the object from the same path and version fields, and send any
' exception to the setup log.
Option Strict Off
Option Explicit On
Imports System
Imports Microsoft.Win32
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports [Set] = System.Collections.Generic.HashSet(Of String)
Imports System.Management
Imports System.Collections
Imports Ionic.Zip
Imports ConnectPlusRestore
Imports System.ServiceProcess
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports LumenWorks.Framework.IO.Csv
Imports SystemInformation
Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the server accepts the order and its customer id equals custId. On
    ''' success, orderno is overwritten by reference with the server's form of the number. Only
    ''' hyphens are removed before sending, so "AB-1234" goes out as "AB1234".
    ''' </summary>
    Public Function CheckValideOrderNo(ByRef orderno As String) As Boolean
        Try
            ' Checked before any COM object is created; when offline the user is told and False is
            ' returned.
            If modCommon.IsInternetOn = False Then
                CheckValideOrderNo = False
                MsgBox("Internet is mandatory to proceed installation further. Kindly connect internet and try again.", MsgBoxStyle.Information)
                Exit Function
            End If

            Dim oSubscripclass As Object = CreateObject("Ray_Subscrib.clsLicence")

            oSubscripclass.pApplicationPath = InstallationPath
            oSubscripclass.pSAMserverPath = serverPath
            oSubscripclass.pStoreServerPath = Storepath
            ' The version sent to the server comes from setup_file_version when
            ' is_ihavesetup_enabled is set, otherwise from version.
            If is_ihavesetup_enabled = True Then
                oSubscripclass.pVersion = setup_file_version
            Else
                oSubscripclass.pVersion = version
            End If
            oSubscripclass.pOrderNo = Replace(orderno, "-", "")
            oSubscripclass.pFamilyCode = PFcode
            oSubscripclass.pProductGroup = Prodgroup
            oSubscripclass.pPeriodicCheck = "NO"
            oSubscripclass.pUKeyType = 2

            ' The action string selects the server operation; the result properties are read only
            ' after it returns True.
            If oSubscripclass.InvokeSubscrib("checkorderno") = True Then
                skucode = oSubscripclass.pSkuCode
                Dim orderCustId As String
                orderCustId = oSubscripclass.pCustomerID
                ' A mismatch exits here before any other field is stored, but skucode has already
                ' been overwritten with the server's value.
                If orderCustId <> custId Then
                    MsgBox("System Identifies customer id and order number mismatch. Please enter the correct order number which belongs to this customer id and try again!", MsgBoxStyle.Information)
                    CheckValideOrderNo = False
                    Exit Function
                End If
                orderno = oSubscripclass.pOrderNo
                productKey = oSubscripclass.productKey
                ActivationKey = oSubscripclass.pAkey
                InstallationType = oSubscripclass.pInstallationtype
                customerConnectPlusToken = oSubscripclass.pConnectPlus_Tkn
                NCL = oSubscripclass.Product_NCl
                FullfillMentNo = oSubscripclass.Product_FulFilNum
                CustName = oSubscripclass.pCustName
                licenseNote = oSubscripclass.pLicenseNote
                licenseurl = oSubscripclass.pLicenseURL
                licUAT = oSubscripclass.pUAT
                txtBusName.Text = CustName
                txtBusName.Text = CustName
                txtBusName.BackColor = System.Drawing.ColorTranslator.FromOle(14737632)
                txtBusName.Enabled = False
                FramStoredtls.Enabled = True

                ' Expiry is today plus validupto days; a validupto of 30 gives the date 30 days
                ' ahead in dd-MMM-yyyy form, and a non-numeric value reads as 0 through Val and
                ' gives today.
                Expdate = DateAdd(DateInterval.Day, Val(oSubscripclass.validupto), Today).ToString("dd-MMM-yyyy")

                ' A negative validupto puts the computed date before today, and End then
                ' terminates the whole application without a message.
                If DateDiff(DateInterval.Day, Today, DateAdd(DateInterval.Day, Val(oSubscripclass.validupto), Today)) < 0 Then
                    End
                End If
                ' A SKU ending in CR is refused unless defVerticalId is 44; for example, SKU XYZCR
                ' fails here for any other vertical.
                If defVerticalId <> 44 And Strings.Right(skucode, 2) = "CR" Then
                    MsgBox("Cash register edition is not available. Please contact EvveVo for more information", MsgBoxStyle.Information)
                    CheckValideOrderNo = False
                    Exit Function
                ElseIf orderCustId = custId Then
                    custId = orderCustId
                    CheckValideOrderNo = True
                    Skurelatedchanges(skucode)
                Else
                    MsgBox("System Identifies customer id and order number mismatch. Please enter the correct order number which belongs to this customer id and try again!", MsgBoxStyle.Information)
                    CheckValideOrderNo = False
                End If
                oSubscripclass = Nothing
                Exit Function
            Else
                ' A rejected call shows the server's message only when it is non-blank, then falls
                ' through to return False.
                If Trim(oSubscripclass.pErrorMessage) <> "" Then
                    MsgBox(oSubscripclass.pErrorMessage, MsgBoxStyle.Information, My.Application.Info.Title & " [ server response ]")
                End If
            End If

            oSubscripclass = Nothing
            CheckValideOrderNo = False
        Catch ex As Exception
            ' Exceptions are only logged; the return value is whatever was assigned before the
            ' failure, or False if nothing was.
            ModLicense.WriteSetupLog("E", ex.Message, "frmSetupWizard", "CheckValideOrderNo", True)
        End Try
    End Function

    ''' <summary>
    ''' Activates in 30-day status as a silent call, using the orderno field rather than a
    ''' parameter. Both spaces and hyphens are stripped, so "AB-12 34" is sent as "AB1234". On
    ''' success the server's customer id replaces custId without any comparison.
    ''' </summary>
    Public Function ActivateLicense() As Boolean
        Try
            If modCommon.IsInternetOn = False Then
                ActivateLicense = False
                MsgBox("Internet is mandatory to proceed installation further. Kindly connect internet and try again.", MsgBoxStyle.Information)
                Exit Function
            End If

            Dim oSubscripclass As Object = CreateObject("Ray_Subscrib.clsLicence")

            oSubscripclass.pApplicationPath = InstallationPath
            oSubscripclass.pSAMserverPath = serverPath
            oSubscripclass.pStoreServerPath = Storepath
            If is_ihavesetup_enabled = True Then
                oSubscripclass.pVersion = setup_file_version
            Else
                oSubscripclass.pVersion = version
            End If

            oSubscripclass.pOrderNo = Replace(Replace(orderno, " ", ""), "-", "")
            oSubscripclass.pFamilyCode = PFcode
            oSubscripclass.pProductGroup = Prodgroup
            oSubscripclass.pPeriodicCheck = "NO"
            oSubscripclass.pProductLicSts = "30DAYS"
            oSubscripclass.pSilentCall = True
            oSubscripclass.pUKeyType = 2

            ' On success every license field is stored before the INI files are written, including
            ' grace period, raw validupto, license name, subscription value and hard disk id.
            If oSubscripclass.InvokeSubscrib("activation") = True Then

                skucode = oSubscripclass.pSkuCode
                custId = oSubscripclass.pCustomerID
                orderno = oSubscripclass.pOrderNo
                productKey = oSubscripclass.productKey
                ActivationKey = oSubscripclass.pAkey
                InstallationType = oSubscripclass.pInstallationtype
                customerConnectPlusToken = oSubscripclass.pConnectPlus_Tkn
                NCL = oSubscripclass.Product_NCl
                FullfillMentNo = oSubscripclass.Product_FulFilNum
                Expdate = DateAdd(DateInterval.Day, Val(oSubscripclass.validupto), Today).ToString("dd-MMM-yyyy")
                GracePeriod = oSubscripclass.GracePeriod
                validupto = oSubscripclass.validupto
                LicName = oSubscripclass.pLicName
                LicType = oSubscripclass.SubscriptionValue
                CustName = oSubscripclass.pCustName
                hdd_id = oSubscripclass.GetHardDiskID

                licenseNote = oSubscripclass.pLicenseNote
                licenseurl = oSubscripclass.pLicenseURL
                licUAT = oSubscripclass.pUAT

                ActivateLicense = True

                ' Both INI writers run only after the result is set to True and all fields are
                ' assigned; an exception from either is logged and leaves the result True.
                createINI()
                createSubscribINI()

                oSubscripclass = Nothing
                ' cmdNext is enabled after both the accepted and the rejected outcome.
                cmdNext.Enabled = True
            Else
                If Trim(oSubscripclass.pErrorMessage) <> "" Then
                    MsgBox(oSubscripclass.pErrorMessage, MsgBoxStyle.Information, My.Application.Info.Title & " [ server response ]")
                End If
                ActivateLicense = False
                oSubscripclass = Nothing
                cmdNext.Enabled = True
            End If

        Catch ex As Exception
            ' Logged under the setup wizard name; no message box is shown here beyond what the log
            ' call itself does.
            ModLicense.WriteSetupLog("E", ex.Message, "frmSetupWizard", "ActivateLicense", True)
        End Try
    End Function

End Class
