' A form that gathers system information and shows it as a checklist. The constructor packs its
' arguments into a JSON object and prepares the grid columns and status icons. Load passes that
' JSON to SystemInformation.getSystemInfo, then turns the returned sections into header rows and
' data rows. Finally it colours the remarks label and sets up the proceed button. A caller can
' read doproceed after the form closes: it is True only when the user pressed the button while it
' was not labelled Exit.
Imports System.ComponentModel
Imports Newtonsoft.Json.Linq
Imports System.Drawing
Imports SystemInformation

Public Class frmSysInfo

    ''' <summary>
    ''' Request payload built once in the constructor; Load serializes it, and its five keys are the
    ''' only input passed to getSystemInfo.
    ''' </summary>
    Dim Jo As JObject
    ''' <summary>
    ''' Status icons are created in InitializeDataGrid and handed out by getBitmapImage, so every
    ''' row with the same status shares one Bitmap instance.
    ''' </summary>
    Private bm_success As Bitmap
    Private bm_failure As Bitmap
    Private bm_warning As Bitmap
    Private bm_default As Bitmap
    Private bm_info As Bitmap
    ''' <summary>
    ''' Starts False and becomes True only in btn_proceed_Click, so closing the form any other way
    ''' leaves it False.
    ''' </summary>
    Public doproceed As Boolean

    ''' <summary>
    ''' InitializeDataGrid must run after InitializeComponent because it configures dg_sysinfo.
    ''' Omitted optional arguments still appear in the JSON, as empty strings or False.
    ''' </summary>
    Public Sub New(ByVal samurl As String, ByVal custid As String, Optional ByVal ranby As String = "", Optional ByVal isClient As Boolean = False, Optional ByVal tilName As String = "")
        InitializeComponent()
        InitializeDataGrid()
        Jo = New JObject(
            New JProperty("SAM_URL", samurl),
            New JProperty("CUSTOMER_ID", custid),
            New JProperty("RAN_BY", ranby),
            New JProperty("ISCLIENT", isClient),
            New JProperty("TIL_NAME", tilName)
        )
        ' Hidden until Load has filled the grid and the status label.
        pnl_sys_info.Visible = False
        doproceed = False
    End Sub

    Private Sub InitializeDataGrid()
        ' A 1x1 white image that acts as the blank status icon. As the column default it shows in
        ' rows whose Status cell is never set, such as header rows.
        Me.bm_default = New Bitmap(1, 1)
        Me.bm_default.SetPixel(0, 0, Color.White)
        ' Each resource image is scaled to 20x20 so it fits the 60-pixel Status column.
        Me.bm_success = New Bitmap(CType(My.Resources.ResourceManager.GetObject("success"), Image), 20, 20)
        Me.bm_failure = New Bitmap(CType(My.Resources.ResourceManager.GetObject("_error"), Image), 20, 20)
        Me.bm_warning = New Bitmap(CType(My.Resources.ResourceManager.GetObject("images"), Image), 20, 20)
        Me.bm_info = New Bitmap(CType(My.Resources.ResourceManager.GetObject("info"), Image), 20, 20)
        dg_sysinfo.AllowUserToAddRows = False
        dg_sysinfo.ReadOnly = True
        dg_sysinfo.AllowUserToResizeRows = False
        dg_sysinfo.AllowUserToOrderColumns = False
        dg_sysinfo.AllowUserToResizeColumns = False
        dg_sysinfo.AutoGenerateColumns = False
        dg_sysinfo.MultiSelect = False
        dg_sysinfo.ReadOnly = True

        ' Column order matters: AddDefaultInfo fills cells by position, and SelectionChanged reads
        ' indexes 3 and 4.
        dg_sysinfo.Columns.Add("Checklist", "Check List")
        dg_sysinfo.Columns.Add("System_Information", "System Information")
        dg_sysinfo.Columns.Add("EvveVo_Recomended", "EvveVo Recomended")

        Dim img_column As New DataGridViewImageColumn
        img_column.Name = "Status"
        img_column.HeaderText = "Status"
        img_column.ImageLayout = DataGridViewImageCellLayout.Normal
        img_column.Image = bm_default

        dg_sysinfo.Columns.Add(img_column)
        dg_sysinfo.Columns.Add("HelpUrl", "HelpUrl")
        dg_sysinfo.Columns("HelpUrl").Visible = False
        dg_sysinfo.Columns(0).Width = 245
        dg_sysinfo.Columns(1).Width = 255
        dg_sysinfo.Columns(2).Width = 255
        dg_sysinfo.Columns(3).Width = 60
        dg_sysinfo.Columns("EvveVo_Recomended").DefaultCellStyle.WrapMode = DataGridViewTriState.True
        dg_sysinfo.Columns("System_Information").DefaultCellStyle.WrapMode = DataGridViewTriState.True
        ' Together with the WrapMode settings, this lets multi-line values such as ParseInfo's
        ' drive text grow their rows.
        dg_sysinfo.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
    End Sub

    Private Sub frmSysInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Showing the form and pumping messages paints it, with a disabled button, before the
        ' synchronous getSystemInfo call blocks the UI thread.
        Me.Show()
        Set_disableButton(btn_proceed)
        Application.DoEvents()
        Dim JSON_str As String = Jo.ToString
        ' The response is expected to carry samRespMessage, statusRemarks, status and
        ' isSATMadantory; toolMetaInfo is optional.
        Dim SATResult As JObject = JObject.Parse(New SystemInformation.SystemInformation(JSON_str).getSystemInfo())
        ' A non-empty samRespMessage is fatal: it is shown as an error and the process exits with
        ' code 0, before any rows are added.
        If Not String.IsNullOrEmpty(SATResult("samRespMessage").ToString()) Then
            MessageBox.Show(SATResult("samRespMessage").ToString(), "Webinstaller", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Environment.Exit(0)
        End If
        For Each prop As JProperty In SATResult.Properties
            Select Case prop.Name
                Case "toolMetaInfo"
                    ' The toolMetaInfo value is re-parsed from its string form. Only the four keys
                    ' below add rows, in the order they appear in the response; other keys are
                    ' skipped.
                    For Each toolprop As JProperty In JObject.Parse(prop.Value.ToString).Properties
                        Select Case toolprop.Name
                            Case "hardwareInfo"
                                AddDefalutSubHeader("Hardware")
                                AddDefaultInfo(toolprop.Value.ToString)
                            Case "softwareInfo"
                                AddDefalutSubHeader("Sofware")
                                AddDefaultInfo(toolprop.Value.ToString)
                            Case "settingsInfo"
                                AddDefalutSubHeader("Settings")
                                AddDefaultInfo(toolprop.Value.ToString)
                            ' infoModel is an object of arrays rather than an array of checklist
                            ' rows, so it goes through ParseInfo instead of AddDefaultInfo.
                            Case "infoModel"
                                AddDefalutSubHeader("Information")
                                ParseInfo(toolprop.Value.ToString)
                        End Select
                    Next

            End Select
        Next
        lbl_satinfo.Text = SATResult("statusRemarks").ToString
        ' The button is enabled before the status check, so it is clickable in every branch; only
        ' the mandatory-failure branch relabels it Exit.
        Set_enableButton(btn_proceed)
        If SATResult("status").ToString.Equals("success", StringComparison.InvariantCultureIgnoreCase) Then
            lbl_satinfo.ForeColor = Color.Green
        Else
            ' For example, status "failed" with isSATMadantory false leaves the button as proceed
            ' and keeps the label's default colour.
            If Convert.ToBoolean(SATResult("isSATMadantory")) Then
                btn_proceed.Text = "Exit"
                lbl_satinfo.ForeColor = Color.Red
            Else
                Set_enableButton(btn_proceed)
            End If
        End If

        pnl_sys_info.Visible = True
    End Sub

    ''' <summary>
    ''' For example, a drive with IDirectory "C:\" and IName "Sys" becomes a row titled "C:\ (Sys)"
    ''' with a three-line detail cell. Keys other than drives and networks are ignored.
    ''' </summary>
    Private Sub ParseInfo(val As String)
        For Each prop As JProperty In JObject.Parse(val).Properties
            Select Case prop.Name
                Case "drives"
                    AddDefaultH4(prop.Name)
                    For Each info As JObject In JArray.Parse(prop.Value.ToString)
                        AddInfo(String.Format("{0} ({1})", info("IDirectory"), info("IName")), String.Format("File System : {0}{1}Total Space : {2}{3}Free Space : {4}", info("File_System"), Environment.NewLine, info("TotalSpace"), Environment.NewLine, info("FreeSpace")))
                    Next
                Case "networks"
                    AddDefaultH4(prop.Name)
                    For Each info As JObject In JArray.Parse(prop.Value.ToString)
                        AddInfo(info("IName").ToString, String.Format("Type : {0}{1}MAC : {2}", info("IType"), Environment.NewLine, info("MAC")))
                    Next
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Header rows fill only the first cell, so the other cells stay empty and the Status cell
    ''' shows the column's blank default image.
    ''' </summary>
    Public Sub AddDefalutSubHeader(ByVal val As String)
        Dim index As Integer = dg_sysinfo.Rows.Add(New Object() {val})
        dg_sysinfo.Rows.Item(index).DefaultCellStyle.BackColor = Color.Aqua
        dg_sysinfo.Rows.Item(index).DefaultCellStyle.ForeColor = Color.Black
        dg_sysinfo.Rows.Item(index).DefaultCellStyle.Font = New Font("Verdana", 12, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' A smaller grey sub-heading used by ParseInfo, which passes the raw key name such as
    ''' "drives".
    ''' </summary>
    Public Sub AddDefaultH4(ByVal val As String)
        Dim index As Integer = dg_sysinfo.Rows.Add(New Object() {val})
        dg_sysinfo.Rows.Item(index).DefaultCellStyle.BackColor = Color.Aqua
        dg_sysinfo.Rows.Item(index).DefaultCellStyle.ForeColor = Color.Gray
        dg_sysinfo.Rows.Item(index).DefaultCellStyle.Font = New Font("Verdana", 9, FontStyle.Bold)
    End Sub

    Public Sub AddInfo(ByVal metaname As String, ByVal value As String)
        dg_sysinfo.Rows.Add(New Object() {metaname, value})
    End Sub

    ''' <summary>
    ''' Each element needs metaName, sysSpecs, samSpecs, status and helpURL, placed into columns 0
    ''' to 4 in that order.
    ''' </summary>
    Public Sub AddDefaultInfo(ByVal val As String)
        For Each rowinf As JObject In JArray.Parse(val.ToString)
            dg_sysinfo.Rows.Add(New Object() {rowinf("metaName").ToString, rowinf("sysSpecs").ToString, rowinf("samSpecs").ToString, getBitmapImage(rowinf("status").ToString), rowinf("helpURL").ToString})
        Next
    End Sub

    ''' <summary>
    ''' The match is case-sensitive, so "success" in lower case falls through to the blank image;
    ''' both failure kinds share one icon.
    ''' </summary>
    Private Function getBitmapImage(status As String) As Bitmap
        Select Case status
            Case "Success"
                Return bm_success
            Case "Failure", "Mandatory Failure"
                Return bm_failure
            Case "Warning"
                Return bm_warning
            Case "Information"
                Return bm_info
            Case Else
                Return bm_default
        End Select
    End Function

    Private Sub dg_sysinfo_CellPainting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dg_sysinfo.CellPainting
    End Sub

    ''' <summary>
    ''' When a Status cell is selected, this reads the same row's hidden HelpUrl.
    ''' </summary>
    Private Sub dg_sysinfo_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg_sysinfo.SelectionChanged
        Try
            If dg_sysinfo.SelectedCells.Count > 0 Then
                Dim sele As DataGridViewCell = dg_sysinfo.SelectedCells.Item(0)
                If sele.ColumnIndex = 3 Then
                    Dim url As String = CStr(dg_sysinfo.Rows(sele.RowIndex).Cells(4).Value)
                End If
            End If
        Catch ex As Exception

        End Try
        ' ClearSelection raises SelectionChanged again, but with no selected cells the count check
        ' ends that call, so the grid never shows a highlight.
        dg_sysinfo.ClearSelection()
    End Sub

    ''' <summary>
    ''' Ends the whole process at once, so the caller never sees doproceed.
    ''' </summary>
    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        Environment.Exit(0)
    End Sub

    ''' <summary>
    ''' Keeps the button unclickable while Load gathers information; Set_enableButton reverses this
    ''' and also forces the button visible.
    ''' </summary>
    Public Sub Set_disableButton(ByVal btn As Button)
        btn.BackColor = modCommon.clrEnable
        btn.ForeColor = Color.Black
        btn.Enabled = False
    End Sub
    Public Sub Set_enableButton(ByVal btn As Button)
        btn.Visible = True
        btn.BackColor = modCommon.clrdisable
        btn.ForeColor = Color.White
        btn.Enabled = True
    End Sub

    ''' <summary>
    ''' The "Exit" label is set only by Load's mandatory-failure branch. In that case the process
    ''' ends; otherwise the form closes with doproceed True.
    ''' </summary>
    Private Sub btn_proceed_Click(sender As Object, e As EventArgs) Handles btn_proceed.Click
        If (CType(sender, Button).Text.Equals("Exit")) Then
            Environment.Exit(0)
        Else
            doproceed = True
            Me.Close()
        End If
    End Sub
End Class
