<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are WithEvents fields, so a Handles clause follows whichever control the field holds.
    ''' Assigning a new control detaches the handlers from the old one and attaches them to the new
    ''' one. Renaming a field breaks every Handles clause that names it.
    ''' </summary>
    Friend WithEvents _testConnectionButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Shadows is needed because Form already has a Boolean HelpButton property. Inside this class
    ''' the name means the button. Code that holds the form as a plain Form still reaches the
    ''' inherited property.
    ''' </summary>
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button

    ''' <summary>
    ''' Pointer to the UHF Reader component.
    ''' </summary>
    Protected mReaderCtrl As LLRPControl
    Private _pendingTabPage As Windows.Forms.TabPage = Nothing
    ''' <summary>
    ''' This initializer runs before the constructor body, so every new frmOptions touches the
    ''' frmAdminLogin default instance, creating it if none exists. The ViewOnly argument then
    ''' overwrites the result.
    ''' </summary>
    Private _viewOnlyMode As Boolean = My.Forms.frmEnterPassword.OptionsReadOnly()


    Private _formValidator As RenleTro.Windows.Forms.FormValidator

    Private _expectedText As String = ""

    ''' <summary>
    ''' InitializeComponent must run first. The controls, including _okButton, are Nothing until it
    ''' creates them, and touching one earlier throws NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal ViewOnly As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _viewOnlyMode = ViewOnly
        ' This line enforces view-only by disabling OK and changes no other control. The fields
        ' stay editable unless set elsewhere.
        SaveButton.Enabled = Not ViewOnly

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on the Dispose() path. When disposing is False
        ' (the finalizer path), managed objects may already have been collected and must not be
        ' touched.
        If disposing Then
            ' The Nothing check covers a form whose container was never created.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is True, so the base Form always gets to
        ' free its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
