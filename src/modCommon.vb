' Holds the setup program's shared state and a few system helpers. Public module fields carry
' license, customer, database-restore and download data, so any code in the program can read or
' set them and must allow for them being unset. Most have no initial value, so strings start as
' Nothing rather than "". The helpers use kernel32 and wininet through Declare statements for INI
' files and connection state. They also launch a hidden process and optionally wait for it, read
' the highest installed .NET Framework version from the registry, and map the OS major version to
' a display name. None of them needs to be called in a particular order.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Security.Principal
Imports Setup.ModLicense
Imports System.Collections.Generic
Imports System.Runtime
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web.Security.AntiXss

Imports System
Imports System.Data
Imports System.Management
Imports System.Text
Imports System.Windows.Forms
Imports System.Diagnostics
Imports PostToCRM

Module modCommon

    Public Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Long, ByVal lpExitCode As Long) As Long
    ''' <summary>
    ''' The flags are returned through the ByRef argument, and the second argument is passed as 0.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet" (ByRef dwflags As Integer, ByVal dwReserved As Integer) As Integer
    ''' <summary>
    ''' Only used as the capacity and size argument of the INI read buffer, so ReadIniValue gets at
    ''' most 1024 characters back.
    ''' </summary>
    Private Const PROCESS_QUERY_INFORMATION As Integer = 1024&
    ''' <summary>
    ''' Auto picks the Unicode or ANSI entry point. The value is written into the StringBuilder
    ''' passed as retVal, up to the size given.
    ''' </summary>
    Private Declare Auto Function GetPrivateProfileString Lib "kernel32" (ByVal Section As String, ByVal Key As String, ByVal def As String, ByVal retVal As StringBuilder, ByVal size As Int32, ByVal filePath As String) As Integer
    Private Declare Auto Function WritePrivateProfileString Lib "kernel32" (ByVal Section As String, ByVal Key As String, ByVal Val As String, ByVal filePath As String) As Long
    Public impMstConnObj As clsDBConn = Nothing
    Public maindirname As String
    Public IsSupportHelpPopuped As Boolean
    Public postErrorinitialized As Boolean = False
    ''' <summary>
    ''' Nothing for a Color structure gives Color.Empty, not black, so these three colours stay
    ''' empty until assigned.
    ''' </summary>
    Public clrEnable As System.Drawing.Color = Nothing
    Public clrdisable As System.Drawing.Color = Nothing
    Public clrempty As System.Drawing.Color = Nothing
    Public InstallationPath As String = ""
    Public ProvisioningServerPath As String = "http://sam.vendor.example"    'Production
    Public gftstorePath As String = "http://store.vendor.example"
    Public serverPath As String = "http://sam.vendor.example"    'Production
    Public peerGroupurl As String = "peer.vendor.example:80"
    Public connectServerpath As String = "https://##custid##.connect.vendor.example"
    Public websyncServerpath As String = "https://##prod##-upload.connect.vendor.example"
    Public chatBotServerPath As String = "http://www.vendor.example"

    Public oldSystemName, oldmachineIP As String
    Public OldTotNcl As Integer
    Public Md5Obj As MD5
    Public downloadPath As String
    Public RequiredSQLVersion As String
    Public customerType As String
    Public MacroverticalList() As String
    Public verticalList() As String
    Public GstList() As String
    Public GstListCode() As String

    Public LanguageList() As String
    Public CountryList() As String

    Public sqlinstalled As Short
    Public CRnotsupportedList As New List(Of String)
    Public SDnotsupportedList As New List(Of String)
    Public SRnotsupportedList As New List(Of String)
    Public PFnotsupportedList As New List(Of String)
    Public EEnotsupportedList As New List(Of String)
    Public RegisteredCustomerId As String
    Public OS_bit_type As String
    Public InstallType As String
    Public Address3 As String
    Public corparateName As String
    Public mobileNo As String
    Public PhoneNo As String
    Public Emailid As String
    Public FaxNo As String
    Public webisteAddress As String
    Public Naration As String
    Public drugindex1 As String
    Public drugindex2 As String
    Public tngstNo As String
    Public billMessage As String
    Public gstTeritory As String
    Public RegLang As String
    Public businessName As String
    Public SQLUserPwd As String
    Public VATTinno As String
    Public CstNo As String
    Public Address1 As String
    Public Address2 As String
    Public Pincode As String
    Public DefUserName As String
    Public UserPwd As String
    Public EditionValue As String
    ''' <summary>
    ''' Declared As Object with an empty string as its start value, so callers comparing it as text
    ''' see "" rather than Nothing.
    ''' </summary>
    Public customerCountry As Object = ""
    Public enbvalue As Integer
    Public EvaluationMode As String
    Public PFcode As String
    Public Prodgroup As String
    Public GstState As String
    Public GstStateCode As String
    Public SetupLink As String
    Public SetupName As String
    Public DontnetFwLink As String
    Public SqLnativeCliLink_X86 As String
    Public SqLnativeCliLink_X64 As String
    Public SqLLocalDB_Link_X86 As String
    Public SqLLocalDB_Link_X64 As String
    Public SQLsetuplink_X86 As String
    Public SQLsetuplink_X64 As String
    Public SmampleDBLink As String
    Public ProductAlias As String
    Public RcmSetupLink As String
    Public Storepath As String
    Public GracePeriod As String
    Public validupto As String
    Public FullfillMentNo As String
    Public NCL As String
    Public Expdate As String
    Public skucode As String
    Public custId As String
    Public KIT_Based As String
    Public hdd_id As String
    Public licenseNote As String
    Public licenseurl As String
    Public licUAT As String

    Public orderno As String
    Public productKey As String
    Public ActivationKey As String
    Public InstallationType As String
    Public LicName As String
    Public LicType As String
    Public CustName As String
    Public regNode As String
    Public Slide As Short
    Public License As String
    Public is_Reinstall As Boolean  'UAT201
    Public LicenceType As String
    Public defVerticalId As Short
    Public SamMicroVerticalList As String
    Public defVerticalName As String
    Public VerticalId As Short
    Public VerticalName As String
    Public SOLBENIA_ProductName As String
    ''' <summary>
    ''' Starts at 1; the module itself never changes it.
    ''' </summary>
    Public LicTypeFLG As Integer = 1
    Public postToCRM As PostIssuesToSAM
    Public avTranYearList As List(Of String)


    Public Product_Apppath As String
    Public sqlversion As String
    Public version As String
    Public StrSetupCustId As String
    Public CorpCustId As String
    Public RebrandVerticalName As String
    Public RebrandEditionName As String
    Public customerLicenseType As String
    Public customerOrderNo As String

    '------------All Setup  Restore------------
    Public baseDbName As String
    Public TracDbName As String
    Public AudDbName As String


    '------------In addPath Setup variable------------
    Public restoreDbPath As String
    Public restoreInstallPath As String
    Public restoresqlbrowse As String
    Public errorFlagRestore As Boolean

    '-----SETDBINFO SETUP variable-----------
    Public databaseNameforInfo As String
    Public web_ReporterLink As String
    Public print_link As String
    Public isExitForOldInstallation As Boolean
    Public installedPathOfProduct As String
    Public bakSelected As Boolean
    Public ldfMdfSelected As Boolean
    Public zipselected As Boolean
    Public systemNameMismatch As Boolean

    'made public for Update error log process
    Public selectedPrdToInstall As String
    'Global var used in moculist

    Public isClose As Boolean
    'Global used in browseDb

    Public isCloseForBrowseDb As Boolean

    Public ConnectPlusReinstalling As String
    Public ReHQURL As String
    Public ReOutletId As String
    Public ReOutletOrderNo As String

    'IT0124 added for Connect2 environment
    Public cp_env As String = "cp_live"     'live

    Public ServerType As String = "S"

    ''' <summary>
    ''' Evaluated when the module is first touched, so it is the directory of the running setup
    ''' executable.
    ''' </summary>
    Public setupExePath As String = My.Application.Info.DirectoryPath
    Public customerConnectPlusToken As String = ""

    'UAT 1569
    Public leadSts As String = ""

    'UAT 1569
    Public isPosAlreadyNotInsalled As Boolean = False
    'UAT 1569
    Public DBsetType As String = ""

    ''' <summary>
    ''' Keys and values are both strings, and Dictionary rejects a duplicate key on Add.
    ''' </summary>
    Public listOfDbNames As New Dictionary(Of String, String)

    Public ResumableDownloadStatus As String = ""

    Public WholeMD5 As String = ""
    Public TotalChunks As String = ""

    Public lastSuccessID As String = ""
    Public lastPartNumber As String = ""
    Public lastMD5 As String = ""
    Public DownloadedId As String = ""

    Public ConnectPlusRequestId As String = ""
    Public ConnectPlusPreVersion As String = ""
    Public ConnectPlusDBversion As String = ""
    Public WiVersion As String = ""

    Public isHq As Boolean = False

    Public restoreReasonFromCustomer As String = ""

    ''' <summary>
    ''' Returns False without starting anything when the file is missing or Process.Start gives
    ''' Nothing, because the Boolean result is then never set. With TimeOutValue 0 or less, it
    ''' blocks until the process exits and returns True. Otherwise it returns whether the process
    ''' exited within that many milliseconds. Exceptions are caught and thrown again to the caller.
    ''' </summary>
    Public Function ShellAndWait(ByVal ExeFullPath As String, Optional ByVal TimeOutValue As Long = 0) As Boolean
        Try
            If File.Exists(ExeFullPath) Then

                Dim info As New ProcessStartInfo(ExeFullPath)
                ' Hidden is only a request to the started program. The Using block disposes the
                ' Process object, not the child process, which can keep running after a timeout.
                info.WindowStyle = ProcessWindowStyle.Hidden


                Using p As Process = Process.Start(info)
                    If p IsNot Nothing Then
                        If TimeOutValue > 0 Then
                            ' WaitForExit takes an Integer, so the Long timeout is capped at
                            ' Integer.MaxValue, about 24.8 days. For example, 5000 waits five
                            ' seconds.
                            Return p.WaitForExit(CInt(Math.Min(TimeOutValue, Integer.MaxValue)))
                        End If
                        p.WaitForExit()
                        Return True
                    End If
                End Using
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when InternetGetConnectedState returns exactly 1. The connection flags
    ''' written into Description are ignored.
    ''' </summary>
    Function IsInternetOn() As Boolean

        Dim Description As Integer = 0
        If InternetGetConnectedState(Description, 0) = 1 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Sub callNewleadInterative(action As String, Optional fileName As String = "")


        ' The check ignores case, so "New" and "PROSPECT" both open the form. Or evaluates both
        ' sides, and a leadSts set to Nothing would fail at ToLower. For the default "" nothing
        ' happens.
        If leadSts.ToLower = "new" Or leadSts.ToLower = "prospect" Then
            Dim frm As Schedule
            frm = New Schedule()
            frm.action = action
            ' An empty fileName leaves ExceptionImgURl at whatever the Schedule form sets by
            ' default.
            If fileName <> "" Then
                frm.ExceptionImgURl = fileName
            End If
            ' The dialog is modal, so the caller waits until the user closes it. Dispose then
            ' frees the form, because ShowDialog does not.
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' KEY is passed as the INI section and Variable as the key inside it. A missing section, key
    ''' or file yields "", since that is the default handed to the API. The result is trimmed. If an
    ''' exception occurs, it is logged and the function returns Nothing.
    ''' </summary>
    Public Function ReadIniValue(ByVal INIpath As String, ByVal KEY As String, ByVal Variable As String) As String
        Try
            Dim returnvalue As New StringBuilder(PROCESS_QUERY_INFORMATION)
            Dim defaultvalue As String = ""
            GetPrivateProfileString(KEY, Variable, defaultvalue, returnvalue, PROCESS_QUERY_INFORMATION, INIpath)
            Return returnvalue.ToString().Trim
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "modCommon", "ReadIniValue", True)
        End Try
    End Function


    Public Sub WriteIniValue(ByVal iniPath As String, ByVal PutKey As String, ByVal PutVariable As String, ByVal PutValue As String)
        Try
            ' The API's return value is discarded, so the caller cannot tell whether the write
            ' succeeded. Only exceptions reach the log.
            WritePrivateProfileString(PutKey, PutVariable, PutValue, iniPath)
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "modCommon", "WriteIniValue", True)
        End Try
    End Sub

    ''' <summary>
    ''' Collects a three-digit number for each qualifying NDP version key, or for its subkeys, and
    ''' turns the largest back into dotted form. For example, Version "4.8.04084" becomes "4.8.0",
    ''' then 480. Since 480 beats 205 from "2.0.50727", the result is "4.8.0". If nothing qualifies,
    ''' lstVersions.Max throws.
    ''' </summary>
    Public Function GetVersionFromRegistry() As String
        Dim lstVersions As New List(Of Integer)
        Dim maxInt As Integer
        ' OpenRemoteBaseKey with an empty machine name opens the local HKLM. If the NDP key is
        ' absent, ndpKey is Nothing and the loop fails.
        Using baseKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, ""), ndpKey As Microsoft.Win32.RegistryKey = baseKey.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\")
            For Each versionKeyName As String In ndpKey.GetSubKeyNames()
                If versionKeyName.StartsWith("v") Then

                    Dim versionKey__1 As Microsoft.Win32.RegistryKey = ndpKey.OpenSubKey(versionKeyName)

                    ' Get the .NET Framework version value
                    Dim name As String = DirectCast(versionKey__1.GetValue("Version", ""), String)

                    ' Get the service pack (SP) number.
                    Dim sp As String = versionKey__1.GetValue("SP", "").ToString()

                    ' Get the installation flag or null
                    Dim install As String = versionKey__1.GetValue("Install", "").ToString()

                    ' A top-level version key with no Install value counts whenever it has a
                    ' Version. With Install set, it also needs a non-empty SP and Install = "1".
                    If install = "" Then
                        If name <> "" Then
                            ' Takes only the first five characters, so "3.5.30729" gives "3.5.3"
                            ' and then 353. A Version shorter than five characters makes Substring
                            ' throw.
                            lstVersions.Add(Integer.Parse(name.Substring(0, 5).Replace(".", "")))
                        End If
                    Else
                        If Not sp = "" AndAlso install = "1" AndAlso name <> "" Then
                            lstVersions.Add(Integer.Parse(name.Substring(0, 5).Replace(".", "")))
                        End If
                    End If

                    ' Iterate through the subkeys of versionKey 
                    If name = "" Then
                        ' Keys such as v4 keep their Version in subkeys instead. Here a subkey
                        ' counts when Install is absent and Version present, or when Install = "1"
                        ' and Version present, whatever its SP.
                        For Each subKeyName As String In versionKey__1.GetSubKeyNames()
                            Dim subKey As Microsoft.Win32.RegistryKey = versionKey__1.OpenSubKey(subKeyName)
                            name = DirectCast(subKey.GetValue("Version", ""), String)
                            If name <> "" Then
                                ' sp is only refreshed when the subkey has a Version, so an
                                ' earlier subkey's SP can carry over. The branches below still
                                ' need a non-empty name before adding.
                                sp = subKey.GetValue("SP", "").ToString()
                            End If
                            install = subKey.GetValue("Install", "").ToString()
                            If install = "" Then
                                If name <> "" Then
                                    lstVersions.Add(Integer.Parse(name.Substring(0, 5).Replace(".", "")))

                                End If
                            Else
                                If Not sp = "" AndAlso install = "1" Then
                                    If name <> "" Then
                                        lstVersions.Add(Integer.Parse(name.Substring(0, 5).Replace(".", "")))

                                    End If
                                ElseIf install = "1" AndAlso name <> "" Then
                                    lstVersions.Add(Integer.Parse(name.Substring(0, 5).Replace(".", "")))

                                End If
                            End If
                            subKey.Close()
                        Next
                    End If
                    versionKey__1.Close()
                End If
            Next
            ' Max needs at least one entry, or it throws InvalidOperationException.
            maxInt = lstVersions.Max

            Dim vs As String = maxInt.ToString
            Dim strDotNetVersion As String = ""
            For Each c As Char In vs
                ' Puts a dot after every digit, so 480 becomes "4.8.0." and the Substring below
                ' removes the trailing dot. A maximum with fewer than three digits leaves a string
                ' shorter than five characters, and Substring then throws.
                strDotNetVersion += c & "."
            Next
            Return strDotNetVersion.Substring(0, 5)
        End Using
    End Function

    Public Function getOsName() As String
        ' Only the major version is checked. Every 6.x release is reported as "Windows 7", majors
        ' 7 to 10 as "Windows 10", and anything outside 5 to 10 falls to "Windows 2000".
        Select Case (Environment.OSVersion.Version.Major)
            Case 5
                Return "Windows XP"
            Case 6
                Return "Windows 7"
            Case 7, 8, 9, 10
                Return "Windows 10"
            Case Else
                Return "Windows 2000"
        End Select

    End Function


End Module
