' Checks the options form's inputs one at a time and stops at the first failure, which it reports
' in a modal error box before moving the user to the offending control, selecting its tab page
' where it sets one. ValidateInputs returns True when a problem was found and False only after
' every check passes, so callers must read True as "stop". Its checks cover an optional time text,
' gaps between shift start pickers, required text fields via _formValidator, and Yes/No
' confirmations on the SQL connection string.
Imports RenleTro.Windows.Forms
Imports RenleTro.CabineTRACK.Lordezo.Settings
Imports RenleTro.CabineTRACK.Lordezo
Imports System.Drawing.Printing
Imports Utility = RenleTro.Utility
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    ' Properties

    Private Function ValidateInputs() As Boolean

        ' Database Time
        If _runInSaModeCheckBox.Checked = True Then
            ' This check runs only while _runInSaModeCheckBox is ticked; otherwise any text in
            ' _fileLocationTextBox is accepted here.
            If Not RenleTro.Utility.TimeIsValid(_fileLocationTextBox.Text) Then
                Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Default_Time_Issue, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.HighlightButton(_generalButton)

                ' Selecting the whole text before focusing lets the user overtype the invalid time
                ' at once.
                _fileLocationTextBox.SelectAll()
                _fileLocationTextBox.Focus()

                Return True
            End If
        End If

        ' Each TimeSpan is built from the picker's full DateTime ticks, so its date part counts as
        ' days, not just the time of day.
        Dim span5 As TimeSpan = New TimeSpan(_shift1StartTimePicker.Value.Ticks)
        Dim span6 As TimeSpan = New TimeSpan(_shift2StartTimePicker.Value.Ticks)

        ' Minutes is only the minutes component (range -59 to 59), not TotalMinutes. For 08:00
        ' against 09:10 the difference is -1:10, Minutes is -10, and Abs gives 10, so whole hours
        ' and days never count toward TEMP_TIME_LIMIT.
        If Math.Abs(span5.Subtract(span6).Minutes) >= TEMP_TIME_LIMIT Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Temp_Time_Compare, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _shift2StartTimePicker.Focus()

            Return True

        End If
        ' span6 and span5 are reused here so that shift 2 is compared with shift 3 by the same
        ' minutes-component rule.
        span6 = New TimeSpan(_shift2StartTimePicker.Value.Ticks)
        span5 = New TimeSpan(_shift3StartTimePicker.Value.Ticks)
        If Math.Abs(span5.Subtract(span6).Minutes) >= TEMP_TIME_LIMIT Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Timestamp_Change, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _shift3StartTimePicker.Focus()

            Return True

        End If

        ' Each required-field check below returns as soon as ValidateNonEmptyText fails, so later
        ' fields are not checked until earlier ones pass.
        If Not _formValidator.ValidateNonEmptyText(_hostIpAddressTextBox) Then
            Dim _result As DialogResult = MessageBox.Show("", My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            _panelsTabControl.SelectedTab = _panelsTabControl.TabPages("")
            Utility.SetFocus(_hostIpAddressTextBox)
            Return True

        End If

        ' Check Serial Port
        If Not _formValidator.ValidateNonEmptyText(_plantCodeTextBox) Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_COM_no_selection, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            ' The page index comes from the tab control's own TabIndex property plus an offset,
            ' not from its current SelectedIndex.
            _panelsTabControl.SelectedIndex = (_panelsTabControl.TabIndex + 1)
            Utility.SetFocus(_plantCodeTextBox)
            Return True

        End If

        ' Check Default Printer
        If Not _formValidator.ValidateNonEmptyText(_stationIdTextBox) Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Default_Printer_Selection, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            _panelsTabControl.SelectedIndex = (_panelsTabControl.TabIndex + 1)
            Utility.SetFocus(_stationIdTextBox)
            Return True

        End If


        ' Check Export File Path
        If Not _formValidator.ValidateNonEmptyText(_speedwayIpAddressTextBox) Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Setting_Export_Path_Selection, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            ' These path checks use an offset of 2 from the same TabIndex base, one page beyond
            ' the plant code and station ID checks.
            _panelsTabControl.SelectedIndex = (_panelsTabControl.TabIndex + 2)
            Utility.SetFocus(_speedwayIpAddressTextBox)
            Return True

        End If

        ' Check Old Export File Path
        If Not _formValidator.ValidateNonEmptyText(_rfidPowerTextBox) Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Setting_Historical_Export_Path_Selection, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            _panelsTabControl.SelectedIndex = (_panelsTabControl.TabIndex + 2)
            Utility.SetFocus(_rfidPowerTextBox)
            Return True

        End If

        ' Check Database File Path
        If Not _formValidator.ValidateNonEmptyText(_rxSensitivityTextBox) Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Setting_System_Database_Path_Selection, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            _panelsTabControl.SelectedIndex = (_panelsTabControl.TabIndex + 2)
            Utility.SetFocus(_rxSensitivityTextBox)
            Return True

        End If

        ' An empty connection string is not an error by itself: answering Yes lets validation
        ' continue, while any other answer returns True.
        If _sqlConnectionStringTextBox.Text.Trim() = "" Then
            If MessageBox.Show("", "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then
                _panelsTabControl.SelectedTab = _panelsTabControl.TabPages("")
                Utility.SetFocus(_sqlConnectionStringTextBox)
                Return True
            End If
        End If

        ' This runs even after an empty string was accepted above, so an empty value that differs
        ' from _expectedText brings a second confirmation.
        If _sqlConnectionStringTextBox.Text.Trim() <> _expectedText Then
            If MessageBox.Show("", "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then
                _panelsTabControl.SelectedTab = _panelsTabControl.TabPages("")
                Utility.SetFocus(_sqlConnectionStringTextBox)
                Return True
            End If
        End If

        ' False is reached only when no check returned early.
        Return False

    End Function

End Class
