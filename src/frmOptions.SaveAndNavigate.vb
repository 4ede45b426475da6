' Writes the options form's control values into My.Settings and runs the form's side menu, where
' each menu button is tied to a tab page through names built from part of each control's name.
' Clicking a button recolors every menu button, highlights the clicked one and selects its tab.
' The caption label changes only when the tab changes, and _pendingTabPage remembers the last tab
' selected. The form also tests a SQL connection string, steps the scan-time spin edit with
' wrap-around, and pings the host typed in the IP box.
Imports System.Data.SqlClient

Partial Public Class frmOptions
    Inherits Form

    ''' <summary>
    ''' Each value goes with My.Settings to a Holders member, some after conversion. Save runs last
    ''' and writes them all at once, so a setting assigned after that call would not be persisted
    ''' here.
    ''' </summary>
    Private Sub SaveSettings()
        Holders.InstanceHolder11.Invoke(My.Settings, _hostIpAddressTextBox.Text)
        Holders.SharedHolder051.Invoke(My.Settings, _stationNameTextBox.Text)
        Holders.StaticHolder071.Invoke(My.Settings, Holders.InternalHolder026.InvokeStatic(Holders.InstanceHolder135.InvokeStatic(_scanTimeSpinEdit.Value)))
        Holders.SharedHolder101.Invoke(My.Settings, _palletIdMandatoryCheckBox.Checked)
        Holders.SharedHolder085.Invoke(My.Settings, _runInSaModeCheckBox.Checked)
        Holders.InstanceHolder84.Invoke(My.Settings, _umiLabelsCheckBox.Checked)
        Holders.SelfHolder104.Invoke(My.Settings, Holders.InstanceHolder035.Invoke(_fileLocationTextBox.Text))
        ' CByte throws OverflowException when the combo has no selection (SelectedIndex -1).
        Holders.SharedSlot129.Invoke(My.Settings, CByte(_filterValueComboBox.SelectedIndex))
        Holders.InstanceHolder33.Invoke(My.Settings, Holders.InstanceHolder66.InvokeStatic(_plantCodeTextBox.Text))
        Holders.InstanceHolder1242.Invoke(My.Settings, Holders.InstanceHolder66.InvokeStatic(_stationIdTextBox.Text))

        ' Shift start times keep only hours and minutes of the pickers' time of day; see
        ' TrimToMinutes.
        Holders.InstanceHolder77.Invoke(My.Settings, TrimToMinutes(_shift1StartTimePicker.Value.TimeOfDay))
        Holders.SharedHolder021.Invoke(My.Settings, TrimToMinutes(_shift2StartTimePicker.Value.TimeOfDay))
        Holders.InstanceHolder1182.Invoke(My.Settings, TrimToMinutes(_shift3StartTimePicker.Value.TimeOfDay))

        Holders.SharedHolder013.Invoke(My.Settings, _speedwayIpAddressTextBox.Text)
        Holders.SharedHolder006.Invoke(My.Settings, Holders.TextConverter.InvokeStatic(_rfidPowerTextBox.Text))
        Holders.InstanceHolder142.Invoke(My.Settings, Holders.SelfHolder140.InvokeStatic(_rxSensitivityTextBox.Text))
        Holders.InstanceHolder83.Invoke(My.Settings, _zebraPrinterPortComboBox.Text)
        Holders.SharedHolder046.Invoke(My.Settings, Holders.InstanceHolder035.Invoke(_sqlConnectionStringTextBox.Text))
        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' The tab page name joins a resource prefix with the tail of the button's name, taken by the
    ''' 1-based Mid from a resource offset. If no tab matches, nothing happens, since ShowTab
    ''' ignores Nothing.
    ''' </summary>
    Private Sub ShowTabForButton(ByVal cButton As Button)
        If cButton Is Nothing Then Exit Sub

        Dim tpSelected As TabPage = TryCast(Me.FindControlByName(_panelsTabControl, Holders.ResourceStrings.ReadString(12954) & Mid(cButton.Name, Holders.ResourceBlob.ReadInt(9464))), TabPage)
        ShowTab(tpSelected, cButton)
    End Sub

    Private Sub ShowTab(ByVal tpSelected As TabPage, ByVal cButton As Button)
        If tpSelected Is Nothing Then Exit Sub

        ' Selecting the current tab again is skipped, so repeated clicks on one button leave the
        ' label untouched.
        If Not tpSelected.Equals(_pendingTabPage) Then
            Me._panelsTabControl.SelectedTab = tpSelected
            _pendingTabPage = tpSelected
            ' Without a button, the matching one is found by the key GetTabKey builds from the tab
            ' name, the reverse of ShowTabForButton's mapping.
            If cButton Is Nothing Then cButton = Me.FindButton(_menuTableLayoutPanel, GetTabKey(tpSelected))
            If cButton IsNot Nothing Then
                Me._optionNameLabel.Text = cButton.Text & Holders.ResourceStrings.ReadString(12961)
            Else
                Me._optionNameLabel.Text = Holders.ResourceStrings.ReadString(12978)
            End If
        End If
    End Sub

    Private Function FindButton(ByVal cCtrl As TableLayoutPanel, ByVal sName As String) As Button
        ' With no panel, Exit Function returns Nothing.
        If cCtrl Is Nothing Then Exit Function

        Return TryCast(FindControlByName(cCtrl, sName), Button)

    End Function

    ''' <summary>
    ''' Checks all direct children first, then searches each child's subtree depth-first. Returns
    ''' the first match or Nothing; cCtrl itself is never compared and must not be Nothing.
    ''' </summary>
    Private Function FindControlByName(ByVal cCtrl As Control, ByVal sName As String) As Control

        Dim cFound As Control = Nothing

        For Each cTest As Control In cCtrl.Controls
            If cTest.Name = sName Then
                cFound = cTest
                Exit For
            End If
        Next cTest

        If cFound Is Nothing Then
            For Each cTest As Control In cCtrl.Controls
                cFound = FindControlByName(cTest, sName)
                If cFound IsNot Nothing Then Exit For
            Next cTest
        End If

        Return cFound

    End Function

    Private Function GetTabKey(ByVal cTab As TabPage) As String

        Return Holders.ResourceStrings.ReadString(12991) & Mid(cTab.Name, Holders.ResourceBlob.ReadInt(9476))

    End Function

    Private Sub OnButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        HighlightButton(TryCast(sender, Button))
    End Sub

    ''' <summary>
    ''' Resets every menu button's color before highlighting the clicked one. If the sender is not a
    ''' Button, all are reset and no tab changes.
    ''' </summary>
    Private Sub HighlightButton(ByVal cOptions As Button)
        ' Every child of _menuTableLayoutPanel must be a Button, or this loop throws
        ' InvalidCastException.
        For Each cCmd As Button In _menuTableLayoutPanel.Controls
            cCmd.BackColor = Holders.StaticHolder044.InvokeStatic()
        Next cCmd
        If cOptions IsNot Nothing Then
            cOptions.BackColor = Holders.ActiveColorSource.InvokeStatic()
            ShowTabForButton(cOptions)
        End If
    End Sub

    ''' <summary>
    ''' _expectedText takes the string only after Open succeeds. On failure it keeps its previous
    ''' value and the exception text is shown, with SQL errors under their own caption.
    ''' </summary>
    Private Sub TryConnect(ByVal sConnection As String)
        Dim sTest As String = sConnection
        Try
            Using cnTest As New SqlConnection
                cnTest.ConnectionString = sTest
                cnTest.Open()
                cnTest.Close()
            End Using
            _expectedText = sTest
            MessageBox.Show(Holders.ResourceStrings.ReadString(12998), Holders.ResourceStrings.ReadString(13065), CType(Holders.ResourceBlob.ReadInt(9480), MessageBoxButtons), CType(Holders.ResourceBlob.ReadInt(9484), MessageBoxIcon))
        Catch exSql As SqlException
            Dim drSql As DialogResult = MessageBox.Show(exSql.Message, Holders.ResourceStrings.ReadString(13096), CType(Holders.ResourceBlob.ReadInt(9488), MessageBoxButtons), CType(Holders.ResourceBlob.ReadInt(9492), MessageBoxIcon))
        Catch ex As Exception
            Dim drError As DialogResult = MessageBox.Show(ex.Message, Holders.ResourceStrings.ReadString(13123), CType(Holders.ResourceBlob.ReadInt(9496), MessageBoxButtons), CType(Holders.ResourceBlob.ReadInt(9500), MessageBoxIcon))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the span from hours and minutes, so seconds come from the resource value and
    ''' milliseconds are dropped; 07:45:12.300 keeps 7 and 45.
    ''' </summary>
    Private Shared Function TrimToMinutes(ByVal tsValue As TimeSpan) As TimeSpan
        Return New TimeSpan(tsValue.Hours, tsValue.Minutes, Holders.ResourceBlob.ReadInt(9504))
    End Function

    Private Sub OnScanTimeUpClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Steps up by one, but wraps to MinValue when the comparison with MaxValue exceeds the
        ' resource threshold.
        Dim dNext As Decimal = _scanTimeSpinEdit.Value + Decimal.One
        If Decimal.Compare(dNext, _scanTimeSpinEdit.Properties.MaxValue) > Holders.ResourceBlob.ReadInt(9508) Then
            _scanTimeSpinEdit.Value = _scanTimeSpinEdit.Properties.MinValue
        Else
            _scanTimeSpinEdit.Value = dNext
        End If
    End Sub

    Private Sub OnScanTimeDownClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Mirror of the up step: wraps to MaxValue when the comparison with MinValue falls below
        ' the threshold.
        Dim dNext As Decimal = _scanTimeSpinEdit.Value - Decimal.One
        If Decimal.Compare(dNext, _scanTimeSpinEdit.Properties.MinValue) < Holders.ResourceBlob.ReadInt(9512) Then
            _scanTimeSpinEdit.Value = _scanTimeSpinEdit.Properties.MaxValue
        Else
            _scanTimeSpinEdit.Value = dNext
        End If
    End Sub

    Private Sub OnRfidPingClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The button's Enabled state during and after the synchronous ping comes from two resource
        ' values.
        _rfidPingButton.Enabled = Holders.ResourceBlob.ReadInt(9516) <> 0
        Me.TestPingHost(_speedwayIpAddressTextBox.Text)
        _rfidPingButton.Enabled = Holders.ResourceBlob.ReadInt(9520) <> 0
    End Sub

End Class
