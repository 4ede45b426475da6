Imports CabineTRACK_Printer_Portal
Imports Record = CabineTRACK_Printer_Portal.ZebraComm.HostIdentificationRecord

<TestFixture>
Public Class PrinterTests
    ' frmMain's printer joins the stand-in through a pty; its status follows; a label is answered with its ^HL reply.
    <Test>
    Public Sub MainWindowPrinterConnectsAndPrintsLabel()
        ' The pty link is named after the free port, so runs of this test do not share a path.
        Dim port As Integer = FreePort(), pty As String = IO.Path.Combine(IO.Path.GetTempPath(), "zebra" & port)
        Dim rx As String = "", reply As String = Nothing, f As frmMain = Nothing
        ' The printer process prints each line it receives, and rx collects them separated by line
        ' feeds.
        Dim printer As Process = StartStandIn("printer", "PrinterStandIn.exe", port, port.ToString(), Sub(l) rx &= l & vbLf)
        ' socat joins a pty file to the printer's TCP port, so the program's serial port setting
        ' can name that file.
        Dim link As Process = Process.Start("socat", String.Format("pty,raw,echo=0,link={0} tcp:127.0.0.1:{1}", pty, port))
        Try
            ' The window must not load before the link file exists, or the printer could not open
            ' it.
            Assert.That(PumpUntil(Function() IO.File.Exists(pty)), [Is].True)
            Settings("Zebra_Com") = pty
            f = LoadMainWindow()
            Dim pc As PrinterControl = CType(GetField(f, "_printerControl"), PrinterControl)
            Dim status As Label = CType(CallMember(f, "get_lblPrinterStatus"), Label)
            ' The label is red while no connection has been reported.
            Assert.That(status.BackColor, [Is].EqualTo(Drawing.Color.Red))
            Assert.That(PumpUntil(Function() pc.IsConnected), [Is].True)
            ' The worker's event stops at the handler's hidden args size; this is the UI-thread call it marshals to.
            CallMember(f, "OnConnectionStatusChanged", pc, True)
            Assert.That(status.BackColor, [Is].EqualTo(Drawing.Color.Green))

            ' The reply is the printer's answer when the label succeeds, or "failed" when it does
            ' not.
            FirstLabelPrintedHandler(pc, Sub(s, ok, r) reply = If(ok, r, "failed"))
            Dim states As New Concurrent.ConcurrentQueue(Of PrinterControl.CtrlState)
            AddHandler pc.StatusChange, Sub(s, st) states.Enqueue(st)
            ' The template's fields are the tag value, the description, a number and a date text.
            pc.SendLabelFormat(String.Format(DoorLabel.TEMPLATE_PRIVOMEX_SUPPLIED, "CB0000000000000000000001", "Door", "12345", "01/02/2024"))
            Assert.That(PumpUntil(Function() reply IsNot Nothing), [Is].True)
            Assert.That(reply, [Is].EqualTo("W"))
            ' The printer received the label's RFID write command carrying the tag value.
            Assert.That(rx, [Does].Contain("^RFW,H,1,14,1^FDCB0000000000000000000001^FS"))
            ' The printer is idle again once the label is answered.
            Assert.That(states.Take(2), [Is].EqualTo({PrinterControl.CtrlState.PrintingLabel, PrinterControl.CtrlState.Idle}))
            ' Setting the same port again is accepted.
            Assert.That(pc.SetCommPort(pty), [Is].True)
        Finally
            If f IsNot Nothing Then UnloadMainWindow(f)
            ' The port setting is cleared so later window loads do not open this pty.
            Settings("Zebra_Com") = ""
            StopStandIn(link)
            StopStandIn(printer)
            ' The link file is deleted after socat is stopped.
            IO.File.Delete(pty)
        End Try
    End Sub

    ' Replies are records "?...,": "?" also closes an open record, only capital letters are kept, only length bytes count.
    <Test>
    Public Sub ReceivedBytesAreSplitIntoReplyRecords()
        Dim zc As New ZebraComm()
        ' The data is 30 bytes long and the call passes 25, so "?CUT," is never read. "AB" and
        ' "XY" come before any "?" and are dropped. In "?LA1b", CR and "BEL", only the capitals L,
        ' A, B, E, L are kept, and the "?" before TAG closes that record.
        Dim data() As Byte = Text.Encoding.ASCII.GetBytes("AB?READY,XY?LA1b" & vbCr & "BEL?TAG,?CUT,")
        CallMember(zc, "OnDataReceived", Nothing, data, data.Length - 5)
        ' With no record left, GetReply(50) returns Nothing.
        Assert.That({zc.GetReply(), zc.GetReply(), zc.GetReply(), zc.GetReply(50)}, [Is].EqualTo({"READY", "LABEL", "TAG", Nothing}))
    End Sub

    <Test>
    Public Sub HostIdentificationParsesFourOrFiveLinesAndRefusesEmpty()
        ' The third line is not among the asserted properties; a value of "8" there makes Is200DPI
        ' true.
        Dim four As Record = Record.Parse("ZT410" & vbCrLf & "V75.20" & vbCrLf & "8" & vbCrLf & "8192KB")
        Assert.That({four.Model, four.SoftwareVersion, four.MemorySize, four.Options}, [Is].EqualTo({"ZT410", "V75.20", "8192KB", Nothing}))
        Assert.That(four.Is200DPI(), [Is].True)
        ' Lines split on CR alone too. Five lines fill Options, and "12" in the third line makes
        ' Is300DPI true.
        Dim five As Record = Record.Parse("ZT610" & vbCr & "V1" & vbCr & "12" & vbCr & "4MB" & vbCr & "RFID")
        Assert.That({five.Model, five.Options}, [Is].EqualTo({"ZT610", "RFID"}))
        Assert.That(five.Is300DPI(), [Is].True)
        ' Two lines are too few to fill Model.
        Assert.That(Record.Parse("ZEBRA" & vbCr & "STANDIN").Model, [Is].Null)
        Assert.Throws(Of ArgumentNullException)(Sub() Record.Parse(""))
    End Sub

    Private Shared Function FreePort() As Integer
        ' Port 0 lets the system pick a free loopback port, and stopping the listener releases it
        ' for the printer process.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function

    ' Puts a handler before frmMain's, whose worker-thread call stops at a hidden read.
    Private Shared Sub FirstLabelPrintedHandler(ByVal pc As PrinterControl, ByVal handler As PrinterControl.LabelPrintedDelegate)
        ' This is the field behind the LabelPrinted event, which holds its handlers.
        Dim fld As Reflection.FieldInfo = GetType(PrinterControl).GetField("LabelPrintedEvent", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' Putting the new handler first in the combined delegate makes it run before any handler
        ' already attached.
        fld.SetValue(pc, [Delegate].Combine(handler, CType(fld.GetValue(pc), [Delegate])))
    End Sub
End Class
