' Defines the shared types of an LLRP reader controller: the control event and state enums, the
' request and response objects that move work between threads, the callback delegate signatures,
' and bookkeeping for access specs. Each request that a caller waits on (read, recode, kill) owns
' a ManualResetEvent. The worker signals it through SetComplete, and the caller observes it
' through IsComplete, WaitForComplete or WaitHandle. AntennaControl holds one ReadTagRequest at a
' time between Enable and Disable, and SetTagData delivers a tag into it and completes it.
' AccessSpecManager tracks live access specs by AccessSpecID and hands out the next ID from a
' running counter.
Imports System.Threading
Imports RenleTro.Threading
Imports RenleTro.CabineTRACK.CALVENEX
Imports RenleTro.CabineTRACK.Lordezo
Imports RenleTro.RFID
Imports RenleTro.RFID.EPCglobal
Imports RenleTro.RFID.EPCglobal.LLRP
Imports C1G2 = RenleTro.RFID.EPCglobal.TDS.ISO18000_6C
Imports RenleTro.Logging
Imports RenleTro.CabineTRACK.Utility
Imports Holders

Partial Public Class LLRPControl
    Inherits ThreadManager

    Partial Public Class AntennaControl

        ''' <summary>
        ''' The request and start time are stored before the event is set, so a thread released by
        ''' the event finds them already in place.
        ''' </summary>
        Public Sub Enable(ByVal ReadTagReq As ReadTagRequest)
            mReadTagRequest = ReadTagReq
            mStartReadTime = DateTime.Now
            mEnabledEvent.Set()
        End Sub
        ''' <summary>
        ''' Only the event is reset. The stored request and start time stay as they were until the
        ''' next Enable replaces them.
        ''' </summary>
        Public Sub Disable()
            mEnabledEvent.Reset()
        End Sub
        ''' <summary>
        ''' Calls made while not enabled are ignored. Disable runs first, then the tag is appended
        ''' to the current request and the request is completed, which releases anyone waiting on
        ''' its WaitHandle.
        ''' </summary>
        Public Sub SetTagData(ByVal TagData As EPCglobal.TDS.EPCMemory)
            If IsEnabled Then
                Disable()
                mReadTagRequest.TagDataList.Add(TagData)
                mReadTagRequest.SetComplete()
            End If
        End Sub
    End Class

#Region " Control Events "
    ''' <summary>
    ''' Members number from 0 in declaration order, so inserting a member shifts the numeric value
    ''' of every member after it.
    ''' </summary>
    Public Enum CtrlEventId
        ReadTag
        CancelReadTag
        TagRead
        FinishRecodeStart
        FinishRecodeStop
        RecodeTagStart
        RecodeTagStop
        TagRecoded
        KillTag
        CancelKillTag
        TagKilled
        TagKillFailed
        ReadTagStart
        ReadTagStop
        TagsRead
        InventoryStart
        InventoryStop
        WriteTagStart
        WriteTagStop
        ReWriteTagStart
        ReWriteTagStop
        TagWritten
        TagWriteFailed
        ProcessTimeout
        GetReaderStatus
    End Enum

    ''' <summary>
    ''' Idle is 0. Stopped and Faulted sit after the working states, so their values depend on how
    ''' many working states come before them.
    ''' </summary>
    Public Enum CtrlState
        Idle
        Initializing
        ReadingTag
        FinishRecodingTag
        RecodingTag
        KillingTag
        WritingTag
        RewritingTag
        Inventory
        GetReaderStatus

        Stopped
        Faulted
    End Enum

    Public Class WriteTagRequest
        Public AntennaId As UInt16
        Public TagData As EPCglobal.TDS.EPCEncoding
        Public ReWrite As Boolean
        Public Timeout_ms As UInt32
        ''' <summary>
        ''' TagData is rebuilt through New EPCEncoding rather than storing the caller's reference.
        ''' The other fields are value types and are assigned directly.
        ''' </summary>
        Public Sub New(ByVal AntennaId As UInt16, ByVal TagData As EPCglobal.TDS.EPCEncoding, ByVal ReWrite As Boolean, ByVal Timeout_ms As UInt32)
            ' Save off values
            Me.AntennaId = AntennaId
            Me.TagData = New EPCglobal.TDS.EPCEncoding(TagData)
            Me.ReWrite = ReWrite
            Me.Timeout_ms = Timeout_ms
        End Sub
        ''' <summary>
        ''' Builds a request from an existing one field by field, again rebuilding TagData through
        ''' New EPCEncoding.
        ''' </summary>
        Public Sub New(ByVal NewValue As WriteTagRequest)
            ' Save off values
            Me.AntennaId = NewValue.AntennaId
            Me.TagData = New EPCglobal.TDS.EPCEncoding(NewValue.TagData)
            Me.ReWrite = NewValue.ReWrite
            Me.Timeout_ms = NewValue.Timeout_ms
        End Sub
    End Class
    Public Class InventoryRequest
        Public TagMgr As InventoryTagManager
        Public TagTimeout_ms As Integer
        ''' <summary>
        ''' Each request gets its own new InventoryTagManager, so tags tracked for one inventory run
        ''' are not shared with another.
        ''' </summary>
        Public Sub New(ByVal TagTimeout_ms As Integer)
            ' Set values
            Me.TagMgr = New InventoryTagManager
            Me.TagTimeout_ms = TagTimeout_ms
        End Sub
    End Class
    Public Class ReadTagRequest
        Public AntennaId As Integer
        Public TagDataList As List(Of EPCglobal.TDS.EPCMemory)
        Public DurationTime_ms As UInt32
        Protected mReadCompleteEvent As ManualResetEvent
        ''' <summary>
        ''' Reading this property calls WaitOne with a value from ResourceBlob, so it can block for
        ''' that long. Because the event is manual-reset and never reset here, it returns True on
        ''' every read once SetComplete has run.
        ''' </summary>
        Public ReadOnly Property IsComplete() As Boolean
            Get
                Return mReadCompleteEvent.WaitOne(ResourceBlob.GetConstant(12104))
            End Get
        End Property
        Public ReadOnly Property WaitHandle() As WaitHandle
            Get
                Return mReadCompleteEvent
            End Get
        End Property
        ''' <summary>
        ''' Returns False if the wait times out. Under WaitHandle.WaitOne rules, Timeout.Infinite
        ''' (-1) waits forever and 0 tests the state without blocking.
        ''' </summary>
        Public Function WaitForComplete(ByVal Timeout_ms As Integer) As Boolean
            Return mReadCompleteEvent.WaitOne(Timeout_ms)
        End Function
        Public Sub New(ByVal DurationTime_ms As UInt32)
            ' Save values
            Me.DurationTime_ms = 30000
            ' This overwrites the 30000 assigned just above, so the request always keeps the
            ' caller's value, including 0.
            Me.DurationTime_ms = DurationTime_ms
            ' The list starts empty and is filled by AntennaControl.SetTagData.
            Me.TagDataList = New List(Of EPCglobal.TDS.EPCMemory)

            ' Create thread events
            mReadCompleteEvent = New ManualResetEvent(ResourceBlob.GetConstant(12112) <> 0)
        End Sub
        ''' <summary>
        ''' Sets the manual-reset event. Nothing here resets it, so a request completes once and
        ''' stays complete.
        ''' </summary>
        Public Sub SetComplete()
            mReadCompleteEvent.Set()
        End Sub
    End Class
    Public Class RecodeTagRequest
        Public AntennaId As UInt16
        Public CurrentItemNumber As String
        Public NewItemNumber As String
        Public NewProcessCode As CALVENEX96.ProcessCodes
        Public NumberTagsToRecode As Integer
        Public RecodeFromTag As EPCglobal.TDS.EPCMemory
        Public RecodeToTag As EPCglobal.TDS.EPCMemory
        Protected mRecodeCompleteEvent As ManualResetEvent
        Public ReadOnly Property IsComplete() As Boolean
            Get
                Return mRecodeCompleteEvent.WaitOne(ResourceBlob.GetConstant(12116))
            End Get
        End Property
        Public ReadOnly Property WaitHandle() As WaitHandle
            Get
                Return mRecodeCompleteEvent
            End Get
        End Property
        Public Function WaitForComplete(ByVal Timeout_ms As Integer) As Boolean
            Return mRecodeCompleteEvent.WaitOne(Timeout_ms)
        End Function
        Public Sub New(ByVal AntennaId As UInt16, ByVal CurrentItemNumber As String, ByVal NewItemNumber As String, ByVal NewProcessCode As CALVENEX96.ProcessCodes, ByVal NumberTagsToRecode As Integer)
            ' Save values
            Me.NumberTagsToRecode = -1
            Me.AntennaId = AntennaId
            Me.CurrentItemNumber = CurrentItemNumber
            Me.NewItemNumber = NewItemNumber
            Me.NewProcessCode = NewProcessCode
            ' The -1 assigned above is replaced here, so the request keeps whatever count the
            ' caller passes.
            Me.NumberTagsToRecode = NumberTagsToRecode
            ' Both tags start as Nothing and are filled later by the code that performs the
            ' recode.
            RecodeFromTag = Nothing
            RecodeToTag = Nothing
            ' Create thread event
            mRecodeCompleteEvent = New ManualResetEvent(ResourceBlob.GetConstant(12124) <> 0)
        End Sub
        ''' <summary>
        ''' RecodeFromTag and RecodeToTag are not copied and stay Nothing. The copy also gets its
        ''' own new event, so completing the copy does not complete the source request, and the
        ''' copy's initial state does not follow the source's state.
        ''' </summary>
        Public Sub New(ByVal NewValue As RecodeTagRequest)
            ' Save values
            Me.NumberTagsToRecode = -1
            Me.AntennaId = NewValue.AntennaId
            Me.CurrentItemNumber = NewValue.CurrentItemNumber
            Me.NewItemNumber = NewValue.NewItemNumber
            Me.NewProcessCode = NewValue.NewProcessCode
            Me.NumberTagsToRecode = NewValue.NumberTagsToRecode
            ' Create thread event
            mRecodeCompleteEvent = New ManualResetEvent(ResourceBlob.GetConstant(12124) <> 0)
        End Sub
        Public Sub SetComplete()
            mRecodeCompleteEvent.Set()
        End Sub
    End Class
    ''' <summary>
    ''' The CALVENEX96 tag is rebuilt from the argument instead of keeping the caller's instance.
    ''' </summary>
    Protected Class RecodeTagResponse
        Public CALVENEXTag As CALVENEX96
        ''' <summary>
        ''' The spec ID ties a write result back to the AccessSpec entry that AccessSpecManager
        ''' keeps under the same key.
        ''' </summary>
        Public AccessSpecId As UInt32
        Public WriteOpSpecResult As C1G2WriteOpSpecResult
        Public AntennaId As UInt16
        Public RSSI As SByte
        Public Sub New(ByVal CALVENEXTag As CALVENEX96, ByVal AccessSpecId As UInt32, ByVal WriteOpSpecResult As C1G2WriteOpSpecResult, ByVal AntennaId As UInt16, ByVal RSSI As SByte)
            ' Save values
            Me.CALVENEXTag = New CALVENEX96(CALVENEXTag)
            Me.AccessSpecId = AccessSpecId
            Me.WriteOpSpecResult = WriteOpSpecResult
            Me.AntennaId = AntennaId
            Me.RSSI = RSSI
        End Sub
    End Class
    ''' <summary>
    ''' TagDataList is not created by the constructor, so it stays Nothing until something assigns a
    ''' list.
    ''' </summary>
    Public Class KillTagRequest
        Public AntennaId As Integer
        Public TagToKill As EPCglobal.TDS.EPCEncoding
        Public KillPassword As UInt32
        Public TagDataList As List(Of EPCglobal.TDS.EPCMemory)
        Protected mKillCompleteEvent As ManualResetEvent
        Public ReadOnly Property IsComplete() As Boolean
            Get
                Return mKillCompleteEvent.WaitOne(ResourceBlob.GetConstant(12132))
            End Get
        End Property
        Public ReadOnly Property WaitHandle() As WaitHandle
            Get
                Return mKillCompleteEvent
            End Get
        End Property
        Public Function WaitForComplete(ByVal Timeout_ms As Integer) As Boolean
            Return mKillCompleteEvent.WaitOne(Timeout_ms)
        End Function
        Public Sub New(ByVal AntennaId As Integer, ByVal TagToKill As EPCglobal.TDS.EPCEncoding, ByVal KillPassword As UInt32)
            ' Save values
            Me.AntennaId = AntennaId
            ' Rebuilds the tag through New EPCEncoding instead of keeping the caller's reference.
            Me.TagToKill = New EPCglobal.TDS.EPCEncoding(TagToKill)
            Me.KillPassword = KillPassword

            ' Create thread event
            mKillCompleteEvent = New ManualResetEvent(ResourceBlob.GetConstant(12136) <> 0)
        End Sub
        Public Sub SetComplete()
            mKillCompleteEvent.Set()
        End Sub
    End Class

    ''' <summary>
    ''' In these callback signatures, sender is the LLRPControl raising the callback.
    ''' </summary>
    Public Delegate Sub RFIDTagReadDelegate(ByVal sender As LLRPControl, ByVal CALVENEXTag As CALVENEX96)
    Public Delegate Sub RFIDTagsReadDelegate(ByVal sender As LLRPControl, ByVal TagList As List(Of EPCglobal.TDS.EPCEncoding))
    Public Delegate Sub InventoryTagReadDelegate(ByVal sender As LLRPControl, ByVal Tag As EPCglobal.TDS.EPCEncoding)

    Public Delegate Sub WriteDataResponseDelegate(ByVal sender As LLRPControl, ByVal Status As Boolean, ByVal DataWritten As EPCglobal.TDS.EPCEncoding, ByVal FailedMsg As String)
    Public Delegate Sub RecodeResponseDelegate(ByVal sender As LLRPControl, ByVal Status As Boolean, ByVal TagRec As TagRecord, ByVal FailedMsg As String)
    Public Delegate Sub KillTagResponseDelegate(ByVal sender As LLRPControl, ByVal TagKilled As EPCglobal.TDS.EPCEncoding, ByVal Status As Boolean, ByVal FailedMsg As String)
    Public Delegate Sub RFIDProcessTimeoutDelegate(ByVal sender As LLRPControl)
    Public Delegate Sub FinishActivityDelegate(ByVal sender As LLRPControl, ByVal FinishAct As FinishActivity)
    ''' <summary>
    ''' Unlike the other delegates, this one carries no sender, only the new connection flag.
    ''' </summary>
    Public Delegate Sub ConnectionStatusChangedDelegate(ByVal IsConnected As Boolean)
    Public Delegate Sub StatusChangeDelegate(ByVal sender As LLRPControl, ByVal Status As CtrlState)

