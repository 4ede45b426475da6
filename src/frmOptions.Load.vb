Imports RenleTro.CabineTRACK.CALVENEX

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FirstTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FirstLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents SaveButton2 As System.Windows.Forms.Button
    Friend WithEvents ThirdLabel As System.Windows.Forms.Label
    Friend WithEvents FourthLabel As System.Windows.Forms.Label
    Friend WithEvents FourthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FifthLabel As System.Windows.Forms.Label
    Friend WithEvents CopiesSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents GeneralTabPage As System.Windows.Forms.TabPage
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents SixthLabel As System.Windows.Forms.Label
    Friend WithEvents TrayContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TrayShowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrayFirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TrayExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TraySecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TrayOptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrayThirdSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TrayHelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableLoggingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrinterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PrinterMenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrinterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrinterTabPage As System.Windows.Forms.TabPage
    Friend WithEvents PortTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PrinterPathLabel As System.Windows.Forms.Label
    Friend WithEvents PrinterNameLabel As System.Windows.Forms.Label
    Friend WithEvents PrinterPortLabel As System.Windows.Forms.Label
    Friend WithEvents PaperSizeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FilterLabel As System.Windows.Forms.Label
    Friend WithEvents PrinterBrowseButton As System.Windows.Forms.Button
    Friend WithEvents FilterAddButton As System.Windows.Forms.Button
    Friend WithEvents FilterRemoveButton As System.Windows.Forms.Button
    Friend WithEvents DateTabPage As System.Windows.Forms.TabPage
    Friend WithEvents DateFormatLabel As System.Windows.Forms.Label
    Friend WithEvents StartDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents StartDateLabel As System.Windows.Forms.Label
    Friend WithEvents EndDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndDateLabel As System.Windows.Forms.Label
    Friend WithEvents DefaultDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents AutoStartCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AutoPrintCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BarcodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DateBrowseButton As System.Windows.Forms.Button
    Friend WithEvents FileDialogLabel As System.Windows.Forms.Label
    Friend WithEvents BrowseFileDialog As System.Windows.Forms.OpenFileDialog

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Calling the base first raises the Load event, so any Load handlers see the controls
        ' before the settings below are applied.
        MyBase.OnLoad(e)
        Dim ctrl As Control
        Dim filterValue As CALVENEX96.FilterValues

        ' Only the direct children of MainTabControl are switched; their child controls follow
        ' their parent's Enabled state, and buttons outside the tab control are left as they are.
        For Each ctrl In MainTabControl.Controls
            ' The 0/1 view-only flag is compared with a stored integer, so whether view-only mode
            ' enables or disables the tabs depends on that stored value.
            ctrl.Enabled = (If(_viewOnlyMode, 1, 0) = Holders.ResourceBlob.ReadInt(9108))
        Next

        _pendingTabPage = Nothing
        Me.HighlightButton(ApplyButton)
        Me.ShowTabForButton(ApplyButton)

        'Load Current Options Settings
        LoadOptions()

        ' This runs after LoadOptions, so anything LoadOptions placed in or selected from this
        ' list is cleared.
        PaperSizeComboBox.Items.Clear()
        ' Entries are listed in Enum.GetValues order, which sorts by underlying value, and one
        ' name read from resources is left out.
        For Each filterValue In [Enum].GetValues(GetType(CALVENEX96.FilterValues))
            If Not filterValue.ToString().Equals(Holders.ResourceStrings.ReadString(11598)) Then
                ' Each enum value is passed as the single argument to a format string read from
                ' resources.
                PaperSizeComboBox.Items.Add(String.Format(Holders.ResourceStrings.ReadString(11601), filterValue))
            End If
        Next

        _formValidator = New RenleTro.Windows.Forms.FormValidator()
        ' The handler is attached before SetupValidation, so it is already in place while
        ' validation is set up.
        AddHandler _formValidator.MovingFocusToControl, AddressOf mValidator_MovingFocusToControl

        SetupValidation()

    End Sub

End Class
