Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrinterLabel As System.Windows.Forms.Label
    Friend WithEvents ServerLabel As System.Windows.Forms.Label
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents EnableLoggingCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TimeoutLabel As System.Windows.Forms.Label
    Friend WithEvents TimeoutTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PortLabel As System.Windows.Forms.Label
    Friend WithEvents PortTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HostLabel As System.Windows.Forms.Label
    Friend WithEvents HostTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UserLabel As System.Windows.Forms.Label
    Friend WithEvents UserTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents HostAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TestButton As System.Windows.Forms.Button
    Friend WithEvents FolderLabel As System.Windows.Forms.Label
    Friend WithEvents FileNameLabel As System.Windows.Forms.Label
    Friend WithEvents HostTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents FileExtensionLabel As System.Windows.Forms.Label
    Friend WithEvents FileExtensionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CopiesLabel As System.Windows.Forms.Label
    Friend WithEvents PaperSizeLabel As System.Windows.Forms.Label
    Friend WithEvents MarginLabel As System.Windows.Forms.Label
    Friend WithEvents MarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ScaleLabel As System.Windows.Forms.Label
    Friend WithEvents PrinterNameConfirmTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ChooseFontButton As System.Windows.Forms.Button
    Friend WithEvents FontLabel As System.Windows.Forms.Label
    Friend WithEvents ContactTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FontSizeLabel As System.Windows.Forms.Label
    Friend WithEvents DatabaseTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OrientationLabel As System.Windows.Forms.Label
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents GeneralTab As System.Windows.Forms.TabPage
    Friend WithEvents ConnectionTab As System.Windows.Forms.TabPage
    Friend WithEvents LoggingTab As System.Windows.Forms.TabPage
    Friend WithEvents PrintingTab As System.Windows.Forms.TabPage
    Friend WithEvents AdvancedTab As System.Windows.Forms.TabPage
    Friend WithEvents AddPrinterButton As System.Windows.Forms.Button
    Friend WithEvents RemovePrinterButton As System.Windows.Forms.Button
    Friend WithEvents PrinterListLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents LabelTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LogBrowseButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton2 As System.Windows.Forms.Button
    Friend WithEvents PrinterGroupBox As System.Windows.Forms.GroupBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PrinterLabel = New System.Windows.Forms.Label()
        Me.ServerLabel = New System.Windows.Forms.Label()
        Me.ButtonLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.LogBrowseButton = New System.Windows.Forms.Button()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.FilterAddButton = New System.Windows.Forms.Button()
        Me.FilterRemoveButton = New System.Windows.Forms.Button()
        Me.PrinterBrowseButton = New System.Windows.Forms.Button()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.GeneralTab = New System.Windows.Forms.TabPage()
        Me.ConnectionTab = New System.Windows.Forms.TabPage()
        Me.PrintingTab = New System.Windows.Forms.TabPage()
        Me.GeneralTabPage = New System.Windows.Forms.TabPage()
        Me.PrinterTabPage = New System.Windows.Forms.TabPage()
        Me.DateTabPage = New System.Windows.Forms.TabPage()
        Me.LoggingTab = New System.Windows.Forms.TabPage()
        Me.AdvancedTab = New System.Windows.Forms.TabPage()
        Me.FileNameLabel = New System.Windows.Forms.Label()
        Me.HostTextBox2 = New System.Windows.Forms.TextBox()
        Me.FileExtensionLabel = New System.Windows.Forms.Label()
        Me.FileExtensionTextBox = New System.Windows.Forms.TextBox()
        Me.PrinterListLabel = New System.Windows.Forms.Label()
        Me.AddPrinterButton = New System.Windows.Forms.Button()
        Me.CopiesSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.RemovePrinterButton = New System.Windows.Forms.Button()
        Me.EnableLoggingCheckBox = New System.Windows.Forms.CheckBox()
        Me.AutoPrintCheckBox = New System.Windows.Forms.CheckBox()
        Me.FileDialogLabel = New System.Windows.Forms.Label()
        Me.BarcodeTextBox = New System.Windows.Forms.TextBox()
        Me.DateBrowseButton = New System.Windows.Forms.Button()
        Me.FolderLabel = New System.Windows.Forms.Label()
        Me.LabelTextBox = New System.Windows.Forms.TextBox()
        Me.ApplyButton2 = New System.Windows.Forms.Button()
        Me.FontSizeLabel = New System.Windows.Forms.Label()
        Me.DatabaseTextBox = New System.Windows.Forms.TextBox()
        Me.OrientationLabel = New System.Windows.Forms.Label()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.FourthTextBox = New System.Windows.Forms.TextBox()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.HostAddressTextBox = New System.Windows.Forms.TextBox()
        Me.TestButton = New System.Windows.Forms.Button()
        Me.SixthLabel = New System.Windows.Forms.Label()
        Me.PrinterComboBox = New System.Windows.Forms.ComboBox()
        Me.PrinterPortLabel = New System.Windows.Forms.Label()
        Me.PortTextBox2 = New System.Windows.Forms.TextBox()
        Me.PrinterNameLabel = New System.Windows.Forms.Label()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.PrinterPathLabel = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.FilterLabel = New System.Windows.Forms.Label()
        Me.PaperSizeComboBox = New System.Windows.Forms.ComboBox()
        Me.AutoStartCheckBox = New System.Windows.Forms.CheckBox()
        Me.DateFormatLabel = New System.Windows.Forms.Label()
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.StartDateLabel = New System.Windows.Forms.Label()
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.EndDateLabel = New System.Windows.Forms.Label()
        Me.DefaultDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.FontLabel = New System.Windows.Forms.Label()
        Me.ContactTextBox = New System.Windows.Forms.TextBox()
        Me.MarginLabel = New System.Windows.Forms.Label()
        Me.MarginTextBox = New System.Windows.Forms.TextBox()
        Me.ScaleLabel = New System.Windows.Forms.Label()
        Me.PrinterNameConfirmTextBox = New System.Windows.Forms.TextBox()
        Me.ChooseFontButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.BrowseFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'PrinterLabel
        '
        Me.PrinterLabel.Name = "PrinterLabel"
        Me.PrinterLabel.Location = New System.Drawing.Point(150, 8)
        Me.PrinterLabel.Size = New System.Drawing.Size(560, 24)
        Me.PrinterLabel.Font = New System.Drawing.Font(Me.Font.FontFamily, 12.0!, System.Drawing.FontStyle.Bold)
        '
        'ServerLabel
        '
        Me.ServerLabel.Name = "ServerLabel"
        Me.ServerLabel.Location = New System.Drawing.Point(150, 34)
        Me.ServerLabel.Size = New System.Drawing.Size(560, 2)
        Me.ServerLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'ButtonLayoutPanel
        '
        Me.ButtonLayoutPanel.Name = "ButtonLayoutPanel"
        Me.ButtonLayoutPanel.Location = New System.Drawing.Point(8, 8)
        Me.ButtonLayoutPanel.Size = New System.Drawing.Size(134, 420)
        Me.ButtonLayoutPanel.ColumnCount = 1
        Me.ButtonLayoutPanel.RowCount = 7
        '
        'ApplyButton
        '
        Me.ApplyButton.Size = New System.Drawing.Size(126, 50)
        Me.ApplyButton.Text = "General"
        Me.ApplyButton.Name = "btnGeneral"
        Me.ButtonLayoutPanel.Controls.Add(Me.ApplyButton)
        '
        'OkButton
        '
        Me.OkButton.Size = New System.Drawing.Size(126, 50)
        Me.OkButton.Text = "Reader"
        Me.OkButton.Name = "btnXPortal"
        Me.ButtonLayoutPanel.Controls.Add(Me.OkButton)
        '
        'LogBrowseButton
        '
        Me.LogBrowseButton.Size = New System.Drawing.Size(126, 50)
        Me.LogBrowseButton.Text = "Host Database"
        Me.LogBrowseButton.Name = "btnDatabase"
        Me.ButtonLayoutPanel.Controls.Add(Me.LogBrowseButton)
        '
        'BrowseButton
        '
        Me.BrowseButton.Size = New System.Drawing.Size(126, 50)
        Me.BrowseButton.Text = "Printer"
        Me.BrowseButton.Name = "btnZebra"
        Me.ButtonLayoutPanel.Controls.Add(Me.BrowseButton)
        '
        'FilterAddButton
        '
        Me.FilterAddButton.Size = New System.Drawing.Size(126, 50)
        Me.FilterAddButton.Text = "Tag Data"
        Me.FilterAddButton.Name = "btnTagData"
        Me.ButtonLayoutPanel.Controls.Add(Me.FilterAddButton)
        '
        'FilterRemoveButton
        '
        Me.FilterRemoveButton.Size = New System.Drawing.Size(126, 50)
        Me.FilterRemoveButton.Text = "Shifts"
        Me.FilterRemoveButton.Name = "btnShifts"
        Me.ButtonLayoutPanel.Controls.Add(Me.FilterRemoveButton)
        '
        'PrinterBrowseButton
        '
        Me.PrinterBrowseButton.Size = New System.Drawing.Size(126, 50)
        Me.PrinterBrowseButton.Text = "Security"
        Me.PrinterBrowseButton.Name = "btnSecurity"
        Me.ButtonLayoutPanel.Controls.Add(Me.PrinterBrowseButton)
        '
        'MainTabControl
        '
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.Location = New System.Drawing.Point(150, 40)
        Me.MainTabControl.Size = New System.Drawing.Size(560, 380)
        '
        'GeneralTab
        '
        Me.GeneralTab.Text = "General"
        Me.GeneralTab.Name = "tpGeneral"
        Me.MainTabControl.TabPages.Add(Me.GeneralTab)
        '
        'ConnectionTab
        '
        Me.ConnectionTab.Text = "Reader"
        Me.ConnectionTab.Name = "tpXPortal"
        Me.MainTabControl.TabPages.Add(Me.ConnectionTab)
        '
        'PrintingTab
        '
        Me.PrintingTab.Text = "Host Database"
        Me.PrintingTab.Name = "tpDatabase"
        Me.MainTabControl.TabPages.Add(Me.PrintingTab)
        '
        'GeneralTabPage
        '
        Me.GeneralTabPage.Text = "Printer"
        Me.GeneralTabPage.Name = "tpZebra"
        Me.MainTabControl.TabPages.Add(Me.GeneralTabPage)
        '
        'PrinterTabPage
        '
        Me.PrinterTabPage.Text = "Tag Data"
        Me.PrinterTabPage.Name = "tpTagData"
        Me.MainTabControl.TabPages.Add(Me.PrinterTabPage)
        '
        'DateTabPage
        '
        Me.DateTabPage.Text = "Shifts"
        Me.DateTabPage.Name = "tpShifts"
        Me.MainTabControl.TabPages.Add(Me.DateTabPage)
        '
        'LoggingTab
        '
        Me.LoggingTab.Text = "Security"
        Me.LoggingTab.Name = "tpSecurity"
        Me.MainTabControl.TabPages.Add(Me.LoggingTab)
        '
        'AdvancedTab
        '
        Me.AdvancedTab.Text = "E-mail"
        Me.AdvancedTab.Name = "tpEmail"
        Me.MainTabControl.TabPages.Add(Me.AdvancedTab)
        '
        'FileNameLabel
        '
        Me.FileNameLabel.Name = "FileNameLabel"
        Me.FileNameLabel.Location = New System.Drawing.Point(10, 12)
        Me.FileNameLabel.Size = New System.Drawing.Size(180, 20)
        Me.FileNameLabel.Text = "Host IP address"
        Me.GeneralTab.Controls.Add(Me.FileNameLabel)
        '
        'HostTextBox2
        '
        Me.HostTextBox2.Name = "HostTextBox2"
        Me.HostTextBox2.Location = New System.Drawing.Point(200, 10)
        Me.HostTextBox2.Size = New System.Drawing.Size(200, 20)
        Me.GeneralTab.Controls.Add(Me.HostTextBox2)
        '
        'FileExtensionLabel
        '
        Me.FileExtensionLabel.Name = "FileExtensionLabel"
        Me.FileExtensionLabel.Location = New System.Drawing.Point(10, 42)
        Me.FileExtensionLabel.Size = New System.Drawing.Size(180, 20)
        Me.FileExtensionLabel.Text = "Station name"
        Me.GeneralTab.Controls.Add(Me.FileExtensionLabel)
        '
        'FileExtensionTextBox
        '
        Me.FileExtensionTextBox.Name = "FileExtensionTextBox"
        Me.FileExtensionTextBox.Location = New System.Drawing.Point(200, 40)
        Me.FileExtensionTextBox.Size = New System.Drawing.Size(200, 20)
        Me.GeneralTab.Controls.Add(Me.FileExtensionTextBox)
        '
        'PrinterListLabel
        '
        Me.PrinterListLabel.Name = "PrinterListLabel"
        Me.PrinterListLabel.Location = New System.Drawing.Point(10, 72)
        Me.PrinterListLabel.Size = New System.Drawing.Size(180, 20)
        Me.PrinterListLabel.Text = "Pallet scan time (s)"
        Me.GeneralTab.Controls.Add(Me.PrinterListLabel)
        '
        'AddPrinterButton
        '
        Me.AddPrinterButton.Name = "AddPrinterButton"
        Me.AddPrinterButton.Location = New System.Drawing.Point(200, 68)
        Me.AddPrinterButton.Size = New System.Drawing.Size(30, 26)
        Me.AddPrinterButton.Text = "-"
        Me.GeneralTab.Controls.Add(Me.AddPrinterButton)
        '
        'CopiesSpinEdit
        '
        Me.CopiesSpinEdit.Name = "CopiesSpinEdit"
        Me.CopiesSpinEdit.Location = New System.Drawing.Point(235, 70)
        Me.CopiesSpinEdit.Size = New System.Drawing.Size(80, 20)
        Me.CopiesSpinEdit.Properties.MinValue = 1D
        Me.CopiesSpinEdit.Properties.MaxValue = 600D
        Me.GeneralTab.Controls.Add(Me.CopiesSpinEdit)
        '
        'RemovePrinterButton
        '
        Me.RemovePrinterButton.Name = "RemovePrinterButton"
        Me.RemovePrinterButton.Location = New System.Drawing.Point(320, 68)
        Me.RemovePrinterButton.Size = New System.Drawing.Size(30, 26)
        Me.RemovePrinterButton.Text = "+"
        Me.GeneralTab.Controls.Add(Me.RemovePrinterButton)
        '
        'EnableLoggingCheckBox
        '
        Me.EnableLoggingCheckBox.Name = "EnableLoggingCheckBox"
        Me.EnableLoggingCheckBox.Location = New System.Drawing.Point(10, 104)
        Me.EnableLoggingCheckBox.Size = New System.Drawing.Size(300, 22)
        Me.EnableLoggingCheckBox.Text = "Pallet id is mandatory"
        Me.GeneralTab.Controls.Add(Me.EnableLoggingCheckBox)
        '
        'AutoPrintCheckBox
        '
        Me.AutoPrintCheckBox.Name = "AutoPrintCheckBox"
        Me.AutoPrintCheckBox.Location = New System.Drawing.Point(10, 130)
        Me.AutoPrintCheckBox.Size = New System.Drawing.Size(300, 22)
        Me.AutoPrintCheckBox.Text = "Run stand-alone (item file)"
        Me.GeneralTab.Controls.Add(Me.AutoPrintCheckBox)
        '
        'FileDialogLabel
        '
        Me.FileDialogLabel.Name = "FileDialogLabel"
        Me.FileDialogLabel.Location = New System.Drawing.Point(10, 162)
        Me.FileDialogLabel.Size = New System.Drawing.Size(180, 20)
        Me.FileDialogLabel.Text = "Item file"
        Me.GeneralTab.Controls.Add(Me.FileDialogLabel)
        '
        'BarcodeTextBox
        '
        Me.BarcodeTextBox.Name = "BarcodeTextBox"
        Me.BarcodeTextBox.Location = New System.Drawing.Point(200, 160)
        Me.BarcodeTextBox.Size = New System.Drawing.Size(280, 20)
        Me.GeneralTab.Controls.Add(Me.BarcodeTextBox)
        '
        'DateBrowseButton
        '
        Me.DateBrowseButton.Name = "DateBrowseButton"
        Me.DateBrowseButton.Location = New System.Drawing.Point(485, 156)
        Me.DateBrowseButton.Size = New System.Drawing.Size(30, 26)
        Me.DateBrowseButton.Text = "..."
        Me.GeneralTab.Controls.Add(Me.DateBrowseButton)
        '
        'FolderLabel
        '
        Me.FolderLabel.Name = "FolderLabel"
        Me.FolderLabel.Location = New System.Drawing.Point(10, 12)
        Me.FolderLabel.Size = New System.Drawing.Size(180, 20)
        Me.FolderLabel.Text = "Reader IP address"
        Me.ConnectionTab.Controls.Add(Me.FolderLabel)
        '
        'LabelTextBox
        '
        Me.LabelTextBox.Name = "LabelTextBox"
        Me.LabelTextBox.Location = New System.Drawing.Point(200, 10)
        Me.LabelTextBox.Size = New System.Drawing.Size(150, 20)
        Me.ConnectionTab.Controls.Add(Me.LabelTextBox)
        '
        'ApplyButton2
        '
        Me.ApplyButton2.Name = "ApplyButton2"
        Me.ApplyButton2.Location = New System.Drawing.Point(360, 6)
        Me.ApplyButton2.Size = New System.Drawing.Size(70, 28)
        Me.ApplyButton2.Text = "Ping"
        Me.ConnectionTab.Controls.Add(Me.ApplyButton2)
        '
        'FontSizeLabel
        '
        Me.FontSizeLabel.Name = "FontSizeLabel"
        Me.FontSizeLabel.Location = New System.Drawing.Point(10, 42)
        Me.FontSizeLabel.Size = New System.Drawing.Size(180, 20)
        Me.FontSizeLabel.Text = "Transmit power"
        Me.ConnectionTab.Controls.Add(Me.FontSizeLabel)
        '
        'DatabaseTextBox
        '
        Me.DatabaseTextBox.Name = "DatabaseTextBox"
        Me.DatabaseTextBox.Location = New System.Drawing.Point(200, 40)
        Me.DatabaseTextBox.Size = New System.Drawing.Size(80, 20)
        Me.ConnectionTab.Controls.Add(Me.DatabaseTextBox)
        '
        'OrientationLabel
        '
        Me.OrientationLabel.Name = "OrientationLabel"
        Me.OrientationLabel.Location = New System.Drawing.Point(285, 42)
        Me.OrientationLabel.Size = New System.Drawing.Size(40, 20)
        Me.OrientationLabel.Text = "dBm"
        Me.ConnectionTab.Controls.Add(Me.OrientationLabel)
        '
        'FourthLabel
        '
        Me.FourthLabel.Name = "FourthLabel"
        Me.FourthLabel.Location = New System.Drawing.Point(10, 72)
        Me.FourthLabel.Size = New System.Drawing.Size(180, 20)
        Me.FourthLabel.Text = "Receive sensitivity"
        Me.ConnectionTab.Controls.Add(Me.FourthLabel)
        '
        'FourthTextBox
        '
        Me.FourthTextBox.Name = "FourthTextBox"
        Me.FourthTextBox.Location = New System.Drawing.Point(200, 70)
        Me.FourthTextBox.Size = New System.Drawing.Size(80, 20)
        Me.ConnectionTab.Controls.Add(Me.FourthTextBox)
        '
        'FifthLabel
        '
        Me.FifthLabel.Name = "FifthLabel"
        Me.FifthLabel.Location = New System.Drawing.Point(285, 72)
        Me.FifthLabel.Size = New System.Drawing.Size(40, 20)
        Me.FifthLabel.Text = "dBm"
        Me.ConnectionTab.Controls.Add(Me.FifthLabel)
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Location = New System.Drawing.Point(10, 12)
        Me.PasswordLabel.Size = New System.Drawing.Size(400, 20)
        Me.PasswordLabel.Text = "Host database connection string"
        Me.PrintingTab.Controls.Add(Me.PasswordLabel)
        '
        'HostAddressTextBox
        '
        Me.HostAddressTextBox.Name = "HostAddressTextBox"
        Me.HostAddressTextBox.Location = New System.Drawing.Point(10, 34)
        Me.HostAddressTextBox.Size = New System.Drawing.Size(520, 20)
        Me.PrintingTab.Controls.Add(Me.HostAddressTextBox)
        '
        'TestButton
        '
        Me.TestButton.Name = "TestButton"
        Me.TestButton.Location = New System.Drawing.Point(10, 64)
        Me.TestButton.Size = New System.Drawing.Size(80, 28)
        Me.TestButton.Text = "Test"
        Me.PrintingTab.Controls.Add(Me.TestButton)
        '
        'SixthLabel
        '
        Me.SixthLabel.Name = "SixthLabel"
        Me.SixthLabel.Location = New System.Drawing.Point(10, 12)
        Me.SixthLabel.Size = New System.Drawing.Size(180, 20)
        Me.SixthLabel.Text = "Zebra printer port"
        Me.GeneralTabPage.Controls.Add(Me.SixthLabel)
        '
        'PrinterComboBox
        '
        Me.PrinterComboBox.Name = "PrinterComboBox"
        Me.PrinterComboBox.Location = New System.Drawing.Point(200, 10)
        Me.PrinterComboBox.Size = New System.Drawing.Size(200, 21)
        Me.GeneralTabPage.Controls.Add(Me.PrinterComboBox)
        '
        'PrinterPortLabel
        '
        Me.PrinterPortLabel.Name = "PrinterPortLabel"
        Me.PrinterPortLabel.Location = New System.Drawing.Point(10, 12)
        Me.PrinterPortLabel.Size = New System.Drawing.Size(180, 20)
        Me.PrinterPortLabel.Text = "Manufacturer code"
        Me.PrinterTabPage.Controls.Add(Me.PrinterPortLabel)
        '
        'PortTextBox2
        '
        Me.PortTextBox2.Name = "PortTextBox2"
        Me.PortTextBox2.Location = New System.Drawing.Point(200, 10)
        Me.PortTextBox2.Size = New System.Drawing.Size(80, 20)
        Me.PortTextBox2.ReadOnly = True
        Me.PrinterTabPage.Controls.Add(Me.PortTextBox2)
        '
        'PrinterNameLabel
        '
        Me.PrinterNameLabel.Name = "PrinterNameLabel"
        Me.PrinterNameLabel.Location = New System.Drawing.Point(10, 42)
        Me.PrinterNameLabel.Size = New System.Drawing.Size(180, 20)
        Me.PrinterNameLabel.Text = "Plant code"
        Me.PrinterTabPage.Controls.Add(Me.PrinterNameLabel)
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.Location = New System.Drawing.Point(200, 40)
        Me.DescriptionTextBox.Size = New System.Drawing.Size(80, 20)
        Me.PrinterTabPage.Controls.Add(Me.DescriptionTextBox)
        '
        'PrinterPathLabel
        '
        Me.PrinterPathLabel.Name = "PrinterPathLabel"
        Me.PrinterPathLabel.Location = New System.Drawing.Point(10, 72)
        Me.PrinterPathLabel.Size = New System.Drawing.Size(180, 20)
        Me.PrinterPathLabel.Text = "Station id"
        Me.PrinterTabPage.Controls.Add(Me.PrinterPathLabel)
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.Location = New System.Drawing.Point(200, 70)
        Me.PasswordTextBox.Size = New System.Drawing.Size(80, 20)
        Me.PrinterTabPage.Controls.Add(Me.PasswordTextBox)
        '
        'FilterLabel
        '
        Me.FilterLabel.Name = "FilterLabel"
        Me.FilterLabel.Location = New System.Drawing.Point(10, 102)
        Me.FilterLabel.Size = New System.Drawing.Size(180, 20)
        Me.FilterLabel.Text = "Filter value"
        Me.PrinterTabPage.Controls.Add(Me.FilterLabel)
        '
        'PaperSizeComboBox
        '
        Me.PaperSizeComboBox.Name = "PaperSizeComboBox"
        Me.PaperSizeComboBox.Location = New System.Drawing.Point(200, 100)
        Me.PaperSizeComboBox.Size = New System.Drawing.Size(200, 21)
        Me.PaperSizeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrinterTabPage.Controls.Add(Me.PaperSizeComboBox)
        '
        'AutoStartCheckBox
        '
        Me.AutoStartCheckBox.Name = "AutoStartCheckBox"
        Me.AutoStartCheckBox.Location = New System.Drawing.Point(10, 132)
        Me.AutoStartCheckBox.Size = New System.Drawing.Size(300, 22)
        Me.AutoStartCheckBox.Text = "UMI bit set on label tags"
        Me.PrinterTabPage.Controls.Add(Me.AutoStartCheckBox)
        '
        'DateFormatLabel
        '
        Me.DateFormatLabel.Name = "DateFormatLabel"
        Me.DateFormatLabel.Location = New System.Drawing.Point(10, 12)
        Me.DateFormatLabel.Size = New System.Drawing.Size(180, 20)
        Me.DateFormatLabel.Text = "Shift 1 start"
        Me.DateTabPage.Controls.Add(Me.DateFormatLabel)
        '
        'StartDatePicker
        '
        Me.StartDatePicker.Name = "StartDatePicker"
        Me.StartDatePicker.Location = New System.Drawing.Point(200, 10)
        Me.StartDatePicker.Size = New System.Drawing.Size(100, 20)
        Me.StartDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.StartDatePicker.ShowUpDown = True
        Me.DateTabPage.Controls.Add(Me.StartDatePicker)
        '
        'StartDateLabel
        '
        Me.StartDateLabel.Name = "StartDateLabel"
        Me.StartDateLabel.Location = New System.Drawing.Point(10, 42)
        Me.StartDateLabel.Size = New System.Drawing.Size(180, 20)
        Me.StartDateLabel.Text = "Shift 2 start"
        Me.DateTabPage.Controls.Add(Me.StartDateLabel)
        '
        'EndDatePicker
        '
        Me.EndDatePicker.Name = "EndDatePicker"
        Me.EndDatePicker.Location = New System.Drawing.Point(200, 40)
        Me.EndDatePicker.Size = New System.Drawing.Size(100, 20)
        Me.EndDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.EndDatePicker.ShowUpDown = True
        Me.DateTabPage.Controls.Add(Me.EndDatePicker)
        '
        'EndDateLabel
        '
        Me.EndDateLabel.Name = "EndDateLabel"
        Me.EndDateLabel.Location = New System.Drawing.Point(10, 72)
        Me.EndDateLabel.Size = New System.Drawing.Size(180, 20)
        Me.EndDateLabel.Text = "Shift 3 start"
        Me.DateTabPage.Controls.Add(Me.EndDateLabel)
        '
        'DefaultDatePicker
        '
        Me.DefaultDatePicker.Name = "DefaultDatePicker"
        Me.DefaultDatePicker.Location = New System.Drawing.Point(200, 70)
        Me.DefaultDatePicker.Size = New System.Drawing.Size(100, 20)
        Me.DefaultDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DefaultDatePicker.ShowUpDown = True
        Me.DateTabPage.Controls.Add(Me.DefaultDatePicker)
        '
        'FontLabel
        '
        Me.FontLabel.Name = "FontLabel"
        Me.FontLabel.Location = New System.Drawing.Point(10, 12)
        Me.FontLabel.Size = New System.Drawing.Size(180, 20)
        Me.FontLabel.Text = "Current password"
        Me.LoggingTab.Controls.Add(Me.FontLabel)
        '
        'ContactTextBox
        '
        Me.ContactTextBox.Name = "ContactTextBox"
        Me.ContactTextBox.Location = New System.Drawing.Point(200, 10)
        Me.ContactTextBox.Size = New System.Drawing.Size(200, 20)
        Me.ContactTextBox.UseSystemPasswordChar = True
        Me.LoggingTab.Controls.Add(Me.ContactTextBox)
        '
        'MarginLabel
        '
        Me.MarginLabel.Name = "MarginLabel"
        Me.MarginLabel.Location = New System.Drawing.Point(10, 42)
        Me.MarginLabel.Size = New System.Drawing.Size(180, 20)
        Me.MarginLabel.Text = "New password"
        Me.LoggingTab.Controls.Add(Me.MarginLabel)
        '
        'MarginTextBox
        '
        Me.MarginTextBox.Name = "MarginTextBox"
        Me.MarginTextBox.Location = New System.Drawing.Point(200, 40)
        Me.MarginTextBox.Size = New System.Drawing.Size(200, 20)
        Me.MarginTextBox.UseSystemPasswordChar = True
        Me.LoggingTab.Controls.Add(Me.MarginTextBox)
        '
        'ScaleLabel
        '
        Me.ScaleLabel.Name = "ScaleLabel"
        Me.ScaleLabel.Location = New System.Drawing.Point(10, 72)
        Me.ScaleLabel.Size = New System.Drawing.Size(180, 20)
        Me.ScaleLabel.Text = "Confirm new password"
        Me.LoggingTab.Controls.Add(Me.ScaleLabel)
        '
        'PrinterNameConfirmTextBox
        '
        Me.PrinterNameConfirmTextBox.Name = "PrinterNameConfirmTextBox"
        Me.PrinterNameConfirmTextBox.Location = New System.Drawing.Point(200, 70)
        Me.PrinterNameConfirmTextBox.Size = New System.Drawing.Size(200, 20)
        Me.PrinterNameConfirmTextBox.UseSystemPasswordChar = True
        Me.LoggingTab.Controls.Add(Me.PrinterNameConfirmTextBox)
        '
        'ChooseFontButton
        '
        Me.ChooseFontButton.Name = "ChooseFontButton"
        Me.ChooseFontButton.Location = New System.Drawing.Point(200, 100)
        Me.ChooseFontButton.Size = New System.Drawing.Size(200, 28)
        Me.ChooseFontButton.Text = "Change password"
        Me.LoggingTab.Controls.Add(Me.ChooseFontButton)
        '
        'SaveButton
        '
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Location = New System.Drawing.Point(520, 430)
        Me.SaveButton.Size = New System.Drawing.Size(90, 32)
        Me.SaveButton.Text = "OK"
        '
        'CancelButton
        '
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Location = New System.Drawing.Point(620, 430)
        Me.CancelButton.Size = New System.Drawing.Size(90, 32)
        Me.CancelButton.Text = "Cancel"
        '
        'BrowseFileDialog
        '
        Me.BrowseFileDialog.Filter = "Item files (*.csv)|*.csv|All files (*.*)|*.*"
        AddHandler Me.Load, AddressOf Me.OnOptionsLoad
        AddHandler Me.SaveButton.Click, AddressOf Me.BtnOkClick
        AddHandler Me.CancelButton.Click, AddressOf Me.BtnCancelClick
        AddHandler Me.TestButton.Click, AddressOf Me.BtnTestClick
        AddHandler Me.ChooseFontButton.Click, AddressOf Me.BtnChangePasswordClick
        AddHandler Me.ApplyButton2.Click, AddressOf Me.OnApplyClick
        AddHandler Me.AddPrinterButton.Click, AddressOf Me.OnDecrementCopiesClick
        AddHandler Me.RemovePrinterButton.Click, AddressOf Me.OnIncrementCopiesClick
        AddHandler Me.DateBrowseButton.Click, AddressOf Me.OnBrowseClick
        AddHandler Me.ApplyButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me.OkButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me.LogBrowseButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me.BrowseButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me.FilterAddButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me.FilterRemoveButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me.PrinterBrowseButton.Click, AddressOf Me.OnButtonClick
        AddHandler Me.EnableLoggingCheckBox.CheckedChanged, AddressOf Me.OnCheckBoxChanged
        AddHandler Me.AutoPrintCheckBox.CheckedChanged, AddressOf Me.OnCheckBoxChanged
        AddHandler Me.AutoStartCheckBox.CheckedChanged, AddressOf Me.OnCheckBoxChanged
        '
        'frmOptions
        '
        Me.ClientSize = New System.Drawing.Size(720, 472)
        Me.Controls.Add(Me.PrinterLabel)
        Me.Controls.Add(Me.ServerLabel)
        Me.Controls.Add(Me.ButtonLayoutPanel)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.CancelButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmOptions"
        Me.Text = "Options"
        Me.ResumeLayout(False)
    End Sub

End Class
