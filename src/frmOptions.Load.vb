Imports RenleTro.CabineTRACK.CALVENEX

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Calling the base first raises the Load event, so any Load handlers see the controls
        ' before the settings below are applied.
        MyBase.OnLoad(e)
        Dim ctrl As Control
        Dim filterValue As CALVENEX96.FilterValues

        ' Only the direct children of _panelsTabControl are switched; their child controls follow
        ' their parent's Enabled state, and buttons outside the tab control are left as they are.
        For Each ctrl In _panelsTabControl.Controls
            ' The 0/1 view-only flag is compared with a stored integer, so whether view-only mode
            ' enables or disables the tabs depends on that stored value.
            ctrl.Enabled = (If(_viewOnlyMode, 1, 0) = Holders.ResourceBlob.ReadInt(9108))
        Next

        _pendingTabPage = Nothing
        Me.HighlightButton(_generalButton)
        Me.ShowTabForButton(_generalButton)

        'Load Current Options Settings
        LoadOptions()

        ' This runs after LoadOptions, so anything LoadOptions placed in or selected from this
        ' list is cleared.
        _filterValueComboBox.Items.Clear()
        ' Entries are listed in Enum.GetValues order, which sorts by underlying value, and one
        ' name read from resources is left out.
        For Each filterValue In [Enum].GetValues(GetType(CALVENEX96.FilterValues))
            If Not filterValue.ToString().Equals(Holders.ResourceStrings.ReadString(11598)) Then
                ' Each enum value is passed as the single argument to a format string read from
                ' resources.
                _filterValueComboBox.Items.Add(String.Format(Holders.ResourceStrings.ReadString(11601), filterValue))
            End If
        Next

        _formValidator = New RenleTro.Windows.Forms.FormValidator()
        ' The handler is attached before SetupValidation, so it is already in place while
        ' validation is set up.
        AddHandler _formValidator.MovingFocusToControl, AddressOf mValidator_MovingFocusToControl

        SetupValidation()

    End Sub

End Class
