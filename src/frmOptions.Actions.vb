' Backs an options dialog by loading stored settings into its controls, checking and saving them,
' changing an admin password and testing a SQL connection string. OpenBoundObjects copies each
' setting into a control, either directly or through _formValidator.SetBinding, which also
' attaches limits read from resource data. The OK handler saves through SaveSettings and closes
' the dialog, and the validator's focus callback brings the right tab forward. The printer list
' filled by LoadPrinters is what the saved printer name is matched against.
Imports RenleTro.Data
Imports RenleTro.Utilities
Imports RenleTro.Windows.Forms
Imports Holders

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Private Sub LoadPrinters()
        Dim oPrinters() As String
        oPrinters = GetAvailablePrinters()
        ' Clearing first means a repeated call replaces the list instead of adding duplicate
        ' names.
        Me._zebraPrinterPortComboBox.Items.Clear()
        Array.Sort(oPrinters, New PrinterNameComparer)
        Dim sP As String
        For Each sP In oPrinters
            Me._zebraPrinterPortComboBox.Items.Add(sP)
        Next
    End Sub
    Private Sub BtnChangePasswordClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The trimmed current entry is hashed and compared with the stored hash, so leading or
        ' trailing spaces never affect the match.
        If EncryptStringMD5(Trim(Me._currentPasswordTextBox.Text)) = My.Settings.AdminPassword Then
            ' The two new entries are compared as typed, while the value stored is the hash of the
            ' trimmed first entry.
            If Me._newPassword1TextBox.Text = Me._newPassword2TextBox.Text Then
                My.Settings.AdminPassword = EncryptStringMD5(Trim(Me._newPassword1TextBox.Text))
                My.Settings.Save()
                ' Emptying all three boxes after a successful save leaves the form ready for
                ' another change.
                Me._currentPasswordTextBox.Text = Nothing
                Me._newPassword1TextBox.Text = Nothing
                Me._newPassword2TextBox.Text = Nothing
            Else
                Dim result As DialogResult = MessageBox.Show(ResourceStrings.ReadString(11624), ResourceStrings.ReadString(4669), CType(ResourceBlob.ReadInt(9136), MessageBoxButtons), CType(ResourceBlob.ReadInt(9140), MessageBoxIcon), CType(ResourceBlob.ReadInt(9144), MessageBoxDefaultButton), CType(ResourceBlob.ReadInt(9148), MessageBoxOptions))
            End If
        Else
            MessageBox.Show(ResourceStrings.ReadString(4634), ResourceStrings.ReadString(4669), CType(ResourceBlob.ReadInt(9152), MessageBoxButtons), CType(ResourceBlob.ReadInt(9156), MessageBoxIcon), CType(ResourceBlob.ReadInt(9160), MessageBoxDefaultButton), CType(ResourceBlob.ReadInt(9164), MessageBoxOptions))
        End If
    End Sub
    Private Sub BtnTestClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The button stays disabled while TryConnect runs, so the test cannot be started again
        ' until that call returns.
        Me._sqlTestButton.Enabled = False
        Me.TryConnect(Me._sqlConnectionStringTextBox.Text.Trim())
        Me._sqlTestButton.Enabled = True
    End Sub
    Private Sub BtnOkClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Settings are saved and the dialog closes with OK only when ValidateInputs returns False;
        ' otherwise the form stays open.
        If Not ValidateInputs() Then
            SaveSettings()
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
    Private Sub BtnCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Public Sub mValidator_MovingFocusToControl(ByVal Ctrl As System.Windows.Forms.Control)
        ' TryCast gives Nothing when the control's direct parent is not a TabPage, and ShowTab
        ' receives that Nothing.
        ShowTab(TryCast(Ctrl.Parent, TabPage), Nothing)
    End Sub
    Private Sub OpenBoundObjects()
        _formValidator.SetBinding(_hostIpAddressTextBox, My.Settings.HostIPAddress)
        Me._stationNameTextBox.Text = My.Settings.StationName
        ' The TimeSpan becomes whole and fractional seconds, so 1 minute 30 seconds shows as 90.
        Me._scanTimeSpinEdit.Value = New Decimal(My.Settings.PalletScanTimer.TotalSeconds)
        Me._palletIdMandatoryCheckBox.Checked = My.Settings.PalletID_IsMandatory
        Me._runInSaModeCheckBox.Checked = My.Settings.RunSystemStandAlone
        Me._umiLabelsCheckBox.Checked = My.Settings.LabelTagUMIBitSet
        Me._fileLocationTextBox.Text = My.Settings.ItemNumberFileLocation
        ' The stored number is used directly as a list position, so 0 selects the first filter
        ' item.
        Me._filterValueComboBox.SelectedIndex = My.Settings.CALVENEX96_FilterValue
        Me._mfrCodeTextBox.Text = My.Settings.CALVENEX96_MfrCode.ToString()
        _formValidator.SetBinding(_plantCodeTextBox, My.Settings.CALVENEX96_PlantCode, CUInt(ResourceBlob.ReadInt(9184)), CUInt(ResourceBlob.ReadInt(9188)), ResourceBlob.ReadInt(9192) <> 0, ResourceBlob.ReadInt(9196) <> 0)
        _formValidator.SetBinding(_stationIdTextBox, My.Settings.CALVENEX96_StationId, CUInt(ResourceBlob.ReadInt(9200)), CUInt(ResourceBlob.ReadInt(9204)), ResourceBlob.ReadInt(9208) <> 0, ResourceBlob.ReadInt(9212) <> 0)
        ' The stored time of day is added to today's midnight, so 06:30:00 shows as today at
        ' 06:30.
        Me._shift1StartTimePicker.Value = Now.Date.Add(My.Settings.Shift1StartTime)
        Me._shift2StartTimePicker.Value = Now.Date.Add(My.Settings.Shift2StartTime)
        Me._shift3StartTimePicker.Value = Now.Date.Add(My.Settings.Shift3StartTime)
        _formValidator.SetBinding(_speedwayIpAddressTextBox, My.Settings.ReaderIPAdrs)
        _formValidator.SetBinding(_rfidPowerTextBox, My.Settings.ReaderTxPower_dBm, ResourceBlob.ReadDouble(9216), ResourceBlob.ReadDouble(9224), ResourceBlob.ReadInt(9232), ResourceBlob.ReadInt(9236) <> 0, ResourceBlob.ReadInt(9240) <> 0)
        _formValidator.SetBinding(_rxSensitivityTextBox, My.Settings.ReaderRxSens_dBm.ToString(), ResourceStrings.ReadString(11671), ResourceBlob.ReadInt(9244) <> 0)
        ' FindStringExact returns -1 when the saved name is not in the list, which leaves nothing
        ' selected. A match therefore depends on the items already being filled, as LoadPrinters
        ' does.
        Me._zebraPrinterPortComboBox.SelectedIndex = Me._zebraPrinterPortComboBox.FindStringExact(My.Settings.Zebra_Com)
        _formValidator.SetBinding(_sqlConnectionStringTextBox, My.Settings.HostDBConnectionString.Trim())
        ' Keeps the trimmed connection string exactly as it was loaded into the box.
        _expectedText = Me._sqlConnectionStringTextBox.Text.Trim()
    End Sub
End Class
