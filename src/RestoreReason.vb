''' <summary>
''' A form that shows the customer's cloud backup status and collects a reason for restoring. The
''' constructor rewrites the backup timestamp and picks a message from the sync status. The radio
''' buttons write a preset reason into the shared restoreReasonFromCustomer, or clear it and show
''' the free-text box for "Others". Proceed and Prev both need a non-empty reason before the form
''' closes, and read the text box when no preset is set. Only Proceed sets LicTypeFLG.
''' </summary>
Public Class RestoreReason

    Sub New(ByVal lastBackupRestoredinfo As String, ByVal lastSyncSts As String, ByVal customerName As String)
        InitializeComponent()
        With lblclouddatalastbackupDate
            .Text = "Please wait. while retrieving your cloud data information..."
            .TextAlign = ContentAlignment.MiddleCenter
            ' Pumps pending messages so the wait text is painted before the parsing and message
            ' choice below.
            Application.DoEvents()
            ' ParseExact throws if the input is not exactly in the year-first format. On success,
            ' the same timestamp is rebuilt day-first with the time kept.
            lastBackupRestoredinfo = DateTime.ParseExact(lastBackupRestoredinfo, "yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture).ToString("dd-MM-yyyy HH:mm:ss")
            .TextAlign = ContentAlignment.TopLeft
            ' Any status other than these four strings leaves the wait message showing, though it
            ' is now top-left aligned.
            If lastSyncSts = "COMPLETED" Then
                .Text = "Your cloud data is available till [ " & lastBackupRestoredinfo & " ] and version [" & ConnectPlusPreVersion & "].  The system will sync your data along with installation data and can get started in a click!"
            ElseIf lastSyncSts = "PENDING" Or lastSyncSts = "INPROGRESS" Then
                .Text = "Your last cloud data sync is [" & lastSyncSts.ToLower & "]. Please wait for some time and try again!"
            ElseIf lastSyncSts = "FAILED" Then
                .Text = "Your last cloud data sync is failed. Please get help from support team to analiyze the same. [Its just sample text need to reviewed and changed in final release]!"
            End If
        End With
        lblcustomerName.Text = "Hi " & customerName
        Set_enableButton(btnProceed)
        Set_enableButton(cmdPrev)
    End Sub

    Private Sub btnProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProceed.Click
        ' This is set before the reason check, so it stays 2 even when the form does not close.
        LicTypeFLG = 2
        ' A preset or an earlier entry closes the form at once. Otherwise the text box is read.
        ' Typing "x" under Others and clicking once stores "x" without closing, and a second click
        ' closes.
        If restoreReasonFromCustomer <> "" Then
            Me.Close()
        Else
            restoreReasonFromCustomer = txtreason.Text
            If restoreReasonFromCustomer = "" Then
                txtreason.Text = ""
                MsgBox("Please give your valid reason for restoration.", MsgBoxStyle.Information)
            End If
        End If
    End Sub

    Sub Set_disableButton(ByVal btn As System.Windows.Forms.Button)
        btn.BackColor = clrEnable
        btn.ForeColor = Color.Black
        btn.Enabled = False
    End Sub
    ''' <summary>
    ''' Shows, enables and recolours a button. Set_disableButton is its counterpart, which also
    ''' greys the text out.
    ''' </summary>
    Sub Set_enableButton(ByVal btn As System.Windows.Forms.Button)
        btn.Visible = True
        btn.BackColor = clrdisable
        btn.ForeColor = Color.White
        btn.Enabled = True
    End Sub

    ''' <summary>
    ''' Same validation as Proceed, but LicTypeFLG is left untouched.
    ''' </summary>
    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        If restoreReasonFromCustomer <> "" Then
            Me.Close()
        Else
            restoreReasonFromCustomer = txtreason.Text
            If restoreReasonFromCustomer = "" Then
                txtreason.Text = ""
                MsgBox("Please give your valid reason for restoration.", MsgBoxStyle.Information)
            End If
        End If
    End Sub

    Private Sub rbtnOthers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnOthers.CheckedChanged
        ReasonEnableVisible()
    End Sub

    Private Sub rbtnDatacorruption_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnDatacorruption.CheckedChanged
        restoreReasonFromCustomer = "Data corruption"
        ReasonDisableVisible()
    End Sub

    Private Sub rbtnOSCrash_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnOSCrash.CheckedChanged
        restoreReasonFromCustomer = "OS crash"
        ReasonDisableVisible()
    End Sub

    Private Sub rbtnHardWare_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnHardWare.CheckedChanged
        restoreReasonFromCustomer = "Hardware failure"
        ReasonDisableVisible()
    End Sub

    Private Sub rbtnRansome_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnRansome.CheckedChanged
        restoreReasonFromCustomer = "Ransomware / Virus attack"
        ReasonDisableVisible()
    End Sub

    ''' <summary>
    ''' Clearing the shared reason makes the buttons take the typed text instead of an earlier
    ''' preset.
    ''' </summary>
    Sub ReasonEnableVisible()
        restoreReasonFromCustomer = ""
        txtreason.Visible = True
    End Sub

    ''' <summary>
    ''' Text already typed stays in the hidden box but is ignored, since a preset makes the reason
    ''' non-empty.
    ''' </summary>
    Sub ReasonDisableVisible()
        txtreason.Visible = False
    End Sub

    Private Sub rbtnReinstall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnReinstall.CheckedChanged
        restoreReasonFromCustomer = "Re-installaton"
        ReasonDisableVisible()
    End Sub

    ''' <summary>
    ''' End terminates the whole application immediately, not just this form.
    ''' </summary>
    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        End
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
End Class
