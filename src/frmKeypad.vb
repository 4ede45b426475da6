''' <summary>
''' The number pad dialog: the project's NumberPad control with OK and Cancel. KeypadValue is the
''' whole number entered (0 when nothing was entered).
''' </summary>
Public Class frmKeypad
    Inherits System.Windows.Forms.Form

    Friend WithEvents KeypadNumberPad As NumberPad
    Friend WithEvents KeypadOkButton As System.Windows.Forms.Button
    Friend WithEvents KeypadCancelButton As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.KeypadNumberPad = New NumberPad()
        Me.KeypadOkButton = New System.Windows.Forms.Button()
        Me.KeypadCancelButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.KeypadNumberPad.Location = New System.Drawing.Point(12, 12)
        Me.KeypadNumberPad.Size = New System.Drawing.Size(260, 330)
        Me.KeypadOkButton.Location = New System.Drawing.Point(12, 350)
        Me.KeypadOkButton.Size = New System.Drawing.Size(125, 40)
        Me.KeypadOkButton.Text = "OK"
        Me.KeypadOkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.KeypadCancelButton.Location = New System.Drawing.Point(147, 350)
        Me.KeypadCancelButton.Size = New System.Drawing.Size(125, 40)
        Me.KeypadCancelButton.Text = "Cancel"
        Me.KeypadCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.KeypadOkButton
        Me.CancelButton = Me.KeypadCancelButton
        Me.ClientSize = New System.Drawing.Size(284, 402)
        Me.Controls.Add(Me.KeypadNumberPad)
        Me.Controls.Add(Me.KeypadOkButton)
        Me.Controls.Add(Me.KeypadCancelButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Enter a number"
        Me.ResumeLayout(False)
    End Sub

    Public ReadOnly Property KeypadValue As Integer
        Get
            ' Val reads the leading number of Data, so empty text gives 0 and "42x" gives 42; CInt
            ' rounds halves to even, so 12.5 gives 12.
            Return CInt(Val(KeypadNumberPad.Data))
        End Get
    End Property
End Class
