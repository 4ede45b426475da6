Imports System.ComponentModel
Imports RenleTro.CabineTRACK.Lordezo
Imports Logger = RenleTro.Logger

Partial Public Class frmMain
    Inherits Form

#Region "Class-Level Private Vars"

#End Region

    ''' <summary>
    ''' Custom validator for an item-number field. It clears DescriptionLabel first, so a failing
    ''' check never leaves the previous item's description. It returns True only when the trimmed
    ''' text has the right digit form, a record is found and the process code is not NoOverride, and
    ''' only on that path is _tagManager.ProcessCode set.
    ''' </summary>
    Protected Function ValidateItemNum(ByVal Ctrl As Control) As Boolean

        'Clear the current display values:

        DescriptionLabel.Text = Nothing

        ' Text of only blanks passes here, becomes "" after trimming and then fails the digit
        ' check, since both patterns need at least one digit.
        If (String.IsNullOrEmpty(Ctrl.Text)) Then Return False

        Dim strItemNum As String = TrimItemNumString(Ctrl.Text)

        ' With UseSimpleCALVENEXItemNumberValidation on, an 11-digit number such as 12345678901
        ' passes; otherwise it fails the 1-to-10-digit pattern.
        If Not (PerformBasicItemNumValidation(strItemNum)) Then Return False

        ' Stand-alone mode looks the number up through FindItem in the records imported from the
        ' item file; otherwise the host is asked through _hostControl.
        If (My.Settings.RunSystemStandAlone) Then

            Dim objItemRecord As ItemRecord = Nothing

            If FindItem(strItemNum, objItemRecord) Then

                DescriptionLabel.Text = objItemRecord.Description

                ' An item with the NoOverride process code is refused with a warning, and the tag
                ' manager keeps its earlier process code, just as when the item is not found.
                If (objItemRecord.ProcessCode = CByte(EncodedTagProcessCode.NoOverride)) Then

                    Dim objResult As DialogResult = MessageBox.Show(_WARNING, _ITEM_NUMBER_INVALID, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    Return False
                Else
                    _tagManager.ProcessCode = objItemRecord.ProcessCode
                End If

                Return True
            Else

                Return False

            End If
        Else

            Dim objItemRecord As RFIDItemBaseRecord = Nothing
            ' The code starts as Unknown; after a successful lookup the NoOverride check and the
            ' tag manager use whatever value it then holds.
            Dim bytProcessCode As Byte = CByte(EncodedTagProcessCode.Unknown)

            If GetItemRecordByCode(_hostControl, strItemNum, objItemRecord, bytProcessCode) Then

                DescriptionLabel.Text = objItemRecord.Description

                If (bytProcessCode = CByte(EncodedTagProcessCode.NoOverride)) Then

                    Dim objResult As DialogResult = MessageBox.Show(_WARNING, _ITEM_NUMBER_INVALID, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    Return False
                Else
                    _tagManager.ProcessCode = bytProcessCode
                End If

                Return True
            End If

            Return False

        End If
    End Function


    ''' <summary>
    ''' Portal counterpart of ValidateItemNum, with the same clearing, trimming and digit check, but
    ''' with no process-code test, and the tag manager is left alone.
    ''' </summary>
    Protected Function ValidatePortalItemNum(ByVal Ctrl As Control) As Boolean

        'Clear the current display values:
        PortalDescriptionLabel.Text = Nothing

        If (String.IsNullOrEmpty(Ctrl.Text)) Then Return False

        Dim strItemNum As String = TrimItemNumString(Ctrl.Text)

        If Not (PerformBasicItemNumValidation(strItemNum)) Then Return False

        ' The digit check above still applies under StagingBypass; only the lookup is skipped, so
        ' the description stays empty.
        If My.Settings.StagingBypass Then Return True     'No validation is happening

        If (My.Settings.RunSystemStandAlone) Then

            Dim objItemRecord As ItemRecord = Nothing

            If FindItem(strItemNum, objItemRecord) Then
                PortalDescriptionLabel.Text = objItemRecord.Description
                Return True
            Else
                Return False
            End If
        Else

            Dim objItemRecord As RFIDItemBaseRecord = Nothing

            ' This overload takes no process code, so the portal accepts any item the host returns
            ' a record for.
            If GetItemRecordByCode(_hostControl, strItemNum, objItemRecord) Then

                PortalDescriptionLabel.Text = objItemRecord.Description

                Return True
            End If

            Return False

        End If

    End Function

    ''' <summary>
    ''' Shows the login dialog and compares the MD5 form of the entered text, from
    ''' Security.EncryptStringMD5, with the stored value. It returns True only for OK with a match;
    ''' a wrong password shows a warning and returns False without touching Cancelled.
    ''' </summary>
    Protected Friend Function CheckPasswordEntry(ByVal EncryptedValidPassword As String, _
                                          Optional ByRef Cancelled As Boolean = False) As Boolean


        Dim blnIsValid As Boolean

        blnIsValid = False

        ' EnteredPassword reads the text box directly, so it has to be read inside this Using
        ' block, before the dialog is disposed.
        Using objfrmPassword As New frmEnterPassword()

            If objfrmPassword.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Select Case Security.EncryptStringMD5(objfrmPassword.EnteredPassword) = EncryptedValidPassword

                    Case True   'Authenticated!

                        blnIsValid = True

                    Case Else   'Not Authenticated!

                        MessageBox.Show(_ALERT, _PASSWORD_INCORRECT, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End Select

            Else

                ' Cancelled is only ever set to True, never back to False, so a caller reusing one
                ' variable across calls must reset it.
                Cancelled = True

            End If

        End Using

        Return blnIsValid

    End Function

#Region "Printer Portal issues"

    ''' <summary>
    ''' Host control callback that may arrive on another thread. BeginInvoke queues this same method
    ''' on the UI thread without waiting; on that second pass InvokeRequired is False and
    ''' UpdateHostStatus runs. The connection flag is not used, because UpdateHostStatus reads
    ''' IsConnected itself.
    ''' </summary>
    Private Sub HandleConnectionStatusChanged(ByVal objHostControl As HostControl, ByVal blnIsConnected As Boolean)

        Try

            If Me.InvokeRequired Then

                'Called from another thread, so make this call on the control's Windows Message:

                Me.BeginInvoke(New HostControl.ConnectionStatusChangedDelegate(AddressOf HandleConnectionStatusChanged), objHostControl, blnIsConnected)

            Else

                'Just do it:

                UpdateHostStatus()

            End If

        Catch ex As Exception

            Logger.LogMessage(Logger.LogLevel.ERR, _EXCEPTION_IN, ex)

            'Supress Any errors here to prevent causing an endless error message loop: 
            'If a control has bee, disposed before a BeginInvoke can be carried out, then a "stack overflow" occurs

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as HandleConnectionStatusChanged. intTagsInQueue is not shown; the label takes
    ''' its count from CountOfTagsAwaitingProcessing when it is refreshed.
    ''' </summary>
    Private Sub HandleTagObservationSent(ByVal objHostControl As HostControl, ByVal intTagsInQueue As Integer)

        Try

            If Me.InvokeRequired Then

                'Called from another thread, so make this call on the control's Windows Message:

                Me.BeginInvoke(New HostControl.TagObservationSentDelegate(AddressOf HandleTagObservationSent), objHostControl, intTagsInQueue)

            Else

                'Just do it:

                UpdateHostStatus()

            End If

        Catch ex As Exception

            Logger.LogMessage(Logger.LogLevel.ERR, _EXCEPTION_IN, ex)

            'Supress Any errors here to prevent causing an endless error message loop: 
            'If a control has bee, disposed before a BeginInvoke can be carried out, then a "stack overflow" occurs

        End Try

    End Sub


    Private Sub HandleTagObservationStored(ByVal objHostControl As HostControl, ByVal intTagsInQueue As Integer)

        Try

            If Me.InvokeRequired Then

                'Called from another thread, so make this call on the control's Windows Message:

                Me.BeginInvoke(New HostControl.TagObservationStoredDelegate(AddressOf HandleTagObservationStored), objHostControl, intTagsInQueue)

            Else

                'Just do it:

                UpdateHostStatus()

            End If

        Catch ex As Exception

            Logger.LogMessage(Logger.LogLevel.ERR, _EXCEPTION_IN, ex)

            'Supress Any errors here to prevent causing an endless error message loop: 
            'If a control has bee, disposed before a BeginInvoke can be carried out, then a "stack overflow" occurs

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the host label from the host control's current state, so it must run on the UI
    ''' thread. Connected with 3 tags buffered gives "Host: Connected (3 tags waiting)" in green and
    ''' the regular font; with no host control it gives "Host: Disconnected" in red bold.
    ''' </summary>
    Private Sub UpdateHostStatus()

        Dim bConnected As Boolean = False

        Dim strDisplayString As String

        Dim intNumberOfBuffered As Integer = 0

        If (_hostControl IsNot Nothing) Then

            bConnected = _hostControl.IsConnected

            intNumberOfBuffered = CInt(_hostControl.CountOfTagsAwaitingProcessing)

        End If

        Dim strConnectionStatusText As String

        strConnectionStatusText = If(bConnected, _CONNECTED, _DISCONNECTED)

        strDisplayString = String.Format(_BUFFERED_TAG_COUNT_STATUS, strConnectionStatusText)

        ' Zero buffered tags add no suffix, so the label then shows only the connection state.
        If (intNumberOfBuffered > 0) Then

            strDisplayString &= String.Format(_BUFFERED_COUNT_WITH_CONNECTION_STATUS, intNumberOfBuffered)

        End If


        lblHostStatus.Text = strDisplayString

        lblHostStatus.ForeColor = If(bConnected, ConnectionStatusBackColor, ConnectionStatusBackColorWarning)

        lblHostStatus.Font = If(bConnected, ConnectionStatusFont, ConnectionStatusFontWarning)

    End Sub

#End Region

    ''' <summary>
    ''' DoWork handler, run on the worker's thread, so it only fills fields and logs. e.Result ends
    ''' as 1 after loading, or -1 when the host call reports failure.
    ''' </summary>
    Private Sub LoadRecordsWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)

        Dim objWorker As BackgroundWorker = DirectCast(sender, BackgroundWorker)

        e.Result = 0

        Dim objStopwatch As New Stopwatch()

        objStopwatch.Start()

        Dim dtmLastUpdated As DateTime
        Dim blnIsComplete As Boolean
        Dim lstItemBaseRecords As List(Of RFIDItemBaseRecord)
        Dim objItemBaseRecord As RFIDItemBaseRecord

        If (My.Settings.RunSystemStandAlone) Then

            ImportItemsFromCsv()

            objStopwatch.Stop()

            Logger.LogMessage(Logger.LogLevel.INFO, _ITEM_RECORDS_IMPORTED, _itemRecords.Count, objStopwatch.ElapsedMilliseconds)

            e.Result = 1

        Else

            lstItemBaseRecords = Nothing

            blnIsComplete = False

            ' A failed host call does not stop the work: whatever list came back is still loaded
            ' below, and the final check keeps the -1.
            If Not GetAllItemBaseRecords(_hostControl, lstItemBaseRecords, blnIsComplete, dtmLastUpdated) Then

                e.Result = -1

            End If

            ' A new dictionary keyed by ItemBase replaces the old one. For a duplicate ItemBase
            ' the first record in the list is kept, so two records for A100 leave only the first.
            _itemRecords2 = New SortedDictionary(Of String, RFIDItemBaseRecord)()

            ' When the host returns no list, the dictionary stays empty and the log reports 0
            ' records.
            If (lstItemBaseRecords IsNot Nothing) Then

                For Each objItemBaseRecord In lstItemBaseRecords

                    If Not _itemRecords2.ContainsKey(objItemBaseRecord.ItemBase) Then

                        _itemRecords2.Add(objItemBaseRecord.ItemBase, objItemBaseRecord)

                    End If

                Next

            End If

            objStopwatch.Stop()

            Logger.LogMessage(Logger.LogLevel.INFO, _ITEM_RECORDS_LOADED, _itemRecords2.Count, objStopwatch.ElapsedMilliseconds)

            If CInt(e.Result) <> -1 Then e.Result = 1

        End If

    End Sub

    Private Sub OnLoadProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)

    End Sub

End Class
