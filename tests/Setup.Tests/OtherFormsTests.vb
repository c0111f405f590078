Imports System.IO.Compression

''' <summary>
''' The client installation and the re-installation, opened from frmInstaller, as far as they run
''' here: the client's connection test first asks WMI for this machine's address, and the
''' re-installation browser checks the SQL Server service; both are hosts these machines lack.
''' </summary>
Public Class OtherFormsTests
    ''' <summary>
    ''' Closing the browser through its private Label6_Click handler must set LicTypeFLG to 2, set
    ''' isClose and leave the installer disposed.
    ''' </summary>
    <Fact>
    Public Sub TheReinstallationButtonOpensTheDatabaseBrowserAndItsCloseEndsTheWizard()
        Using form As frmInstaller = StartInstaller()
            Dim browser As frmbrowsedb = Nothing
            Answering(Sub() form.butReinstallation.PerformClick(),
                      respond:=Function(f)
                                   ' browser is overwritten for every dialog, so the NotNull check
                                   ' below holds only if the browser is the last dialog the action
                                   ' opens.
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

    ''' <summary>Scenario: a database zip chosen in the re-installation browser on a machine with SQL Server.</summary>
    Public Shared Sub BrowseADatabaseZip()
        Dim form As frmInstaller = StartInstaller()
        ' This is set after StartInstaller because StartInstaller puts every module-level value
        ' back to the value taken at the first start.
        sqlinstalled = 1
        ' RunEnding starts this scenario with the test's folder as current directory, so this is
        ' the zip the test wrote there.
        Dim zip As String = Path.Combine(Environment.CurrentDirectory, "RPOS7backup.zip")
        Answering(Sub() form.butReinstallation.PerformClick(),
                  respond:=Function(f)
                               Dim browser As frmbrowsedb = TryCast(f, frmbrowsedb)
                               ' Dialogs other than the browser go to ChoosingFile. Where it finds
                               ' an Open button and a name box, it types the zip's path; otherwise
                               ' the dialog is left to the default OK.
                               If browser Is Nothing Then Return ChoosingFile(zip)(f)
                               browser.rbtnServer.Checked = True
                               browser.btnProceed.PerformClick()
                               ' Printed so the test can check, from the child's output, that
                               ' proceeding with the server option enabled the browse button.
                               Console.WriteLine("[PAGE] browse: " & browser.browseDb.Enabled)
                               browser.chkZipFormat.Checked = True
                               browser.browseDb.PerformClick()
                               Return True
                           End Function)
    End Sub

    <Fact>
    Public Sub ADatabaseZipChosenForReinstallationIsUnzippedAndItsDatabasesWaitForSqlServer()
        Dim folder As String = TestFolder.Create()
        Using archive As ZipArchive = ZipFile.Open(Path.Combine(folder, "RPOS7backup.zip"), ZipArchiveMode.Create)
            Using writer As New StreamWriter(archive.CreateEntry("RPOS7DB/RPOS7.bak").Open())
                writer.Write("backup of the RPOS7 database")
            End Using
        End Using

        ' The scenario runs in a separate process because the program ends its process on this
        ' path.
        Dim output As String = RunEnding("OtherFormsTests.BrowseADatabaseZip", folder)

        Assert.Contains("[PAGE] browse: True", output)
        ' The archive should be unpacked beside it, into a folder named after the zip, keeping its
        ' inner folder.
        Assert.Equal("backup of the RPOS7 database", File.ReadAllText(Path.Combine(folder, "RPOS7backup", "RPOS7DB", "RPOS7.bak")))
        Assert.Contains("dialog: SQL is available but it could not be initiated.So Restarted the Sql service.", output)
        Assert.Contains("[END ]", output)
    End Sub

    ''' <summary>The client installation form's own status text after each Test Connection, then closed.</summary>
    Private Shared Function TestConnections(form As frmInstaller, ParamArray fill() As Action(Of frmClientInsIp)) As List(Of String)
        ' There is one status text per fill action, in order. The actions run on the same open
        ' client form, so each one sees what earlier ones typed.
        Dim status As New List(Of String)
        Answering(Sub() form.optClient.Checked = True,
                  respond:=Function(f)
                               Dim client As frmClientInsIp = TryCast(f, frmClientInsIp)
                               If client Is Nothing Then Return False
                               For Each fillIn As Action(Of frmClientInsIp) In fill
                                   fillIn(client)
                                   client.btnTestConnection.PerformClick()
                                   status.Add(client.lblSts.Text)
                               Next
                               CallPrivate(client, "Label6_Click", client.Label6, EventArgs.Empty)
                               Return True
                           End Function)
        Return status
    End Function

    <Fact>
    Public Sub TheClientInstallationAsksForTheServerAndTheClientNameBeforeTestingTheConnection()
        Using form As frmInstaller = StartInstaller()
            ' The first action leaves the server blank. The second fills only the server, so the
            ' check stops at the client name.
            Dim status As List(Of String) = TestConnections(form, Sub(c) c.txtserverip.Text = "", Sub(c) c.txtserverip.Text = "sqlserver")

            Assert.Equal({"Please enter Server IP...", "Please enter client name"}, status)
            Assert.True(isClose)
        End Using
    End Sub

    ''' <summary>Scenario: the client installation's connection test to a named server.</summary>
    Public Shared Sub TestTheConnection()
        TestConnections(StartInstaller(), Sub(c)
                                              ' Both fields are filled so the input checks pass
                                              ' and the connection test itself runs.
                                              c.txtserverip.Text = "sqlserver"
                                              c.txtClientName.Text = "Counter 2"
                                          End Sub)
    End Sub

    <Fact>
    Public Sub TheClientsConnectionTestFirstAsksWmiForThisMachinesAddress()
        Dim output As String = RunEnding("OtherFormsTests.TestTheConnection", TestFolder.Create())

        ' The client form has no msgbox_text field, so DialogText records it by its Text.
        Assert.Contains("dialog: frmClientInsIp", output)
        Assert.Contains("dialog: Cannot create ActiveX component.", output)
        Assert.Contains("[END ]", output)
    End Sub
End Class
