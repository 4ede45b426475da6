' Turns control requests into LLRP reader operations and turns reader results into queued control
' events. Write, read, inventory and kill requests first call StartThreadOnly, store the request
' in a shared field, build an ROSpec into mROSpec, then add, enable and sometimes start it on
' mLLRPComm. Later, the response handlers read those same fields (mWriteTagReq, mInventoryReq) to
' judge each result and post a CtrlEvent to mEventQueue. Cancel and stop handlers only set the
' mReadTagStopped, mWriteTagStopped or mKillTagStopped signals. Nested classes hold the event,
' antenna and finish-request data used by the rest of LLRPControl.
Imports RenleTro.RFID.EPCglobal.LLRP
Imports RenleTro.RFID.EPCglobal.TDS
Imports RenleTro.Logger
Imports mLogger = RenleTro.Logger
Imports RenleTro.RFID


Partial Public Class LLRPControl
    Inherits RenleTro.Threading.ThreadManager

    Private _inventoryTagReadHandler As InventoryTagReadDelegate
#Region "Finish Tag Variables"
#End Region
#Region "Recode Tag Variables"
#End Region
#Region "Kill Tag Variables"
#End Region
#Region "Read Tag Variables"
#End Region

#Region "ROReport handlers"
    ''' <summary>
    ''' Judges a write result against the request stored by HandleWriteTagRequest, so mWriteTagReq
    ''' must be set before any write report arrives. Success with the expected word count posts
    ''' TagWritten carrying the tag's new encoding. Success with a different count is only logged,
    ''' and no event is queued. A non-success result is logged and posted as TagWriteFailed with the
    ''' result name.
    ''' </summary>
    Protected Sub HandleWriteTagResponse(ByVal EPCTag As EPCEncoding, ByVal WriteResult As C1G2WriteOpSpecResult)
        If WriteResult.Result = C1G2WriteOpSpecResult.Results.Success Then
            Dim ExpectedNewWordCount As UShort = 0

            'New Tag Data
            Dim NewEPCTag As EPCEncoding = Nothing
            ' A rewrite keeps the current tag's color code and builds the new data from a subset
            ' of the requested words joined with a subset of the tag's existing words. A plain
            ' write takes the requested tag data as it is.
            If mWriteTagReq.ReWrite Then
                'String Format: XHHHH XXXX DD DDDD DDDD LLLL ILLL
                ExpectedNewWordCount = 1 + ((4 + 8 + 8 + 16) \ 16)
                NewEPCTag = New EPCEncoding(EPCTag.ColorCode, _
                    RenleTro.Utility.ArrayEx.Concat(Of UShort)( _
                        RenleTro.Utility.ArrayEx.GetSubset(Of UShort)(mWriteTagReq.TagData.Data, 1, 4), _
                        RenleTro.Utility.ArrayEx.GetSubset(Of UShort)(EPCTag.Data, 4, 8)))
            Else
                ExpectedNewWordCount = 4
                NewEPCTag = mWriteTagReq.TagData
            End If

            ' The written-word count must match exactly, for example 3 for a rewrite or 4 for a
            ' full write; any other count counts as incomplete.
            If WriteResult.NumWordsWritten = ExpectedNewWordCount Then
                'Complete!
                mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.TagWritten, NewEPCTag))
            Else
                mLogger.Log(LogLevel.Warn, "HandleWriteTagResponse() - Write words mismatch, wrote '{0}', result: '{1}'", WriteResult.NumWordsWritten, WriteResult.Result.ToString())
            End If

        Else
            mLogger.Log(LogLevel.Error, "HandleWriteTagResponse() - resulted in error: '{0}'", WriteResult.Result.ToString())
            mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.TagWriteFailed, WriteResult.Result.ToString()))
        End If
    End Sub
#End Region

#Region "ControlSrv handlers"
    ''' <summary>
    ''' Sets up the reader for a tag write: it stores the request, then adds, enables and starts a
    ''' new ROSpec. It returns False at the first step that fails. The thread is started even when
    ''' the request is Nothing.
    ''' </summary>
    Protected Function HandleWriteTagRequest(ByVal WTR As WriteTagRequest) As Boolean
        Me.StartThreadOnly()
        If WTR Is Nothing Then Return False

        ' HandleWriteTagResponse reads ReWrite and TagData from this field, so it has to be stored
        ' before the ROSpec can report.
        mWriteTagReq = WTR
        'create the roSpec for the tag write
        mROSpec = BuildROSpec(CType(((1 * 1500) + 1000), UInteger))
        If AddROSpec(mLLRPComm, mROSpec) = False Then Return False

        If EnableROSpec(mLLRPComm, mROSpec.ROSpecID) = False Then Return False
        Return StartROSpec(mLLRPComm, mROSpec.ROSpecID)
    End Function

