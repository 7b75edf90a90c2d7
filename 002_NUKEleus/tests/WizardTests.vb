<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Wizard
    ' Opens the wizard as the program does and returns its form, shown and loaded.
    Public Function Open() As NUKEleus.Form1
        Dim f As New NUKEleus.Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Function NextButton(ByVal f As NUKEleus.Form1) As Button
        Return f.Wizard1.Controls.OfType(Of Button)().First(Function(b) b.Text.Contains("Next") OrElse b.Text.Contains("Finish"))
    End Function

    Public Sub Press(ByVal f As NUKEleus.Form1, ByVal text As String)
        f.Wizard1.Controls.OfType(Of Button)().First(Function(b) b.Text.Contains(text)).PerformClick()
        Application.DoEvents()
    End Sub
End Module

Public Class WizardTests

    <Fact>
    Public Sub LicencePageShowsTheRtfAndNextWaitsForTheTick()
        Using f = Open()
            Press(f, "Next")
            Assert.Same(f.pageAcceptLicense, f.Wizard1.SelectedPage)
            Assert.Contains("GNU GENERAL PUBLIC LICENSE", f.rtbAcceptLicense.Text)
            Assert.False(NextButton(f).Enabled)
            f.CheckBox1.Checked = True
            Assert.True(NextButton(f).Enabled)
            Press(f, "Next")
            Assert.Same(f.pageInstallationMethod, f.Wizard1.SelectedPage)
        End Using
    End Sub

    <Fact>
    Public Sub QuickStartSkipsTheFolderPageBothWays()
        Using f = Open()
            f.Wizard1.SelectedPage = f.pageLocateZipFile
            f.pageLocateZipFile.AllowMoveNext = True
            Press(f, "Next")
            Assert.Same(f.pageExtractFiles, f.Wizard1.SelectedPage)
            f.Wizard1.SelectedPage = f.pageDatabase
            Press(f, "Back")
            Assert.Same(f.pageExtractFiles, f.Wizard1.SelectedPage)
        End Using
    End Sub

End Class
