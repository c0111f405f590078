''' <summary>
''' Start Installation's licence step: the licence library (a stand-in that always refuses) turns
''' down a live order number, an activation and a demo registration, and the wizard stays on the
''' download page with nothing written.
''' </summary>
Public Class LicenceTests
    <Fact>
    Public Sub TheLicenceLibraryRefusesEveryOrderNumberActivationAndRegistration()
        Using form As frmInstaller = StartInstaller()
            InstallationPath = TestFolder.Create()
            Dim order As String = "12345-67890-12345-6789"
            Dim checked, activated, registered As Boolean
            Answering(Sub()
                          checked = form.CheckValideOrderNo(order)
                          activated = form.ActivateLicense()
                          registered = form.SendRegistrationAck_OTP("")
                      End Sub)

            Assert.False(checked)
            Assert.False(activated)
            Assert.False(registered)
            Assert.Equal(3, Messages.Count)
            Assert.All(Messages, Sub(m) Assert.StartsWith("The licence server refused the request", m))
            Assert.Equal("", productKey & ActivationKey & validupto)
            Assert.Empty(Directory.GetFiles(InstallationPath))
        End Using
    End Sub
End Class