#Region "Read Tag"
    ''' <summary>
    ''' Adds and enables the ROSpec but does not start it, unlike HandleReadTagRequest. The result
    ''' reflects only the enable step.
    ''' </summary>
    Protected Function HandleReadTagStart(ByVal ReadTagReq As ReadTagRequest) As Boolean
        Dim ThreadManaged As Boolean = Me.StartThreadOnly()
        mROSpec = BuildROSpec(ReadTagReq.DurationTime_ms)
        Dim ROSpecAdded As Boolean = AddROSpec(mLLRPComm, mROSpec)
        Return EnableROSpec(mLLRPComm, mROSpec.ROSpecID)
    End Function

    ''' <summary>
    ''' Adds, enables and starts the ROSpec in one call. Only the outcome of StartROSpec is
    ''' returned.
    ''' </summary>
    Protected Function HandleReadTagRequest(ByVal ReadTagReq As ReadTagRequest) As Boolean
        Dim ThreadManaged As Boolean = Me.StartThreadOnly()
        mROSpec = BuildROSpec(ReadTagReq.DurationTime_ms)
        Dim ROSpecAdded As Boolean = AddROSpec(mLLRPComm, mROSpec)
        Dim ROSpecEnabled As Boolean = EnableROSpec(mLLRPComm, mROSpec.ROSpecID)
        Return StartROSpec(mLLRPComm, mROSpec.ROSpecID)
    End Function

    ''' <summary>
    ''' Only raises the read-stopped signal and always reports True. It shares mReadTagStopped with
    ''' HandleInventoryStop.
    ''' </summary>
    Protected Function HandleCancelReadTagRequest(ByVal ReadTagReq As ReadTagRequest) As Boolean
        Dim ThreadManaged As Boolean = Me.StartThreadOnly()
        mReadTagStopped.Set()
        Return True
    End Function
#End Region

#End Region

