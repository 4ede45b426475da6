Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainTabControl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents FirstTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents SecondTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents MenuButton As System.Windows.Forms.Button
    Friend WithEvents ButtonContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshTimer2 As System.Windows.Forms.Timer
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents BarcodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CopiesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CopiesLabel As System.Windows.Forms.Label
    Friend WithEvents PalletReportIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPortalQuantity As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ExpectedItemNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DetailTabControl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents DetailFirstTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents DetailSecondTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents btnPrintStart As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlPrintStatus As System.Windows.Forms.Panel
    Friend WithEvents btnPrintCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPrintPause As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ProgressCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents PrintProgressBar As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents LayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblReaderStatus As System.Windows.Forms.Label
    Friend WithEvents lblPrinterStatus As System.Windows.Forms.Label
    Friend WithEvents lblHostStatus As System.Windows.Forms.Label
    Friend WithEvents pnlObsInfo As System.Windows.Forms.Panel
    Friend WithEvents GridPallets As System.Windows.Forms.DataGridView
    Friend WithEvents colItemNumberDGV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescriptionDGV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colQuantityDGV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvBadTags As System.Windows.Forms.DataGridView
    Friend WithEvents colTagId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFailReason As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblCurBadTags As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblExpectedQty As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblCurGoodTags As System.Windows.Forms.Label
    Friend WithEvents FooterLabelOne As System.Windows.Forms.Label
    Friend WithEvents lblCurrentShift As System.Windows.Forms.Label
    Friend WithEvents FooterLabelThree As System.Windows.Forms.Label
    Friend WithEvents BusyPanel As System.Windows.Forms.Panel
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    Friend WithEvents IconImageList As System.Windows.Forms.ImageList
    Friend WithEvents btnPrintStatusOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPrintStatusCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPrintStatusResume As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPortalStartScan As System.Windows.Forms.Button
    Friend WithEvents StopScanButton As System.Windows.Forms.Button
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents lblScanTimeRemainingValue As System.Windows.Forms.Label
    Friend WithEvents ScanTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PortalCancelButton As System.Windows.Forms.Button
    Friend WithEvents PortalRescanButton As System.Windows.Forms.Button
    Friend WithEvents FinishMessageLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FinishTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents InstructionLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FinishSendPalletButton As System.Windows.Forms.Button
    Friend WithEvents InitializationWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents RfidScanTimeoutTimer As System.Windows.Forms.Timer
    Friend WithEvents ScanCountDownTimer As System.Windows.Forms.Timer
    Friend WithEvents LoadingPanel As DevExpress.XtraWaitForm.ProgressPanel
    Private WithEvents PortalQuantityButton As System.Windows.Forms.Button
    Friend WithEvents PortalDescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents PalletWorker As System.ComponentModel.BackgroundWorker
    Private WithEvents PrinterQtyButton As System.Windows.Forms.Button
    Friend WithEvents KeyboardButtonPrimary As RenleTro.OnScreenKeyboardButton
    Friend WithEvents KeyboardButtonSecondary As RenleTro.OnScreenKeyboardButton
    Private WithEvents PalletIdKeyboardButton As System.Windows.Forms.Button
    Friend WithEvents FinishCancelScanButton As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label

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
        Me.btnPrintStart = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlPrintStatus = New System.Windows.Forms.Panel()
        Me.ProgressCaptionLabel = New System.Windows.Forms.Label()
        Me.PrintProgressBar = New DevExpress.XtraEditors.ProgressBarControl()
        Me.btnPrintPause = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrintCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.BusyPanel = New System.Windows.Forms.Panel()
        Me.lblIcon = New System.Windows.Forms.Label()
        Me.FooterLabelThree = New System.Windows.Forms.Label()
        Me.btnPrintStatusResume = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrintStatusCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrintStatusOK = New DevExpress.XtraEditors.SimpleButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ExpectedItemNumberTextBox = New System.Windows.Forms.TextBox()
        Me.KeyboardButtonSecondary = New RenleTro.OnScreenKeyboardButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPortalQuantity = New System.Windows.Forms.TextBox()
        Me.PortalQuantityButton = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PalletReportIdTextBox = New System.Windows.Forms.TextBox()
        Me.PalletIdKeyboardButton = New System.Windows.Forms.Button()
        Me.PortalDescriptionLabel = New System.Windows.Forms.Label()
        Me.DetailTabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.DetailFirstTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.ScanTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.FinishTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.DetailSecondTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.InstructionLabel = New DevExpress.XtraEditors.LabelControl()
        Me.btnPortalStartScan = New System.Windows.Forms.Button()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.lblScanTimeRemainingValue = New System.Windows.Forms.Label()
        Me.StopScanButton = New System.Windows.Forms.Button()
        Me.PortalCancelButton = New System.Windows.Forms.Button()
        Me.FinishMessageLabel = New DevExpress.XtraEditors.LabelControl()
        Me.FinishSendPalletButton = New System.Windows.Forms.Button()
        Me.PortalRescanButton = New System.Windows.Forms.Button()
        Me.FinishCancelScanButton = New System.Windows.Forms.Button()
        Me.LoadingPanel = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.pnlObsInfo = New System.Windows.Forms.Panel()
        Me.GridPallets = New System.Windows.Forms.DataGridView()
        Me.colItemNumberDGV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescriptionDGV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQuantityDGV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvBadTags = New System.Windows.Forms.DataGridView()
        Me.colTagId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFailReason = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblExpectedQty = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCurGoodTags = New System.Windows.Forms.Label()
        Me.FooterLabelOne = New System.Windows.Forms.Label()
        Me.lblCurBadTags = New System.Windows.Forms.Label()
        Me.LayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.MenuButton = New System.Windows.Forms.Button()
        Me.lblReaderStatus = New System.Windows.Forms.Label()
        Me.lblPrinterStatus = New System.Windows.Forms.Label()
        Me.lblHostStatus = New System.Windows.Forms.Label()
        Me.lblCurrentShift = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.ButtonContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.IconImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.RefreshTimer2 = New System.Windows.Forms.Timer(Me._components)
        Me.RfidScanTimeoutTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ScanCountDownTimer = New System.Windows.Forms.Timer(Me._components)
        Me.InitializationWorker = New System.ComponentModel.BackgroundWorker()
        Me.PalletWorker = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'ButtonContextMenu
        '
        Me.mnuOptions.Text = "Options"
        Me.mnuExit.Text = "Exit"
        Me.ButtonContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions, Me.mnuSep1, Me.mnuExit})
        Me.IconImageList.Images.AddRange(New System.Drawing.Image() {System.Drawing.SystemIcons.Information.ToBitmap(), System.Drawing.SystemIcons.Warning.ToBitmap(), System.Drawing.SystemIcons.Error.ToBitmap(), System.Drawing.SystemIcons.Question.ToBitmap()})
        Me.RefreshTimer2.Interval = 500
        Me.ScanCountDownTimer.Interval = 1000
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
        'btnPrintStart
        '
        Me.btnPrintStart.Name = "btnPrintStart"
        Me.btnPrintStart.Text = "Print"
        Me.btnPrintStart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailPanel.Controls.Add(Me.btnPrintStart)
        '
        'pnlPrintStatus
        '
        Me.pnlPrintStatus.Name = "pnlPrintStatus"
        Me.pnlPrintStatus.Location = New System.Drawing.Point(20, 200)
        Me.pnlPrintStatus.Size = New System.Drawing.Size(600, 120)
        Me.FirstTabPage.Controls.Add(Me.pnlPrintStatus)
        '
        'ProgressCaptionLabel
        '
        Me.ProgressCaptionLabel.Name = "ProgressCaptionLabel"
        Me.ProgressCaptionLabel.Location = New System.Drawing.Point(10, 10)
        Me.ProgressCaptionLabel.Size = New System.Drawing.Size(400, 20)
        Me.pnlPrintStatus.Controls.Add(Me.ProgressCaptionLabel)
        '
        'PrintProgressBar
        '
        Me.PrintProgressBar.Name = "PrintProgressBar"
        Me.PrintProgressBar.Location = New System.Drawing.Point(10, 36)
        Me.PrintProgressBar.Size = New System.Drawing.Size(400, 24)
        Me.pnlPrintStatus.Controls.Add(Me.PrintProgressBar)
        '
        'btnPrintPause
        '
        Me.btnPrintPause.Name = "btnPrintPause"
        Me.btnPrintPause.Location = New System.Drawing.Point(10, 72)
        Me.btnPrintPause.Size = New System.Drawing.Size(100, 36)
        Me.btnPrintPause.Text = "Pause"
        Me.pnlPrintStatus.Controls.Add(Me.btnPrintPause)
        '
        'btnPrintCancel
        '
        Me.btnPrintCancel.Name = "btnPrintCancel"
        Me.btnPrintCancel.Location = New System.Drawing.Point(120, 72)
        Me.btnPrintCancel.Size = New System.Drawing.Size(100, 36)
        Me.btnPrintCancel.Text = "Cancel"
        Me.pnlPrintStatus.Controls.Add(Me.btnPrintCancel)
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
        'lblIcon
        '
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Location = New System.Drawing.Point(10, 10)
        Me.lblIcon.Size = New System.Drawing.Size(40, 40)
        Me.lblIcon.ImageList = Me.IconImageList
        Me.BusyPanel.Controls.Add(Me.lblIcon)
        '
        'FooterLabelThree
        '
        Me.FooterLabelThree.Name = "FooterLabelThree"
        Me.FooterLabelThree.Location = New System.Drawing.Point(60, 10)
        Me.FooterLabelThree.Size = New System.Drawing.Size(520, 60)
        Me.BusyPanel.Controls.Add(Me.FooterLabelThree)
        '
        'btnPrintStatusResume
        '
        Me.btnPrintStatusResume.Name = "btnPrintStatusResume"
        Me.btnPrintStatusResume.Location = New System.Drawing.Point(250, 80)
        Me.btnPrintStatusResume.Size = New System.Drawing.Size(100, 36)
        Me.BusyPanel.Controls.Add(Me.btnPrintStatusResume)
        '
        'btnPrintStatusCancel
        '
        Me.btnPrintStatusCancel.Name = "btnPrintStatusCancel"
        Me.btnPrintStatusCancel.Location = New System.Drawing.Point(360, 80)
        Me.btnPrintStatusCancel.Size = New System.Drawing.Size(100, 36)
        Me.BusyPanel.Controls.Add(Me.btnPrintStatusCancel)
        '
        'btnPrintStatusOK
        '
        Me.btnPrintStatusOK.Name = "btnPrintStatusOK"
        Me.btnPrintStatusOK.Location = New System.Drawing.Point(470, 80)
        Me.btnPrintStatusOK.Size = New System.Drawing.Size(100, 36)
        Me.BusyPanel.Controls.Add(Me.btnPrintStatusOK)
        '
        'Label4
        '
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(20, 22)
        Me.Label4.Size = New System.Drawing.Size(130, 20)
        Me.Label4.Text = "Expected Item"
        Me.SecondTabPage.Controls.Add(Me.Label4)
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
        'Label3
        '
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(20, 62)
        Me.Label3.Size = New System.Drawing.Size(130, 20)
        Me.Label3.Text = "Quantity"
        Me.SecondTabPage.Controls.Add(Me.Label3)
        '
        'txtPortalQuantity
        '
        Me.txtPortalQuantity.Name = "txtPortalQuantity"
        Me.txtPortalQuantity.Location = New System.Drawing.Point(160, 60)
        Me.txtPortalQuantity.Size = New System.Drawing.Size(80, 20)
        Me.SecondTabPage.Controls.Add(Me.txtPortalQuantity)
        '
        'PortalQuantityButton
        '
        Me.PortalQuantityButton.Name = "PortalQuantityButton"
        Me.PortalQuantityButton.Location = New System.Drawing.Point(250, 56)
        Me.PortalQuantityButton.Size = New System.Drawing.Size(40, 28)
        Me.PortalQuantityButton.Text = "..."
        Me.SecondTabPage.Controls.Add(Me.PortalQuantityButton)
        '
        'Label5
        '
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(20, 102)
        Me.Label5.Size = New System.Drawing.Size(130, 20)
        Me.Label5.Text = "Pallet Id"
        Me.SecondTabPage.Controls.Add(Me.Label5)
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
        'btnPortalStartScan
        '
        Me.btnPortalStartScan.Name = "btnPortalStartScan"
        Me.btnPortalStartScan.Location = New System.Drawing.Point(10, 60)
        Me.btnPortalStartScan.Size = New System.Drawing.Size(150, 40)
        Me.btnPortalStartScan.Text = "Start Scan"
        Me.DetailFirstTabPage.Controls.Add(Me.btnPortalStartScan)
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Location = New System.Drawing.Point(10, 10)
        Me.CaptionLabel.Size = New System.Drawing.Size(200, 20)
        Me.CaptionLabel.Text = "Scanning, time left:"
        Me.ScanTabPage.Controls.Add(Me.CaptionLabel)
        '
        'lblScanTimeRemainingValue
        '
        Me.lblScanTimeRemainingValue.Name = "lblScanTimeRemainingValue"
        Me.lblScanTimeRemainingValue.Location = New System.Drawing.Point(220, 10)
        Me.lblScanTimeRemainingValue.Size = New System.Drawing.Size(150, 20)
        Me.ScanTabPage.Controls.Add(Me.lblScanTimeRemainingValue)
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
        'pnlObsInfo
        '
        Me.pnlObsInfo.Name = "pnlObsInfo"
        Me.pnlObsInfo.Location = New System.Drawing.Point(460, 16)
        Me.pnlObsInfo.Size = New System.Drawing.Size(500, 430)
        Me.SecondTabPage.Controls.Add(Me.pnlObsInfo)
        '
        'GridPallets
        '
        Me.GridPallets.Name = "GridPallets"
        Me.GridPallets.Location = New System.Drawing.Point(0, 0)
        Me.GridPallets.Size = New System.Drawing.Size(500, 200)
        Me.GridPallets.AllowUserToAddRows = False
        Me.GridPallets.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colItemNumberDGV, Me.colDescriptionDGV, Me.colQuantityDGV})
        Me.pnlObsInfo.Controls.Add(Me.GridPallets)
        '
        'colItemNumberDGV
        '
        Me.colItemNumberDGV.Name = "colItemNumberDGV"
        Me.colItemNumberDGV.HeaderText = "Item Number"
        '
        'colDescriptionDGV
        '
        Me.colDescriptionDGV.Name = "colDescriptionDGV"
        Me.colDescriptionDGV.HeaderText = "Description"
        '
        'colQuantityDGV
        '
        Me.colQuantityDGV.Name = "colQuantityDGV"
        Me.colQuantityDGV.HeaderText = "Quantity"
        '
        'dgvBadTags
        '
        Me.dgvBadTags.Name = "dgvBadTags"
        Me.dgvBadTags.Location = New System.Drawing.Point(0, 210)
        Me.dgvBadTags.Size = New System.Drawing.Size(500, 150)
        Me.dgvBadTags.AllowUserToAddRows = False
        Me.dgvBadTags.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colTagId, Me.colFailReason})
        Me.pnlObsInfo.Controls.Add(Me.dgvBadTags)
        '
        'colTagId
        '
        Me.colTagId.Name = "colTagId"
        Me.colTagId.HeaderText = "Tag"
        '
        'colFailReason
        '
        Me.colFailReason.Name = "colFailReason"
        Me.colFailReason.HeaderText = "Reason"
        '
        'Label8
        '
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(0, 372)
        Me.Label8.Size = New System.Drawing.Size(70, 20)
        Me.Label8.Text = "Expected:"
        Me.pnlObsInfo.Controls.Add(Me.Label8)
        '
        'lblExpectedQty
        '
        Me.lblExpectedQty.Name = "lblExpectedQty"
        Me.lblExpectedQty.Location = New System.Drawing.Point(70, 372)
        Me.lblExpectedQty.Size = New System.Drawing.Size(60, 20)
        Me.pnlObsInfo.Controls.Add(Me.lblExpectedQty)
        '
        'Label7
        '
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(140, 372)
        Me.Label7.Size = New System.Drawing.Size(50, 20)
        Me.Label7.Text = "Good:"
        Me.pnlObsInfo.Controls.Add(Me.Label7)
        '
        'lblCurGoodTags
        '
        Me.lblCurGoodTags.Name = "lblCurGoodTags"
        Me.lblCurGoodTags.Location = New System.Drawing.Point(190, 372)
        Me.lblCurGoodTags.Size = New System.Drawing.Size(60, 20)
        Me.pnlObsInfo.Controls.Add(Me.lblCurGoodTags)
        '
        'FooterLabelOne
        '
        Me.FooterLabelOne.Name = "FooterLabelOne"
        Me.FooterLabelOne.Location = New System.Drawing.Point(260, 372)
        Me.FooterLabelOne.Size = New System.Drawing.Size(50, 20)
        Me.FooterLabelOne.Text = "Bad:"
        Me.pnlObsInfo.Controls.Add(Me.FooterLabelOne)
        '
        'lblCurBadTags
        '
        Me.lblCurBadTags.Name = "lblCurBadTags"
        Me.lblCurBadTags.Location = New System.Drawing.Point(310, 372)
        Me.lblCurBadTags.Size = New System.Drawing.Size(60, 20)
        Me.pnlObsInfo.Controls.Add(Me.lblCurBadTags)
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
        'lblReaderStatus
        '
        Me.lblReaderStatus.Name = "lblReaderStatus"
        Me.lblReaderStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel.Controls.Add(Me.lblReaderStatus)
        '
        'lblPrinterStatus
        '
        Me.lblPrinterStatus.Name = "lblPrinterStatus"
        Me.lblPrinterStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel.Controls.Add(Me.lblPrinterStatus)
        '
        'lblHostStatus
        '
        Me.lblHostStatus.Name = "lblHostStatus"
        Me.lblHostStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel.Controls.Add(Me.lblHostStatus)
        '
        'lblCurrentShift
        '
        Me.lblCurrentShift.Name = "lblCurrentShift"
        Me.lblCurrentShift.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel.Controls.Add(Me.lblCurrentShift)
        '
        'lblVersion
        '
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel.Controls.Add(Me.lblVersion)
        AddHandler Me.MenuButton.Click, AddressOf Me.ShowContextMenu
        AddHandler Me.mnuOptions.Click, AddressOf Me.ShowOptionsDialog
        AddHandler Me.mnuExit.Click, AddressOf Me.OnExitClick
        AddHandler Me.RefreshTimer2.Tick, AddressOf Me.UpdateTabColors
        AddHandler Me.MainTabControl.SelectedPageChanged, AddressOf Me.OnTabPageChanged
        AddHandler Me.DetailTabControl.SelectedPageChanged, AddressOf Me.OnTabPageChanged2
        AddHandler Me.InitializationWorker.DoWork, AddressOf Me.LoadRecordsWork
        AddHandler Me.InitializationWorker.ProgressChanged, AddressOf Me.OnLoadProgressChanged
        AddHandler Me.InitializationWorker.RunWorkerCompleted, AddressOf Me.OnWorkerCompleted
        AddHandler Me.PalletWorker.DoWork, AddressOf Me.OnPalletWork
        AddHandler Me.PalletWorker.ProgressChanged, AddressOf Me.OnPalletWorkProgress
        AddHandler Me.PalletWorker.RunWorkerCompleted, AddressOf Me.OnPalletWorkCompleted
        AddHandler Me.btnPrintStart.Click, AddressOf Me.OnPrintStartClick
        AddHandler Me.btnPrintPause.Click, AddressOf Me.OnPrintPauseClick
        AddHandler Me.btnPrintCancel.Click, AddressOf Me.OnPrintCancelClick
        AddHandler Me.PrinterQtyButton.Click, AddressOf Me.OnPrintQuantityClick
        AddHandler Me.btnPrintStatusResume.Click, AddressOf Me.OnActionButtonClick
        AddHandler Me.btnPrintStatusCancel.Click, AddressOf Me.OnActionButtonClick
        AddHandler Me.btnPrintStatusOK.Click, AddressOf Me.OnActionButtonClick
        AddHandler Me.btnPortalStartScan.Click, AddressOf Me.OnStartScanClick
        AddHandler Me.StopScanButton.Click, AddressOf Me.OnStopClicked
        AddHandler Me.RfidScanTimeoutTimer.Tick, AddressOf Me.OnStopClicked
        AddHandler Me.ScanCountDownTimer.Tick, AddressOf Me.UpdateElapsedTime
        AddHandler Me.PortalQuantityButton.Click, AddressOf Me.OnPortalQuantityClick
        AddHandler Me.PalletIdKeyboardButton.Click, AddressOf Me.OnPalletIdClick
        AddHandler Me.PortalCancelButton.Click, AddressOf Me.OnResetTabClick
        AddHandler Me.PortalRescanButton.Click, AddressOf Me.OnShowTabClick
        AddHandler Me.FinishCancelScanButton.Click, AddressOf Me.OnHideTabClick
        AddHandler Me.FinishSendPalletButton.Click, AddressOf Me.OnSendPalletClick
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
