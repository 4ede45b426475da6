' Stands in for the RFID reader device. Usage: mono ReaderStandIn.exe [--port 5084] --tags tags.txt (24-hex EPCs, one a line).
' Listens on 127.0.0.1, one link at a time, text lines. Each request gets one reply, "OK [key=value ...]" or "ERR code text":
'   GET_READER_CONFIG ... -> OK id=<MAC>      GET_READER_CAPABILITIES ... -> OK maker= model= firmware= antennas= power=<cdBm,...> sensitivity=<dBm,...>
'   SET_READER_CONFIG [antenna=<id> power=<index> sensitivity=<index>] ... | IMPINJ_ENABLE_EXTENSIONS | KEEPALIVE | RESET (deletes every spec)
'   ADD_ROSPEC <id> <startTrigger 1=immediate> <duration_ms 0=none>   ENABLE_ROSPEC|START_ROSPEC|DELETE_ROSPEC <id, 0 = all>
'   ADD_ACCESSSPEC <id> <roSpecId 0=any> <antenna> <operations 0=unlimited> <EPC|*> [W:<opSpecId>:<bank>:<wordPtr>:<hex,...>] [K:<opSpecId>:<password>]
'   ENABLE_ACCESSSPEC|DELETE_ACCESSSPEC <id, 0 = all>
' An ROSpec runs from START (or from ENABLE when its trigger is immediate) until its duration ends or it is deleted. While one runs,
' every 500 ms the reader runs each enabled AccessSpec on the tag with its EPC (passwords are not checked; EPC bank words 2-7 hold
' the EPC, reserved words 0-3 the passwords) and sends "REPORT <EPC>,<antenna>[,<accessSpecId>,W:<opSpecId>:<result>:<words>|K:<opSpecId>:<result>] ...",
' one entry per tag in the field (the EPC as read before the operations). "EVENT <text>" lines tell of the link and of ROSpecs ending.
Imports System.Net
Imports System.Net.Sockets

