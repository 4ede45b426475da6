Imports System.Configuration
Imports System.Reflection

''' <summary>
''' What the tests share: the program's settings, its private members, the stand-ins of stubs/ and the
''' message loop.
''' </summary>
''' <summary>
''' The program saves its settings (the tag manager, the options dialog); each run keeps that file in a
''' folder of its own instead of the user's.
''' </summary>
<SetUpFixture>
Public Class TestRun
    <OneTimeSetUp>
    Public Sub KeepSettingsFileInThisRun()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", IO.Path.Combine(IO.Path.GetTempPath(), "portal-tests-" & Process.GetCurrentProcess().Id.ToString()))
    End Sub
End Class

Public Module Support
    Public ReadOnly Program As Assembly = GetType(CabineTRACK_Printer_Portal.frmMain).Assembly
    Public ReadOnly RepoRoot As String = IO.Path.GetFullPath(IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", ".."))
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>The program's My.Settings. Tests set what they rely on in memory; SettingsUpgraded keeps
    ''' OnLoad's upgrade from reloading them from disk.</summary>
    Public ReadOnly Property Settings As ApplicationSettingsBase
        Get
            Return CType(Program.GetType("CabineTRACK_Printer_Portal.My.MySettings").GetProperty("Default").GetValue(Nothing), ApplicationSettingsBase)
        End Get
    End Property

    Public Sub PointSettingsAtThisMachine()
        Dim s As ApplicationSettingsBase = Settings
        s("SettingsUpgraded") = True
        s("HostIPAddress") = "127.0.0.1"
        s("ReaderIPAdrs") = "127.0.0.1"
        s("HostDBConnectionString") = "Data Source=127.0.0.1,1433;User Id=stationuser;Password=secret;"
    End Sub

    ''' <summary>Calls a member of the program whatever its access, unwrapping its exception.</summary>
    Public Function CallMember(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim t As Type = If(TypeOf target Is Type, CType(target, Type), target.GetType())
        Dim m As MethodInfo = Nothing
        Do While m Is Nothing AndAlso t IsNot Nothing
            m = t.GetMethods(Flags).FirstOrDefault(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length)
            t = t.BaseType
        Loop
        Try
            Return m.Invoke(If(TypeOf target Is Type, Nothing, target), args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    Public Function GetField(ByVal target As Object, ByVal name As String) As Object
        Dim t As Type = target.GetType()
        Do Until t.GetField(name, Flags) IsNot Nothing
            t = t.BaseType
        Loop
        Return t.GetField(name, Flags).GetValue(target)
    End Function

    ''' <summary>Builds the main window and runs its OnLoad, which joins the host, printer, reader, shift and tag
    ''' parts; OnLoad stops at its read of the scan timer's interval (a hidden 0), after those joins.</summary>
    Public Function LoadMainWindow() As CabineTRACK_Printer_Portal.frmMain
        PointSettingsAtThisMachine()
        Dim f As New CabineTRACK_Printer_Portal.frmMain()
        Dim handle As IntPtr = f.Handle
        Try
            CallMember(f, "OnLoad", EventArgs.Empty)
        Catch ex As ArgumentOutOfRangeException
        End Try
        Return f
    End Function

    ''' <summary>Stops the window's device and host threads (its own OnClosed stops at a hidden read) and
    ''' disposes it.</summary>
    Public Sub UnloadMainWindow(ByVal f As CabineTRACK_Printer_Portal.frmMain)
        RenleTro.Threading.ThreadManager.StopAll(3000, GetField(f, "_hostControl"), GetField(f, "_llrpControl"), GetField(f, "_printerControl"))
        f.Dispose()
    End Sub

    ''' <summary>Runs the message loop until the condition holds or the time is up.</summary>
    Public Function PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal timeout_ms As Integer = 10000) As Boolean
        Dim until As DateTime = DateTime.Now.AddMilliseconds(timeout_ms)
        Do Until condition()
            If DateTime.Now > until Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>Starts a stand-in of stubs/, handing each line it prints to output, and waits until it listens on
    ''' its port.</summary>
    Public Function StartStandIn(ByVal folder As String, ByVal exe As String, ByVal port As Integer, ByVal args As String, Optional ByVal output As Action(Of String) = Nothing) As Process
        Dim info As New ProcessStartInfo("mono", String.Format("""{0}"" {1}", IO.Path.Combine(RepoRoot, "stubs", folder, "bin", "Debug", "net48", exe), args)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = RepoRoot}
        Dim p As New Process() With {.StartInfo = info}
        If output IsNot Nothing Then AddHandler p.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing Then output(e.Data)
        p.Start()
        p.BeginOutputReadLine()
        Dim until As DateTime = DateTime.Now.AddSeconds(20)
        Do
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Return p
            Catch ex As Net.Sockets.SocketException
                If DateTime.Now > until Then Throw
                Threading.Thread.Sleep(200)
            End Try
        Loop
    End Function

    Public Sub StopStandIn(ByVal p As Process)
        If p IsNot Nothing AndAlso Not p.HasExited Then p.Kill()
    End Sub

    ''' <summary>Answers each message box that opens while action runs with the given result and keeps its
    ''' text.</summary>
    Public Function AnswerMessageBoxes(ByVal answer As DialogResult, ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Using timer As New Timer() With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                           If f.GetType().Name = "MessageBoxForm" Then
                                               texts.Add(f.Text & ": " & CStr(GetField(f, "msgbox_text")))
                                               CallMember(f, "set_DialogResult", answer)
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return texts
    End Function
End Module
