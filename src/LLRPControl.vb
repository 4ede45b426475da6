' Controls one LLRP reader at mIPAddress. Public requests such as read tag, inventory and their
' stops are not carried out on the caller's thread: each is wrapped in a CtrlEvent and pushed onto
' mEventQueue. The WithWait variants push a stop event and then block on an AutoResetEvent until
' it is signaled or the timeout passes. Antenna settings wait in a sorted list keyed by antenna
' id, and the shared helpers wrap LLRPComm calls that add, enable and start ROSpecs and
' AccessSpecs. Tag reports come back through TagReadDataPreHandling, which routes them by
' mCurrentState.
Imports System.Threading
Imports RenleTro
Imports RenleTro.Logger
Imports RenleTro.RFID.EPCglobal
Imports RenleTro.RFID.EPCglobal.LLRP
Imports RenleTro.RFID.EPCglobal.TDS
Imports RenleTro.Threading
Imports RenleTro.Utility
Imports RenleTro.RFID

Partial Public Class LLRPControl
    Inherits RenleTro.Threading.ThreadManager
    Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
    Public Event FinishAction As FinishActivityDelegate
    Public Event RFIDTagRead As RFIDTagReadDelegate
    Public Event InventoryTagRead As InventoryTagReadDelegate
    Public Event RecodeResponse As RecodeResponseDelegate
    Public Event RFIDTagsRead As RFIDTagsReadDelegate
    Public Event StatusChange As StatusChangeDelegate
    Public Event WriteDataResponse As WriteDataResponseDelegate
    Public Event KillTagResponse As KillTagResponseDelegate
    Public Event RFIDProcessTimeout As RFIDProcessTimeoutDelegate
    ''' <summary>
    ''' The three stop handles start unsignaled, so a WithWait call blocks until a signal arrives
    ''' after its own stop request.
    ''' </summary>
    Public Sub New(IPAddress As String)
        mIPAddress = IPAddress
        mEventQueue = New BlockingQueue(Of CtrlEvent)(100)
        mReadTagStopped = New AutoResetEvent(False)
        mWriteTagStopped = New AutoResetEvent(False)
        mKillTagStopped = New AutoResetEvent(False)
    End Sub

    Public Property IPAddress As String
        Get
            Return mIPAddress
        End Get
        Set(value As String)
            mIPAddress = value
        End Set
    End Property

    Public ReadOnly Property IsConnected As Boolean
        Get
            ' Gives False until mLLRPComm exists and reports a connection, so it can be read
            ' before any connection attempt.
            Return If(mLLRPComm Is Nothing OrElse Not mLLRPComm.IsConnected, False, True)
        End Get
    End Property

    Public ReadOnly Property Id As String
        Get
            Return mId
        End Get
    End Property

    Public ReadOnly Property MfrName As String
        Get
            ' Code 0 gives an empty string, and any code outside the table gives its decimal text,
            ' so code 9 returns "9".
            Select Case mMfrNameCode
                Case 0UI
                    Return ""
                Case 1UI
                    Return "Manufacturer A"
                Case 2UI
                    Return "Manufacturer B"
                Case Else
                    Return mMfrNameCode.ToString()
            End Select
        End Get
    End Property

    Public ReadOnly Property ModelName As String
        Get
            ' Same scheme as MfrName: 0 gives "", known codes 1 to 5 give a name, and any other
            ' code gives its number as text.
            Select Case mModelNameCode
                Case 0UI
                    Return ""
                Case 1UI
                    Return "Model A"
                Case 2UI
                    Return "Model B"
                Case 3UI
                    Return "Model C"
                Case 4UI
                    Return "Model D"
                Case 5UI
                    Return "Model E"
                Case Else
                    Return mModelNameCode.ToString()
            End Select
        End Get
    End Property

    Public ReadOnly Property FirmwareVersion As String
        Get
            ' A null firmware version comes back as "", so callers never receive Nothing.
            Return If(String.IsNullOrEmpty(mFirmwareVersion), "", mFirmwareVersion)
        End Get
    End Property

    Public ReadOnly Property NumAntennas As Integer
        Get
            Return mNumAntennas
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LLRP Control"
        End Get
    End Property

    Public ReadOnly Property IsIdle As Boolean
        Get
            Return mCurrentState = CtrlState.IDLE
        End Get
    End Property

    Public Sub ClearAntennaConfiguration()
        mAntennaConfig.Clear()
    End Sub

    Public Function IsValidAntennaId(AntennaId As Integer) As Boolean
        ' The range is inclusive from 1 to mNumAntennas. With 4 antennas, ids 1 to 4 pass and 0
        ' and 5 fail. While mNumAntennas is still 0, every id fails.
        Return If(ANTENNA_ID_MIN <= AntennaId AndAlso AntennaId <= mNumAntennas, True, False)
    End Function

    Public Sub SetAntennaConfiguration(AntennaId As Integer, TxPower_dBm As Double, RxSensitivity_dBm As Integer)
        ' A repeated id updates the existing AntennaConfig in place rather than adding a second
        ' entry, so the last call for an id wins.
        If mAntennaConfig.ContainsKey(AntennaId) Then
            mAntennaConfig(AntennaId).TxPower_dBm = TxPower_dBm
            mAntennaConfig(AntennaId).RxSensitivity_dBm = RxSensitivity_dBm
        Else
            mAntennaConfig.Add(AntennaId, New AntennaConfig(TxPower_dBm, RxSensitivity_dBm))
        End If
    End Sub

    Public Function GetAntennaTxPower(AntennaId As Integer) As Double
        ' An antenna that was never configured reports the class defaults, 28 dBm for transmit
        ' power here and -70 dBm for receive sensitivity below.
        Return If(mAntennaConfig.ContainsKey(AntennaId), mAntennaConfig(AntennaId).TxPower_dBm, DEFAULT_TX_POWER_DBM)
    End Function

    Public Function GetAntennaRxSensitivity(AntennaId As Integer) As Integer
        Return If(mAntennaConfig.ContainsKey(AntennaId), mAntennaConfig(AntennaId).RxSensitivity_dBm, DEFAULT_RX_SENSITIVITY_DBM)
    End Function

    Public Function GetAntennaStatus(AntennaId As Integer) As AntennaStatus
        ' Nothing is returned both when the id is absent and when its stored entry is Nothing, so
        ' callers cannot tell these two cases apart.
        If mAntennaControlList.ContainsKey(AntennaId) Then
            Dim AntennaControl As AntennaControl = mAntennaControlList(AntennaId)
            If AntennaControl Is Nothing Then
                Return Nothing
            Else
                Return New AntennaStatus(AntennaControl.IsValid, AntennaControl.IsEnabled, AntennaControl.TxPower_dBm)
            End If
        Else
            Return Nothing
        End If
    End Function

