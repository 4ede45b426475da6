' Drives the printing side of the main form. A worker's completion restores the form, logs any
' error and, on success, hands the item records to the pallet group before changing the portal
' state. Printer events that arrive off the UI thread are re-posted through BeginInvoke, and the
' work happens on the second pass. Start builds a PrintRun, primes the progress bar and printing
' level, then calls PrintLabel; pause toggles the level, and cancel returns to keypad entry.
Imports System.ComponentModel

Imports RenleTro.CabineTRACK.Lordezo


Partial Public Class frmMain
  Inherits System.Windows.Forms.Form

#Region "Fields"

#End Region

#Region "Worker Event Handlers"

  Private Sub OnWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)

    ' Enabled and the loading panel are set before the outcome is checked, so a cancelled, failed
    ' or successful run restores both.
    Me.Enabled = (Holders.ResourceBlob.ReadInt(4108) <> 0)
    LoadingPanel.Visible = (Holders.ResourceBlob.ReadInt(4112) <> 0)

    ' A cancelled run skips logging and the record hand-off but still reaches ChangePortalState at
    ' the end.
    If e.Cancelled Then
    ElseIf e.Error IsNot Nothing Then
      Dim level As Integer = Holders.ResourceBlob.ReadInt(4116)
      Dim msg As String = Holders.ResourceStrings.ReadString(5269)
      ' The upper bound is the stored count minus one, so the array holds exactly that many
      ' elements, with the error at the stored index.
      Dim args(Holders.ResourceBlob.ReadInt(4120) - 1) As Object
      args(Holders.ResourceBlob.ReadInt(4124)) = e.Error
      RenleTro.Logger.Log(CType(level, RenleTro.Logger.LogLevel), msg, args)
    Else
      ' The message box appears only when the result equals the stored value; the list assignment
      ' below runs either way.
      If CInt(e.Result) = Holders.ResourceBlob.ReadInt(4128) Then
        Dim answer As DialogResult = MessageBox.Show(Holders.ResourceStrings.ReadString(5342), Holders.ResourceStrings.ReadString(5443), CType(Holders.ResourceBlob.ReadInt(4132), MessageBoxButtons), CType(Holders.ResourceBlob.ReadInt(4136), MessageBoxIcon), CType(Holders.ResourceBlob.ReadInt(4140), MessageBoxDefaultButton), CType(Holders.ResourceBlob.ReadInt(4144), MessageBoxOptions))
      End If
      _palletGroup.RFIDItemBaseList = _itemRecords2
    End If

    ChangePortalState(CType(Holders.ResourceBlob.ReadInt(4148), PortalRunState))
  End Sub

#End Region

