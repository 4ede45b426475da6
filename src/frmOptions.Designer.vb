Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._optionNameLabel = New System.Windows.Forms.Label()
        Me._separatorLabel = New System.Windows.Forms.Label()
        Me._menuTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me._generalButton = New System.Windows.Forms.Button()
        Me._xPortalButton = New System.Windows.Forms.Button()
        Me._databaseButton = New System.Windows.Forms.Button()
        Me._zebraButton = New System.Windows.Forms.Button()
        Me._tagDataButton = New System.Windows.Forms.Button()
        Me._shiftsButton = New System.Windows.Forms.Button()
        Me._securityButton = New System.Windows.Forms.Button()
        Me._panelsTabControl = New System.Windows.Forms.TabControl()
        Me._generalTabPage = New System.Windows.Forms.TabPage()
        Me._xPortalTabPage = New System.Windows.Forms.TabPage()
        Me._databaseTabPage = New System.Windows.Forms.TabPage()
        Me._zebraTabPage = New System.Windows.Forms.TabPage()
        Me._tagDataTabPage = New System.Windows.Forms.TabPage()
        Me._shiftsTabPage = New System.Windows.Forms.TabPage()
        Me._securityTabPage = New System.Windows.Forms.TabPage()
        Me._emailNotificationTabPage = New System.Windows.Forms.TabPage()
        Me._hostIpAddressLabel = New System.Windows.Forms.Label()
        Me._hostIpAddressTextBox = New System.Windows.Forms.TextBox()
        Me._stationNameLabel = New System.Windows.Forms.Label()
        Me._stationNameTextBox = New System.Windows.Forms.TextBox()
        Me._label1 = New System.Windows.Forms.Label()
        Me._downActivityTimeoutButton = New System.Windows.Forms.Button()
        Me._scanTimeSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me._upActivityTimeoutButton = New System.Windows.Forms.Button()
        Me._palletIdMandatoryCheckBox = New System.Windows.Forms.CheckBox()
        Me._runInSaModeCheckBox = New System.Windows.Forms.CheckBox()
        Me._label7 = New System.Windows.Forms.Label()
        Me._fileLocationTextBox = New System.Windows.Forms.TextBox()
        Me._ofdButton = New System.Windows.Forms.Button()
        Me._speedwayIpAddressLabel = New System.Windows.Forms.Label()
        Me._speedwayIpAddressTextBox = New System.Windows.Forms.TextBox()
        Me._rfidPingButton = New System.Windows.Forms.Button()
        Me._rg900PowerLabel = New System.Windows.Forms.Label()
        Me._rfidPowerTextBox = New System.Windows.Forms.TextBox()
        Me._rg900PowerUomLabel = New System.Windows.Forms.Label()
        Me._label2 = New System.Windows.Forms.Label()
        Me._rxSensitivityTextBox = New System.Windows.Forms.TextBox()
        Me._label6 = New System.Windows.Forms.Label()
        Me._sqlConnectionStringLabel = New System.Windows.Forms.Label()
        Me._sqlConnectionStringTextBox = New System.Windows.Forms.TextBox()
        Me._sqlTestButton = New System.Windows.Forms.Button()
        Me._label8 = New System.Windows.Forms.Label()
        Me._zebraPrinterPortComboBox = New System.Windows.Forms.ComboBox()
        Me._mfrCodeLabel = New System.Windows.Forms.Label()
        Me._mfrCodeTextBox = New System.Windows.Forms.TextBox()
        Me._plantCodeLabel = New System.Windows.Forms.Label()
        Me._plantCodeTextBox = New System.Windows.Forms.TextBox()
        Me._stationIdLabel = New System.Windows.Forms.Label()
        Me._stationIdTextBox = New System.Windows.Forms.TextBox()
        Me._filterValueLabel = New System.Windows.Forms.Label()
        Me._filterValueComboBox = New System.Windows.Forms.ComboBox()
        Me._umiLabelsCheckBox = New System.Windows.Forms.CheckBox()
        Me._shift1StartTimeLabel = New System.Windows.Forms.Label()
        Me._shift1StartTimePicker = New System.Windows.Forms.DateTimePicker()
        Me._shift2StartTimeLabel = New System.Windows.Forms.Label()
        Me._shift2StartTimePicker = New System.Windows.Forms.DateTimePicker()
        Me._shift3StartTimeLabel = New System.Windows.Forms.Label()
        Me._shift3StartTimePicker = New System.Windows.Forms.DateTimePicker()
        Me._currentPasswordLabel = New System.Windows.Forms.Label()
        Me._currentPasswordTextBox = New System.Windows.Forms.TextBox()
        Me._newPassword1Label = New System.Windows.Forms.Label()
        Me._newPassword1TextBox = New System.Windows.Forms.TextBox()
        Me._newPassword2Label = New System.Windows.Forms.Label()
        Me._newPassword2TextBox = New System.Windows.Forms.TextBox()
        Me._setNewPasswordButton = New System.Windows.Forms.Button()
        Me._okButton = New System.Windows.Forms.Button()
        Me._cancelButton = New System.Windows.Forms.Button()
        Me._ofdItemNumbersDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        '_optionNameLabel
        '
        Me._optionNameLabel.Name = "_optionNameLabel"
        Me._optionNameLabel.Location = New System.Drawing.Point(150, 8)
        Me._optionNameLabel.Size = New System.Drawing.Size(560, 24)
        Me._optionNameLabel.Font = New System.Drawing.Font(Me.Font.FontFamily, 12.0!, System.Drawing.FontStyle.Bold)
        '
        '_separatorLabel
        '
        Me._separatorLabel.Name = "_separatorLabel"
        Me._separatorLabel.Location = New System.Drawing.Point(150, 34)
        Me._separatorLabel.Size = New System.Drawing.Size(560, 2)
        Me._separatorLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        '_menuTableLayoutPanel
        '
        Me._menuTableLayoutPanel.Name = "_menuTableLayoutPanel"
        Me._menuTableLayoutPanel.Location = New System.Drawing.Point(8, 8)
        Me._menuTableLayoutPanel.Size = New System.Drawing.Size(134, 420)
        Me._menuTableLayoutPanel.ColumnCount = 1
        Me._menuTableLayoutPanel.RowCount = 7
        '
        '_generalButton
        '
        Me._generalButton.Size = New System.Drawing.Size(126, 50)
        Me._generalButton.Text = "General"
        Me._generalButton.Name = "btnGeneral"
        Me._menuTableLayoutPanel.Controls.Add(Me._generalButton)
        '
        '_xPortalButton
        '
        Me._xPortalButton.Size = New System.Drawing.Size(126, 50)
        Me._xPortalButton.Text = "Reader"
        Me._xPortalButton.Name = "btnXPortal"
        Me._menuTableLayoutPanel.Controls.Add(Me._xPortalButton)
        '
        '_databaseButton
        '
        Me._databaseButton.Size = New System.Drawing.Size(126, 50)
        Me._databaseButton.Text = "Host Database"
        Me._databaseButton.Name = "btnDatabase"
        Me._menuTableLayoutPanel.Controls.Add(Me._databaseButton)
        '
        '_zebraButton
        '
        Me._zebraButton.Size = New System.Drawing.Size(126, 50)
        Me._zebraButton.Text = "Printer"
        Me._zebraButton.Name = "btnZebra"
        Me._menuTableLayoutPanel.Controls.Add(Me._zebraButton)
        '
        '_tagDataButton
        '
        Me._tagDataButton.Size = New System.Drawing.Size(126, 50)
        Me._tagDataButton.Text = "Tag Data"
        Me._tagDataButton.Name = "btnTagData"
        Me._menuTableLayoutPanel.Controls.Add(Me._tagDataButton)
        '
        '_shiftsButton
        '
        Me._shiftsButton.Size = New System.Drawing.Size(126, 50)
        Me._shiftsButton.Text = "Shifts"
        Me._shiftsButton.Name = "btnShifts"
        Me._menuTableLayoutPanel.Controls.Add(Me._shiftsButton)
        '
        '_securityButton
        '
        Me._securityButton.Size = New System.Drawing.Size(126, 50)
        Me._securityButton.Text = "Security"
        Me._securityButton.Name = "btnSecurity"
        Me._menuTableLayoutPanel.Controls.Add(Me._securityButton)
        '
        '_panelsTabControl
        '
        Me._panelsTabControl.Name = "_panelsTabControl"
        Me._panelsTabControl.Location = New System.Drawing.Point(150, 40)
        Me._panelsTabControl.Size = New System.Drawing.Size(560, 380)
        '
        '_generalTabPage
        '
        Me._generalTabPage.Text = "General"
        Me._generalTabPage.Name = "tpGeneral"
        Me._panelsTabControl.TabPages.Add(Me._generalTabPage)
        '
        '_xPortalTabPage
        '
        Me._xPortalTabPage.Text = "Reader"
        Me._xPortalTabPage.Name = "tpXPortal"
        Me._panelsTabControl.TabPages.Add(Me._xPortalTabPage)
        '
        '_databaseTabPage
        '
        Me._databaseTabPage.Text = "Host Database"
        Me._databaseTabPage.Name = "tpDatabase"
        Me._panelsTabControl.TabPages.Add(Me._databaseTabPage)
        '
        '_zebraTabPage
        '
        Me._zebraTabPage.Text = "Printer"
        Me._zebraTabPage.Name = "tpZebra"
        Me._panelsTabControl.TabPages.Add(Me._zebraTabPage)
        '
        '_tagDataTabPage
        '
        Me._tagDataTabPage.Text = "Tag Data"
        Me._tagDataTabPage.Name = "tpTagData"
        Me._panelsTabControl.TabPages.Add(Me._tagDataTabPage)
        '
        '_shiftsTabPage
        '
        Me._shiftsTabPage.Text = "Shifts"
        Me._shiftsTabPage.Name = "tpShifts"
        Me._panelsTabControl.TabPages.Add(Me._shiftsTabPage)
        '
        '_securityTabPage
        '
        Me._securityTabPage.Text = "Security"
        Me._securityTabPage.Name = "tpSecurity"
        Me._panelsTabControl.TabPages.Add(Me._securityTabPage)
        '
        '_emailNotificationTabPage
        '
        Me._emailNotificationTabPage.Text = "E-mail"
        Me._emailNotificationTabPage.Name = "tpEmail"
        Me._panelsTabControl.TabPages.Add(Me._emailNotificationTabPage)
        '
        '_hostIpAddressLabel
        '
        Me._hostIpAddressLabel.Name = "_hostIpAddressLabel"
        Me._hostIpAddressLabel.Location = New System.Drawing.Point(10, 12)
        Me._hostIpAddressLabel.Size = New System.Drawing.Size(180, 20)
        Me._hostIpAddressLabel.Text = "Host IP address"
        Me._generalTabPage.Controls.Add(Me._hostIpAddressLabel)
        '
        '_hostIpAddressTextBox
        '
        Me._hostIpAddressTextBox.Name = "_hostIpAddressTextBox"
        Me._hostIpAddressTextBox.Location = New System.Drawing.Point(200, 10)
        Me._hostIpAddressTextBox.Size = New System.Drawing.Size(200, 20)
        Me._generalTabPage.Controls.Add(Me._hostIpAddressTextBox)
        '
        '_stationNameLabel
        '
        Me._stationNameLabel.Name = "_stationNameLabel"
        Me._stationNameLabel.Location = New System.Drawing.Point(10, 42)
        Me._stationNameLabel.Size = New System.Drawing.Size(180, 20)
        Me._stationNameLabel.Text = "Station name"
        Me._generalTabPage.Controls.Add(Me._stationNameLabel)
        '
        '_stationNameTextBox
        '
        Me._stationNameTextBox.Name = "_stationNameTextBox"
        Me._stationNameTextBox.Location = New System.Drawing.Point(200, 40)
        Me._stationNameTextBox.Size = New System.Drawing.Size(200, 20)
        Me._generalTabPage.Controls.Add(Me._stationNameTextBox)
        '
        '_label1
        '
        Me._label1.Name = "_label1"
        Me._label1.Location = New System.Drawing.Point(10, 72)
        Me._label1.Size = New System.Drawing.Size(180, 20)
        Me._label1.Text = "Pallet scan time (s)"
        Me._generalTabPage.Controls.Add(Me._label1)
        '
        '_downActivityTimeoutButton
        '
        Me._downActivityTimeoutButton.Name = "_downActivityTimeoutButton"
        Me._downActivityTimeoutButton.Location = New System.Drawing.Point(200, 68)
        Me._downActivityTimeoutButton.Size = New System.Drawing.Size(30, 26)
        Me._downActivityTimeoutButton.Text = "-"
        Me._generalTabPage.Controls.Add(Me._downActivityTimeoutButton)
        '
        '_scanTimeSpinEdit
        '
        Me._scanTimeSpinEdit.Name = "_scanTimeSpinEdit"
        Me._scanTimeSpinEdit.Location = New System.Drawing.Point(235, 70)
        Me._scanTimeSpinEdit.Size = New System.Drawing.Size(80, 20)
        Me._scanTimeSpinEdit.Properties.MinValue = 1D
        Me._scanTimeSpinEdit.Properties.MaxValue = 600D
        Me._generalTabPage.Controls.Add(Me._scanTimeSpinEdit)
        '
        '_upActivityTimeoutButton
        '
        Me._upActivityTimeoutButton.Name = "_upActivityTimeoutButton"
        Me._upActivityTimeoutButton.Location = New System.Drawing.Point(320, 68)
        Me._upActivityTimeoutButton.Size = New System.Drawing.Size(30, 26)
        Me._upActivityTimeoutButton.Text = "+"
        Me._generalTabPage.Controls.Add(Me._upActivityTimeoutButton)
        '
        '_palletIdMandatoryCheckBox
        '
        Me._palletIdMandatoryCheckBox.Name = "_palletIdMandatoryCheckBox"
        Me._palletIdMandatoryCheckBox.Location = New System.Drawing.Point(10, 104)
        Me._palletIdMandatoryCheckBox.Size = New System.Drawing.Size(300, 22)
        Me._palletIdMandatoryCheckBox.Text = "Pallet id is mandatory"
        Me._generalTabPage.Controls.Add(Me._palletIdMandatoryCheckBox)
        '
        '_runInSaModeCheckBox
        '
        Me._runInSaModeCheckBox.Name = "_runInSaModeCheckBox"
        Me._runInSaModeCheckBox.Location = New System.Drawing.Point(10, 130)
        Me._runInSaModeCheckBox.Size = New System.Drawing.Size(300, 22)
        Me._runInSaModeCheckBox.Text = "Run stand-alone (item file)"
        Me._generalTabPage.Controls.Add(Me._runInSaModeCheckBox)
        '
        '_label7
        '
        Me._label7.Name = "_label7"
        Me._label7.Location = New System.Drawing.Point(10, 162)
        Me._label7.Size = New System.Drawing.Size(180, 20)
        Me._label7.Text = "Item file"
        Me._generalTabPage.Controls.Add(Me._label7)
        '
        '_fileLocationTextBox
        '
        Me._fileLocationTextBox.Name = "_fileLocationTextBox"
        Me._fileLocationTextBox.Location = New System.Drawing.Point(200, 160)
        Me._fileLocationTextBox.Size = New System.Drawing.Size(280, 20)
        Me._generalTabPage.Controls.Add(Me._fileLocationTextBox)
        '
        '_ofdButton
        '
        Me._ofdButton.Name = "_ofdButton"
        Me._ofdButton.Location = New System.Drawing.Point(485, 156)
        Me._ofdButton.Size = New System.Drawing.Size(30, 26)
        Me._ofdButton.Text = "..."
        Me._generalTabPage.Controls.Add(Me._ofdButton)
        '
        '_speedwayIpAddressLabel
        '
        Me._speedwayIpAddressLabel.Name = "_speedwayIpAddressLabel"
        Me._speedwayIpAddressLabel.Location = New System.Drawing.Point(10, 12)
        Me._speedwayIpAddressLabel.Size = New System.Drawing.Size(180, 20)
        Me._speedwayIpAddressLabel.Text = "Reader IP address"
        Me._xPortalTabPage.Controls.Add(Me._speedwayIpAddressLabel)
        '
        '_speedwayIpAddressTextBox
        '
        Me._speedwayIpAddressTextBox.Name = "_speedwayIpAddressTextBox"
        Me._speedwayIpAddressTextBox.Location = New System.Drawing.Point(200, 10)
        Me._speedwayIpAddressTextBox.Size = New System.Drawing.Size(150, 20)
        Me._xPortalTabPage.Controls.Add(Me._speedwayIpAddressTextBox)
        '
        '_rfidPingButton
        '
        Me._rfidPingButton.Name = "_rfidPingButton"
        Me._rfidPingButton.Location = New System.Drawing.Point(360, 6)
        Me._rfidPingButton.Size = New System.Drawing.Size(70, 28)
        Me._rfidPingButton.Text = "Ping"
        Me._xPortalTabPage.Controls.Add(Me._rfidPingButton)
        '
        '_rg900PowerLabel
        '
        Me._rg900PowerLabel.Name = "_rg900PowerLabel"
        Me._rg900PowerLabel.Location = New System.Drawing.Point(10, 42)
        Me._rg900PowerLabel.Size = New System.Drawing.Size(180, 20)
        Me._rg900PowerLabel.Text = "Transmit power"
        Me._xPortalTabPage.Controls.Add(Me._rg900PowerLabel)
        '
        '_rfidPowerTextBox
        '
        Me._rfidPowerTextBox.Name = "_rfidPowerTextBox"
        Me._rfidPowerTextBox.Location = New System.Drawing.Point(200, 40)
        Me._rfidPowerTextBox.Size = New System.Drawing.Size(80, 20)
        Me._xPortalTabPage.Controls.Add(Me._rfidPowerTextBox)
        '
        '_rg900PowerUomLabel
        '
        Me._rg900PowerUomLabel.Name = "_rg900PowerUomLabel"
        Me._rg900PowerUomLabel.Location = New System.Drawing.Point(285, 42)
        Me._rg900PowerUomLabel.Size = New System.Drawing.Size(40, 20)
        Me._rg900PowerUomLabel.Text = "dBm"
        Me._xPortalTabPage.Controls.Add(Me._rg900PowerUomLabel)
        '
        '_label2
        '
        Me._label2.Name = "_label2"
        Me._label2.Location = New System.Drawing.Point(10, 72)
        Me._label2.Size = New System.Drawing.Size(180, 20)
        Me._label2.Text = "Receive sensitivity"
        Me._xPortalTabPage.Controls.Add(Me._label2)
        '
        '_rxSensitivityTextBox
        '
        Me._rxSensitivityTextBox.Name = "_rxSensitivityTextBox"
        Me._rxSensitivityTextBox.Location = New System.Drawing.Point(200, 70)
        Me._rxSensitivityTextBox.Size = New System.Drawing.Size(80, 20)
        Me._xPortalTabPage.Controls.Add(Me._rxSensitivityTextBox)
        '
        '_label6
        '
        Me._label6.Name = "_label6"
        Me._label6.Location = New System.Drawing.Point(285, 72)
        Me._label6.Size = New System.Drawing.Size(40, 20)
        Me._label6.Text = "dBm"
        Me._xPortalTabPage.Controls.Add(Me._label6)
        '
        '_sqlConnectionStringLabel
        '
        Me._sqlConnectionStringLabel.Name = "_sqlConnectionStringLabel"
        Me._sqlConnectionStringLabel.Location = New System.Drawing.Point(10, 12)
        Me._sqlConnectionStringLabel.Size = New System.Drawing.Size(400, 20)
        Me._sqlConnectionStringLabel.Text = "Host database connection string"
        Me._databaseTabPage.Controls.Add(Me._sqlConnectionStringLabel)
        '
        '_sqlConnectionStringTextBox
        '
        Me._sqlConnectionStringTextBox.Name = "_sqlConnectionStringTextBox"
        Me._sqlConnectionStringTextBox.Location = New System.Drawing.Point(10, 34)
        Me._sqlConnectionStringTextBox.Size = New System.Drawing.Size(520, 20)
        Me._databaseTabPage.Controls.Add(Me._sqlConnectionStringTextBox)
        '
        '_sqlTestButton
        '
        Me._sqlTestButton.Name = "_sqlTestButton"
        Me._sqlTestButton.Location = New System.Drawing.Point(10, 64)
        Me._sqlTestButton.Size = New System.Drawing.Size(80, 28)
        Me._sqlTestButton.Text = "Test"
        Me._databaseTabPage.Controls.Add(Me._sqlTestButton)
        '
        '_label8
        '
        Me._label8.Name = "_label8"
        Me._label8.Location = New System.Drawing.Point(10, 12)
        Me._label8.Size = New System.Drawing.Size(180, 20)
        Me._label8.Text = "Zebra printer port"
        Me._zebraTabPage.Controls.Add(Me._label8)
        '
        '_zebraPrinterPortComboBox
        '
        Me._zebraPrinterPortComboBox.Name = "_zebraPrinterPortComboBox"
        Me._zebraPrinterPortComboBox.Location = New System.Drawing.Point(200, 10)
        Me._zebraPrinterPortComboBox.Size = New System.Drawing.Size(200, 21)
        Me._zebraTabPage.Controls.Add(Me._zebraPrinterPortComboBox)
        '
        '_mfrCodeLabel
        '
        Me._mfrCodeLabel.Name = "_mfrCodeLabel"
        Me._mfrCodeLabel.Location = New System.Drawing.Point(10, 12)
        Me._mfrCodeLabel.Size = New System.Drawing.Size(180, 20)
        Me._mfrCodeLabel.Text = "Manufacturer code"
        Me._tagDataTabPage.Controls.Add(Me._mfrCodeLabel)
        '
        '_mfrCodeTextBox
        '
        Me._mfrCodeTextBox.Name = "_mfrCodeTextBox"
        Me._mfrCodeTextBox.Location = New System.Drawing.Point(200, 10)
        Me._mfrCodeTextBox.Size = New System.Drawing.Size(80, 20)
        Me._mfrCodeTextBox.ReadOnly = True
        Me._tagDataTabPage.Controls.Add(Me._mfrCodeTextBox)
        '
        '_plantCodeLabel
        '
        Me._plantCodeLabel.Name = "_plantCodeLabel"
        Me._plantCodeLabel.Location = New System.Drawing.Point(10, 42)
        Me._plantCodeLabel.Size = New System.Drawing.Size(180, 20)
        Me._plantCodeLabel.Text = "Plant code"
        Me._tagDataTabPage.Controls.Add(Me._plantCodeLabel)
        '
        '_plantCodeTextBox
        '
        Me._plantCodeTextBox.Name = "_plantCodeTextBox"
        Me._plantCodeTextBox.Location = New System.Drawing.Point(200, 40)
        Me._plantCodeTextBox.Size = New System.Drawing.Size(80, 20)
        Me._tagDataTabPage.Controls.Add(Me._plantCodeTextBox)
        '
        '_stationIdLabel
        '
        Me._stationIdLabel.Name = "_stationIdLabel"
        Me._stationIdLabel.Location = New System.Drawing.Point(10, 72)
        Me._stationIdLabel.Size = New System.Drawing.Size(180, 20)
        Me._stationIdLabel.Text = "Station id"
        Me._tagDataTabPage.Controls.Add(Me._stationIdLabel)
        '
        '_stationIdTextBox
        '
        Me._stationIdTextBox.Name = "_stationIdTextBox"
        Me._stationIdTextBox.Location = New System.Drawing.Point(200, 70)
        Me._stationIdTextBox.Size = New System.Drawing.Size(80, 20)
        Me._tagDataTabPage.Controls.Add(Me._stationIdTextBox)
        '
        '_filterValueLabel
        '
        Me._filterValueLabel.Name = "_filterValueLabel"
        Me._filterValueLabel.Location = New System.Drawing.Point(10, 102)
        Me._filterValueLabel.Size = New System.Drawing.Size(180, 20)
        Me._filterValueLabel.Text = "Filter value"
        Me._tagDataTabPage.Controls.Add(Me._filterValueLabel)
        '
        '_filterValueComboBox
        '
        Me._filterValueComboBox.Name = "_filterValueComboBox"
        Me._filterValueComboBox.Location = New System.Drawing.Point(200, 100)
        Me._filterValueComboBox.Size = New System.Drawing.Size(200, 21)
        Me._filterValueComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._tagDataTabPage.Controls.Add(Me._filterValueComboBox)
        '
        '_umiLabelsCheckBox
        '
        Me._umiLabelsCheckBox.Name = "_umiLabelsCheckBox"
        Me._umiLabelsCheckBox.Location = New System.Drawing.Point(10, 132)
        Me._umiLabelsCheckBox.Size = New System.Drawing.Size(300, 22)
        Me._umiLabelsCheckBox.Text = "UMI bit set on label tags"
        Me._tagDataTabPage.Controls.Add(Me._umiLabelsCheckBox)
        '
        '_shift1StartTimeLabel
        '
        Me._shift1StartTimeLabel.Name = "_shift1StartTimeLabel"
        Me._shift1StartTimeLabel.Location = New System.Drawing.Point(10, 12)
        Me._shift1StartTimeLabel.Size = New System.Drawing.Size(180, 20)
        Me._shift1StartTimeLabel.Text = "Shift 1 start"
        Me._shiftsTabPage.Controls.Add(Me._shift1StartTimeLabel)
        '
        '_shift1StartTimePicker
        '
        Me._shift1StartTimePicker.Name = "_shift1StartTimePicker"
        Me._shift1StartTimePicker.Location = New System.Drawing.Point(200, 10)
        Me._shift1StartTimePicker.Size = New System.Drawing.Size(100, 20)
        Me._shift1StartTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me._shift1StartTimePicker.ShowUpDown = True
        Me._shiftsTabPage.Controls.Add(Me._shift1StartTimePicker)
        '
        '_shift2StartTimeLabel
        '
        Me._shift2StartTimeLabel.Name = "_shift2StartTimeLabel"
        Me._shift2StartTimeLabel.Location = New System.Drawing.Point(10, 42)
        Me._shift2StartTimeLabel.Size = New System.Drawing.Size(180, 20)
        Me._shift2StartTimeLabel.Text = "Shift 2 start"
        Me._shiftsTabPage.Controls.Add(Me._shift2StartTimeLabel)
        '
        '_shift2StartTimePicker
        '
        Me._shift2StartTimePicker.Name = "_shift2StartTimePicker"
        Me._shift2StartTimePicker.Location = New System.Drawing.Point(200, 40)
        Me._shift2StartTimePicker.Size = New System.Drawing.Size(100, 20)
        Me._shift2StartTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me._shift2StartTimePicker.ShowUpDown = True
        Me._shiftsTabPage.Controls.Add(Me._shift2StartTimePicker)
        '
        '_shift3StartTimeLabel
        '
        Me._shift3StartTimeLabel.Name = "_shift3StartTimeLabel"
        Me._shift3StartTimeLabel.Location = New System.Drawing.Point(10, 72)
        Me._shift3StartTimeLabel.Size = New System.Drawing.Size(180, 20)
        Me._shift3StartTimeLabel.Text = "Shift 3 start"
        Me._shiftsTabPage.Controls.Add(Me._shift3StartTimeLabel)
        '
        '_shift3StartTimePicker
        '
        Me._shift3StartTimePicker.Name = "_shift3StartTimePicker"
        Me._shift3StartTimePicker.Location = New System.Drawing.Point(200, 70)
        Me._shift3StartTimePicker.Size = New System.Drawing.Size(100, 20)
        Me._shift3StartTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me._shift3StartTimePicker.ShowUpDown = True
        Me._shiftsTabPage.Controls.Add(Me._shift3StartTimePicker)
        '
        '_currentPasswordLabel
        '
        Me._currentPasswordLabel.Name = "_currentPasswordLabel"
        Me._currentPasswordLabel.Location = New System.Drawing.Point(10, 12)
        Me._currentPasswordLabel.Size = New System.Drawing.Size(180, 20)
        Me._currentPasswordLabel.Text = "Current password"
        Me._securityTabPage.Controls.Add(Me._currentPasswordLabel)
        '
        '_currentPasswordTextBox
        '
        Me._currentPasswordTextBox.Name = "_currentPasswordTextBox"
        Me._currentPasswordTextBox.Location = New System.Drawing.Point(200, 10)
        Me._currentPasswordTextBox.Size = New System.Drawing.Size(200, 20)
        Me._currentPasswordTextBox.UseSystemPasswordChar = True
        Me._securityTabPage.Controls.Add(Me._currentPasswordTextBox)
        '
        '_newPassword1Label
        '
        Me._newPassword1Label.Name = "_newPassword1Label"
        Me._newPassword1Label.Location = New System.Drawing.Point(10, 42)
        Me._newPassword1Label.Size = New System.Drawing.Size(180, 20)
        Me._newPassword1Label.Text = "New password"
        Me._securityTabPage.Controls.Add(Me._newPassword1Label)
        '
        '_newPassword1TextBox
        '
        Me._newPassword1TextBox.Name = "_newPassword1TextBox"
        Me._newPassword1TextBox.Location = New System.Drawing.Point(200, 40)
        Me._newPassword1TextBox.Size = New System.Drawing.Size(200, 20)
        Me._newPassword1TextBox.UseSystemPasswordChar = True
        Me._securityTabPage.Controls.Add(Me._newPassword1TextBox)
        '
        '_newPassword2Label
        '
        Me._newPassword2Label.Name = "_newPassword2Label"
        Me._newPassword2Label.Location = New System.Drawing.Point(10, 72)
        Me._newPassword2Label.Size = New System.Drawing.Size(180, 20)
        Me._newPassword2Label.Text = "Confirm new password"
        Me._securityTabPage.Controls.Add(Me._newPassword2Label)
        '
        '_newPassword2TextBox
        '
        Me._newPassword2TextBox.Name = "_newPassword2TextBox"
        Me._newPassword2TextBox.Location = New System.Drawing.Point(200, 70)
        Me._newPassword2TextBox.Size = New System.Drawing.Size(200, 20)
        Me._newPassword2TextBox.UseSystemPasswordChar = True
        Me._securityTabPage.Controls.Add(Me._newPassword2TextBox)
        '
        '_setNewPasswordButton
        '
        Me._setNewPasswordButton.Name = "_setNewPasswordButton"
        Me._setNewPasswordButton.Location = New System.Drawing.Point(200, 100)
        Me._setNewPasswordButton.Size = New System.Drawing.Size(200, 28)
        Me._setNewPasswordButton.Text = "Change password"
        Me._securityTabPage.Controls.Add(Me._setNewPasswordButton)
        '
        '_okButton
        '
        Me._okButton.Name = "_okButton"
        Me._okButton.Location = New System.Drawing.Point(520, 430)
        Me._okButton.Size = New System.Drawing.Size(90, 32)
        Me._okButton.Text = "OK"
        '
        '_cancelButton
        '
        Me._cancelButton.Name = "_cancelButton"
        Me._cancelButton.Location = New System.Drawing.Point(620, 430)
        Me._cancelButton.Size = New System.Drawing.Size(90, 32)
        Me._cancelButton.Text = "Cancel"
        '
        '_ofdItemNumbersDialog
        '
        Me._ofdItemNumbersDialog.Filter = "Item files (*.csv)|*.csv|All files (*.*)|*.*"
        AddHandler Me.Load, AddressOf Me.OnOptionsLoad
        AddHandler Me._okButton.Click, AddressOf Me.BtnOkClick
        AddHandler Me._cancelButton.Click, AddressOf Me.BtnCancelClick
        AddHandler Me._sqlTestButton.Click, AddressOf Me.BtnTestClick
        AddHandler Me._setNewPasswordButton.Click, AddressOf Me.BtnChangePasswordClick
        AddHandler Me._rfidPingButton.Click, AddressOf Me.OnRfidPingClick
        AddHandler Me._downActivityTimeoutButton.Click, AddressOf Me.OnScanTimeDownClick
        AddHandler Me._upActivityTimeoutButton.Click, AddressOf Me.OnScanTimeUpClick
        AddHandler Me._ofdButton.Click, AddressOf Me.OnBrowseClick
        AddHandler Me._generalButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me._xPortalButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me._databaseButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me._zebraButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me._tagDataButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me._shiftsButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me._securityButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me._palletIdMandatoryCheckBox.CheckedChanged, AddressOf Me.OnCheckBoxChanged
        AddHandler Me._runInSaModeCheckBox.CheckedChanged, AddressOf Me.OnCheckBoxChanged
        AddHandler Me._umiLabelsCheckBox.CheckedChanged, AddressOf Me.OnCheckBoxChanged
        '
        'frmOptions
        '
        Me.ClientSize = New System.Drawing.Size(720, 472)
        Me.Controls.Add(Me._optionNameLabel)
        Me.Controls.Add(Me._separatorLabel)
        Me.Controls.Add(Me._menuTableLayoutPanel)
        Me.Controls.Add(Me._panelsTabControl)
        Me.Controls.Add(Me._okButton)
        Me.Controls.Add(Me._cancelButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmOptions"
        Me.Text = "Options"
        Me.ResumeLayout(False)
    End Sub

End Class
