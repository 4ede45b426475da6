Imports CabineTRACK_Printer_Portal

' The host jobs of the main window against the host stand-in (stubs/host, sample items.csv) on port 14227.
<TestFixture>
Public Class HostTests
    Private Const Port As Integer = 14227
    Private _host As Process, _form As frmMain, _restore As Action
    Private ReadOnly _out As New List(Of String)

    ' Starts the host stand-in, keeping its stdout lines from the start.
    Private Sub StartHost()
        _host = StartStandIn("host", "HostStandIn.exe", Port, Port & " --items stubs/host/items.csv", Sub(l)
                                                                                                      SyncLock _out
                                                                                                          _out.Add(l)
                                                                                                      End SyncLock
                                                                                                  End Sub)
    End Sub

    Private Function Received(ByVal text As String) As Boolean
        SyncLock _out
            Return _out.Any(Function(l) l.Contains(text))
        End SyncLock
    End Function

    Private Function HostStatus() As String
        Dim l As Label = GetField(_form, "_lblHostStatus")
        Return l.Text & If(l.ForeColor = Drawing.Color.Green, " green", If(l.ForeColor = Drawing.Color.Red, " red", ""))
    End Function

    Private Function Connected() As Boolean
        Return PumpUntil(Function() HostStatus() = "Host: Connected green")
    End Function

    <SetUp>
    Public Sub SetUp()
        _restore = KeepSettings("HostPort", "RunSystemStandAlone", "StagingBypass", "UseSimpleCALVENEXItemNumberValidation")
        Settings("HostPort") = Port
        Settings("RunSystemStandAlone") = False
        Settings("StagingBypass") = False
        Settings("UseSimpleCALVENEXItemNumberValidation") = False
        _out.Clear()
    End Sub

    <TearDown>
    Public Sub TearDown()
        If _form IsNot Nothing Then UnloadMainWindow(_form)
        _form = Nothing
        StopStandIn(_host)
        If _host IsNot Nothing Then _host.WaitForExit(5000)
        _host = Nothing
        _restore()
    End Sub

    ' The item base loading worker's result: 1 when the host answered, -1 when it did not.
    Private Function LoadRecordsResult() As Object
        Dim e As New ComponentModel.DoWorkEventArgs(Nothing)
        CallMember(_form, "LoadRecordsWork", New ComponentModel.BackgroundWorker(), e)
        Return e.Result
    End Function

    <Test>
    Public Sub HostStatusFollowsTheHost()
        StartHost()
        _form = LoadMainWindow()
        Assert.That(Connected(), [Is].True, HostStatus())
        Assert.That(LoadRecordsResult(), [Is].EqualTo(1))
        StopStandIn(_host)
        Assert.That(PumpUntil(Function() HostStatus() = "Host: Disconnected red"), [Is].True, HostStatus())
        Assert.That(LoadRecordsResult(), [Is].EqualTo(-1))
    End Sub

    <Test>
    Public Sub ItemNumberIsCheckedAgainstTheHost()
        StartHost()
        _form = LoadMainWindow()
        Assert.That(EnterItemNumber(_form, "BarcodeTextBox", "1001"), [Is].EqualTo("accepted"))
        Assert.That(GetField(_form, "_DescriptionLabel").Text, [Is].EqualTo("Base cabinet 30in, oak"))
        Assert.That(GetField(_form, "_tagManager").ProcessCode, [Is].EqualTo(2))
        Assert.That(EnterItemNumber(_form, "BarcodeTextBox", "9999"), [Is].EqualTo("refused"))
        Assert.That(EnterItemNumber(_form, "BarcodeTextBox", "2001"), [Is].EqualTo("refused / Item number invalid: This item may not be labelled here."))
    End Sub

    <Test>
    Public Sub PortalItemNumberTakesAnyKnownItemOrBypass()
        StartHost()
        _form = LoadMainWindow()
        Assert.That(EnterItemNumber(_form, "ExpectedItemNumberTextBox", "2001"), [Is].EqualTo("accepted"))
        Assert.That(GetField(_form, "_PortalDescriptionLabel").Text, [Is].EqualTo("Wall cabinet 30in"))
        Assert.That(EnterItemNumber(_form, "ExpectedItemNumberTextBox", "9999"), [Is].EqualTo("refused"))
        Settings("StagingBypass") = True
        Assert.That(EnterItemNumber(_form, "ExpectedItemNumberTextBox", "9999"), [Is].EqualTo("accepted"))
    End Sub

    <Test>
    Public Sub ScannedPalletIsSentToTheHost()
        StartHost()
        _form = LoadMainWindow()
        Assert.That(Connected(), [Is].True, HostStatus())
        Dim group As PalletGroup = GetField(_form, "_palletGroup")
        group.TagList.AddRange({"AC0000000000000000000001", "AC0000000000000000000002"})
        group.PalletReportID = "P42"
        CallMember(_form, "OnSendPalletClick", Nothing, EventArgs.Empty)
        Assert.That(PumpUntil(Function() Received("AC0000000000000000000001 P42") AndAlso Received("AC0000000000000000000002 P42")), [Is].True, String.Join(vbLf, _out))
    End Sub

    <Test>
    Public Sub ObservationsWaitForTheHost()
        _form = LoadMainWindow()
        Dim group As PalletGroup = GetField(_form, "_palletGroup")
        group.TagList.Add("AC0000000000000000000003")
        CallMember(_form, "LogPalletToHost", "G7")
        Assert.That(PumpUntil(Function() HostStatus() = "Host: Disconnected (1 tags waiting) red"), [Is].True, HostStatus())
        StartHost()
        Assert.That(PumpUntil(Function() Received("AC0000000000000000000003 G7")), [Is].True, String.Join(vbLf, _out))
        Assert.That(Connected(), [Is].True, HostStatus())
    End Sub
End Class

Friend Module ItemEntry
    ' Keeps the settings' values; the action puts them back.
    Friend Function KeepSettings(ParamArray names() As String) As Action
        Dim kept = names.ToDictionary(Function(n) n, Function(n) Settings(n))
        Return Sub() kept.ToList().ForEach(Sub(k) Settings(k.Key) = k.Value)
    End Function

    ' Types text into an item number box of the form, whose validator runs; tells whether the box is marked valid, and the message boxes.
    Friend Function EnterItemNumber(ByVal f As frmMain, ByVal box As String, ByVal text As String) As String
        Dim c As Control = GetField(f, "_" & box)
        Dim boxes = AnswerMessageBoxes(DialogResult.OK, Sub()
                                                            c.Text = ""
                                                            c.Text = text
                                                        End Sub)
        Return If(c.BackColor = Drawing.Color.MistyRose, "refused", "accepted") & String.Concat(boxes.Select(Function(b) " / " & b))
    End Function
End Module
