<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Tests run one at a time, as the assembly attribute sets, and these helpers need that:
''' NewMetabase sets a variable for the whole process and Messages answers every modal form in it.
''' </summary>
Public Module Wizard
    ' Opens the wizard as the program does and returns its form, shown and loaded.
    Public Function Open() As NUKEleus.Form1
        Dim f As New NUKEleus.Form1
        f.Show()
        ' DoEvents lets Load and the first messages run before a test touches any control.
        Application.DoEvents()
        Return f
    End Function

    Public Function NextButton(ByVal f As NUKEleus.Form1) As Button
        ' The same wizard button reads Next or Finish depending on the page; First throws when
        ' neither is shown.
        Return f.Wizard1.Controls.OfType(Of Button)().First(Function(b) b.Text.Contains("Next") OrElse b.Text.Contains("Finish"))
    End Function

    ' Waits, pumping messages, until the condition holds; False after ten seconds.
    Public Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim until As Date = Now.AddSeconds(10)
        ' The condition is tested before any pumping, so one that already holds returns True at
        ' once.
        Do Until condition()
            If Now > until Then Return False
            ' Pumping lets the form's cross-thread calls and the Messages timer run while this
            ' waits.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ' A new empty folder for one test.
    Public Function NewFolder() As String
        ' The "N" format gives 32 hex digits with no dashes, so each call names a new folder.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "nukeleus-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ' The files of a package that the wizard rewrites, as a package holds them.
    Public ReadOnly PackageFiles As New Dictionary(Of String, String) From {
        {"Web.Config", "<add key=""SiteSqlServer"" value=""Server=(local);Database=DotNetNuke;uid=;pwd=;"" />"},
        {"DotNetNuke.sln", "Project(""http://localhost/DotNetNuke/DotNetNuke.vbproj"")"},
        {"DotNetNuke.vbproj.webinfo", "<Web URLPath = ""http://localhost/DotNetNuke/DotNetNuke.vbproj"" />"}}

    ' A package zip as the wizard expects one: DotNetNuke.sln at the root, config files, a
    ' subfolder, and an entry that climbs out of the install folder.
    Public Function PackageZip(ByVal withSolution As Boolean) As String
        Dim zipPath As String = Path.Combine(NewFolder(), "package.zip")
        ' "bin/" with Nothing becomes a directory entry with no data; "../escape.txt" climbs one
        ' level out of the folder it is extracted to.
        Dim entries As New Dictionary(Of String, String) From {{"bin/", Nothing}, {"bin/DotNetNuke.dll", "binary"}, {"../escape.txt", "outside"}}
        For Each p In PackageFiles
            ' Without the solution the zip has 5 entries instead of 6, and the wizard refuses it.
            If withSolution OrElse p.Key <> "DotNetNuke.sln" Then entries.Add(p.Key, p.Value)
        Next
        Using archive As New ZipArchive(File.Create(zipPath), ZipArchiveMode.Create)
            For Each entry In entries
                Dim e As ZipArchiveEntry = archive.CreateEntry(entry.Key)
                If entry.Value IsNot Nothing Then
                    ' The writer is disposed before the next CreateEntry, because in Create mode
                    ' an entry stream must be closed before another entry is created.
                    Using w As New StreamWriter(e.Open())
                        w.Write(entry.Value)
                    End Using
                End If
            Next
        End Using
        Return zipPath
    End Function

    ' A metabase file for the IIS stand-in, which the wizard then uses; returns its path.
    Public Function NewMetabase(ByVal syntax As String) As String
        Dim metabase As String = Path.Combine(NewFolder(), "Metabase.txt")
        ' The Root node has to exist, since new virtual directories are added under it.
        File.WriteAllLines(metabase, {"[Schema/AppIsolated]", "Syntax=" & syntax, "[W3SVC/1/Root]", "SchemaClassName=IIsWebVirtualDir"})
        ' The variable stays set for the rest of the run, so later tests use this file until
        ' another NewMetabase replaces it.
        Environment.SetEnvironmentVariable("IIS_METABASE", metabase)
        Return metabase
    End Function

    ' The property lines of one virtual directory in a metabase file, or Nothing.
    Public Function VirtualDirectory(ByVal metabase As String, ByVal name As String) As List(Of String)
        Dim lines As List(Of String) = File.ReadAllLines(metabase).ToList()
        ' IndexOf needs the exact header line and gives -1 when it is missing.
        Dim start As Integer = lines.IndexOf("[W3SVC/1/Root/" & name & "]")
        If start < 0 Then Return Nothing
        ' TakeWhile stops at the next header, so "DotNetNuke" does not take in the lines of its
        ' "DotNetNuke/bin" node.
        Return lines.Skip(start + 1).TakeWhile(Function(l) Not l.StartsWith("[")).ToList()
    End Function

    ' Closes each message box the wizard opens with the given answer, and keeps their titles.
    Public Class Messages
        Implements IDisposable
        Public ReadOnly Titles As New List(Of String)
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread, so it fires only while messages are
        ''' pumped, as inside a box's ShowDialog loop or in WaitFor.
        ''' </summary>
        Private ReadOnly timer As New Timer With {.Interval = 100}

        Public Sub New(ByVal answer As DialogResult)
            AddHandler timer.Tick, Sub()
                                       ' The Modal filter leaves the wizard itself alone, and
                                       ' ToList takes a copy because closing a box changes
                                       ' OpenForms.
                                       For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                           Titles.Add(box.Text)
                                           ' Setting DialogResult on a modal form closes it, and
                                           ' ShowDialog returns that answer.
                                           box.DialogResult = answer
                                       Next
                                   End Sub
            timer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Once the timer is disposed, boxes opened later stay open.
            timer.Dispose()
        End Sub
    End Class

    Public Sub Press(ByVal f As NUKEleus.Form1, ByVal text As String)
        ' The first button whose text contains the word is clicked, then messages are pumped so
        ' the page change settles.
        f.Wizard1.Controls.OfType(Of Button)().First(Function(b) b.Text.Contains(text)).PerformClick()
        Application.DoEvents()
    End Sub