Module ReaderStandIn
    Class Tag
        Public Epc(5) As UShort, Reserved(3) As UShort
        Public ReadOnly Property Hex As String
            Get
                Return String.Concat(Epc.Select(Function(w) w.ToString("X4")))
            End Get
        End Property
    End Class
    Class ROSpec
        Public Trigger, Duration_ms As Integer, RunsUntil As DateTime?
    End Class
    Class AccessSpec
        Public Id, ROSpecId As UInteger, Count As Integer, Target As String, Ops As String(), Enabled As Boolean
    End Class

    ReadOnly Tags As New List(Of Tag), ROSpecs As New Dictionary(Of UInteger, ROSpec), AccessSpecs As New Dictionary(Of UInteger, AccessSpec)
    ReadOnly Lock As New Object
    Const Mac As String = "001625000001"
    Dim Out As IO.StreamWriter

    Sub Main(args As String())
        Dim port As Integer = 5084
        For i = 0 To args.Length - 2
            If args(i) = "--port" Then port = CInt(args(i + 1))
            If args(i) = "--tags" Then
                For Each line In IO.File.ReadAllLines(args(i + 1)).Select(Function(l) l.Trim()).Where(Function(l) l.Length = 24)
                    Tags.Add(New Tag With {.Epc = Enumerable.Range(0, 6).Select(Function(w) Convert.ToUInt16(line.Substring(4 * w, 4), 16)).ToArray()})
                Next
            End If
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("reader: listening on 127.0.0.1:{0}, tags in field: {1}", port, String.Join(" ", Tags.Select(Function(t) t.Hex)))
        Do
            Serve(listener.AcceptTcpClient())
        Loop
    End Sub

    Sub Serve(client As TcpClient)
        Console.WriteLine("reader: link open")
        Dim s As NetworkStream = client.GetStream(), r As New IO.StreamReader(s)
        Out = New IO.StreamWriter(s) With {.AutoFlush = True, .NewLine = vbLf}
        Dim open As Boolean = True
        Dim rounds As New Threading.Thread(Sub()
                                               Do While open
                                                   Threading.Thread.Sleep(500)
                                                   SyncLock Lock
                                                       If open Then Round()
                                                   End SyncLock
                                               Loop
                                           End Sub) With {.IsBackground = True}
        Try
            SyncLock Lock
                Out.WriteLine("EVENT ConnectionAttempt Success")
            End SyncLock
            rounds.Start()
            Do
                Dim line As String = r.ReadLine()
                If line Is Nothing Then Exit Do
                SyncLock Lock
                    Dim reply As String = Handle(line.Split(" "c))
                    Console.WriteLine("reader: {0} -> {1}", line, reply)
                    Out.WriteLine(reply)
                End SyncLock
            Loop
        Catch ex As Exception
            Console.WriteLine("reader: link error: {0}", ex.Message)
        End Try
        SyncLock Lock
            open = False
            ROSpecs.Clear()
            AccessSpecs.Clear()
        End SyncLock
        client.Close()
        Console.WriteLine("reader: link closed, specs deleted")
    End Sub

    ' The specs that id names (0 = all of them).
    Function Named(Of T)(specs As Dictionary(Of UInteger, T), id As String) As List(Of UInteger)
        Return specs.Keys.Where(Function(k) id = "0" OrElse k = CUInt(id)).ToList()
    End Function

    Function Handle(w As String()) As String
        Select Case w(0)
            Case "GET_READER_CONFIG"
                Return "OK id=" & Mac
            Case "GET_READER_CAPABILITIES"
                Return String.Format("OK maker=1 model=1 firmware=1.0 antennas=1 power={0} sensitivity={1}",
                                     String.Join(",", Enumerable.Range(10, 21).Select(Function(dBm) dBm * 100)), String.Join(",", Enumerable.Range(3, 6).Select(Function(x) -10 * x).Reverse()))
            Case "SET_READER_CONFIG", "IMPINJ_ENABLE_EXTENSIONS", "KEEPALIVE"
                Return "OK"
            Case "RESET"
                ROSpecs.Clear()
                AccessSpecs.Clear()
                Return "OK"
            Case "ADD_ROSPEC"
                ROSpecs(CUInt(w(1))) = New ROSpec With {.Trigger = CInt(w(2)), .Duration_ms = CInt(w(3))}
                Return "OK"
            Case "ADD_ACCESSSPEC"
                AccessSpecs(CUInt(w(1))) = New AccessSpec With {.Id = CUInt(w(1)), .ROSpecId = CUInt(w(2)), .Count = CInt(w(4)), .Target = w(5).ToUpper(), .Ops = w.Skip(6).ToArray()}
                Return "OK"
        End Select
        Dim ids As List(Of UInteger) = If(w(0).EndsWith("_ROSPEC"), Named(ROSpecs, w(1)), Named(AccessSpecs, w(1)))
        If ids.Count = 0 AndAlso w(1) <> "0" Then Return "ERR 100 no spec " & w(1)
        For Each id In ids
            Select Case w(0)
                Case "ENABLE_ROSPEC", "START_ROSPEC"
                    Dim spec As ROSpec = ROSpecs(id)
                    If w(0) = "START_ROSPEC" OrElse spec.Trigger = 1 Then
                        spec.RunsUntil = If(spec.Duration_ms > 0, DateTime.Now.AddMilliseconds(spec.Duration_ms), DateTime.MaxValue)
                        Console.WriteLine("reader: ROSpec {0} runs", id)
                    End If
                Case "DELETE_ROSPEC"
                    ROSpecs.Remove(id)
                Case "ENABLE_ACCESSSPEC"
                    AccessSpecs(id).Enabled = True
                Case "DELETE_ACCESSSPEC"
                    AccessSpecs.Remove(id)
                Case Else
                    Return "ERR 109 unsupported " & w(0)
            End Select
        Next
        Return "OK"
    End Function

    ' One inventory round: ends ROSpecs whose time is up, runs the AccessSpecs and reports every tag in the field.
    Sub Round()
        For Each kv In ROSpecs.Where(Function(x) x.Value.RunsUntil.HasValue AndAlso x.Value.RunsUntil <= DateTime.Now).ToList()
            kv.Value.RunsUntil = Nothing
            Console.WriteLine("reader: ROSpec {0} ended", kv.Key)
            Out.WriteLine("EVENT ROSpecEnd " & kv.Key)
        Next
        Dim running As List(Of UInteger) = ROSpecs.Where(Function(x) x.Value.RunsUntil.HasValue).Select(Function(x) x.Key).ToList()
        If running.Count = 0 OrElse Tags.Count = 0 Then Return
        Dim entries As New List(Of String)
        For Each t In Tags.ToList()
            Dim entry As String = t.Hex & ",1"
            Dim a As AccessSpec = AccessSpecs.Values.FirstOrDefault(Function(x) x.Enabled AndAlso (x.ROSpecId = 0 OrElse running.Contains(x.ROSpecId)) AndAlso (x.Target = "*" OrElse x.Target = t.Hex))
            If a IsNot Nothing Then
                entry &= "," & a.Id
                For Each op In a.Ops.Select(Function(o) o.Split(":"c))
                    If op(0) = "W" Then
                        Dim words() As String = op(4).Split(","c), n As Integer = 0
                        For i = 0 To words.Length - 1
                            Dim mem() As UShort = If(op(2) = "1", t.Epc, If(op(2) = "0", t.Reserved, New UShort() {}))
                            Dim at As Integer = CInt(op(3)) + i - If(op(2) = "1", 2, 0)
                            If at >= 0 AndAlso at < mem.Length Then mem(at) = Convert.ToUInt16(words(i), 16) : n += 1
                        Next
                        entry &= String.Format(",W:{0}:{1}:{2}", op(1), If(n = words.Length, 0, 1), n)
                        Console.WriteLine("reader: AccessSpec {0} wrote {1} words to bank {2} of tag {3}, now {4}", a.Id, n, op(2), entry.Split(","c)(0), t.Hex)
                    Else
                        Tags.Remove(t)
                        entry &= String.Format(",K:{0}:0", op(1))
                        Console.WriteLine("reader: AccessSpec {0} killed tag {1}", a.Id, t.Hex)
                    End If
                Next
                If a.Count > 0 Then a.Count -= 1 : If a.Count = 0 Then AccessSpecs.Remove(a.Id)
            End If
            entries.Add(entry)
        Next
        Out.WriteLine("REPORT " & String.Join(" ", entries))
        Console.WriteLine("reader: REPORT {0}", String.Join(" ", entries))
    End Sub
End Module
