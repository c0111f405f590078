' Holds the installer form's state and its cleanup. Shared fields keep progress counters,
' in-progress flags and database lists at class level, so every instance sees the same values.
' Instance fields hold a logger, per-product string slots, tooltip and radio button storage, and
' layout positions. Dispose releases designer components and then the base form.
Imports System.IO.Compression
Imports Microsoft.Win32
Imports typoDbErrorHandling
Imports System.Security.Permissions
Imports System.Management
Imports ConnectPlusRestore
Imports log4net
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Public Shared prgprog As Integer = 0
    Public Shared totalchunk As Integer = 0
    ''' <summary>
    ''' Both shared flags start as True, so they read as in progress until other code sets them
    ''' False.
    ''' </summary>
    Public Shared downloadinprogress As Boolean = True
    Public Shared importInProgress As Boolean = True
    Public Shared maxCount As Integer = 0

    ''' <summary>
    ''' The logger is named after the declaring type, taken from the current method by reflection.
    ''' </summary>
    Private log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
    Private Archival_DBList() As String = {}
    Private dblist As New List(Of String)

    Private fileCount As Integer = 0
    Private totalZipFileSize As Long = 0
    Private total As Long = 0
    Private lastVal As Long = 0
    Private sumZipFile As Long = 0
    ''' <summary>
    ''' As shared lists, their entries outlive any single form instance.
    ''' </summary>
    Public Shared connect_db_list As New List(Of DbList)
    Public Shared importMismatchList As New List(Of ImportMismatchedTableList)

    ''' <summary>
    ''' A bound of 2 gives three slots, indexes 0 to 2, in each of these arrays.
    ''' </summary>
    Private tmpProdName(2) As String
    Private tmpVersion(2) As String
    Private tmpFcode(2) As String
    Private tmpPGroup(2) As String
    Private tmpsetupLink(2) As String
    Private tmpsampleDBLink(2) As String
    Private tmpstablesetupLink(2) As String
    Private tmpstableVersion(2) As String
    Private tmpstablesampleDBLink(2) As String
    Private tmpPrdAlias(2) As String
    Private tmprcmsetup(2) As String

    Public tt As New ToolTip
    ''' <summary>
    ''' A bound of 100 gives 101 slots, indexes 0 to 100.
    ''' </summary>
    Private Dyn_RadioButton(100) As RadioButton

    Private InstallPath As String = My.Application.Info.DirectoryPath

    Private prdpath As String = ""

    Private Xpos_vertical As Integer = 20
    Private Ypos_vertical As Integer = 35

    Private strTranYearList As String = ""
    Public lastSyncSts As String = ""
    Public ServiceName As String = "WebSync"

    Public is_reason_screen_already_shown As Boolean = False

    Public isTableExists As Object = True

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only when disposing is True. The Finally block still runs
            ' the base Dispose if this throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