#Region "Record Tag Request"
    ''' <summary>
    ''' Only raises the write-stopped signal; the return value of Set is not used.
    ''' </summary>
    Protected Sub HandleRecodeTagStop()
        Me.StartThreadOnly()
        Dim StopIssued As Boolean = mWriteTagStopped.Set()
    End Sub
#End Region

#Region "Inventory"
    ''' <summary>
    ''' Stores the request so HandleInventory can use its TagMgr and TagTimeout_ms. It then adds and
    ''' enables an ROSpec built with the default arguments, without starting it.
    ''' </summary>
    Protected Function HandleInventoryStart(ByVal IR As InventoryRequest) As Boolean
        Dim ThreadManaged As Boolean = Me.StartThreadOnly()
        mInventoryReq = IR
        mROSpec = BuildROSpec()
        Dim ROSpecAdded As Boolean = AddROSpec(mLLRPComm, mROSpec)
        Return EnableROSpec(mLLRPComm, mROSpec.ROSpecID)
    End Function

    Protected Function HandleInventoryStop() As Boolean
        Dim ThreadManaged As Boolean = Me.StartThreadOnly()
        mReadTagStopped.Set()
        Return True
    End Function

    ''' <summary>
    ''' Raises the inventory-read event for each reported tag that is new, or that has been unseen
    ''' for longer than the timeout. Tags are matched by their ToString text. With no tag manager,
    ''' every tag raises the event on every report. An exception stops the rest of the list and is
    ''' logged.
    ''' </summary>
    Protected Sub HandleInventory(ByVal TagList As List(Of EPCEncoding))
        If TagList IsNot Nothing Then
            If TagList.Count >= 0 Then
                Try
                    For Each Tag As EPCEncoding In TagList
                        Dim Key As String = Tag.ToString()
                        If mInventoryReq.TagMgr IsNot Nothing Then
                            Dim TRec As TagRecord = Nothing
                            Dim Found As Boolean = mInventoryReq.TagMgr.TryGetValue(Key, TRec)
                            If TRec IsNot Nothing Then
                                Dim Offset As TimeSpan = DateTime.Now.Subtract(TRec.LastSeen)
                                ' Example: with TagTimeout_ms = 5000, a record last seen 3 s ago
                                ' raises nothing, while one last seen 6 s ago raises the event
                                ' again.
                                If Offset.TotalMilliseconds > mInventoryReq.TagTimeout_ms Then
                                    'Inventory Read
                                    Dim Handler As InventoryTagReadDelegate = InventoryTagReadEvent
                                    If Handler IsNot Nothing Then
                                        Handler.Invoke(Me, Tag)
                                    End If
                                End If
                                'Record when we've seen it
                                TRec.Status = TagRecord.TagStatus.Read
                            Else
                                ' An unknown key gets a fresh record in the manager, so the next
                                ' report of the same tag takes the timeout path above.
                                TRec = New TagRecord(Key)
                                mInventoryReq.TagMgr.UpsertTagRecord(TRec)

                                Dim Handler As InventoryTagReadDelegate = InventoryTagReadEvent
                                If Handler IsNot Nothing Then
                                    Handler.Invoke(Me, Tag)
                                End If
                            End If
                        Else 'No Tag Manager
                            Dim Handler As InventoryTagReadDelegate = InventoryTagReadEvent
                            If Handler IsNot Nothing Then
                                Handler.Invoke(Me, Tag)
                            End If
                        End If
                    Next
                Catch ex As Exception
                    mLogger.Log(LogLevel.Error, "HandleInventory() - Failed with exception: '{0}'", ex)
                End Try
            End If
        End If
    End Sub

#End Region

#Region "Kill Tag"
    ''' <summary>
    ''' Kill setup runs in a fixed order: the ROSpec is added and enabled, then an AccessSpec tied
    ''' to its ROSpecID is added and enabled, and only then is the ROSpec started. Starting last
    ''' means the access operation is already in place when the reader begins inventory. It returns
    ''' False at the first failed step.
    ''' </summary>
    Protected Function HandleKillTagRequest(ByVal KillTagReq As KillTagRequest) As Boolean
        If KillTagReq Is Nothing Then Return False

        mTagToKill = KillTagReq.TagToKill

        'create the roSpec for the tag write
        mROSpec = BuildROSpec(1 * &HFFFFFFFFL)
        Dim ThreadManaged As Boolean = Me.StartThreadOnly()
        If AddROSpec(mLLRPComm, mROSpec) = False Then Return False
        If EnableROSpec(mLLRPComm, mROSpec.ROSpecID) = False Then Return False

        ' The AccessSpec id passed here (&H4000000L, which is 67108864) must be the same id given
        ' to EnableAccessSpec below.
        mAccessSpec = BuildKillAccessSpec(mTagToKill, &H4000000L, CType(0, UShort), mROSpec.ROSpecID)
        If AddAccessSpec(mLLRPComm, mAccessSpec) = False Then Return False
        If EnableAccessSpec(mLLRPComm, &H4000000L) = False Then Return False

        Return StartROSpec(mLLRPComm, mROSpec.ROSpecID)
    End Function

    ''' <summary>
    ''' Posts TagKilled only when both the write and the kill results succeed. Otherwise it posts
    ''' TagKillFailed with the first failing result, checking the write result first. A missing EPC
    ''' posts a fixed message instead. The thread is stopped on every path, which pairs with the
    ''' StartThreadOnly call in HandleKillTagRequest.
    ''' </summary>
    Protected Sub HandleKillTagResponse(ByVal EPCTag As EPCEncoding, _
        ByVal WriteOpSpecResult As C1G2WriteOpSpecResult, _
        ByVal KillOpSpecResult As C1G2KillOpSpecResult)
        If EPCTag Is Nothing Then
            mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.TagKillFailed, "Invalid EPC Tag in ROReport"))
        Else
            If WriteOpSpecResult.Result = C1G2WriteOpSpecResult.Results.Success Then
                If KillOpSpecResult.Result = C1G2KillOpSpecResult.Results.Success Then
                    'Complete!
                    mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.TagKilled, EPCTag))
                Else
                    'Warning!
                    mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.TagKillFailed, KillOpSpecResult.Result.ToString()))
                End If
            Else
                'Warning!
                mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.TagKillFailed, WriteOpSpecResult.Result.ToString()))
            End If
        End If

        Me.StopThreadOnly()
    End Sub

    ''' <summary>
    ''' Only raises the kill-stopped signal and always returns True.
    ''' </summary>
    Protected Function HandleCancelKillTagRequest(ByVal KillTagReq As KillTagRequest) As Boolean
        Dim ThreadManaged As Boolean = Me.StartThreadOnly()
        mKillTagStopped.Set()
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Looks up the replacement id for an item in the finish request's recode map.
    ''' mFinishTagRequest must already be set. On a miss it returns False and sets the out value to
    ''' Nothing.
    ''' </summary>
    Protected Function TryGetItemCrossRefId(ByVal ItemRefId As String, ByRef NewItemRefId As String) As Boolean
        TryGetItemCrossRefId = False
        NewItemRefId = Nothing
        If mFinishTagRequest.FinishRecodeList.ContainsKey(ItemRefId) Then
            NewItemRefId = mFinishTagRequest.FinishRecodeList(ItemRefId)
            Return True
        End If
    End Function

#Region "Utility Methods"
    ''' <summary>
    ''' Walks the reader capability parameters, casting each known type. For regulatory capabilities
    ''' it also steps into their sub-parameters to reach the UHF band capabilities. Any other
    ''' parameter type is ignored.
    ''' </summary>
    Protected Shared Sub DebugPrintReaderCapabilities(ByVal Caps As List(Of Parameter))
        For Each p As Parameter In Caps
            Select Case p.ParameterType
                Case ParameterTypes.GeneralDeviceCapabilities
                    Dim GDCP As GeneralDeviceCapabilities = CType(p, GeneralDeviceCapabilities)
                Case ParameterTypes.LLRPCapabilities
                Case ParameterTypes.RegulatoryCapabilities
                    Dim RCP As RegulatoryCapabilities = CType(p, RegulatoryCapabilities)
                    For Each rp As Parameter In RCP.SubParameters
                        Select Case rp.ParameterType
                            Case ParameterTypes.UHFBandCapabilities
                                Dim UHFBCP As UHFBandCapabilities = CType(rp, UHFBandCapabilities)
                        End Select
                    Next
                Case ParameterTypes.C1G2LLRPCapabilities
                    Dim C1G2C As C1G2LLRPCapabilities = CType(p, C1G2LLRPCapabilities)
                Case Else
                    'Ignore
            End Select
        Next
    End Sub
