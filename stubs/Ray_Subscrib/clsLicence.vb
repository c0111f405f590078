' Stand-in for the vendor's licence and subscription library Ray_Subscrib, which the installer
' creates with CreateObject("Ray_Subscrib.clsLicence"). It is the licence check, so this stand-in
' always refuses: every order-number check, activation and registration answers refused with an
' error message, it sets no key, licence value or date, and its encryption helpers give nothing
' back. Only the members the installer uses. See README.md.
Imports System.Runtime.InteropServices

Namespace Global.Ray_Subscrib
    <ProgId("Ray_Subscrib.clsLicence"), ComVisible(True)>
    Public Class clsLicence
        ' What the installer hands in.
        Public Property pApplicationPath As String
        Public Property pSAMserverPath As String
        Public Property pStoreServerPath As String
        Public Property pshopname As String
        Public Property pEmailID As String
        Public Property pMobileNo As String
        Public Property paddress As String
        Public Property pcity As String
        Public Property pState As String
        Public Property pCountry As String
        Public Property pPincode As String
        Public Property pBusPhone As String
        Public Property pVertical As Object
        Public Property pOTP As String
        Public Property pVersion As String
        Public Property pFamilyCode As String
        Public Property pProductGroup As String
        Public Property pInstalledby As String
        Public Property pPeriodicCheck As String
        Public Property pProductLicSts As String
        Public Property pSilentCall As Boolean
        Public Property pUKeyType As Integer
        Public Property pOrderNo As String = ""
        Public Property pSkuCode As String = ""
        Public Property pCustomerID As String = ""

        ' What a granted licence would give back; refused, they stay empty.
        Public ReadOnly Property pSAMResponse As String = "REFUSED"
        Public ReadOnly Property pErrorMessage As String = ""
        Public ReadOnly Property productKey As String = ""
        Public ReadOnly Property pAkey As String = ""
        Public ReadOnly Property pInstallationtype As String = ""
        Public ReadOnly Property Product_NCl As String = ""
        Public ReadOnly Property pConnectPlus_Tkn As String = ""
        Public ReadOnly Property Product_FulFilNum As String = ""
        Public ReadOnly Property validupto As String = ""
        Public ReadOnly Property GracePeriod As String = ""
        Public ReadOnly Property pLicName As String = ""
        Public ReadOnly Property SubscriptionValue As String = ""
        Public ReadOnly Property pCustName As String = ""
        Public ReadOnly Property GetHardDiskID As String = ""
        Public ReadOnly Property pLicenseNote As String = ""
        Public ReadOnly Property pLicenseURL As String = ""
        Public ReadOnly Property pUAT As String = ""

        ''' <summary>checkorderno, activation, regisatration_with_otp: always refused here.</summary>
        Public Function InvokeSubscrib(purpose As String) As Boolean
            _pErrorMessage = "The licence server refused the request (" & purpose & "): no licence can be granted by this installation."
            Return False
        End Function

        Public Function EncryptStrToBlowFish(text As String) As String
            Return ""
        End Function

        Public Function DecryptBlowFishToString(text As String) As String
            Return ""
        End Function
    End Class
End Namespace