#Region "Read Tag"
    Public Sub ReadTag()
        ' Uses the default tag timeout of 5000 ms.
        ReadTag(DEFAULT_TAG_PROCESS_TIMEOUT_MS)
    End Sub

    Public Sub ReadTag(Timeout_ms As UInt16)
        Dim ReadTagRequest As ReadTagRequest = New ReadTagRequest(Timeout_ms)
        ' Only queues the request and returns at once; the read happens when the event is taken
        ' off mEventQueue.
        mEventQueue.PushBack(New CtrlEvent(CtrlEventId.ReadTag, ReadTagRequest))
    End Sub

    Public Function StopReadTagWithWait(Optional Timeout_ms As Integer = 1500) As Boolean
        Dim Stopped As Boolean = False

        StopReadTag()

        ' WaitAll on a single handle waits for just that handle. An AutoResetEvent resets when a
        ' wait is released, so each later wait needs a fresh signal.
        If WaitHandle.WaitAll({mReadTagStopped}, Timeout_ms, False) Then
            Stopped = True
        Else
            ' On timeout the stop event remains queued; the method only logs and returns False.
            Logger.Log.Write(LogLevel.ERROR, "{0} Stop Read Tag Failed", Name)
        End If

        Return Stopped
    End Function

    Public Sub StopReadTag()
        mEventQueue.PushBack(New CtrlEvent(CtrlEventId.CancelReadTag))
    End Sub

    Public Sub StartReadTag(TimeOut_ms As Integer)
        ' CUInt throws OverflowException for a negative TimeOut_ms, so a negative value fails here
        ' before anything is queued.
        Dim ReadTagRequest As ReadTagRequest = New ReadTagRequest(CUInt(TimeOut_ms))
        mEventQueue.PushBack(New CtrlEvent(CtrlEventId.ReadTagStart, ReadTagRequest))
    End Sub
#End Region

#Region "Inventory"
    Public Sub StartInventory(TagTimeout_ms As Integer)
        Dim InventoryTagRequest As InventoryRequest = New InventoryRequest(TagTimeout_ms)
        mEventQueue.PushBack(New CtrlEvent(CtrlEventId.InventoryStart, InventoryTagRequest))
    End Sub

    Public Function StopInventoryWithWait(Timeout_ms As Integer) As Boolean
        Dim Stopped As Boolean = False

        StopInventory()

        ' The inventory stop is confirmed through mReadTagStopped, the same handle
        ' StopReadTagWithWait waits on.
        If WaitHandle.WaitAll({mReadTagStopped}, Timeout_ms, False) Then
            Stopped = True
        Else
            Logger.Log.Write(LogLevel.ERROR, "{0} Stop Inventory Failed", Name)
        End If

        Return Stopped
    End Function

    Public Sub StopInventory()
        mEventQueue.PushBack(New CtrlEvent(CtrlEventId.InventoryStop))
    End Sub
