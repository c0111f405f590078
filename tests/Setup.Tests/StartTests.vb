''' <summary>
''' Checks the installer right after start: the welcome page shows Continue and the licence text,
''' along with the customer id and the 64-bit setting. The vertical, country and GST code lists each
''' begin with an empty entry, and no dialog is shown.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartsOnTheWelcomePageWithTheLicenceAndTheListsOfWebinstallerIni()
        Using form As frmInstaller = StartInstaller()
            Assert.True(form.pnlWelcome.Visible)
            Assert.Equal("Continue", form.cmdNext.Text)
            Assert.Contains("End User License Agreement", form.RichTextBox1.Text)
            Assert.Equal("1001", form.txtCustId.Text)
            Assert.Equal("x64", OS_bit_type)
            Assert.Equal({Nothing, "1~!@#$%Drug and Chemist", "2~!@#$%Surgical and Optical", "3~!@#$%Supermarket", "4~!@#$%Apparel and Footwear", "34~!@#$%Service"}, verticalList)
            Assert.Equal({Nothing, "India", "Singapore", "Malaysia"}, CountryList)
            Assert.Equal({Nothing, "33", "29", "27"}, GstListCode)
            Assert.Empty(Messages)
        End Using
    End Sub
End Class
