''' <summary>
''' Holds one table's imported row count beside its cloud count.
''' </summary>
Public Class ImportMismatchedTableList
    Public Property dbname As String
    Public Property table_name As String
    Public Property imported_count As Integer
    Public Property cloud_count As Integer

End Class
