' Stand-in for the CSV reader library LumenWorks.Framework.IO.Csv, which no registry here serves.
' Only the members the installer calls (ThreadImporter.bulkinsert), written from those calls: a
' real parser (header row, quoted fields with delimiters, line breaks and doubled quotes) that
' SqlBulkCopy reads as an IDataReader. See README.md.
Imports System.Data
Imports System.IO
Imports System.Text

Namespace Global.LumenWorks.Framework.IO.Csv

    Public Enum ParseErrorAction
        [RaiseEvent]
        AdvanceToNextLine
        ThrowException
    End Enum

    Public Class MalformedCsvException
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class MissingFieldCsvException
        Inherits MalformedCsvException
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ParseErrorEventArgs
        Inherits EventArgs
        Public Sub New(err As MalformedCsvException, action As ParseErrorAction)
            Me.Error = err
            Me.Action = action
        End Sub
        Public ReadOnly Property [Error] As MalformedCsvException
        Public Property Action As ParseErrorAction
    End Class

    Public Class CsvReader
        Implements IDataReader

        Private ReadOnly reader As TextReader
        Private ReadOnly delimiter As Char
        Private ReadOnly headers As String()
        Private fields As String()
        Private recordNumber As Long
        Private closed As Boolean

        ''' <summary>Column name (lower case) to the type its values are given as: Byte() (hex) or Guid.</summary>
        Public ReadOnly Property TypeMapping As New Dictionary(Of String, Type)
        Public Property DefaultParseErrorAction As ParseErrorAction = ParseErrorAction.[RaiseEvent]
        Public Event ParseError As EventHandler(Of ParseErrorEventArgs)

        ''' <summary>
        ''' hasHeaders and bufferSize are ignored here, so the first record always becomes the
        ''' header row; LumenWorks instead reads the first record as data when hasHeaders is False.
        ''' </summary>
        Public Sub New(reader As TextReader, hasHeaders As Boolean, delimiter As Char, bufferSize As Integer)
            Me.reader = reader
            Me.delimiter = delimiter
            ' The installer's files always start with their header row (hasHeaders True).
            headers = If(ReadRecord(), New List(Of String)).ToArray()
        End Sub

        ''' <summary>One record, or Nothing at the end of the text.</summary>
        Private Function ReadRecord() As List(Of String)
            If reader.Peek() < 0 Then Return Nothing
            Dim result As New List(Of String)
            Dim field As New StringBuilder()
            Dim quoted As Boolean = False
            Do
                Dim c As Integer = reader.Read()
                If c < 0 Then Exit Do
                Dim ch As Char = ChrW(c)
                If quoted Then
                    If ch = """"c Then
                        If reader.Peek() = AscW(""""c) Then
                            reader.Read()
                            field.Append(""""c)
                        Else
                            quoted = False
                        End If
                    Else
                        field.Append(ch)
                    End If
                ElseIf ch = """"c AndAlso field.Length = 0 Then
                    quoted = True
                ElseIf ch = delimiter Then
                    result.Add(field.ToString())
                    field.Clear()
                ElseIf ch = vbCr Then
                    If reader.Peek() = 10 Then reader.Read()
                    Exit Do
                ElseIf ch = vbLf Then
                    Exit Do
                Else
                    field.Append(ch)
                End If
            Loop
            result.Add(field.ToString())
            Return result
        End Function

        Public Function Read() As Boolean Implements IDataReader.Read
            Do
                Dim record As List(Of String) = ReadRecord()
                If record Is Nothing Then Return False
                recordNumber += 1
                If record.Count = 1 AndAlso record(0) = "" AndAlso headers.Length > 1 Then Continue Do
                If record.Count >= headers.Length Then
                    fields = record.ToArray()
                    Return True
                End If
                Dim err As New MissingFieldCsvException("Record " & recordNumber & " has " & record.Count & " of " & headers.Length & " fields.")
                Dim action As ParseErrorAction = DefaultParseErrorAction
                If action = ParseErrorAction.[RaiseEvent] Then
                    Dim args As New ParseErrorEventArgs(err, ParseErrorAction.ThrowException)
                    RaiseEvent ParseError(Me, args)
                    action = args.Action
                End If
                If action <> ParseErrorAction.AdvanceToNextLine Then Throw err
            Loop
        End Function

        Public ReadOnly Property FieldCount As Integer Implements IDataRecord.FieldCount
            Get
                Return headers.Length
            End Get
        End Property

        Public Function GetName(i As Integer) As String Implements IDataRecord.GetName
            Return headers(i)
        End Function

        Public Function GetOrdinal(name As String) As Integer Implements IDataRecord.GetOrdinal
            For i As Integer = 0 To headers.Length - 1
                If String.Equals(headers(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function

        Public Function GetFieldType(i As Integer) As Type Implements IDataRecord.GetFieldType
            Dim t As Type = Nothing
            Return If(TypeMapping.TryGetValue(headers(i).ToLower(), t), t, GetType(String))
        End Function

        Public Function IsDBNull(i As Integer) As Boolean Implements IDataRecord.IsDBNull
            Return fields(i) = ""
        End Function

        Public Function GetValue(i As Integer) As Object Implements IDataRecord.GetValue
            If IsDBNull(i) Then Return DBNull.Value
            Dim t As Type = GetFieldType(i)
            If t Is GetType(Byte()) Then
                Dim hex As String = fields(i)
                If hex.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then hex = hex.Substring(2)
                Return Enumerable.Range(0, hex.Length \ 2).Select(Function(k) Convert.ToByte(hex.Substring(k * 2, 2), 16)).ToArray()
            ElseIf t Is GetType(Guid) Then
                Return Guid.Parse(fields(i))
            End If
            Return fields(i)
        End Function

        Public Function GetValues(values() As Object) As Integer Implements IDataRecord.GetValues
            Dim n As Integer = Math.Min(values.Length, FieldCount)
            For i As Integer = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function

        Default Public ReadOnly Property Item(i As Integer) As Object Implements IDataRecord.Item
            Get
                Return GetValue(i)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Object Implements IDataRecord.Item
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Function GetString(i As Integer) As String Implements IDataRecord.GetString
            Return fields(i)
        End Function

        Public Function GetDataTypeName(i As Integer) As String Implements IDataRecord.GetDataTypeName
            Return GetFieldType(i).Name
        End Function

        Public Function GetBoolean(i As Integer) As Boolean Implements IDataRecord.GetBoolean
            Return Convert.ToBoolean(GetValue(i))
        End Function
        Public Function GetByte(i As Integer) As Byte Implements IDataRecord.GetByte
            Return Convert.ToByte(GetValue(i))
        End Function
        Public Function GetChar(i As Integer) As Char Implements IDataRecord.GetChar
            Return Convert.ToChar(GetValue(i))
        End Function
        Public Function GetDateTime(i As Integer) As Date Implements IDataRecord.GetDateTime
            Return Convert.ToDateTime(GetValue(i))
        End Function
        Public Function GetDecimal(i As Integer) As Decimal Implements IDataRecord.GetDecimal
            Return Convert.ToDecimal(GetValue(i))
        End Function
        Public Function GetDouble(i As Integer) As Double Implements IDataRecord.GetDouble
            Return Convert.ToDouble(GetValue(i))
        End Function
        Public Function GetFloat(i As Integer) As Single Implements IDataRecord.GetFloat
            Return Convert.ToSingle(GetValue(i))
        End Function
        Public Function GetGuid(i As Integer) As Guid Implements IDataRecord.GetGuid
            Return Guid.Parse(fields(i))
        End Function
        Public Function GetInt16(i As Integer) As Short Implements IDataRecord.GetInt16
            Return Convert.ToInt16(GetValue(i))
        End Function
        Public Function GetInt32(i As Integer) As Integer Implements IDataRecord.GetInt32
            Return Convert.ToInt32(GetValue(i))
        End Function
        Public Function GetInt64(i As Integer) As Long Implements IDataRecord.GetInt64
            Return Convert.ToInt64(GetValue(i))
        End Function
        Public Function GetBytes(i As Integer, fieldOffset As Long, buffer() As Byte, bufferoffset As Integer, length As Integer) As Long Implements IDataRecord.GetBytes
            Dim data As Byte() = CType(GetValue(i), Byte())
            If buffer Is Nothing Then Return data.Length
            Dim n As Integer = CInt(Math.Max(0, Math.Min(length, data.Length - fieldOffset)))
            Array.Copy(data, fieldOffset, buffer, bufferoffset, n)
            Return n
        End Function
        Public Function GetChars(i As Integer, fieldoffset As Long, buffer() As Char, bufferoffset As Integer, length As Integer) As Long Implements IDataRecord.GetChars
            If buffer Is Nothing Then Return fields(i).Length
            Dim n As Integer = CInt(Math.Max(0, Math.Min(length, fields(i).Length - fieldoffset)))
            fields(i).CopyTo(CInt(fieldoffset), buffer, bufferoffset, n)
            Return n
        End Function
        Public Function GetData(i As Integer) As IDataReader Implements IDataRecord.GetData
            Throw New NotSupportedException()
        End Function

        Public ReadOnly Property Depth As Integer Implements IDataReader.Depth
            Get
                Return 0
            End Get
        End Property
        Public ReadOnly Property IsClosed As Boolean Implements IDataReader.IsClosed
            Get
                Return closed
            End Get
        End Property
        Public ReadOnly Property RecordsAffected As Integer Implements IDataReader.RecordsAffected
            Get
                Return -1
            End Get
        End Property
        ''' <summary>
        ''' This stub gives Nothing, whereas LumenWorks builds a DataTable that describes each
        ''' column.
        ''' </summary>
        Public Function GetSchemaTable() As DataTable Implements IDataReader.GetSchemaTable
            Return Nothing
        End Function
        Public Function NextResult() As Boolean Implements IDataReader.NextResult
            Return False
        End Function
        ''' <summary>
        ''' Close here only sets the flag and leaves the given TextReader open, whereas LumenWorks
        ''' disposes that reader when it is closed or disposed.
        ''' </summary>
        Public Sub Close() Implements IDataReader.Close
            closed = True
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class
End Namespace
