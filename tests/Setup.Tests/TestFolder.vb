''' <summary>
''' Returns a new folder under the temp folder's setup-tests folder, named by a fresh GUID.
''' </summary>
Public Module TestFolder
    Public Function Create() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "setup-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function
End Module
