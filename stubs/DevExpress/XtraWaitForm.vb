' Stands in for DevExpress WinForms (DevExpress.XtraWaitForm: progress panel).
Namespace DevExpress.XtraWaitForm

    ''' <summary>
    ''' Unlike DevExpress, this shows only the caption and description labels, with no animated wait
    ''' indicator.
    ''' </summary>
    Public Class ProgressPanel
        Inherits Panel
        Private ReadOnly _caption As New Label With {.Dock = DockStyle.Top, .AutoSize = True}
        Private ReadOnly _description As New Label With {.Dock = DockStyle.Top, .AutoSize = True}

        Public Sub New()
            Controls.Add(_description)
            Controls.Add(_caption)
        End Sub

        Public Property Caption As String
            Get
                Return _caption.Text
            End Get
            Set(v As String)
                _caption.Text = v
            End Set
        End Property

        Public Property Description As String
            Get
                Return _description.Text
            End Get
            Set(v As String)
                _description.Text = v
            End Set
        End Property
    End Class
End Namespace
