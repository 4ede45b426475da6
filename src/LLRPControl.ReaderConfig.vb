' Builds and sends LLRP reader configuration and assembles ROSpec parameter trees for an RFID
' reader, with almost every numeric setting, enum value and flag read from ResourceBlob at fixed
' offsets. SetReaderConfiguration turns the requested transmit power and receive sensitivity into
' table indices through mTxPowerList and mRxSensitivityList, sends one SET_READER_CONFIG through
' mLLRPComm and reads the reply. BuildROSpec calls BuildAntennaConfiguration once for each entry
' in mAntennaConfig, so the antennas in that dictionary decide the ROSpec's antenna list.
' DeleteAllSpecs clears access specs and ROSpecs on the reader, and the tag report handler queues
' incoming tag data on mEventQueue.
Imports Holders
Imports RenleTro
Imports RenleTro.Threading
Imports RenleTro.Logger
Imports RenleTro.Utility
Imports RenleTro.RFID.EPCglobal.LLRP
Imports RenleTro.RFID.Impinj.LLRP

Partial Public Class LLRPControl
    Inherits ThreadManager

#Region "Global Data"

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Returns the Result boolean, whose starting value is read from ResourceBlob and is replaced
    ''' only when an accepted response comes back.
    ''' </summary>
    Protected Function SetReaderConfiguration() As Boolean
        Dim Result As Boolean

        'Setup Event Notifications
        Dim EventNtfSpec As ReaderEventNotificationSpec = NewReaderEventNotificationSpec()
        ' Adds five notification entries, each built from a pair of offsets four apart: the first
        ' gives the event type and the second gives its enable flag.
        EventNtfSpec.EventNotificationState.Add(NewNotificationStateEvent(CType(ResourceBlob.ReadInt(10224), NotificationEventType), ResourceBlob.ReadInt(10228) <> 0))
        EventNtfSpec.EventNotificationState.Add(NewNotificationStateEvent(CType(ResourceBlob.ReadInt(10232), NotificationEventType), ResourceBlob.ReadInt(10236) <> 0))
        EventNtfSpec.EventNotificationState.Add(NewNotificationStateEvent(CType(ResourceBlob.ReadInt(10240), NotificationEventType), ResourceBlob.ReadInt(10244) <> 0))
        EventNtfSpec.EventNotificationState.Add(NewNotificationStateEvent(CType(ResourceBlob.ReadInt(10248), NotificationEventType), ResourceBlob.ReadInt(10252) <> 0))
        EventNtfSpec.EventNotificationState.Add(NewNotificationStateEvent(CType(ResourceBlob.ReadInt(10256), NotificationEventType), ResourceBlob.ReadInt(10260) <> 0))

        'Set TX Power
        Dim TxPowerIndex As UShort = mTxPowerList.GetIndexOfClosestPostiveDb(mTxPower_dBm)
        'Set TX RxSensitivity
        Dim RxSensitivityIndex As UShort = mRxSensitivityList.GetIndexOfClosestPostiveDbm(mRxSensitivity_dBm)

        'Configure Antenna
        Dim AntConfig As AntennaConfiguration = NewAntennaConfiguration(CUShort(ResourceBlob.ReadInt(10264)))
        ' Receiver sensitivity is sent as an index into the reader's sensitivity table, not in
        ' dBm. The index is the closest table match to mRxSensitivity_dBm.
        AntConfig.RFReceiver.ReceiverSensitivity = NewReceiveSensitivityValue(RxSensitivityIndex)
        ' Transmit power is likewise sent as an index, computed above from mTxPower_dBm. The two
        ' preceding arguments come from ResourceBlob.
        AntConfig.RFTransmitter.SetAsTransmitPowerIndex(CUShort(ResourceBlob.ReadInt(10272)), CUShort(ResourceBlob.ReadInt(10276)), TxPowerIndex)

        'Configure Inventory Command
        Dim C1G2InvCommand As C1G2InventoryCommand = NewC1G2InventoryCommand(ResourceBlob.ReadInt(10280) <> 0)
        ' The singulation control, the state-aware tag inventory and the search type parameters
        ' are added to the inventory command in this order.
        C1G2InvCommand.SubParameters.Add(NewC1G2SingulationControl(CUShort(ResourceBlob.ReadInt(10284)), CUShort(ResourceBlob.ReadInt(10288))))
        C1G2InvCommand.SubParameters.Add(NewC1G2TagInventoryStateAware(CByte(ResourceBlob.ReadInt(10292)), CUShort(ResourceBlob.ReadInt(10296)), CUInt(ResourceBlob.ReadInt(10300))))
        C1G2InvCommand.SubParameters.Add(NewImpInvSearchType(CType(ResourceBlob.ReadInt(10304), ImpinjInventorySearchType)))
        ' Once attached here, the inventory command travels inside the antenna configuration.
        AntConfig.AirProtocolInventoryCommandSettings.Add(C1G2InvCommand)

        'Build the Reader Configuration
        Dim SetReaderCfg As SET_READER_CONFIG = NewSET_READER_CONFIG(CUInt(ResourceBlob.ReadInt(10308)), ResourceBlob.ReadInt(10312) <> 0)
        ' The event notification spec goes into the message before the antenna configuration.
        SetReaderCfg.SubParameters.Add(EventNtfSpec)
        SetReaderCfg.SubParameters.Add(AntConfig)

        'Send Message
        Dim [Out] As Message = Nothing
        Dim [Err] As ERROR_MESSAGE = Nothing
        ' After the call, the reply is examined through [Out] for a normal response and through
        ' [Err] for an ERROR_MESSAGE.
        mLLRPComm.SendMessage(Of Message)(SetReaderCfg, [Out], [Err])

        'Check for Positive Response
        Result = ResourceBlob.ReadInt(10316) <> 0

        ' If a message arrives but is not a SET_READER_CONFIG_RESPONSE, nothing is logged and
        ' Result keeps its default.
        If [Out] IsNot Nothing Then
            Dim SETRCR As SET_READER_CONFIG_RESPONSE = TryCast([Out], SET_READER_CONFIG_RESPONSE)

            If SETRCR IsNot Nothing Then
                ' Only a status code equal to the value at offset 10320 counts as success.
                If CInt(SETRCR.LLRPStatus.StatusCode) = ResourceBlob.ReadInt(10320) Then
                    Result = ResourceBlob.ReadInt(10324) <> 0
                Else
                    ' Any other status leaves Result unchanged and logs the full status text.
                    Log(CType(ResourceBlob.ReadInt(10328), Logger.LogLevel), "SET_READER_CONFIG Error Response: {0}", SETRCR.LLRPStatus.ToString())
                End If
            End If
        ElseIf [Err] IsNot Nothing Then
            ' An ERROR_MESSAGE reply is logged with its numeric code, the code's enum name and the
            ' reader's error description.
            Log(CType(ResourceBlob.ReadInt(10340), Logger.LogLevel), "SET_READER_CONFIG Error({0}:{1}): {2}", CUShort([Err].LLRPStatus.StatusCode), [Err].LLRPStatus.StatusCode.ToEnumString(), [Err].LLRPStatus.ErrorDescription)
        Else
            Log(CType(ResourceBlob.ReadInt(10360), Logger.LogLevel), "SET_READER_CONFIG No Reponse")
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Both deletions are always attempted, because the non-short-circuit And still calls
    ''' DeleteROSpec after DeleteAccessSpec has failed. The method returns True only when both calls
    ''' return True.
    ''' </summary>
    Protected Function DeleteAllSpecs() As Boolean
        Dim Result As Boolean = ResourceBlob.ReadInt(10368) <> 0

        'Delete all AccessSpecs
        Result = mLLRPComm.DeleteAccessSpec(CUInt(ResourceBlob.ReadInt(10372)))

        'Delete all ROSpecs
        Result = mLLRPComm.DeleteROSpec(CUInt(ResourceBlob.ReadInt(10376))) And Result

        Return Result
    End Function

#Region "Event Handlers"

    ''' <summary>
    ''' A null report is dropped. Otherwise its tag data is queued as a TagRead CtrlEvent rather
    ''' than handled on this callback.
    ''' </summary>
    Protected Sub mLLRPComm_OnROAccessReportReceived(ByVal sender As LLRPComm, ByVal ROAccessReport As RO_ACCESS_REPORT)
        If ROAccessReport IsNot Nothing Then
            mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.TagRead, ROAccessReport.TagReportData))
        End If
    End Sub

    Protected Sub mLLRPComm_OnReaderEventNotification(ByVal sender As LLRPComm, ByVal ReaderEventNtfData As ReaderEventNotificationData)

    End Sub

    Protected Sub mLLRPComm_OnKeepAlive(ByVal sender As LLRPComm)

    End Sub

#End Region

#End Region

#Region "Protected Functions"

    ''' <summary>
    ''' The requested dBm values are first snapped to the closest table entries, then turned into
    ''' indices. The caller's C1G2InventoryCommand is added as given, so every antenna built from
    ''' the same command shares that one object.
    ''' </summary>
    Protected Function BuildAntennaConfiguration(ByVal AntennaId As UShort, ByVal TxPower_dBm As Double, ByVal RxSensitivity_dBm As Integer, ByVal C1G2IC As C1G2InventoryCommand) As AntennaConfiguration
        'Set TX Power
        TxPower_dBm = mTxPowerList.GetClosestPostiveDb(TxPower_dBm)

        'Set TX RxSensitivity
        RxSensitivity_dBm = mRxSensitivityList.GetClosestPostiveDbm(RxSensitivity_dBm)

        'Configure Antenna
        Dim AntConfig As AntennaConfiguration = NewAntennaConfiguration(AntennaId)
        ' Because the index lookup uses the value that was already snapped, it resolves to that
        ' same table entry.
        AntConfig.RFReceiver.ReceiverSensitivity = NewReceiveSensitivityValue(mRxSensitivityList.GetIndexOfClosestPostiveDbm(RxSensitivity_dBm))
        AntConfig.RFTransmitter.SetAsTransmitPowerIndex(CUShort(ResourceBlob.ReadInt(10384)), CUShort(ResourceBlob.ReadInt(10388)), mTxPowerList.GetIndexOfClosestPostiveDb(TxPower_dBm))
        AntConfig.AirProtocolInventoryCommandSettings.Add(C1G2IC)

        Return AntConfig
    End Function

    ''' <summary>
    ''' Builds the ROSpec without sending it. Antennas come from mAntennaConfig, and every other
    ''' value is read from ResourceBlob.
    ''' </summary>
    Protected Function BuildROSpec() As ROSpec
        'Define RO Boundries/Triggers
        Dim ROBSpec As ROBoundarySpec = NewROBoundarySpec()
        ROBSpec.ROSpecStartTrigger = NewROSpecStartTrigger(CType(ResourceBlob.ReadInt(10392), ROSpecStartTriggerType))
        ROBSpec.ROSpecStopTrigger = NewROSpecStopTrigger(CType(ResourceBlob.ReadInt(10396), ROSpecStopTriggerType), CUInt(ResourceBlob.ReadInt(10400)))

        'Define Tx Stop Trigger
        Dim AISST As AISpecStopTrigger = NewAISpecStopTrigger(CType(ResourceBlob.ReadInt(10404), AISpecStopTriggerType), CUInt(ResourceBlob.ReadInt(10408)))

        'Configure Inventory Command
        Dim C1G2IC As C1G2InventoryCommand = NewC1G2InventoryCommand(ResourceBlob.ReadInt(10412) <> 0)
        C1G2IC.SubParameters.Add(NewC1G2SingulationControl(CUShort(ResourceBlob.ReadInt(10416)), CUShort(ResourceBlob.ReadInt(10420))))
        C1G2IC.SubParameters.Add(NewC1G2TagInventoryStateAware(CByte(ResourceBlob.ReadInt(10424)), CUShort(ResourceBlob.ReadInt(10428)), CUInt(ResourceBlob.ReadInt(10432))))
        C1G2IC.SubParameters.Add(NewImpInvSearchType(CType(ResourceBlob.ReadInt(10436), ImpinjInventorySearchType)))

        'Setup the Inventory
        Dim IPS As InventoryParameterSpec = NewInventoryParameterSpec(CUShort(ResourceBlob.ReadInt(10440)), CType(ResourceBlob.ReadInt(10444), AirProtocols))

        'For Each Antenna in the List
        For Each _Kvp As KeyValuePair(Of Integer, AntennaConfig) In mAntennaConfig
            ' Each dictionary key becomes an antenna ID. With default overflow checking, CUShort
            ' throws an OverflowException for a key outside 0 to 65535.
            IPS.SubParameters.Add(BuildAntennaConfiguration(CUShort(_Kvp.Key), _Kvp.Value.TxPower_dBm, _Kvp.Value.RxSensitivity_dBm, C1G2IC))
        Next

        'Configure AISpec
        Dim AISpec As AISpec = NewAISpec()

        'For Each Antenna in the List
        For Each _AntennaId As Integer In mAntennaConfig.Keys
            ' The AntennaIDs list is taken from the same keys, so it names exactly the antennas
            ' configured above. An empty mAntennaConfig leaves both lists empty.
            AISpec.AntennaIDs.Add(CUShort(_AntennaId))
        Next

        'Configure Inventory Parameters
        AISpec.SubParameters.Add(AISST)
        ' The stop trigger is added before the inventory parameter spec.
        AISpec.SubParameters.Add(IPS)

        'Tag Report Contents
        Dim TRCS As TagReportContentSelector = NewTagReportContentSelector()
        ' Ten report-content flags are read from consecutive offsets four apart, from 10448
        ' through 10484.
        TRCS.EnableAccessSpecID = ResourceBlob.ReadInt(10448) <> 0
        TRCS.EnableAntennaID = ResourceBlob.ReadInt(10452) <> 0
        TRCS.EnableChannelIndex = ResourceBlob.ReadInt(10456) <> 0
        TRCS.EnableFirstSeenTimestamp = ResourceBlob.ReadInt(10460) <> 0
        TRCS.EnableInventoryParameterSpecID = ResourceBlob.ReadInt(10464) <> 0
        TRCS.EnableLastSeenTimestamp = ResourceBlob.ReadInt(10468) <> 0
        TRCS.EnablePeakRSSI = ResourceBlob.ReadInt(10472) <> 0
        TRCS.EnableROSpecID = ResourceBlob.ReadInt(10476) <> 0
        TRCS.EnableSpecIndex = ResourceBlob.ReadInt(10480) <> 0
        TRCS.EnableTagSeenCount = ResourceBlob.ReadInt(10484) <> 0

        ' The two flags for the EPC memory selector come from offsets 10488 and 10492.
        Dim EPCMemorySelector As C1G2EPCMemorySelector = NewC1G2EPCMemorySelector(ResourceBlob.ReadInt(10488) <> 0, ResourceBlob.ReadInt(10492) <> 0)
        TRCS.SubParameters.Add(EPCMemorySelector)

        'Report Trigger Setup
        Dim ROReportSpec As ROReportSpec = NewROReportSpec(CType(ResourceBlob.ReadInt(10496), ROReportTriggerType), CUShort(ResourceBlob.ReadInt(10500)))
        ROReportSpec.SubParameters.Add(TRCS)

        'Complete ROSpec
        Dim ROSpec As ROSpec = NewROSpec(CUInt(ResourceBlob.ReadInt(10504)), CByte(ResourceBlob.ReadInt(10508)), CType(ResourceBlob.ReadInt(10512), ROSpecState))
        ' The children are added in the order LLRP lays out an ROSpec: the boundary spec, then the
        ' AISpec, then the report spec.
        ROSpec.SubParameters.Add(ROBSpec)
        ROSpec.SubParameters.Add(AISpec)
        ROSpec.SubParameters.Add(ROReportSpec)

        Return ROSpec
    End Function

#End Region

End Class
