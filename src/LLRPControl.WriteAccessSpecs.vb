' Builds LLRP AccessSpec objects that write data into the EPC memory bank of Gen2 tags through a
' reader. Both functions assemble the same tree: a stop trigger, then an AccessCommand holding a
' tag spec filter and a block write, then a report spec. Each returns the spec disabled and bound
' to the given ROSpecId, so the caller must add it to the reader and then enable it before it
' runs.
Imports RenleTro.RFID.EPCglobal.LLRP
Imports RenleTro.RFID.EPCglobal.ByteFormatNotation
Imports RenleTro.RFID.EPCglobal.TDS
Imports RenleTro.RFID.EPCglobal
Imports RenleTro.Utility
Imports RenleTro.RFID.EPCglobal.Gen2

Partial Public Class LLRPControl
	Inherits RenleTro.Threading.ThreadManager


#Region "Access Commands"
	Protected Function BuildTagWriteAccessSpec(TagToEncode As EPCEncoding, TagDataToWrite As EPCEncoding, AccessSpecId As UInt32, AntennaId As UInt16, ROSpecId As UInt32) As AccessSpec
		' Under LLRP, an Operation_Count trigger of 2 makes the reader delete this spec after it
		' has executed twice.
		Dim AccessSpecStopTrigger As AccessSpecStopTrigger = _
		  New AccessSpecStopTrigger(AccessSpecStopTriggerType.Operation_Count, 2)
		Dim GenTagSpec As C1G2TagSpec = New C1G2TagSpec
		Dim tagspecsubs = GenTagSpec.SubParameters
		Dim MB4 As C1G2MemoryBank = C1G2MemoryBank.TID
		Dim MBAccess As Boolean = True
		Dim WordP As Integer = 0
		Dim TagMask As Integer = 90

		Dim DatatoWriteToMem As List(Of UInt16)

		Dim MatchData As Byte() = {&H30, &H7, &H40, &H0, &H40, &H12, &H86, &H13, &H61, &H21, &HB8, &H11, &H33, &H22, &H23, &H44, &H0, &H0}

		' The filter targets the TID bank from word 0, using the mask, the fixed match bytes and
		' TagToEncode.EPC96, so only tags the reader matches against these values receive the
		' write.
		tagspecsubs.Add(New C1G2TargetTag(MB4, MBAccess, CType(WordP, UInt16), CType(TagMask, UInt16), MatchData, 0, TagToEncode.EPC96))

		Dim AccessCommand As AccessCommand = New AccessCommand()
		AccessCommand.SubParameters.Add(GenTagSpec)
		' Every word of TagDataToWrite is copied into the write payload.
		DatatoWriteToMem = New List(Of UInt16)(TagDataToWrite.ToWords)

		AccessCommand.SubParameters.Add(New C1G2BlockWrite(1, 0, C1G2MemoryBank.EPC, 2, DatatoWriteToMem))
		' The report is sent once, when the AccessSpec ends.
		Dim AccessReportSpec As AccessReportSpec = New AccessReportSpec(AccessReportTriggerType.End_of_AccessSpec)

		Dim AccessSpec As AccessSpec = New AccessSpec(AccessSpecId, AntennaId, AirProtocols.EPCGlobalClass1Gen2, AccessSpecState.Disabled, ROSpecId)
		'this is for if we want this to happen more than once.
		AccessSpec.SubParameters.Add(AccessSpecStopTrigger)
		AccessSpec.SubParameters.Add(AccessCommand)
		AccessSpec.SubParameters.Add(AccessReportSpec)

		Return AccessSpec
	End Function
	''' <summary>
	''' Builds the same spec tree as BuildTagWriteAccessSpec, but with a mask of 0, other match
	''' bytes, a first block-write argument of 0 and only part of the data words.
	''' </summary>
	Protected Function BuildTagReWriteAccessSpec(TagToEncode As EPCEncoding, TagDataToWrite As EPCEncoding, AccessSpecId As UInt32, AntennaId As UInt16, ROSpecId As UInt32) As AccessSpec
		Dim AccessSpecStopTrigger As AccessSpecStopTrigger = _
		  New AccessSpecStopTrigger(AccessSpecStopTriggerType.Operation_Count, 2)
		Dim GenTagSpec As C1G2TagSpec = New C1G2TagSpec
		Dim tagspecsubs = GenTagSpec.SubParameters
		Dim MB4 As C1G2MemoryBank = C1G2MemoryBank.TID
		Dim MBAccess As Boolean = True
		Dim WordP As Integer = 0
		Dim TagMask As Integer = 0

		Dim DatatoWriteToMem As List(Of UInt16)

		Dim MatchData As Byte() = {&H30, &H0, &H27, &H11, &H49, &H66, &H22, &H3, &H26, &H3, &H3, &H44, &H0, &H0, &H0, &H0}

		tagspecsubs.Add(New C1G2TargetTag(MB4, MBAccess, CType(WordP, UInt16), CType(TagMask, UInt16), MatchData, 0, TagToEncode.EPC96))

		Dim AccessCommand As AccessCommand = New AccessCommand()
		AccessCommand.SubParameters.Add(GenTagSpec)
		' Only the words that GetSubset selects are written here, not the whole of TagDataToWrite.
		DatatoWriteToMem = New List(Of UInt16)(TagDataToWrite.ToWords.GetSubset(&H1, &H6))

		AccessCommand.SubParameters.Add(New C1G2BlockWrite(0, 0, C1G2MemoryBank.EPC, 2, DatatoWriteToMem))
		Dim AccessReportSpec As AccessReportSpec = New AccessReportSpec(AccessReportTriggerType.End_of_AccessSpec)

		Dim AccessSpec As AccessSpec = New AccessSpec(AccessSpecId, AntennaId, AirProtocols.EPCGlobalClass1Gen2, AccessSpecState.Disabled, ROSpecId)
		'this is for if we want this to happen more than once.
		AccessSpec.SubParameters.Add(AccessSpecStopTrigger)
		AccessSpec.SubParameters.Add(AccessCommand)
		AccessSpec.SubParameters.Add(AccessReportSpec)

		Return AccessSpec
	End Function
#End Region


End Class
