' A setup wizard that unpacks a zip package, prepares the web server and database for it, and
' rewrites its settings files. A chosen archive is accepted only if it has a DotNetNuke.sln entry
' at its root, and its entry count is saved in FileCount for the progress bar. The worker thread t
' extracts it into the bfFolder path, which must end in a backslash. UnzipComplete then runs
' SetACL.exe on that folder. After that come an IIS virtual directory, a SQL Server database and
' edits to three extracted files, whose paths all build on bfFolder. Each page's Next button stays
' off through AllowMoveNext, which the page before resets and the page's own step turns back on.
' With rbQuickStart checked, NextPage and PreviousPage are rerouted so the zip page leads straight
' to extraction and extraction leads straight to the database page.
Imports System.ComponentModel
Imports System.IO

Imports Divelements.WizardFramework

Imports ICSharpCode.SharpZipLib


Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Created once with the form and bound to Unzip. btnExtract_Click, btnPause_Click and
    ''' btnCancel_Click start, resume, suspend or abort it. Once it has finished or been aborted it
    ''' cannot run again, so btnExtract_Click replaces it.
    ''' </summary>
    Dim t As New System.Threading.Thread(AddressOf Unzip)
    ''' <summary>
    ''' Number of archive entries, folders included. It is set only when bfFileName_TextChanged
    ''' accepts an archive, stays 0 until then, and becomes ProgressBar1.Maximum in
    ''' pageExtractFiles_BeforeDisplay.
    ''' </summary>
    Dim FileCount As Integer

