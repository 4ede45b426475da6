' Tracks the RFID tags read for one pallet against an expected pallet quantity and item number.
' AddTag builds a PortalTagData from the EPC hex string and ValidateTag checks it. A new good tag
' then goes into the good tag list and adds one to a per-item PalletLineItem; a failed tag goes
' into the bad tag list with a BadTagLineItem message. The short, over and valid properties
' compare the expected quantity with those lists, and StartTime plus ScanDuration give the
' remaining scan time. Clone copies the lists into a separate pallet, and Clear empties them.
Option Strict On
Imports RenleTro
Imports RenleTro.CabineTRACK

Public Class PalletGroup
#Region " Constructor "
    Sub New(ByVal TotalQty As Integer, ByVal ScanDuration As TimeSpan)
        Me.TotalPalletQty = TotalQty
        ' StartTime starts at MinValue, so RemaingScanTime reads zero until a caller sets a real
        ' start time.
        Me.StartTime = DateTime.MinValue
        Me.ScanDuration = ScanDuration
        Me.RescanCount = 0
    End Sub
#End Region

#Region " PUC[ublic members "
  Public TotalPalletQty As Integer
  Public StartTime As DateTime
  Public ScanDuration As TimeSpan
  ''' <summary>
  ''' Item number passed to Utilities.ValidateTAG for every tag; tags that fail that check are
  ''' reported as the wrong product.
  ''' </summary>
  Public ExpectedItemNumber As String
  Public RescanCount As Integer
#End Region

#Region " public Properties "
    Public ReadOnly Property RemaingScanTime As TimeSpan
        Get
            ' Example: with ScanDuration 30 s and StartTime 10 s ago this gives 20 s, and after 40
            ' s it would be -10 s, which is clamped to zero below.
            Dim ret As TimeSpan = Me.ScanDuration - (DateTime.Now - Me.StartTime)
            If ret < TimeSpan.Zero Then
                ret = TimeSpan.Zero
            End If
            Return ret
        End Get
    End Property


  Public PalletReportID As String
  Public UserId As String
  Public LocationId As String
  Public PalletReportHeading As String

  Public Property RFIDItemBaseList As SortedDictionary(Of String, Lordezo.RFIDItemBaseRecord)
    Get
      Return mRFIDItemBaseList
    End Get
    Set(value As SortedDictionary(Of String, Lordezo.RFIDItemBaseRecord))
      mRFIDItemBaseList = value
    End Set
  End Property

  Public ReadOnly Property TagList As List(Of String)
    Get
      Return mTagList
    End Get
  End Property

  Public ReadOnly Property BadTagList As SortedList(Of String, BadTagLineItem)
    Get
      Return mBadTagList
    End Get
  End Property

  Public ReadOnly Property ElapsedTime As DateTime
    Get
      ' The remaining scan time shown as a time of day, so that a time format such as "T" applies.
      Return DateTime.MinValue.Add(RemaingScanTime)
    End Get
  End Property

  Public ReadOnly Property PalletLineItems As SortedList(Of String, PalletLineItem)
    Get
      Return mPalletLineItems
    End Get
  End Property

  ''' <summary>
  ''' Sums Qty over the line items; each new good tag added by AddTag adds one to exactly one line
  ''' item.
  ''' </summary>
  Public ReadOnly Property PalletLineItemsTotalCount As Integer
    Get
      Dim ret As Integer = 0
      If Not mPalletLineItems Is Nothing Then
        For Each ThisLineItem As PalletLineItem In mPalletLineItems.Values
          ret += ThisLineItem.Qty
        Next
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property GoodTagCount As Integer
    Get
      Return mTagList.Count
    End Get
  End Property

  Public ReadOnly Property BadTagCount As Integer
    Get
      Return mBadTagList.Count
    End Get
  End Property

  ''' <summary>
  ''' Counts distinct tags read, good plus bad; this is not the expected TotalPalletQty.
  ''' </summary>
  Public ReadOnly Property TotalQty As Integer
    Get
      Return GoodTagCount + BadTagCount
    End Get
  End Property

  ''' <summary>
  ''' Only good tags count against the expected quantity. Example: with 10 expected, 8 good tags is
  ''' short and 12 is over. With 10 good and 1 bad it is neither short nor over, but IsValid is
  ''' still False.
  ''' </summary>
  Public ReadOnly Property IsShort As Boolean
    Get
      Return (TotalPalletQty > GoodTagCount)
    End Get
  End Property

  Public ReadOnly Property IsOver As Boolean
    Get
      Return (TotalPalletQty < GoodTagCount)
    End Get
  End Property

  Public ReadOnly Property IsValid As Boolean
    Get
      Return ((TotalPalletQty = GoodTagCount) AndAlso (BadTagCount = 0))
    End Get
  End Property
