Imports System.IO
Imports System.Net

#Region "FileDownloader class"

''' <summary>
''' Helper class to download files from web. Supports features such as automatic progress calculation (when possible).
''' </summary>
Public Class FileDownloader
#Region "Nested types"

	''' <summary>
	''' Helper class for storing file source and destination information for download.
	''' </summary>
	Public Class FileInfo

#Region "Fields"

		Private _Source As String
		Private _Destination As String

#End Region

#Region "Construction"

		Public Sub New()
			Me.New(Nothing, Nothing)


		End Sub

		Public Sub New(ByVal Source As String, ByVal Destination As String)
			Me._Source = Source
			Me._Destination = Destination


		End Sub

#End Region

#Region "Properties"

		''' <summary>
		''' Gets or sets the source path (URL) of file for download.
		''' </summary>
		Public Property Source() As String
			Get
				_Source = CStr(IIf(IsNothing(_Source), "", _Source))
				Return Me._Source
			End Get
			Set(ByVal value As String)
				Me._Source = value


				OnPropertyChanged(New EventArgs())


			End Set
		End Property

		''' <summary>
		''' Gets or sets the destination path to save the file locally.
		''' </summary>
		Public Property Destination() As String
			Get
				_Destination = CStr(IIf(IsNothing(_Destination), "", _Destination))
				Return Me._Destination
			End Get
			Set(ByVal value As String)
				Me._Destination = value


				OnPropertyChanged(New EventArgs())


			End Set
		End Property

#End Region

#Region "Events"

		''' <summary>
		''' Occurs when a file-related properties are changed.
		''' </summary>
		Public Event PropertyChanged As EventHandler

		''' <summary>
		''' Raises the PropertyChanged event.
		''' </summary>
		Protected Sub OnPropertyChanged(ByVal e As EventArgs)
			RaiseEvent PropertyChanged(Me, e)
		End Sub

#End Region
	End Class
	''' <summary>
	''' Represents a list of files to be downloaded.
	''' </summary>
	Public Class FileList
		Inherits List(Of FileInfo)

#Region "Construction"

		Friend Sub New()


		End Sub

#End Region
	End Class


#End Region

#Region "Construction"
	Public Sub New()
		Me.New(False)

	End Sub

	Public Sub New(ByVal SupportsProgress As Boolean)
		Me.New(SupportsProgress, AddressOf Internal_GetFileSize)


	End Sub

	Public Sub New(ByVal SupportsProgress As Boolean, ByVal FileSizeProvider As GetFileSizeDelegate)
		Me._Files = New FileList()
		Me._SupportsProgress = SupportsProgress
		Me._FileSizeProvider = FileSizeProvider

	End Sub

#End Region

#Region "Fields"

	Private _Files As FileList
	Private _LocalDirectory As String
	Private _SupportsProgress As Boolean
	Private _FileSizeProvider As GetFileSizeDelegate
	Private _CurrentIndex As Integer = -1
	Private _Sizes() As Long
	Private _Progress() As Long
	Private _TotalProgress As Long
	Private _TotalSize As Long

#End Region

#Region "Properties"
	Public ReadOnly Property Files() As FileList
		Get
			Return Me._Files

		End Get
	End Property

	''' <summary>
	''' Gets or sets the local directory. When set, all files are saved into the directory with filenames specified in Files list.
	''' When the directory is not set, all files must either have rooted paths or the current working direcotory is used.
	''' </summary>
	Public Property LocalDirectory() As String
		Get
			Return Me._LocalDirectory

		End Get
		Set(ByVal value As String)
			If Me._LocalDirectory <> value Then
				Me._LocalDirectory = value
				OnPropertyChanged(New EventArgs())

			End If
		End Set
	End Property

	''' <summary>
	''' Gets the current file index being downloaded
	''' </summary>
	Public ReadOnly Property CurrentIndex() As Integer
		Get
			Return Me._CurrentIndex

		End Get

	End Property

	''' <summary>
	''' Gets the current file Progress.
	''' </summary>
	Public ReadOnly Property CurrentProgress() As Long
		Get
			Return Me._Progress(Me.CurrentIndex)

		End Get

	End Property

	''' <summary>
	''' Gets the current File Size.
	''' </summary>
	Public ReadOnly Property CurrentSize() As Long
		Get
			Return Me._Sizes(Me.CurrentIndex)

		End Get

	End Property

	''' <summary>
	''' Gets the internal array of file sizes for files in Files list.
	''' </summary>
	Public ReadOnly Property Sizes() As Long()
		Get
			Return Me._Sizes

		End Get

	End Property

	''' <summary>
	''' Gets the file size from the Sizes array, whose index corresponds with index of file in Files list.
	''' </summary>
	Public ReadOnly Property Size(ByVal FileIndex As Integer) As Long
		Get
			Return Me._Sizes(FileIndex)

		End Get

	End Property

	''' <summary>
	''' Gets the file progress, whose index corresponds with index of file in Files list.
	''' </summary>
	Public ReadOnly Property Progress(ByVal FileIndex As Integer) As Long
		Get
			Return Me._Progress(FileIndex)

		End Get

	End Property

	''' <summary>
	''' Gets the total Progress occurred of all files currently in Files list.
	''' </summary>
	Public ReadOnly Property TotalProgress() As Long
		Get
			Return Me._TotalProgress

		End Get

	End Property

	''' <summary>
	''' Gets the total size in bytes of all files currently in Files list.
	''' </summary>
	Public ReadOnly Property TotalSize() As Long
		Get
			Return Me._TotalSize

		End Get

	End Property

	''' <summary>
	''' Gets the file progress in percentage (0 - 100), whose index corresponds with index of file in Files list.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal FileIndex As Integer) As Integer
		Get
			If Me.Size(FileIndex) <= 0 Then Return 0
			Dim pct As Integer = CInt(Me._Progress(FileIndex) * 100 / Me.Size(FileIndex))
			If pct > 100 Then pct = 100
			Return pct

		End Get

	End Property

	''' <summary>
	''' Gets or sets whether Progress should be calculated. When Progress is not calculated, the FileDownloadStarted event is not raised.
	''' </summary>
	Public Property SupportsProgress() As Boolean
		Get
			Return Me._SupportsProgress

		End Get
		Set(ByVal value As Boolean)
			If Me._SupportsProgress <> value Then
				Me._SupportsProgress = value
				OnPropertyChanged(New EventArgs())

			End If

		End Set
	End Property

