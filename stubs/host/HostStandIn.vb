' Stands in for the host server: serves item records from a CSV file and keeps and prints the observations and sync packets.
' Usage: mono HostStandIn.exe [port] --items items.csv   (127.0.0.1, port 14220 by default)
' Protocol: one tab-separated text line per command; each answer is zero or more lines, then "OK".
'   ITEM <number>  -> ITEM <base> <description> <process code>   (no line when unknown)
'   BASES          -> BASE <base> <base description>, one per base
'   OBS <timestamp> <type> <reader> <antenna> <tag> <group>, SYNC <station> <active> <scan> <reader connected>  -> kept
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Microsoft.VisualBasic.FileIO

Module HostStandIn
    Private ReadOnly Items As New Dictionary(Of String, String())
    Private ReadOnly Received As New List(Of String)

    Sub Main(args As String())
        Dim port = 14220, itemFile = ""
        For i = 0 To args.Length - 1
            If args(i) = "--items" Then
                i += 1
                itemFile = args(i)
            Else
                port = Integer.Parse(args(i))
            End If
        Next
        ' Columns: ItemNumber, ItemBase, ItemDescription, ItemBaseDescription, ProcessCode (a Byte); first row wins.
        Using csv As New TextFieldParser(itemFile)
            csv.SetDelimiters(",")
            While Not csv.EndOfData
                Dim f = csv.ReadFields()
                If f.Length = 5 AndAlso Byte.TryParse(f(4), Nothing) AndAlso Not Items.ContainsKey(f(0)) Then Items.Add(f(0), f)
            End While
        End Using
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("host stand-in on 127.0.0.1:{0} with {1} items", port, Items.Count)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Private Sub Serve(client As TcpClient)
        Console.WriteLine("connected {0}", client.Client.RemoteEndPoint)
        Try
            Using client
                Dim r As New StreamReader(client.GetStream(), New Text.UTF8Encoding(False))
                Dim w As New StreamWriter(client.GetStream(), New Text.UTF8Encoding(False)) With {.AutoFlush = True, .NewLine = vbLf}
                Dim line = r.ReadLine()
                While line IsNot Nothing
                    Dim f = line.Split(ControlChars.Tab)
                    Select Case f(0)
                        Case "ITEM"
                            Dim it As String() = Nothing
                            If Items.TryGetValue(f(1), it) Then w.WriteLine(String.Join(vbTab, "ITEM", it(1), it(2), it(4)))
                        Case "BASES"
                            For Each g In Items.Values.GroupBy(Function(x) x(1))
                                w.WriteLine(String.Join(vbTab, "BASE", g.Key, g.First()(3)))
                            Next
                        Case "OBS", "SYNC"
                            SyncLock Received
                                Received.Add(line)
                                Console.WriteLine("{0} {1}", Received.Count, line.Replace(vbTab, " "))
                            End SyncLock
                    End Select
                    w.WriteLine("OK")
                    line = r.ReadLine()
                End While
            End Using
        Catch ex As IOException
        End Try
        Console.WriteLine("disconnected")
    End Sub
End Module