End Module

Public Class WizardTests

    <Fact>
    Public Sub OpensOnTheIntroductionPageWithBannerAndMarginImages()
        Using f = Open()
            Assert.Same(f.IntroductionPage1, f.Wizard1.SelectedPage)
            Assert.NotNull(f.Wizard1.BannerImage)
            Assert.NotNull(f.Wizard1.MarginImage)
        End Using
    End Sub

    <Fact>
    Public Sub FinishWithoutLaunchAndCancelCloseTheWizard()
        ' Two forms are needed because Finish disposes the first one.
        Using f = Open(), g = Open()
            f.Wizard1.SelectedPage = f.FinishPage1
            f.chkLaunch.Checked = False
            Press(f, "Finish")
            Assert.True(f.IsDisposed)
            Press(g, "Cancel")
            Assert.True(g.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub LicencePageShowsTheRtfAndNextWaitsForTheTick()
        Using f = Open()
            Press(f, "Next")
            Assert.Same(f.pageAcceptLicense, f.Wizard1.SelectedPage)
            Assert.Contains("GNU GENERAL PUBLIC LICENSE", f.rtbAcceptLicense.Text)
            Assert.False(NextButton(f).Enabled)
            ' Only the tick turns Next on; the page opens with it off.
            f.CheckBox1.Checked = True
            Assert.True(NextButton(f).Enabled)
            Press(f, "Next")
            Assert.Same(f.pageInstallationMethod, f.Wizard1.SelectedPage)
        End Using
    End Sub

    <Fact>
    Public Sub QuickStartSkipsTheFolderAndVirtualDirectoryPagesBothWays()
        ' Quick start makes the virtual directory itself, so it needs a metabase file to write.
        Dim metabase As String = NewMetabase("INTEGER")
        Using f = Open()
            f.Wizard1.SelectedPage = f.pageLocateZipFile
            ' Next may leave the zip page without a zip being chosen.
            f.pageLocateZipFile.AllowMoveNext = True
            Press(f, "Next")
            Assert.Same(f.pageExtractFiles, f.Wizard1.SelectedPage)
            ' From the extract page, Next goes straight to the database page and has by then
            ' written the node for C:\DotNetNuke\.
            Press(f, "Next")
            Assert.Same(f.pageDatabase, f.Wizard1.SelectedPage)
            Assert.Contains("Path=C:\DotNetNuke\", VirtualDirectory(metabase, "DotNetNuke"))
            Press(f, "Back")
            Assert.Same(f.pageExtractFiles, f.Wizard1.SelectedPage)
            ' Back likewise skips the folder page, going from extract to the zip page.
            Press(f, "Back")
            Assert.Same(f.pageLocateZipFile, f.Wizard1.SelectedPage)
        End Using
    End Sub

End Class
