' Runs a print-and-verify loop for RFID labels and shows a message panel over the form. PrintLabel
' fills the next tag template and sends it to the printer. ProcessTagRead parses the printer's tag
' result, counts good tags against the current print run, and either prints again or stops by
' setting _printingLevel and showing a message. ShowMessage stores the text, buttons, icon,
' default button and options in shared fields, which LoadPanel and ConfigureButtons read to lay
' out BusyPanel before it is shown. OnActionButtonClick then acts on the pressed button according
' to _printingLevel, so that level must be set before the panel appears.
Imports Sector = RenleTro.Logger
Imports Logger = RenleTro.Logger
Imports RenleTro.CabineTRACK.AWC
Imports System.ComponentModel
Imports RenleTro.CabineTRACK.Lordezo
Imports DevExpress.XtraEditors
Imports Holders

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Protected Sub LoadPanel()
        ' Everything here comes from fields that ShowMessage sets, so calling this on its own
        ' redraws whatever message was stored last.
        lblIcon.ImageIndex = MapMessageBoxIcon(_messageIcon)
        FooterLabelThree.Text = _pendingMessage
        FooterLabelThree.TextAlign = GetMessageBoxAlignment(_messageOptions)
        ConfigureButtons(_messageButtons, _messageDefaultButton)
    End Sub

    Private Sub OnActionButtonClick(sender As Object, e As EventArgs)
        ' The cast needs sender to be a SimpleButton; any other sender throws.
        Dim dg As DialogResult = DirectCast(sender, SimpleButton).DialogResult
        ' The same button means different things depending on the stage that opened the panel, and
        ' levels not listed here do nothing.
        Select Case (_printingLevel)
            ' Pressing "abort" button from re-print menu
            Case PrintingLevel.RePrint_Menu
                HidePanel()
                SetKeypadMode(ResourceBlob.ReadInt(4476) <> 0)
            ' Pressing No or Abort button from printing confirmation
            Case PrintingLevel.PrintingExtra
                ' Only No and Abort are handled; any other result leaves the panel visible.
                Select Case dg
                    Case Windows.Forms.DialogResult.No
                        SetKeypadMode(ResourceBlob.ReadInt(4484) <> 0)
                        HidePanel()
                    Case Windows.Forms.DialogResult.Abort
                        ' Abort switches to manual printing and sends one more label before
                        ' closing the panel.
                        _printingLevel = PrintingLevel.Manual_Print
                        PrintLabel()
                        HidePanel()
                End Select
            Case PrintingLevel.BadTags
                Select Case dg
                    Case Windows.Forms.DialogResult.No
                        SetKeypadMode(ResourceBlob.ReadInt(4500) <> 0)
                        HidePanel()
                    Case Windows.Forms.DialogResult.Abort
                        _printingLevel = PrintingLevel.Manual_Print
                        PrintLabel()
                        HidePanel()
                End Select
        End Select

    End Sub

    ' Control the buttons at the print menus
    Private Sub ConfigureButtons(btns As MessageBoxButtons, dflt As MessageBoxDefaultButton)
        ' Visible buttons are packed to the end of this array. With two results the offset is 3 -
        ' 2 = 1, so they land on Cancel and OK and Resume stays hidden. More than three results
        ' would give a negative offset and an out-of-range index.
        Dim buttons() As SimpleButton = New SimpleButton() {btnPrintStatusResume, btnPrintStatusCancel, btnPrintStatusOK}

        For Each b As SimpleButton In buttons
            b.Visible = False
        Next

        ' The button set and default button are read from the shared fields, which are the same
        ' values LoadPanel passes in.
        Dim show As List(Of DialogResult) = BuildDialogResults(_messageButtons)
        Dim dfindex As Integer = MapResultCode(_messageDefaultButton)
        Dim offset As Integer = buttons.Length - show.Count

        For i As Integer = 0 To show.Count - 1
            Dim btn As SimpleButton = buttons(offset + i)
            btn.Text = DialogResultToText(show(i))
            btn.DialogResult = show(i)
            btn.Visible = True
            ' dfindex is compared with the position in the shown list, not with the array index.
            If i = dfindex Then
                btn.Select()
            End If
        Next

    End Sub