#End Region ' Control Events

    ''' <summary>
    ''' Pairs an AccessSpec with a count of responses received for it. The count ends at 0 after
    ''' construction, and the earlier -1 never survives the constructor.
    ''' </summary>
    Public Class FinishSpec
        Public ASpec As AccessSpec
        Public NumResponses As Integer
        Public Sub New(ByVal ASpec As AccessSpec)
            ' Debug variables
            NumResponses = -1

            ' Save off access spec
            Me.ASpec = ASpec

            ' Set values
            NumResponses = 0
        End Sub
        ''' <summary>
        ''' The increment is a plain +=, so a first call takes the count from 0 to 1.
        ''' </summary>
        Public Sub IncrementResponse()
            ' Increment count
            NumResponses += 1
        End Sub
    End Class
    ''' <summary>
    ''' Specs are keyed and sorted by AccessSpecID. Because SortedList.Add throws ArgumentException
    ''' on an existing key, adding the same ID twice fails.
    ''' </summary>
    Protected Class AccessSpecManager
        Inherits SortedList(Of UInt32, FinishSpec)

        ''' <summary>
        ''' The And with &amp;HFFFFFFFFL keeps only the low 32 bits, so CUInt receives a value
        ''' inside UInt32 range.
        ''' </summary>
        Private mCurrentAccessSpecId As UInt32 = CUInt(ResourceBlob.GetConstant(12164) And &HFFFFFFFFL)

        ''' <summary>
        ''' The key comes from the spec's own AccessSpecID, and the stored entry starts with a
        ''' response count of 0.
        ''' </summary>
        Public Overloads Sub Add(ByVal Spec As AccessSpec)
            Me.Add(Spec.AccessSpecID, New FinishSpec(Spec))
        End Sub
        ''' <summary>
        ''' The ContainsKey check makes removing a spec that was never added, or was already
        ''' removed, a no-op.
        ''' </summary>
        Public Sub RemoveAccessSpec(ByVal Spec As AccessSpec)
            ' Remove object
            If Me.ContainsKey(Spec.AccessSpecID) Then
                Me.Remove(Spec.AccessSpecID)
            End If
        End Sub
        ''' <summary>
        ''' If the counter equals one ResourceBlob value, it is first moved to a second value, and
        ''' then a step is added. The returned ID is therefore that second value plus the step,
        ''' never the second value itself. The ID is neither checked against nor added to the list,
        ''' and the += throws OverflowException if it passes UInt32.MaxValue under VB's default
        ''' integer checking.
        ''' </summary>
        Public Function NextAvailableAccessSpecId() As UInt32
            ' Valid start number
            If (mCurrentAccessSpecId = CUInt(ResourceBlob.GetConstant(12152) And &HFFFFFFFFL)) Then
                mCurrentAccessSpecId = CUInt(ResourceBlob.GetConstant(12156) And &HFFFFFFFFL)
            End If
            mCurrentAccessSpecId += CUInt(ResourceBlob.GetConstant(12160) And &HFFFFFFFFL)

            Return mCurrentAccessSpecId
        End Function

    End Class

End Class
