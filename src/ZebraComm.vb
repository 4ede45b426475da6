' Talks to a printer over a ByteStreamIO connector, Ethernet or serial, by sending escape-prefixed
' tilde commands and turning the received byte stream into text replies. Received bytes go from
' the connector's DataRx event through OnDataReceived into DB_OnDataReceived, which splits them
' into records and adds them to the shared Rx queue. GetReply polls that queue on the calling
' thread until a record arrives or a timer runs out. Each query clears Rx, sends its command, then
' takes replies in order. After connecting, a ~HI query sets IsCompliant, and IsConnected is true
' only while the connector is up and that check has passed.
Imports System.IO.Ports
Imports RenleTro
Imports RenleTro.Communications
Imports RenleTro.Utility
Imports Threading = System.Threading

Public Class ZebraComm

    ''' <summary>
    ''' Keeps a rolling window of the most recent received bytes so they can be dumped to a log file
    ''' when the receive parser meets an empty special-character value.
    ''' </summary>
    Public Class RxHistoryLogger
        Const RxHistoryBytes As Integer = 5000
        Private RxHistory As New Queue(Of Byte)

        Public Sub Store(ByVal b As Byte)
            ' The loop trims before adding, so the queue settles at 5002 bytes: from 5001 nothing
            ' is removed and the enqueue makes 5002; from 5002 one is removed and one added.
            While RxHistory.Count > (RxHistoryBytes + 1)
                RxHistory.Dequeue()
            End While
            RxHistory.Enqueue(b)
        End Sub

        Public Sub WriteToFile()
            ' The snapshot is copied on the calling thread so the pool work item gets a fixed
            ' array while Store keeps changing the queue; with an empty queue the bound of -1
            ' gives a zero-length array.
            Dim RxHistoryData(RxHistory.Count - 1) As Byte
            RxHistory.CopyTo(RxHistoryData, 0)
            Dim Result As Boolean = Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf WriteRxHistory), RxHistoryData)
        End Sub

        ''' <summary>
        ''' Runs on a thread-pool thread. Lays the bytes out 16 per line, each line carrying the
        ''' same UTC timestamp, the bytes as two-digit hex and a text column, and appends them to
        ''' LOG\RxHistory.RAW under the current directory.
        ''' </summary>
        Private Sub WriteRxHistory(ByVal FileData As Object)
            Dim aData As Byte() = TryCast(FileData, Byte())
            If aData Is Nothing Then Return
            Try
                Dim FolderName As String = "LOG"
                Dim FileName As String = "RxHistory"
                Dim LogTime As Date = Now.ToUniversalTime()
                FileName = String.Join(".", FileName, "RAW")
                Dim sLinePre As String = String.Join(String.Format(" "), LogTime.ToString("[yyyy-MM-dd HH:mm:ss]"), "DataRx()")
                Dim sLineData As String = ""
                Dim sLineString As String = ""
                Dim sLine As String = ""
                For i = 0 To aData.Length - 1
                    ' Flushes the finished line before each new group of 16; i = 0 is excluded so
                    ' no empty first line is written. With 20 bytes the flush happens at i = 16
                    ' and the last 4 bytes go out after the loop.
                    If (i Mod 16) = 0 And (i = 0) = False Then
                        sLine &= String.Concat(sLinePre, " Hex: ", sLineData, "   Str: ", sLineString, Environment.NewLine)
                        sLinePre = String.Join(String.Format(" "), LogTime.ToString("[yyyy-MM-dd HH:mm:ss]"), "DataRx()")
                        sLineData = ""
                        sLineString = ""
                    End If
                    Dim bValue As Byte = aData(i)
                    sLineData &= bValue.ToString("X2") & " "
                    ' Bytes 32 through 175 show as characters; anything else, control codes
                    ' included, shows as a dot so each entry stays on one row.
                    If (bValue > 31) And (bValue < 176) Then
                        sLineString &= bValue.AsChar()
                    Else
                        sLineString &= "."
                    End If
                Next
                sLineData = sLineData.TrimEnd(CChar(" "))
                sLine &= String.Concat(sLinePre, " Hex: ", sLineData, "   Str: ", sLineString, Environment.NewLine)
                If Not FolderName.EndsWith("\") Then FolderName &= "\"
                If Not IO.Directory.Exists(FolderName) Then IO.Directory.CreateDirectory(FolderName)

                ' A Static local in an instance method belongs to this logger instance, so the
                ' lock orders the appends of work items queued by the same logger.
                Static FileLock As New Object
                SyncLock FileLock
                    IO.File.AppendAllText(String.Concat(FolderName, FileName), sLine)
                End SyncLock
            Catch ex As Exception
                ' Errors are logged rather than rethrown, since an unhandled exception on a
                ' thread-pool thread would end the process.
                Logger.DeveloperDebug(Logger.LogLevel.Error, "Exception" & ex.ToString(), New Object() {})
            End Try
        End Sub
    End Class

    Public Class HostIdentificationRecord
        Public Model As String
        Public SoftwareVersion As String
        ''' <summary>
        ''' Holds the print density in dots per millimetre as it appears in the reply; the Is...DPI
        ''' checks map it to dots per inch.
        ''' </summary>
        Public Dpi As Integer
        Public MemorySize As String
        Public Options As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal Model As String, ByVal SoftwareVersion As String, ByVal dpm As String, ByVal MemorySize As String, ByVal Options As String)
            ' Converts the density line with Val() and chains to the integer overload.
            Me.New(Model, SoftwareVersion, dpm.Val(), MemorySize, Options)
        End Sub

        Public Sub New(ByVal Model As String, ByVal SoftwareVersion As String, ByVal dpm As Integer, ByVal MemorySize As String, ByVal Options As String)
            Me.Model = Model
            Me.SoftwareVersion = SoftwareVersion
            Me.Dpi = dpm
            Me.MemorySize = MemorySize
            Me.Options = Options
        End Sub

        Public Function Is150DPI() As Boolean
            ' 6 dots/mm is about 150 dpi; the 8, 12 and 24 below give 200, 300 and 600.
            Return Dpi = 6
        End Function

        Public Function Is200DPI() As Boolean
            Return Dpi = 8
        End Function

        Public Function Is300DPI() As Boolean
            Return Dpi = 12
        End Function

        Public Function Is600DPI() As Boolean
            Return Dpi = 24
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("Model:{0}" & vbCrLf & "SoftwareVersion:{1}" & vbCrLf & "dpm:{2}" & vbCrLf & "MemorySize:{3}" & vbCrLf & "Options:{4}", Model, SoftwareVersion, Dpi.ToString(), MemorySize, Options)
        End Function

        Public Shared Function Parse(ByVal value As String) As HostIdentificationRecord
            Dim Rslt As HostIdentificationRecord = Nothing
            If Not value.Nully() Then
                ' Splits on CRLF or a bare CR. Four lines give a record without Options and five a
                ' full record. Any other count gives an empty record that still counts as success,
                ' and a reply with no CR at all yields one element, so it takes that empty branch.
                Dim sLines() As String = value.Split({vbCrLf, vbCr}, StringSplitOptions.None)
                If sLines.Length = 4 Then
                    Rslt = New HostIdentificationRecord(sLines(0), sLines(1), sLines(2), sLines(3), Nothing)
                ElseIf sLines.Length = 5 Then
                    Rslt = New HostIdentificationRecord(sLines(0), sLines(1), sLines(2), sLines(3), sLines(4))
                Else
                    Logger.DeveloperDebug(Logger.LogLevel.Debug, "HostIdentificationRecord.Parse('{0}')", {value})
                    Rslt = New HostIdentificationRecord()
                End If
                Logger.DeveloperDebug(Logger.LogLevel.Debug, "HostIdentificationRecord.Parse(Value) {0}", {Rslt.ToString()})
            Else
                Logger.DeveloperDebug(Logger.LogLevel.Debug, "HostIdentificationRecord.Parse('{0}')", {value})
                ' Null or empty input is the only case that throws, and TryParse turns it into
                ' False.
                Throw New ArgumentNullException("value", "HostIdentificationRecord.Parse() Null or Empty Value")
            End If
            Return Rslt
        End Function

        ''' <summary>
        ''' Returns False with HostId set to Nothing only when Parse throws; a reply with the wrong
        ''' number of lines still returns True with an empty record.
        ''' </summary>
        Public Shared Function TryParse(ByVal value As String, ByRef HostId As HostIdentificationRecord) As Boolean
            Dim Result As Boolean
            Try
                HostId = HostIdentificationRecord.Parse(value)
                Result = True
            Catch ex As Exception
                HostId = Nothing
                Result = False
            End Try
            Return Result
        End Function

    End Class

    Public Delegate Sub ConnectionStatusChangedDelegate(sender As ZebraComm, IsConnected As Boolean)

    Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate

    Private cnx As ByteStreamIO
    ''' <summary>
    ''' Default raw TCP port for ConnectEthernet. BaudRate is shadowed by ConnectSerial's parameter
    ''' of the same name.
    ''' </summary>
    Const EthernetPort As Integer = 9100
    Const BaudRate As Integer = 9600

    Private CurrentControlRecord As System.Text.StringBuilder = Nothing
    Private CurrentImageData As System.Text.StringBuilder = Nothing

    ''' <summary>
    ''' Completed reply records, filled by the receive handler and drained by GetReply; access is
    ''' locked on the queue itself.
    ''' </summary>
    Private Rx As Queue(Of String)
    ''' <summary>
    ''' Last text gathered outside a control record before a 0x07 or 0x17 byte.
    ''' </summary>
    Private CHAR_STX As String = Nothing

    Private IsCompliant As Boolean = String.Empty.AsBool(CabineTRACK_LordezoMainSettings.Instance.Settings.Item(MainSetting.Printer_Zebra_AssumeCompliant))

    Private HostIdRecord As HostIdentificationRecord = Nothing

    Private RxHistory As New RxHistoryLogger()

    Public ReadOnly Property HostId As HostIdentificationRecord
        Get
            Return HostIdRecord
        End Get
    End Property

    ''' <summary>
    ''' While connected, compliance means a ~HI reply that parses, and a connector that fails it is
    ''' dropped. GetHostId does not require IsConnected, which matters here because IsConnected
    ''' itself depends on IsCompliant.
    ''' </summary>
    Private Function CheckCompliance() As Boolean
        If cnx.IsConnected() Then
            IsCompliant = GetHostId(HostIdRecord)
            If Not IsCompliant Then cnx.Disconnect()
        Else
            IsCompliant = CabineTRACK_LordezoMainSettings.Instance.Settings.Item(MainSetting.Printer_Zebra_AssumeCompliant).AsBool()
        End If
        Return IsCompliant
    End Function

    Public Sub New()
        Rx = New Queue(Of String)(10)
    End Sub

    Public ReadOnly Property IsConnected() As Boolean
        Get
            Return If(cnx IsNot Nothing AndAlso cnx.IsConnected() AndAlso IsCompliant, True, False)
        End Get
    End Property

    ''' <summary>
    ''' Handlers are attached before connecting because the ~HI reply read by CheckCompliance
    ''' arrives through OnDataReceived. Connect does not detach an earlier connector;
    ''' ConnectEthernet and ConnectSerial call Disconnect first for that.
    ''' </summary>
    Public Sub Connect(ByVal Connector As ByteStreamIO)
        cnx = Connector
        AddHandler cnx.ConnectionStatusChanged, AddressOf OnConnectionStatusChanged
        AddHandler cnx.DataRx, AddressOf OnDataReceived

        If Not cnx.IsConnected Then
            Dim CnxResult As Boolean = Connector.Connect()
        End If

        Dim CheckComplianceResult As Boolean = CheckCompliance()
    End Sub

    Public Function ConnectEthernet(IPAddress As String, Optional Port As Integer = EthernetPort) As Boolean
        Disconnect()
        Dim cnx2 As New EthernetConnection(IPAddress, Port)
        Connect(cnx2)
        Return IsConnected()
    End Function

    Public Function ConnectSerial(ComPort As String, BaudRate As Integer, Optional Parity As Parity = Parity.None, Optional DataBits As Integer = 8, Optional StopBits As StopBits = StopBits.One, Optional Handshake As Handshake = Handshake.None) As Boolean
        Disconnect()
        Dim cnx2 As New SerialConnection(ComPort, BaudRate, Parity, DataBits, StopBits, Handshake)
        Connect(cnx2)
        Return IsConnected()
    End Function

    Public Sub Disconnect()
        If cnx IsNot Nothing Then
            ' Handlers are removed before cnx.Disconnect(), so later events from this connector no
            ' longer reach OnConnectionStatusChanged or the parser.
            RemoveHandler cnx.ConnectionStatusChanged, AddressOf OnConnectionStatusChanged
            RemoveHandler cnx.DataRx, AddressOf OnDataReceived
            cnx.Disconnect()
        End If
        cnx = Nothing
    End Sub

    Public Function GetHostId(ByRef HostId As HostIdentificationRecord) As Boolean
        Dim Result As Boolean = False
        Const RecordDelimiter As String = vbCrLf
        Const RecordLine As String = "~HI"

        Dim ReplyData As String = Nothing
        HostId = Nothing

        ' Stale records from earlier traffic are dropped so the next GetReply returns the answer
        ' to this command.
        SyncLock Rx
            Rx.Clear()
        End SyncLock
        ' Sends ESC, ~HI and CRLF, then waits for one record with the default 2000 ms timeout; a
        ' timeout gives Nothing, which Parse rejects, so the result is False.
        If SendData(Chr(&H1B) & RecordLine & RecordDelimiter) Then
            ReplyData = GetReply()
            Result = ZebraComm.HostIdentificationRecord.TryParse(ReplyData, HostId)
        End If
        Return Result
    End Function

    Public Function GetHostStatus(ByRef HostStatus As String) As Boolean
        HostStatus = Nothing
        Dim Result1 As String = Nothing
        Dim Result2a As String = Nothing
        Dim Result2b As String = Nothing
        If IsConnected() Then
            SyncLock Rx
                Rx.Clear()
            End SyncLock
            If SendData(Chr(&H1B) & "~HS" & vbCrLf) Then
                Result1 = GetReply()
                ' Reads up to three records in order and stops at the first timeout; each wait has
                ' its own 2000 ms limit, so a printer that never answers costs one wait.
                If Result1 IsNot Nothing Then Result2a = GetReply()
                If Result2a IsNot Nothing Then Result2b = GetReply()
            End If
        End If
        ' Records that timed out add empty text, so a single record still returns True: "A"
        ' becomes "A" followed by two CRLFs.
        If Result1 IsNot Nothing Then HostStatus = String.Concat(Result1, vbCrLf, Result2a, vbCrLf, Result2b)
        Return HostStatus.Nully() = False
    End Function

    ''' <summary>
    ''' ~PL should be used to read just the printer configuration
    ''' </summary>
    Public Function GetConfig() As String
        Dim Result As String = Nothing
        ' A missing connection throws here, while a timeout returns Nothing, and exceptions during
        ' the exchange are logged and also give Nothing.
        If Not IsConnected() Then Throw New InvalidOperationException("~WC [Not Connected]")
        Try
            SyncLock Rx
                Rx.Clear()
            End SyncLock
            ' ~WC is sent without a CRLF, the send result is not checked, and only the first
            ' record is returned.
            Dim SendResult As Boolean = SendData(Chr(&H1B) & "~WC")
            Result = GetReply()
        Catch ex As Exception
            Logger.DeveloperDebug(Logger.LogLevel.Error, "ZebraComm.GetConfig() Exception: {0}", {ex.ToString()})
        End Try
        Return Result
    End Function

    Public Function SendData(data As String) As Boolean
        Return cnx.SendData(data)
    End Function

    Public Function GetReply(Optional millisecondsTimeout As Integer = 2000) As String
        ' A one-shot timer sets the event after millisecondsTimeout, and the loop checks Rx every
        ' 100 ms until a record appears or the event fires; with the default 2000 ms that is about
        ' 20 checks.
        Dim e As New Threading.AutoResetEvent(False)
        Dim tmr As New Threading.Timer(AddressOf GetReplyTimeout, e, millisecondsTimeout, 0)
        Try
            While Rx.Count = 0
                If e.WaitOne(100, True) Then
                    Return Nothing
                End If
            End While
        Finally
            ' Disposing the timer in Finally stops it from firing after a record has been found.
            tmr.Dispose()
        End Try
        SyncLock Rx
            ' Dequeue takes the oldest record, so replies come out in arrival order.
            Return Rx.Dequeue()
        End SyncLock
    End Function

    Private Sub GetReplyTimeout(c As Object)
        Dim e As Threading.AutoResetEvent = TryCast(c, Threading.AutoResetEvent)
        If e IsNot Nothing Then
            e.Set()
        End If
    End Sub

    Private Sub OnConnectionStatusChanged(sender As ByteStreamIO, IsConnected As Boolean)
        ' Only drops are passed on, so ConnectionStatusChanged is raised only with False, and the
        ' open/closed text below always reads closed.
        If Not IsConnected Then
            If TypeOf sender Is SerialConnection Then
                Logger.DeveloperDebug(Logger.LogLevel.Informational, "ZebraComm.ConnectionStatusChanged()", {CType(sender, SerialConnection).ToString(), If(IsConnected, "open", "closed")})
            ElseIf TypeOf sender Is EthernetConnection Then
                Logger.DeveloperDebug(Logger.LogLevel.Informational, "ZebraComm.ConnectionStatusChanged()", {CType(sender, EthernetConnection).ToString(), If(IsConnected, "open", "closed")})
            Else
                Logger.DeveloperDebug(Logger.LogLevel.Informational, "ZebraComm.ConnectionStatusChanged()", {If(IsConnected, "open", "closed")})
            End If
            RaiseEvent ConnectionStatusChanged(Me, IsConnected)
        End If
    End Sub

    Private Sub OnDataReceived(sender As ByteStreamIO, ByVal data As Byte(), length As Integer)
        Try
            ' Exceptions are caught here so a parsing fault is logged rather than thrown back into
            ' the connector's receive callback.
            DB_OnDataReceived(data, length)
        Catch ex As Exception
            Logger.DeveloperDebug(Logger.LogLevel.Error, "ZebraComm.OnDataReceived() Exception: {0}", {ex.ToString()})
        End Try
    End Sub

    Private Sub DB_OnDataReceived(ByVal data As Byte(), ByVal length As Integer)
        ' The trace covers the whole buffer (data.Count), while the loop below parses only the
        ' first length bytes.
        Logger.DeveloperTrace(Logger.LogLevel.Debug, "ZebraComm.OnDataReceived()", {data.Count.ToString(), Text.ASCIIEncoding.ASCII.GetString(data)})
        Logger.DeveloperTrace(Logger.LogLevel.Debug, "ZebraComm.OnDataReceived()", {RenleTro.Utility.ArrayEx.AsString(data, "X2", " ")})
        ' Every byte goes into the history first. A small parser then builds records: '?' opens a
        ' control record, ',' closes it, and A to Z or 0x07/0x17 inside a record are appended.
        ' "?ABC," gives "ABC"; "?AB?CD," gives "AB" then "CD". Bytes outside these cases are
        ' dropped.
        For d = 0 To length - 1
            Dim b As Byte = data(d)
            RxHistory.Store(b)
            Select Case b
                Case &H3F 'microcontroller reset with "CTRL Y" upon power up. "?" is received
                    If CurrentControlRecord IsNot Nothing Then
                        Queue_CurrentControlRecord(CurrentControlRecord.ToString())
                    End If
                    CurrentControlRecord = New Text.StringBuilder
                Case &H2C
                    If CurrentControlRecord IsNot Nothing Then
                        Queue_CurrentControlRecord(CurrentControlRecord.ToString())
                    End If
                    ' After ',' letters go to image data until the next '?'.
                    CurrentControlRecord = Nothing 'ideally, "," should splits records 
                Case &H7, &H17
                    If CurrentControlRecord IsNot Nothing Then
                        CurrentControlRecord.Append(b.AsChar())
                    ElseIf CurrentImageData IsNot Nothing Then
                        CHAR_STX = CurrentImageData.ToString()
                        CurrentImageData = Nothing
                        Queue_SpecialChar(CHAR_STX)
                    End If
                ' Letters outside a control record build image data, which stays pending until a
                ' 0x07 or 0x17 byte hands it to Queue_SpecialChar; "XY" then 0x07 sets CHAR_STX to
                ' "XY".
                Case &H41 To &H5A
                    If CurrentControlRecord IsNot Nothing Then
                        CurrentControlRecord.Append(b.AsChar())
                    Else
                        If CurrentImageData Is Nothing Then
                            CurrentImageData = New Text.StringBuilder
                        End If
                        CurrentImageData.Append(b.AsChar())
                    End If
            End Select
        Next
    End Sub

    Private Sub Queue_CurrentControlRecord(ByVal value As String)
        ' The queue is capped at 20 records, dropping the oldest. The capacity of 10 given in New
        ' is only the initial size.
        ' The receive thread adds here while callers clear and take replies, so each access holds the lock.
        SyncLock Rx
            If Rx.Count >= 20 Then Rx.Dequeue()
            Rx.Enqueue(value)
        End SyncLock
    End Sub

    Private Sub Queue_SpecialChar(ByVal value As String)
        ' Only an empty value is acted on, by logging it and dumping the byte history to file; any
        ' other value is ignored.
        Select Case value.Length
            Case Is < 1
                Logger.DeveloperDebug(Logger.LogLevel.Debug, "SpecialChar Integrity Issue: RX packet contains 0 bytes", {value.ToString()})
                RxHistory.WriteToFile()
        End Select
    End Sub

End Class
