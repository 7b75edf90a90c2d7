''' <summary>
''' Checks the virtual directory page against the metabase file that the DirectoryEntry class in
''' this build reads and writes. The preview link and the Create button follow the server and
''' directory fields, and Create writes a DotNetNuke application node. Each create test makes its
''' own metabase with NewMetabase, whose Syntax line decides how AppCreate and parent paths come
''' out.
''' </summary>
Public Class VirtualDirectoryTests

    <Fact>
    Public Sub PreviewLinkAndButtonFollowServerAndName()
        Using f = Open()
            f.txtServerName.Text = "web1"
            f.txtVirutalDirectory.Text = "Portal"
            Assert.Equal("http://web1/Portal", f.lnkSample.Text)
            Assert.Equal("http://web1/Portal", f.lnkGoto.Text)
            Assert.True(f.btnCreateVDir.Enabled)
            f.txtVirutalDirectory.Text = ""
            Assert.False(f.btnCreateVDir.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CreateReplacesTheDirectoryWithAnApplicationOnTheFolder()
        Dim metabase As String = NewMetabase("INTEGER")
        ' An old DotNetNuke node and its bin child are set up; Create must replace both, leaving
        ' the new property list and no bin node.
        File.AppendAllLines(metabase, {"[W3SVC/1/Root/DotNetNuke]", "Path=/old", "[W3SVC/1/Root/DotNetNuke/bin]"})
        Using f = Open()
            ' The folder text, trailing backslash included, becomes the node's Path exactly as
            ' typed.
            f.bfFolder.Text = "/srv/site\"
            f.Wizard1.SelectedPage = f.pageVirtualDirectory
            f.pageVirtualDirectory.AllowMoveNext = False
            f.btnCreateVDir.PerformClick()
            Assert.Equal({"SchemaClassName=IIsWebVirtualDir", "AccessRead=True", "AccessExecute=True", "AccessWrite=False",
                          "AccessScript=True", "AuthNTLM=True", "EnableDefaultDoc=True", "EnableDirBrowsing=False",
                          "DefaultDoc=default.htm,default.aspx,default.asp", "Path=/srv/site\", "AppFriendlyName=DotNetNuke",
                          "AspEnableParentPaths=True", "AppRoot=/LM/W3SVC/1/Root/DotNetNuke", "AppCreate=1"},
                         VirtualDirectory(metabase, "DotNetNuke"))
            Assert.Null(VirtualDirectory(metabase, "DotNetNuke/bin"))
            Assert.True(NextButton(f).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub WithABooleanSyntaxAppCreateGetsFalseAndNoParentPaths()
        Dim metabase As String = NewMetabase("BOOLEAN")
        Using f = Open()
            f.Wizard1.SelectedPage = f.pageVirtualDirectory
            f.btnCreateVDir.PerformClick()
            Dim vdir As List(Of String) = VirtualDirectory(metabase, "DotNetNuke")
            Assert.Contains("AppCreate=False", vdir)
            ' Under BOOLEAN syntax the parent paths property is not written at all.
            Assert.DoesNotContain("AspEnableParentPaths=True", vdir)
        End Using
    End Sub

End Class
