' Starts the SQL Server stand-in on a free loopback port for the database tests.
Public Class SqlServer
    Implements IDisposable
    Public ReadOnly DataFolder As String = NewFolder()
    Public ReadOnly Server As String
    Private ReadOnly process As Process

    Public Sub New()
        ' Binding to port 0 makes the system pick a free port; the probe is stopped at once so
        ' TdsServer can bind that same port.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        ' "host,port" is the SQL Server connection-string form for a TCP port, and it is what the
        ' tests put in txtServer.
        Server = "127.0.0.1," & port
        ' The login and password passed here are the only ones the server accepts, so a test
        ' reaches it with the same password and gets a login failure with any other.
        process = Process.Start(New ProcessStartInfo(Path.Combine(Application.StartupPath, "TdsServer.exe"),
            "--data " & DataFolder & " --login sa --password Secret1 --port " & port) With {.UseShellExecute = False})
        ' The constructor waits, at most ten seconds through WaitFor, until a TCP connect to the
        ' port succeeds, so no test can talk to the server before it listens; otherwise the Assert
        ' fails the whole fixture.
        Assert.True(WaitFor(Function()
                                Try
                                    Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                                        Return True
                                    End Using
                                Catch ex As Net.Sockets.SocketException
                                    Return False
                                End Try
                            End Function))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        process.Kill()
    End Sub
End Class

''' <summary>
''' xUnit builds one SqlServer for all tests of this class and disposes it after the last one, so
''' databases made by one test stay in DataFolder; each test uses its own database names.
''' </summary>
Public Class DatabaseTests
    Implements IClassFixture(Of SqlServer)

    Private ReadOnly sql As SqlServer

    Public Sub New(ByVal sql As SqlServer)
        Me.sql = sql
    End Sub

    ' The wizard on the database page with the stand-in's login and the given password.
    Private Function OnDatabasePage(ByVal database As String, ByVal password As String) As NUKEleus.Form1
        Dim f As NUKEleus.Form1 = Open()
        f.Wizard1.SelectedPage = f.pageDatabase
        ' Next starts off so that a test can see Create Database turn it on.
        f.pageDatabase.AllowMoveNext = False
        f.txtServer.Text = sql.Server
        f.txtLogin.Text = "sa"
        f.txtPassword.Text = password
        f.txtDatabase.Text = database
        Return f
    End Function

    <Fact>
    Public Sub ConnectionStringPreviewFollowsTheFields()
        Using f = Open()
            f.txtServer.Text = "db1"
            f.txtLogin.Text = "user"
            f.txtPassword.Text = "pw"
            Assert.Equal("Server=db1;uid=user;pwd=pw;", f.lblConnString.Text)
            ' With integrated security the login fields leave the preview, and the database name
            ' is not in it either, as the second expected string shows.
            f.chkIntegrated.Checked = True
            f.txtDatabase.Text = "Portal"
            Assert.Equal("Data Source=db1;Integrated Security=SSPI;", f.lblConnString.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CreateDatabaseMakesItUnderItsOwnNameAndTurnsNextOn()
        ' The ] in the name has to reach the server doubled inside brackets; the folder check
        ' proves the server got Portal]One back intact.
        Using f = OnDatabasePage("Portal]One", "Secret1")
            f.btnCreateDatabase.PerformClick()
            Assert.True(Directory.Exists(Path.Combine(sql.DataFolder, "Portal]One")))
            Assert.True(NextButton(f).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AFailureAsksToContinueAndOnlyYesTurnsNextOn()
        Using f = OnDatabasePage("Existing", "Secret1")
            ' A folder of that name makes the server answer that the database already exists, so
            ' Create fails.
            Directory.CreateDirectory(Path.Combine(sql.DataFolder, "Existing"))
            Using messages As New Messages(DialogResult.No)
                f.btnCreateDatabase.PerformClick()
                Assert.Equal({"Error Creating Database"}, messages.Titles)
            End Using
            Assert.False(NextButton(f).Enabled)

            ' The second failure comes from the wrong password, not an existing name; answering
            ' Yes turns Next on even though the database was never made, as the last assert
            ' checks.
            f.txtDatabase.Text = "Other"
            f.txtPassword.Text = "wrong"
            Using messages As New Messages(DialogResult.Yes)
                f.btnCreateDatabase.PerformClick()
                Assert.Equal({"Error Creating Database"}, messages.Titles)
            End Using
            Assert.True(NextButton(f).Enabled)
            Assert.False(Directory.Exists(Path.Combine(sql.DataFolder, "Other")))
        End Using
    End Sub

    <Fact>
    Public Sub LeavingThePageRewritesTheConfigFilesAndReportsAMissingOne()
        Dim folder As String = NewFolder()
        Using f = OnDatabasePage("Portal", "pw"), messages As New Messages(DialogResult.OK)
            ' The trailing backslash is set by hand because this test skips the folder page that
            ' adds it.
            f.bfFolder.Text = folder & "\"
            f.txtServer.Text = "db1"
            f.txtServerName.Text = "web1"
            f.txtVirutalDirectory.Text = "Portal"
            ' Next may leave the page without a database being created.
            f.pageDatabase.AllowMoveNext = True
            ' The first pass deletes Web.Config to provoke the one File Error; the second pass
            ' deletes nothing, so all three files are rewritten, and both passes must still reach
            ' the finish page.
            For Each missing In {"Web.Config", ""}
                For Each p In PackageFiles
                    ' The packaged files are written fresh on each pass, so each pass checks its
                    ' own rewrite.
                    File.WriteAllText(Path.Combine(folder, p.Key), p.Value)
                Next
                If missing <> "" Then File.Delete(Path.Combine(folder, missing))
                f.Wizard1.SelectedPage = f.pageDatabase
                Press(f, "Next")
                Assert.Same(f.FinishPage1, f.Wizard1.SelectedPage)
                Assert.Contains("http://web1/Portal/DotNetNuke.vbproj", File.ReadAllText(Path.Combine(folder, "DotNetNuke.sln")))
                Assert.Contains("http://web1/Portal/DotNetNuke.vbproj", File.ReadAllText(Path.Combine(folder, "DotNetNuke.vbproj.webinfo")))
            Next
            Assert.Equal({"File Error"}, messages.Titles)
            ' The packaged SiteSqlServer value is replaced by the string built from server db1,
            ' database Portal, login sa and password pw.
            Assert.Equal("<add key=""SiteSqlServer"" value=""Server=db1;Database=Portal;uid=sa;pwd=pw;"" />" & Environment.NewLine,
                         File.ReadAllText(Path.Combine(folder, "Web.Config")))
        End Using
    End Sub

End Class
