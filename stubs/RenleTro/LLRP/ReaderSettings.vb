' Stands in for the maker's reader settings that LLRPControl reads; plain LLRP values.
Imports L = RenleTro.RFID.EPCglobal.LLRP

Namespace RenleTro
    Public Class CabTrackSettings
        Public Shared ReadOnly [Default] As New CabTrackSettings
        Public Antennas As Integer = 1                                  ' antennas on the reader
        Public AccessOnRead As Boolean = False                          ' C1G2InventoryCommand's TagInventoryStateAware
        Public C1G2ReaderCommand_ModeId As UShort = 0                   ' C1G2RFControl's Tari (0 = the reader's own)
        Public C1G2ReaderCommand_SingSession As UShort = 1              ' Gen2 session S1
        Public C1G2ReaderCommand_SingTagPops As UShort = 32             ' expected tag population
        Public C1G2ReaderCommand_SingState As UInteger = 0              ' tag transit time
        Public C1G2ReaderCommand_ImpSearchType As RFID.Impinj.LLRP.ImpinjInventorySearchType = RFID.Impinj.LLRP.ImpinjInventorySearchType.Dual_Target
        Public C1G2ReaderCommand_RepContentEnCRCData As Boolean = False ' report the EPC bank's CRC word
        Public C1G2ReaderCommand_RepContentEnPCData As Boolean = False  ' report the EPC bank's PC word
        ' What each tag report carries besides the EPC.
        Public C1G2ReaderCommand_RepContent_EnAccSpecID As Boolean = True, C1G2ReaderCommand_RepContent_EnAntennaID As Boolean = True,
               C1G2ReaderCommand_RepContent_EnChanIdx As Boolean = False, C1G2ReaderCommand_RepContent_EnFirstSeenTS As Boolean = False,
               C1G2ReaderCommand_RepContent_EnInvParamSpecID As Boolean = False, C1G2ReaderCommand_RepContent_EnLastSeenTS As Boolean = False,
               C1G2ReaderCommand_RepContent_EnPeakRSSI As Boolean = False, C1G2ReaderCommand_RepContent_EnROSpecID As Boolean = True,
               C1G2ReaderCommand_RepContent_EnSpecIdx As Boolean = False, C1G2ReaderCommand_RepContent_EnTagSeenCnt As Boolean = False
        ' The read AccessSpec: one operation, on tags matching EPC bank, reading TID words 0-1 without a password.
        Public C1G2AccessSpec_StopTrigOpCnt As Integer = 1
        Public C1G2AccessSpec_T1TargetTagMemBank As L.C1G2MemoryBank = L.C1G2MemoryBank.EPC, C1G2AccessSpec_T1TargetTagMatchFlag As Boolean = True
        Public C1G2AccessSpec_T2ReadAccPwd As UInteger = 0, C1G2AccessSpec_T2ReadMemBank As L.C1G2MemoryBank = L.C1G2MemoryBank.TID
        Public C1G2AccessSpec_T2ReadWordPtr As Integer = 0, C1G2AccessSpec_T2ReadWordCnt As Integer = 2
        Public C1G2AccessSpec_AirProtocol As L.AirProtocols = L.AirProtocols.EPCGlobalClass1Gen2, C1G2AccessSpec_State As L.AccessSpecState = L.AccessSpecState.Disabled
    End Class

    Public NotInheritable Class Debugging
        Public Shared EnableDummyLLRP As Boolean = False                ' report the reader as connected when it is not
    End Class

    Public NotInheritable Class CCM
        Public NotInheritable Class ReadOnlyConfigurations
            ' The ROSpec that LLRPControl builds: ID 1, priority 0, added disabled; one report per AISpec with all its tags (N = 0).
            Public NotInheritable Class LLRP
                Public Const ROSpecId As UInteger = 1, ROSpecPriority As Byte = 0, ROSpecState As L.ROSpecState = L.ROSpecState.Disabled
                Public Const ROReportTrigger As L.ROReportTriggerType = L.ROReportTriggerType.Upon_N_Tags_Or_End_Of_AISpec, NTagsInReport As UShort = 0
            End Class
        End Class
    End Class
End Namespace
