' Stands in for the maker's RenleTro support library (extension methods).
Imports System.Runtime.CompilerServices

Namespace RenleTro
    Public Module Extensions
        ' Nothing, empty or only white space.
        <Extension>
        Public Function Nully(s As String) As Boolean
            Return String.IsNullOrWhiteSpace(s)
        End Function

        ' "true"/"false" in any case, or a number (non-zero is True); anything else is False.
        <Extension>
        Public Function AsBool(s As String) As Boolean
            Dim b As Boolean, n As Double
            If Boolean.TryParse(If(s, "").Trim(), b) Then Return b
            Return Double.TryParse(s, n) AndAlso n <> 0
        End Function

        ' An empty receiver takes DefaultValue's value instead.
        <Extension>
        Public Function AsBool(s As String, DefaultValue As String) As Boolean
            Return If(s.Nully(), DefaultValue, s).AsBool()
        End Function

        <Extension>
        Public Function Val(s As String) As Integer
            Return CInt(Conversion.Val(s))
        End Function

        <Extension>
        Public Function AsChar(b As Byte) As Char
            Return ChrW(b)
        End Function

        <Extension>
        Public Function ToEnumString(value As [Enum]) As String
            Return value.ToString()
        End Function

        ' Hex digits, two per byte.
        <Extension>
        Public Function AsString(bytes As Byte()) As String
            Return Utility.ArrayEx.AsString(bytes, "X2", "")
        End Function
    End Module
End Namespace
