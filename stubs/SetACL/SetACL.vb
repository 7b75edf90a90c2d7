' Stand-in for SetACL.exe, the Windows command-line tool that sets permissions, which no package
' registry serves. It reads the options the wizard passes (-on object -ot file -actn ace
' -ace "n:trustee;p:permission") and, where the object exists, records the grant as a line
' "object<TAB>trustee<TAB>permission" in SetACL.log beside itself instead of changing an ACL.
' A missing object, or a missing or unknown option, is reported with a nonzero exit code.
Module SetACL

    Function Main(ByVal args() As String) As Integer
        Dim options As New Dictionary(Of String, String)
        For i As Integer = 0 To args.Length - 1 Step 2
            If Array.IndexOf(New String() {"-on", "-ot", "-actn", "-ace"}, args(i)) < 0 OrElse i + 1 >= args.Length Then
                Return Fail("Unknown option or missing value: " & args(i))
            End If
            options(args(i)) = args(i + 1)
        Next
        If options.Count < 4 Then Return Fail("Usage: SetACL -on object -ot file -actn ace -ace ""n:trustee;p:permission""")
        If options("-ot") <> "file" OrElse options("-actn") <> "ace" Then Return Fail("Only -ot file with -actn ace is known")

        Dim ace As New Dictionary(Of String, String)
        For Each part As String In options("-ace").Split(";"c)
            If part.Length > 2 AndAlso part(1) = ":"c Then ace(part.Substring(0, 1)) = part.Substring(2)
        Next
        If Not ace.ContainsKey("n") OrElse Not ace.ContainsKey("p") Then Return Fail("-ace needs n:trustee;p:permission")

        Dim target As String = options("-on")
        If Not File.Exists(target) AndAlso Not Directory.Exists(target) Then Return Fail("Object not found: " & target)

        ' The wizard starts this exe by a backslash path; GetFullPath maps it to the real folder.
        Dim beside As String = Path.GetDirectoryName(Path.GetFullPath(Reflection.Assembly.GetEntryAssembly().Location))
        File.AppendAllText(Path.Combine(beside, "SetACL.log"), target & vbTab & ace("n") & vbTab & ace("p") & Environment.NewLine)
        Console.WriteLine("Granted " & ace("p") & " to " & ace("n") & " on " & target)
        Return 0
    End Function

    Private Function Fail(ByVal message As String) As Integer
        Console.Error.WriteLine("SetACL: " & message)
        Return 1
    End Function

End Module