#End Region

#Region "Events"

	''' <summary>
	''' Occurs when the file starts downloading
	''' </summary>

	Public Event FileDownloadStarted As EventHandler

	''' <summary>
	''' Occurs when the Progress changes.
	''' </summary>
	Public Event ProgressChanged As EventHandler


	''' <summary>
	''' Occurs when file sizes are calculated.
	''' </summary>
	Public Event FileSizesCalculationComplete As EventHandler


	''' <summary>
	''' Occurs when one of file-related properties are changed.
	''' </summary>
	Public Event PropertyChanged As EventHandler

	''' <summary>
	''' Occurs when the downloading process completes, once after all files.
	''' </summary>
	Public Event Completed As EventHandler

	''' <summary>
	''' Occurs when the downloading process starts or ends.
	''' </summary>
	Public Event StateChanged As EventHandler

	''' <summary>
	''' Occurs before the file sizes are calculated, and for each file whose size is calculated.
	''' </summary>
	Public Event CalculationFileSizesStarted As EventHandler
	Public Event CalculatingFileSize(ByVal sender As Object, ByVal fileNumber As Integer)

	''' <summary>
	''' Occurs before a file is requested, and after it is written.
	''' </summary>
	Public Event FileDownloadAttempting As EventHandler
	Public Event FileDownloadSucceeded As EventHandler

	''' <summary>
	''' Handled by the forms; this downloader has no cancel step that raises them.
	''' </summary>
	Public Event CancelRequested As EventHandler
	Public Event DeletingFilesAfterCancel As EventHandler
	Public Event Canceled As EventHandler

#End Region

#Region "Raise-Events methods (Event invocators)"

	''' <summary>
	''' Raises FileDownloadStarted event.
	''' </summary>
	Protected Overridable Sub OnFileDownloadStarted(ByVal e As EventArgs)
		RaiseEvent FileDownloadStarted(Me, e)

	End Sub


	''' <summary>
	''' Raises ProgressChanged event
	''' </summary>
	Protected Overridable Sub OnProgressChanged(ByVal e As EventArgs)
		RaiseEvent ProgressChanged(Me, e)


	End Sub

	''' <summary>
	''' Rasies FileSizesCalculationComplete event
	''' </summary>
	Protected Overridable Sub OnFileSizesCalculationComplete(ByVal e As EventArgs)
		RaiseEvent FileSizesCalculationComplete(Me, e)


	End Sub

	''' <summary>
	''' Raises PropertyChanged event
	''' </summary>
	Protected Overridable Sub OnPropertyChanged(ByVal e As EventArgs)
		RaiseEvent PropertyChanged(Me, e)


	End Sub

	''' <summary>
	''' Raises Completed event
	''' </summary>
	Protected Overridable Sub OnCompleted(ByVal e As EventArgs)
		RaiseEvent Completed(Me, e)


	End Sub

#End Region

