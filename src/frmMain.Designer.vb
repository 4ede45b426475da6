Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainTabControl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents FirstTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents SecondTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents MenuButton As System.Windows.Forms.Button
    Friend WithEvents ButtonContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RowContextMenuCopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RowContextMenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RowContextMenuDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshTimer2 As System.Windows.Forms.Timer
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents BarcodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CopiesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CopiesLabel As System.Windows.Forms.Label
    Friend WithEvents PalletReportIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PrinterNameLabel As System.Windows.Forms.Label
    Friend WithEvents ItemNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PaperSizeLabel As System.Windows.Forms.Label
    Friend WithEvents ExpectedItemNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents DetailTabControl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents DetailFirstTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents DetailSecondTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailSaveButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents KeypadPanel As System.Windows.Forms.Panel
    Friend WithEvents ButtonContinue As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ButtonReprint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ProgressCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents PrintProgressBar As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents LayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents JobIdLabel As System.Windows.Forms.Label
    Friend WithEvents JobStatusLabel As System.Windows.Forms.Label
    Friend WithEvents JobDateLabel As System.Windows.Forms.Label
    Friend WithEvents JobPanel As System.Windows.Forms.Panel
    Friend WithEvents GridPallets As System.Windows.Forms.DataGridView
    Friend WithEvents JobIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JobNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JobStatusColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QueueGrid As System.Windows.Forms.DataGridView
    Friend WithEvents QueueIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QueueStateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LabelTotalCount As System.Windows.Forms.Label
    Friend WithEvents QueueTotalLabel As System.Windows.Forms.Label
    Friend WithEvents LabelTotalQty As System.Windows.Forms.Label
    Friend WithEvents QueueUpdatedLabel As System.Windows.Forms.Label
    Friend WithEvents ConnectionLabel As System.Windows.Forms.Label
    Friend WithEvents FooterLabelOne As System.Windows.Forms.Label
    Friend WithEvents FooterLabelTwo As System.Windows.Forms.Label
    Friend WithEvents FooterLabelThree As System.Windows.Forms.Label
    Friend WithEvents BusyPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterVersionLabel As System.Windows.Forms.Label
    Friend WithEvents IconImageList As System.Windows.Forms.ImageList
    Friend WithEvents ButtonThirdChoice As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ButtonSecondChoice As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ButtonFirstChoice As DevExpress.XtraEditors.SimpleButton

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.MainTabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.FirstTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.SecondTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.BarcodeTextBox = New System.Windows.Forms.TextBox()
        Me.KeyboardButtonPrimary = New RenleTro.OnScreenKeyboardButton()
        Me.CopiesLabel = New System.Windows.Forms.Label()
        Me.CopiesTextBox = New System.Windows.Forms.TextBox()
        Me.PrinterQtyButton = New System.Windows.Forms.Button()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.DetailSaveButton = New DevExpress.XtraEditors.SimpleButton()
        Me.KeypadPanel = New System.Windows.Forms.Panel()
        Me.ProgressCaptionLabel = New System.Windows.Forms.Label()
        Me.PrintProgressBar = New DevExpress.XtraEditors.ProgressBarControl()
        Me.ButtonReprint = New DevExpress.XtraEditors.SimpleButton()
        Me.ButtonContinue = New DevExpress.XtraEditors.SimpleButton()
        Me.BusyPanel = New System.Windows.Forms.Panel()
        Me.FooterVersionLabel = New System.Windows.Forms.Label()
        Me.FooterLabelThree = New System.Windows.Forms.Label()
        Me.ButtonFirstChoice = New DevExpress.XtraEditors.SimpleButton()
        Me.ButtonSecondChoice = New DevExpress.XtraEditors.SimpleButton()
        Me.ButtonThirdChoice = New DevExpress.XtraEditors.SimpleButton()
        Me.StatusCaptionLabel = New System.Windows.Forms.Label()
        Me.ExpectedItemNumberTextBox = New System.Windows.Forms.TextBox()
        Me.KeyboardButtonSecondary = New RenleTro.OnScreenKeyboardButton()
        Me.PaperSizeLabel = New System.Windows.Forms.Label()
        Me.ItemNumberTextBox = New System.Windows.Forms.TextBox()
        Me.PortalQuantityButton = New System.Windows.Forms.Button()
        Me.PrinterNameLabel = New System.Windows.Forms.Label()
        Me.PalletReportIdTextBox = New System.Windows.Forms.TextBox()
        Me.PalletIdKeyboardButton = New System.Windows.Forms.Button()
        Me.PortalDescriptionLabel = New System.Windows.Forms.Label()
        Me.DetailTabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.DetailFirstTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.ScanTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.FinishTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.DetailSecondTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.InstructionLabel = New DevExpress.XtraEditors.LabelControl()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.ElapsedLabel = New System.Windows.Forms.Label()
        Me.StopScanButton = New System.Windows.Forms.Button()
        Me.PortalCancelButton = New System.Windows.Forms.Button()
        Me.FinishMessageLabel = New DevExpress.XtraEditors.LabelControl()
        Me.FinishSendPalletButton = New System.Windows.Forms.Button()
        Me.PortalRescanButton = New System.Windows.Forms.Button()
        Me.FinishCancelScanButton = New System.Windows.Forms.Button()
        Me.LoadingPanel = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.JobPanel = New System.Windows.Forms.Panel()
        Me.GridPallets = New System.Windows.Forms.DataGridView()
        Me.JobIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JobNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JobStatusColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QueueGrid = New System.Windows.Forms.DataGridView()
        Me.QueueIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QueueStateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QueueUpdatedLabel = New System.Windows.Forms.Label()
        Me.LabelTotalQty = New System.Windows.Forms.Label()
        Me.QueueTotalLabel = New System.Windows.Forms.Label()
        Me.ConnectionLabel = New System.Windows.Forms.Label()
        Me.FooterLabelOne = New System.Windows.Forms.Label()
        Me.LabelTotalCount = New System.Windows.Forms.Label()
        Me.LayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.MenuButton = New System.Windows.Forms.Button()
        Me.JobIdLabel = New System.Windows.Forms.Label()
        Me.JobStatusLabel = New System.Windows.Forms.Label()
        Me.JobDateLabel = New System.Windows.Forms.Label()
        Me.FooterLabelTwo = New System.Windows.Forms.Label()
        Me.TimeLabel = New System.Windows.Forms.Label()
        Me.ButtonContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.RowContextMenuCopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowContextMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.RowContextMenuDeleteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IconImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.RefreshTimer2 = New System.Windows.Forms.Timer(Me._components)
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ElapsedTimer = New System.Windows.Forms.Timer(Me._components)
        Me.InitializationWorker = New System.ComponentModel.BackgroundWorker()
        Me.PalletWorker = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'ButtonContextMenu
        '
        Me.RowContextMenuCopyItem.Text = "Options"
        Me.RowContextMenuDeleteItem.Text = "Exit"
        Me.ButtonContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RowContextMenuCopyItem, Me.RowContextMenuSeparator, Me.RowContextMenuDeleteItem})
        Me.IconImageList.Images.AddRange(New System.Drawing.Image() {System.Drawing.SystemIcons.Information.ToBitmap(), System.Drawing.SystemIcons.Warning.ToBitmap(), System.Drawing.SystemIcons.Error.ToBitmap(), System.Drawing.SystemIcons.Question.ToBitmap()})
        Me.RefreshTimer2.Interval = 500
        Me.ElapsedTimer.Interval = 1000
        Me.PalletWorker.WorkerReportsProgress = True
        Me.InitializationWorker.WorkerReportsProgress = True
        '
        'MainTabControl
        '
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'FirstTabPage
        '
        Me.FirstTabPage.Name = "FirstTabPage"
        Me.FirstTabPage.Text = "Print Labels"
        Me.MainTabControl.TabPages.Add(Me.FirstTabPage)
        '
        'SecondTabPage
        '
        Me.SecondTabPage.Name = "SecondTabPage"
        Me.SecondTabPage.Text = "Portal Scan"
        Me.MainTabControl.TabPages.Add(Me.SecondTabPage)
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Location = New System.Drawing.Point(20, 22)
        Me.HeaderLabel.Size = New System.Drawing.Size(130, 20)
        Me.HeaderLabel.Text = "Item Number"
        Me.FirstTabPage.Controls.Add(Me.HeaderLabel)
        '
        'BarcodeTextBox
        '
        Me.BarcodeTextBox.Name = "BarcodeTextBox"
        Me.BarcodeTextBox.Location = New System.Drawing.Point(160, 20)
        Me.BarcodeTextBox.Size = New System.Drawing.Size(200, 20)
        Me.FirstTabPage.Controls.Add(Me.BarcodeTextBox)
        '
        'KeyboardButtonPrimary
        '
        Me.KeyboardButtonPrimary.Name = "KeyboardButtonPrimary"
        Me.KeyboardButtonPrimary.Location = New System.Drawing.Point(370, 16)
        Me.KeyboardButtonPrimary.Size = New System.Drawing.Size(90, 28)
        Me.KeyboardButtonPrimary.Text = "Keyboard"
        Me.FirstTabPage.Controls.Add(Me.KeyboardButtonPrimary)
        '
        'CopiesLabel
        '
        Me.CopiesLabel.Name = "CopiesLabel"
        Me.CopiesLabel.Location = New System.Drawing.Point(20, 62)
        Me.CopiesLabel.Size = New System.Drawing.Size(130, 20)
        Me.CopiesLabel.Text = "Copies"
        Me.FirstTabPage.Controls.Add(Me.CopiesLabel)
        '
        'CopiesTextBox
        '
        Me.CopiesTextBox.Name = "CopiesTextBox"
        Me.CopiesTextBox.Location = New System.Drawing.Point(160, 60)
        Me.CopiesTextBox.Size = New System.Drawing.Size(80, 20)
        Me.FirstTabPage.Controls.Add(Me.CopiesTextBox)
        '
        'PrinterQtyButton
        '
        Me.PrinterQtyButton.Name = "PrinterQtyButton"
        Me.PrinterQtyButton.Location = New System.Drawing.Point(250, 56)
        Me.PrinterQtyButton.Size = New System.Drawing.Size(40, 28)
        Me.PrinterQtyButton.Text = "..."
        Me.FirstTabPage.Controls.Add(Me.PrinterQtyButton)
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Location = New System.Drawing.Point(20, 100)
        Me.DescriptionLabel.Size = New System.Drawing.Size(500, 20)
        Me.FirstTabPage.Controls.Add(Me.DescriptionLabel)
        '
        'DetailPanel
        '
        Me.DetailPanel.Name = "DetailPanel"
        Me.DetailPanel.Location = New System.Drawing.Point(20, 130)
        Me.DetailPanel.Size = New System.Drawing.Size(200, 50)
        Me.FirstTabPage.Controls.Add(Me.DetailPanel)
        '
        'DetailSaveButton
        '
        Me.DetailSaveButton.Name = "DetailSaveButton"
        Me.DetailSaveButton.Text = "Print"
        Me.DetailSaveButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailPanel.Controls.Add(Me.DetailSaveButton)
        '
        'KeypadPanel
        '
        Me.KeypadPanel.Name = "KeypadPanel"
        Me.KeypadPanel.Location = New System.Drawing.Point(20, 200)
        Me.KeypadPanel.Size = New System.Drawing.Size(600, 120)
        Me.FirstTabPage.Controls.Add(Me.KeypadPanel)
        '
        'ProgressCaptionLabel
        '
        Me.ProgressCaptionLabel.Name = "ProgressCaptionLabel"
        Me.ProgressCaptionLabel.Location = New System.Drawing.Point(10, 10)
        Me.ProgressCaptionLabel.Size = New System.Drawing.Size(400, 20)
        Me.KeypadPanel.Controls.Add(Me.ProgressCaptionLabel)
        '
        'PrintProgressBar
        '
        Me.PrintProgressBar.Name = "PrintProgressBar"
        Me.PrintProgressBar.Location = New System.Drawing.Point(10, 36)
        Me.PrintProgressBar.Size = New System.Drawing.Size(400, 24)
        Me.KeypadPanel.Controls.Add(Me.PrintProgressBar)
        '
        'ButtonReprint
        '
        Me.ButtonReprint.Name = "ButtonReprint"
        Me.ButtonReprint.Location = New System.Drawing.Point(10, 72)
        Me.ButtonReprint.Size = New System.Drawing.Size(100, 36)
        Me.ButtonReprint.Text = "Pause"
        Me.KeypadPanel.Controls.Add(Me.ButtonReprint)
        '
        'ButtonContinue
        '
        Me.ButtonContinue.Name = "ButtonContinue"
        Me.ButtonContinue.Location = New System.Drawing.Point(120, 72)
        Me.ButtonContinue.Size = New System.Drawing.Size(100, 36)
        Me.ButtonContinue.Text = "Cancel"
        Me.KeypadPanel.Controls.Add(Me.ButtonContinue)
        '
        'BusyPanel
        '
        Me.BusyPanel.Name = "BusyPanel"
        Me.BusyPanel.Location = New System.Drawing.Point(20, 340)
        Me.BusyPanel.Size = New System.Drawing.Size(600, 130)
        Me.BusyPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BusyPanel.Visible = False
        Me.FirstTabPage.Controls.Add(Me.BusyPanel)
        '
        'FooterVersionLabel
        '
        Me.FooterVersionLabel.Name = "FooterVersionLabel"
        Me.FooterVersionLabel.Location = New System.Drawing.Point(10, 10)
        Me.FooterVersionLabel.Size = New System.Drawing.Size(40, 40)
        Me.FooterVersionLabel.ImageList = Me.IconImageList
        Me.BusyPanel.Controls.Add(Me.FooterVersionLabel)
        '
        'FooterLabelThree
        '
        Me.FooterLabelThree.Name = "FooterLabelThree"
        Me.FooterLabelThree.Location = New System.Drawing.Point(60, 10)
        Me.FooterLabelThree.Size = New System.Drawing.Size(520, 60)
        Me.BusyPanel.Controls.Add(Me.FooterLabelThree)
        '
        'ButtonFirstChoice
        '
        Me.ButtonFirstChoice.Name = "ButtonFirstChoice"
        Me.ButtonFirstChoice.Location = New System.Drawing.Point(250, 80)
        Me.ButtonFirstChoice.Size = New System.Drawing.Size(100, 36)
        Me.BusyPanel.Controls.Add(Me.ButtonFirstChoice)
        '
        'ButtonSecondChoice
        '
        Me.ButtonSecondChoice.Name = "ButtonSecondChoice"
        Me.ButtonSecondChoice.Location = New System.Drawing.Point(360, 80)
        Me.ButtonSecondChoice.Size = New System.Drawing.Size(100, 36)
        Me.BusyPanel.Controls.Add(Me.ButtonSecondChoice)
        '
        'ButtonThirdChoice
        '
        Me.ButtonThirdChoice.Name = "ButtonThirdChoice"
        Me.ButtonThirdChoice.Location = New System.Drawing.Point(470, 80)
        Me.ButtonThirdChoice.Size = New System.Drawing.Size(100, 36)
        Me.BusyPanel.Controls.Add(Me.ButtonThirdChoice)
        '
        'StatusCaptionLabel
        '
        Me.StatusCaptionLabel.Name = "StatusCaptionLabel"
        Me.StatusCaptionLabel.Location = New System.Drawing.Point(20, 22)
        Me.StatusCaptionLabel.Size = New System.Drawing.Size(130, 20)
        Me.StatusCaptionLabel.Text = "Expected Item"
        Me.SecondTabPage.Controls.Add(Me.StatusCaptionLabel)
        '
        'ExpectedItemNumberTextBox
        '
        Me.ExpectedItemNumberTextBox.Name = "ExpectedItemNumberTextBox"
        Me.ExpectedItemNumberTextBox.Location = New System.Drawing.Point(160, 20)
        Me.ExpectedItemNumberTextBox.Size = New System.Drawing.Size(200, 20)
        Me.SecondTabPage.Controls.Add(Me.ExpectedItemNumberTextBox)
        '
        'KeyboardButtonSecondary
        '
        Me.KeyboardButtonSecondary.Name = "KeyboardButtonSecondary"
        Me.KeyboardButtonSecondary.Location = New System.Drawing.Point(370, 16)
        Me.KeyboardButtonSecondary.Size = New System.Drawing.Size(80, 28)
        Me.KeyboardButtonSecondary.Text = "Keyboard"
        Me.SecondTabPage.Controls.Add(Me.KeyboardButtonSecondary)
        '
        'PaperSizeLabel
        '
        Me.PaperSizeLabel.Name = "PaperSizeLabel"
        Me.PaperSizeLabel.Location = New System.Drawing.Point(20, 62)
        Me.PaperSizeLabel.Size = New System.Drawing.Size(130, 20)
        Me.PaperSizeLabel.Text = "Quantity"
        Me.SecondTabPage.Controls.Add(Me.PaperSizeLabel)
        '
        'ItemNumberTextBox
        '
        Me.ItemNumberTextBox.Name = "ItemNumberTextBox"
        Me.ItemNumberTextBox.Location = New System.Drawing.Point(160, 60)
        Me.ItemNumberTextBox.Size = New System.Drawing.Size(80, 20)
        Me.SecondTabPage.Controls.Add(Me.ItemNumberTextBox)
        '
        'PortalQuantityButton
        '
        Me.PortalQuantityButton.Name = "PortalQuantityButton"
        Me.PortalQuantityButton.Location = New System.Drawing.Point(250, 56)
        Me.PortalQuantityButton.Size = New System.Drawing.Size(40, 28)
        Me.PortalQuantityButton.Text = "..."
        Me.SecondTabPage.Controls.Add(Me.PortalQuantityButton)
        '
        'PrinterNameLabel
        '
        Me.PrinterNameLabel.Name = "PrinterNameLabel"
        Me.PrinterNameLabel.Location = New System.Drawing.Point(20, 102)
        Me.PrinterNameLabel.Size = New System.Drawing.Size(130, 20)
        Me.PrinterNameLabel.Text = "Pallet Id"
        Me.SecondTabPage.Controls.Add(Me.PrinterNameLabel)
        '
        'PalletReportIdTextBox
        '
        Me.PalletReportIdTextBox.Name = "PalletReportIdTextBox"
        Me.PalletReportIdTextBox.Location = New System.Drawing.Point(160, 100)
        Me.PalletReportIdTextBox.Size = New System.Drawing.Size(200, 20)
        Me.SecondTabPage.Controls.Add(Me.PalletReportIdTextBox)
        '
        'PalletIdKeyboardButton
        '
        Me.PalletIdKeyboardButton.Name = "PalletIdKeyboardButton"
        Me.PalletIdKeyboardButton.Location = New System.Drawing.Point(370, 96)
        Me.PalletIdKeyboardButton.Size = New System.Drawing.Size(40, 28)
        Me.PalletIdKeyboardButton.Text = "..."
        Me.SecondTabPage.Controls.Add(Me.PalletIdKeyboardButton)
        '
        'PortalDescriptionLabel
        '
        Me.PortalDescriptionLabel.Name = "PortalDescriptionLabel"
        Me.PortalDescriptionLabel.Location = New System.Drawing.Point(20, 134)
        Me.PortalDescriptionLabel.Size = New System.Drawing.Size(420, 20)
        Me.SecondTabPage.Controls.Add(Me.PortalDescriptionLabel)
        '
        'DetailTabControl
        '
        Me.DetailTabControl.Name = "DetailTabControl"
        Me.DetailTabControl.Location = New System.Drawing.Point(20, 160)
        Me.DetailTabControl.Size = New System.Drawing.Size(420, 280)
        Me.SecondTabPage.Controls.Add(Me.DetailTabControl)
        '
        'DetailFirstTabPage
        '
        Me.DetailFirstTabPage.Name = "DetailFirstTabPage"
        Me.DetailFirstTabPage.Text = "Start"
        Me.DetailTabControl.TabPages.Add(Me.DetailFirstTabPage)
        '
        'ScanTabPage
        '
        Me.ScanTabPage.Name = "ScanTabPage"
        Me.ScanTabPage.Text = "Scan"
        Me.DetailTabControl.TabPages.Add(Me.ScanTabPage)
        '
        'FinishTabPage
        '
        Me.FinishTabPage.Name = "FinishTabPage"
        Me.FinishTabPage.Text = "Finish"
        Me.DetailTabControl.TabPages.Add(Me.FinishTabPage)
        '
        'DetailSecondTabPage
        '
        Me.DetailSecondTabPage.Name = "DetailSecondTabPage"
        Me.DetailSecondTabPage.Text = "Send"
        Me.DetailTabControl.TabPages.Add(Me.DetailSecondTabPage)
        '
        'InstructionLabel
        '
        Me.InstructionLabel.Name = "InstructionLabel"
        Me.InstructionLabel.Location = New System.Drawing.Point(10, 10)
        Me.InstructionLabel.Size = New System.Drawing.Size(380, 40)
        Me.InstructionLabel.Text = "Enter the expected item, quantity and pallet id, then start the scan."
        Me.DetailFirstTabPage.Controls.Add(Me.InstructionLabel)
        '
        'ButtonClear
        '
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Location = New System.Drawing.Point(10, 60)
        Me.ButtonClear.Size = New System.Drawing.Size(150, 40)
        Me.ButtonClear.Text = "Start Scan"
        Me.DetailFirstTabPage.Controls.Add(Me.ButtonClear)
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Location = New System.Drawing.Point(10, 10)
        Me.CaptionLabel.Size = New System.Drawing.Size(200, 20)
        Me.CaptionLabel.Text = "Scanning, time left:"
        Me.ScanTabPage.Controls.Add(Me.CaptionLabel)
        '
        'ElapsedLabel
        '
        Me.ElapsedLabel.Name = "ElapsedLabel"
        Me.ElapsedLabel.Location = New System.Drawing.Point(220, 10)
        Me.ElapsedLabel.Size = New System.Drawing.Size(150, 20)
        Me.ScanTabPage.Controls.Add(Me.ElapsedLabel)
        '
        'StopScanButton
        '
        Me.StopScanButton.Name = "StopScanButton"
        Me.StopScanButton.Location = New System.Drawing.Point(10, 60)
        Me.StopScanButton.Size = New System.Drawing.Size(150, 40)
        Me.StopScanButton.Text = "Stop"
        Me.ScanTabPage.Controls.Add(Me.StopScanButton)
        '
        'PortalCancelButton
        '
        Me.PortalCancelButton.Name = "PortalCancelButton"
        Me.PortalCancelButton.Location = New System.Drawing.Point(170, 60)
        Me.PortalCancelButton.Size = New System.Drawing.Size(150, 40)
        Me.PortalCancelButton.Text = "Cancel"
        Me.ScanTabPage.Controls.Add(Me.PortalCancelButton)
        '
        'FinishMessageLabel
        '
        Me.FinishMessageLabel.Name = "FinishMessageLabel"
        Me.FinishMessageLabel.Location = New System.Drawing.Point(10, 10)
        Me.FinishMessageLabel.Size = New System.Drawing.Size(380, 40)
        Me.FinishTabPage.Controls.Add(Me.FinishMessageLabel)
        '
        'FinishSendPalletButton
        '
        Me.FinishSendPalletButton.Name = "FinishSendPalletButton"
        Me.FinishSendPalletButton.Location = New System.Drawing.Point(10, 60)
        Me.FinishSendPalletButton.Size = New System.Drawing.Size(120, 40)
        Me.FinishSendPalletButton.Text = "Send Pallet"
        Me.FinishTabPage.Controls.Add(Me.FinishSendPalletButton)
        '
        'PortalRescanButton
        '
        Me.PortalRescanButton.Name = "PortalRescanButton"
        Me.PortalRescanButton.Location = New System.Drawing.Point(140, 60)
        Me.PortalRescanButton.Size = New System.Drawing.Size(120, 40)
        Me.PortalRescanButton.Text = "Rescan"
        Me.FinishTabPage.Controls.Add(Me.PortalRescanButton)
        '
        'FinishCancelScanButton
        '
        Me.FinishCancelScanButton.Name = "FinishCancelScanButton"
        Me.FinishCancelScanButton.Location = New System.Drawing.Point(270, 60)
        Me.FinishCancelScanButton.Size = New System.Drawing.Size(120, 40)
        Me.FinishCancelScanButton.Text = "Cancel"
        Me.FinishTabPage.Controls.Add(Me.FinishCancelScanButton)
        '
        'LoadingPanel
        '
        Me.LoadingPanel.Name = "LoadingPanel"
        Me.LoadingPanel.Location = New System.Drawing.Point(10, 10)
        Me.LoadingPanel.Size = New System.Drawing.Size(380, 80)
        Me.LoadingPanel.Caption = "Sending the pallet"
        Me.LoadingPanel.Visible = False
        Me.DetailSecondTabPage.Controls.Add(Me.LoadingPanel)
        '
        'JobPanel
        '
        Me.JobPanel.Name = "JobPanel"
        Me.JobPanel.Location = New System.Drawing.Point(460, 16)
        Me.JobPanel.Size = New System.Drawing.Size(500, 430)
        Me.SecondTabPage.Controls.Add(Me.JobPanel)
        '
        'GridPallets
        '
        Me.GridPallets.Name = "GridPallets"
        Me.GridPallets.Location = New System.Drawing.Point(0, 0)
        Me.GridPallets.Size = New System.Drawing.Size(500, 200)
        Me.GridPallets.AllowUserToAddRows = False
        Me.GridPallets.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.JobIdColumn, Me.JobNameColumn, Me.JobStatusColumn})
        Me.JobPanel.Controls.Add(Me.GridPallets)
        '
        'JobIdColumn
        '
        Me.JobIdColumn.Name = "JobIdColumn"
        Me.JobIdColumn.HeaderText = "Item Number"
        '
        'JobNameColumn
        '
        Me.JobNameColumn.Name = "JobNameColumn"
        Me.JobNameColumn.HeaderText = "Description"
        '
        'JobStatusColumn
        '
        Me.JobStatusColumn.Name = "JobStatusColumn"
        Me.JobStatusColumn.HeaderText = "Quantity"
        '
        'QueueGrid
        '
        Me.QueueGrid.Name = "QueueGrid"
        Me.QueueGrid.Location = New System.Drawing.Point(0, 210)
        Me.QueueGrid.Size = New System.Drawing.Size(500, 150)
        Me.QueueGrid.AllowUserToAddRows = False
        Me.QueueGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.QueueIdColumn, Me.QueueStateColumn})
        Me.JobPanel.Controls.Add(Me.QueueGrid)
        '
        'QueueIdColumn
        '
        Me.QueueIdColumn.Name = "QueueIdColumn"
        Me.QueueIdColumn.HeaderText = "Tag"
        '
        'QueueStateColumn
        '
        Me.QueueStateColumn.Name = "QueueStateColumn"
        Me.QueueStateColumn.HeaderText = "Reason"
        '
        'QueueUpdatedLabel
        '
        Me.QueueUpdatedLabel.Name = "QueueUpdatedLabel"
        Me.QueueUpdatedLabel.Location = New System.Drawing.Point(0, 372)
        Me.QueueUpdatedLabel.Size = New System.Drawing.Size(70, 20)
        Me.QueueUpdatedLabel.Text = "Expected:"
        Me.JobPanel.Controls.Add(Me.QueueUpdatedLabel)
        '
        'LabelTotalQty
        '
        Me.LabelTotalQty.Name = "LabelTotalQty"
        Me.LabelTotalQty.Location = New System.Drawing.Point(70, 372)
        Me.LabelTotalQty.Size = New System.Drawing.Size(60, 20)
        Me.JobPanel.Controls.Add(Me.LabelTotalQty)
        '
        'QueueTotalLabel
        '
        Me.QueueTotalLabel.Name = "QueueTotalLabel"
        Me.QueueTotalLabel.Location = New System.Drawing.Point(140, 372)
        Me.QueueTotalLabel.Size = New System.Drawing.Size(50, 20)
        Me.QueueTotalLabel.Text = "Good:"
        Me.JobPanel.Controls.Add(Me.QueueTotalLabel)
        '
        'ConnectionLabel
        '
        Me.ConnectionLabel.Name = "ConnectionLabel"
        Me.ConnectionLabel.Location = New System.Drawing.Point(190, 372)
        Me.ConnectionLabel.Size = New System.Drawing.Size(60, 20)
        Me.JobPanel.Controls.Add(Me.ConnectionLabel)
        '
        'FooterLabelOne
        '
        Me.FooterLabelOne.Name = "FooterLabelOne"
        Me.FooterLabelOne.Location = New System.Drawing.Point(260, 372)
        Me.FooterLabelOne.Size = New System.Drawing.Size(50, 20)
        Me.FooterLabelOne.Text = "Bad:"
        Me.JobPanel.Controls.Add(Me.FooterLabelOne)
        '
        'LabelTotalCount
        '
        Me.LabelTotalCount.Name = "LabelTotalCount"
        Me.LabelTotalCount.Location = New System.Drawing.Point(310, 372)
        Me.LabelTotalCount.Size = New System.Drawing.Size(60, 20)
        Me.JobPanel.Controls.Add(Me.LabelTotalCount)
        '
        'LayoutPanel
        '
        Me.LayoutPanel.Name = "LayoutPanel"
        Me.LayoutPanel.Height = 40
        Me.LayoutPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LayoutPanel.ColumnCount = 6
        Me.LayoutPanel.RowCount = 1
        '
        'MenuButton
        '
        Me.MenuButton.Name = "MenuButton"
        Me.MenuButton.Text = "Menu"
        Me.LayoutPanel.Controls.Add(Me.MenuButton)
        '
        'JobIdLabel
        '
        Me.JobIdLabel.Name = "JobIdLabel"
        Me.JobIdLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel.Controls.Add(Me.JobIdLabel)
        '
        'JobStatusLabel
        '
        Me.JobStatusLabel.Name = "JobStatusLabel"
        Me.JobStatusLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel.Controls.Add(Me.JobStatusLabel)
        '
        'JobDateLabel
        '
        Me.JobDateLabel.Name = "JobDateLabel"
        Me.JobDateLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel.Controls.Add(Me.JobDateLabel)
        '
        'FooterLabelTwo
        '
        Me.FooterLabelTwo.Name = "FooterLabelTwo"
        Me.FooterLabelTwo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel.Controls.Add(Me.FooterLabelTwo)
        '
        'TimeLabel
        '
        Me.TimeLabel.Name = "TimeLabel"
        Me.TimeLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel.Controls.Add(Me.TimeLabel)
        AddHandler Me.MenuButton.Click, AddressOf Me.ShowContextMenu
        AddHandler Me.RowContextMenuCopyItem.Click, AddressOf Me.ShowOptionsDialog
        AddHandler Me.RowContextMenuDeleteItem.Click, AddressOf Me.OpenSettingsClicked
        AddHandler Me.RefreshTimer2.Tick, AddressOf Me.UpdateTabColors
        AddHandler Me.MainTabControl.SelectedPageChanged, AddressOf Me.OnTabPageChanged
        AddHandler Me.DetailTabControl.SelectedPageChanged, AddressOf Me.OnTabPageChanged2
        AddHandler Me.InitializationWorker.DoWork, AddressOf Me.LoadRecordsWork
        AddHandler Me.InitializationWorker.ProgressChanged, AddressOf Me.OnLoadProgressChanged
        AddHandler Me.InitializationWorker.RunWorkerCompleted, AddressOf Me.OnWorkerCompleted
        AddHandler Me.PalletWorker.DoWork, AddressOf Me.OnPalletWork
        AddHandler Me.PalletWorker.ProgressChanged, AddressOf Me.OnPalletWorkProgress
        AddHandler Me.PalletWorker.RunWorkerCompleted, AddressOf Me.OnPalletWorkCompleted
        AddHandler Me.DetailSaveButton.Click, AddressOf Me.OnFormLoad2
        AddHandler Me.ButtonReprint.Click, AddressOf Me.OnModeButtonClick
        AddHandler Me.ButtonContinue.Click, AddressOf Me.OnKeypadToggled
        AddHandler Me.PrinterQtyButton.Click, AddressOf Me.OnQuantityKeypadClosed
        AddHandler Me.ButtonFirstChoice.Click, AddressOf Me.OnActionButtonClick
        AddHandler Me.ButtonSecondChoice.Click, AddressOf Me.OnActionButtonClick
        AddHandler Me.ButtonThirdChoice.Click, AddressOf Me.OnActionButtonClick
        AddHandler Me.ButtonClear.Click, AddressOf Me.OnButtonClearClick
        AddHandler Me.StopScanButton.Click, AddressOf Me.OnStopClicked
        AddHandler Me.RefreshTimer.Tick, AddressOf Me.OnStopClicked
        AddHandler Me.ElapsedTimer.Tick, AddressOf Me.UpdateElapsedTime
        AddHandler Me.PortalQuantityButton.Click, AddressOf Me.OnGroupKeypadClosed
        AddHandler Me.PalletIdKeyboardButton.Click, AddressOf Me.OnPalletKeypadClosed
        AddHandler Me.PortalCancelButton.Click, AddressOf Me.OnResetTabClick
        AddHandler Me.PortalRescanButton.Click, AddressOf Me.OnShowTabClick
        AddHandler Me.FinishCancelScanButton.Click, AddressOf Me.OnHideTabClick
        AddHandler Me.FinishSendPalletButton.Click, AddressOf Me.OnLoadStart
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(1000, 560)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.LayoutPanel)
        Me.Name = "frmMain"
        Me.Text = "Printer Portal"
        Me.ResumeLayout(False)
    End Sub

End Class
