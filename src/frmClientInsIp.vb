' Declares part of a Windows Forms form class that holds the form's state fields, its disposal
' logic and a constructor that builds the designer controls.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.IO.Compression

Imports log4net
Imports System.Management

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmClientInsIp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose(True) call, and only when the
            ' container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim cdbObj As clsDBConn

    Private srvr_ip As String

    Dim prg As ProgressBar
    Dim lblprg As Label

    Private baseSetupFilePath As String
    Private InstallationisinProgress As Boolean


    ' Variables for BacUp Installer Download
    Private setup_filename As String
    Private setup_file_version As String
    Dim is_ihavesetup_enabled As Boolean
    Dim sqlsetupPath As String

    Dim totalDownloadedFiles As Integer
    Dim inc_ver As Integer
    Dim flg As Boolean
    Dim IsShortOfSpace As Boolean

    Dim pdtname As String

    Dim dwldsetup As Boolean

    Dim prdpath As String = ""

    Dim dwldSqlSetup As Boolean

    Dim objCI As New clsClientInstallation
    Public client_name As String = ""

    Public isBackupSelected As Boolean
    Public isZipOrFolder As Boolean
    ''' <summary>
    ''' Typed as Object, so it holds a boxed Boolean False until something else is assigned.
    ''' </summary>
    Public sql_clone_available As Object = False


    Dim fileCount As Integer = 0

    Public start_time, end_time As DateTime


    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive this downloader's events; field
    ''' initializers like this run before the constructor body.
    ''' </summary>
    Private WithEvents downloader As New FileDownloader(False)

    Private totalZipFileSize As Long = 0
    Private total As Long = 0
    Private lastVal As Long = 0
    Private sumZipFile As Long = 0

    Private _version As String
    Private _custid As String
    Private _customername As String
    Private _vertical As String
    Private _serverOrClient As String
    Private _lastTransactiondata As String
    Private _lastBillNo As String
    Private _prdName As String
    Private _serverVersion As String

    ''' <summary>
    ''' InitializeComponent must run here to create and lay out the form's controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
