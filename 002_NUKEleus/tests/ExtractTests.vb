''' <summary>
''' Drives the wizard's advanced install through its zip, folder and extract pages, using zips built
''' by PackageZip and the grant lines that SetACL.exe appends to its log. ToExtractPage is the
''' shared path: it picks the advanced method, sets a zip, presses Next, sets a folder, presses
''' Next, and returns the folder text as the wizard left it. The tests check which zips are
''' accepted, what happens with a folder that cannot be created, what extraction writes and grants,
''' and how Pause, Cancel and a failing SetACL behave. Extraction runs off the form's thread, so the
''' checks wait with WaitFor, pumping messages, until the buttons, progress bar or log show it has
''' ended.
''' </summary>
Public Class ExtractTests

    ''' <summary>
    ''' SetACL.exe writes this log beside itself in the same startup folder; it grows across tests,
    ''' so checks look for this test's folder in it.
    ''' </summary>
    Private Shared ReadOnly AclLog As String = Path.Combine(Application.StartupPath, "SetACL.log")

    ' Advanced install: the zip page, then the folder page, then the extract page.
    Private Shared Function ToExtractPage(ByVal f As NUKEleus.Form1, ByVal folder As String, Optional ByVal zip As String = Nothing) As String
        f.rbAdvanced.Checked = True
        f.Wizard1.SelectedPage = f.pageLocateZipFile
        ' With no zip given, a fresh valid package with DotNetNuke.sln is used.
        f.bfFileName.Text = If(zip, PackageZip(True))
        Press(f, "Next")
        f.bfFolder.Text = folder
        Press(f, "Next")
        ' This is read after leaving the folder page, so it shows the backslash the wizard adds.
        Return f.bfFolder.Text
    End Function

    <Fact>
    Public Sub APackageZipTurnsNextOnAndAnyOtherZipIsRefused()
        Using f = Open(), messages As New Messages(DialogResult.OK)
            f.Wizard1.SelectedPage = f.pageLocateZipFile
            f.pageLocateZipFile.AllowMoveNext = False
            ' This zip has no DotNetNuke.sln, and the refusal box is found by the Messages timer
            ' later, hence the wait.
            f.bfFileName.Text = PackageZip(False)
            Assert.True(WaitFor(Function() messages.Titles.Count = 1))
            Assert.Equal("Invalid Zip File", messages.Titles(0))
            Assert.False(NextButton(f).Enabled)

            f.bfFileName.Text = PackageZip(True)
            Assert.True(NextButton(f).Enabled)
            Press(f, "Next")
            Assert.Same(f.pageExtractFiles, f.Wizard1.SelectedPage)
            ' 6 is every entry of a full package: bin/, bin/DotNetNuke.dll, ../escape.txt and the
            ' three package files.
            Assert.Equal(6, f.ProgressBar1.Maximum)
            Assert.Single(messages.Titles)
        End Using
    End Sub

    <Fact>
    Public Sub LeavingTheFolderPageAddsTheBackslashAndCreatesTheFolderOrGoesBack()
        Dim folder As String = Path.Combine(NewFolder(), "site")
        Using f = Open(), messages As New Messages(DialogResult.OK)
            ' This path lies inside package.zip, which is a file, so the folder cannot be created
            ' and the wizard returns to the zip page.
            ToExtractPage(f, Path.Combine(PackageZip(True), "site"))
            Assert.Equal({"Error Creating Folder"}, messages.Titles)
            Assert.Same(f.pageLocateZipFile, f.Wizard1.SelectedPage)
            Assert.Equal(folder & "\", ToExtractPage(f, folder))
            Assert.Same(f.pageExtractFiles, f.Wizard1.SelectedPage)
            Assert.True(Directory.Exists(folder))
        End Using
    End Sub

    <Fact>
    Public Sub ExtractWritesEveryEntryUnderTheFolderAndGrantsAccess()
        Dim folder As String = NewFolder()
        Using f = Open()
            Dim chosen As String = ToExtractPage(f, folder)
            Dim onFormThread As Boolean
            ' ThreadComplete must be raised on the form's thread, where InvokeRequired is False.
            AddHandler f.ThreadComplete, Sub() onFormThread = Not f.InvokeRequired
            f.pageExtractFiles.AllowMoveNext = False
            f.btnExtract.PerformClick()
            ' The grant is logged after the last entry, so the wait covers Next, the log and this
            ' folder's line in it.
            Assert.True(WaitFor(Function() NextButton(f).Enabled AndAlso File.Exists(AclLog) AndAlso File.ReadAllText(AclLog).Contains(chosen)))
            Assert.True(onFormThread)
            Assert.Equal(f.ProgressBar1.Maximum, f.ProgressBar1.Value)
            ' The label keeps the last entry PackageZip writes.
            Assert.Equal("Extracting: DotNetNuke.vbproj.webinfo", f.lblFile.Text)
            Assert.Equal("binary", File.ReadAllText(Path.Combine(folder, "bin", "DotNetNuke.dll")))
            Assert.True(File.Exists(Path.Combine(folder, "Web.Config")))
            ' The entry ../escape.txt must not land beside the install folder.
            Assert.False(File.Exists(Path.Combine(folder, "..", "escape.txt")))
            ' The log line holds the folder, the trustee and the permission, separated by tabs.
            Assert.Contains(chosen & vbTab & "ASPNET" & vbTab & "full", File.ReadAllLines(AclLog))
        End Using
    End Sub

    ' Extraction has ended when Pause and Cancel are off again.
    Private Shared Function Extracted(ByVal f As NUKEleus.Form1) As Boolean
        Return WaitFor(Function() Not f.btnPause.Enabled AndAlso f.ProgressBar1.Value = f.ProgressBar1.Maximum)
    End Function

    <Fact>
    Public Sub PauseThenExtractResumesAndCancelThenExtractStartsAgain()
        Using f = Open()
            ToExtractPage(f, NewFolder())
            f.btnExtract.PerformClick()
            f.btnPause.PerformClick()
            ' Sleep does not pump messages, so the form stays as Pause left it: Extract on again
            ' and the bar short of its maximum.
            Threading.Thread.Sleep(300)
            Assert.True(f.btnExtract.Enabled)
            Assert.True(f.ProgressBar1.Value < f.ProgressBar1.Maximum)
            f.btnExtract.PerformClick()
            Assert.True(Extracted(f))

            ' After Cancel, Extract starts over rather than resuming, and it must again reach the
            ' full bar.
            f.btnExtract.PerformClick()
            f.btnCancel.PerformClick()
            Assert.True(f.btnExtract.Enabled)
            f.btnExtract.PerformClick()
            Assert.True(Extracted(f))
        End Using
    End Sub

    ' True when no stream in this process holds the file open.
    Private Shared Function Released(ByVal file As String) As Boolean
        Try
            IO.File.Open(file, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
            Return True
        Catch ex As IOException
            Return False
        End Try
    End Function

    <Fact>
    Public Sub CancelMidFileReleasesTheFileAndTheZip()
        Dim folder As String = NewFolder()
        Dim zip As String = PackageZip(True)
        ' New Byte(99999999) holds 100,000,000 bytes, so extraction is still writing big.bin when
        ' Cancel arrives.
        Using archive As New ZipArchive(File.Open(zip, FileMode.Open), ZipArchiveMode.Update), big As Stream = archive.CreateEntry("big.bin").Open()
            big.Write(New Byte(99999999) {}, 0, 100000000)
        End Using
        Using f = Open()
            ToExtractPage(f, folder, zip)
            f.btnExtract.PerformClick()
            Assert.True(WaitFor(Function() File.Exists(Path.Combine(folder, "big.bin"))))
            f.btnCancel.PerformClick()
            ' Both handles must be closed: the half-written big.bin and the zip the wizard reads.
            Assert.True(WaitFor(Function() Released(Path.Combine(folder, "big.bin")) AndAlso Released(zip)))
        End Using
        ' This delete also fails while any handle in the folder is still open.
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub ASetAclFailureIsReported()
        Dim folder As String = NewFolder()
        Dim f As New NUKEleus.Form1
        ' Runs before the wizard's own handler: the folder is gone when SetACL looks for it.
        AddHandler f.ThreadComplete, Sub() Directory.Delete(folder, True)
        f.Show()
        Using messages As New Messages(DialogResult.OK)
            ToExtractPage(f, folder)
            f.btnExtract.PerformClick()
            Assert.True(WaitFor(Function() messages.Titles.Count = 1))
            Assert.Equal("Error setting permissions", messages.Titles(0))
        End Using
        f.Dispose()
    End Sub

End Class
