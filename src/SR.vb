''' <summary>
''' Looks up a text of the project's resources (My/Resources.resx) by its name.
''' </summary>
Public Module ResourceText
    Public Function Translate(ByVal name As String) As String
        Return My.Resources.ResourceManager.GetString(name, My.Resources.Culture)
    End Function
End Module

''' <summary>
''' The names of the resource texts that the code looks up with Translate.
''' </summary>
Public NotInheritable Class SR
    Public NotInheritable Class Files
        Public NotInheritable Class Formats
            Public Const rflat_r11_024 As String = "rflat_r11_024"
        End Class
    End Class
    Public NotInheritable Class Dialogs
        Public NotInheritable Class Questions
            Public Const Item_File_Loaded_DB_Update As String = "Item_File_Loaded_DB_Update"
        End Class
        Public NotInheritable Class Titles
            Public Const File_Loaded As String = "File_Loaded"
        End Class
        Public NotInheritable Class Errors
            Public Const File_Not_Found As String = "File_Not_Found"
        End Class
    End Class
    Public NotInheritable Class Strings
        Public Const RFID_LOG_FORMAT As String = "RFID_LOG_FORMAT"
    End Class
End Class

Namespace Enums.Parsing
    ''' <summary>
    ''' The columns of a row of the item file, and the counts that ImportItemsFromCsv checks.
    ''' FieldCount is the item count of a file that gave no items.
    ''' </summary>
    Public Enum Item
        ItemNumberIndex = 0
        ItemBaseIndex = 1
        ItemDescriptionIndex = 2
        ItemBaseDescriptionIndex = 3
        ItemProcessCodeIndex = 4
        ItemFieldCount = 5
        FieldCount = 0
    End Enum
End Namespace