#End Region


    Protected Const ROSPEC_ID As UInt32 = 14220
    ''' <summary>
    ''' The wakeup interval is bounded to between 10000 and 60000 ms and starts at the upper bound.
    ''' </summary>
    Protected Const MIN_WAKEUP_INTERVAL_MS As Integer = 10000
    Protected Const MAX_WAKEUP_INTERVAL_MS As Integer = 60000
    Protected Const DEFAULT_WAKEUP_INTERVAL_MS As Integer = 60000
    Protected mWakeupInterval As Integer = DEFAULT_WAKEUP_INTERVAL_MS
    Protected mWasConnected As Boolean = DEFAULT_NOT_CONNECTED

    Protected Const MAX_ANTENNAS As Integer = 4
    Protected mLLRPComm As LLRPComm
    Protected mIPAddress, mPortName As String
    Protected mBaudRate As Integer
    Protected mId As String = Nothing
    Protected mMfrNameCode, mModelNameCode As UInt32
    Protected mFirmwareVersion As String
    Protected mNumAntennas As Integer
    Protected mTxPowerList As TransmitPowerTable = New TransmitPowerTable()
    Protected mRxSensitivityList As ReceiveSensitivityTable = New ReceiveSensitivityTable()
    Protected mROSpec As ROSpec
    Protected mEventQueue As BlockingQueue(Of CtrlEvent)
    Protected mCurrentState As CtrlState = CtrlState.Stopped
    Protected mTxPower_dBm As Double = DEFAULT_TX_POWER_DBM
    Protected mRxSensitivity_dBm As Integer = DEFAULT_RX_SENSITIVITY_DBM
    Protected mAntennaConfig As New SortedList(Of Integer, AntennaConfig)
    Protected mAntennaControlList As SortedList(Of Integer, AntennaControl) = New SortedList(Of Integer, AntennaControl)
    Protected Const KILL_PASSWORD As UInt32 = &HDEADC0DEUI
    ''' <summary>
    ''' The array holds two 16-bit words. KILL_PASSWORD_LIST is a separate List built from it once,
    ''' when the type is initialized.
    ''' </summary>
    Protected Shared ReadOnly KILL_PASSWORD_ARRAY As UInt16() = {&HDEAD, &H10CC}
    Protected Shared ReadOnly KILL_PASSWORD_LIST As List(Of UInt16) = KILL_PASSWORD_ARRAY.ToList()
    Protected mFinishTagRequest As FinishTagRequest
    Protected mWriteTagReq As WriteTagRequest
    Protected mTagToWrite As String
    Protected mAccessSpec As AccessSpec
    Protected mTagToKill As EPCEncoding
    Protected mInventoryReq As InventoryRequest
    Protected mReadTagStopped As AutoResetEvent
    Protected mWriteTagStopped As AutoResetEvent
    Protected mKillTagStopped As AutoResetEvent

    Protected Const ThreadSleep As Integer = 250

    Protected Const DEFAULT_NOT_CONNECTED As Boolean = False
    Protected Const DEFAULT_TX_POWER_DBM As Double = 28
    Protected Const DEFAULT_RX_SENSITIVITY_DBM As Integer = -70
    Protected Const ANTENNA_ID_MIN As Integer = 1
    Protected Const DEFAULT_TAG_PROCESS_TIMEOUT_MS As UInt16 = 5000
    Protected mSet As CabTrackSettings = CabTrackSettings.Default

    Protected Function ConfigureReader() As Boolean
        Return InitDevice()
    End Function

    ''' <summary>
    ''' NET_SET_RF_TRANSMIT only delegates, so its success is exactly that of
    ''' SetReaderConfiguration.
    ''' </summary>
    Protected Function NET_SET_RF_TRANSMIT() As Boolean
        Return SetReaderConfiguration()
    End Function

    Protected Function NET_GET_ALL_READER_CONFIG() As Boolean
        Dim Params As List(Of Parameter) = Nothing
        ' The parameter list filled by the call lives only in this local, so callers see only the
        ' success flag.
        Return mLLRPComm.GetReaderConfig(GetReaderConfigRequestedData.All, Params, 0US, 0US, 0US)
    End Function

    Protected Function NET_ADD_ROSPEC() As Boolean
        ' mROSpec is replaced before the add, so it holds the new spec even when AddROSpec fails.
        mROSpec = BuildROSpec()
        Return AddROSpec(mLLRPComm, mROSpec)
    End Function

    Protected Shared Function AddROSpec(Comm As LLRPComm, Spec As ROSpec) As Boolean
        Return Comm.AddROSpec(Spec)
    End Function

    ' Adds the ROSpec to the reader, then enables it.
    Protected Shared Function EnableROSpec(Comm As LLRPComm, Spec As ROSpec) As Boolean
        ' AndAlso stops at the first failure: if the add fails, no enable is sent. The enable uses
        ' the spec's own ROSpecID.
        Return Comm.AddROSpec(Spec) AndAlso Comm.EnableROSpec(Spec.ROSpecID)
    End Function

    Protected Shared Function EnableROSpec(Comm As LLRPComm, ROSpecId As UInt32) As Boolean
        Return Comm.EnableROSpec(ROSpecId)
    End Function

    Protected Shared Function StartROSpec(Comm As LLRPComm, ROSpecId As UInt32) As Boolean
        Return Comm.StartROSpec(ROSpecId)
    End Function

    Protected Shared Function AddAccessSpec(Comm As LLRPComm, Spec As AccessSpec) As Boolean
        Return Comm.AddAccessSpec(Spec)
    End Function

    Protected Shared Function EnableAccessSpec(Comm As LLRPComm, AccessSpecId As UInt32) As Boolean
        Return Comm.EnableAccessSpec(AccessSpecId)
    End Function

    Protected Shared Sub BlockingEnqueue(Queue As BlockingQueue(Of CtrlEvent), NewEvent As CtrlEvent)
        Queue.Enqueue(NewEvent)
    End Sub

    Protected Function IsInventoryRunning() As Boolean
        Return mCurrentState = CtrlState.Inventory
    End Function

    ' Each stop takes the specs off the reader, then signals that it stopped.
    Protected Function ReadTagStop(ReadTagReq As ReadTagRequest) As Boolean
        DeleteAllSpecs()
        Return HandleCancelReadTagRequest(ReadTagReq)
    End Function

    Protected Function KillTagStop(KillTagReq As KillTagRequest) As Boolean
        DeleteAllSpecs()
        Return HandleCancelKillTagRequest(KillTagReq)
    End Function

    Protected Sub GetInventoryStopPreHandling()
        ' Specs are removed from the reader before HandleInventoryStop runs.
        DeleteAllSpecs()
        HandleInventoryStop()
    End Sub

    Protected Sub WriteTagStopPreHandling()
        DeleteAllSpecs()
        ' Clearing mAccessSpec makes a later write start with no AccessSpec, which
        ' TagReadDataPreHandling treats as still needing HandleWriteTagRead.
        mAccessSpec = Nothing
        HandleRecodeTagStop()
    End Sub

    ' Hands a report's tags on by state. While writing or killing, tags carrying operation results go to the
    ' response handlers, and a write with no AccessSpec yet hands the tags read to HandleWriteTagRead.
    Protected Sub TagReadDataPreHandling(Reports As List(Of TagReportData))
        ' Takes one EPC per report, in report order, and keeps duplicates, so three reports of the
        ' same tag give a list of three.
        Dim Tags As List(Of EPCEncoding) = Reports.Select(Function(r) r.EPC).ToList()
        ' Reports arriving in any other state, such as IDLE or Stopped, are dropped without
        ' action.
        Select Case mCurrentState
            Case CtrlState.Inventory
                HandleInventory(Tags)
            Case CtrlState.ReadingTag
                ' Reads are not handled inline here: they go back onto the control queue as a
                ' TagsRead event and are dealt with in queue order.
                BlockingEnqueue(mEventQueue, New CtrlEvent(CtrlEventId.TagsRead, Tags))
            Case CtrlState.WritingTag, CtrlState.RewritingTag
                For Each r As TagReportData In Reports
                    ' Every write result in a report gets its own call, so a report carrying two
                    ' write results produces two responses for the same EPC.
                    For Each Result As C1G2WriteOpSpecResult In r.AccessCommandOpSpecResult.OfType(Of C1G2WriteOpSpecResult)()
                        HandleWriteTagResponse(r.EPC, Result)
                    Next
                Next
                ' This check runs after the result loop, so one report can both deliver write
                ' results and hand its tags to HandleWriteTagRead.
                If mAccessSpec Is Nothing Then HandleWriteTagRead(Tags)
            Case CtrlState.KillingTag
                For Each r As TagReportData In Reports
                    ' Only the first write result and the first kill result of each report are
                    ' used, and a report lacking either one produces no kill response.
                    Dim W As C1G2WriteOpSpecResult = r.AccessCommandOpSpecResult.OfType(Of C1G2WriteOpSpecResult)().FirstOrDefault()
                    Dim K As C1G2KillOpSpecResult = r.AccessCommandOpSpecResult.OfType(Of C1G2KillOpSpecResult)().FirstOrDefault()
                    If W IsNot Nothing AndAlso K IsNot Nothing Then HandleKillTagResponse(r.EPC, W, K)
                Next
        End Select
    End Sub

End Class