#Region "File size, download, progress calculations"

	''' <summary>
	''' Represents the method that handles getting file size based on passed specified URL.
	''' </summary>
	Public Delegate Function GetFileSizeDelegate(ByVal FileSrc As String) As Long

	''' <summary>
	''' This is the default FileSizeProvider function which calculates the file size on the web using WebRequest and WebResponse.
	''' This function can be replaced with a custom function for determining the file size by passing it to the constructor.
	''' </summary>
	Public Shared Function Internal_GetFileSize(ByVal FileSrc As String) As Long


		Try
			Dim req As WebRequest = WebRequest.Create(FileSrc)
			Using resp As WebResponse = req.GetResponse()
				Return resp.ContentLength
			End Using

		Catch ex As WebException
			Return 0

		End Try


	End Function

	''' <summary>
	''' Calculates the total and individual sizes of files in Files list and populates Sizes array.
	''' </summary>
	Private Sub CalculateFilesSizes()
		ReDim Me._Sizes(Me.Files.Count - 1)
		ReDim Me._Progress(Me.Files.Count - 1)
		Me._TotalSize = 0
		RaiseEvent CalculationFileSizesStarted(Me, New EventArgs())

		For i As Integer = 0 To Me.Files.Count - 1
			RaiseEvent CalculatingFileSize(Me, i)

			Me._Sizes(i) = Me._FileSizeProvider(Me.Files(i).Source)
			Me._TotalSize += Me._Sizes(i)

		Next
	End Sub


	''' <summary>
	''' Downloads the file at specified index in Files list.
	''' </summary>
	''' <param name="Index">The index of file in Files list to download.</param>
	Private Sub DownloadFile(ByVal Index As Integer)
		Try
			Dim src As String = Me.Files(Index).Source
			Dim Dest As String = If(String.IsNullOrEmpty(Me.LocalDirectory), Me.Files(Index).Destination, System.IO.Path.Combine(Me.LocalDirectory, Me.Files(Index).Destination))
			RaiseEvent FileDownloadAttempting(Me, New EventArgs())
			Dim req As WebRequest = WebRequest.Create(src)
			Dim resp As WebResponse = req.GetResponse()

			Using ON_local As Stream = File.Create(Dest)

				Using openLocal As Stream = resp.GetResponseStream()

					CopyStream(openLocal, ON_local)
				End Using
			End Using

			RaiseEvent FileDownloadSucceeded(Me, New EventArgs())
		Catch excep As WebException
			Me._CurrentIndex = Me.Files.Count
		End Try
	End Sub

	''' <summary>
	''' Copies bytes from the web stream to the local stream.
	''' </summary>
	''' <param name="resp">The web response stream to read from.</param>
	''' <param name="Local">The local stream to write to.</param>
	Private Sub CopyStream(ByVal resp As Stream, ByVal Local As Stream)

		Dim buffer As Byte() = New Byte(1023) {} ' 1KB buffer
		Dim cnt As Integer

		'Copy by reading bytes from one stream writing to the another stream
		Do

			cnt = resp.Read(buffer, 0, buffer.Length)
			Local.Write(buffer, 0, cnt)
			Me._TotalProgress += cnt
			Me._Progress(Me.CurrentIndex) += cnt
			Me.OnProgressChanged(New EventArgs())

		Loop While cnt > 0


	End Sub

	''' <summary>
	''' Downloads files in Files list. If downloading process is already underway the function immediately returns
	''' </summary>
	Public Sub Start()
		If Me._CurrentIndex = -1 OrElse Me._CurrentIndex = Me.Files.Count Then
			'downloading not in progress
			Me._TotalProgress = 0
			RaiseEvent StateChanged(Me, New EventArgs())
			Me.CalculateFilesSizes()
			OnFileSizesCalculationComplete(New EventArgs())
			For i As Integer = 0 To Me.Files.Count - 1
				Me._CurrentIndex = i
				If Me.SupportsProgress Then
					Me.OnFileDownloadStarted(New EventArgs())

				End If
				Me.DownloadFile(i)
			Next
			Me._CurrentIndex = Me.Files.Count
			RaiseEvent StateChanged(Me, New EventArgs())
			Me.OnCompleted(New EventArgs())

		End If
	End Sub

#End Region

#Region "Static functions"

	Public Shared Function FormatSizeBinary(ByVal bytes As Long, ByVal fractionalDigits As Integer) As String

		Dim divisor As Long = CLng(CInt(Math.Pow(10, fractionalDigits)))


		Dim fileKB As Double = Math.Round((bytes / 1024))
		Dim val As String

		If bytes > 1048570 Then
			Try
				Dim fileMem As Double = Math.Round((fileKB / 1024), fractionalDigits)
				val = fileMem.ToString() + "MB"

			Catch
				val = fileKB.ToString & "KB"

			End Try
		ElseIf bytes > 1023 Then
			val = fileKB.ToString & "KB"

		Else
			val = bytes.ToString & "bytes"

		End If

		Return val


	End Function

	Public Shared Function FormatSizeBinary(ByVal bytes As Long) As String
		Return FormatSizeBinary(bytes, 3)

	End Function

#End Region

End Class

#End Region
