' Stands in for the maker's RenleTro support library (general utilities).
Imports System.Runtime.CompilerServices

Namespace RenleTro
    Public Module Utility
        Public Function IsEmpty(s As String) As Boolean
            Return String.IsNullOrEmpty(s)
        End Function

        ' A time of day such as "7:30" or "07:30:00".
        Public Function TimeIsValid(s As String) As Boolean
            Dim t As TimeSpan
            Return TimeSpan.TryParse(s, t) AndAlso t >= TimeSpan.Zero AndAlso t.TotalDays < 1
        End Function

        ' Selects every TabPage holding ctrl in its TabControl, then focuses ctrl.
        Public Sub SetFocus(ctrl As Control)
            Dim c As Control = ctrl
            Do While c IsNot Nothing
                If TypeOf c Is TabPage AndAlso TypeOf c.Parent Is TabControl Then DirectCast(c.Parent, TabControl).SelectedTab = DirectCast(c, TabPage)
                c = c.Parent
            Loop
            ctrl.Focus()
        End Sub

        <Extension>
        Public Function GetSubset(Of T)(arr As T(), start As Integer, count As Integer) As T()
            Return ArrayEx.GetSubset(arr, start, count)
        End Function

        Public NotInheritable Class ArrayEx
            Public Shared Function GetSubset(Of T)(arr As T(), start As Integer, count As Integer) As T()
                Dim r(count - 1) As T
                Array.Copy(arr, start, r, 0, count)
                Return r
            End Function

            Public Shared Function Concat(Of T)(a As T(), b As T()) As T()
                Return a.Concat(b).ToArray()
            End Function

            Public Shared Function AsString(bytes As Byte(), format As String, separator As String) As String
                Return String.Join(separator, bytes.Select(Function(x) x.ToString(format)))
            End Function
        End Class
    End Module
End Namespace