#Region "Bad tag reads"

    ' Handle the result of a tag written by the printer
    Private Sub ProcessTagRead(success As Boolean, tagData As String)
        ' A failed read or empty data skips parsing and stops the run in the final branch.
        If success And String.IsNullOrEmpty(tagData) = False Then
            Dim record As RFIDPrintLogRecord
            Dim fields() As String = tagData.Split(New String() {ResourceStrings.ReadString(5568), ResourceStrings.ReadString(5573)}, CType(ResourceBlob.ReadInt(4256), StringSplitOptions))
            record = Nothing
            ' Only 6 or 3 fields match a constructor; any other count is logged and replaced by an
            ' empty record, whose status then decides the outcome.
            If fields.Length = 6 Then
                record = New RFIDPrintLogRecord(fields(0), fields(1), fields(2), fields(3), fields(4), fields(5))
            ElseIf fields.Length = 3 Then
                record = New RFIDPrintLogRecord(fields(0), fields(1), fields(2))
            Else
                Sector.log(CType(ResourceBlob.ReadInt(4304), Logger.LogLevel), ResourceStrings.ReadString(5576), tagData)
                record = New RFIDPrintLogRecord()
            End If
            Sector.log(CType(ResourceBlob.ReadInt(4316), Logger.LogLevel), ResourceStrings.ReadString(5639), record.ToString())

            ' A tag counts as good only when its status equals one of two strings from
            ' ResourceStrings.
            If record IsNot Nothing And (record.RFIDStatus = ResourceStrings.ReadString(5684) Or record.RFIDStatus = ResourceStrings.ReadString(5701)) Then
                _currentPrintRun.PrintedQty += 1
                ' The progress bar position follows the count of good tags.
                PrintProgressBar.Position = _currentPrintRun.PrintedQty
                FooterLabelThree.ForeColor = Color.Green
                If _currentPrintRun.IsDone Then
                    _printingLevel = CType(ResourceBlob.ReadInt(4352), PrintingLevel)
                    FooterLabelThree.ForeColor = Color.Green
                    ShowMessage(ResourceStrings.ReadString(5710), CType(ResourceBlob.ReadInt(4356), MessageBoxButtons), CType(ResourceBlob.ReadInt(4360), MessageBoxIcon), CType(ResourceBlob.ReadInt(4364), MessageBoxDefaultButton), CType(ResourceBlob.ReadInt(4368), MessageBoxOptions))
                    btnPrintPause.Enabled = ResourceBlob.ReadInt(4372) <> 0
                    btnPrintCancel.Enabled = ResourceBlob.ReadInt(4376) <> 0
                Else
                    ' The caption shows the number of the next label: after 3 of 10 it shows 4 and
                    ' 10.
                    ProgressCaptionLabel.Text = String.Format(ResourceStrings.ReadString(5747), _currentPrintRun.PrintedQty + 1, _currentPrintRun.PrintQuantity)
                    ' A new label goes out automatically only at this printing level; otherwise
                    ' the loop waits.
                    If _printingLevel = CType(ResourceBlob.ReadInt(4384), PrintingLevel) Then
                        PrintLabel()
                    End If
                End If
            Else
                ' A bad status ends the automatic loop and leaves the next step to a button press
                ' on the panel.
                _printingLevel = CType(ResourceBlob.ReadInt(4388), PrintingLevel)
                FooterLabelThree.ForeColor = Color.Red
                ShowMessage(ResourceStrings.ReadString(5800), CType(ResourceBlob.ReadInt(4392), MessageBoxButtons), CType(ResourceBlob.ReadInt(4396), MessageBoxIcon), CType(ResourceBlob.ReadInt(4400), MessageBoxDefaultButton), CType(ResourceBlob.ReadInt(4404), MessageBoxOptions))
            End If
        Else
            _printingLevel = CType(ResourceBlob.ReadInt(4408), PrintingLevel)
            FooterLabelThree.ForeColor = Color.Red
            ShowMessage(ResourceStrings.ReadString(5932), CType(ResourceBlob.ReadInt(4412), MessageBoxButtons), CType(ResourceBlob.ReadInt(4416), MessageBoxIcon), CType(ResourceBlob.ReadInt(4420), MessageBoxDefaultButton), CType(ResourceBlob.ReadInt(4424), MessageBoxOptions))
            btnPrintPause.Enabled = ResourceBlob.ReadInt(4428) <> 0
            btnPrintCancel.Enabled = ResourceBlob.ReadInt(4432) <> 0
        End If
    End Sub

    ' Build the label command and send it to the printer
    Private Sub PrintLabel()
        Dim command As String
        Dim template As String = _tagManager.GetNextTag().ToString()
        If My.Settings.TestMode Then
            ' In test mode one token in the template is swapped for another before formatting.
            template = template.Replace(ResourceStrings.ReadString(5995), ResourceStrings.ReadString(6006))
        End If
        template = template.Replace(ResourceStrings.ReadString(6017), "")
        ' The template's {0}, {1} and {2} become description, item number and printer address. Any
        ' other braces in it must be escaped, or String.Format throws.
        command = String.Format(template, _currentPrintRun.Description, _currentPrintRun.ItemNumber, _printerControl.PrinterAddress)
        Sector.log(CType(ResourceBlob.ReadInt(4436), Logger.LogLevel), ResourceStrings.ReadString(6020) & template)
        Sector.log(CType(ResourceBlob.ReadInt(4444), Logger.LogLevel), ResourceStrings.ReadString(6047) & command)
        _printerControl.SendLabelFormat(command)
    End Sub

    ' Process tags from the RFID reader
    Private Sub RecordObservation(ByVal t As AWC96)
        ' Offline mode drops the observation entirely.
        If My.Settings.OfflineMode Then Return

        Dim obs As TagObservation = New TagObservation
        ' Each observation is stamped with the current time, and its reader and antenna ids come
        ' from ResourceBlob.
        obs.Timestamp = Now
        obs.ObsType = TagObservation.ObservationType.AWCTagObserved
        obs.ReaderId = ResourceBlob.ReadInt(4456)
        obs.Antenna = ResourceBlob.ReadInt(4460)

        obs.Tag = t
        Dim backlog As Boolean = _hostControl.backlog(obs)
    End Sub

#End Region



#Region "Display Dialogs"
    Private Sub HidePanel()
        ' Only hides the panel; the stored message fields keep their values.
        BusyPanel.Visible = False
    End Sub


    Private Sub ShowMessage(txt As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, default_button As MessageBoxDefaultButton, options As MessageBoxOptions)
        ' The fields are stored first because LoadPanel reads them instead of taking arguments.
        _pendingMessage = txt : _messageButtons = buttons : _messageIcon = icon : _messageDefaultButton = default_button : _messageOptions = options
        LoadPanel()

        ' Prepare everything first, then display it.
        Me.Activate()
        ' Bringing the panel to the front keeps other controls from covering it once it becomes
        ' visible.
        BusyPanel.BringToFront()
        BusyPanel.Visible = True
    End Sub


#End Region

End Class
