' Stands in for the maker's AWC96 tag encoding: a 96-bit EPC whose header byte is &HAC.
Imports RenleTro.RFID.EPCglobal.TDS

Namespace RenleTro.CabineTRACK.AWC
    Public Class AWC96
        Inherits EPCEncoding
        Public Const Header As Byte = &HAC

        Public Sub New(hex As String)
            MyBase.New(hex)
        End Sub

        Public Sub New(other As EPCEncoding)
            MyBase.New(other)
        End Sub
    End Class
End Namespace
