' Stand-in for the IIS metabase as System.DirectoryServices reaches it through the IIS:// provider,
' which Mono lacks (its DirectoryEntry speaks only LDAP). It has only the members the wizard uses.
' The metabase is a plain text file: a "[node path]" line for each node (such as W3SVC/1/Root),
' then its properties as "Name=Value" lines; SchemaClassName holds the node's class. The file is
' the one the IIS_METABASE environment variable names, else Metabase.txt beside this assembly.
' Property changes reach the file through CommitChanges; the methods Delete and AppCreate act on
' it at once, as IIS's own methods do. Only this machine's server name is served.
Imports System.Runtime.InteropServices
Imports Node = System.Collections.Generic.Dictionary(Of String, String)

Namespace System.DirectoryServices

    Public Class DirectoryEntry
        Implements IDisposable

        Private ReadOnly server As String
        Private ReadOnly nodePath As String
        Private ReadOnly className As String
        Private ReadOnly pending As New Node

        ''' <summary>
        ''' The System.DirectoryServices constructor only stores the path, and an unknown provider
        ''' fails with 0x80005000 at the first bind; this stub throws from the constructor.
        ''' </summary>
        Public Sub New(ByVal path As String)
            If Not path.StartsWith("IIS://") OrElse path.IndexOf("/"c, 6) < 0 Then
                Throw New COMException("Unknown error (0x80005000)", &H80005000)
            End If
            Dim slash As Integer = path.IndexOf("/"c, 6)
            server = path.Substring(6, slash - 6)
            nodePath = path.Substring(slash + 1)
        End Sub

        Private Sub New(ByVal server As String, ByVal nodePath As String, ByVal className As String)
            Me.server = server
            Me.nodePath = nodePath
            Me.className = className
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return nodePath.Substring(nodePath.LastIndexOf("/"c) + 1)
            End Get
        End Property

        Public ReadOnly Property SchemaClassName As String
            Get
                Return If(className, CStr(GetValue("SchemaClassName")))
            End Get
        End Property

        Public ReadOnly Property Properties As PropertyCollection
            Get
                Return New PropertyCollection(Me)
            End Get
        End Property

        Public ReadOnly Property Children As DirectoryEntries
            Get
                Dim prefix As String = nodePath & "/"
                Return New DirectoryEntries(Me, From key In Load().Keys
                                                Where key.StartsWith(prefix) AndAlso key.IndexOf("/"c, prefix.Length) < 0
                                                Select New DirectoryEntry(server, key, Nothing))
            End Get
        End Property

        Friend Function AddChild(ByVal name As String, ByVal schemaClassName As String) As DirectoryEntry
            Return New DirectoryEntry(server, nodePath & "/" & name, schemaClassName)
        End Function

        Friend Function GetValue(ByVal name As String) As Object
            If pending.ContainsKey(name) Then Return pending(name)
            Dim nodes As Dictionary(Of String, Node) = Load()
            If nodes.ContainsKey(nodePath) AndAlso nodes(nodePath).ContainsKey(name) Then Return nodes(nodePath)(name)
            Return Nothing
        End Function

        Friend Sub SetValue(ByVal name As String, ByVal value As Object)
            ' Values are kept as strings here, so one read back is a String, whereas the IIS
            ' provider returns typed values such as Boolean or Integer.
            pending(name) = Convert.ToString(value)
        End Sub

        Public Sub CommitChanges()
            Dim nodes As Dictionary(Of String, Node) = Load()
            If Not nodes.ContainsKey(nodePath) Then
                nodes(nodePath) = New Node
                If className IsNot Nothing Then nodes(nodePath)("SchemaClassName") = className
            End If
            For Each p In pending
                nodes(nodePath)(p.Key) = p.Value
            Next
            pending.Clear()
            Save(nodes)
        End Sub

        Public Function Invoke(ByVal methodName As String, ByVal ParamArray args() As Object) As Object
            Dim nodes As Dictionary(Of String, Node) = Load()
            Select Case methodName
                Case "Delete"
                    Dim child As String = nodePath & "/" & CStr(args(1))
                    For Each key In nodes.Keys.Where(Function(k) k = child OrElse k.StartsWith(child & "/")).ToList()
                        nodes.Remove(key)
                    Next
                Case "AppCreate"
                    If Not nodes.ContainsKey(nodePath) Then Throw New COMException("The system cannot find the path specified.", &H80070003)
                    nodes(nodePath)("AppRoot") = "/LM/" & nodePath
                    nodes(nodePath)("AppCreate") = Convert.ToString(args(0))
                Case Else
                    Throw New COMException("Unknown name.", &H80020006)
            End Select
            Save(nodes)
            Return Nothing
        End Function

        ''' <summary>
        ''' Dispose does nothing here; the real class releases its bound ADSI object.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Private Shared Function FilePath() As String
            Dim setting As String = Environment.GetEnvironmentVariable("IIS_METABASE")
            If Not String.IsNullOrEmpty(setting) Then Return setting
            Return Path.Combine(Path.GetDirectoryName(GetType(DirectoryEntry).Assembly.Location), "Metabase.txt")
        End Function

        ' Reads the whole metabase; a server that is not this machine cannot be reached.
        Private Function Load() As Dictionary(Of String, Node)
            If Array.IndexOf(New String() {"localhost", ".", "127.0.0.1", Environment.MachineName.ToLower()}, server.ToLower()) < 0 Then
                Throw New COMException("The RPC server is unavailable.", &H800706BA)
            End If
            Dim nodes As New Dictionary(Of String, Node)
            Dim current As Node = Nothing
            For Each line As String In File.ReadAllLines(FilePath())
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    current = New Node
                    nodes(line.Substring(1, line.Length - 2)) = current
                ElseIf current IsNot Nothing AndAlso line.Contains("=") Then
                    current(line.Substring(0, line.IndexOf("="c))) = line.Substring(line.IndexOf("="c) + 1)
                End If
            Next
            Return nodes
        End Function

        Private Shared Sub Save(ByVal nodes As Dictionary(Of String, Node))
            Dim lines As New List(Of String)
            For Each n In nodes
                lines.Add("[" & n.Key & "]")
                lines.AddRange(n.Value.Select(Function(p) p.Key & "=" & p.Value))
            Next
            File.WriteAllLines(FilePath(), lines)
        End Sub

    End Class

    Public Class DirectoryEntries
        Implements IEnumerable

        Private ReadOnly parent As DirectoryEntry
        Private ReadOnly entries As List(Of DirectoryEntry)

        Friend Sub New(ByVal parent As DirectoryEntry, ByVal entries As IEnumerable(Of DirectoryEntry))
            Me.parent = parent
            Me.entries = entries.ToList()
        End Sub

        Public Function Add(ByVal name As String, ByVal schemaClassName As String) As DirectoryEntry
            Return parent.AddChild(name, schemaClassName)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return entries.GetEnumerator()
        End Function

    End Class

    Public Class PropertyCollection

        Private ReadOnly entry As DirectoryEntry

        Friend Sub New(ByVal entry As DirectoryEntry)
            Me.entry = entry
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As PropertyValueCollection
            Get
                Return New PropertyValueCollection(entry, propertyName)
            End Get
        End Property

    End Class

    Public Class PropertyValueCollection

        Private ReadOnly entry As DirectoryEntry
        Private ReadOnly propertyName As String

        Friend Sub New(ByVal entry As DirectoryEntry, ByVal propertyName As String)
            Me.entry = entry
            Me.propertyName = propertyName
        End Sub

        Public ReadOnly Property Value As Object
            Get
                Return entry.GetValue(propertyName)
            End Get
        End Property

        ' The metabase keeps one value for each property: index 0.
        Default Public Property Item(ByVal index As Integer) As Object
            Get
                Return entry.GetValue(propertyName)
            End Get
            Set(ByVal value As Object)
                entry.SetValue(propertyName, value)
            End Set
        End Property

    End Class

End Namespace
