''' <summary>
''' The lead dialog (Schedule) shown to a new or prospect lead when the demo is installed or after
''' an error: the request goes to the chat server (stand-in) and its answer is shown in
''' frmContactResponse.
''' </summary>
Public Class LeadTests
    ''' <summary>
    ''' Runs the demo's product-loading page with a new lead's values and answers the lead dialog by
    ''' asking for a call. The agent's reply is read from the response form before its chat button
    ''' is pressed.
    ''' </summary>
    <Fact>
    Public Sub ANewLeadAsksForACallAfterTheDemoAndSeesTheAgentsAnswer()
        Using form As frmInstaller = StartInstaller()
            custId = "1001"
            leadSts = "new"
            mobileNo = "9840054321"
            EvaluationMode = "demo"
            Dim answer As String = Nothing
            ' initPage is not public, so it is called by reflection. The responder handles only
            ' Schedule and frmContactResponse and returns False for any other dialog, which is
            ' then answered with OK.
            Answering(Sub() CallPrivate(form, "initPage", "loadprod", 6),
                      respond:=Function(f)
                                   If TypeOf f Is Schedule Then
                                       CType(f, Schedule).btnCallMe.PerformClick()
                                       Return True
                                   ElseIf TypeOf f Is frmContactResponse Then
                                       answer = CType(f, frmContactResponse).lblMessage.Text
                                       CType(f, frmContactResponse).btnChat.PerformClick()
                                       Return True
                                   End If
                                   Return False
                               End Function)

            Assert.Equal("Hi Green Leaf Pharmacy, Karthik will call you on 9840054321 about your new installation.", answer)
            ' The vendor server must have received the call request marked as coming after an
            ' installation.
            Assert.Contains(Vendor().Received, Function(r) r.StartsWith("POST www.vendor.example/chat/schedule_call.php") AndAlso r.Contains("action=installed"))
            Assert.Equal("Start demo", form.cmdNext.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AfterAnErrorTheLeadsRequestCarriesTheScreenshot()
        Using form As frmInstaller = StartInstaller()
            custId = "1001"
            leadSts = "prospect"
            mobileNo = "9840012345"
            ' takeScreenShot saves through libgdiplus, which takes its backslash path literally here.
            Dim screenshot As String = Path.Combine(TestFolder.Create(), "screen.jpeg")
            ' Any bytes will do: the test only checks that these same bytes arrive in the request.
            File.WriteAllBytes(screenshot, {255, 216, 255, 224, 0, 16})
            Dim answer As String = Nothing
            Answering(Sub() callNewleadInterative("exception", screenshot),
                      respond:=Function(f)
                                   If TypeOf f Is Schedule Then
                                       CType(f, Schedule).btnCallMe.PerformClick()
                                   ElseIf TypeOf f Is frmContactResponse Then
                                       answer = CType(f, frmContactResponse).lblMessage.Text
                                       CType(f, frmContactResponse).btnChat.PerformClick()
                                   End If
                                   ' True only for the two handled dialogs, so any other dialog
                                   ' gets the default OK.
                                   Return TypeOf f Is Schedule OrElse TypeOf f Is frmContactResponse
                               End Function)

            Assert.Equal("Hi Green Leaf Pharmacy, Karthik will call you on 9840012345 about the problem you met during the installation.", answer)
            Dim request As String = Vendor().Received.Last(Function(r) r.Contains("/chat/schedule_call.php"))
            ' The recorded request is cut after its second space, past the method and the address,
            ' and the rest is read as form fields. The screenshot field carries the file in
            ' Base64.
            Dim sent As String = Web.HttpUtility.ParseQueryString(request.Substring(request.IndexOf(" ", request.IndexOf(" ") + 1) + 1))("screenshot")
            Assert.Equal(File.ReadAllBytes(screenshot), Convert.FromBase64String(sent))
        End Using
    End Sub
End Class
