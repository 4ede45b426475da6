' Builds the LLRP parameter trees that set up an RFID reader's work: a ROSpec that tells which
' antennas inventory Gen2 tags, for how long and how results are reported, and an AccessSpec that
' reads a tag memory range while a given ROSpec runs. Both BuildROSpec overloads assemble the same
' tree of boundary triggers, an AISpec with per-antenna settings from mAntennaConfig, and a report
' spec; they differ only in where the ROSpec stop duration comes from. Reader options come from
' mSet, report-content flags from CabTrackSettings.Default, and spec ID, priority, state and
' report trigger from CCM.ReadOnlyConfigurations.LLRP. Each call returns a new object tree and
' sends nothing to the reader.
Imports RenleTro
Imports RenleTro.Threading
Imports RenleTro.RFID.EPCglobal

Partial Public Class LLRPControl
    Inherits ThreadManager

    ''' <summary>
    ''' Single-duration overload: DurationTime_ms only bounds the AISpec, while the ROSpec stop
    ''' trigger is fixed at 10000 ms, so with 2000 the antenna inventory stops after 2000 ms and the
    ''' ROSpec boundary is at 10000 ms.
    ''' </summary>
    Protected Function BuildROSpec(DurationTime_ms As UInteger) As LLRP.ROSpec
        Dim roSpec As LLRP.ROSpec, roBoundary As LLRP.ROBoundarySpec, _
            aiSpec As LLRP.AISpec, aiStopTrigger As LLRP.AISpecStopTrigger, _
            invCommand As LLRP.C1G2InventoryCommand, _
            inventoryParameter As LLRP.InventoryParameterSpec, tagReportCriteria As LLRP.TagReportContentSelector, _
            c1g2TagInventoryData As LLRP.C1G2EPCMemorySelector

        roBoundary = New LLRP.ROBoundarySpec()
        roBoundary.ROSpecStartTrigger = New LLRP.ROSpecStartTrigger(LLRP.ROSpecStartTriggerType.Immediate)
        ' Fixed 10000 ms ROSpec duration, independent of the parameter.
        roBoundary.ROSpecStopTrigger = New LLRP.ROSpecStopTrigger(LLRP.ROSpecStopTriggerType.Duration, 10000UI)
        aiStopTrigger = New LLRP.AISpecStopTrigger(LLRP.AISpecStopTriggerType.Duration, DurationTime_ms)
        ' One inventory command object is built here and handed to BuildAntennaConfiguration for
        ' every antenna below, so all antennas share the same mode, singulation and search
        ' settings.
        invCommand = New LLRP.C1G2InventoryCommand(mSet.AccessOnRead)
        ' The first argument, 0, is passed as is; the reader mode comes from mSet.
        invCommand.SubParameters.Add(New LLRP.C1G2RFControl(0, mSet.C1G2ReaderCommand_ModeId))
        invCommand.SubParameters.Add(New LLRP.C1G2SingulationControl(
                                     mSet.C1G2ReaderCommand_SingSession, mSet.C1G2ReaderCommand_SingTagPops,
                                     mSet.C1G2ReaderCommand_SingState))
        ' Vendor extension parameter for the reader's inventory search type, added after the
        ' standard Gen2 controls.
        invCommand.SubParameters.Add(New RenleTro.RFID.Impinj.LLRP.ImpinjInventorySearch(mSet.C1G2ReaderCommand_ImpSearchType))

        ' InventoryParameterSpec ID 1 is what reports carry when EnableInventoryParameterSpecID is
        ' on.
        inventoryParameter = New LLRP.InventoryParameterSpec(1, LLRP.AirProtocols.EPCGlobalClass1Gen2)

        ' One antenna configuration per mAntennaConfig entry; CUShort throws OverflowException if
        ' a key is outside 0 to 65535. If the dictionary is empty, no configurations are added
        ' here and no antenna IDs are added below.
        For Each kvp As KeyValuePair(Of Integer, AntennaConfig) In mAntennaConfig
            inventoryParameter.SubParameters.Add(BuildAntennaConfiguration(CUShort(kvp.Key), kvp.Value.TxPower_dBm,
                                                                    kvp.Value.RxSensitivity_dBm, invCommand))
        Next

        aiSpec = New LLRP.AISpec()

        ' The AISpec antenna list uses the same keys as the configurations above, so every listed
        ' antenna also has its power and sensitivity set.
        For Each antId As Integer In mAntennaConfig.Keys
            aiSpec.AntennaIDs.Add(CUShort(antId))
        Next

        aiSpec.SubParameters.Add(aiStopTrigger)
        aiSpec.SubParameters.Add(inventoryParameter)

        ' Which fields each tag report carries is read from the application's default settings,
        ' not from mSet.
        tagReportCriteria = New LLRP.TagReportContentSelector With {
            .EnableAccessSpecID = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnAccSpecID,
            .EnableAntennaID = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnAntennaID,
            .EnableChannelIndex = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnChanIdx,
            .EnableFirstSeenTimestamp = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnFirstSeenTS,
            .EnableInventoryParameterSpecID = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnInvParamSpecID,
            .EnableLastSeenTimestamp = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnLastSeenTS,
            .EnablePeakRSSI = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnPeakRSSI,
            .EnableROSpecID = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnROSpecID,
            .EnableSpecIndex = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnSpecIdx,
            .EnableTagSeenCount = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnTagSeenCnt
        }

        ' CRC and PC inclusion flags come from mSet and are attached as the Gen2 memory selector
        ' of the report content.
        c1g2TagInventoryData = New LLRP.C1G2EPCMemorySelector(
            mSet.C1G2ReaderCommand_RepContentEnCRCData, mSet.C1G2ReaderCommand_RepContentEnPCData)

        tagReportCriteria.SubParameters.Add(c1g2TagInventoryData)

        ' Report trigger and the number of tags per report are read-only configuration values
        ' shared by both overloads.
        Dim roReportSpec As LLRP.ROReportSpec = New LLRP.ROReportSpec(CCM.ReadOnlyConfigurations.LLRP.ROReportTrigger,
                                                                      CCM.ReadOnlyConfigurations.LLRP.NTagsInReport)

        roReportSpec.SubParameters.Add(tagReportCriteria)

        ' ID, priority and initial state come from shared configuration, so both overloads produce
        ' a ROSpec with the same ID.
        roSpec = New LLRP.ROSpec(CCM.ReadOnlyConfigurations.LLRP.ROSpecId,
                                 CCM.ReadOnlyConfigurations.LLRP.ROSpecPriority,
                                 CCM.ReadOnlyConfigurations.LLRP.ROSpecState)

        ' Boundary first, then the AISpec, then the report spec, the order in which the ROSpec's
        ' sub-parameters are encoded.
        roSpec.SubParameters.Add(roBoundary)
        roSpec.SubParameters.Add(aiSpec)
        roSpec.SubParameters.Add(roReportSpec)

        Return roSpec

    End Function ' BuildROSpec

    ''' <summary>
    ''' Two-duration overload: identical to the one above except that the caller sets the ROSpec
    ''' stop duration too, e.g. 5000 and 1000 stop the antenna inventory at 1000 ms and the ROSpec
    ''' at 5000 ms.
    ''' </summary>
    Protected Function BuildROSpec(ROSpecDuration_ms As UInteger, AISpecDurationTime_ms As UInteger) _
                       As LLRP.ROSpec
        Dim roSpec As LLRP.ROSpec, roBoundary As LLRP.ROBoundarySpec, _
            aiSpec As LLRP.AISpec, aiStopTrigger As LLRP.AISpecStopTrigger, _
            invCommand As LLRP.C1G2InventoryCommand, _
            inventoryParameter As LLRP.InventoryParameterSpec, tagReportCriteria As LLRP.TagReportContentSelector, _
            c1g2TagInventoryData As LLRP.C1G2EPCMemorySelector

        roBoundary = New LLRP.ROBoundarySpec()
        roBoundary.ROSpecStartTrigger = New LLRP.ROSpecStartTrigger(LLRP.ROSpecStartTriggerType.Immediate)
        ' Unlike the first overload, the ROSpec duration here is the caller's ROSpecDuration_ms.
        roBoundary.ROSpecStopTrigger = New LLRP.ROSpecStopTrigger(LLRP.ROSpecStopTriggerType.Duration,
                                                                  ROSpecDuration_ms)
        aiStopTrigger = New LLRP.AISpecStopTrigger(LLRP.AISpecStopTriggerType.Duration, AISpecDurationTime_ms)
        invCommand = New LLRP.C1G2InventoryCommand(mSet.AccessOnRead)
        invCommand.SubParameters.Add(New LLRP.C1G2RFControl(0, mSet.C1G2ReaderCommand_ModeId))
        invCommand.SubParameters.Add(New LLRP.C1G2SingulationControl(
                                     mSet.C1G2ReaderCommand_SingSession, mSet.C1G2ReaderCommand_SingTagPops,
                                     mSet.C1G2ReaderCommand_SingState))
        invCommand.SubParameters.Add(New RenleTro.RFID.Impinj.LLRP.ImpinjInventorySearch(mSet.C1G2ReaderCommand_ImpSearchType))

        inventoryParameter = New LLRP.InventoryParameterSpec(1, LLRP.AirProtocols.EPCGlobalClass1Gen2)

        ' Same per-antenna loop as the first overload; the same CUShort range limit and
        ' empty-dictionary case apply.
        For Each kvp As KeyValuePair(Of Integer, AntennaConfig) In mAntennaConfig
            inventoryParameter.SubParameters.Add(BuildAntennaConfiguration(CUShort(kvp.Key), kvp.Value.TxPower_dBm,
                                                                    kvp.Value.RxSensitivity_dBm, invCommand))
        Next

        aiSpec = New LLRP.AISpec()

        For Each antId As Integer In mAntennaConfig.Keys
            aiSpec.AntennaIDs.Add(CUShort(antId))
        Next

        aiSpec.SubParameters.Add(aiStopTrigger)
        aiSpec.SubParameters.Add(inventoryParameter)

        tagReportCriteria = New LLRP.TagReportContentSelector With {
            .EnableAccessSpecID = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnAccSpecID,
            .EnableAntennaID = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnAntennaID,
            .EnableChannelIndex = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnChanIdx,
            .EnableFirstSeenTimestamp = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnFirstSeenTS,
            .EnableInventoryParameterSpecID = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnInvParamSpecID,
            .EnableLastSeenTimestamp = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnLastSeenTS,
            .EnablePeakRSSI = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnPeakRSSI,
            .EnableROSpecID = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnROSpecID,
            .EnableSpecIndex = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnSpecIdx,
            .EnableTagSeenCount = CabTrackSettings.Default.C1G2ReaderCommand_RepContent_EnTagSeenCnt
        }

        c1g2TagInventoryData = New LLRP.C1G2EPCMemorySelector(
            mSet.C1G2ReaderCommand_RepContentEnCRCData, mSet.C1G2ReaderCommand_RepContentEnPCData)

        tagReportCriteria.SubParameters.Add(c1g2TagInventoryData)

        Dim roReportSpec As LLRP.ROReportSpec = New LLRP.ROReportSpec(CCM.ReadOnlyConfigurations.LLRP.ROReportTrigger,
                                                                      CCM.ReadOnlyConfigurations.LLRP.NTagsInReport)

        roReportSpec.SubParameters.Add(tagReportCriteria)

        roSpec = New LLRP.ROSpec(CCM.ReadOnlyConfigurations.LLRP.ROSpecId,
                                 CCM.ReadOnlyConfigurations.LLRP.ROSpecPriority,
                                 CCM.ReadOnlyConfigurations.LLRP.ROSpecState)

        roSpec.SubParameters.Add(roBoundary)
        roSpec.SubParameters.Add(aiSpec)
        roSpec.SubParameters.Add(roReportSpec)

        Return roSpec

    End Function ' BuildROSpec

    ''' <summary>
    ''' Builds an AccessSpec that performs one Gen2 read per matched tag, tied to ROSpecId so it
    ''' only takes effect while that ROSpec runs, and limited to AntennaId.
    ''' </summary>
    Protected Function BuildReadAccessSpec(AccessSpecId As UInteger, AntennaId As UShort, ROSpecId As UInteger) _
        As LLRP.AccessSpec
        Dim accessSpec As LLRP.AccessSpec

        ' The spec ends after the operation count set in mSet; CUShort throws if that value
        ' exceeds 65535.
        Dim accessSpecStopTrigger As New LLRP.AccessSpecStopTrigger(
            LLRP.AccessSpecStopTriggerType.OperationCount,
            CUShort(mSet.C1G2AccessSpec_StopTrigOpCnt))

        Dim c1g2TagSpec As New LLRP.C1G2TagSpec
        ' Target tag with bit pointer 0, mask and data lengths 0 and no mask or data, so the
        ' filter compares no bits; only the memory bank and match flag come from mSet.
        c1g2TagSpec.SubParameters.Add(New LLRP.C1G2TargetTag(mSet.C1G2AccessSpec_T1TargetTagMemBank,
                                                             mSet.C1G2AccessSpec_T1TargetTagMatchFlag, CUShort(0),
                                                             CUShort(0), Nothing, CUShort(0), Nothing))

        Dim accessCommand As New LLRP.AccessCommand
        accessCommand.SubParameters.Add(c1g2TagSpec)
        ' Read OpSpec with ID 1; access password, memory bank, word pointer and word count are
        ' converted from mSet, and each conversion throws if the value does not fit its type.
        Dim opSpec As New LLRP.C1G2Read(
            CUShort(1), CUInt(mSet.C1G2AccessSpec_T2ReadAccPwd),
            CType(mSet.C1G2AccessSpec_T2ReadMemBank, LLRP.C1G2MemoryBank),
            CUShort(mSet.C1G2AccessSpec_T2ReadWordPtr), CUShort(mSet.C1G2AccessSpec_T2ReadWordCnt))
        accessCommand.SubParameters.Add(opSpec)

        Dim accessReportSpec As LLRP.AccessReportSpec
        ' The access report uses the End trigger rather than a configurable one.
        accessReportSpec = New LLRP.AccessReportSpec(LLRP.AccessReportTriggerType.End)

        ' Air protocol and initial state come from mSet; the caller supplies the IDs and the
        ' antenna.
        accessSpec = New LLRP.AccessSpec(AccessSpecId, AntennaId, mSet.C1G2AccessSpec_AirProtocol,
                                         mSet.C1G2AccessSpec_State, ROSpecId)

        ' Stop trigger, command and report spec are added in that order, matching the AccessSpec
        ' parameter layout.
        accessSpec.SubParameters.Add(accessSpecStopTrigger)
        accessSpec.SubParameters.Add(accessCommand)
        accessSpec.SubParameters.Add(accessReportSpec)

        Return accessSpec

    End Function ' BuildReadAccessSpec

End Class ' LLRPControl
