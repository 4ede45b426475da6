' Stands in for the Zebra RFID printer: answers ~HI, ~HS and a label's ^HL on TCP 127.0.0.1:<port> (default 9100).
Imports System.Net.Sockets
Imports System.Text.RegularExpressions

Module PrinterStandIn
    Private Tag As String = ""      ' EPC hex written by the last ^RFW
    Private Labels As Integer = 0   ' label formats taken

    Sub Main(args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 9100)
        Dim listener As New TcpListener(Net.IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Zebra stand-in on 127.0.0.1:{0}", port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Call New Threading.Thread(AddressOf Serve) With {.IsBackground = True}.Start(client)
        Loop
    End Sub

    ' Reads commands from one client until it closes; answers each whole command as it arrives.
    Private Sub Serve(state As Object)
        Dim client As TcpClient = DirectCast(state, TcpClient), s As NetworkStream = client.GetStream()
        Dim buf(4095) As Byte, n As Integer, pending As String = ""
        Console.WriteLine("connected {0}", client.Client.RemoteEndPoint)
        Do
            Try
                n = s.Read(buf, 0, buf.Length)
            Catch ex As Exception
                n = 0
            End Try
            If n <= 0 Then Exit Do
            pending &= Text.Encoding.ASCII.GetString(buf, 0, n)
            Dim m As Match = Regex.Match(pending, "~H[IS]|\^XA.*?\^XZ", RegexOptions.Singleline)
            While m.Success
                Console.WriteLine("RX {0}", Shown(m.Value))
                Dim reply As String = Answer(m.Value)
                If reply <> "" Then
                    Console.WriteLine("TX {0}", Shown(reply))
                    Dim b() As Byte = Text.Encoding.ASCII.GetBytes(reply)
                    s.Write(b, 0, b.Length)
                End If
                pending = pending.Substring(m.Index + m.Length)
                m = Regex.Match(pending, "~H[IS]|\^XA.*?\^XZ", RegexOptions.Singleline)
            End While
        Loop
        Console.WriteLine("closed {0}", client.Client.RemoteEndPoint)
        client.Close()
    End Sub

    ' Replies are records "?...,": ~HI gives model, version, dpm and memory (CR between), ~HS three status records.
    Private Function Answer(cmd As String) As String
        Select Case cmd
            Case "~HI" : Return "?ZEBRA" & vbCr & "STANDIN" & vbCr & "8" & vbCr & "KB,"
            Case "~HS" : Return "?READY,?LABELS" & Labels & ",?TAG" & Tag & ","
        End Select
        Labels += 1
        Dim w As Match = Regex.Match(cmd, "\^RFW,H[^^]*\^FD([0-9A-Fa-f]*)\^FS")
        If w.Success Then Tag = w.Groups(1).Value
        Return If(cmd.Contains("^HL"), "?W,00000000," & Tag & ",", "")
    End Function

    Private Function Shown(s As String) As String
        Return s.Replace(Chr(27), "<ESC>").Replace(vbCr, "\r").Replace(vbLf, "\n")
    End Function
End Module
