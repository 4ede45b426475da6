Imports RenleTro.CabineTRACK.Lordezo
Imports RenleTro.RFID.EPCglobal.TDS

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Messages and status"
    Private Const _WARNING As String = "This item may not be labelled here."
    Private Const _ITEM_NUMBER_INVALID As String = "Item number invalid"
    Private Const _ALERT As String = "The password is not correct."
    Private Const _PASSWORD_INCORRECT As String = "Password incorrect"
    Private Const _EXCEPTION_IN As String = "Exception in host status handler: {0}"
    Private Const _CONNECTED As String = "Connected"
    Private Const _DISCONNECTED As String = "Disconnected"
    Private Const _BUFFERED_TAG_COUNT_STATUS As String = "Host: {0}"
    Private Const _BUFFERED_COUNT_WITH_CONNECTION_STATUS As String = " ({0} tags waiting)"
    Private Const _ITEM_RECORDS_IMPORTED As String = "{0} item records imported from the item file in {1} ms"
    Private Const _ITEM_RECORDS_LOADED As String = "{0} item base records loaded from the host in {1} ms"

    Friend Shared ReadOnly ConnectionStatusBackColor As Color = Color.Green
    Friend Shared ReadOnly ConnectionStatusBackColorWarning As Color = Color.Red
    Friend Shared ReadOnly ConnectionStatusFont As New Font(SystemFonts.DefaultFont, FontStyle.Regular)
    Friend Shared ReadOnly ConnectionStatusFontWarning As New Font(SystemFonts.DefaultFont, FontStyle.Bold)
#End Region

    Private _app As My.MyApplication = My.Application

    ''' <summary>
    ''' Item numbers are entered or scanned as text; surrounding blanks and line ends are dropped.
    ''' </summary>
    Private Shared Function TrimItemNumString(ByVal itemNumber As String) As String
        Return itemNumber.Trim()
    End Function

    ''' <summary>
    ''' An item number is 1 to 10 digits, the range a tag can carry. The simple check only asks for
    ''' digits.
    ''' </summary>
    Private Shared Function PerformBasicItemNumValidation(ByVal itemNumber As String) As Boolean
        If My.Settings.UseSimpleCALVENEXItemNumberValidation Then
            Return System.Text.RegularExpressions.Regex.IsMatch(itemNumber, "^[0-9]+$")
        End If
        Return System.Text.RegularExpressions.Regex.IsMatch(itemNumber, "^[0-9]{1,10}$")
    End Function

    ''' <summary>
    ''' Prepares the pallet group for a new scan: it takes the item base records and drops earlier
    ''' results.
    ''' </summary>
    Private Shared Sub PreparePalletGroup(ByVal group As PalletGroup, ByVal records As SortedDictionary(Of String, RFIDItemBaseRecord))
        group.RFIDItemBaseList = records
        group.Clear()
    End Sub

    Private Shared Sub RedoTheLoading(ByVal form As frmMain)
        form.UIUpdateCounts()
    End Sub

    ''' <summary>
    ''' Shows every item already on the pallet in the pallet grid.
    ''' </summary>
    Private Shared Sub SearchTaggedItems(ByVal form As frmMain)
        For Each itemNumber As String In form._palletGroup.PalletLineItems.Keys
            form.RecordPallet(itemNumber)
        Next
    End Sub

    ''' <summary>
    ''' A scan runs while its timeout timer runs: Stop is offered then, Start only outside a scan with
    ''' the reader connected and the portal fields valid.
    ''' </summary>
    Private Shared Sub EnableControlBasedOnRunState(ByVal form As frmMain, ByVal readerConnected As Boolean)
        Dim scanning As Boolean = form.RfidScanTimeoutTimer.Enabled
        form.StopScanButton.Enabled = scanning
        form.btnPortalStartScan.Enabled = readerConnected AndAlso Not scanning AndAlso form._formValidator2.IsValid
    End Sub

End Class

''' <summary>
''' Judges one tag read at the portal against the pallet group.
''' </summary>
Public NotInheritable Class PortalDBTagAnalyzer
    ''' <summary>
    ''' A new tag is added to the group. True when the tag belongs on the pallet (ItemNumber is its
    ''' line item) or was judged before (ItemNumber is its line item, or empty for a rejected tag);
    ''' False when it is rejected now, with the reason.
    ''' </summary>
    Public Shared Function AnalyzeEPCValueForItems(ByVal group As PalletGroup, ByVal tag As EPCEncoding, ByRef reason As String, ByRef itemNumber As String) As Boolean
        Dim hex As String = tag.EncodingData_HexStr
        If group.IsGoodTag(hex) Then
            itemNumber = CType(tag, RenleTro.CabineTRACK.CALVENEX.CALVENEX96).TagDetail
            Return True
        ElseIf group.IsBadTag(hex) Then
            itemNumber = ""
            Return True
        End If
        Return group.AddTag(tag, reason, itemNumber)
    End Function
End Class

Public NotInheritable Class GlobalOptions
    Public NotInheritable Class Ports
        ''' <summary>
        ''' The main PLC's port; the scan's sync start packet goes out only when one is set.
        ''' </summary>
        Public Shared MainPLCPort As String = ""
    End Class
End Class
