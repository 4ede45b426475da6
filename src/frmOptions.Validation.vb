Imports RenleTro.Windows.Forms
Imports RenleTro.CabineTRACK.Lordezo.Settings
Imports RenleTro.CabineTRACK.Lordezo
Imports System.Drawing.Printing
Imports Utility = RenleTro.Utility
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    ' Properties

    ''' <summary>
    ''' Returns True when a check fails, after showing its message and moving focus, and False only
    ''' when every check passes. Checks run in this fixed order and stop at the first failure, so
    ''' only one message is shown per call.
    ''' </summary>
    Private Function ValidateInputs() As Boolean

        ' Database Time
        If AutoPrintCheckBox.Checked = True Then
            ' The time text is only checked while auto print is on. Otherwise it is not validated
            ' at all.
            If Not RenleTro.Utility.TimeIsValid(BarcodeTextBox.Text) Then
                Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Default_Time_Issue, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.HighlightButton(ApplyButton)

                ' Selecting the text before focusing lets the user type straight over the rejected
                ' value.
                BarcodeTextBox.SelectAll()
                BarcodeTextBox.Focus()

                Return True
            End If
        End If

        ' Each picker's full value, date included, becomes a span of ticks. Math.Abs makes the
        ' result the same whichever picker holds the later value.
        Dim span5 As TimeSpan = New TimeSpan(StartDatePicker.Value.Ticks)
        Dim span6 As TimeSpan = New TimeSpan(EndDatePicker.Value.Ticks)

        If Math.Abs(span5.Subtract(span6).Minutes) >= TEMP_TIME_LIMIT Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Temp_Time_Compare, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error)
            EndDatePicker.Focus()

            Return True

        End If
        span6 = New TimeSpan(EndDatePicker.Value.Ticks)
        span5 = New TimeSpan(DefaultDatePicker.Value.Ticks)
        ' This pair compares the default picker against the end picker, not the start picker.
        If Math.Abs(span5.Subtract(span6).Minutes) >= TEMP_TIME_LIMIT Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Timestamp_Change, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DefaultDatePicker.Focus()

            Return True

        End If

        If Not _formValidator.ValidateNonEmptyText(HostTextBox2) Then
            Dim _result As DialogResult = MessageBox.Show("", My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            MainTabControl.SelectedTab = MainTabControl.TabPages("")
            Utility.SetFocus(HostTextBox2)
            Return True

        End If

        ' Check Serial Port
        If Not _formValidator.ValidateNonEmptyText(DescriptionTextBox) Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_COM_no_selection, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            MainTabControl.SelectedIndex = (MainTabControl.TabIndex + 1)
            Utility.SetFocus(DescriptionTextBox)
            Return True

        End If

        ' Check Default Printer
        If Not _formValidator.ValidateNonEmptyText(PasswordTextBox) Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Default_Printer_Selection, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            MainTabControl.SelectedIndex = (MainTabControl.TabIndex + 1)
            Utility.SetFocus(PasswordTextBox)
            Return True

        End If


        ' Check Export File Path
        If Not _formValidator.ValidateNonEmptyText(LabelTextBox) Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Setting_Export_Path_Selection, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            MainTabControl.SelectedIndex = (MainTabControl.TabIndex + 2)
            Utility.SetFocus(LabelTextBox)
            Return True

        End If

        ' Check Old Export File Path
        If Not _formValidator.ValidateNonEmptyText(DatabaseTextBox) Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Setting_Historical_Export_Path_Selection, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            MainTabControl.SelectedIndex = (MainTabControl.TabIndex + 2)
            Utility.SetFocus(DatabaseTextBox)
            Return True

        End If

        ' Check Database File Path
        If Not _formValidator.ValidateNonEmptyText(FourthTextBox) Then
            Dim _result As DialogResult = MessageBox.Show(My.Resources.Dialog_Option_Setting_System_Database_Path_Selection, My.Resources.Dialog_Title_Options, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            MainTabControl.SelectedIndex = (MainTabControl.TabIndex + 2)
            Utility.SetFocus(FourthTextBox)
            Return True

        End If

        ' Only whitespace counts as empty here because of Trim. Answering Yes accepts the empty
        ' host and continues to the comparison below, which can raise a second prompt.
        If HostAddressTextBox.Text.Trim() = "" Then
            ' Any answer other than Yes keeps the dialog open on the host field.
            If MessageBox.Show("", "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then
                MainTabControl.SelectedTab = MainTabControl.TabPages("")
                Utility.SetFocus(HostAddressTextBox)
                Return True
            End If
        End If

        ' Leading and trailing spaces are ignored, so they alone never trigger this confirmation.
        If HostAddressTextBox.Text.Trim() <> _expectedText Then
            If MessageBox.Show("", "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then
                MainTabControl.SelectedTab = MainTabControl.TabPages("")
                Utility.SetFocus(HostAddressTextBox)
                Return True
            End If
        End If

        ' This is reached only when every check passed and each host prompt, if shown, was
        ' answered Yes.
        Return False

    End Function

End Class
