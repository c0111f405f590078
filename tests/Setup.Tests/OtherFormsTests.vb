''' <summary>The client installation and the re-installation, opened from frmInstaller.</summary>
Public Class OtherFormsTests
    <Fact>
    Public Sub TheReinstallationButtonOpensTheDatabaseBrowserAndItsCloseEndsTheWizard()
        Using form As frmInstaller = StartInstaller()
            Dim browser As frmbrowsedb = Nothing
            Answering(Sub() form.butReinstallation.PerformClick(),
                      respond:=Function(f)
                                   browser = TryCast(f, frmbrowsedb)
                                   If browser Is Nothing Then Return False
                                   CallPrivate(browser, "Label6_Click", browser.Label6, EventArgs.Empty)
                                   Return True
                               End Function)

            Assert.NotNull(browser)
            Assert.Equal(2, LicTypeFLG)
            Assert.True(isClose)
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub TheClientOptionOpensTheClientInstallation()
        Using form As frmInstaller = StartInstaller()
            Dim client As frmClientInsIp = Nothing
            Answering(Sub() form.optClient.Checked = True,
                      respond:=Function(f)
                                   client = TryCast(f, frmClientInsIp)
                                   If client Is Nothing Then Return False
                                   CallPrivate(client, "Label6_Click", client.Label6, EventArgs.Empty)
                                   Return True
                               End Function)

            Assert.NotNull(client)
            Assert.True(isClose)
        End Using
    End Sub
End Class
