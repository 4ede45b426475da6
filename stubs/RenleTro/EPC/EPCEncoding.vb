' Stands in for the maker's EPC Tag Data Standard classes: a 96-bit EPC held as six 16-bit words (bit 0 = top bit of word 0).
Namespace RenleTro.RFID.EPCglobal.TDS
    Public Class EPCEncoding
        Public ReadOnly Property Data As UShort() = New UShort(5) {}

        Protected Sub New()
        End Sub

        Protected Sub New(hex As String)
            For i = 0 To 5
                Data(i) = Convert.ToUInt16(hex.Substring(4 * i, 4), 16)
            Next
        End Sub

        Public Sub New(other As EPCEncoding)
            Array.Copy(other.Data, Data, 6)
        End Sub

        ' The first six words (missing ones 0), with the header byte set to ColorCode.
        Public Sub New(ColorCode As String, words As UShort())
            Array.Copy(words, Data, Math.Min(6, words.Length))
            Data(0) = (Data(0) And &HFFUS) Or (Convert.ToUInt16(ColorCode, 16) << 8)
        End Sub

        ' A CALVENEX96 or AWC96 when the header byte is theirs, otherwise a plain EPCEncoding.
        Public Shared Function fromHex(hex As String) As EPCEncoding
            Dim e As New EPCEncoding(hex)
            Select Case e.Data(0) >> 8
                Case CabineTRACK.CALVENEX.CALVENEX96.Header : Return New CabineTRACK.CALVENEX.CALVENEX96(e)
                Case CabineTRACK.AWC.AWC96.Header : Return New CabineTRACK.AWC.AWC96(e)
            End Select
            Return e
        End Function

        ' The header byte (top 8 bits) as two hex digits.
        Public ReadOnly Property ColorCode As String
            Get
                Return (Data(0) >> 8).ToString("X2")
            End Get
        End Property

        Public Function ToWords() As UShort()
            Return CType(Data.Clone(), UShort())
        End Function

        Public Function ToWordArray() As UShort()
            Return ToWords()
        End Function

        Public ReadOnly Property EncodingData_HexStr As String
            Get
                Return String.Concat(Data.Select(Function(w) w.ToString("X4")))
            End Get
        End Property

        Public ReadOnly Property AsHexString As String
            Get
                Return EncodingData_HexStr
            End Get
        End Property

        Public ReadOnly Property EPC96 As EPCEncoding
            Get
                Return New EPCEncoding(Me)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return EncodingData_HexStr
        End Function

        Protected Function GetBits(pos As Integer, len As Integer) As ULong
            Dim v As ULong = 0
            For i = pos To pos + len - 1
                v = (v << 1) Or ((Data(i \ 16) >> (15 - i Mod 16)) And 1UL)
            Next
            Return v
        End Function

        Protected Sub SetBits(pos As Integer, len As Integer, v As ULong, name As String)
            If v >= (1UL << len) Then Throw New ArgumentOutOfRangeException(name)
            For i = pos + len - 1 To pos Step -1
                Dim m As UShort = CUShort(1 << (15 - i Mod 16))
                Data(i \ 16) = If((v And 1UL) = 1UL, Data(i \ 16) Or m, Data(i \ 16) And Not m)
                v >>= 1
            Next
        End Sub
    End Class

    ' A read of tag memory: the words read.
    Public Class EPCMemory
        Public ReadOnly Words As UShort()
        Public Sub New(words As UShort())
            Me.Words = words
        End Sub
    End Class

    Public NotInheritable Class ISO18000_6C
    End Class
End Namespace

Namespace RenleTro
    Public NotInheritable Class EPCglobal
        ' The id's low bitLength bits, padded to 96, as GID-96 (8 header, 28 manager, 24 class, 36 serial): "manager.class.serial".
        Public Shared Function GetReadableGID(hexId As String, bitLength As Integer) As String
            Dim h = Right(New String("0"c, 24) & hexId, bitLength \ 4).PadLeft(24, "0"c)
            Return String.Format("{0}.{1}.{2}", Convert.ToUInt64(h.Substring(2, 7), 16), Convert.ToUInt64(h.Substring(9, 6), 16), Convert.ToUInt64(h.Substring(15, 9), 16))
        End Function
    End Class
End Namespace