#End Region

#Region "Sub Classes"
    ''' <summary>
    ''' Queue item pairing an event id with an optional payload, such as an EPCEncoding or a result
    ''' text.
    ''' </summary>
    Public Class CtrlEvent
        Public EventId As CtrlEventId
        Public Data As Object

        Public Sub New(ByVal EventId As CtrlEventId)
            Me.New(EventId, Nothing)
        End Sub
        Public Sub New(ByVal EventId As CtrlEventId, ByVal Data As Object)
            Me.EventId = EventId
            Me.Data = Data
        End Sub

        ''' <summary>
        ''' The payload is appended with no separator, so TagKillFailed with payload text X prints
        ''' as "TagKillFailedX".
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Str As String = EventId.ToString()
            If Data IsNot Nothing Then
                Str = String.Concat(Str, "", Data.ToString())
            End If
            Return Str
        End Function
    End Class
    Class AntennaConfig
        Public TxPower_dBm As Double
        Public RxSensitivity_dBm As Int32
        Public Sub New(ByVal TxPower_dBm As Double, ByVal RxSens_dBm As Int32)
            Me.TxPower_dBm = TxPower_dBm
            Me.RxSensitivity_dBm = RxSens_dBm
        End Sub
    End Class
    Class AntennaStatus
        Public Available As Boolean
        Public Active As Boolean
        Public TxPower_dBm As Double

        Public Sub New(ByVal Available As Boolean, ByVal Active As Boolean, ByVal TxPower_dBm As Double)
            Me.Available = Available
            Me.Active = Active
            Me.TxPower_dBm = TxPower_dBm
        End Sub
        ''' <summary>
        ''' Copy constructor used by Clone; it copies all three fields by value.
        ''' </summary>
        Public Sub New(ByVal AntennaStatus As AntennaStatus)
            Me.Available = AntennaStatus.Available
            Me.Active = AntennaStatus.Active
            Me.TxPower_dBm = AntennaStatus.TxPower_dBm
        End Sub

        Public Function Clone() As AntennaStatus
            Return New AntennaStatus(Me)
        End Function
    End Class
    ''' <summary>
    ''' Holds a recode map from item ref id to new item ref id; the map is created empty in the
    ''' constructor.
    ''' </summary>
    Public Class FinishTagRequest
        Public IsUnRecode As Boolean = False
        Public ColorCode As String
        Public FinishRecodeList As SortedList(Of String, String)

        Public Sub New(ByVal IsUnRecode As Boolean)
            Me.IsUnRecode = IsUnRecode
            FinishRecodeList = New SortedList(Of String, String)
        End Sub
    End Class
    Public Class FinishActivity
        Public IsWrite As Boolean = False
        Public TagObs As RenleTro.CabineTRACK.Lordezo.TagObservation
        Public RSSI As SByte

        Public Sub New()
            TagObs = New RenleTro.CabineTRACK.Lordezo.TagObservation
        End Sub
        ''' <summary>
        ''' The observation is copied through its Clone, so the copy does not share TagObs with the
        ''' source.
        ''' </summary>
        Public Sub New(ByVal Src As FinishActivity)
            Me.TagObs = Src.TagObs.Clone()
            Me.RSSI = Src.RSSI
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("{0}, '{1}'", TagObs.ToString(), RSSI.ToString())
        End Function
    End Class
