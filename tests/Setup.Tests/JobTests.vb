Imports Microsoft.Win32

''' <summary>Short runs of the wizard's smaller jobs, through frmInstaller as the program starts it.</summary>
Public Class JobTests
    <Fact>
    Public Sub InstalledByLooksUpTheEmployeeOrPartnerByMobileNumber()
        Using form As frmInstaller = StartInstaller()
            form.txtInstalledBy.Text = "9000000001"
            Assert.Equal("Hi, Priya Raman", form.lblInstalledBy.Text)
            form.txtInstalledBy.Text = "9000000009"
            Assert.Equal("No employee or partner has the mobile number 9000000009", form.lblInstalledBy.Text)
            Assert.Equal(System.Drawing.Color.Red, form.lblInstalledBy.ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub APreviousInstallationTurnsContinueIntoUninstall()
        Registry.CurrentUser.CreateSubKey("Software\EvveVo").SetValue("RPOS7PATH", TestFolder.Create())
        Try
            Using form As frmInstaller = StartInstaller()
                form.txtContactinfo.Text = "9840054321"
                form.chkLicense.Checked = True
                Answering(Sub() form.cmdNext.PerformClick())

                Assert.Equal("Uninstall", form.cmdNext.Text)
                Assert.Single(Messages, Function(m) m.StartsWith("System has identified the previous installation present in your PC"))
                Assert.False(form.framEdition.Visible)
            End Using
        Finally
            Registry.CurrentUser.OpenSubKey("Software\EvveVo", True).DeleteValue("RPOS7PATH")
        End Try
    End Sub

    <Fact>
    Public Sub AnHqKitChoosesAnOutletAndRefreshesTheOutletList()
        Using form As frmInstaller = StartInstaller()
            form.txtCustId.Text = "1003"
            form.txtContactinfo.Text = "9840077777"
            form.chkLicense.Checked = True
            Answering(Sub() form.cmdNext.PerformClick())
            Assert.Equal({"Anna Nagar", "Adyar"}, form.cmbOutlet.Items.Cast(Of String))

            form.cmbOutlet.SelectedIndex = 1
            Assert.Equal(502, form.selectedOutletId)
            Assert.Equal("LB Road, Adyar", form.txtOutletAddr.Text)
            Assert.True(form.panelOutletInfo.Visible)

            form.cmbOutlet.Items.Clear()
            CallPrivate(form, "refreshPic_Click", form.refreshPic, EventArgs.Empty)
            Assert.Equal({"Anna Nagar", "Adyar"}, form.cmbOutlet.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub TheAdditionalDetailsOfADrugAndChemistShopTakeItsLicenceNumbers()
        Using form As frmInstaller = StartInstaller()
            VerticalId = VerticalIDs.Drug_Chemist
            Dim licenceBoxOpen As Boolean
            Answering(Sub() CallPrivate(form, "lblshowMore_Click", form.lblshowMore, EventArgs.Empty),
                      respond:=Function(f)
                                   Dim details As frmadditionalinfo = CType(f, frmadditionalinfo)
                                   licenceBoxOpen = details.txtlicenseno1.Enabled
                                   details.txtlicenseno1.Text = "DL-2026-001"
                                   details.btnOK.PerformClick()
                                   Return True
                               End Function)

            Assert.True(licenceBoxOpen)
            Assert.Equal("DL-2026-001", drugindex1)
        End Using
    End Sub

    <Fact>
    Public Sub TheSystemAssessmentShowsThisMachineAgainstTheRequirements()
        Using form As frmInstaller = StartInstaller()
            Dim rows As String() = Nothing
            Dim assessment As New frmSysInfo(serverPath, "1001", "", False, "")
            Answering(Sub() assessment.ShowDialog(),
                      respond:=Function(f)
                                   rows = assessment.dg_sysinfo.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
                                   assessment.btn_proceed.PerformClick()
                                   Return True
                               End Function)

            Assert.True(assessment.doproceed)
            Assert.Contains("Memory (GB)", rows)
            Assert.Contains("Processor cores", rows)
            Assert.Contains("drives", rows)
            Assert.Contains("networks", rows)
        End Using
    End Sub

    <Fact>
    Public Sub ClientInstallationIsRefusedWhenSwitchingADemoToLive()
        Using form As frmInstaller = StartInstaller()
            InstallType = "SWITCHTOLIVE"
            form.txtContactinfo.Text = "client"
            form.chkLicense.Checked = True
            form.cmdNext.PerformClick()

            Assert.Equal("Sorry. Client installation not allowed for demo POS to live mode", form.lblSts.Text)
            Assert.True(form.pnlWelcome.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AnEmployeeChoosesTheProductAndItsVerticals()
        Using form As frmInstaller = StartInstaller()
            form.txtCustId.Text = "2001"
            form.txtContactinfo.Text = "9000000001"
            form.chkLicense.Checked = True
            Answering(Sub() form.cmdNext.PerformClick())
            Assert.True(form.framEdition.Visible)
            Assert.Equal({"Pharmacy", "Retail"}, form.cmbMacro.Items.Cast(Of String))

            form.cmbMacro.SelectedItem = "Retail"

            Assert.Equal("RPOS6.5", SOLBENIA_ProductName)
            Assert.Equal({"Supermarket", "Apparel and Footwear", "Service"}, form.pnlVertical.Controls.OfType(Of RadioButton).Select(Function(r) r.Text))
            Assert.True(form.RbGOLive.Checked)
        End Using
    End Sub
End Class
