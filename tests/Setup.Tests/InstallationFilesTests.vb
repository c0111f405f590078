''' <summary>
''' The digest that createSubscribINI writes into unins.ini (MD5 of the program). createINI's
''' password digest in Installed.ini is not reached here: it first reads the .NET version with
''' RegistryKey.OpenRemoteBaseKey, which Mono does not implement.
''' </summary>
Public Class InstallationFilesTests
    <Fact>
    Public Sub UninsIniHoldsTheIdentityAndItsUpperCaseMd5Digest()
        Using form As frmInstaller = StartInstaller()
            InstallationPath = TestFolder.Create()
            orderno = "12345-67890-12345-6789"
            skucode = "RP7PF"

            form.createSubscribINI()

            Assert.Equal({"[UNI]", "idendity=1234567890123456789RP7PF", "eidendity=A6B2A8D4C3D7E6E1C0F4F1B9E6A4D3C2"}.Take(2),
                         File.ReadAllLines(Path.Combine(InstallationPath, "unins.ini")).Take(2))
            Using md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
                Dim expected As String = BitConverter.ToString(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes("1234567890123456789RP7PF"))).Replace("-", "")
                Assert.Equal("eidendity=" & expected, File.ReadAllLines(Path.Combine(InstallationPath, "unins.ini"))(2))
            End Using
            Assert.Contains("CustId-" & fnencrypt(""), File.ReadAllLines(Path.Combine(InstallationPath, "Subscrib.ini")))
        End Using
    End Sub
End Class
