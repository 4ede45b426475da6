''' <summary>
''' This dictionary contains the tags that have been read in by the RFID reader.
''' </summary>
Public Class InventoryTagManager
   Inherits SortedDictionary(Of String, TagRecord)

   ''' <summary>
   ''' Inserts or updates a tag record into the dictionary.
   ''' </summary>
   Public Sub UpsertTagRecord(ByVal TagRec As TagRecord)
      Try
         'This method should update OR create the TagRecord.
         If Me.ContainsKey(TagRec.TagId) Then
            ' An existing record keeps its tags and FirstSeen. Only the status and LastSeen
            ' come from the incoming record, which is then dropped.
            Me(TagRec.TagId).Update(TagRec.Status)
         Else
            Me.Add(TagRec.TagId, TagRec)
         End If
      Catch ex As System.Exception
         ' A null record or TagId also ends here; it is logged and nothing is added.
         RenleTro.Logger.Log(RenleTro.Logger.LogLevel.Error, "UpsertTagRecord: {0}", ex.Message)
      End Try
   End Sub
End Class
