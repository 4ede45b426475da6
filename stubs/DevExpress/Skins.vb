' Stands in for DevExpress WinForms (DevExpress.LookAndFeel and DevExpress.Skins: skin settings, kept only).
Namespace DevExpress.LookAndFeel

    Public Class UserLookAndFeel
        Public Shared ReadOnly Property [Default] As New UserLookAndFeel
        Public ReadOnly Property ActiveLookAndFeel As UserLookAndFeel
            Get
                Return Me
            End Get
        End Property
    End Class
End Namespace

Namespace DevExpress.Skins

    Public Class SkinManager
        Public Shared Property FormSkinsEnabled As Boolean

        Public Shared Sub EnableFormSkins()
            FormSkinsEnabled = True
        End Sub
    End Class

    Public Class TabSkins
        Public Const SkinTabHeader As String = "TabHeader"
        Private Shared ReadOnly _skins As New Dictionary(Of LookAndFeel.UserLookAndFeel, Skin)

        ''' <summary>
        ''' Unlike DevExpress, which returns the loaded skin, this stub hands back an empty Skin
        ''' whose elements all have zero ContentMargins.
        ''' </summary>
        Public Shared Function GetSkin(lookAndFeel As LookAndFeel.UserLookAndFeel) As Skin
            If Not _skins.ContainsKey(lookAndFeel) Then _skins(lookAndFeel) = New Skin
            Return _skins(lookAndFeel)
        End Function
    End Class

    Public Class Skin
        Private ReadOnly _elements As New Dictionary(Of String, SkinElement)

        Default Public ReadOnly Property Item(name As String) As SkinElement
            Get
                If Not _elements.ContainsKey(name) Then _elements(name) = New SkinElement
                Return _elements(name)
            End Get
        End Property
    End Class

    Public Class SkinElement
        Public ReadOnly Property ContentMargins As New SkinPaddingEdges
    End Class

    Public Class SkinPaddingEdges
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Right As Integer
        Public Property Bottom As Integer
    End Class
End Namespace
