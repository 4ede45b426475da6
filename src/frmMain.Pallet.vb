' Pallet screen logic for the form: status and count labels, a grid of per-item counts, keypad
' entry for the quantity and report id fields, tab switching, host logging, reader status, shift
' display and a settings step. Nearly every method reads the shared _palletGroup. _itemCounts maps
' an item number to the index of its row in GridPallets, so later calls for that item update the
' row instead of adding another. Sending runs in order: OnSendPalletClick starts PalletWorker,
' OnPalletWork runs with _palletGroup.PalletReportID, and OnPalletWorkCompleted undoes the first
' two calls of the click handler and then logs or switches tab.
Imports RenleTro.CabineTRACK
Imports RenleTro.CabineTRACK.Connect
Imports RenleTro.CabineTRACK.TaskManager
Imports System.Data.OleDb
Imports RenleTro.Printing.TSCLPDriver
Imports RenleTro.RFID.Common
Imports RenleTro.RFID.EPCGlobal
Imports RenleTro.RFID.EPCGlobal.CLS
Imports RenleTro.CabineTRACK.Lordezo
Imports Holders

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets a message on FinishMessageLabel from three tests in priority order and then selects a
    ''' tab. The first test uses the same _palletGroup value that UIUpdateCounts shows in
    ''' lblCurBadTags.
    ''' </summary>
    Private Sub UpdateStatusLabel()
        ' tabIndex changes only in the Else branch, so all three message branches select the same
        ' base tab.
        Dim tabIndex As Integer = ResourceBlob.ReadInt(4840)
        If InstanceHolder117.Invoke(_palletGroup) > ResourceBlob.ReadInt(4844) Then
            InstanceHolder72.Invoke(FinishMessageLabel, ResourceStrings.ReadString(6455))
        ElseIf FirstPalletFlag.Invoke(_palletGroup) Then
            InstanceHolder72.Invoke(FinishMessageLabel, ResourceStrings.ReadString(6506))
        ElseIf SecondPalletFlag.Invoke(_palletGroup) Then
            InstanceHolder72.Invoke(FinishMessageLabel, ResourceStrings.ReadString(6559))
        Else
            ' FinishMessageLabel is left unchanged on this path; only the selected tab differs.
            tabIndex = tabIndex + ResourceBlob.ReadInt(4848)
        End If
        ' Runs on every path after the branch, before the tab is selected.
        SingletonHolder035.Invoke(Me, StaticHolder032.Execute())
        InstanceHolder54.Invoke(DetailTabControl, tabIndex)
    End Sub

    ''' <summary>
    ''' Does nothing unless the outer test on itemNumber passes. It then updates the count cell of
    ''' an existing row or appends a new row. Both branches compute the count from the same lookup
    ''' of itemNumber in the group.
    ''' </summary>
    Private Sub RecordPallet(itemNumber As String)
        If SingletonHolder125.Invoke(InstanceHolder038.Invoke(_palletGroup), itemNumber) Then
            Dim row As System.Windows.Forms.DataGridViewRow
            Dim rowIndex, count As Integer
            ' The row index stored at the end of the Else branch is read back here, so only the
            ' first call for an item adds a row.
            If InstanceHolder35.Invoke(_itemCounts, itemNumber) Then
                ' Uses the index saved when the row was added; if grid rows were removed or
                ' reordered, that index could point at another item's row.
                row = InstanceHolder100.Invoke(InstanceHolder43.Invoke(GridPallets), InstanceHolder109.Invoke(_itemCounts, itemNumber))
                Dim cell As System.Windows.Forms.DataGridViewCell = SharedSlot009.Invoke(SingletonHolder077.Invoke(row), ResourceBlob.ReadInt(4852))
                count = SingletonHolder031.Invoke(SelfHolder127.Invoke(InstanceHolder038.Invoke(_palletGroup), itemNumber))
                SharedSlot128.Invoke(cell, IntegerRefWrapper.Execute(count))
            Else
                Dim rows As System.Windows.Forms.DataGridViewRowCollection = InstanceHolder43.Invoke(GridPallets)
                ' The array size comes from the resource table; three slots are filled: the item
                ' number, a value derived from the group entry, and the count.
                Dim values As Object() = New Object(ResourceBlob.ReadInt(4856) - 1) {}
                values(ResourceBlob.ReadInt(4860)) = itemNumber
                values(ResourceBlob.ReadInt(4864)) = StaticHolder008.Invoke(SelfHolder127.Invoke(InstanceHolder038.Invoke(_palletGroup), itemNumber))
                Dim countIndex As Integer = ResourceBlob.ReadInt(4868)
                count = SingletonHolder031.Invoke(SelfHolder127.Invoke(InstanceHolder038.Invoke(_palletGroup), itemNumber))
                values(countIndex) = IntegerRefWrapper.Execute(count)
                ' The index returned for the added row is saved under itemNumber for later calls.
                rowIndex = SharedHolder026.Invoke(rows, values)
                SharedSlot031.Invoke(_itemCounts, itemNumber, rowIndex)
            End If
            ' Runs after either branch, once per recorded item.
            InstanceHolder101.Invoke(GridPallets)
        End If
    End Sub

    ''' <summary>
    ''' Opens a keypad and writes its integer into txtPortalQuantity only when the dialog result
    ''' equals the stored value; otherwise the field keeps its text. The Using block disposes the
    ''' keypad on both paths.
    ''' </summary>
    Private Sub OnPortalQuantityClick(sender As Object, e As System.EventArgs)
        ResetKeyboardButtons()
        Using keypad As frmKeypad = KeypadFactory.Execute()
            If CInt(DialogResultReader.Invoke(keypad)) = ResourceBlob.ReadInt(4872) Then
                Dim value As Integer = SingletonHolder026.Invoke(keypad)
                SharedHolder078.Invoke(txtPortalQuantity, IntegerRefWrapper.Execute(value))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Same keypad pattern as OnPortalQuantityClick, but it writes into PalletReportIdTextBox.
    ''' </summary>
    Private Sub OnPalletIdClick(sender As Object, e As System.EventArgs)
        ResetKeyboardButtons()
        Using keypad As frmKeypad = KeypadFactory.Execute()
            If CInt(DialogResultReader.Invoke(keypad)) = ResourceBlob.ReadInt(4876) Then
                Dim value As Integer = SingletonHolder026.Invoke(keypad)
                SharedHolder078.Invoke(PalletReportIdTextBox, IntegerRefWrapper.Execute(value))
            End If
        End Using
    End Sub

    Private Sub OnResetTabClick(sender As Object, e As System.EventArgs)
        ' SetScanningState gets a Boolean made by comparing a stored integer with zero.
        SetScanningState(ResourceBlob.ReadInt(4880) <> 0)
        InstanceHolder54.Invoke(DetailTabControl, ResourceBlob.ReadInt(4884))
    End Sub

    Private Sub OnStartScanClick(sender As Object, e As System.EventArgs)
        ' StartScan runs with this button as sender and no event args, so it must accept a Nothing e.
        StartScan(btnPortalStartScan, Nothing)
    End Sub

    Private Sub OnShowTabClick(sender As Object, e As System.EventArgs)
        InstanceHolder54.Invoke(DetailTabControl, ResourceBlob.ReadInt(4888))
    End Sub

    Private Sub OnHideTabClick(sender As Object, e As System.EventArgs)
        InstanceHolder54.Invoke(DetailTabControl, ResourceBlob.ReadInt(4892))
    End Sub

    Private Sub OnSendPalletClick(sender As Object, e As System.EventArgs)
        SharedHolder030.Invoke(LoadingPanel, ResourceBlob.ReadInt(4896) <> 0)
        InstanceHolder97.Invoke(Me, ResourceBlob.ReadInt(4900) <> 0)
        StaticHolder140.Invoke(PalletWorker)
    End Sub

    ''' <summary>
    ''' Clears the item number, quantity and report id fields only when DetailTabControl reports the
    ''' one page matching the stored value.
    ''' </summary>
    Private Sub OnTabPageChanged2(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs)
        If SingletonHolder066.Invoke(DetailTabControl) = ResourceBlob.ReadInt(4904) Then
            SharedHolder078.Invoke(ExpectedItemNumberTextBox, "")
            SharedHolder078.Invoke(txtPortalQuantity, "")
            SharedHolder078.Invoke(PalletReportIdTextBox, "")
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread started by OnSendPalletClick. It passes
    ''' _palletGroup.PalletReportID to a form method and stores a value on e before returning.
    ''' </summary>
    Private Sub OnPalletWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        SharedSlot033.Invoke(LoadingPanel, ResourceStrings.ReadString(6610))
        Dim worker As System.ComponentModel.BackgroundWorker = DirectCast(sender, System.ComponentModel.BackgroundWorker)
        SharedSlot104.Invoke(Me, _palletGroup.PalletReportID)
        SelfHolder088.Invoke(e, ResourceBlob.ReadInt(4908))
    End Sub

    Private Sub OnPalletWorkProgress(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs)
    End Sub

    Private Sub OnPalletWorkCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' These two calls act on the same targets as the first two calls in OnSendPalletClick. They run
        ' before the outcome is examined, so they apply on every branch.
        InstanceHolder97.Invoke(Me, ResourceBlob.ReadInt(4912) <> 0)
        SharedHolder030.Invoke(LoadingPanel, ResourceBlob.ReadInt(4916) <> 0)
        ' This branch is empty, so the first test only skips the logging and tab switch; the
        ' closing calls still run.
        If SelfHolder095.Invoke(e) Then
        ElseIf SharedHolder103.Invoke(e) IsNot Nothing Then
            ' The integer read here is cast to RenleTro.Logger.LogLevel, and the value from e
            ' fills the args slot passed with the message.
            Dim level As Integer = ResourceBlob.ReadInt(4920)
            Dim message As String = ResourceStrings.ReadString(6657)
            Dim args As Object() = New Object(ResourceBlob.ReadInt(4924) - 1) {}
            args(ResourceBlob.ReadInt(4928)) = SharedHolder103.Invoke(e)
            InstanceHolder062.Execute(CType(level, RenleTro.Logger.LogLevel), message, args)
        Else
            If InstanceHolder064.Execute(StaticHolder072.Invoke(e)) = ResourceBlob.ReadInt(4932) Then
            End If
            ' The tab switch happens only on this last path, when neither earlier test applies.
            InstanceHolder54.Invoke(DetailTabControl, ResourceBlob.ReadInt(4936))
        End If
        ' Both calls run on every path, in this order, so the second flag is the one applied last.
        StaticHolder028.Invoke(Me, ResourceBlob.ReadInt(4940) <> 0)
        StaticHolder028.Invoke(Me, ResourceBlob.ReadInt(4944) <> 0)
    End Sub

    ''' <summary>
    ''' Unless the test on the object from SingletonHolder033 holds, builds one TagObservation for
    ''' each tag id in _palletGroup, sets fixed reader, antenna and type values plus GroupId, and
    ''' hands the result of TagObservationCloner to _hostControl.
    ''' </summary>
    Protected Friend Sub LogPalletToHost(GroupId As String)
        Dim timestamp As DateTime
        Dim tagId As String
        Dim observation As TagObservation
        If Not SelfHolder011.Invoke(SingletonHolder033.Execute()) Then
            ' Read once before the loop, so every observation in one call has the same Timestamp.
            timestamp = SelfHolder076.Execute()
            For Each tagId In SharedSlot092.Invoke(_palletGroup)
                observation = SingletonHolder053.Execute()
                StaticHolder012.Invoke(observation, tagId)
                observation.ReaderId = ResourceBlob.ReadInt(4948)
                observation.Antenna = ResourceBlob.ReadInt(4952)
                observation.GroupId = GroupId
                observation.ObsType = CType(ResourceBlob.ReadInt(4956), TagObservation.ObservationType)
                observation.Timestamp = timestamp
                InstanceHolder037.Invoke(_hostControl, TagObservationCloner.Invoke(observation))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes three values to labels with one shared format: the total pallet quantity, one group
    ''' count, and the count that UpdateStatusLabel tests first.
    ''' </summary>
    Protected Sub UIUpdateCounts()
        SharedHolder060.Invoke(lblExpectedQty, StaticHolder075.Execute(_palletGroup.TotalPalletQty, ResourceStrings.ReadString(6714)))
        Dim count As Integer = SharedSlot101.Invoke(_palletGroup)
        SharedHolder060.Invoke(lblCurGoodTags, StaticHolder075.Execute(count, ResourceStrings.ReadString(6714)))
        count = InstanceHolder117.Invoke(_palletGroup)
        SharedHolder060.Invoke(lblCurBadTags, StaticHolder075.Execute(count, ResourceStrings.ReadString(6714)))
    End Sub

    Private Sub UpdateReaderStatus()
        ' Only the low 8 bits of the stored value count; 256 gives False, while 257 gives True.
        ' This default holds only when _llrpControl is Nothing.
        Dim connected As Boolean = (ResourceBlob.ReadInt(4960) And &HFF) <> 0
        If _llrpControl IsNot Nothing Then
            connected = ConnectionChecker.Invoke(_llrpControl)
        End If
        ' One flag chooses the text, color and font below, so all three always reflect the same
        ' state.
        Dim statusText As String = InstanceHolder1332.Execute(ResourceStrings.ReadString(6725), If(connected, ResourceStrings.ReadString(5051), ResourceStrings.ReadString(5034)))
        SharedHolder060.Invoke(lblReaderStatus, statusText)
        StaticHolder116.Invoke(lblReaderStatus, If(connected, SuccessColor.Execute(), SelfHolder062.Execute()))
        LabelFontSetter.Invoke(lblReaderStatus, If(connected, InternalHolder038.Execute(), ConnectionStatusFontWarning))
    End Sub

    ''' <summary>
    ''' If the test on the form holds, queues this same method with manager in the args array and
    ''' returns, so the queued call runs the same test again. Any exception from either path is
    ''' caught and discarded, so a failure never reaches the caller.
    ''' </summary>
    Private Sub ApplyShiftChange(manager As ShiftManager)
        Try
            If SharedHolder073.Invoke(Me) Then
                Dim callback As New ShiftManager.OnShiftChangeDelegate(AddressOf ApplyShiftChange)
                Dim args As Object() = New Object(ResourceBlob.ReadInt(4964) - 1) {}
                args(ResourceBlob.ReadInt(4968)) = manager
                Dim result As IAsyncResult = InstanceHolder03.Invoke(Me, callback, args)
                Return
            End If
            ' Reads the _shiftManager field rather than the manager argument.
            UpdateShiftDisplay()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills lblCurrentShift with a stored format string, passing the shift number and a second
    ''' value, both read from _shiftManager.
    ''' </summary>
    Private Sub UpdateShiftDisplay()
        Dim format As String = ResourceStrings.ReadString(6748)
        Dim shiftNumber As Integer = StaticHolder090.Invoke(_shiftManager)
        SharedHolder060.Invoke(lblCurrentShift, InstanceHolder98.Execute(format, IntegerRefWrapper.Execute(shiftNumber), SingletonHolder090.Invoke(_shiftManager)))
    End Sub

    ''' <summary>
    ''' Runs three calls in fixed order, only when the test on the object from SingletonHolder033
    ''' returns False. Each call fetches that object again instead of keeping it in a local.
    ''' </summary>
    Protected Friend Sub UpgradeMySettings()
        If Not SingletonHolder085.Invoke(SingletonHolder033.Execute()) Then
            SettingsActionHolder.Invoke(SingletonHolder033.Execute())
            SharedHolder067.Invoke(SingletonHolder033.Execute(), ResourceBlob.ReadInt(4972) <> 0)
            InstanceHolder113.Invoke(SingletonHolder033.Execute())
        End If
    End Sub

End Class