#End Region
End Class 'LLRPControl
#Region "AntennaControl"
Partial Public Class LLRPControl
    Partial Public Class AntennaControl
        ''' <summary>
        ''' Per-antenna settings and state. The id and transmit power are fixed at construction,
        ''' while the access spec can be replaced through its property.
        ''' </summary>
        Protected mAntennaId As Int32
        Protected mTxPowerIndex As Int32
        Protected mTxPower_dBm As Double
        Protected mAccessSpec As AccessSpec
        Protected mEnabledEvent As Threading.ManualResetEvent
        Protected mReadTagRequest As ReadTagRequest
        Protected mStartReadTime As DateTime
        Protected mTotalElapsedTimes As Double = 0
        Protected mNumReads As Int32 = 0
        Public LastError As Exception

#Region "Properties"
        Public ReadOnly Property AntennaId() As Int32
            Get
                Return mAntennaId
            End Get
        End Property
        Public ReadOnly Property TxPowerIndex() As Int32
            Get
                Return mTxPowerIndex
            End Get
        End Property
        Public ReadOnly Property TxPower_dBm() As Double
            Get
                Return mTxPower_dBm
            End Get
        End Property

        ''' <summary>
        ''' Valid for as long as no error has been stored in LastError.
        ''' </summary>
        Public ReadOnly Property IsValid() As Boolean
            Get
                Return ((LastError Is Nothing) = True)
            End Get
        End Property
        Public Property AccessSpec() As AccessSpec
            Get
                Return mAccessSpec
            End Get
            Set(ByVal value As AccessSpec)
                mAccessSpec = value
            End Set
        End Property
        Public ReadOnly Property IsEnabled() As Boolean
            Get
                ' WaitOne(0) tests the ManualResetEvent without blocking. It stays False until
                ' something sets the event, because the event is created unset.
                Return mEnabledEvent.WaitOne(0)
            End Get
        End Property
#End Region

        Public Sub New(ByVal AntennaId As Int32, ByVal TxPowerIndex As Int32, ByVal TxPower_dBm As Double)
            mAntennaId = AntennaId
            mTxPowerIndex = TxPowerIndex
            mTxPower_dBm = TxPower_dBm
            mAccessSpec = Nothing
            mEnabledEvent = New Threading.ManualResetEvent(False)
            mReadTagRequest = Nothing
        End Sub

    End Class
End Class
#End Region
