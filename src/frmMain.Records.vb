' Rebuilds two in-memory item lookups from a delimited item file: full items keyed by item number,
' and base records keyed by item base. Rows are parsed field by field using index positions from
' Enums.Parsing.Item, and FindItem then serves lookups from the item-number table. The nested
' types hold per-item print progress, form state values, and RFID log lines that are formatted
' through a translated template.
Imports System.IO
Imports RenleTro.RFID.Impinj
Imports RenleTro
Imports RenleTro.CabineTRACK.CALVENEX
Imports RenleTro.CabineTRACK.Lordezo
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports Microsoft.VisualBasic.FileIO

Partial Public Class frmMain
    Inherits Form


    Private Sub ImportItemsFromCsv()

        ' The base table is replaced with a new instance while the item table is cleared in place,
        ' so both start empty before any row is read.
        _itemRecords2 = New SortedDictionary(Of String, RFIDItemBaseRecord)
        _itemRecords.Clear()
        Dim itemFileName As String = _app.GetItemFilePath
        Dim itemForamt As String = Translate(SR.Files.Formats.rflat_r11_024)
        If File.Exists(itemFileName) Then
            Using itemCsv As New TextFieldParser(itemFileName)
                ' The delimiter comes from a translated string, so the file's separator follows
                ' the translation entry rather than a fixed character.
                itemCsv.SetDelimiters({itemForamt})
                While Not itemCsv.EndOfData
                    Dim csv = itemCsv.ReadFields()
                    Dim item As New ItemRecord
                    Dim itemBase As New RFIDItemBaseRecord
                    ' Rows whose field count differs from ItemFieldCount are skipped silently.
                    If csv.Length = Enums.Parsing.Item.ItemFieldCount Then
                        item.ItemNumber = csv(Enums.Parsing.Item.ItemNumberIndex)
                        itemBase.ItemBase = csv(Enums.Parsing.Item.ItemBaseIndex)
                        item.Description = csv(Enums.Parsing.Item.ItemDescriptionIndex)
                        itemBase.Description = csv(Enums.Parsing.Item.ItemBaseDescriptionIndex)
                        ' A process code outside 0–255 or not numeric skips the row before either
                        ' table is touched, so neither record from that row is kept.
                        If Not Byte.TryParse(csv(Enums.Parsing.Item.ItemProcessCodeIndex), item.ProcessCode) Then Continue While
                        ' On duplicate keys the first row wins; later rows with the same item
                        ' number or item base are ignored.
                        If Not _itemRecords.ContainsKey(item.ItemNumber) Then
                            _itemRecords.Add(item.ItemNumber, item)
                        End If
                        If Not _itemRecords2.ContainsKey(itemBase.ItemBase) Then _itemRecords2.Add(itemBase.ItemBase, itemBase)
                    End If
                End While
            End Using
            ' The confirmation dialog appears only when the loaded item count equals
            ' Enums.Parsing.Item.FieldCount.
            If _itemRecords.Count = Enums.Parsing.Item.FieldCount Then
                Dim ans = MessageBox.Show(Translate(SR.Dialogs.Questions.Item_File_Loaded_DB_Update), Translate(SR.Dialogs.Titles.File_Loaded), MessageBoxButtons.OK, MessageBoxIcon.Question)
            End If
        Else
            Dim ans = MessageBox.Show(Translate(SR.Dialogs.Errors.File_Not_Found), Translate(SR.Dialogs.Titles.File_Loaded), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    ''' <summary>
    ''' Sets foundItem to Nothing and returns False when the number is absent, so callers can test
    ''' the result before using the record.
    ''' </summary>
    Private Function FindItem(ByVal ItemNumber As String, ByRef foundItem As ItemRecord) As Boolean
        foundItem = If(_itemRecords.ContainsKey(ItemNumber), _itemRecords(ItemNumber), Nothing)
        Return foundItem IsNot Nothing
    End Function

    Public Class PrintRun
        Public ItemNumber As String
        Public Description As String
        Public PrintQuantity As Integer
        Public PrintedQty As Integer
        Public Sub New(ByVal itemNum As String, ByVal Description As String, ByVal Qty As Integer)
            Me.ItemNumber = itemNum
            Me.Description = Description
            Me.PrintQuantity = Qty
            Me.PrintedQty = 0
        End Sub

        ''' <summary>
        ''' Done once PrintedQty reaches or passes PrintQuantity; a run of quantity 0 is done at
        ''' once, and 5 printed of 3 still counts as done.
        ''' </summary>
        Public Function IsDone() As Boolean
            Return Not (PrintedQty < PrintQuantity)
        End Function
    End Class

    Public Enum PortalRunState
        Startup
        WaitForBadge
        ReadTag
        SelectLocationCode
        SelectDefectCode
        SelectObsType
    End Enum

    Public Enum PrintingLevel
        Idle
        Printing
        Paused
        EncodingFailed
        PrinterFailed
        PrintComplete
        Unknown
        RePrint_Menu
        PrintingExtra
        BadTags
        Manual_Print
    End Enum

    Public Class RFIDPrintLogRecord
        Public RFIDOperation As String
        Public ProgramPosition As String
        Public AntennaElement As String
        Public Power As String
        Public RFIDStatus As String
        Public Data As String
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Leaves ProgramPosition, AntennaElement and Power as Nothing.
        ''' </summary>
        Public Sub New(ByVal RFIDOperation As String, ByVal RFIDStatus As String, ByVal Data As String)
            Me.New(RFIDOperation, Nothing, Nothing, Nothing, RFIDStatus, Data)
        End Sub
        Public Sub New(ByVal RFIDOperation As String, ByVal ProgramPosition As String, ByVal antenna As String, ByVal Power As String, ByVal RFIDStatus As String, ByVal Data As String)
            Me.RFIDOperation = RFIDOperation
            Me.ProgramPosition = ProgramPosition
            Me.AntennaElement = antenna
            Me.Power = Power
            Me.RFIDStatus = RFIDStatus
            Me.Data = Data
        End Sub

        ''' <summary>
        ''' The six fields are passed to the translated template in this fixed order, so the
        ''' template's placeholders 0 to 5 must match it.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format(Translate(SR.Strings.RFID_LOG_FORMAT),
                                 RFIDOperation, ProgramPosition, AntennaElement, Power,
                                 RFIDStatus, Data)
        End Function
    End Class


End Class
Public Class ItemRecord
    Public ItemNumber As String
    Public Description As String
    ''' <summary>
    ''' Held as a Byte, so only values accepted by Byte.TryParse during import reach it.
    ''' </summary>
    Public ProcessCode As Byte
End Class
