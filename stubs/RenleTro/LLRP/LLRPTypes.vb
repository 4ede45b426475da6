' Stands in for the maker's LLRP library: LLRP messages and parameters as plain data holders (numbers as in the LLRP spec).
Imports RenleTro.RFID.EPCglobal.TDS

Namespace RenleTro.RFID.EPCglobal.LLRP
    ''' <summary>
    ''' Only success is named, so any other code that SendMessage parses becomes an unnamed
    ''' StatusCode and LLRPStatus.ToString shows it as a bare number, whereas LLRP names its error
    ''' codes.
    ''' </summary>
    Public Enum StatusCode As UShort
        M_Success = 0
    End Enum
    Public Enum GetReaderConfigRequestedData
        All = 0
        Identification = 1
    End Enum
    Public Enum GetReaderCapabilitiesRequestedData
        All = 0
    End Enum
    Public Enum IdentificationType
        MACAddress = 0
        EPC = 1
    End Enum
    Public Enum ParameterTypes As UShort
        GeneralDeviceCapabilities = 137
        ReceiveSensitivityTableEntry = 139
        LLRPCapabilities = 142
        RegulatoryCapabilities = 143
        UHFBandCapabilities = 144
        TransmitPowerLevelTableEntry = 145
        Identification = 218
        C1G2LLRPCapabilities = 327
    End Enum
    Public Enum NotificationEventType
        ROSpec_Event = 2
    End Enum
    Public Enum ROSpecStartTriggerType
        Immediate = 1
    End Enum
    Public Enum ROSpecStopTriggerType
        Duration = 1
    End Enum
    Public Enum AISpecStopTriggerType
        Duration = 1
    End Enum
    Public Enum ROReportTriggerType
        Upon_N_Tags_Or_End_Of_AISpec = 1
    End Enum
    Public Enum ROSpecState
        Disabled = 0
    End Enum
    Public Enum AccessSpecState
        Disabled = 0
    End Enum
    Public Enum AccessSpecStopTriggerType
        OperationCount = 1
        Operation_Count = 1
    End Enum
    Public Enum AccessReportTriggerType
        End_of_AccessSpec = 1
        [End] = 1
        WhenAccessSpecDone = 1
    End Enum
    Public Enum AirProtocols
        EPCGlobalClass1Gen2 = 1
    End Enum
    Public Enum C1G2MemoryBank
        Reserved = 0
        EPC = 1
        TID = 2
    End Enum
    Public Class LLRPConst
        Public Class READER_EVENT_NOTIFICATION
            Public Enum EventType As UShort
                GPIPulse = 1
            End Enum
        End Class
    End Class

    Public Class LLRPStatus
        Public StatusCode As StatusCode, ErrorDescription As String
        Public Overrides Function ToString() As String
            Return String.Format("{0}: {1}", StatusCode, ErrorDescription)
        End Function
    End Class
    ' A message; a reply (a *_RESPONSE or ERROR_MESSAGE) carries LLRPStatus.
    Public Class Message
        Public LLRPStatus As LLRPStatus
    End Class
    Public Class ERROR_MESSAGE : Inherits Message : End Class
    Public Class SET_READER_CONFIG : Inherits Message
        Public MessageID As UInteger, ResetToFactoryDefault As Boolean, SubParameters As New List(Of Parameter)
    End Class
    Public Class SET_READER_CONFIG_RESPONSE : Inherits Message : End Class
    Public Class RO_ACCESS_REPORT : Inherits Message
        Public TagReportData As New List(Of TagReportData)
    End Class
    Public Class ReaderEventNotificationData : End Class

    ' A parameter; Type is the LLRP type number of the class of the same name in ParameterTypes (0 if none).
    Public Class Parameter
        Public SubParameters As New List(Of Parameter)
        ''' <summary>
        ''' Classes missing from ParameterTypes, such as AntennaConfiguration or ROSpec, get 0
        ''' because TryParse fails, while LLRP gives every parameter its own type number (ROSpec is
        ''' 177).
        ''' </summary>
        Public ReadOnly Property ParameterType As ParameterTypes
            Get
                Dim t As ParameterTypes
                [Enum].TryParse(Me.GetType().Name, t)
                Return t
            End Get
        End Property
        Public ReadOnly Property Type As UShort
            Get
                Return ParameterType
            End Get
        End Property
    End Class
    Public Class Identification : Inherits Parameter
        Public Const TypeNum As UShort = ParameterTypes.Identification
        Public IDType As IdentificationType, ReaderID As Byte()
    End Class
    Public Class GeneralDeviceCapabilities : Inherits Parameter
        Public Const TypeNum As UShort = ParameterTypes.GeneralDeviceCapabilities
        Public DeviceManufacturerName, ModelName As UInteger, ReaderFirmwareVersion As String, MaxNumberOfAntennaSupported As UShort
    End Class
    Public Class ReceiveSensitivityTableEntry : Inherits Parameter
        Public Const TypeNum As UShort = ParameterTypes.ReceiveSensitivityTableEntry
        Public Index As UShort, ReceiveSensitivityValue As Short
    End Class
    Public Class RegulatoryCapabilities : Inherits Parameter
        Public Const TypeNum As UShort = ParameterTypes.RegulatoryCapabilities
    End Class
    Public Class UHFBandCapabilities : Inherits Parameter
        Public Const TypeNum As UShort = ParameterTypes.UHFBandCapabilities
    End Class
    ' TransmitPowerValue is in hundredths of a dBm.
    Public Class TransmitPowerLevelTableEntry : Inherits Parameter
        Public Const TypeNum As UShort = ParameterTypes.TransmitPowerLevelTableEntry
        Public Index As UShort, TransmitPowerValue As Short
    End Class
    Public Class C1G2LLRPCapabilities : Inherits Parameter : End Class

    Public Class ReaderEventNotificationSpec : Inherits Parameter
        Public EventNotificationState As New List(Of EventNotificationState)
    End Class
    Public Class EventNotificationState : Inherits Parameter
        Public EventType As NotificationEventType, NotificationState As Boolean
    End Class
    Public Class AntennaConfiguration : Inherits Parameter
        Public AntennaID As UShort, RFReceiver As New RFReceiver, RFTransmitter As New RFTransmitter
        Public AirProtocolInventoryCommandSettings As New List(Of Parameter)
    End Class
    Public Class RFReceiver : Inherits Parameter
        Public ReceiverSensitivity As UShort
    End Class
    Public Class RFTransmitter : Inherits Parameter
        Public HopTableID, ChannelIndex, TransmitPower As UShort
        Public Sub SetAsTransmitPowerIndex(HopTableID As UShort, ChannelIndex As UShort, TransmitPowerIndex As UShort)
            Me.HopTableID = HopTableID : Me.ChannelIndex = ChannelIndex : TransmitPower = TransmitPowerIndex
        End Sub
    End Class
    Public Class C1G2InventoryCommand : Inherits Parameter
        Public TagInventoryStateAware As Boolean
        Public Sub New(TagInventoryStateAware As Boolean)
            Me.TagInventoryStateAware = TagInventoryStateAware
        End Sub
    End Class
    Public Class C1G2RFControl : Inherits Parameter
        Public ModeIndex, Tari As UShort
        Public Sub New(ModeIndex As UShort, Tari As UShort)
            Me.ModeIndex = ModeIndex : Me.Tari = Tari
        End Sub
    End Class
    Public Class C1G2SingulationControl : Inherits Parameter
        Public Session, TagPopulation As UShort, TagTransitTime As UInteger
        Public Sub New(Session As UShort, TagPopulation As UShort, Optional TagTransitTime As UInteger = 0)
            Me.Session = Session : Me.TagPopulation = TagPopulation : Me.TagTransitTime = TagTransitTime
        End Sub
    End Class
    Public Class C1G2TagInventoryStateAware : Inherits Parameter
        Public Target As Byte, Action As UShort, Value As UInteger
    End Class

    Public Class ROSpec : Inherits Parameter
        Public ROSpecID As UInteger, Priority As Byte, CurrentState As ROSpecState
        Public Sub New(ROSpecID As UInteger, Priority As Byte, CurrentState As ROSpecState)
            Me.ROSpecID = ROSpecID : Me.Priority = Priority : Me.CurrentState = CurrentState
        End Sub
    End Class
    Public Class ROBoundarySpec : Inherits Parameter
        Public ROSpecStartTrigger As ROSpecStartTrigger, ROSpecStopTrigger As ROSpecStopTrigger
    End Class
    Public Class ROSpecStartTrigger : Inherits Parameter
        Public ROSpecStartTriggerType As ROSpecStartTriggerType
        Public Sub New(Type As ROSpecStartTriggerType)
            ROSpecStartTriggerType = Type
        End Sub
    End Class
    Public Class ROSpecStopTrigger : Inherits Parameter
        Public ROSpecStopTriggerType As ROSpecStopTriggerType, DurationTriggerValue As UInteger
        Public Sub New(Type As ROSpecStopTriggerType, Duration_ms As UInteger)
            ROSpecStopTriggerType = Type : DurationTriggerValue = Duration_ms
        End Sub
    End Class
    Public Class AISpec : Inherits Parameter
        Public AntennaIDs As New List(Of UShort)
    End Class
    Public Class AISpecStopTrigger : Inherits Parameter
        Public AISpecStopTriggerType As AISpecStopTriggerType, DurationTrigger As UInteger
        Public Sub New(Type As AISpecStopTriggerType, Duration_ms As UInteger)
            AISpecStopTriggerType = Type : DurationTrigger = Duration_ms
        End Sub
    End Class
    Public Class InventoryParameterSpec : Inherits Parameter
        Public InventoryParameterSpecID As UShort, ProtocolID As AirProtocols
        Public Sub New(ID As UShort, ProtocolID As AirProtocols)
            InventoryParameterSpecID = ID : Me.ProtocolID = ProtocolID
        End Sub
    End Class
    Public Class TagReportContentSelector : Inherits Parameter
        ''' <summary>
        ''' LLRPComm never sends these flags, and TagReportData holds none of the peak RSSI,
        ''' timestamps, channel index or seen count that LLRP lets them switch on.
        ''' </summary>
        Public EnableROSpecID, EnableSpecIndex, EnableInventoryParameterSpecID, EnableAntennaID, EnableChannelIndex, EnablePeakRSSI,
               EnableFirstSeenTimestamp, EnableLastSeenTimestamp, EnableTagSeenCount, EnableAccessSpecID As Boolean
    End Class
    Public Class C1G2EPCMemorySelector : Inherits Parameter
        Public EnableCRC, EnablePCBits As Boolean
        Public Sub New(EnableCRC As Boolean, EnablePCBits As Boolean)
            Me.EnableCRC = EnableCRC : Me.EnablePCBits = EnablePCBits
        End Sub
    End Class
    Public Class ROReportSpec : Inherits Parameter
        Public ROReportTrigger As ROReportTriggerType, N As UShort
        Public Sub New(Trigger As ROReportTriggerType, N As UShort)
            ROReportTrigger = Trigger : Me.N = N
        End Sub
    End Class

    Public Class AccessSpec : Inherits Parameter
        Public AccessSpecID As UInteger, AntennaID As UShort, ProtocolID As AirProtocols, CurrentState As AccessSpecState, ROSpecID As UInteger
        Public Sub New(AccessSpecID As UInteger, AntennaID As UShort, ProtocolID As AirProtocols, CurrentState As AccessSpecState, ROSpecID As UInteger)
            Me.AccessSpecID = AccessSpecID : Me.AntennaID = AntennaID : Me.ProtocolID = ProtocolID : Me.CurrentState = CurrentState : Me.ROSpecID = ROSpecID
        End Sub
    End Class
    Public Class AccessSpecStopTrigger : Inherits Parameter
        Public AccessSpecStopTriggerType As AccessSpecStopTriggerType, OperationCountValue As UShort
        Public Sub New(Type As AccessSpecStopTriggerType, OperationCount As UShort)
            AccessSpecStopTriggerType = Type : OperationCountValue = OperationCount
        End Sub
    End Class
    Public Class AccessCommand : Inherits Parameter : End Class
    Public Class C1G2TagSpec : Inherits Parameter : End Class
    ' TagData is the EPC of the tag to access.
    Public Class C1G2TargetTag : Inherits Parameter
        Public MB As C1G2MemoryBank, Match As Boolean, Pointer, MaskBitCount As UShort, TagMask As Byte(), DataBitCount As UShort, TagData As EPCEncoding
        Public Sub New(MB As C1G2MemoryBank, Match As Boolean, Pointer As UShort, MaskBitCount As UShort, TagMask As Byte(), DataBitCount As UShort, TagData As EPCEncoding)
            Me.MB = MB : Me.Match = Match : Me.Pointer = Pointer : Me.MaskBitCount = MaskBitCount : Me.TagMask = TagMask : Me.DataBitCount = DataBitCount : Me.TagData = TagData
        End Sub
    End Class
    Public Class C1G2Read : Inherits Parameter
        Public OpSpecID As UShort, AccessPassword As UInteger, MB As C1G2MemoryBank, WordPointer, WordCount As UShort
        Public Sub New(OpSpecID As UShort, AccessPassword As UInteger, MB As C1G2MemoryBank, WordPointer As UShort, WordCount As UShort)
            Me.OpSpecID = OpSpecID : Me.AccessPassword = AccessPassword : Me.MB = MB : Me.WordPointer = WordPointer : Me.WordCount = WordCount
        End Sub
    End Class
    Public Class C1G2Write : Inherits Parameter
        Public OpSpecID As UShort, AccessPassword As UInteger, MB As C1G2MemoryBank, WordPointer As UShort, WriteData As List(Of UShort)
        Public Sub New(OpSpecID As UShort, AccessPassword As UInteger, MB As C1G2MemoryBank, WordPointer As UShort, WriteData As List(Of UShort))
            Me.OpSpecID = OpSpecID : Me.AccessPassword = AccessPassword : Me.MB = MB : Me.WordPointer = WordPointer : Me.WriteData = WriteData
        End Sub
    End Class
    Public Class C1G2BlockWrite : Inherits C1G2Write
        Public Sub New(OpSpecID As UShort, AccessPassword As UInteger, MB As C1G2MemoryBank, WordPointer As UShort, WriteData As List(Of UShort))
            MyBase.New(OpSpecID, AccessPassword, MB, WordPointer, WriteData)
        End Sub
    End Class
    Public Class C1G2Kill : Inherits Parameter
        Public OpSpecID As UShort, KillPassword As UInteger
        Public Sub New(OpSpecID As UShort, KillPassword As UInteger)
            Me.OpSpecID = OpSpecID : Me.KillPassword = KillPassword
        End Sub
    End Class
    Public Class AccessReportSpec : Inherits Parameter
        Public AccessReportTrigger As AccessReportTriggerType
        Public Sub New(Trigger As AccessReportTriggerType)
            AccessReportTrigger = Trigger
        End Sub
    End Class

    ' One tag of an RO_ACCESS_REPORT, with the results of the access operations run on it.
    Public Class TagReportData : Inherits Parameter
        Public EPC As EPCEncoding, AntennaID As UShort, AccessSpecID As UInteger, AccessCommandOpSpecResult As New List(Of Parameter)
    End Class
    Public Class C1G2WriteOpSpecResult : Inherits Parameter
        ''' <summary>
        ''' Only two of LLRP's write results are named; memory locked, insufficient power, no
        ''' response and the other codes still arrive through ParseReport, as unnamed values.
        ''' </summary>
        Public Enum Results
            Success = 0
            Tag_Memory_Overrun_Error = 1
        End Enum
        Public Result As Results, OpSpecID, NumWordsWritten As UShort
    End Class
    Public Class C1G2KillOpSpecResult : Inherits Parameter
        ''' <summary>
        ''' Only success is named; LLRP's kill failures, such as a zero kill password or no response
        ''' from the tag, still arrive through ParseReport, as unnamed values.
        ''' </summary>
        Public Enum Results
            Success = 0
        End Enum
        Public Result As Results, OpSpecID As UShort
    End Class

    ' Power levels by table index, in dBm (the reader gives hundredths of a dBm).
    Public Class TransmitPowerTable : Inherits SortedList(Of UShort, Double)
        Public Overloads Sub Add(Index As UShort, Value As Short)
            MyBase.Add(Index, Value / 100.0)
        End Sub
        ' The index of the level nearest dBm (0 while the table is empty).
        Public Function GetIndexOfClosestPostiveDb(dBm As Double) As UShort
            Return Keys.OrderBy(Function(k) Math.Abs(Me(k) - dBm)).FirstOrDefault()
        End Function
        Public Function GetClosestPostiveDb(dBm As Double) As Double
            Return If(Count = 0, dBm, Me(GetIndexOfClosestPostiveDb(dBm)))
        End Function
    End Class
    ' Receive sensitivities by table index, in dBm.
    Public Class ReceiveSensitivityTable : Inherits SortedList(Of UShort, Integer)
        Public Function GetIndexOfClosestPostiveDbm(dBm As Integer) As UShort
            Return Keys.OrderBy(Function(k) Math.Abs(Me(k) - dBm)).FirstOrDefault()
        End Function
        Public Function GetClosestPostiveDbm(dBm As Integer) As Integer
            Return If(Count = 0, dBm, Me(GetIndexOfClosestPostiveDbm(dBm)))
        End Function
    End Class

    Public Module LLRPFactory
        Public Function NewReaderEventNotificationSpec() As ReaderEventNotificationSpec
            Return New ReaderEventNotificationSpec
        End Function
        Public Function NewNotificationStateEvent(EventType As NotificationEventType, State As Boolean) As EventNotificationState
            Return New EventNotificationState With {.EventType = EventType, .NotificationState = State}
        End Function
        Public Function NewAntennaConfiguration(AntennaID As UShort) As AntennaConfiguration
            Return New AntennaConfiguration With {.AntennaID = AntennaID}
        End Function
        Public Function NewReceiveSensitivityValue(Index As UShort) As UShort
            Return Index
        End Function
        Public Function NewC1G2InventoryCommand(StateAware As Boolean) As C1G2InventoryCommand
            Return New C1G2InventoryCommand(StateAware)
        End Function
        Public Function NewC1G2SingulationControl(Session As UShort, TagPopulation As UShort) As C1G2SingulationControl
            Return New C1G2SingulationControl(Session, TagPopulation)
        End Function
        Public Function NewC1G2TagInventoryStateAware(Target As Byte, Action As UShort, Value As UInteger) As C1G2TagInventoryStateAware
            Return New C1G2TagInventoryStateAware With {.Target = Target, .Action = Action, .Value = Value}
        End Function
        Public Function NewSET_READER_CONFIG(MessageID As UInteger, ResetToFactoryDefault As Boolean) As SET_READER_CONFIG
            Return New SET_READER_CONFIG With {.MessageID = MessageID, .ResetToFactoryDefault = ResetToFactoryDefault}
        End Function
        Public Function NewROBoundarySpec() As ROBoundarySpec
            Return New ROBoundarySpec
        End Function
        Public Function NewROSpecStartTrigger(Type As ROSpecStartTriggerType) As ROSpecStartTrigger
            Return New ROSpecStartTrigger(Type)
        End Function
        Public Function NewROSpecStopTrigger(Type As ROSpecStopTriggerType, Duration_ms As UInteger) As ROSpecStopTrigger
            Return New ROSpecStopTrigger(Type, Duration_ms)
        End Function
        Public Function NewAISpecStopTrigger(Type As AISpecStopTriggerType, Duration_ms As UInteger) As AISpecStopTrigger
            Return New AISpecStopTrigger(Type, Duration_ms)
        End Function
        Public Function NewInventoryParameterSpec(ID As UShort, ProtocolID As AirProtocols) As InventoryParameterSpec
            Return New InventoryParameterSpec(ID, ProtocolID)
        End Function
        Public Function NewAISpec() As AISpec
            Return New AISpec
        End Function
        Public Function NewTagReportContentSelector() As TagReportContentSelector
            Return New TagReportContentSelector
        End Function
        Public Function NewC1G2EPCMemorySelector(EnableCRC As Boolean, EnablePCBits As Boolean) As C1G2EPCMemorySelector
            Return New C1G2EPCMemorySelector(EnableCRC, EnablePCBits)
        End Function
        Public Function NewROReportSpec(Trigger As ROReportTriggerType, N As UShort) As ROReportSpec
            Return New ROReportSpec(Trigger, N)
        End Function
        Public Function NewROSpec(ROSpecID As UInteger, Priority As Byte, State As ROSpecState) As ROSpec
            Return New ROSpec(ROSpecID, Priority, State)
        End Function
    End Module
End Namespace

Namespace RenleTro.RFID.Impinj
    Public Enum AccessSpecId As UInteger
        ExclusionPackageTID = 1
    End Enum
End Namespace

Namespace RenleTro.RFID.Impinj.LLRP
    Public Enum ImpinjInventorySearchType
        Dual_Target = 2
    End Enum
    Public Class IMPINJ_ENABLE_EXTENSIONS : Inherits EPCglobal.LLRP.Message
        Public MessageID As UInteger
        Public Sub New(MessageID As UInteger)
            Me.MessageID = MessageID
        End Sub
    End Class
    Public Class IMPINJ_ENABLE_EXTENSIONS_RESPONSE : Inherits EPCglobal.LLRP.Message : End Class
    Public Class ImpinjInventorySearch : Inherits EPCglobal.LLRP.Parameter
        Public InventorySearchMode As ImpinjInventorySearchType
        Public Sub New(Mode As ImpinjInventorySearchType)
            InventorySearchMode = Mode
        End Sub
    End Class
    Public Module ImpinjFactory
        Public Function NewImpInvSearchType(Mode As ImpinjInventorySearchType) As ImpinjInventorySearch
            Return New ImpinjInventorySearch(Mode)
        End Function
    End Module
End Namespace
