' Stands in for the maker's RenleTro support library (form input validator).
Namespace RenleTro.Windows.Forms
    ' Checks bound controls whenever their text changes and marks invalid ones with a MistyRose back colour.
    Public Class FormValidator
        Public Delegate Sub ControlValidatedDelegate(ctrl As Control, IsValid As Boolean)
        Public Delegate Sub MovingFocusToControlDelegate(ctrl As Control)
        Public Delegate Function CustomValidator(ctrl As Control) As Boolean
        Public Event ControlValidated As ControlValidatedDelegate
        Public Event MovingFocusToControl As MovingFocusToControlDelegate

        Private ReadOnly mRules As New Dictionary(Of Control, Func(Of String, Boolean))
        Private ReadOnly mValid As New Dictionary(Of Control, Boolean)
        Private ReadOnly mBackColors As New Dictionary(Of Control, Color)

        ' Required: the text must not be empty.
        Public Sub SetBinding(ctrl As Control, Value As String)
            Bind(ctrl, Value, Function(s) s.Trim() <> "")
        End Sub

        ' Value Nothing leaves the text as it is.
        Public Sub SetBinding(ctrl As Control, Value As String, Validator As CustomValidator, Required As Boolean)
            Bind(ctrl, Value, Function(s) (Not Required OrElse s.Trim() <> "") AndAlso Validator(ctrl))
        End Sub

        ' A whole number in [Min, Max]; empty text passes only when AllowEmpty and not Required (same for the Double form).
        Public Sub SetBinding(ctrl As Control, Value As UInteger, Min As UInteger, Max As UInteger, Required As Boolean, AllowEmpty As Boolean)
            BindNumber(ctrl, Value.ToString(), Min, Max, 0, Required, AllowEmpty)
        End Sub

        Public Sub SetBinding(ctrl As Control, Value As Integer, Min As Integer, Max As Integer, Required As Boolean, AllowEmpty As Boolean)
            BindNumber(ctrl, Value.ToString(), Min, Max, 0, Required, AllowEmpty)
        End Sub

        ' A number in [Min, Max] with at most Decimals decimal places.
        Public Sub SetBinding(ctrl As Control, Value As Double, Min As Double, Max As Double, Decimals As Integer, Required As Boolean, AllowEmpty As Boolean)
            BindNumber(ctrl, Value.ToString("F" & Decimals), Min, Max, Decimals, Required, AllowEmpty)
        End Sub

        ' The text must match the Regex Pattern; empty text passes only when not Required.
        Public Sub SetBinding(ctrl As Control, Value As String, Pattern As String, Required As Boolean)
            Bind(ctrl, Value, Function(s) If(s = "", Not Required, Text.RegularExpressions.Regex.IsMatch(s, Pattern)))
        End Sub

        Private Sub BindNumber(ctrl As Control, Value As String, Min As Double, Max As Double, Decimals As Integer, Required As Boolean, AllowEmpty As Boolean)
            Bind(ctrl, Value, Function(s)
                                  Dim d As Double
                                  If s.Trim() = "" Then Return AllowEmpty AndAlso Not Required
                                  Return Double.TryParse(s, d) AndAlso d >= Min AndAlso d <= Max AndAlso Math.Round(d, Decimals) = d
                              End Function)
        End Sub

        Private Sub Bind(ctrl As Control, Value As String, rule As Func(Of String, Boolean))
            RemoveBinding(ctrl)
            If Value IsNot Nothing Then ctrl.Text = Value
            mRules(ctrl) = rule
            mBackColors(ctrl) = ctrl.BackColor
            AddHandler ctrl.TextChanged, AddressOf OnTextChanged
            Validate(ctrl)
        End Sub

        Public Sub RemoveBinding(ctrl As Control)
            If Not mRules.ContainsKey(ctrl) Then Return
            RemoveHandler ctrl.TextChanged, AddressOf OnTextChanged
            ctrl.BackColor = mBackColors(ctrl)
            mRules.Remove(ctrl)
            mValid.Remove(ctrl)
            mBackColors.Remove(ctrl)
        End Sub

        Private Sub OnTextChanged(sender As Object, e As EventArgs)
            Validate(DirectCast(sender, Control))
        End Sub

        Public Function Validate(ctrl As Control) As Boolean
            Dim ok As Boolean = mRules(ctrl)(ctrl.Text)
            mValid(ctrl) = ok
            ctrl.BackColor = If(ok, mBackColors(ctrl), Color.MistyRose)
            RaiseEvent ControlValidated(ctrl, ok)
            Return ok
        End Function

        Public ReadOnly Property IsValid As Boolean
            Get
                Return mValid.Values.All(Function(v) v)
            End Get
        End Property

        ' The print buttons may be shown enabled only while every bound control is valid.
        Public ReadOnly Property PrintButtonsDisplay As Boolean
            Get
                Return IsValid
            End Get
        End Property

        ' ctrl's trimmed text is non-empty and its rule holds; otherwise focus moves to ctrl.
        Public Function ValidateNonEmptyText(ctrl As Control) As Boolean
            If Validate(ctrl) AndAlso ctrl.Text.Trim() <> "" Then Return True
            RaiseEvent MovingFocusToControl(ctrl)
            ctrl.Focus()
            Return False
        End Function
    End Class
End Namespace
