' Holds the state of one RFID tag seen by the reader: its identifier, the tag as read, an optional
' recoded tag, first and last seen times, and a status. Update and the LastSeen setter move the
' last-seen time, and IsExpired compares its age with a 2500 ms window, so a record stays live
' only while it keeps being refreshed.
Imports RenleTro.CabineTRACK.CALVENEX

''' <summary>
''' This class represents a tag record.
''' </summary>
Public Class TagRecord
   ''' <summary>
   ''' Outcome recorded for a tag; the constructors start at Read, or at Success when a recoded tag
   ''' is supplied.
   ''' </summary>
   Public Enum TagStatus
      None = 0
      Read = 1
      WriteError = 2
      Expired = 3
      WrongItemNumber = 4
      RecodeLookupFailed = 5
      Success = 6
      Visibility = 7
   End Enum

   'We want to hold the tag record for at least two and a half seconds.
   Private Const TagPersistTime As Integer = 2500

   Private _TagId As String
   Private _OriginalTag As CALVENEX96
   Private _NewTag As CALVENEX96
   Private _FirstSeen As DateTime

   Private _LastSeen As DateTime
   Private _lastError As String
   Private _Status As TagStatus = TagStatus.None

   Private _count As UInteger = &H0
   Private _accessSpecId As UInteger

   ''' <summary>
   ''' Record known only by its identifier string; both tag objects stay Nothing, so OriginalTag,
   ''' NewTag and their aliases return Nothing.
   ''' </summary>
   Public Sub New(ByVal TagId As String)
      _TagId = TagId
      _OriginalTag = Nothing
      _NewTag = Nothing
      _FirstSeen = DateTime.Now
      _LastSeen = DateTime.Now
      _Status = TagStatus.Read
   End Sub

   ''' <summary>
   ''' The identifier is the tag's ToString text, and the record keeps a new CALVENEX96 built from
   ''' the argument rather than the caller's instance.
   ''' </summary>
   Public Sub New(ByVal OriginalTag As CALVENEX96)
      _TagId = OriginalTag.ToString()
      _OriginalTag = New CALVENEX96(OriginalTag)
      _NewTag = Nothing
      _FirstSeen = DateTime.Now
      _LastSeen = DateTime.Now
      _Status = TagStatus.Read
   End Sub

   Public Sub New(ByVal OriginalTag As CALVENEX96, ByVal NewTag As CALVENEX96)
      _TagId = OriginalTag.ToString()
      _OriginalTag = New CALVENEX96(OriginalTag)
      _NewTag = New CALVENEX96(NewTag)
      _FirstSeen = DateTime.Now
      _LastSeen = DateTime.Now
      _Status = TagStatus.Success
   End Sub

   ''' <summary>
   ''' Refreshing LastSeen here restarts the expiry window, so a tag updated every two seconds never
   ''' expires.
   ''' </summary>
   Public Sub Update(ByVal NewStatus As TagStatus)
      _LastSeen = DateTime.Now
      _Status = NewStatus
   End Sub

   Public ReadOnly Property IsExpired() As Boolean
      Get
         ' The check is strictly greater than, so a record last seen 2500 ms ago is still live and
         ' one seen 2501 ms ago is expired.
         Dim Diff As TimeSpan = (DateTime.Now - _LastSeen)
         Return (Diff.TotalMilliseconds > TagPersistTime)
      End Get
   End Property

   Public Property Status() As TagStatus
      Get
         Return _Status
      End Get
      Set(ByVal value As TagStatus)
         _Status = value
      End Set
   End Property

   Public ReadOnly Property FirstSeen() As DateTime
      Get
         Return _FirstSeen
      End Get
   End Property

   Public Property LastSeen() As DateTime
      Get
         Return _LastSeen
      End Get
      Set(ByVal value As DateTime)
         _LastSeen = value
      End Set
   End Property

   Public Property LastError() As String
      Get
         Return _lastError
      End Get
      Set(ByVal value As String)
         _lastError = value
      End Set
   End Property

   Public ReadOnly Property TagId() As String
      Get
         Return _TagId
      End Get
   End Property

   Public ReadOnly Property OriginalTag() As CALVENEX96
      Get
         Return _OriginalTag
      End Get
   End Property

   Public ReadOnly Property NewTag() As CALVENEX96
      Get
         Return _NewTag
      End Get
   End Property

   ' The tag as read (its identity), and the tag it is recoded to.
   Public ReadOnly Property ToPureIdentityEPC() As CALVENEX96
      Get
         Return _OriginalTag
      End Get
   End Property

   Public ReadOnly Property ToEPC() As CALVENEX96
      Get
         Return _NewTag
      End Get
   End Property

   Public Property AccessSpecId() As UInteger
      Get
         Return _accessSpecId
      End Get
      Set(ByVal value As UInteger)
         _accessSpecId = value
      End Set
   End Property
End Class
