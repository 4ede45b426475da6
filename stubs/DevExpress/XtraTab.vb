' Stands in for DevExpress WinForms (DevExpress.XtraTab: tab control and pages).
Namespace DevExpress.XtraTab

    Public Delegate Sub TabPageChangedEventHandler(sender As Object, e As TabPageChangedEventArgs)

    Public Class TabPageChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevPage As XtraTabPage
        Public ReadOnly Property Page As XtraTabPage
        Public Sub New(prevPage As XtraTabPage, page As XtraTabPage)
            Me.PrevPage = prevPage
            Me.Page = page
        End Sub
    End Class

    Public Class XtraTabControl
        Inherits TabControl
        Private _prevPage As XtraTabPage
        Public Event SelectedPageChanged As TabPageChangedEventHandler
        ''' <summary>
        ''' ShowTabHeader is only stored here: headers stay visible when it is False, whereas
        ''' DevExpress hides them.
        ''' </summary>
        Public Property ShowTabHeader As Utils.DefaultBoolean

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return DirectCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                SelectedTab = value
            End Set
        End Property

        Public Property SelectedTabPageIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(value As Integer)
                SelectedIndex = value
            End Set
        End Property

        Protected Overrides Sub OnDeselecting(e As TabControlCancelEventArgs)
            _prevPage = DirectCast(e.TabPage, XtraTabPage)
            MyBase.OnDeselecting(e)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectedPageChanged(Me, New TabPageChangedEventArgs(_prevPage, SelectedTabPage))
        End Sub
    End Class

    Public Class XtraTabPage
        Inherits TabPage
        ''' <summary>
        ''' Header colours set here are kept but never painted, unlike DevExpress.
        ''' </summary>
        Public ReadOnly Property Appearance As New PageAppearance
    End Class

    Public Class PageAppearance
        Public ReadOnly Property Header As New Utils.AppearanceObject
    End Class
End Namespace
