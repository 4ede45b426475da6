Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CabineTRACK_Printer_Portal.frmMain
        End Sub

        ''' <summary>
        ''' The item file named in the settings, with environment variables such as %USERPROFILE% expanded.
        ''' </summary>
        Friend ReadOnly Property GetItemFilePath As String
            Get
                Return Environment.ExpandEnvironmentVariables(My.Settings.ItemNumberFileLocation)
            End Get
        End Property
    End Class

End Namespace
