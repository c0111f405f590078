' Declares the fields of a Windows Forms class split across partial files: the designer-created
' controls, Win32 imports for reading the system default locale, writing a locale setting and
' posting window messages, and the form-level state its methods share. The constants pair with
' those imports, giving the short-date locale field, the setting-change message and the broadcast
' window handle. A file downloader is created along with the form and its events are bound through
' WithEvents. A row counter and two progress events are Shared, so they are common to every
' instance rather than tied to one form.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Threading
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports System.ServiceProcess
Imports System.Management
Imports Ionic.Zip
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Math
Imports ConnectPlusRestore.ConnectPlusRestoreLib
Imports ConnectPlusRestore
Imports SystemInformation
Imports System.Net.NetworkInformation

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The ANSI entry point is named, so lpLCData is marshalled as an ANSI string in the current
    ''' code page. The call returns False when Windows rejects the locale, the type or the data.
    ''' </summary>
    Private Declare Function SetLocaleInfo Lib "kernel32" Alias "SetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String) As Boolean
    ''' <summary>
    ''' Declare with no access modifier is Public inside a class, so other code can call this
    ''' import. The LCID it returns is the form that the Locale parameter of SetLocaleInfo accepts.
    ''' </summary>
    Declare Function GetSystemDefaultLCID Lib "kernel32" () As Integer

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblId As System.Windows.Forms.Label
    Friend WithEvents txtOutletAddr As System.Windows.Forms.RichTextBox
    Friend WithEvents txtOutletLoc As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents lblChooseOutlet As System.Windows.Forms.Label
    Friend WithEvents cmbOutlet As System.Windows.Forms.ComboBox
    Friend WithEvents refreshPic As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PnlInstallationType As System.Windows.Forms.Panel
    Friend WithEvents optClient As System.Windows.Forms.RadioButton
    Friend WithEvents optServer As System.Windows.Forms.RadioButton
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents pnlconnectPLus As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblclouddatalastbackupDate As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents pnlConnectPlusDBrestoration As System.Windows.Forms.Panel
    Friend WithEvents lblConnect As System.Windows.Forms.Label
    Friend WithEvents lblconnectPlusSts As System.Windows.Forms.Label
    Friend WithEvents pgBarConnectPlus As System.Windows.Forms.ProgressBar
    Friend WithEvents pnlInsSts As System.Windows.Forms.Panel
    Friend WithEvents pgNTinsContious As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInstallInfo As System.Windows.Forms.Label
    Friend WithEvents PnlLastTrans As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents DgTransaction As System.Windows.Forms.DataGridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents picFinish As System.Windows.Forms.PictureBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents butReinstallation As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblInstalledBy As System.Windows.Forms.Label
    Friend WithEvents PnlWebreporter As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents PrgConnectTotalCount As System.Windows.Forms.ProgressBar
    Friend WithEvents lblConnectTotal As System.Windows.Forms.Label
    Friend WithEvents cmbCPserverType As System.Windows.Forms.ComboBox
    Friend WithEvents webinstaller_version As System.Windows.Forms.Label
    Friend WithEvents importPath As System.Windows.Forms.TextBox

    Dim prg As ProgressBar
    Dim lblprg As Label
    Dim ConnectPlusDownloadflg As Boolean
    Dim ConnectPlusReqId As Long
    Dim Main_DBList() As String
    Dim ConnectplusDownloadCompleted As Boolean
    Dim IsFullFile As Boolean
    Dim sqlsetupPath As String
    Dim isManualSelection As Boolean
    Dim ClientMode As Boolean
    Dim InstallationisinProgress As Boolean

    Public outletId() As String
    Public outletName() As String
    Public outletLocation() As String
    Public outletEdition() As String
    Public outletAddr() As String
    Public outletMob() As String
    Public outletEmail() As String
    Public outletOrderNo() As String
    Public splitOrderNum As String
    Public splitCustId As String
    Public HQURL As String
    Public selectedOutletId As Integer
    Public IsHqKit As Boolean
    Dim agreedLastTranscation As Boolean
    Public de_financial_year_db As String
    Public OldIsDhcp As String
    Public NewIsDhcp As String
    ' for the latest installer script to name the setup file
    Public setup_filename As String
    Public setup_file_version As String

    'to enable the ihavesetup option
    Public is_ihavesetup_enabled As Boolean

    ''' <summary>
    ''' 31 (0x1F) is the Win32 LCType for the short-date pattern and 26 (0x1A) is WM_SETTINGCHANGE.
    ''' &amp;HFFFF, which VB reads as the Integer 65535, is HWND_BROADCAST, so posting that message
    ''' to that handle tells every top-level window that a setting changed.
    ''' </summary>
    Private Const LOCALE_SSHORTDATE As Int32 = 31
    Private Const WM_SETTINGCHANGE As Int32 = 26
    Private Const HWND_BROADCAST As Int32 = &HFFFF

    ''' <summary>
    ''' PostMessageA queues the message and returns at once without waiting for any window to
    ''' process it. A nonzero result only means the message was queued.
    ''' </summary>
    Private Declare Function PostMessage Lib "user32" Alias _
        "PostMessageA" (ByVal hwnd As Int32, _
        ByVal wMsg As Int32, ByVal wParam As Int32, _
        ByVal lParam As Int32) As Int32

    Dim baseSetupFilePath As String
    Dim loadedVerticalList As String

    Dim strQry As String
    Dim cdbObj As clsDBConn
    Dim insState As String ' this global variable are used in both installationprogress and outletdatabase thread 02.08.2010
    Dim DownloadState As Boolean ' check wheather downloadandinstallertron 22.08.2011
    ''' <summary>
    ''' Because the field is declared WithEvents and constructed in its initializer, the downloader
    ''' exists before the constructor body runs. Any method with a Handles clause on it is wired
    ''' automatically, and assigning a new object to the field moves those handlers to the new
    ''' object.
    ''' </summary>
    Dim WithEvents downloader As FileDownloader = New FileDownloader(False)
    Dim totalDownloadedFiles As Integer
    Dim inc_ver As Integer
    Public start_time As DateTime
    Public end_time As DateTime
    Public isconnectplus_restore As Boolean
    Public demopos As Boolean
    Dim flg As Boolean
    Dim IsShortOfSpace As Boolean
    ''' <summary>
    ''' Shared, so one count is read and changed by every frmInstaller instance and by any code that
    ''' reaches it through the class name.
    ''' </summary>
    Public Shared rowCount As Integer
    Dim FileName As String
    ''' <summary>
    ''' Typed as Object, so any member access on it is late bound and resolved only at run time,
    ''' which compiles only with Option Strict Off.
    ''' </summary>
    Public objconresPostRestoreStatus As Object
    Public cloudSQLVersion As String
    Public localSQLVersion As String
    ''' <summary>
    ''' Shared events are raised and subscribed through the class, not an instance. A handler added
    ''' with AddHandler stays attached after any form closes, until RemoveHandler is called.
    ''' </summary>
    Public Shared Event ProgressChanged1 As EventHandler
    Public Shared Event ProgressChanged2 As EventHandler


End Class
