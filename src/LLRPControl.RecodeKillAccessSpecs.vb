' Builds LLRP access specs that rewrite or kill one Gen2 tag, and runs a tag-write request once a
' read has reported which tags are in the field. Each builder returns a disabled AccessSpec that
' selects the tag by matching its EPC bank, runs its operations once and reports when done, tied
' to a caller-given ROSpec ID and antenna. HandleWriteTagRead needs exactly one tag. It then
' builds an ROSpec and a write or rewrite spec from mWriteTagReq, keeps them in mROSpec and
' mAccessSpec, sends them over mLLRPComm and posts TagWriteFailed to mEventQueue if any step
' fails.
#Region "Imports"

Imports RenleTro.CabineTRACK.CALVENEX
Imports RenleTro.CabineTRACK.Lordezo
Imports RenleTro.RFID
Imports RenleTro.RFID.Impinj
Imports RenleTro.RFID.EPCglobal
Imports RenleTro.RFID.EPCglobal.TDS
Imports RenleTro.RFID.EPCglobal.LLRP
Imports RenleTro.RFID.EPCglobal.LLRP.Impinj
Imports RenleTro.Logging
Imports RenleTro.Utility
Imports RenleTro.Collections

#End Region

Partial Public Class LLRPControl
    Inherits RenleTro.Threading.ThreadManager