#Region "Form Events"

    ''' <summary>
    ''' Uses the connection string that BuildConnString keeps in lblConnString, so the statement
    ''' runs on whatever server and login that text names. On success Next is unlocked. Any failure
    ''' asks the user instead, and Next stays off, as pageVirtualDirectory_BeforeMoveNext left it,
    ''' unless the user answers Yes.
    ''' </summary>
    Private Sub btnCreateDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateDatabase.Click

        Dim cn As System.Data.SqlClient.SqlConnection
        Dim cmd As System.Data.SqlClient.SqlCommand
        Dim sql As String

        Try
            cn = New System.Data.SqlClient.SqlConnection(lblConnString.Text)

            cmd = New System.Data.SqlClient.SqlCommand
            cmd.Connection = cn
            cmd.CommandType = Data.CommandType.Text

            ' The name is bracket-quoted with each ] doubled, so "a]b" gives CREATE DATABASE
            ' [a]]b] and the whole text stays a single name.
            sql = "CREATE DATABASE [" & txtDatabase.Text.Replace("]", "]]") & "]"
            cmd.CommandText = sql

            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()

            pageDatabase.AllowMoveNext = True


        Catch ex As Exception
            ' cn is still Nothing if the SqlConnection constructor threw, for example on a
            ' malformed connection string, so only an opened object is closed.
            If Not IsNothing(cn) Then cn.Close()
            Dim msg As MsgBoxResult
            msg = MsgBox("Failed to create database. Please verify the login and permissions. This may be because the database already exists. Would you like to continue anyway?", MsgBoxStyle.YesNo, "Error Creating Database")
            If msg = MsgBoxResult.Yes Then
                pageDatabase.AllowMoveNext = True
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Only an exact match of DefaultSql is replaced. A Web.Config without that literal line is
    ''' written back unchanged. Only the password goes through SecurityElement.Escape, which makes
    ''' a&lt;b into a&amp;lt;b so the XML attribute stays valid. Server, database and login are
    ''' inserted as typed.
    ''' </summary>
    Private Sub EditWebConfig()
        Dim DefaultSql, SqlString, WebConfig As String

        Try
            'The line to look for in the Web.Config file to replace
            'SQL Server connection string (with integrated security)
            '<add key="SiteSqlServer" value="Data Source=(local);Initial Catalog=DotNetNuke;Integrated Security=SSPI;" />

            'SQL Server connection string (with login/password security)
            '<add key="SiteSqlServer" value="Server=(local);Database=DotNetNuke;uid=;pwd=;" />

            'The default entry to search for in the Web.Config File
            DefaultSql = "<add key=""SiteSqlServer"" value=""Server=(local);Database=DotNetNuke;uid=;pwd=;"" />"

            If chkIntegrated.Checked Then
                SqlString = "<add key=""SiteSqlServer"" value=""Data Source=" & txtServer.Text & ";Initial Catalog=" & txtDatabase.Text & ";Integrated Security=SSPI;"" />"
            Else
                SqlString = "<add key=""SiteSqlServer"" value=""Server=" & txtServer.Text & ";Database=" & txtDatabase.Text & ";uid=" & txtLogin.Text & ";pwd=" & System.Security.SecurityElement.Escape(txtPassword.Text) & ";"" />"
            End If

            ' Plain concatenation is used here, so bfFolder must already end in a backslash.
            ' pageChooseFolder_BeforeMoveNext and the Form1_Load default both make sure of that.
            Dim DatReader As New System.IO.StreamReader(bfFolder.Text & "Web.Config")
            WebConfig = DatReader.ReadToEnd.Replace(DefaultSql, SqlString)
            DatReader.Close()

            Dim DatWrite As New System.IO.StreamWriter(bfFolder.Text & "Web.Config")
            ' WriteLine adds a line terminator after the whole text, so each run leaves the file
            ' one line break longer at its end.
            DatWrite.WriteLine(WebConfig)
            DatWrite.Close()
        Catch ex As Exception
            MsgBox("Failed to modify Web.Config file: " & ex.Message, MsgBoxStyle.Critical, "File Error")
        End Try

    End Sub

    ''' <summary>
    ''' Every occurrence of localhost/DotNetNuke becomes server/virtual directory, so server "web1"
    ''' and directory "portal" give "web1/portal". A failure is only reported and does not cancel
    ''' the page move that called it.
    ''' </summary>
    Private Sub EditDotNetNukeSln()
        Dim SearchFor, ReplaceWith, SolutionFile As String

        Try
            SearchFor = "localhost/DotNetNuke"
            ReplaceWith = txtServerName.Text & "/" & txtVirutalDirectory.Text

            Dim DatReader As New System.IO.StreamReader(bfFolder.Text & "DotNetNuke.sln")
            SolutionFile = DatReader.ReadToEnd.Replace(SearchFor, ReplaceWith)
            DatReader.Close()

            Dim DatWrite As New System.IO.StreamWriter(bfFolder.Text & "DotNetNuke.sln")
            DatWrite.WriteLine(SolutionFile)
            DatWrite.Close()
        Catch ex As Exception
            MsgBox("Failed to modify DotNetNuke.sln file: " & ex.Message, MsgBoxStyle.Critical, "File Error")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the same replacement as EditDotNetNukeSln to the project's webinfo file, with the
    ''' same error handling.
    ''' </summary>
    Private Sub EditDotNetNukeVBProjWebInfo()
        Dim SearchFor, ReplaceWith, InfoFile As String

        Try
            SearchFor = "localhost/DotNetNuke"
            ReplaceWith = txtServerName.Text & "/" & txtVirutalDirectory.Text

            Dim DatReader As New System.IO.StreamReader(bfFolder.Text & "DotNetNuke.vbproj.webinfo")
            InfoFile = DatReader.ReadToEnd.Replace(SearchFor, ReplaceWith)
            DatReader.Close()

            Dim DatWrite As New System.IO.StreamWriter(bfFolder.Text & "DotNetNuke.vbproj.webinfo")
            DatWrite.WriteLine(InfoFile)
            DatWrite.Close()
        Catch ex As Exception
            MsgBox("Failed to modify DotNetNuke.vbproj.webinfo file: " & ex.Message, MsgBoxStyle.Critical, "File Error")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilt on every change of the database page's inputs, so lblConnString always matches them
    ''' when btnCreateDatabase_Click reads it. For example, server "db1" with integrated security
    ''' gives "Data Source=db1;Integrated Security=SSPI;".
    ''' </summary>
    Private Sub BuildConnString()

        If chkIntegrated.Checked Then
            lblConnString.Text = "Data Source=" & txtServer.Text & ";Integrated Security=SSPI;"
        Else
            ' Neither form has a Database key. The connection opens the login's default database,
            ' where CREATE DATABASE runs.
            lblConnString.Text = "Server=" & txtServer.Text & ";uid=" & txtLogin.Text & ";pwd=" & txtPassword.Text & ";"
        End If

    End Sub

    ''' <summary>
    ''' Walks every entry header on its own new stream and counts folder entries too. An archive
    ''' with no entries returns 0.
    ''' </summary>
    Private Function GetFileCount() As Integer
        Dim z As Zip.ZipInputStream
        Dim ze As Zip.ZipEntry
        z = New Zip.ZipInputStream(File.OpenRead(bfFileName.Text))
        ze = z.GetNextEntry
        GetFileCount = 0
        Do While Not IsNothing(ze)
            GetFileCount += 1
            ze = z.GetNextEntry
        Loop
        z.Close()
    End Function

    ''' <summary>
    ''' Runs on t, so it reaches form controls only through Invoke. Entries are read in archive
    ''' order, and each entry's bytes are copied from z before GetNextEntry moves on. Every entry
    ''' bumps i, even one that is skipped, so the progress bar stays in step with GetFileCount.
    ''' </summary>
    Private Sub Unzip()
        Dim i As Integer

        Dim z As Zip.ZipInputStream
        Dim ze As Zip.ZipEntry
        z = New Zip.ZipInputStream(File.OpenRead(bfFileName.Text))

        Try
            ' An empty folder resolves to the current directory. The trailing separator stops
            ' "C:\Dnn\" from being taken as a prefix of "C:\Dnn2\".
            Dim baseFull As String = IO.Path.GetFullPath(If(bfFolder.Text = "", ".", bfFolder.Text))
            If Not baseFull.EndsWith(IO.Path.DirectorySeparatorChar) Then
                baseFull &= IO.Path.DirectorySeparatorChar
            End If

            i = 1

            ze = z.GetNextEntry

            While Not IsNothing(ze)

                Dim buffer() As Byte
                Dim size As Integer
                Dim destPath, destName As String

                size = 2048
                ' With VB upper-bound semantics this gives 2049 bytes. Read fills up to
                ' buffer.Length, so every byte is used.
                ReDim buffer(size)

                ' The entry "bin/x.dll" gives destPath bfFolder & "bin" and destName "x.dll". A
                ' root entry "Web.Config" has an empty directory part, so destPath is bfFolder
                ' itself. A folder entry such as "bin/" has an empty destName.
                destPath = bfFolder.Text & IO.Path.GetDirectoryName(ze.Name)
                destName = IO.Path.GetFileName(ze.Name)
                ' i starts at 1 and counts every entry, folders included, to match GetFileCount. At
                ' the last entry it equals ProgressBar1.Maximum. The form's thread shows both: under
                ' Mono, controls changed from this thread corrupt memory on a large archive.
                Invoke(Sub()
                           lblFile.Text = "Extracting: " & destName
                           ProgressBar1.Value = i
                       End Sub)

                Dim f As FileStream

                ' An entry is written only if both its folder and its file resolve inside
                ' baseFull. Otherwise it is skipped but still counted. Folder entries, which have
                ' an empty destName, only need the folder check.
                If IsUnderFolder(baseFull, destPath) AndAlso (destName = "" OrElse IsUnderFolder(baseFull, destPath & "\" & destName)) Then

                    IO.Directory.CreateDirectory(destPath)

                    If destName <> "" Then

                        f = File.Create(destPath & "\" & destName)

                        Try
                            ' Reads the current entry until Read returns 0, which marks the end of
                            ' that entry's data, not of the archive.
                            Do
                                size = z.Read(buffer, 0, buffer.Length)
                                If size > 0 Then
                                    f.Write(buffer, 0, size)
                                Else
                                    Exit Do
                                End If
                            Loop
                        Finally
                            ' Closed here also when Cancel aborts the thread mid-file.
                            f.Close()
                        End Try

                    End If

                End If

                i += 1
                ze = z.GetNextEntry

            End While
        Finally
            ' Closed here also when Cancel aborts the thread.
            z.Close()
        End Try

        ' UnzipComplete is attached in Form1_Load. The event is raised on the form's thread, which
        ' UnzipComplete waits on until SetACL has finished.
        Invoke(Sub() RaiseEvent ThreadComplete())

    End Sub

    ''' <summary>
    ''' GetFullPath collapses ".." segments before the prefix test. So with base "C:\Dnn\", the
    ''' target "C:\Dnn\..\Windows" becomes "C:\Windows\" and fails. Adding the separator lets the
    ''' base folder itself, "C:\Dnn", pass as "C:\Dnn\". The comparison ignores case.
    ''' </summary>
    Private Function IsUnderFolder(ByVal baseFull As String, ByVal target As String) As Boolean
        Dim full As String = IO.Path.GetFullPath(target)
        If Not full.EndsWith(IO.Path.DirectorySeparatorChar) Then
            full &= IO.Path.DirectorySeparatorChar
        End If
        Return full.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Runs on the form's thread after a complete extraction, never after an abort, because the
    ''' abort skips Unzip's final Invoke. WaitForExit blocks the form until SetACL.exe ends.
    ''' </summary>
    Private Sub UnzipComplete()

        pageExtractFiles.AllowMoveNext = True


        btnPause.Enabled = False
        btnCancel.Enabled = False
        btnExtract.Enabled = True

        Dim procSetACL As Process
        Dim startInfo As New ProcessStartInfo
        startInfo.FileName = Application.StartupPath & "\SetACL.exe"
        startInfo.ErrorDialog = True
        ' A trailing backslash is doubled so "C:\Dnn\" is passed as "C:\Dnn\\". Under Windows
        ' command-line parsing, a single backslash before the closing quote would escape the
        ' quote.
        Dim aclPath As String = bfFolder.Text
        If aclPath.EndsWith("\") Then
            aclPath &= "\"
        End If
        startInfo.Arguments = " -on """ & aclPath & """ -ot file -actn ace -ace ""n:ASPNET;p:full"""

        procSetACL = Process.Start(startInfo)
        procSetACL.WaitForExit()
        Dim exitStatus As Integer = procSetACL.ExitCode
        procSetACL.Close()

        ' Only SetACL.exe's exit code is checked. A nonzero code shows a message, but Next stays
        ' enabled.
        If exitStatus <> 0 Then
            MsgBox("Failed to set folder permissions on folder", MsgBoxStyle.Critical, "Error setting permissions")
        End If


    End Sub

    ''' <summary>
    ''' lnkGoto's text is the address that Wizard1_Finish, FinishPage1_BeforeMoveNext and
    ''' lnkGoto_Click later open. The button is enabled only when both the server and directory
    ''' fields are non-empty.
    ''' </summary>
    Private Sub ShowSample()
        lnkSample.Text = "http://" & txtServerName.Text & "/" & txtVirutalDirectory.Text
        lnkGoto.Text = "http://" & txtServerName.Text & "/" & txtVirutalDirectory.Text
        If txtServerName.Text <> "" And txtVirutalDirectory.Text <> "" Then
            btnCreateVDir.Enabled = True
        Else
            btnCreateVDir.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Always edits the root of site 1 (W3SVC/1/Root) on the host named by WebSite. With RootDir
    ''' True, the properties go on that root itself and no child is added. Only the delete step
    ''' catches errors, so exceptions from the other metabase calls reach the caller. Next on the
    ''' virtual directory page is unlocked only if every step succeeds.
    ''' </summary>
    Private Sub CreateVDir(ByVal WebSite As String, ByVal VDirName As String, _
    ByVal Path As String, ByVal RootDir As Boolean)

        ' The Syntax of the AppIsolated schema property decides which AppCreate argument is used
        ' and whether AspEnableParentPaths is set. When Syntax is BOOLEAN, AppCreate gets False
        ' and AspEnableParentPaths is left unset.
        Dim iis As New DirectoryServices.DirectoryEntry("IIS://" & WebSite & "/Schema/AppIsolated")

        Dim bAppIsolatedIsBoolean As Boolean
        If iis.Properties("Syntax").Value.ToString().ToUpper() = "BOOLEAN" Then
            bAppIsolatedIsBoolean = True
        Else
            bAppIsolatedIsBoolean = False
        End If
        iis.Dispose()


        'Use the Web
        Dim deParent As New DirectoryServices.DirectoryEntry("IIS://" & WebSite & "/W3SVC/1/Root")

        'Try to delete the virtual directory starting from the 'Web... 
        Dim deChild As DirectoryServices.DirectoryEntry
        For Each deChild In deParent.Children
            If deChild.Name = VDirName Then
                Try
                    'Snip it off at the knees so there
                    deParent.Invoke("Delete", New String() {deChild.SchemaClassName, VDirName})
                    deParent.CommitChanges()
                Catch ex As Exception
                    MsgBox("Error deleting existing VDir:" & ex.Message, MsgBoxStyle.Critical, "Error Deleting VDir")
                End Try
            End If
        Next

        Dim Vdir As DirectoryServices.DirectoryEntry
        If Not RootDir Then
            'And create a new Virtual Directory node 
            Vdir = deParent.Children.Add(VDirName, "IIsWebVirtualDir")
        Else
            Vdir = deParent
        End If

        'Give it a few properties
        'Change for Permissions, whatever you feel like

        Vdir.Properties("AccessRead")(0) = True
        Vdir.Properties("AccessExecute")(0) = True
        Vdir.Properties("AccessWrite")(0) = False
        Vdir.Properties("AccessScript")(0) = True

        Vdir.Properties("AuthNTLM")(0) = True
        Vdir.Properties("EnableDefaultDoc")(0) = True
        Vdir.Properties("EnableDirBrowsing")(0) = False
        Vdir.Properties("DefaultDoc")(0) = "default.htm,default.aspx,default.asp"

        'Help it turn into an Application
        Vdir.Properties("Path")(0) = Path
        Vdir.Properties("AppFriendlyName")(0) = VDirName
        If Not bAppIsolatedIsBoolean Then
            Vdir.Properties("AspEnableParentPaths")(0) = True
        End If
        Vdir.CommitChanges()

        If bAppIsolatedIsBoolean Then
            Vdir.Invoke("AppCreate", New Object() {False})
        Else
            Vdir.Invoke("AppCreate", New Object() {1})

        End If

        pageVirtualDirectory.AllowMoveNext = True


    End Sub

#End Region


    Private Sub Wizard1_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles Wizard1.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Next on the license page is turned off each time the introduction page is left. It is turned
    ''' back on only by a CheckedChanged of CheckBox1 that leaves it checked.
    ''' </summary>
    Private Sub IntroductionPage1_BeforeMoveNext(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles IntroductionPage1.BeforeMoveNext
        pageAcceptLicense.AllowMoveNext = False
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        pageAcceptLicense.AllowMoveNext = CType(sender, CheckBox).Checked
    End Sub

    Private Sub lnkDotNetNuke_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDotNetNuke.LinkClicked
        System.Diagnostics.Process.Start("http://www.DotNetNuke.com")
    End Sub

    Private Sub lnkSourceForge_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSourceForge.LinkClicked
        System.Diagnostics.Process.Start("http://sourceforge.net/projects/dnn/")
    End Sub


    ''' <summary>
    ''' Next on the zip page stays off until bfFileName_TextChanged accepts an archive.
    ''' </summary>
    Private Sub pageInstallationMethod_BeforeMoveNext(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles pageInstallationMethod.BeforeMoveNext
        pageLocateZipFile.AllowMoveNext = False
    End Sub

    ''' <summary>
    ''' Runs on each edit of the path. An empty or non-existent path returns without changing the
    ''' zip page's Next state.
    ''' </summary>
    Private Sub bfFileName_TextChanged(ByVal sender As Object, ByVal ev As System.EventArgs) Handles bfFileName.TextChanged
        If bfFileName.Text <> "" Then
            If File.Exists(bfFileName.Text) Then
                Dim z As Zip.ZipInputStream
                Dim ze As Zip.ZipEntry
                z = New Zip.ZipInputStream(File.OpenRead(bfFileName.Text))
                ze = z.GetNextEntry
                Dim ValidZip As Boolean = False
                Do While Not IsNothing(ze)
                    ' A DotNetNuke.sln entry at the archive root marks the file as a package. The
                    ' search stops at the first match. FileCount comes from a second full pass
                    ' over the archive. If there is no match, Next is turned off.
                    If ze.Name = "DotNetNuke.sln" Then
                        pageLocateZipFile.AllowMoveNext = True
                        FileCount = GetFileCount()
                        ValidZip = True
                        Exit Do
                    End If
                    ze = z.GetNextEntry
                Loop
                z.Close()
                If Not ValidZip Then
                    pageLocateZipFile.AllowMoveNext = False
                    MsgBox("This does not appear to be a DotNetNuke zip file", MsgBoxStyle.Critical, "Invalid Zip File")
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Only emptiness is checked here. pageChooseFolder_BeforeMoveNext does the trailing backslash
    ''' and creates the folder.
    ''' </summary>
    Private Sub bfFolder_TextChanged(ByVal sender As Object, ByVal ev As System.EventArgs) Handles bfFolder.TextChanged
        If bfFolder.Text <> "" Then
            pageChooseFolder.AllowMoveNext = True
        Else
            pageChooseFolder.AllowMoveNext = False
        End If
    End Sub

    ''' <summary>
    ''' "D:\Site" becomes "D:\Site\" before the folder is created, which the path concatenations
    ''' elsewhere need. If creation fails, the wizard goes back.
    ''' </summary>
    Private Sub pageChooseFolder_BeforeMoveNext(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles pageChooseFolder.BeforeMoveNext
        Dim CreateError As Exception

        If Not bfFolder.Text.EndsWith("\") Then
            bfFolder.Text &= "\"
        End If

        If Not Directory.Exists(bfFolder.Text) Then
            Try
                Directory.CreateDirectory(bfFolder.Text)
            Catch CreateError
                MsgBox("An occured while attempting to create the folder '" & bfFolder.Text & "'", MsgBoxStyle.Critical, "Error Creating Folder")
                Wizard1.GoBack()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Opens the address in lnkGoto through the shell's default handler.
    ''' </summary>
    Private Sub Wizard1_Finish(ByVal sender As Object, ByVal e As System.EventArgs) Handles Wizard1.Finish
        If chkLaunch.Checked Then
            System.Diagnostics.Process.Start(lnkGoto.Text)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' The first click starts t and a click after Pause resumes it. On a finished or aborted
    ''' thread, Start or Resume throws, so a new thread is made and extraction starts again from the
    ''' first entry.
    ''' </summary>
    Private Sub btnExtract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtract.Click
        btnPause.Enabled = True
        btnCancel.Enabled = True
        btnExtract.Enabled = False

        Try
            If (t.ThreadState And Threading.ThreadState.Unstarted) <> 0 Then
                t.Start()
            Else
                t.Resume()
            End If
        Catch ex As Exception
            t = New System.Threading.Thread(AddressOf Unzip)
            t.Start()
        End Try
    End Sub

    ''' <summary>
    ''' Abort raises ThreadAbortException inside Unzip. Its Finally blocks close the open streams,
    ''' and ThreadComplete is not raised. Exceptions from Abort are ignored here, and the buttons
    ''' are reset anyway.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            t.Abort()
        Catch ex As Exception
            'Dev nothing!
        End Try
        btnPause.Enabled = False
        btnCancel.Enabled = False
        btnExtract.Enabled = True
    End Sub

    ''' <summary>
    ''' Raised by Unzip through Invoke, so its handler UnzipComplete runs on the form's thread.
    ''' </summary>
    Public Event ThreadComplete()

    ''' <summary>
    ''' The handler must be attached before any extraction, because Unzip raises ThreadComplete with
    ''' no other listener. The default folder already ends in a backslash, so quick-start paths work
    ''' without the folder page.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AddHandler ThreadComplete, AddressOf UnzipComplete

        rtbAcceptLicense.LoadFile(Application.StartupPath & "\GNU GENERAL PUBLIC LICENSE.rtf")

        bfFolder.Text = "C:\DotNetNuke\"

    End Sub

    ''' <summary>
    ''' Cancel is turned off while t is suspended, so the only way on is Extract, which resumes the
    ''' thread.
    ''' </summary>
    Private Sub btnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPause.Click
        t.Suspend()
        btnPause.Enabled = False
        btnCancel.Enabled = False
        btnExtract.Enabled = True

    End Sub

    ''' <summary>
    ''' Set before the page shows, so ProgressBar1.Value = i stays in range. At the last entry i
    ''' equals FileCount.
    ''' </summary>
    Private Sub pageExtractFiles_BeforeDisplay(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pageExtractFiles.BeforeDisplay
        ProgressBar1.Maximum = FileCount
    End Sub

    Private Sub txtServerName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServerName.TextChanged
        Call ShowSample()
    End Sub

    Private Sub txtVirutalDirectory_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVirutalDirectory.TextChanged
        Call ShowSample()
    End Sub

    Private Sub btnCreateVDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateVDir.Click

        Call CreateVDir(txtServerName.Text, txtVirutalDirectory.Text, bfFolder.Text, False)

    End Sub

    ''' <summary>
    ''' Quick start creates the virtual directory here from the current server and directory text,
    ''' then jumps to the database page. Exceptions from CreateVDir are not caught here.
    ''' </summary>
    Private Sub pageExtractFiles_BeforeMoveNext(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles pageExtractFiles.BeforeMoveNext
        pageVirtualDirectory.AllowMoveNext = False

        If rbQuickStart.Checked Then
            Call CreateVDir(txtServerName.Text, txtVirutalDirectory.Text, bfFolder.Text, False)
            pageExtractFiles.NextPage = pageDatabase
        End If
    End Sub

    ''' <summary>
    ''' Next on the database page stays off until btnCreateDatabase_Click succeeds or the user
    ''' chooses to continue.
    ''' </summary>
    Private Sub pageVirtualDirectory_BeforeMoveNext(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles pageVirtualDirectory.BeforeMoveNext
        pageDatabase.AllowMoveNext = False
    End Sub

    Private Sub txtServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServer.TextChanged
        Call BuildConnString()
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        Call BuildConnString()
    End Sub

    Private Sub txtLogin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLogin.TextChanged
        Call BuildConnString()
    End Sub

    ''' <summary>
    ''' Neither connection string form includes the database name, so this rebuild produces the same
    ''' text.
    ''' </summary>
    Private Sub txtDatabase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatabase.TextChanged
        Call BuildConnString()
    End Sub

    Private Sub chkIntegrated_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIntegrated.CheckStateChanged
        Call BuildConnString()
    End Sub

    Private Sub chkLaunch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLaunch.CheckedChanged
        Call BuildConnString()
    End Sub

    ''' <summary>
    ''' Does the same launch as Wizard1_Finish when chkLaunch is checked.
    ''' </summary>
    Private Sub FinishPage1_BeforeMoveNext(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles FinishPage1.BeforeMoveNext
        If chkLaunch.Checked Then
            System.Diagnostics.Process.Start(lnkGoto.Text)
        End If
    End Sub

    Private Sub lnkGoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkGoto.Click
        System.Diagnostics.Process.Start(lnkGoto.Text)
    End Sub

    ''' <summary>
    ''' The three edits run in this order on leaving the database page. Each catches its own errors,
    ''' so one failure does not stop the others or the page move.
    ''' </summary>
    Private Sub pageDatabase_BeforeMoveNext(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles pageDatabase.BeforeMoveNext
        Call EditWebConfig()
        Call EditDotNetNukeSln()
        Call EditDotNetNukeVBProjWebInfo()
    End Sub

    Private Sub lnkSharpZipLib_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSharpZipLib.LinkClicked
        System.Diagnostics.Process.Start("http://www.icsharpcode.net/OpenSource/SharpZipLib/Default.aspx")

    End Sub

    Private Sub lnkDivElements_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDivElements.LinkClicked
        System.Diagnostics.Process.Start("http://www.divil.co.uk/net/")

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.codeproject.com/cs/miscctrl/BrowseField.asp")

    End Sub

    ''' <summary>
    ''' Quick start skips the pages between the zip page and extraction. bfFolder then keeps its
    ''' current text, which is the default unless it was edited.
    ''' </summary>
    Private Sub pageLocateZipFile_BeforeMoveNext(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles pageLocateZipFile.BeforeMoveNext
        If rbQuickStart.Checked Then
            pageLocateZipFile.NextPage = pageExtractFiles
        End If

    End Sub

    ''' <summary>
    ''' Mirrors pageExtractFiles_BeforeMoveNext so Back returns to the extraction page in quick
    ''' start.
    ''' </summary>
    Private Sub pageDatabase_BeforeMoveBack(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles pageDatabase.BeforeMoveBack
        If rbQuickStart.Checked Then
            pageDatabase.PreviousPage = pageExtractFiles
        End If
    End Sub

    ''' <summary>
    ''' Mirrors pageLocateZipFile_BeforeMoveNext so Back from extraction skips the same pages in
    ''' quick start.
    ''' </summary>
    Private Sub pageExtractFiles_BeforeMoveBack(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles pageExtractFiles.BeforeMoveBack
        If rbQuickStart.Checked Then
            pageExtractFiles.PreviousPage = pageLocateZipFile
        End If
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        System.Diagnostics.Process.Start("http://setacl.sourceforge.net/html/doc-basics.html")
    End Sub

End Class
