' Runs a portal RFID scan on the main form. StartScan clears the grids, builds _palletGroup from
' the quantity text and settings, optionally signals the host, starts LLRP inventory and starts
' both timers. Tag reads can arrive off the UI thread; OnInventoryTagRead marshals them to
' ProcessTagRead, which records a pallet or adds a bad-tag row. Stopping goes through
' SetScanningState. Tag reads and the elapsed-time tick dereference _palletGroup, so StartScan
' must run before either.
Imports System.Threading
Imports VB = Microsoft.VisualBasic

Imports RenleTro.CabineTRACK.Lordezo
Imports RenleTro.CabineTRACK.CALVENEX
Imports RenleTro.RFID
Imports RenleTro.RFID.Impinj
Imports RenleTro.RFID.EPCglobal
Imports RenleTro.RFID.EPCglobal.TDS
Imports RenleTro.RFID.EPCglobal.TDS.EPC_96
Imports RenleTro.Windows.Forms
Imports RenleTro.Logger
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports Holders

Partial Public Class frmMain
	Inherits Form

	''' <summary>
	''' Each case value and its result are read from ResourceBlob at run time, and any unmatched
	''' icon value gets the default read after the Select, so the mapping lives entirely in that
	''' blob.
	''' </summary>
	Private Shared Function MapMessageBoxIcon(ByVal icon As MessageBoxIcon) As Integer
		Select Case CInt(icon)
			Case ResourceBlob.ReadInt(4556)
				Return ResourceBlob.ReadInt(4560)
			Case ResourceBlob.ReadInt(4564)
				Return ResourceBlob.ReadInt(4568)
			Case ResourceBlob.ReadInt(4572)
				Return ResourceBlob.ReadInt(4576)
			Case ResourceBlob.ReadInt(4580)
				Return ResourceBlob.ReadInt(4584)
			Case ResourceBlob.ReadInt(4588)
				Return ResourceBlob.ReadInt(4592)
			Case ResourceBlob.ReadInt(4596)
				Return ResourceBlob.ReadInt(4600)
			Case ResourceBlob.ReadInt(4604)
				Return ResourceBlob.ReadInt(4608)
			Case ResourceBlob.ReadInt(4612)
				Return ResourceBlob.ReadInt(4616)
			Case ResourceBlob.ReadInt(4620)
				Return ResourceBlob.ReadInt(4624)
		End Select
		Return ResourceBlob.ReadInt(4628)
	End Function

	''' <summary>
	''' Builds one DialogResult per button of the chosen set, giving three, one, two, two, two or
	''' three entries, and a single entry for any other value; the blob integers are cast without a
	''' range check.
	''' </summary>
	Private Shared Function BuildDialogResults(ByVal buttons As MessageBoxButtons) As List(Of DialogResult)
		Dim results As New List(Of DialogResult)()
		Select Case buttons
			Case MessageBoxButtons.AbortRetryIgnore
				results.Add(CType(ResourceBlob.ReadInt(4632), DialogResult))
				results.Add(CType(ResourceBlob.ReadInt(4636), DialogResult))
				results.Add(CType(ResourceBlob.ReadInt(4640), DialogResult))
			Case MessageBoxButtons.OK
				results.Add(CType(ResourceBlob.ReadInt(4644), DialogResult))
			Case MessageBoxButtons.OKCancel
				results.Add(CType(ResourceBlob.ReadInt(4648), DialogResult))
				results.Add(CType(ResourceBlob.ReadInt(4652), DialogResult))
			Case MessageBoxButtons.RetryCancel
				results.Add(CType(ResourceBlob.ReadInt(4656), DialogResult))
				results.Add(CType(ResourceBlob.ReadInt(4660), DialogResult))
			Case MessageBoxButtons.YesNo
				results.Add(CType(ResourceBlob.ReadInt(4664), DialogResult))
				results.Add(CType(ResourceBlob.ReadInt(4668), DialogResult))
			Case MessageBoxButtons.YesNoCancel
				results.Add(CType(ResourceBlob.ReadInt(4672), DialogResult))
				results.Add(CType(ResourceBlob.ReadInt(4676), DialogResult))
				results.Add(CType(ResourceBlob.ReadInt(4680), DialogResult))
			Case Else
				results.Add(CType(ResourceBlob.ReadInt(4684), DialogResult))
		End Select
		Return results
	End Function

	''' <summary>
	''' Uses the same pattern as MapMessageBoxIcon with three case and result pairs and a blob-read
	''' default.
	''' </summary>
	Private Shared Function MapResultCode(ByVal code As Integer) As Integer
		Select Case code
			Case ResourceBlob.ReadInt(4688)
				Return ResourceBlob.ReadInt(4692)
			Case ResourceBlob.ReadInt(4696)
				Return ResourceBlob.ReadInt(4700)
			Case ResourceBlob.ReadInt(4704)
				Return ResourceBlob.ReadInt(4708)
		End Select
		Return ResourceBlob.ReadInt(4712)
	End Function

	''' <summary>
	''' None and any unlisted value return the same string, so they cannot be told apart from the
	''' text alone.
	''' </summary>
	Private Shared Function DialogResultToText(ByVal result As DialogResult) As String
		Select Case result
			Case DialogResult.Abort
				Return ResourceStrings.ReadString(6074)
			Case DialogResult.Cancel
				Return ResourceStrings.ReadString(242)
			Case DialogResult.Ignore
				Return ResourceStrings.ReadString(6087)
			Case DialogResult.No
				Return ResourceStrings.ReadString(6102)
			Case DialogResult.None
				Return ResourceStrings.ReadString(6109)
			Case DialogResult.OK
				Return ResourceStrings.ReadString(268)
			Case DialogResult.Retry
				Return ResourceStrings.ReadString(6120)
			Case DialogResult.Yes
				Return ResourceStrings.ReadString(6135)
			Case Else
				Return ResourceStrings.ReadString(6109)
		End Select
	End Function

	Private Shared Function GetMessageBoxAlignment(ByVal options As MessageBoxOptions) As ContentAlignment
		' Masks the option bits with one blob value and compares the result with another to choose
		' between two alignments.
		If (CInt(options) And ResourceBlob.ReadInt(4716)) <> ResourceBlob.ReadInt(4720) Then
			Return CType(ResourceBlob.ReadInt(4724), ContentAlignment)
		End If
		Return CType(ResourceBlob.ReadInt(4728), ContentAlignment)
	End Function

	Protected Overloads Sub ChangePortalState(ByVal NewState As PortalRunState)
		Try
			' The enabled state depends only on IsLlrpReady; NewState does not enter the call, and
			' exceptions are logged rather than rethrown.
			EnableControlBasedOnRunState(Me, IsLlrpReady)
		Catch ex As Exception
			Log.Write(LogLevel.Error, "ChangePortalState() - Exception: {0}", ex)
		End Try
	End Sub

	Private Sub SetControlEnabled(ByVal ControlToEnable As Control, ByVal EnableItem As Boolean)
		' Only the start button changes, whatever ControlToEnable is passed, and it stays disabled
		' while the second validator reports invalid input.
		btnPortalStartScan.Enabled = (EnableItem AndAlso _formValidator2.IsValid)
	End Sub

	Private Sub ClearGrids()
		GridPallets.Rows.Clear()
		' The item counts are cleared along with the grids so totals from a previous scan do not
		' carry into the new one.
		_itemCounts.Clear()
		dgvBadTags.Rows.Clear()
	End Sub

	Private ReadOnly Property IsLlrpReady As Boolean
		Get
			' Returns False when no LLRP control exists, so it is usable before any reader is
			' created.
			Return If(_llrpControl Is Nothing, False, _llrpControl.IsConnected)
		End Get
	End Property

	Private Sub StartScan(ByVal sender As Object, ByVal e As EventArgs)
		ClearGrids()

		' Val reads only the leading number of the text, so "12 pcs" gives 12 and non-numeric text
		' gives 0.
		_palletGroup = New PalletGroup(CInt(Val(txtPortalQuantity.Text)), My.Settings.PalletScanTimer)


		_palletGroup.ExpectedItemNumber = ExpectedItemNumberTextBox.Text
		' The expected item number is assigned first so PreparePalletGroup sees it on the group.
		PreparePalletGroup(_palletGroup, _itemRecords2)

		_palletGroup.PalletReportID = PalletReportIdTextBox.Text
		If Not String.IsNullOrEmpty(GlobalOptions.Ports.MainPLCPort) Then
			' The sync packet goes out only when a main PLC port is configured, and it carries the
			' current reader connection state.
			_hostControl.SendSyncStartPacket(ResourceBlob.ReadInt(4756) <> 0, ResourceBlob.ReadInt(4760) <> 0, _llrpControl.IsConnected)
		End If
		DetailTabControl.SelectedTabPageIndex = ResourceBlob.ReadInt(4764)
		_llrpControl.StartInventory(ResourceBlob.ReadInt(4768))
		' The timeout equals the group's scan duration in milliseconds, so a 30-second duration
		' gives 30000.
		RfidScanTimeoutTimer.Interval = CInt(_palletGroup.ScanDuration.TotalMilliseconds)
		RfidScanTimeoutTimer.Start()
		ScanCountDownTimer.Start()
		_palletGroup.StartTime = DateTime.Now


		' The "T" format shows the elapsed time in the long time pattern; UpdateElapsedTime
		' refreshes the label the same way.
		lblScanTimeRemainingValue.Text = _palletGroup.ElapsedTime.ToString("T")

		RedoTheLoading(Me)
		SearchTaggedItems(Me)

		EnableControlBasedOnRunState(Me, _llrpControl.IsConnected)
	End Sub

	Private Sub ApplyConnectionState(ByVal IsConnected As Boolean)
		Try
			' Connection events may fire on a reader thread; BeginInvoke queues this same method
			' onto the UI thread without blocking the caller.
			If InvokeRequired Then

				BeginInvoke(New LLRPControl.ConnectionStatusChangedDelegate(
							   AddressOf ApplyConnectionState), IsConnected)
			Else

				UpdateReaderStatus()
			End If
		Catch ex As Exception
			Log.Write(LogLevel.Error, "ConnectionStatusChanged() - Exception: {0}", ex.Message)
		End Try
	End Sub

	Private Sub OnInventoryTagRead(ByVal Reader As LLRPControl,
								 ByVal TagValue As EPCEncoding)
		If InvokeRequired Then
			' Reads are posted to the UI thread's message queue, so they are processed there in
			' arrival order.
			BeginInvoke(New LLRPControl.InventoryTagReadDelegate(
						   AddressOf OnInventoryTagRead), Reader, TagValue)
		Else
			ProcessTagRead(TagValue)
		End If
	End Sub

	Private Sub ProcessTagRead(ByVal newEPCTagItem As EPCEncoding)
		Try
			' Unmatched tags show as hex unless they decode as CALVENEX96, which shows their
			' CabineTrack96 value instead.
			Dim tagValue As String = newEPCTagItem.AsHexString
			Dim tagLocation As String = Nothing
			Dim ValueDescription As String = Nothing
			' The analyzer fills tagLocation and ValueDescription by reference; on success the
			' description goes to RecordPallet, otherwise the location goes into the bad-tag row.
			If PortalDBTagAnalyzer.AnalyzeEPCValueForItems(_palletGroup,
											   newEPCTagItem,
											   tagLocation, ValueDescription) Then

				RecordPallet(ValueDescription)
			Else
				Dim tagEpc As CALVENEX96 = TryCast(newEPCTagItem, CALVENEX96)
				If tagEpc IsNot Nothing Then
					tagValue = tagEpc.CabineTrack96Value
				End If

				dgvBadTags.Rows.Add(New String() {tagValue, tagLocation})
				dgvBadTags.Refresh()
			End If

			' The loading view is redrawn after every read, whether matched or not.
			RedoTheLoading(Me)
		Catch ex As Exception
			Log.Write(LogLevel.Error, "AddItemTagItemToPickerList() - Exception: {0}", ex)
		End Try
	End Sub

	Private Sub UpdateElapsedTime(ByVal sender As Object, ByVal e As EventArgs)
		lblScanTimeRemainingValue.Text = _palletGroup.ElapsedTime.ToString("T")
	End Sub

	Private Sub OnStopClicked(ByVal sender As Object, ByVal e As EventArgs)
		' The flag is passed in, but SetScanningState does not read its parameter and always stops
		' the scan.
		SetScanningState(ResourceBlob.ReadInt(4828) <> 0)
		UpdateStatusLabel()
	End Sub

	Private Sub SetScanningState(ByVal scanning As Boolean)
		' Inventory stops first, then both timers take blob-read flags, the label is reset, and
		' controls follow the reader's connection state.
		_llrpControl.StopInventory()
		ScanCountDownTimer.Enabled = ResourceBlob.ReadInt(4832) <> 0
		RfidScanTimeoutTimer.Enabled = ResourceBlob.ReadInt(4836) <> 0
		lblScanTimeRemainingValue.Text = ResourceStrings.ReadString(6438)
		EnableControlBasedOnRunState(Me, IsLlrpReady)
	End Sub

End Class
