' Stands in for the maker's Lordezo host library: observations, item records and the host look-ups.
Imports RenleTro.CabineTRACK.AWC

Namespace RenleTro.CabineTRACK.Lordezo
    Public Class TagObservation
        Public Enum ObservationType
            Unknown = 0
            AWCTagObserved = 1
            CALVENEXTagObserved = 2
            PalletScanned = 3
        End Enum

        Public Property Timestamp As DateTime
        Public Property ObsType As ObservationType
        Public Property ReaderId As Integer
        Public Property Antenna As Integer
        Public Property Tag As AWC96
        Public Property GroupId As String

        ' The tag's EPC as 24 hex digits; setting it sets Tag.
        Public Property TagId As String
            Get
                Return Tag?.EncodingData_HexStr
            End Get
            Set(value As String)
                Tag = New AWC96(value)
            End Set
        End Property

        Public Function Clone() As TagObservation
            Dim c = CType(MemberwiseClone(), TagObservation)
            If Tag IsNot Nothing Then c.Tag = New AWC96(Tag)
            Return c
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("{0:o} {1} reader {2} antenna {3} tag {4} group {5}", Timestamp, ObsType, ReaderId, Antenna, TagId, GroupId)
        End Function
    End Class

    Public Class RFIDItemBaseRecord
        Public Property ItemBase As String
        Public Property Description As String
        Public Sub New()
        End Sub
    End Class

    Public Class PaintedItemRecord
        Public Property ComponentItemBase As String
        Public Property ParentItemBase As String
    End Class

    ' An item's process code: 0-4 as CALVENEX96.ProcessCodes; NoOverride (15) marks an item that must not be
    ' labelled; Unknown (255) stands before a look-up.
    Public Enum EncodedTagProcessCode As Byte
        NoneSpecified = 0
        WhiteWood = 1
        Stained = 2
        Finished = 3
        Glazed = 4
        NoOverride = 15
        Unknown = 255
    End Enum

    Public Module HostRecords
        ' All item bases the host knows (one per base, with the base description). IsComplete is True when the
        ' host sent its whole list; LastUpdated is when it was received.
        Public Function GetAllItemBaseRecords(hc As HostControl, ByRef Records As List(Of RFIDItemBaseRecord), ByRef IsComplete As Boolean, ByRef LastUpdated As DateTime) As Boolean
            IsComplete = False
            If hc Is Nothing Then Return False
            Dim lines = hc.Request("BASES")
            If lines Is Nothing Then Return False
            Records = lines.Select(Function(l) l.Split(ControlChars.Tab)).Select(Function(f) New RFIDItemBaseRecord With {.ItemBase = f(1), .Description = f(2)}).ToList()
            IsComplete = True
            LastUpdated = DateTime.Now
            Return True
        End Function

        ' One item: Record holds its base and its own description, ProcessCode its process code.
        Public Function GetItemRecordByCode(hc As HostControl, ItemNumber As String, ByRef Record As RFIDItemBaseRecord, Optional ByRef ProcessCode As Byte = 0) As Boolean
            If hc Is Nothing Then Return False
            Dim lines = hc.Request("ITEM" & vbTab & ItemNumber)
            If lines Is Nothing OrElse lines.Count = 0 Then Return False
            Dim f = lines(0).Split(ControlChars.Tab)
            Record = New RFIDItemBaseRecord With {.ItemBase = f(1), .Description = f(2)}
            ProcessCode = Byte.Parse(f(3))
            Return True
        End Function
    End Module
End Namespace