#End Region

#Region " Public Functions "
  Public Function ContainsTag(ByVal CALVENEX96Tag As CALVENEX.CALVENEX96) As Boolean
    Return ContainsTag(CALVENEX96Tag.EncodingData_HexStr)
  End Function

  ''' <summary>
  ''' A tag counts as present if its id is in either list, so a bad tag blocks a re-add just as a
  ''' good one does.
  ''' </summary>
  Public Function ContainsTag(ByVal TagIdStr As String) As Boolean
    Dim ret As Boolean = False
    If mTagList.Contains(TagIdStr) OrElse mBadTagList.ContainsKey(TagIdStr) Then
      ret = True
    End If
    Return ret
  End Function

  Public Function IsBadTag(ByVal TagIdStr As String) As Boolean
    Return mBadTagList.ContainsKey(TagIdStr)
  End Function

  Public Function IsGoodTag(ByVal TagIdstr As String) As Boolean
    Return mTagList.Contains(TagIdstr)
  End Function

  ''' <summary>
  ''' Maps the numbers stored in PortalTagData.ErrorCode to report text; any code outside 0 to 4
  ''' gives "Misc error".
  ''' </summary>
  Public Shared Function ErrorCodeLookUp(ByVal ErrorCode As Integer) As String
    Select Case ErrorCode
      Case 0 'AWCTAG_GOOD
        Return "Good"
      Case 1 'AWCTAG_NOT_LORDEZO
        Return "Not Trackpack"
      Case 2 'AWCTAG_WRONG_ITEM_NUM
        Return "Wrong product"
      Case 3 'AWCTAG_NOT_IN_FG
        Return "Not in Finished goods"
      Case 4 'AWCTAG_NOT_CLOSED
        Return "Not Closed"
      Case Else 'AWCTAG_UNKNOWN_ERROR
        Return "Misc error"
    End Select
  End Function

  ''Returns false if not a good tag.

  Public Function ValidateTag(ByRef NewTag As PortalTagData, ByVal CheckForDuplicates As Boolean) As Boolean
    ' The result fields are reset first, so a reused PortalTagData carries nothing over from an
    ' earlier check. A duplicate returns True with ErrorCode good and ItemBase Nothing before any
    ' validation runs. Callers therefore need ContainsTag to tell a repeat from a new good tag, as
    ' AddTag does.
    Dim ret As Boolean = False
    NewTag.ItemBase = Nothing
    NewTag.ErrorCode = TagErrorCodes.AWCTAG_GOOD
    If CheckForDuplicates Then
      If ContainsTag(NewTag.EPCData.EncodingData_HexStr) Then
        'Do not add duplicate tags but do show them.
        Return True
      End If
    End If
    ret = False
    ' TryCast in PortalTagData leaves CALVENEXTag as Nothing for any other EPC encoding, and that is
    ' reported as not Trackpack.
    If NewTag.CALVENEXTag Is Nothing Then
      NewTag.ErrorCode = TagErrorCodes.AWCTAG_NOT_LORDEZO
    ElseIf Utilities.ValidateTAG(NewTag.CALVENEXTag.TagDetail, Me.ExpectedItemNumber, True) = ErrorCodes.GOOD_TAG Then
      ' ItemBase stays Nothing when no lookup list is set or the item detail is not in it, and the
      ' PalletLineItem then gets no description.
      If (Not RFIDItemBaseList Is Nothing) AndAlso RFIDItemBaseList.ContainsKey(NewTag.CALVENEXTag.TagDetail) Then
          NewTag.ItemBase = RFIDItemBaseList(NewTag.CALVENEXTag.TagDetail)
      End If
      NewTag.ErrorCode = TagErrorCodes.AWCTAG_GOOD
      ret = True
    Else
      ' Any result from Utilities.ValidateTAG other than GOOD_TAG is reported as the wrong
      ' product, whatever its specific reason.
      NewTag.ErrorCode = TagErrorCodes.AWCTAG_WRONG_ITEM_NUM
      ret = False
    End If

    Return ret
  End Function

  Public Function AddTag(ByVal NewTag As RenleTro.RFID.EPCglobal.TDS.EPCEncoding, ByRef TagStatus As String, ByRef ItemCode As String) As Boolean
    Dim ret As Boolean = False
    ' ValidateTag works on this new PortalTagData built from the encoding's hex string, not on
    ' NewTag itself.
    Dim Tag As PortalTagData = New PortalTagData(NewTag.EncodingData_HexStr)

    ' ItemCode is cleared on every call and set only when a new good tag is recorded; TagStatus is
    ' written only for a bad tag.
    ItemCode = Nothing
    ' Duplicate checking is on, so a tag already in the bad list also takes this branch and
    ' returns True with no new status. As a result, the Add on the bad list never meets an
    ' existing key.
    If ValidateTag(Tag, True) Then
      ' A tag already in the good or bad list is shown again but not added again.
      If ContainsTag(NewTag.EncodingData_HexStr) Then Return True
      mTagList.Add(Tag.CALVENEXTag.EncodingData_HexStr)
      ItemCode = Tag.CALVENEXTag.TagDetail

      ' Line items are keyed by the tag's item detail alone; for example, three tags with the same
      ' detail give one entry with Qty 3.
      If mPalletLineItems.ContainsKey(ItemCode) Then
        With mPalletLineItems(ItemCode)
          .Qty += 1
        End With

      Else
        mPalletLineItems.Add(ItemCode, New PalletLineItem(ItemCode, Tag.ItemBase, 1))
      End If
      ret = True
    Else
      'Do not add but make a report entry
      TagStatus = ErrorCodeLookUp(Tag.ErrorCode)

      mBadTagList.Add(NewTag.EncodingData_HexStr, New BadTagLineItem(NewTag.EncodingData_HexStr, TagStatus))
    End If
    Return ret
  End Function

  ''' <summary>
  ''' Returns False for Nothing or for a tag not in the good list; bad list entries are never
  ''' removed here.
  ''' </summary>
  Public Function Remove(ByVal CALVENEX96Tag As CALVENEX.CALVENEX96, ByVal LocationId As String) As Boolean
    Dim ret As Boolean = False
    Dim TestItemCode As String
    If CALVENEX96Tag Is Nothing Then
      Return ret
    End If
    Dim TestID As String = CALVENEX96Tag.TagIDStr
    If Not mTagList.Contains(TestID) Then
      Return ret
    End If
    mTagList.Remove(TestID)

    'Clean up palletline object.
    TestItemCode = MakeLineItemKeyStr(LocationId, CALVENEX96Tag.TagDetail)
    If mPalletLineItems.ContainsKey(TestItemCode) Then
      ' A line at Qty 1 is dropped rather than kept at zero, so PalletLineItems holds only items
      ' still on the pallet; a missing key just skips this cleanup.
      If mPalletLineItems(TestItemCode).Qty <= 1 Then
        mPalletLineItems.Remove(TestItemCode)
      Else
        With mPalletLineItems(TestItemCode)
          .Qty -= 1
        End With
      End If
    End If
    ret = True
    Return ret
  End Function

  ''' <summary>
  ''' Only the three collections are emptied; the expected quantity, times, RescanCount, header
  ''' fields and item base lookup are kept.
  ''' </summary>
  Public Sub Clear()
    mTagList.Clear()
    mBadTagList.Clear()
    mPalletLineItems.Clear()
  End Sub


  ''' <summary>
  ''' The line item key for an item code; with a location, the two are joined as "location/item".
  ''' </summary>
  Public Shared Function MakeLineItemKeyStr(ByVal LocationId As String, ByVal ItemCode As String) As String
    Return If(String.IsNullOrEmpty(LocationId), ItemCode, LocationId & "/" & ItemCode)
  End Function

  ''' <summary>
  ''' Each collection is rebuilt, so adding or removing entries on the copy leaves this pallet's
  ''' lists unchanged. The PalletLineItem and BadTagLineItem objects are the same instances in both,
  ''' so a Qty change made through one pallet shows in the other.
  ''' </summary>
  Public Function Clone() As PalletGroup
    Dim ret As PalletGroup = New PalletGroup(Me.TotalPalletQty, Me.ScanDuration)

    ret.StartTime = Me.StartTime
    ret.PalletReportID = Me.PalletReportID
    ret.UserId = Me.UserId
    ret.LocationId = Me.LocationId
    ret.PalletReportHeading = Me.PalletReportHeading
    ret.ExpectedItemNumber = Me.ExpectedItemNumber
    ret.RescanCount = Me.RescanCount

    ' A pallet with no item base list yields a copy with none too.
    If Not Me.mRFIDItemBaseList Is Nothing Then
      ret.mRFIDItemBaseList = New SortedDictionary(Of String, Lordezo.RFIDItemBaseRecord)
      For Each ThisRecord In Me.mRFIDItemBaseList
        ret.mRFIDItemBaseList.Add(ThisRecord.Key, ThisRecord.Value)
      Next
    End If

    ret.mTagList = New List(Of String)
    ret.mTagList.AddRange(Me.mTagList)

    ret.mBadTagList = New SortedList(Of String, BadTagLineItem)
    For Each ThisBadTag In Me.mBadTagList
      ret.mBadTagList.Add(ThisBadTag.Key, ThisBadTag.Value)
    Next

    ret.mPalletLineItems = New SortedList(Of String, PalletLineItem)
    For Each ThisLineItem In Me.mPalletLineItems
      ret.mPalletLineItems.Add(ThisLineItem.Key, ThisLineItem.Value)
    Next

    ret.PalletClosedDate = Me.PalletClosedDate
    Return ret
  End Function