#Region "Members"

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Returns a spec that writes TagRec's EPC into the EPC bank of a tag that already carries
    ''' TagRec's identity, in either of its two EPC forms.
    ''' </summary>
    Protected Function BuildRecodeAccessSpec _
        (TagRec As TagRecord, AccessSpecId As UInteger, _
         AntennaId As UInt16, ROSpecId As UInt32) _
        As AccessSpec
        ' An operation-count trigger of 1 ends the spec after one execution, so tags seen in later
        ' inventory rounds are not written again.
        Dim stopTrigger As AccessSpecStopTrigger = _
                New AccessSpecStopTrigger( _
                    AccessSpecStopTriggerType.OperationCount, _
                    1)

        Dim c1g2op As C1G2TagSpec = _
                New C1G2TagSpec
        ' This target tag and the next one use the same bank, pointer, length and mask; only the
        ' compared data differs. This one compares against the pure-identity form of the EPC.
        c1g2op.SubParameters.Add( _
            New C1G2TargetTag( _
                C1G2MemoryBank.EPC, _
                False, _
                &H20, _
                &H60, _
                New Byte() _
                    {&H30, &H3, &H4A, &HCA, _
                     &HC0, &H0, &H21, &H0, _
                     &H0, &H0, &H0, &H0, _
                     &H0, &HF9, &H60, &H6}, _
                &H20, _
                TagRec.ToPureIdentityEPC))
        ' Compares against the full encoded EPC, which TagRec.ToEPC also supplies as the data to
        ' write below.
        c1g2op.SubParameters.Add( _
            New C1G2TargetTag( _
                C1G2MemoryBank.EPC, _
                False, _
                &H20, _
                &H60, _
                New Byte() _
                    {&H30, &H3, &H4A, &HCA, _
                     &HC0, &H0, &H21, &H0, _
                     &H0, &H0, &H0, &H0, _
                     &H0, &HF9, &H60, &H6}, _
                &H20, _
                TagRec.ToEPC))
        Dim accessCmd As AccessCommand = _
                New AccessCommand
        accessCmd.SubParameters.Add(c1g2op)
        ' Takes six 16-bit words from the start of the encoded EPC, which is 96 bits. That matches
        ' the &H60 (96) length used in the target tags.
        Dim writeData As List(Of UInt16) = _
                New List(Of UInt16)( _
                    ArrayEx.GetSubset(Of UInt16)( _
                        TagRec.ToEPC.ToWordArray, _
                        &H0, _
                        &H6))
        ' In LLRP field order these are the OpSpec ID, access password, bank and word pointer.
        ' Under Gen2, EPC-bank words 0 and 1 hold the CRC and PC, so writing at word 2 replaces
        ' only the EPC.
        accessCmd.SubParameters.Add( _
            New C1G2Write( _
                &H1, _
                &H0, _
                C1G2MemoryBank.EPC, _
                &H2, _
                writeData))
        Dim reportSpec As AccessReportSpec = _
                New AccessReportSpec(AccessReportTriggerType.WhenAccessSpecDone)

        ' The spec is created Disabled, so the caller must add it and then enable it by ID before
        ' the reader will run it.
        Dim newAccessSpec As AccessSpec = _
                New AccessSpec( _
                    AccessSpecId, _
                    AntennaId, _
                    AirProtocols.EPCGlobalClass1Gen2, _
                    AccessSpecState.Disabled, _
                    ROSpecId)
        newAccessSpec.SubParameters.Add(stopTrigger)
        newAccessSpec.SubParameters.Add(accessCmd)
        newAccessSpec.SubParameters.Add(reportSpec)

        Return (newAccessSpec)
    End Function

    ''' <summary>
    ''' Returns a spec that sets the kill password on the tag whose EPC matches EPCTag and then
    ''' kills it, all in one access.
    ''' </summary>
    Protected Function BuildKillAccessSpec _
        (EPCTag As EPCEncoding, _
         AccessSpecId As UInteger, _
         AntennaId As UInt16, _
         ROSpecId As UInt32) _
        As AccessSpec
        Dim stopTrigger As AccessSpecStopTrigger = _
                New AccessSpecStopTrigger( _
                    AccessSpecStopTriggerType.OperationCount, _
                    1)
        Dim c1g2op As C1G2TagSpec = _
                New C1G2TagSpec
        c1g2op.SubParameters.Add( _
            New C1G2TargetTag( _
                C1G2MemoryBank.EPC, _
                False, _
                &H20, _
                &H60, _
                New Byte() _
                    {&H30, &H3, &H4A, &HCA, _
                     &HC0, &H0, &H21, &H0, _
                     &H0, &H0, &H0, &H0, _
                     &H0, &HF9, &H60, &H6}, _
                &H20, _
                EPCTag))
        Dim accessCmd As AccessCommand = _
                New AccessCommand
        accessCmd.SubParameters.Add(c1g2op)
        ' Gen2 keeps the kill password in the first words of the Reserved bank. The list is
        ' written there from word 0.
        accessCmd.SubParameters.Add( _
            New C1G2Write( _
                &HDEAD, _
                &HDEAD, _
                C1G2MemoryBank.Reserved, _
                &H0, _
                KILL_PASSWORD_LIST))
        ' LLRP runs OpSpecs in the order they were added, so this kill is tried only after the
        ' password write above.
        accessCmd.SubParameters.Add( _
            New C1G2Kill( _
                &HDEAE, _
                &HDEAD))
        Dim reportSpec As AccessReportSpec = _
                New AccessReportSpec(AccessReportTriggerType.WhenAccessSpecDone)
        Dim newAccessSpec As AccessSpec = _
                New AccessSpec( _
                    AccessSpecId, _
                    AntennaId, _
                    AirProtocols.EPCGlobalClass1Gen2, _
                    AccessSpecState.Disabled, _
                    ROSpecId)
        newAccessSpec.SubParameters.Add(stopTrigger)
        newAccessSpec.SubParameters.Add(accessCmd)
        newAccessSpec.SubParameters.Add(reportSpec)

        Return (newAccessSpec)
    End Function

    ''' <summary>
    ''' Runs after an inventory for a pending write request. TagList holds the EPCs that were read.
    ''' </summary>
    Protected Sub HandleWriteTagRead(TagList As List(Of EPCEncoding))
        ' A write needs exactly one tag in the field; zero or several tags post a failure event
        ' and stop before anything is sent.
        If (TagList.Count = &H0) Then
            BlockingEnqueue(mEventQueue, _
                            New CtrlEvent( _
                                CtrlEventId.TagWriteFailed, _
                                "TagWriteErrorMessage"))
            Return
        ElseIf (TagList.Count > &H1) Then
            BlockingEnqueue(mEventQueue, _
                            New CtrlEvent( _
                                CtrlEventId.TagWriteFailed, _
                                "TooManyTagsDetectedMessage"))
            Return
        End If

        'delete this age old bullshit someday
        Dim pauseInv As Boolean = IsInventoryRunning()

        Dim epc96 As EPCEncoding = TagList(&H0)

        ' The ROSpec timeout comes from the request. Its ID is passed to the access spec below so
        ' both refer to the same ROSpec.
        mROSpec = _
        BuildROSpec(mWriteTagReq.Timeout_ms)
        ' ReWrite picks which builder makes the spec. Both get the same access spec ID, antenna
        ' and ROSpec ID.
        If (mWriteTagReq.ReWrite) Then
            mAccessSpec = _
                BuildTagReWriteAccessSpec( _
                    epc96, _
                    mWriteTagReq.TagData, _
                    CUInt(Impinj.AccessSpecId.ExclusionPackageTID), _
                    mWriteTagReq.AntennaId, _
                    mROSpec.ROSpecID)
        Else
            mAccessSpec = _
                BuildTagWriteAccessSpec( _
                    epc96, _
                    mWriteTagReq.TagData, _
                    CUInt(Impinj.AccessSpecId.ExclusionPackageTID), _
                    mWriteTagReq.AntennaId, _
                    mROSpec.ROSpecID)
        End If

        'write the rospec to the reader
        EnableROSpec(mLLRPComm, mROSpec)

        'write the write access spec to the reader
        Dim result As Boolean = AddAccessSpec(mLLRPComm, mAccessSpec)

        'start read and write tags
        result = _
                EnableAccessSpec(mLLRPComm, _
                                 mAccessSpec.AccessSpecID) And result
        ' The access spec is added and enabled before the ROSpec starts, so it is active from
        ' the first inventory round. A step the reader refuses fails the write.
        result = EnableROSpec(mLLRPComm, mROSpec.ROSpecID) And result
        ' VB's And does not short-circuit, so every reader call runs even after an earlier one
        ' fails. result stays True only if all of them succeed.
        result = StartROSpec(mLLRPComm, mROSpec.ROSpecID) And result
        ' A single failure event covers whichever steps failed; success posts nothing here.
        If Not result Then BlockingEnqueue(mEventQueue, New CtrlEvent(CtrlEventId.TagWriteFailed, "TagWriteErrorMessage"))

    End Sub

#End Region

End Class 'LLRPControl
