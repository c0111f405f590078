' Stand-in for the vendor's system assessment tool (SystemInformation), which is not to be had
' here. Only the members the installer calls (frmSysInfo), written from those calls: it reads this
' machine's drives, network interfaces, memory, processors and OS, and holds them against the
' requirements it asks of the SAM server at SAM_URL (here the vendor server stand-in). README.md.
Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports Newtonsoft.Json.Linq

Namespace Global.SystemInformation
    Public Class SystemInformation
        Private ReadOnly settings As JObject

        ''' <summary>json: SAM_URL, CUSTOMER_ID, RAN_BY, ISCLIENT, TIL_NAME.</summary>
        Public Sub New(json As String)
            settings = JObject.Parse(json)
        End Sub

        ''' <summary>The measured value of one requirement of the SAM server.</summary>
        Private Shared Function Measure(name As String) As Double
            Select Case name
                Case "RAM_GB" : Return Math.Round(New Microsoft.VisualBasic.Devices.ComputerInfo().TotalPhysicalMemory / 1024 ^ 3, 1)
                Case "PROCESSORS" : Return Environment.ProcessorCount
                Case "FREE_DISK_GB" : Return Math.Round(New DriveInfo(Path.GetPathRoot(Environment.SystemDirectory & Path.DirectorySeparatorChar)).AvailableFreeSpace / 1024 ^ 3, 1)
                Case "OS_64BIT" : Return If(Environment.Is64BitOperatingSystem, 1, 0)
            End Select
            Return 0
        End Function

        Public Function getSystemInfo() As String
            Dim result As New JObject(New JProperty("samRespMessage", ""), New JProperty("status", "success"),
                                      New JProperty("statusRemarks", "Your system meets the requirements."), New JProperty("isSATMadantory", False))
            Dim reply As JObject
            Try
                Using client As New WebClient()
                    reply = JObject.Parse(client.DownloadString(CStr(settings("SAM_URL")) & "/service/system_requirements.php?cust_id=" &
                        Uri.EscapeDataString(CStr(settings("CUSTOMER_ID"))) & "&is_client=" & CStr(settings("ISCLIENT"))))
                End Using
            Catch ex As Exception
                result("samRespMessage") = "The system requirements could not be read: " & ex.Message
                Return result.ToString()
            End Try
            result("isSATMadantory") = CBool(reply("isSATMadantory"))
            Dim groups As New JObject(New JProperty("hardwareInfo", New JArray()), New JProperty("softwareInfo", New JArray()), New JProperty("settingsInfo", New JArray()))
            Dim failed As Integer = 0
            For Each req As JObject In reply("requirements")
                Dim measured As Double = Measure(CStr(req("key")))
                Dim ok As Boolean = measured >= CDbl(req("minimum"))
                If Not ok Then failed += 1
                CType(groups(CStr(req("group"))), JArray).Add(New JObject(New JProperty("metaName", req("metaName")), New JProperty("sysSpecs", measured.ToString()),
                    New JProperty("samSpecs", req("samSpecs")), New JProperty("status", If(ok, "Success", If(CBool(reply("isSATMadantory")), "Mandatory Failure", "Warning"))),
                    New JProperty("helpURL", req("helpURL"))))
            Next
            If failed > 0 Then
                result("status") = "failure"
                result("statusRemarks") = failed & " requirement(s) of the system are not met."
            End If
            Dim drives As New JArray()
            For Each d As DriveInfo In DriveInfo.GetDrives()
                If d.IsReady AndAlso d.TotalSize > 0 Then
                    drives.Add(New JObject(New JProperty("IDirectory", d.RootDirectory.FullName), New JProperty("IName", d.VolumeLabel), New JProperty("File_System", d.DriveFormat),
                        New JProperty("TotalSpace", d.TotalSize), New JProperty("FreeSpace", d.TotalFreeSpace)))
                End If
            Next
            Dim networks As New JArray()
            For Each n As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                networks.Add(New JObject(New JProperty("IName", n.Name), New JProperty("IType", n.NetworkInterfaceType.ToString()), New JProperty("MAC", n.GetPhysicalAddress().ToString())))
            Next
            groups.Add("infoModel", New JObject(New JProperty("drives", drives), New JProperty("networks", networks)))
            result.Add("toolMetaInfo", groups)
            Return result.ToString()
        End Function
    End Class
End Namespace
