''' <summary>
''' The admin login dialog: the password entered and whether the options stay read-only (they do
''' unless this dialog was closed with OK).
''' </summary>
Public Class frmEnterPassword
    Inherits System.Windows.Forms.Form

    Friend WithEvents PasswordPromptLabel As System.Windows.Forms.Label
    Friend WithEvents EnteredPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordOkButton As System.Windows.Forms.Button
    Friend WithEvents PasswordCancelButton As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.PasswordPromptLabel = New System.Windows.Forms.Label()
        Me.EnteredPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.PasswordOkButton = New System.Windows.Forms.Button()
        Me.PasswordCancelButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.PasswordPromptLabel.Location = New System.Drawing.Point(12, 12)
        Me.PasswordPromptLabel.Size = New System.Drawing.Size(260, 20)
        Me.PasswordPromptLabel.Text = "Admin password"
        Me.EnteredPasswordTextBox.Location = New System.Drawing.Point(12, 36)
        Me.EnteredPasswordTextBox.Size = New System.Drawing.Size(260, 20)
        Me.EnteredPasswordTextBox.UseSystemPasswordChar = True
        Me.PasswordOkButton.Location = New System.Drawing.Point(12, 70)
        Me.PasswordOkButton.Size = New System.Drawing.Size(125, 32)
        Me.PasswordOkButton.Text = "OK"
        Me.PasswordOkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.PasswordCancelButton.Location = New System.Drawing.Point(147, 70)
        Me.PasswordCancelButton.Size = New System.Drawing.Size(125, 32)
        Me.PasswordCancelButton.Text = "Cancel"
        Me.PasswordCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.PasswordOkButton
        Me.CancelButton = Me.PasswordCancelButton
        Me.ClientSize = New System.Drawing.Size(284, 114)
        Me.Controls.Add(Me.PasswordPromptLabel)
        Me.Controls.Add(Me.EnteredPasswordTextBox)
        Me.Controls.Add(Me.PasswordOkButton)
        Me.Controls.Add(Me.PasswordCancelButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Login"
        Me.ResumeLayout(False)
    End Sub

    Public ReadOnly Property EnteredPassword As String
        Get
            ' Read straight from the text box, so the password can only be read while the dialog
            ' is not yet disposed.
            Return EnteredPasswordTextBox.Text
        End Get
    End Property

    Public Function OptionsReadOnly() As Boolean
        ' True for Cancel, a close from the title bar, or a dialog never shown, since DialogResult
        ' is None then.
        Return Me.DialogResult <> System.Windows.Forms.DialogResult.OK
    End Function
End Class
