Imports System.IO
Imports System.Text
Imports System.Security.Cryptography


Public Class clsHashValue

    ''' <summary>
    ''' Returns the file's MD5 as uppercase hex, reading a shared-read stream with an 8 KB buffer.
    ''' Errors are swallowed, and Nothing is returned.
    ''' </summary>
    Public Function getHashValue(ByVal strPath As String) As String

        Try
            Dim fs As New FileStream(strPath, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)

            Dim md5 As New MD5CryptoServiceProvider

            Try
                md5.ComputeHash(fs)
            Finally
                fs.Close()
            End Try

            Dim hash As Byte() = md5.Hash

            Dim sb As New StringBuilder
            Dim b As Byte

            For Each b In hash
                ' X1 sets a minimum of one digit, so byte 10 gives A and byte 171 gives AB.
                sb.Append(String.Format("{0:X1}", b))
            Next

            getHashValue = sb.ToString()
        Catch ex As Exception
        End Try
    End Function
End Class
