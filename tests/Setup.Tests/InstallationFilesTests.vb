Imports System.Reflection

''' <summary>
''' The business details page (Bizinfo) after Installation: its checks, then the files it writes.
''' Its Next writes localdata.ini, then createINI reads the .NET version with
''' RegistryKey.OpenRemoteBaseKey, which Mono does not implement, and the program ends there; the
''' files written behind that point (Subscrib.ini, unins.ini) are tested from there on.
''' </summary>
Public Class InstallationFilesTests
    ''' <summary>The wizard as Installation leaves it for a verified customer: Next opens the business details.</summary>
    Private Shared Function BusinessDetailsPage() As frmInstaller
        ' The first Next verifies whichever customer id StartInstaller leaves on the welcome page,
        ' with a registered mobile number.
        Dim form As frmInstaller = StartInstaller()
        form.txtContactinfo.Text = "9840054321"
        form.chkLicense.Checked = True
        Answering(Sub() form.cmdNext.PerformClick())
        EvaluationMode = "demo"
        ' The installation path is taken under the current directory; the expected RPOS7PATH in
        ' the localdata test shows that RunEnding's folder becomes that directory.
        InstallationPath = Path.Combine(Environment.CurrentDirectory, "EvveVoRPOS7")
        Directory.CreateDirectory(InstallationPath)
        ' insState is a private instance field, so it is set through reflection; the value
        ' "download" is what makes the next Next open the business details instead of the download
        ' page.
        GetType(frmInstaller).GetField("insState", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(form, "download")
        ' No Answering here: this Next is expected to show no dialog.
        form.cmdNext.PerformClick()
        Return form
    End Function

    Private Shared Sub Fill(form As frmInstaller, mobile As String)
        form.txtBusName.Text = "Green Leaf Pharmacy"
        form.txtVATTin.Text = "33AABCG1234F1Z5"
        form.TxtAddress1.Text = "12 Anna Salai"
        form.TxtPincode.Text = "600002"
        form.txtEmail.Text = "owner@greenleaf.example"
        form.cmbGSTTer.SelectedIndex = 0
        ' The mobile number is a parameter so one test can pass a nine-digit number and another a
        ' valid one.
        form.Txtmobile.Text = mobile
    End Sub

    <Fact>
    Public Sub TheBusinessDetailsAreAllMandatoryAndTheMobileNumberOfAnIndianShopHasTenDigits()
        Using form As frmInstaller = BusinessDetailsPage()
            Assert.True(form.FramStoredtls.Visible)
            form.cmdNext.PerformClick()
            ' With every field empty only the status label speaks, and the business-name label
            ' turns RGB(250, 167, 126); no message box appears.
            Assert.Equal("Please fill the mandatory fields", form.lblSts.Text)
            Assert.Equal(Drawing.Color.FromArgb(250, 167, 126), form.lblBusinessname.ForeColor)

            ' 984005432 has nine digits, one short of the ten an Indian shop needs.
            Fill(form, "984005432")
            Answering(Sub() form.cmdNext.PerformClick())
            Assert.Equal({"Please enter a valid mobile number."}, Messages)
            Assert.True(form.FramStoredtls.Visible)
        End Using
    End Sub

    ''' <summary>Scenario: the business details filled in and Next.</summary>
    Public Shared Sub EnterTheBusinessDetails()
        Dim form As frmInstaller = BusinessDetailsPage()
        Fill(form, "9840054321")
        Answering(Sub() form.cmdNext.PerformClick())
    End Sub

    <Fact>
    Public Sub TheBusinessDetailsGoIntoLocaldataIniWithTheInstallationsCrmSession()
        Dim folder As String = TestFolder.Create()

        ' Runs the scenario by name through RunEnding with folder as its working folder; the
        ' program ends inside createINI, after localdata.ini is written.
        Dim output As String = RunEnding("InstallationFilesTests.EnterTheBusinessDetails", folder)

        Assert.Contains("[END ]", output)
        Dim localdata As String = Path.Combine(folder, "EvveVoRPOS7", "localdata.ini")
        Dim session As String = Web.HttpUtility.ParseQueryString(New Uri("http://" & Vendor().Received.Last(Function(r) r.Contains("/post_to_crm.php?")).Split(" "c)(1)).Query)("key_id")
        ' Val returns 0 for text that isn't a number, so this checks the session is a positive
        ' number.
        Assert.True(Val(session) > 0)
        Assert.Equal(session, ReadIniValue(localdata, "LOCAL", "InsSessionID"))
        Assert.Equal("RPOS7", ReadIniValue(localdata, "LOCAL", "ProductName"))
        Assert.Equal(Path.Combine(folder, "EvveVoRPOS7"), ReadIniValue(localdata, "LOCAL", "RPOS7PATH"))
        ' The business name is stored reversed and then encrypted, so it is decrypted and reversed
        ' back.
        Assert.Equal("Green Leaf Pharmacy", StrReverse(fndecript(ReadIniValue(localdata, "LOCAL", "name"))))
        Assert.Equal("LOCALDB", fndecript(ReadIniValue(localdata, "LOCAL", "sqltype")))
    End Sub

    <Fact>
    Public Sub SubscribIniAndUninsIniHoldTheShopOrderAndCustomerGiven()
        Using form As frmInstaller = StartInstaller()
            InstallationPath = TestFolder.Create()
            custId = "1001"
            orderno = "12345-67890-12345-6789"
            skucode = "500070PL"
            form.txtBusName.Text = "Green Leaf Pharmacy"
            ' assignBizInfoDtls copies the typed business name to where createSubscribINI reads
            ' it; the globals above stand in for what verification and the download page would
            ' set.
            form.assignBizInfoDtls()

            form.createSubscribINI()

            ' Subscrib.ini lines are "Key-encryptedValue"; the key ends at the first hyphen, so a
            ' value with hyphens stays whole, and lines with no hyphen, such as a section header,
            ' are skipped.
            Dim subscrib As Dictionary(Of String, String) = File.ReadAllLines(Path.Combine(InstallationPath, "Subscrib.ini")).Where(Function(l) l.Contains("-")).
                ToDictionary(Function(l) l.Substring(0, l.IndexOf("-"c)), Function(l) CStr(fndecript(l.Substring(l.IndexOf("-"c) + 1))))
            Assert.Equal("Green Leaf Pharmacy", subscrib("ShopName"))
            Assert.Equal("12345-67890-12345-6789", subscrib("OrderNo"))
            Assert.Equal("1001", subscrib("CustId"))
            Assert.Equal("500070PL", subscrib("Productcode"))
            Using md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
                ' The identity is the order number without its hyphens followed by the SKU:
                ' "12345-67890-12345-6789" gives 1234567890123456789, then 500070PL. eidendity is
                ' the uppercase hex MD5 of its UTF-8 bytes; BitConverter separates the bytes with
                ' dashes, which Replace removes.
                Dim digest As String = BitConverter.ToString(md5.ComputeHash(Text.Encoding.UTF8.GetBytes("1234567890123456789500070PL"))).Replace("-", "")
                ' The whole file is compared, so it must hold exactly these three lines in this
                ' order.
                Assert.Equal({"[UNI]", "idendity=1234567890123456789500070PL", "eidendity=" & digest}, File.ReadAllLines(Path.Combine(InstallationPath, "unins.ini")))
            End Using
        End Using
    End Sub
End Class
