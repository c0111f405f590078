''' <summary>
''' Start Installation's licence step and the switch of a demo to live. cmdStart_Click reaches the
''' licence library only after it reads this machine with WMI (SystemInformation_cls), which Mono
''' lacks; so these tests begin just behind that point, with the state the download page leaves,
''' and call the licence members as cmdStart_Click does. The licence library always refuses.
''' </summary>
Public Class LicenceTests
    <Fact>
    Public Sub ALiveOrderNumberAndADemoRegistrationAreRefusedAndNothingIsLicensed()
        Using form As frmInstaller = StartInstaller()
            custId = "1001"
            SOLBENIA_ProductName = "RPOS7"
            InstallationPath = TestFolder.Create()
            form.RbGOLive.Checked = True
            form.maskedOrdNo.Text = "12345-67890-12345-6789"
            orderno = Replace(form.maskedOrdNo.Text, "-", "")
            Dim checked, registered As Boolean
            Answering(Sub() checked = form.CheckValideOrderNo(orderno))
            form.Rbdemomode.Checked = True
            Answering(Sub()
                          form.GetproductSku()
                          registered = form.SendRegistrationAck_OTP("")
                      End Sub)

            Assert.False(checked)
            Assert.False(registered)
            Assert.Equal({"The licence server refused the request (checkorderno): no licence can be granted by this installation.",
                          "The licence server refused the request (regisatration_with_otp): no licence can be granted by this installation."}, Messages)
            Assert.Equal("1234567890123456789", orderno)
            Assert.Equal("1001", custId)
            Assert.Equal("500070PL", skucode)
            Assert.True(form.txtBusName.Enabled)
            Assert.Empty(Directory.GetFiles(InstallationPath))
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingADemoToLiveIsReportedAsSuchAndItsOrderNumberIsRefused()
        Using form As frmInstaller = StartInstaller()
            InstallType = "SWITCHTOLIVE"
            orderno = "12345-67890-12345-6789"
            form.txtContactinfo.Text = "9840054321"
            form.chkLicense.Checked = True
            Answering(Sub() form.cmdNext.PerformClick())

            Assert.True(form.framEdition.Visible)
            Dim post As Specialized.NameValueCollection = Web.HttpUtility.ParseQueryString(New Uri("http://" & Vendor().Received.Last(Function(r) r.Contains("/post_to_crm.php?") AndAlso r.Contains("&sm_state=1&")).Split(" "c)(1)).Query)
            Assert.Equal("'Switch To Live'", post("sm_remarks"))

            ' The download page of a switch (in the demo's own folder) shows the demo's order number.
            InstallationPath = TestFolder.Create()
            form.maskedOrdNo.Text = orderno
            orderno = Replace(form.maskedOrdNo.Text, "-", "")
            Answering(Sub() form.CheckValideOrderNo(orderno))
            Assert.Equal("The licence server refused the request (checkorderno): no licence can be granted by this installation.", Messages.Last())
            Assert.Empty(Directory.GetFiles(InstallationPath))
        End Using
    End Sub
End Class
