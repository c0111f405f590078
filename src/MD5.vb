''' <summary>
''' The hex MD5 digest of a string, as Installed.ini and unins.ini hold it.
''' </summary>
Public Class MD5
    Public Function DigestStrToHexStr(ByVal text As String) As String
        Using hasher As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            Return BitConverter.ToString(hasher.ComputeHash(System.Text.Encoding.UTF8.GetBytes(text))).Replace("-", "").ToLower()
        End Using
    End Function
End Class
