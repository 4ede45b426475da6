' Keeps the typed entry as a string in _Data and mirrors it into LblDisplay, which shows a
' resource string instead when the entry is empty. The button MouseUp handlers change the entry
' only through the Data property, so the label is refreshed with each change. The AllowNegatives
' and AllowDecimals setters show or hide their buttons and also rewrite the current entry when an
' option is turned off.
Imports Holders

Public Class NumberPad

    Private _Data As String = ""
    ''' <summary>
    ''' The starting flags come from stored integers, and any nonzero value turns the option on.
    ''' </summary>
    Private _AllowNegatives As Boolean = ResourceBlob.ReadInt(12860) <> 0
    Private _AllowDecimals As Boolean = ResourceBlob.ReadInt(12864) <> 0

    Public Property Data() As String
        Get
            Return _Data
        End Get
        Set(ByVal value As String)
            _Data = value
            If value = "" Then
                ' _Data stays empty here; only the label gets the substitute string.
                LblDisplay.Text = ResourceStrings.ReadString(4196)
            Else
                LblDisplay.Text = value
            End If
        End Set
    End Property

    Public Property AllowNegatives() As Boolean
        Get
            Return _AllowNegatives
        End Get
        Set(ByVal value As Boolean)
            _AllowNegatives = value
            BtnNegative.Visible = value
            ' Turning the option off removes every occurrence of the string that BtnNegative
            ' toggles, wherever it sits.
            If Data.Contains(ResourceStrings.ReadString(14243)) And value = False Then
                Data = Data.Replace(ResourceStrings.ReadString(14243), "")
            End If
        End Set
    End Property

    Public Property AllowDecimals() As Boolean
        Get
            Return _AllowDecimals
        End Get
        Set(ByVal value As Boolean)
            _AllowDecimals = value
            BtnDecimal.Visible = value
            If Data.Contains(ResourceStrings.ReadString(6017)) And value = False Then
                ' Text that is not numeric becomes 0 before rounding, so turning decimals off can
                ' replace the whole entry; the rounding digit count is read from stored data.
                Data = Math.Round(If(IsNumeric(Data), CDbl(Data), 0), ResourceBlob.ReadInt(12828)).ToString()
            End If
        End Set
    End Property

    Public Sub NumericMouseUp(ByVal sender As Object, ByVal e As EventArgs) Handles Btn0.MouseUp, Btn9.MouseUp, Btn8.MouseUp, Btn7.MouseUp, Btn6.MouseUp, Btn5.MouseUp, Btn4.MouseUp, Btn3.MouseUp, Btn2.MouseUp, Btn1.MouseUp
        Dim mySender As Button = TryCast(sender, Button)
        If mySender IsNot Nothing Then
            If mySender Is Btn0 Then
                ' This is the same string the label shows for an empty entry.
                If _Data = ResourceStrings.ReadString(4196) Then
                    Return
                End If
            End If
            ' Each digit button appends its own Tag text, so the Tag decides which digit is
            ' entered.
            Data = Data & CStr(mySender.Tag)
        End If
    End Sub

    Private Sub BtnClear_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BtnClear.MouseUp
        Data = ""
    End Sub

    Private Sub BtnBksp_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BtnBksp.MouseUp
        ' The threshold and substring bounds come from stored integers, and an entry at or below
        ' the threshold is cleared outright.
        If Data.Length <= ResourceBlob.ReadInt(12840) Then
            Data = ""
        Else
            Data = Data.Substring(ResourceBlob.ReadInt(12844), Data.Length - ResourceBlob.ReadInt(12848))
        End If
    End Sub

    Private Sub BtnDecimal_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BtnDecimal.MouseUp
        ' This handler never appends a second copy of the decimal string.
        If Not Data.Contains(ResourceStrings.ReadString(6017)) Then
            Data = Data & ResourceStrings.ReadString(6017)
        End If
    End Sub

    Private Sub BtnNegative_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BtnNegative.MouseUp
        If Not Data.Contains(ResourceStrings.ReadString(14243)) Then
            Data = ResourceStrings.ReadString(14243) & Data
        Else
            ' When the string is already present, a span of stored length is removed at a stored
            ' offset.
            Data = Data.Remove(ResourceBlob.ReadInt(12852), ResourceBlob.ReadInt(12856))
        End If
    End Sub

End Class
