' Supports the installer form: it exposes the current culture, title-cases text and fills the
' macro combo from the first field of each delimited entry in MacroverticalList, logging any
' failure.
Imports System.Management
Imports System.ServiceProcess
Imports Newtonsoft.Json
Imports System.Net.NetworkInformation
Imports ConnectPlusRestore
Imports System.IO.Compression
Imports System.Web.UI
Imports System.IO
Imports LumenWorks.Framework.IO.Csv
Imports SetupGSTSearch
Imports System.Globalization
Imports System.Data.SqlClient
Imports System.CodeDom.Compiler
Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

    Public WithEvents lblstategst As System.Windows.Forms.Label
    Public WithEvents cmbGSTTer As System.Windows.Forms.ComboBox

#Region " CODE TO DOWNLOAD FILES "



    Public Shared ReadOnly Property CurrentCulture() As CultureInfo
        Get
            Return System.Globalization.CultureInfo.CurrentCulture
        End Get

    End Property

#End Region


    Public Function ToTitleCase(ByVal titlestr As String) As String
        ' LCase runs first because ToTitleCase leaves all-uppercase words unchanged, so "NEW
        ' DELHI" would otherwise stay as is instead of becoming "New Delhi".
        Dim titleCased As String = New CultureInfo("en-US", False).TextInfo.ToTitleCase(LCase(titlestr))
        Return titleCased
    End Function


    Private Sub LoadcmbMacro()

        Try
            cmbMacro.Items.Clear()
            For i = 0 To UBound(MacroverticalList)
                Dim result() As String
                ' Split breaks on the whole six-character delimiter, and only the text before its
                ' first occurrence is shown.
                result = Split(MacroverticalList(i), "~!@#$%")

                cmbMacro.Items.Add(result(0))
            Next

            ' If MacroverticalList is empty, the loop adds nothing and this throws, which the
            ' handler logs.
            cmbMacro.SelectedIndex = 0
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "LoadcmbMacro", True)
        End Try
    End Sub
End Class
