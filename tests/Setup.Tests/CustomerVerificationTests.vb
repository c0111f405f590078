''' <summary>
''' The welcome page's Continue: the customer is looked up on the vendor server (stand-in) and
''' the contact typed must be one the customer registered.
''' </summary>
Public Class CustomerVerificationTests
    ''' <summary>
    ''' Fills the customer id and contact, ticks the licence box and clicks Next inside Answering,
    ''' whose recorded Messages the tests then compare; every test in this class goes through
    ''' Continue this way.
    ''' </summary>
    Private Shared Sub ClickContinue(form As frmInstaller, custId As String, contact As String)
        form.txtCustId.Text = custId
        form.txtContactinfo.Text = contact
        form.chkLicense.Checked = True
        Answering(Sub() form.cmdNext.PerformClick())
        ' Lets the window messages queued by the page change run before the tests read which
        ' panels are visible.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ARegisteredMobileNumberReachesTheEditionPageWithTheCustomersVerticals()
        Using form As frmInstaller = StartInstaller()
            ClickContinue(form, "1001", "9840054321")

            Assert.True(form.framEdition.Visible)
            Assert.False(form.pnlWelcome.Visible)
            Assert.Equal("RPOS7", SOLBENIA_ProductName)
            Assert.Equal("9840054321", mobileNo)
            ' The vertical radio buttons are compared in control order, so the expected array's
            ' order matters.
            Dim verticals As String() = form.pnlVertical.Controls.OfType(Of RadioButton).Select(Function(r) r.Text).ToArray()
            Assert.Equal({"Drug and Chemist", "Surgical and Optical"}, verticals)
            Assert.Contains(Vendor().Received, Function(r) r.Contains("/post_to_crm.php?type=doinstall&cust_id=1001&sm_state=1"))
        End Using
    End Sub

    <Fact>
    Public Sub ARegisteredEmailOfSeveralIsTheOneKept()
        Using form As frmInstaller = StartInstaller()
            ClickContinue(form, "1001", "owner@greenleaf.example")

            Assert.True(form.framEdition.Visible)
            Assert.Equal("owner@greenleaf.example", Emailid)
        End Using
    End Sub

    <Fact>
    Public Sub AnUnregisteredContactGetsTheProgramsMessageAndStaysOnTheWelcomePage()
        Using form As frmInstaller = StartInstaller()
            ClickContinue(form, "1001", "9999999999")

            ' Exactly one message: the program's own refusal, and no other box.
            Assert.Equal({"Please enter the registered contact information with EvveVo"}, Messages)
            Assert.True(form.pnlWelcome.Visible)
            Assert.False(form.framEdition.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AnUnknownCustomerGetsTheServersMessage()
        Using form As frmInstaller = StartInstaller()
            ClickContinue(form, "4242", "9840054321")

            ' This text names the typed id 4242, so it is the server's answer and not the
            ' program's.
            Assert.Equal({"Customer id 4242 is not registered. Please check the customer id and try again."}, Messages)
            Assert.True(form.pnlWelcome.Visible)
        End Using
    End Sub
End Class
