''' <summary>
''' The lead dialog (Schedule) shown to a new lead when the demo is installed: the request goes to
''' the chat server (stand-in) and its answer is shown in frmContactResponse.
''' </summary>
Public Class LeadTests
    <Fact>
    Public Sub ANewLeadAsksForACallAfterTheDemoAndSeesTheAgentsAnswer()
        Using form As frmInstaller = StartInstaller()
            custId = "1001"
            leadSts = "new"
            mobileNo = "9840054321"
            EvaluationMode = "demo"
            Dim answer As String = Nothing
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
            Assert.Contains(Vendor().Received, Function(r) r.StartsWith("POST www.vendor.example/chat/schedule_call.php") AndAlso r.Contains("action=installed"))
            Assert.Equal("Start demo", form.cmdNext.Text)
        End Using
    End Sub
End Class
