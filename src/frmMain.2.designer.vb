Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ButtonClear As System.Windows.Forms.Button
    Friend WithEvents StopScanButton As System.Windows.Forms.Button
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ElapsedLabel As System.Windows.Forms.Label
    Friend WithEvents ScanTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PortalCancelButton As System.Windows.Forms.Button
    Friend WithEvents PortalRescanButton As System.Windows.Forms.Button
    Friend WithEvents FinishMessageLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FinishTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents InstructionLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FinishSendPalletButton As System.Windows.Forms.Button
    Friend WithEvents InitializationWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ElapsedTimer As System.Windows.Forms.Timer
    Friend WithEvents LoadingPanel As DevExpress.XtraWaitForm.ProgressPanel
    Private WithEvents PortalQuantityButton As System.Windows.Forms.Button
    Friend WithEvents PortalDescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents PalletWorker As System.ComponentModel.BackgroundWorker
    Private WithEvents PrinterQtyButton As System.Windows.Forms.Button
    Friend WithEvents KeyboardButtonPrimary As RenleTro.OnScreenKeyboardButton
    Friend WithEvents KeyboardButtonSecondary As RenleTro.OnScreenKeyboardButton
    Private WithEvents PalletIdKeyboardButton As System.Windows.Forms.Button
    Friend WithEvents FinishCancelScanButton As System.Windows.Forms.Button
    Friend WithEvents TimeLabel As System.Windows.Forms.Label
End Class
