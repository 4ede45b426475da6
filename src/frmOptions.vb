' The options dialog's designer part declares the dialog's controls, takes a view-only flag in its
' constructor and releases the designer's component container on disposal. The constructor builds
' every control through InitializeComponent before it touches any of them, then stores the flag
' and disables the OK button when the flag is set. The flag overrides the value _viewOnlyMode got
' from its field initializer, so the constructor argument decides the mode. The WithEvents fields
' let handler methods attach to these controls through Handles clauses, and Dispose frees the
' container only on an explicit dispose before handing control to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is WithEvents, so any method whose Handles clause names the field is
    ''' attached when the field is assigned, and reassigning the field moves those handlers to the
    ''' new control.
    ''' </summary>
    Friend WithEvents _optionNameLabel As System.Windows.Forms.Label
    Friend WithEvents _separatorLabel As System.Windows.Forms.Label
    Friend WithEvents _okButton As System.Windows.Forms.Button
    Friend WithEvents _cancelButton As System.Windows.Forms.Button
    Friend WithEvents _enableEmailNotificationsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _smtpServerNameLabel As System.Windows.Forms.Label
    Friend WithEvents _smtpServerNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _fromAddressLabel As System.Windows.Forms.Label
    Friend WithEvents _fromAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _toAddressLabel As System.Windows.Forms.Label
    Friend WithEvents _toAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _subjectLabel As System.Windows.Forms.Label
    Friend WithEvents _subjectTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _sendTestEmailButton As System.Windows.Forms.Button
    Friend WithEvents _sqlConnectionStringLabel As System.Windows.Forms.Label
    Friend WithEvents _sqlConnectionStringTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _sqlTestButton As System.Windows.Forms.Button
    Friend WithEvents _testConnectionButton As System.Windows.Forms.Button
    Friend WithEvents _speedwayIpAddressLabel As System.Windows.Forms.Label
    Friend WithEvents _hostIpAddressLabel As System.Windows.Forms.Label
    Friend WithEvents _hostIpAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _stationNameLabel As System.Windows.Forms.Label
    Friend WithEvents _stationNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _rg900InfoLabel As System.Windows.Forms.Label
    Friend WithEvents _rg900StatusLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' This is the first password-change group: the current password, the new password typed twice
    ''' and a button to apply it. A parallel second group starts at _password2CurrentTextBox.
    ''' </summary>
    Friend WithEvents _newPassword1Label As System.Windows.Forms.Label
    Friend WithEvents _newPassword1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents _newPassword2Label As System.Windows.Forms.Label
    Friend WithEvents _newPassword2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents _setNewPasswordButton As System.Windows.Forms.Button
    Friend WithEvents _currentPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents _currentPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _rg900PowerLabel As System.Windows.Forms.Label
    Friend WithEvents _rfidPowerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _rg900PowerUomLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The tab control holds one page per settings area: general, xPortal, security, database,
    ''' e-mail notification, Zebra, tag data and shifts. The buttons in _menuTableLayoutPanel are
    ''' declared alongside them under matching names.
    ''' </summary>
    Friend WithEvents _panelsTabControl As System.Windows.Forms.TabControl
    Friend WithEvents _generalTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _xPortalTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _securityTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _databaseTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _emailNotificationTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _downActivityTimeoutButton As System.Windows.Forms.Button
    Friend WithEvents _upActivityTimeoutButton As System.Windows.Forms.Button
    Friend WithEvents _label1 As System.Windows.Forms.Label
    Friend WithEvents _menuTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _xPortalButton As System.Windows.Forms.Button
    Friend WithEvents _generalButton As System.Windows.Forms.Button
    Friend WithEvents _speedwayIpAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _databaseButton As System.Windows.Forms.Button
    Friend WithEvents _rfidPingButton As System.Windows.Forms.Button
    Friend WithEvents _groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents _groupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' This second password group mirrors the first one field for field: current password, new
    ''' password twice, and its own set button.
    ''' </summary>
    Friend WithEvents _password2CurrentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _password2New1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents _label3 As System.Windows.Forms.Label
    Friend WithEvents _password2New2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents _label5 As System.Windows.Forms.Label
    Friend WithEvents _setNewPassword2Button As System.Windows.Forms.Button
    Friend WithEvents _label4 As System.Windows.Forms.Label
    Friend WithEvents _label2 As System.Windows.Forms.Label
    Friend WithEvents _rxSensitivityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' Scan time uses a DevExpress SpinEdit instead of a standard Windows Forms control, so its
    ''' value and limits are read through that library's editor properties.
    ''' </summary>
    Friend WithEvents _scanTimeSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents _zebraTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _zebraButton As System.Windows.Forms.Button
    Friend WithEvents _label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' The context menu lists finish choices (white wood, stained, finished, glazed) and an
    ''' insert-panel item, with a ToolStripSeparator between neighbouring items.
    ''' </summary>
    Friend WithEvents _menuContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _whiteWoodMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _stainedMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _finishedMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _glazedMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _palletIdMandatoryCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _zebraPrinterPortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _toolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _insertPanelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _tagDataTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _mfrCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _stationIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _plantCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _stationIdLabel As System.Windows.Forms.Label
    Friend WithEvents _plantCodeLabel As System.Windows.Forms.Label
    Friend WithEvents _mfrCodeLabel As System.Windows.Forms.Label
    Friend WithEvents _filterValueComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _filterValueLabel As System.Windows.Forms.Label
    Friend WithEvents _securityButton As System.Windows.Forms.Button
    Friend WithEvents _tagDataButton As System.Windows.Forms.Button
    Friend WithEvents _shiftsButton As System.Windows.Forms.Button
    Friend WithEvents _shiftsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _shift1StartTimeLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Three DateTimePickers hold one start time for each shift.
    ''' </summary>
    Friend WithEvents _shift1StartTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _shift2StartTimeLabel As System.Windows.Forms.Label
    Friend WithEvents _shift2StartTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _shift3StartTimeLabel As System.Windows.Forms.Label
    Friend WithEvents _shift3StartTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _umiLabelsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _runInSaModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _fileLocationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _ofdButton As System.Windows.Forms.Button
    Friend WithEvents _label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' This open-file dialog is declared next to _ofdButton and _fileLocationTextBox, which hold
    ''' the chosen file's location.
    ''' </summary>
    Friend WithEvents _ofdItemNumbersDialog As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Form already has a Boolean HelpButton property. Shadows hides it inside this class, so the
    ''' name HelpButton here means this Button and not the form's title-bar help setting.
    ''' </summary>
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button

    ''' <summary>
    ''' Pointer to the UHF Reader component.
    ''' </summary>
    Protected mReaderCtrl As LLRPControl
    Private _pendingTabPage As Windows.Forms.TabPage = Nothing
    ''' <summary>
    ''' In Visual Basic this initializer runs before the constructor body, so OptionsReadOnly is
    ''' still called on the default frmEnterPassword instance from My.Forms, which is created if it
    ''' does not exist yet. The constructor then overwrites the result with its ViewOnly argument.
    ''' </summary>
    Private _viewOnlyMode As Boolean = My.Forms.frmEnterPassword.OptionsReadOnly()


    Private _formValidator As RenleTro.Windows.Forms.FormValidator

    Private _expectedText As String = ""

    ''' <summary>
    ''' ViewOnly decides whether the dialog can commit changes. Passing True leaves every control
    ''' shown but turns off the OK button.
    ''' </summary>
    Public Sub New(ByVal ViewOnly As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _viewOnlyMode = ViewOnly
        ' This must follow InitializeComponent, because _okButton is Nothing until the designer
        ' code creates it. Setting it earlier would throw a NullReferenceException.
        _okButton.Enabled = Not ViewOnly

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when the call comes from the finalizer. In that case other managed
        ' objects may already be finalized, so the container is left alone and only the base class
        ' runs.
        If disposing Then
            ' The container may never have been created if no component was registered with it, so
            ' it is checked for Nothing before Dispose is called.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' This runs whether or not disposing is True, so the base Form always releases its own
        ' window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
