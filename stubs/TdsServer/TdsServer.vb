' Stand-in for SQL Server: a small TDS server on loopback, for the wizard's Create Database.
' Usage: TdsServer --data FOLDER --login NAME --password PASSWORD [--port 1433]
' It answers PRELOGIN without encryption, accepts LOGIN7 only for the login it was started with,
' and runs one kind of batch, CREATE DATABASE [name] (]] inside the brackets stands for ]), by
' making the folder FOLDER/name. Any other batch, an existing database or another login gets
' SQL Server's error for it.
Imports System.Text.RegularExpressions
Imports System.Threading

Module TdsServer

    Private dataFolder, login, password As String

    Function Main(ByVal args() As String) As Integer
        Dim options As New Dictionary(Of String, String) From {{"--port", "1433"}}
        For i As Integer = 0 To args.Length - 2 Step 2
            options(args(i)) = args(i + 1)
        Next
        If Not options.ContainsKey("--data") OrElse Not options.ContainsKey("--login") OrElse Not options.ContainsKey("--password") Then
            Console.Error.WriteLine("Usage: TdsServer --data FOLDER --login NAME --password PASSWORD [--port 1433]")
            Return 1
        End If
        dataFolder = options("--data")
        login = options("--login")
        password = options("--password")
        Directory.CreateDirectory(dataFolder)

        Dim listener As New TcpListener(IPAddress.Loopback, CInt(options("--port")))
        listener.Start()
        Console.WriteLine("TdsServer listening on 127.0.0.1:" & options("--port") & ", data in " & dataFolder)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim session As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            session.Start()
        Loop
    End Function

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Try
                Do
                    Dim type As Byte
                    Dim message() As Byte = ReadMessage(stream, type)
                    If message Is Nothing Then Return
                    Select Case type
                        Case &H12 : Send(stream, PreloginResponse())
                        Case &H10 : Send(stream, LoginResponse(message))
                        Case &H1 : Send(stream, BatchResponse(message))
                        Case Else : Return
                    End Select
                Loop
            Catch ex As IOException
                ' The client went away.
            End Try
        End Using
    End Sub

    ' A TDS message: packets of an 8-byte header (type, status, big-endian length, ...) until
    ' the packet whose status has the end-of-message bit.
    Private Function ReadMessage(ByVal stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Do
            Dim header() As Byte = ReadExactly(stream, 8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            Dim body() As Byte = ReadExactly(stream, header(2) * 256 + header(3) - 8)
            If body Is Nothing Then Return Nothing
            message.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadExactly(ByVal stream As Stream, ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        While done < count
            Dim n As Integer = stream.Read(buffer, done, count - done)
            If n = 0 Then Return Nothing
            done += n
        End While
        Return buffer
    End Function

    ' Sends one reply message (type 4, tabular result) in a single packet.
    Private Sub Send(ByVal stream As Stream, ByVal payload() As Byte)
        Dim length As Integer = payload.Length + 8
        Dim header() As Byte = {4, 1, CByte(length >> 8), CByte(length And &HFF), 0, 0, 1, 0}
        stream.Write(header, 0, 8)
        stream.Write(payload, 0, payload.Length)
    End Sub

    Private Function PreloginResponse() As Byte()
        ' Options: VERSION, ENCRYPTION (2: not supported), INSTOPT, MARS; then their data.
        Return New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                           9, 0, 0, 0, 0, 0, 2, 0, 0}
    End Function

    Private Function LoginResponse(ByVal login7() As Byte) As Byte()
        Dim user As String = LoginString(login7, 40, False)
        If user <> login OrElse LoginString(login7, 44, True) <> password Then
            Return Concat(ErrorToken(18456, 1, 14, "Login failed for user '" & user & "'."), DoneToken(2))
        End If
        Dim ack As New MemoryStream
        ack.WriteByte(1)
        ' The TDS version the client asked for, in the big-endian order LOGINACK uses.
        ack.Write(New Byte() {login7(7), login7(6), login7(5), login7(4)}, 0, 4)
        WriteBVarChar(ack, "TdsServer")
        ack.Write(New Byte() {9, 0, 0, 0}, 0, 4)
        Dim env As New MemoryStream
        env.WriteByte(1)
        WriteBVarChar(env, "master")
        WriteBVarChar(env, "master")
        Return Concat(Token(&HE3, env.ToArray()), Token(&HAD, ack.ToArray()), DoneToken(0))
    End Function

    ' A LOGIN7 string: its offset and character count stand at the given place in the fixed part.
    ' The password's bytes are stored with their nibbles swapped and XORed with A5.
    Private Function LoginString(ByVal login7() As Byte, ByVal at As Integer, ByVal isPassword As Boolean) As String
        Dim offset As Integer = BitConverter.ToUInt16(login7, at)
        Dim bytes(BitConverter.ToUInt16(login7, at + 2) * 2 - 1) As Byte
        Array.Copy(login7, offset, bytes, 0, bytes.Length)
        If isPassword Then
            For i As Integer = 0 To bytes.Length - 1
                Dim b As Integer = bytes(i) Xor &HA5
                bytes(i) = CByte(((b << 4) And &HF0) Or (b >> 4))
            Next
        End If
        Return Encoding.Unicode.GetString(bytes)
    End Function

    ' A SQL batch: ALL_HEADERS (its total length first), then the text in UTF-16.
    Private Function BatchResponse(ByVal batch() As Byte) As Byte()
        Dim headers As Integer = BitConverter.ToInt32(batch, 0)
        Dim text As String = Encoding.Unicode.GetString(batch, headers, batch.Length - headers)
        Dim m As Match = Regex.Match(text, "^\s*CREATE\s+DATABASE\s+\[((?:[^\]]|\]\])+)\]\s*;?\s*$", RegexOptions.IgnoreCase)
        If Not m.Success Then
            Return Concat(ErrorToken(102, 1, 15, "This server runs only CREATE DATABASE [name]: " & text.Trim()), DoneToken(2))
        End If
        Dim name As String = m.Groups(1).Value.Replace("]]", "]")
        If name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse name.Contains("\") OrElse name.Trim("."c) = "" Then
            Return Concat(ErrorToken(1038, 1, 16, "The database name '" & name & "' is not valid here."), DoneToken(2))
        End If
        Dim folder As String = Path.Combine(dataFolder, name)
        SyncLock dataFolder
            If Directory.Exists(folder) Then
                Return Concat(ErrorToken(1801, 3, 16, "Database '" & name & "' already exists. Choose a different database name."), DoneToken(2))
            End If
            Directory.CreateDirectory(folder)
        End SyncLock
        Console.WriteLine("Created database " & name)
        Return DoneToken(0)
    End Function

    Private Function ErrorToken(ByVal number As Integer, ByVal state As Byte, ByVal severity As Byte, ByVal message As String) As Byte()
        Dim e As New MemoryStream
        e.Write(BitConverter.GetBytes(number), 0, 4)
        e.WriteByte(state)
        e.WriteByte(severity)
        e.Write(BitConverter.GetBytes(CUShort(message.Length)), 0, 2)
        e.Write(Encoding.Unicode.GetBytes(message), 0, message.Length * 2)
        WriteBVarChar(e, "TdsServer")
        WriteBVarChar(e, "")
        e.Write(BitConverter.GetBytes(1), 0, 4)
        Return Token(&HAA, e.ToArray())
    End Function

    ' DONE: status (0 final, 2 error), current command, row count.
    Private Function DoneToken(ByVal status As Short) As Byte()
        Return Concat(New Byte() {&HFD}, BitConverter.GetBytes(status), New Byte(9) {})
    End Function

    Private Function Token(ByVal type As Byte, ByVal data() As Byte) As Byte()
        Return Concat(New Byte() {type}, BitConverter.GetBytes(CUShort(data.Length)), data)
    End Function

    Private Sub WriteBVarChar(ByVal stream As Stream, ByVal value As String)
        stream.WriteByte(CByte(value.Length))
        stream.Write(Encoding.Unicode.GetBytes(value), 0, value.Length * 2)
    End Sub

    Private Function Concat(ByVal ParamArray parts()() As Byte) As Byte()
        Dim all As New List(Of Byte)
        For Each part In parts
            all.AddRange(part)
        Next
        Return all.ToArray()
    End Function

End Module
