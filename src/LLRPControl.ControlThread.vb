Imports System.Threading
Imports RenleTro.RFID.EPCglobal.LLRP
Imports RenleTro.Utility
Imports RenleTro.RFID.EPCglobal.TDS
Imports RenleTro.RFID.EPCglobal
Imports CabineTRACK_Printer_Portal.LLRPControl
Imports RenleTro.CabineTRACK.Lordezo
Imports RenleTro.CabineTRACK.CALVENEX

''' <summary>
''' A class for managing LLRP communications with an LLRP-based RFID reader
''' </summary>
Partial Public Class LLRPControl
    Inherits RenleTro.Threading.ThreadManager


#Region "Events"
    ''' <summary>
    ''' Raised when the controller's state changes
    ''' </summary>
    ''' <param name="Sender">The LLRPControl object that raised the event</param>
    ''' <param name="OldState">The state the LLRPControl is exiting</param>
    Public Event StateChanged As StatusChangeDelegate
    ''' <summary>
    ''' Raised when new tags are read in inventory mode
    ''' </summary>
    ''' <param name="Sender">The LLRPControl object that raised the event</param>
    ''' <param name="TagList">The list of tags that were read</param>
    Public Event TagsRead As RFIDTagsReadDelegate
    ''' <summary>
    ''' Raised when a WriteTag request is completed, either successfully or unsuccessfully
    ''' </summary>
    ''' <param name="Sender">The LLRPControl object that raised the event</param>
    ''' <param name="Success">True if the tag was written successfully, False if the write failed or timed out</param>
    ''' <param name="WrittenTag">A copy of the tag that was written to, in the form of an EPCEncoding object</param>
    ''' <param name="Ex">If Success is false, this argument contains the Exception that caused the operation to fail. If Success is true, this argument is Nothing</param>
    Public Event TagWritten As WriteDataResponseDelegate
    ''' <summary>
    ''' Raised when a KillTag request is completed, either successfully or unsuccessfully
    ''' </summary>
    ''' <param name="Sender">The LLRPControl object that raised the event</param>
    ''' <param name="KilledTag">A copy of the tag that was killed, in the form of an EPCEncoding object</param>
    ''' <param name="Success">True if the tag was killed successfully, False if the KillTag operation failed or timed out</param>
    ''' <param name="Ex">If Success is false, this argument contains the Exception that caused the operation to fail. If Success is true, this argument is Nothing</param>
    Public Event TagKilled As KillTagResponseDelegate

#End Region


#Region "Constants"
#End Region


#Region "Private Member Variables"

#End Region


#Region "Public Functions"
    Public Sub StartWriteTag(ByVal AntennaId As UInt16, ByVal TimeOut_ms As UInt32, ByVal TagData As EPCEncoding)
        Dim Request As WriteTagRequest = New WriteTagRequest(AntennaId, TagData, False, TimeOut_ms)
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.WriteTagStart, Request))
    End Sub
    Public Sub StartReWriteTag(ByVal AntennaId As UInt16, ByVal TimeOut_ms As UInt32, ByVal TagData As EPCEncoding)
        Dim Request As WriteTagRequest = New WriteTagRequest(AntennaId, TagData, True, TimeOut_ms)
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.ReWriteTagStart, Request))
    End Sub

    Public Function StopWriteTagWithWait(Optional ByVal Timeout_ms As Integer = 1500) As Boolean
        Dim WriteTagStopped As Boolean = False
        Me.StopWriteTag()
        ' mWriteTagStopped has to be signalled by the stop handling; if it is not signalled
        ' within Timeout_ms, False is returned and the stop request remains queued.
        If Not mWriteTagStopped.WaitOne(Timeout_ms, True) Then
            RenleTro.Logger.Log(RenleTro.Logger.LogLevel.Warning, "StopWriteTagWithWait timed out after Timeout={0}ms", Timeout_ms)
        Else
            WriteTagStopped = True
        End If
        Return WriteTagStopped
    End Function
    Public Sub StopWriteTag()
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.WriteTagStop))
    End Sub

    Public Sub StartRecodeTag(ByVal CurrentItemNum As String, ByVal NewItemNum As String, ByVal NewProcCode As CALVENEX96.ProcessCodes, ByVal NumTagsToRecode As Int32)
        Dim Request As RecodeTagRequest = New RecodeTagRequest(0, CurrentItemNum, NewItemNum, NewProcCode, NumTagsToRecode)
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.RecodeTagStart, Request))
    End Sub

    Public Sub StartFinishRecodeTag(ByVal PaintedItemList As List(Of PaintedItemRecord), ByVal IsUnRecode As Boolean)
        ' The previous request is replaced even when the list is Nothing, in which case no
        ' event is queued and the new request stays empty.
        mFinishTagRequest = New FinishTagRequest(IsUnRecode)
        If Not PaintedItemList Is Nothing Then
            For Each PaintedItem As PaintedItemRecord In PaintedItemList
                ' A recode maps component base to parent base; an un-recode maps parent base
                ' back to component base.
                If Not mFinishTagRequest.IsUnRecode Then
                    mFinishTagRequest.FinishRecodeList.Add(PaintedItem.ComponentItemBase, PaintedItem.ParentItemBase)
                Else
                    mFinishTagRequest.FinishRecodeList.Add(PaintedItem.ParentItemBase, PaintedItem.ComponentItemBase)
                End If
            Next
            ' RecodeTagStop is dispatched together with WriteTagStop and uses the same stop
            ' handling.
            mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.RecodeTagStop))
        Else
            RenleTro.Logger.Log(RenleTro.Logger.LogLevel.Warning, "StartFinishRecodeTag called with null list")
        End If
    End Sub

    Public Sub StartKillTag(ByVal TimeOut_ms As Int32, ByVal TagToKill As EPCEncoding)
        ' A zero or negative timeout becomes 0, for example -5 gives 0 and 3000 gives 3000.
        Dim KillRequest As KillTagRequest = New KillTagRequest(0, TagToKill, If(TimeOut_ms > 0, CUInt(TimeOut_ms), 0UI))
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.KillTag, KillRequest))
    End Sub
    Public Function StopKillTagWithWait(Optional ByVal Timeout_ms As Integer = 1500) As Boolean
        Dim KillStopped As Boolean = False
        Me.StopKillTag()
        ' Returns False when mKillTagStopped is not signalled within Timeout_ms.
        If Not mKillTagStopped.WaitOne(Timeout_ms, True) Then
            RenleTro.Logger.Log(RenleTro.Logger.LogLevel.Warning, "StopWriteTagWithWait timed out after Timeout={0}ms", Timeout_ms)
        Else
            KillStopped = True
        End If
        Return KillStopped
    End Function
    Public Sub StopKillTag()
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.CancelKillTag))
    End Sub
#End Region


#Region "Private Functions"
    Protected Overrides Sub ThreadMain()
        Dim Waitables(1) As WaitHandle
        Waitables(0) = Me.ExitHandle
        Waitables(1) = mEventQueue.NotEmptyHandle

        Dim WakeupType As Integer
        Dim Exiting As Boolean = False
        WakeupType = WaitHandle.WaitTimeout
        Do
            Try
                '//
                '// Check for an exit signal
                '//
                If ExitHandle.WaitOne(0, True) Then
                    Exiting = True
                    Continue Do
                End If

                ' Every pass while disconnected retries the connection, so a failed link or
                ' failed configuration is retried until exit is signalled.
                If Not Me.IsConnected Then
                    ConnectReader()
                Else
                    '//Keep processing events until the queue is empty
                    Do While Not mEventQueue.IsEmpty
                        DispatchEvent(mEventQueue.Dequeue)
                    Loop

                    '// Wait for a wakeup condition
                    WakeupType = WaitHandle.WaitAny(Waitables, mWakeupInterval, True)
                    Select Case WakeupType
                        ' Exit is picked up by the ExitHandle check at the top of the next
                        ' pass.
                        Case 0
                        Case 1
                            '//Nothing for now--just processing events
                        Case WaitHandle.WaitTimeout
                            ' A False result from DoWork is treated as a lost link;
                            ' DisconnectReader makes the next pass reconnect.
                            If Not mLLRPComm.DoWork(0, CUShort(LLRPConst.READER_EVENT_NOTIFICATION.EventType.GPIPulse)) Then
                                SetState(CtrlState.Faulted)
                                DisconnectReader()
                            End If
                    End Select
                End If
            Catch ex As Exception
                ' Any exception, including an InvalidCastException from DirectCast in
                ' DispatchEvent, is logged and the loop keeps running rather than ending the
                ' thread.
                SetState(CtrlState.Faulted)
                RenleTro.Logger.Log(RenleTro.Logger.LogLevel.Warning, "An exception occurred in the thread main method: {0}", ex.Message)
            End Try
        Loop Until Exiting = True

        '//Lets do some clean up below
        DisconnectReader()
        SetState(CtrlState.Faulted)
    End Sub
    ''' <summary>
    ''' Runs on the controller thread, so every event raised from here reaches its handlers on
    ''' that thread, not on the UI thread.
    ''' </summary>
    Private Sub DispatchEvent(ByVal NextEvent As CtrlEvent)

        Select Case NextEvent.EventId
            Case CtrlEventId.ReadTag
                Me.SetState(CtrlState.ReadingTag)
                Dim Success As Boolean = HandleReadTagRequest(TryCast(NextEvent.Data, ReadTagRequest))
            Case CtrlEventId.CancelReadTag
                Me.SetState(CtrlState.Idle)
                Dim Success As Boolean = ReadTagStop(TryCast(NextEvent.Data, ReadTagRequest))
            Case CtrlEventId.TagRead
                ' TryCast yields Nothing when Data has another type, so the handlers called
                ' here can receive Nothing.
                TagReadDataPreHandling(TryCast(NextEvent.Data, List(Of TagReportData)))

            Case CtrlEventId.KillTag
                Me.SetState(CtrlState.KillingTag)
                Dim Success As Boolean = HandleKillTagRequest(TryCast(NextEvent.Data, KillTagRequest))
            Case CtrlEventId.CancelKillTag
                Me.SetState(CtrlState.Idle)
                Dim Success As Boolean = KillTagStop(TryCast(NextEvent.Data, KillTagRequest))
            Case CtrlEventId.TagKilled
                RaiseEvent TagKilled(Me, TryCast(NextEvent.Data, EPCEncoding), True, Nothing)
            Case CtrlEventId.TagKillFailed
                RaiseEvent TagKilled(Me, Nothing, False, TryCast(NextEvent.Data, String))

            Case CtrlEventId.ReadTagStart
                Me.SetState(CtrlState.ReadingTag)
                HandleReadTagStart(TryCast(NextEvent.Data, ReadTagRequest))
            Case CtrlEventId.TagsRead
                RaiseEvent TagsRead(Me, TryCast(NextEvent.Data, List(Of EPCEncoding)))

            Case CtrlEventId.InventoryStart
                Me.SetState(CtrlState.Inventory)
                Dim Success As Boolean = HandleInventoryStart(TryCast(NextEvent.Data, InventoryRequest))
            Case CtrlEventId.InventoryStop
                ' Unlike the other cases, the handling runs before the state change.
                GetInventoryStopPreHandling()
                Me.SetState(CtrlState.Idle)

            Case CtrlEventId.WriteTagStart
                Me.SetState(CtrlState.WritingTag)
                HandleWriteTagRequest(DirectCast(NextEvent.Data, WriteTagRequest))
            Case CtrlEventId.ReWriteTagStart
                Me.SetState(CtrlState.RewritingTag)
                Dim Success As Boolean = HandleWriteTagRequest(DirectCast(NextEvent.Data, WriteTagRequest))
            Case CtrlEventId.TagWritten
                ' This only queues WriteTagStop; the state change and stop handling run later
                ' in the same drain loop, after TagWritten has been raised.
                Me.StopWriteTag()
                RaiseEvent TagWritten(Me, True, TryCast(NextEvent.Data, EPCEncoding), Nothing)
            Case CtrlEventId.TagWriteFailed
                Me.StopWriteTag()
                RaiseEvent TagWritten(Me, False, Nothing, TryCast(NextEvent.Data, String))

            Case CtrlEventId.RecodeTagStop,
                 CtrlEventId.WriteTagStop,
                 CtrlEventId.ReWriteTagStop
                Me.SetState(CtrlState.Idle)
                WriteTagStopPreHandling()
        End Select
    End Sub
    Protected Sub SetState(ByVal NewState As CtrlState)
        If mCurrentState <> NewState Then
            ' Raised before mCurrentState is updated and only on a real change, so handlers
            ' receive the previous state and still see it as current.
            RaiseEvent StateChanged(Me, mCurrentState)
        End If
        mCurrentState = NewState
    End Sub
    Private Sub ConnectReader()
        ' The state stays CommError for the whole attempt and becomes Idle only after
        ' ConfigureReader succeeds.
        Me.SetState(CtrlState.Faulted)
        Dim Success As Boolean = False
        ' A configured IP address takes precedence over the serial port; with neither set,
        ' Success stays False.
        If Not String.IsNullOrEmpty(mIPAddress) Then
            Success = ConnectReader(mIPAddress)
        ElseIf Not String.IsNullOrEmpty(mPortName) Then
            Success = OpenLlrpConnection(mPortName, mBaudRate)
        End If

        If Not Success Then
            Me.SetState(CtrlState.Faulted)
            ' This blocks the controller thread, so an exit request may take up to 5 seconds
            ' to be noticed.
            Thread.Sleep(5000)
            Exit Sub
        End If

        If Me.ConfigureReader() Then
            mWasConnected = True
            RaiseEvent ConnectionStatusChanged(True)
            Me.SetState(CtrlState.Idle)
        Else
            DisconnectReader()
        End If

    End Sub
    Private Function OpenLlrpConnection(ByVal PortName As String, ByVal BaudRate As Integer) As Boolean
        '// First, instantiate a new LLRPComm object
        If mLLRPComm Is Nothing Then
            mLLRPComm = LLRPComm.CreateLLRPComm
            AddHandler mLLRPComm.OnROAccessReportReceived, AddressOf mLLRPComm_OnROAccessReportReceived
            AddHandler mLLRPComm.OnReaderEventNotification, AddressOf mLLRPComm_OnReaderEventNotification
            AddHandler mLLRPComm.OnKeepAlive, AddressOf mLLRPComm_OnKeepAlive
        Else
            ' An existing link is closed before SerialConnect opens the port again.
            mLLRPComm.Disconnect() '//In case we already have a connection
        End If

        Return mLLRPComm.SerialConnect(PortName, BaudRate)
    End Function
#End Region


End Class