#End Region

#Region " Private members "
  ''' <summary>
  ''' Lookup from item detail to item base record, used by ValidateTag; it may be Nothing.
  ''' </summary>
  Private mRFIDItemBaseList As SortedDictionary(Of String, Lordezo.RFIDItemBaseRecord)

  ''' <summary>
  ''' Good tag ids; this is a List, so ContainsTag and Remove search it linearly.
  ''' </summary>
  Protected mTagList As New List(Of String)
  ''' <summary>
  ''' Bad tags keyed and sorted by their hex id.
  ''' </summary>
  Protected mBadTagList As New SortedList(Of String, BadTagLineItem)
  Protected mPalletLineItems As New SortedList(Of String, PalletLineItem)

  Public PalletClosedDate As DateTime
#End Region

End Class

''' <summary>
''' Carries one tag read through validation: the decoded EPC, its CALVENEX96 view when the encoding
''' is that type, and the result fields that ValidateTag fills in.
''' </summary>
Public Class PortalTagData
  Public EPCData As RenleTro.RFID.EPCglobal.TDS.EPCEncoding

  Public ErrorCode As Integer
  Public CALVENEXTag As CALVENEX.CALVENEX96
  Public ItemBase As Lordezo.RFIDItemBaseRecord
  Public DataRow As DataGridViewRow

  Public Sub New(ByVal EPCHexData As String)
    Me.EPCData = RFID.EPCglobal.TDS.EPCEncoding.fromHex(EPCHexData)

    ErrorCode = TagErrorCodes.AWCTAG_GOOD
    ' TryCast gives Nothing rather than an exception for other encodings.
    CALVENEXTag = TryCast(EPCData, CALVENEX.CALVENEX96)
    ' ValidateTag sets ItemBase to Nothing, so this default is replaced whenever the tag is
    ' validated.
    ItemBase = New Lordezo.RFIDItemBaseRecord()
    DataRow = Nothing
  End Sub

End Class

''' <summary>
''' One report row for a rejected tag: its hex id and the text from ErrorCodeLookUp.
''' </summary>
Public Class BadTagLineItem
  Public Property TagId As String
  Public Property ErrorMessage As String

  Public Sub New(ByVal TagId As String, ByVal ErrorMessage As String)
    Me.TagId = TagId
    Me.ErrorMessage = ErrorMessage
  End Sub

