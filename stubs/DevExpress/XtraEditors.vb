' Stands in for DevExpress WinForms (DevExpress.XtraEditors: button, label, progress bar, spin editor).
Namespace DevExpress.XtraEditors

    Public Class SimpleButton
        Inherits Button
    End Class

    Public Class LabelControl
        Inherits Label
    End Class

    Public Class ProgressBarControl
        Inherits ProgressBar
        Public ReadOnly Property Properties As Repository.RepositoryItemProgressBar

        Public Sub New()
            Properties = New Repository.RepositoryItemProgressBar(Me)
        End Sub

        Public Property Position As Integer
            Get
                Return Value
            End Get
            Set(v As Integer)
                Value = Math.Max(Minimum, Math.Min(Maximum, v))
            End Set
        End Property
    End Class

    Public Class SpinEdit
        Inherits NumericUpDown
        Public ReadOnly Property Properties As Repository.RepositoryItemSpinEdit

        Public Sub New()
            Properties = New Repository.RepositoryItemSpinEdit(Me)
        End Sub

        Public Shadows Property Value As Decimal
            Get
                Return MyBase.Value
            End Get
            Set(v As Decimal)
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, v))
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository

    Public Class RepositoryItemProgressBar
        Private ReadOnly _owner As ProgressBarControl
        Public Sub New(owner As ProgressBarControl)
            _owner = owner
        End Sub

        Public Property Minimum As Integer
            Get
                Return _owner.Minimum
            End Get
            Set(v As Integer)
                _owner.Minimum = v
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return _owner.Maximum
            End Get
            Set(v As Integer)
                _owner.Maximum = v
            End Set
        End Property
    End Class

    Public Class RepositoryItemSpinEdit
        Private ReadOnly _owner As SpinEdit
        Public Sub New(owner As SpinEdit)
            _owner = owner
        End Sub

        ''' <summary>
        ''' Unlike DevExpress, where MinValue and MaxValue both 0 mean no limit, here they map
        ''' straight onto NumericUpDown's Minimum and Maximum, so 0 and 0 pin the value to 0.
        ''' </summary>
        Public Property MinValue As Decimal
            Get
                Return _owner.Minimum
            End Get
            Set(v As Decimal)
                _owner.Minimum = v
            End Set
        End Property

        Public Property MaxValue As Decimal
            Get
                Return _owner.Maximum
            End Get
            Set(v As Decimal)
                _owner.Maximum = v
            End Set
        End Property
    End Class
End Namespace
