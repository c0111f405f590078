''' <summary>
''' Shows the rows of frmInstaller.importMismatchList in a grid and lets the user dismiss it. Both
''' btnProceed and cmdPrev just close the window, Label6 ends the whole program and Label5 minimizes
''' the window.
''' </summary>
Public Class ImportMismatchedResults
    Public Sub New()

        InitializeComponent()
        ' Bound once here in the constructor to the shared list on frmInstaller, right after the
        ' designer controls exist.
        importDataGrid.DataSource = frmInstaller.importMismatchList
        importDataGrid.Font = New Font("verdana", 11)
        ' Makes both buttons visible and clickable, with white text.
        Call Set_enableButton(btnProceed)
        Call Set_enableButton(cmdPrev)

    End Sub

    Private Sub btnProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProceed.Click
        Me.Close()
    End Sub
    Public Sub Set_disableButton(ByVal btn As Button)
        btn.BackColor = clrEnable
        btn.ForeColor = Color.Black
        btn.Enabled = False
    End Sub
    Public Sub Set_enableButton(ByVal btn As Button)
        btn.Visible = True
        btn.BackColor = clrdisable
        btn.ForeColor = Color.White
        btn.Enabled = True
    End Sub
    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Ends the entire application, not just this form.
    ''' </summary>
    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        End
    End Sub
    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub


    Private Sub ImportMismatchedResults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub


End Class
