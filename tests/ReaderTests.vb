Imports CabineTRACK_Printer_Portal

''' <summary>LLRPControl: its link to the reader stand-in, its request queue and its stop waits.</summary>
<TestFixture>
Public Class ReaderTests
    ''' <summary>
    ''' Reads the queue's item list directly, so nothing is dequeued.
    ''' </summary>
    Private Shared Function Queued(c As LLRPControl) As List(Of LLRPControl.CtrlEvent)
        Return CType(GetField(GetField(c, "mEventQueue"), "mItems"), IEnumerable).Cast(Of LLRPControl.CtrlEvent).ToList()
    End Function

    <Test>
    Public Sub ControlLinksToTheReaderAndConfiguresIt()
        Dim lines As New Concurrent.ConcurrentQueue(Of String), statuses As New Concurrent.ConcurrentQueue(Of Boolean)
        ' The reader process listens on 5084, the LLRP port, and each line it prints is queued for
        ' the checks below.
        Dim reader As Process = StartStandIn("reader", "ReaderStandIn.exe", 5084, "--tags stubs/reader/tags.txt", AddressOf lines.Enqueue)
        Dim c As New LLRPControl("127.0.0.1")
        AddHandler c.ConnectionStatusChanged, Sub(v) statuses.Enqueue(v)
        Dim stopped As Boolean
        Try
            c.Start()
            ' The first ConnectionStatusChanged event, true or false, ends the wait.
            Assert.That(PumpUntil(Function() statuses.Count > 0), "a configure attempt ends")
        Finally
            ' The control is stopped in Finally, before the reader process is killed, so its
            ' thread ends even if the wait above failed.
            stopped = c.Stop(3000)
            StopStandIn(reader)
        End Try
        Assert.That(stopped, "the control thread ends")
        ' The configuration steps of InitDevice, in their order, up to the one whose result is a hidden read.
        Assert.That(lines.Where(Function(l) l.Contains(" -> ")).Take(4).Select(Function(l) l.Split(" "c)(1)),
                    [Is].EqualTo({"GET_READER_CONFIG", "GET_READER_CAPABILITIES", "IMPINJ_ENABLE_EXTENSIONS", "SET_READER_CONFIG"}))
        ' The default -70 dBm is the second entry of the stand-in's sensitivity table (-80, -70, ...).
        Assert.That(lines.First(Function(l) l.Contains("SET_READER_CONFIG")), [Does].Contain("sensitivity=2 "))
        ' After configuring, the control holds the id and antenna count that the reader reported.
        Assert.That({c.Id, c.NumAntennas.ToString()}, [Is].EqualTo({"001625000001", "1"}))
    End Sub

    <Test>
    Public Sub RequestsOnlyQueueAndStopWaitsTimeOutWithoutTheControlThread()
        ' The control is never started, so every request below is only queued.
        Dim c As New LLRPControl("127.0.0.1")
        c.StartInventory(1500)
        c.ReadTag()
        c.StartReadTag(2500)
        ' With no control thread to complete them, each wait gives up after 50 and returns False,
        ' and each queues its own cancel or stop event.
        Dim waits As Boolean() = {c.StopReadTagWithWait(50), c.StopWriteTagWithWait(50), c.StopKillTagWithWait(50)}
        Assert.That(waits, Has.All.False)
        Dim q = Queued(c)
        Assert.That(q.Select(Function(e) e.EventId), [Is].EqualTo({LLRPControl.CtrlEventId.InventoryStart, LLRPControl.CtrlEventId.ReadTag,
            LLRPControl.CtrlEventId.ReadTagStart, LLRPControl.CtrlEventId.CancelReadTag, LLRPControl.CtrlEventId.WriteTagStop, LLRPControl.CtrlEventId.CancelKillTag}))
        Assert.That(CType(q(0).Data, LLRPControl.InventoryRequest).TagTimeout_ms, [Is].EqualTo(1500))
        ' ReadTag with no argument asks for a 5000 ms read.
        Assert.That(CType(q(1).Data, LLRPControl.ReadTagRequest).DurationTime_ms, [Is].EqualTo(5000))
        Assert.That(CType(q(2).Data, LLRPControl.ReadTagRequest).DurationTime_ms, [Is].EqualTo(2500))
        ' A request copied from another one can be completed and waited on.
        Dim copy As New LLRPControl.RecodeTagRequest(New LLRPControl.RecodeTagRequest(0, "1001", "1002", RenleTro.CabineTRACK.CALVENEX.CALVENEX96.ProcessCodes.Stained, 1))
        copy.SetComplete()
        ' After SetComplete, a wait of 0 returns True at once.
        Assert.That(copy.WaitForComplete(0), [Is].True)
    End Sub
End Class