End Class

''' <summary>
''' Count of good tags sharing one item code, with a description taken from the item base record
''' when one was found.
''' </summary>
Public Class PalletLineItem
#Region " Private Members "
  Protected mItemCode As String
  Protected mDescription As String
  Protected mQty As Integer
  Protected mPickLocation As String
#End Region

#Region " Public Properties "
  Public Property ItemCode As String
    Get
      Return mItemCode
    End Get
    Set(value As String)
      mItemCode = value
    End Set
  End Property

  Public Property Description As String
    Get
      Return mDescription
    End Get
    Set(value As String)
      mDescription = value
    End Set
  End Property

  Public Property Qty As Integer
    Get
      Return mQty
    End Get
    Set(value As Integer)
      mQty = value
    End Set
  End Property

  Public Property PickLocation As String
    Get
      Return mPickLocation
    End Get
    Set(value As String)
      mPickLocation = value
    End Set
  End Property

#End Region

#Region " Constructors "
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Description stays Nothing when no item base record is given; Qty defaults to 1, matching the
  ''' first tag of a new item in AddTag.
  ''' </summary>
  Public Sub New(ByVal ItemCode As String, ByVal ItemBase As Lordezo.RFIDItemBaseRecord, Optional ByVal Qty As Integer = 1)
    mItemCode = ItemCode
    If Not ItemBase Is Nothing Then
      mDescription = ItemBase.Description
    End If
    mQty = Qty
  End Sub

#End Region

End Class