#Region "UI Methods"

  Private Sub UpdateButtonState(ByVal cc As System.Windows.Forms.Control, ByVal state As Boolean)

    ' Start is enabled only when a printer is connected and the validator shows print buttons.
    btnPrintStart.Enabled = (If(IsPrinterConnected AndAlso _formValidator.PrintButtonsDisplay, Holders.ResourceBlob.ReadInt(4156), Holders.ResourceBlob.ReadInt(4152)) <> 0)

  End Sub

  Private ReadOnly Property IsPrinterConnected As Boolean
    Get
      ' With no printer control, a stored flag is returned instead of dereferencing Nothing.
      If _printerControl Is Nothing Then
        Return (Holders.ResourceBlob.ReadInt(4160) <> 0)
      End If
      Return _printerControl.IsConnected
    End Get
  End Property

  Private Sub OnConnectionStatusChanged(ByVal sender As PrinterControl, ByVal connected As Boolean)
    ' Off the UI thread, the handler queues itself and returns at once; args must follow the
    ' delegate's parameter order, sender then connected.
    If Me.InvokeRequired Then
      Dim callback As New PrinterControl.ConnectionStatusChangedDelegate(AddressOf OnConnectionStatusChanged)
      Dim args(Holders.ResourceBlob.ReadInt(4164) - 1) As Object
      args(Holders.ResourceBlob.ReadInt(4168)) = sender
      args(Holders.ResourceBlob.ReadInt(4172)) = connected
      Dim asyncResult As IAsyncResult = Me.BeginInvoke(callback, args)
    Else
      RefreshStatus()
    End If
  End Sub

  Private Sub OnPrinterUnavailable(ByVal sender As PrinterControl)
  End Sub

  Private Sub OnLabelPrinted(ByVal sender As PrinterControl, ByVal result As Boolean, ByVal message As String)
    ' The marshalling matches OnConnectionStatusChanged; the UI-thread pass hands result and
    ' message to ProcessTagRead.
    If Me.InvokeRequired Then
      Dim callback As New PrinterControl.LabelPrintedDelegate(AddressOf OnLabelPrinted)
      Dim args(Holders.ResourceBlob.ReadInt(4176) - 1) As Object
      args(Holders.ResourceBlob.ReadInt(4180)) = sender
      args(Holders.ResourceBlob.ReadInt(4184)) = result
      args(Holders.ResourceBlob.ReadInt(4188)) = message
      Dim asyncResult As IAsyncResult = Me.BeginInvoke(callback, args)
    Else
      ProcessTagRead(result, message)
    End If
  End Sub

  Private Sub OnPrinterStateChanged(ByVal sender As PrinterControl, ByVal state As PrinterControl.CtrlState)
  End Sub

  Private Sub OnPrintStartClick(ByVal sender As Object, ByVal e As EventArgs)

    _currentPrintRun = New PrintRun(BarcodeTextBox.Text, DescriptionLabel.Text, Trim(CopiesTextBox.Text))

    HidePanel()

    _tagManager.ItemNumber = _currentPrintRun.ItemNumber

    btnPrintStart.Enabled = (Holders.ResourceBlob.ReadInt(4192) <> 0)
    btnPrintPause.Text = Holders.ResourceStrings.ReadString(1255)
    pnlPrintStatus.Enabled = (Holders.ResourceBlob.ReadInt(4196) <> 0)

    PrintProgressBar.Position = Holders.ResourceBlob.ReadInt(4200)
    ' The maximum is the run's PrintQuantity, the same count the caption shows.
    PrintProgressBar.Properties.Maximum = _currentPrintRun.PrintQuantity

    ProgressCaptionLabel.Text = String.Format(Holders.ResourceStrings.ReadString(5494), CObj(_currentPrintRun.PrintQuantity))

    _printingLevel = CType(Holders.ResourceBlob.ReadInt(4204), PrintingLevel)

    PrintLabel()

  End Sub

  Private Sub OnPrintPauseClick(ByVal sender As Object, ByVal e As EventArgs)

    ' The level is offset by a stored base: 1 resumes printing and restores the pause caption, 0
    ' pauses and switches the caption, and any other level ignores the click.
    Select Case CInt(_printingLevel) - Holders.ResourceBlob.ReadInt(4208)
      Case 1
        _printingLevel = CType(Holders.ResourceBlob.ReadInt(4212), PrintingLevel)
        PrintLabel()
        btnPrintPause.Text = Holders.ResourceStrings.ReadString(1255)
      Case 0
        _printingLevel = CType(Holders.ResourceBlob.ReadInt(4216), PrintingLevel)
        btnPrintPause.Text = Holders.ResourceStrings.ReadString(1557)
    End Select

  End Sub

  Private Sub OnPrintCancelClick(ByVal sender As Object, ByVal e As EventArgs)

    ' A stored flag becomes clearFields, choosing between wiping the entry boxes and re-enabling
    ' Start.
    SetKeypadMode(Holders.ResourceBlob.ReadInt(4220) <> 0)

  End Sub

  Private Sub ResetKeyboardButtons()

    KeyboardButtonPrimary.Hide()
    KeyboardButtonSecondary.Hide()

  End Sub

  Private Sub OnPrintQuantityClick(ByVal sender As Object, ByVal e As EventArgs)

    ResetKeyboardButtons()

    Using keypad As frmKeypad = New frmKeypad()
      ' The copy count changes only for the matching dialog result; any other close keeps the
      ' previous text.
      If CInt(keypad.ShowDialog()) = Holders.ResourceBlob.ReadInt(4224) Then
        Dim keypadValue As Integer = keypad.KeypadValue
        CopiesTextBox.Text = keypadValue.ToString()
      End If
    End Using

  End Sub

  Private Sub SetKeypadMode(ByVal clearFields As Boolean)

    _printingLevel = CType(Holders.ResourceBlob.ReadInt(4228), PrintingLevel)
    pnlPrintStatus.Enabled = (Holders.ResourceBlob.ReadInt(4232) <> 0)

    If clearFields Then
      BarcodeTextBox.Text = Nothing
      CopiesTextBox.Text = Nothing
    Else
      btnPrintStart.Enabled = _formValidator.PrintButtonsDisplay
    End If

    ' Focus returns to the barcode box for the next entry, whichever branch ran.
    BarcodeTextBox.Focus()

  End Sub

  Private Sub RefreshStatus()

    ' The stored default applies only when no printer control exists; otherwise IsConnected wins.
    Dim connected As Boolean = (Holders.ResourceBlob.ReadInt(4236) <> 0)
    If _printerControl IsNot Nothing Then
      connected = _printerControl.IsConnected
    End If

    Dim status As String = String.Format(Holders.ResourceStrings.ReadString(5543), If(connected, Holders.ResourceStrings.ReadString(5051), Holders.ResourceStrings.ReadString(5034)))
    lblPrinterStatus.Text = status
    lblPrinterStatus.BackColor = If(connected, Color.Green, Color.Red)
    lblPrinterStatus.ForeColor = If(connected, Color.White, Color.Black)

  End Sub

#End Region

End Class
