' Stand-in for the vendor's PostToCRM library, which reports an installer fault to the vendor's
' CRM and is not to be had here. Only the members the installer calls, written from those calls;
' it posts to the SAM server at samServerPath (here the vendor server stand-in). See README.md.
Imports System.Collections.Specialized
Imports System.Net

Namespace Global.PostToCRM
    Public Class PostIssuesToSAM
        Public Enum severity
            medium
            High
        End Enum

        Public Enum priority
            medium
            High
        End Enum

        Private ReadOnly fields As New NameValueCollection()
        Private ReadOnly samServerPath As String

        Public Sub New(product As String, custId As String, orderNo As String, sku As String, version As String, samServerPath As String, appCode As String)
            Me.samServerPath = samServerPath
            fields("product") = product
            fields("cust_id") = custId
            fields("order_no") = orderNo
            fields("sku") = sku
            fields("version") = version
            fields("app_code") = appCode
        End Sub

        ''' <summary>Posts one fault; returns the server's answer.</summary>
        Public Function postError(message As String, severity As severity, priority As priority, status As String) As String
            Dim form As New NameValueCollection(fields)
            form("message") = message
            form("severity") = severity.ToString()
            form("priority") = priority.ToString()
            form("status") = status
            Using client As New WebClient()
                Return Text.Encoding.UTF8.GetString(client.UploadValues(samServerPath & "/service/post_issue.php", form))
            End Using
        End Function
    End Class
End Namespace
