' Maps product names and SKU codes onto the installer's edition setting and filters keystrokes for
' an order number field. GetproductSku picks a default SKU from SOLBENIA_ProductName. Every SKU it
' can pick is one that Skurelatedchanges maps to edition "PF". Skurelatedchanges turns a SKU into
' a two-letter EditionValue and then locks the edition choice frame. OrdernoValidation passes
' digit, lowercase letter, backspace and space key codes through and zeroes any other key code.
' Errors in the first two routines are written to the setup log rather than raised.
Imports LumenWorks.Framework.IO.Csv
Imports System.IO.Compression
Imports System.Runtime
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Xml.Serialization
Imports System.Security.Cryptography

Partial Public Class frmInstaller
    Inherits System.Windows.Forms.Form

#Region "structure mandatory"
    ''' <summary>
    ''' EDITION DECLEARATION
    ''' </summary>
    ''' <remarks></remarks>
    Sub Skurelatedchanges(ByRef skucode As String)
        Try
            ' Matching is exact and case-sensitive. A SKU not listed leaves EditionValue as it
            ' was. Several SKUs share one edition; for example, "500070SL", "501070SL" and
            ' "200050SL" all give "PF".
            Select Case skucode
                Case "500070CR", "500070CH"
                    EditionValue = "CR"

                Case "500070ST", "500070SR"
                    EditionValue = "SR"

                Case "500070SS", "500070SD", "500070SC"
                    EditionValue = "SD"

                Case "500070SL", "500070PL", "500070PC"
                    EditionValue = "PF"

                Case "500070CT", "500070EE", "500070EC"
                    EditionValue = "EE"

                Case "501070SS"
                    EditionValue = "SD"

                Case "501070SL"
                    EditionValue = "PF"

                Case "501070CT"
                    EditionValue = "EE"

                Case "502070CT", "502070EE", "502070EC"
                    EditionValue = "EE"

                Case "500065CR"
                    EditionValue = "CR"

                Case "500065ST", "500065SR"
                    EditionValue = "SR"

                Case "500065SS", "500065SD", "500065SC"
                    EditionValue = "SD"

                Case "500065SL", "500065PL", "500065PC"
                    EditionValue = "PF"

                Case "500065CT", "500065EE", "500065EC"
                    EditionValue = "EE"

                Case "501065SS"
                    EditionValue = "SD"

                Case "501065SL"
                    EditionValue = "PF"

                Case "501065CT"
                    EditionValue = "EE"

                Case "502065CT", "502065EE", "502065EC"
                    EditionValue = "EE"

                Case "200060ST", "200060SR"
                    EditionValue = "SR"

                Case "200060SS", "200060SD", "200060SC"
                    EditionValue = "SD"

                Case "200060SL", "200060PL", "200060PC"
                    EditionValue = "PF"

                Case "200060CT", "200060EE", "200060EC"
                    EditionValue = "EE"

                Case "200050ST"
                    EditionValue = "SR"

                Case "200050SS"
                    EditionValue = "SD"

                Case "200050SL"
                    EditionValue = "PF"

                Case "200050CT"
                    EditionValue = "EE"

                Case "900050SR"
                    EditionValue = "SR"

                Case "900050PL"
                    EditionValue = "PF"

                Case "900050EE"
                    EditionValue = "EE"

                Case "500070RC", "500065RC"
                    EditionValue = "RC"

                Case "500070DS", "500065DS"
                    EditionValue = "DS"

                Case "500070LP", "500065LP"
                    EditionValue = "LP"

                Case "500070ER", "500065ER", "200060ER"
                    EditionValue = "ER"

            End Select
            ' This runs whether or not the SKU matched, so the edition frame is disabled even for
            ' an unknown code.
            framEditiontype.Enabled = False
        Catch ex As Exception
            ' The exception is logged instead of rethrown, so the caller carries on with whatever
            ' EditionValue held before the failure.
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "Skurelatedchanges", True)
        End Try
    End Sub
    Sub GetproductSku()
        Try

            ' A product name that is not listed leaves skucode unchanged.
            If SOLBENIA_ProductName = "RPOS7" Then
                skucode = "500070PL"
            ElseIf SOLBENIA_ProductName = "RPOS6.5" Then
                skucode = "500065PL"
            ElseIf SOLBENIA_ProductName = "DE6" Then
                skucode = "200060PL"
            ElseIf SOLBENIA_ProductName = "DE5" Then
                skucode = "200050SL"
            End If
        Catch ex As Exception
            WriteSetupLog("E", ex.Message, "frmSetupWizard", "GetproductSku", True)
        End Try
    End Sub

    Function OrdernoValidation(ByRef kys As Object) As Object

        ' Codes 48 to 57 are '0' to '9' and 97 to 122 are 'a' to 'z'. Uppercase letters (65 to 90)
        ' and punctuation fall through to Case Else. Keys.Back (8) and Keys.Space (32) are
        ' accepted by the first case.
        Select Case kys
            Case 48 To 57, Keys.Back, Keys.Space
                OrdernoValidation = kys
            Case 97 To 122, Keys.Back, Keys.Space
                OrdernoValidation = kys
            Case Else
                ' Rejection reaches the caller through the ByRef argument, which is set to 0. On
                ' this path the function's return value is never assigned, so it stays Nothing.
                kys = 0
        End Select

    End Function
#End Region

End Class
