Imports System.IO
Imports System.Text
Class INIReadWrite


    'API function For reading an INI file
    Private Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" (ByVal lpAppName As String, ByVal lpKeyName As System.String, ByVal lpDefault As System.String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As System.String) As Integer

    'API function For writing an INI file
    Private Declare Unicode Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringW" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Boolean

    ''' <summary>
    ''' Reads the INI.
    ''' </summary>
    ''' <param name="File">The file.</param>
    ''' <param name="Section">The section.</param>
    ''' <param name="Key">The key.</param>
    ''' <returns>System.String.</returns>
    Public Shared Function ReadINI(ByVal File As String, ByVal Section As String, ByVal Key As String) As String

        Dim RetVal As New StringBuilder(500)
        ' A missing key or section returns the empty default, so callers cannot tell it from an
        ' empty value. Values longer than 499 characters come back cut short, since one of the 500
        ' slots holds the terminator.
        GetPrivateProfileString(Section, Key, "", RetVal, RetVal.Capacity, File)
        Return RetVal.ToString

    End Function

    ''' <summary>
    ''' Writes the INI.
    ''' </summary>
    ''' <param name="File">The file.</param>
    ''' <param name="Section">The section.</param>
    ''' <param name="Key">The key.</param>
    ''' <param name="Value">The value.</param>
    Public Shared Sub WriteINI(ByVal File As String, ByVal Section As String, ByVal Key As String, ByVal Value As String)

        ' Passing Nothing for Key removes the whole section, and Nothing for Value removes only
        ' that key.
        WritePrivateProfileString(Section, Key, Value, File)

    End Sub

End Class
