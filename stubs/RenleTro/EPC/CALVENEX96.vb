' Stands in for the maker's CALVENEX96 tag encoding and its ShiftDate. Bit layout (bit 0 = top bit of word 0):
'   0-7 header &HCB | 8-10 filter value | 11-14 process code | 15-48 item number (0..9999999999)
'   49-53 mfr code | 54-58 plant code | 59-63 station id | 64-77 shift date (days since 2020-01-01)
'   78-79 shift number (1..3) | 80-95 serial number. A value that does not fit throws ArgumentOutOfRangeException.
' The item number is trimmed and must be decimal digits; TagDetail gives it back without leading zeros ("0" for zero).
Imports RenleTro.RFID.EPCglobal.TDS

Namespace RenleTro.CabineTRACK
    Public NotInheritable Class ShiftDate
        Private Shared ReadOnly Epoch As New DateTime(2020, 1, 1)

        Public Shared Function ToUInt32(d As DateTime) As UInteger
            Return CUInt((d.Date - Epoch).Days)
        End Function

        Public Shared Function FromUInt32(v As UInteger) As DateTime
            Return Epoch.AddDays(v)
        End Function
    End Class
End Namespace

Namespace RenleTro.CabineTRACK.CALVENEX
    Public Class CALVENEX96
        Inherits EPCEncoding
        Public Const Header As Byte = &HCB
        Public Const SerialNumberMaxValue As UShort = UShort.MaxValue

        Public Enum FilterValues As Byte
            AllOthers = 0
            PointOfSale = 1
            FullCase = 2
            Reserved3 = 3
            InnerPack = 4
            Reserved5 = 5
            UnitLoad = 6
            Component = 7
        End Enum

        Public Enum ProcessCodes As Byte
            NoneSpecified = 0
            WhiteWood = 1
            Stained = 2
            Finished = 3
            Glazed = 4
        End Enum

        Public Sub New(FilterValue As FilterValues, ProcCode As ProcessCodes, ItemNumber As String, MfrCode As Byte, PlantCode As Byte,
                       StationId As Byte, ShiftDate As UInteger, ShiftNum As Byte, SerialNumber As UShort)
            Dim item As ULong
            If Not ULong.TryParse(ItemNumber.Trim(), Globalization.NumberStyles.None, Nothing, item) OrElse item > 9999999999UL Then
                Throw New ArgumentOutOfRangeException("ItemNumber")
            End If
            If ShiftNum < 1 Then Throw New ArgumentOutOfRangeException("ShiftNum")
            SetBits(0, 8, Header, "Header")
            SetBits(8, 3, FilterValue, "FilterValue")
            SetBits(11, 4, ProcCode, "ProcCode")
            SetBits(15, 34, item, "ItemNumber")
            SetBits(49, 5, MfrCode, "MfrCode")
            SetBits(54, 5, PlantCode, "PlantCode")
            SetBits(59, 5, StationId, "StationId")
            SetBits(64, 14, ShiftDate, "ShiftDate")
            SetBits(78, 2, ShiftNum, "ShiftNum")
            SetBits(80, 16, SerialNumber, "SerialNumber")
        End Sub

        Public Sub New(other As CALVENEX96)
            MyBase.New(other)
        End Sub

        Friend Sub New(other As EPCEncoding)
            MyBase.New(other)
        End Sub

        Public ReadOnly Property FilterValue As FilterValues
            Get
                Return CType(GetBits(8, 3), FilterValues)
            End Get
        End Property
        Public ReadOnly Property ProcessCode As ProcessCodes
            Get
                Return CType(GetBits(11, 4), ProcessCodes)
            End Get
        End Property
        Public ReadOnly Property ItemNumber As ULong
            Get
                Return GetBits(15, 34)
            End Get
        End Property
        Public ReadOnly Property MfrCode As Byte
            Get
                Return CByte(GetBits(49, 5))
            End Get
        End Property
        Public ReadOnly Property PlantCode As Byte
            Get
                Return CByte(GetBits(54, 5))
            End Get
        End Property
        Public ReadOnly Property StationId As Byte
            Get
                Return CByte(GetBits(59, 5))
            End Get
        End Property
        Public ReadOnly Property ShiftDate As UInteger
            Get
                Return CUInt(GetBits(64, 14))
            End Get
        End Property
        Public ReadOnly Property ShiftNumber As Byte
            Get
                Return CByte(GetBits(78, 2))
            End Get
        End Property
        Public ReadOnly Property SerialNumber As UShort
            Get
                Return CUShort(GetBits(80, 16))
            End Get
        End Property

        Public ReadOnly Property TagDetail As String
            Get
                Return ItemNumber.ToString()
            End Get
        End Property

        Public ReadOnly Property TagIDStr As String
            Get
                Return EncodingData_HexStr
            End Get
        End Property

        ' e.g. "12345 AllOthers Stained 3.0.0 2024-05-01/1 #42": item, filter, process, mfr.plant.station, shift date/number, serial.
        Public ReadOnly Property CabineTrack96Value As String
            Get
                Return String.Format("{0} {1} {2} {3}.{4}.{5} {6:yyyy-MM-dd}/{7} #{8}", TagDetail, FilterValue, ProcessCode, MfrCode, PlantCode,
                                     StationId, CabineTRACK.ShiftDate.FromUInt32(ShiftDate), ShiftNumber, SerialNumber)
            End Get
        End Property
    End Class
End Namespace
