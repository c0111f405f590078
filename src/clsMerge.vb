''' <summary>
''' Joins the downloaded parts of a cloud backup (ConnectPlusDB.NNNN.zip.temp) in part order into
''' one zip.
''' </summary>
Public Class clsMerge
    Public Shared Sub MergeFile(ByVal partsFolder As String, ByVal zipPath As String)
        Dim parts As String() = IO.Directory.GetFiles(partsFolder, "ConnectPlusDB.*.zip.temp")
        Array.Sort(parts, Function(a, b) Val(IO.Path.GetFileName(a).Split("."c)(1)).CompareTo(Val(IO.Path.GetFileName(b).Split("."c)(1))))
        Using output As IO.FileStream = IO.File.Create(zipPath)
            For Each part As String In parts
                Using input As IO.FileStream = IO.File.OpenRead(part)
                    input.CopyTo(output)
                End Using
            Next
        End Using
    End Sub
End Class
