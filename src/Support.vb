' Three types live here: a plain record for a support call, a check of whether a local SQL Server
' can stand in for a cloud one, and a reader of hardware and OS facts through WMI.
' SQLVersionCheck's constructor must run before its check methods, because it fills the four
' shared fields that those methods read; the raw strings it keeps are used only for an
' exact-equality shortcut. Because those fields are Shared, building a second SQLVersionCheck
' overwrites what every earlier instance sees. SystemInformation_cls reads memory and core counts
' once in its constructor and reads names and versions on every getinfo call; getThreadSize turns
' the cached counts into a worker count.
Imports System
Imports System.Security.Cryptography.X509Certificates
Imports Newtonsoft.Json
Imports System.Net.Security
Imports System.Threading.Thread
Imports Newtonsoft.Json.Linq
Imports System.Security.Cryptography
Imports System.Management
''' <summary>
''' Five string properties, each backed by its own private field, with no checks on what is stored.
''' </summary>
Public Class supportCall
    Public Property customerId() As String
        Get
            Return _customerId
        End Get
        Set
            _customerId = Value
        End Set
    End Property
    Private _customerId As String
    Public Property agentName() As String
        Get
            Return _agentName
        End Get
        Set
            _agentName = Value
        End Set
    End Property
    Private _agentName As String
    Public Property message() As String
        Get
            Return _message
        End Get
        Set
            _message = Value
        End Set
    End Property
    Private _message As String
    Public Property status() As String
        Get
            Return _status
        End Get
        Set
            _status = Value
        End Set
    End Property
    Private _status As String
    Public Property agagentImageURL() As String
        Get
            Return _agagentImageURL
        End Get
        Set
            _agagentImageURL = Value
        End Set
    End Property
    Private _agagentImageURL As String
End Class
Public Class SQLVersionCheck

    ''' <summary>
    ''' Both strings must be non-null, since ToUpper is called on them directly. Matching is
    ''' case-insensitive, and the first edition found in the order Express, Standard, Developer,
    ''' Enterprise wins. If no edition matches, the shared field keeps whatever an earlier
    ''' construction left there, or Nothing on the first run.
    ''' </summary>
    Public Sub New(cloudSQLVersion As String, localSQLVersion As String)
        Me.cloudSQLVersion = cloudSQLVersion
        Me.localSQLVersion = localSQLVersion

        If cloudSQLVersion.ToUpper.Contains("EXPRESS") Then
            SQLVersionCheck.sqlCloudEdition = "EXPRESS"
        ElseIf cloudSQLVersion.ToUpper.Contains("STANDARD") Then
            sqlCloudEdition = "STANDARD"
        ElseIf cloudSQLVersion.ToUpper.Contains("DEVELOPER") Then
            SQLVersionCheck.sqlCloudEdition = "DEVELOPER"
        ElseIf cloudSQLVersion.ToUpper.Contains("ENTERPRISE") Then
            SQLVersionCheck.sqlCloudEdition = "ENTERPRISE"
        End If

        ' The cloud year always gets a value: a string that names none of the listed years is
        ' treated as 2005.
        If cloudSQLVersion.ToUpper.Contains("SQL SERVER 2012") Then
            SQLVersionCheck.sqlCloudVersion = "2012"
        ElseIf cloudSQLVersion.ToUpper.Contains("SQL SERVER 2014") Then
            SQLVersionCheck.sqlCloudVersion = "2014"
        ElseIf cloudSQLVersion.ToUpper.Contains("SQL SERVER 2016") Then
            SQLVersionCheck.sqlCloudVersion = "2016"
        ElseIf cloudSQLVersion.ToUpper.Contains("SQL SERVER 2017") Then
            SQLVersionCheck.sqlCloudVersion = "2017"
        ElseIf cloudSQLVersion.ToUpper.Contains("SQL SERVER 2008") Then
            SQLVersionCheck.sqlCloudVersion = "2008"
        Else
            SQLVersionCheck.sqlCloudVersion = "2005"
        End If
        'edition
        If localSQLVersion.ToUpper.Contains("EXPRESS") Then
            SQLVersionCheck.sqlLocalEdition = "EXPRESS"
        ElseIf localSQLVersion.ToUpper.Contains("STANDARD") Then
            SQLVersionCheck.sqlLocalEdition = "STANDARD"
        ElseIf localSQLVersion.ToUpper.Contains("DEVELOPER") Then
            SQLVersionCheck.sqlLocalEdition = "DEVELOPER"
        ElseIf localSQLVersion.ToUpper.Contains("ENTERPRISE") Then
            SQLVersionCheck.sqlLocalEdition = "ENTERPRISE"
        End If

        ' The local year has no fallback. An unmatched string leaves sqlLocalVersion at its
        ' earlier shared value, and Nothing matches no branch in either check, so the check
        ' returns False. The years are distinct substrings, so testing newest first gives the same
        ' result as the cloud order.
        If localSQLVersion.ToUpper.Contains("SQL SERVER 2017") Then
            SQLVersionCheck.sqlLocalVersion = "2017"
        ElseIf localSQLVersion.ToUpper.Contains("SQL SERVER 2016") Then
            SQLVersionCheck.sqlLocalVersion = "2016"
        ElseIf localSQLVersion.ToUpper.Contains("SQL SERVER 2014") Then
            SQLVersionCheck.sqlLocalVersion = "2014"
        ElseIf localSQLVersion.ToUpper.Contains("SQL SERVER 2012") Then
            SQLVersionCheck.sqlLocalVersion = "2012"
        ElseIf localSQLVersion.ToUpper.Contains("SQL SERVER 2008") Then
            SQLVersionCheck.sqlLocalVersion = "2008"
        ElseIf localSQLVersion.ToUpper.Contains("SQL SERVER 2005") Then
            SQLVersionCheck.sqlLocalVersion = "2005"
        End If
        ' In VB, + with a Nothing string yields just the label, so an unset field logs as an empty
        ' value instead of throwing.
        WriteSetupLog("I", "SQL Local version " + sqlLocalVersion, "", "", True)
        WriteSetupLog("I", "SQL Cloud version " + sqlCloudVersion, "", "", True)
        WriteSetupLog("I", "SQL Local edition " + sqlLocalEdition, "", "", True)
        WriteSetupLog("I", "SQL Cloud edition " + sqlCloudEdition, "", "", True)
    End Sub

    ''' <summary>
    ''' Identical raw strings pass at once. Otherwise a local year equal to or newer than the cloud
    ''' year goes on to the looser edition rule, and an older local year fails. For example, cloud
    ''' 2012 with local 2016 reaches computeEditionCheck, while cloud 2014 with local 2012 returns
    ''' False.
    ''' </summary>
    Public Function isSQLVersionMatchLocal() As Boolean
        'Equal return true
        If cloudSQLVersion = localSQLVersion Then
            Return True
        End If

        'Compatibility validation of cloud / local sql server
        'Break down compatibility check with items like version year and editions

        If SQLVersionCheck.sqlCloudVersion = SQL2005 Then
            If SQLVersionCheck.sqlLocalVersion = SQL2005 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2008 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2012 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2014 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2016 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2017 Then
                Return computeEditionCheck()
            End If

        ElseIf SQLVersionCheck.sqlCloudVersion = SQL2008 Then
            If SQLVersionCheck.sqlLocalVersion = SQL2005 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2008 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2012 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2014 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2016 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2017 Then
                Return computeEditionCheck()
            End If

        ElseIf SQLVersionCheck.sqlCloudVersion = SQL2012 Then
            If SQLVersionCheck.sqlLocalVersion = SQL2005 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2008 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2012 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2014 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2016 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2017 Then
                Return computeEditionCheck()
            End If
        ElseIf SQLVersionCheck.sqlCloudVersion = SQL2014 Then
            If SQLVersionCheck.sqlLocalVersion = SQL2005 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2008 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2012 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2014 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2016 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2017 Then
                Return computeEditionCheck()
            End If
        ElseIf SQLVersionCheck.sqlCloudVersion = SQL2016 Then
            If SQLVersionCheck.sqlLocalVersion = SQL2005 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2008 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2012 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2014 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2016 Then
                Return computeEditionCheck()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2017 Then
                Return computeEditionCheck()
            End If
        ElseIf SQLVersionCheck.sqlCloudVersion = SQL2017 Then
            If SQLVersionCheck.sqlLocalVersion = SQL2005 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2008 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2012 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2014 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2016 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2017 Then
                Return computeEditionCheck()
            End If
        End If

        ' Reached when the local year matched none of the years the cloud branch tests, including
        ' an unset local year.
        Return False

    End Function

    ''' <summary>
    ''' Identical editions always pass. Beyond those, an Express cloud with a Standard local passes,
    ''' and a Developer or Enterprise local passes whatever the cloud edition is. For example, cloud
    ''' Enterprise with local Developer gives True, and cloud Standard with local Express gives
    ''' False. An unset edition compares as unequal to every constant, so it gives False unless the
    ''' last branch applies through the other side.
    ''' </summary>
    Public Function computeEditionCheck() As Boolean
        If SQLVersionCheck.sqlLocalEdition = EXPRESSEDITION And SQLVersionCheck.sqlCloudEdition = EXPRESSEDITION Then
            Return True
        ElseIf SQLVersionCheck.sqlLocalEdition = STANDARDEDITION And SQLVersionCheck.sqlCloudEdition = STANDARDEDITION Then
            Return True
        ElseIf SQLVersionCheck.sqlLocalEdition = DEVELOPEREDITION And SQLVersionCheck.sqlCloudEdition = DEVELOPEREDITION Then
            Return True
        ElseIf SQLVersionCheck.sqlLocalEdition = ENTERPRISEEDITION And SQLVersionCheck.sqlCloudEdition = ENTERPRISEEDITION Then
            Return True
        ElseIf (SQLVersionCheck.sqlCloudEdition = EXPRESSEDITION And SQLVersionCheck.sqlLocalEdition = STANDARDEDITION) Or
                (SQLVersionCheck.sqlLocalEdition = DEVELOPEREDITION) Or (SQLVersionCheck.sqlLocalEdition = ENTERPRISEEDITION) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' This is the stricter variant. Apart from the identical-string shortcut, only the same year
    ''' passes, and only for cloud years 2005, 2008 and 2012. Cloud 2014 or later falls through to
    ''' False even when the local year is the same.
    ''' </summary>
    Public Function isSQLVersionMatchLocalWithServer() As Boolean
        'Equal return true
        If cloudSQLVersion = localSQLVersion Then
            Return True
        End If

        'Compatibility validation of cloud / local sql server
        'Break down compatibility check with items like version year and editions

        If SQLVersionCheck.sqlCloudVersion = SQL2005 Then
            If SQLVersionCheck.sqlLocalVersion = SQL2005 Then
                Return computeEditionCheckForServer()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2008 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2012 Then
                Return False
            End If
        ElseIf SQLVersionCheck.sqlCloudVersion = SQL2008 Then
            If SQLVersionCheck.sqlLocalVersion = SQL2005 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2008 Then
                Return computeEditionCheckForServer()
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2012 Then
                Return False
            End If
        ElseIf SQLVersionCheck.sqlCloudVersion = SQL2012 Then
            If SQLVersionCheck.sqlLocalVersion = SQL2005 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2008 Then
                Return False
            ElseIf SQLVersionCheck.sqlLocalVersion = SQL2012 Then
                Return computeEditionCheckForServer()
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Only identical editions pass; there is no upgrade allowance. Cloud Standard with local
    ''' Enterprise gives False here, but True in computeEditionCheck.
    ''' </summary>
    Public Function computeEditionCheckForServer() As Boolean
        If SQLVersionCheck.sqlLocalEdition = EXPRESSEDITION And SQLVersionCheck.sqlCloudEdition = EXPRESSEDITION Then
            Return True
        ElseIf SQLVersionCheck.sqlLocalEdition = STANDARDEDITION And SQLVersionCheck.sqlCloudEdition = STANDARDEDITION Then
            Return True
        ElseIf SQLVersionCheck.sqlLocalEdition = DEVELOPEREDITION And SQLVersionCheck.sqlCloudEdition = DEVELOPEREDITION Then
            Return True
        ElseIf SQLVersionCheck.sqlLocalEdition = ENTERPRISEEDITION And SQLVersionCheck.sqlCloudEdition = ENTERPRISEEDITION Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' These are written by the constructor and read by all four check methods. Being Shared, they
    ''' hold the values from the most recent construction in the process.
    ''' </summary>
    Public Shared sqlLocalVersion As String
    Public Shared sqlCloudVersion As String
    Public Shared sqlLocalEdition As String
    Public Shared sqlCloudEdition As String
    ''' <summary>
    ''' These constants and the year strings below are compared by value against the shared fields,
    ''' so their text must match exactly what the constructor assigns.
    ''' </summary>
    Dim EXPRESSEDITION As String = "EXPRESS"
    Dim STANDARDEDITION As String = "STANDARD"
    Dim DEVELOPEREDITION As String = "DEVELOPER"
    Dim ENTERPRISEEDITION As String = "ENTERPRISE"
    ''' <summary>
    ''' These are kept as they were passed in, only for the exact-equality shortcut in both match
    ''' methods.
    ''' </summary>
    Dim cloudSQLVersion As String
    Dim localSQLVersion As String
    Dim SQL2005 As String = "2005"
    Dim SQL2008 As String = "2008"
    Dim SQL2012 As String = "2012"
    Dim SQL2014 As String = "2014"
    Dim SQL2016 As String = "2016"
    Dim SQL2017 As String = "2017"
End Class
Public Class SystemInformation_cls
    Implements IDisposable
    ''' <summary>
    ''' Held in whole gigabytes after the rounding in the constructor.
    ''' </summary>
    Private ram As Double
    Private cpucore As Double
    Private logicalcore As Double
    Private cpu_name As String
    Private os_ver As String
    Private os_name As String
    Public Sub New()
        ' The WMI value is in kilobytes, so dividing by 1024 squared gives gigabytes, rounded to a
        ' whole number. For example, 16,669,000 KB / 1,048,576 ≈ 15.9, which rounds to 16. If
        ' getSystemInfo returns an empty string, CDbl throws and the constructor fails instead of
        ' storing zero.
        ram = Math.Round(Double.Parse(CDbl(getSystemInfo("Win32_OPeratingSystem", "TotalVisibleMemorySize")) / Math.Pow(1024, 2)))
        ' On a machine with several processors the counts of every Win32_Processor instance are
        ' added, so this is the total across all processors.
        cpucore = sumSystemInfo("Win32_Processor", "numberofcores")
        logicalcore = sumSystemInfo("Win32_Processor", "numberoflogicalprocessors")
    End Sub
    ''' <summary>
    ''' The three names are queried fresh on every call, while RAM and core counts are fixed at
    ''' construction. With several processors, CPU_NAME is the last instance's name. A value that
    ''' could not be read appears as nothing after its "=".
    ''' </summary>
    Public Function getinfo() As String
        cpu_name = getSystemInfo("Win32_Processor", "name")
        os_ver = getSystemInfo("Win32_OperatingSystem", "version")
        os_name = getSystemInfo("Win32_OperatingSystem", "caption")
        Return "OS_NAME=" & os_name & "|OS_VERSION=" & os_ver & "|CPU_NAME=" & cpu_name & "|RAM=" & ram & "|CPU_PHYSICAL_CORE=" & cpucore & "|CPU_LOGICAL_CORE=" & logicalcore
    End Function
    ''' <summary>
    ''' The WMI objects are disposed inside the helpers, so nothing is left here to release.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
    ''' <summary>
    ''' Since ram and logicalcore are whole numbers, the middle tier needs 4 to 7 GB and exactly 3
    ''' logical cores. Any mixed case falls to 1. For example, 16 GB with 8 cores gives 5, 4 GB with
    ''' 3 gives 3, and both 6 GB with 4 and 8 GB with 2 give 1.
    ''' </summary>
    Public Function getThreadSize() As Integer
        If ram >= 8 And logicalcore >= 4 Then
            Return 5
        ElseIf ram < 8 And logicalcore < 4 And ram > 3 And logicalcore > 2 Then
            Return 3
        Else
            Return 1
        End If
    End Function
    ''' <summary>
    ''' Runs a select over the named WMI class and compares every property of every returned object
    ''' with the key, ignoring case. A later match overwrites an earlier one, so the last instance
    ''' wins. Any exception, including a null property value, is logged and swallowed, and the
    ''' method returns what was found before the failure, or "" if nothing was.
    ''' </summary>
    Private Shared Function getSystemInfo(ByVal mgmt_search As String, ByVal key As String) As String
        Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("select * from " & mgmt_search)
        Dim results As ManagementObjectCollection = Nothing
        Dim value As String = ""
        Try
            results = searcher.Get()
            For Each queryObj As ManagementObject In results
                For Each propData As PropertyData In queryObj.Properties
                    If propData.Name.ToLower.Equals(key.ToLower) Then
                        value = propData.Value.ToString()
                    End If
                Next
            Next
        Catch ex As Exception
            WriteSetupLog("I", ex.ToString, "SystemInformation", "getSystemInfo", True)
        Finally
            ' Disposal sits in Finally so the WMI searcher and results are released even when the
            ' query or a conversion throws.
            If results IsNot Nothing Then results.Dispose()
            searcher.Dispose()
        End Try
        Return value
    End Function
    ''' <summary>
    ''' Reads the property through the object's name indexer and adds it across all instances; no
    ''' instances gives 0. Nothing is caught here, so a missing or non-numeric property makes the
    ''' constructor throw, and the Using blocks still dispose the WMI objects.
    ''' </summary>
    Private Shared Function sumSystemInfo(ByVal mgmt_search As String, ByVal key As String) As Double
        Dim total As Double = 0
        Using searcher As ManagementObjectSearcher = New ManagementObjectSearcher("select * from " & mgmt_search)
            Using results As ManagementObjectCollection = searcher.Get()
                For Each queryObj As ManagementObject In results
                    total += Double.Parse(queryObj(key).ToString())
                Next
            End Using
        End Using
        Return total
    End Function
End Class
