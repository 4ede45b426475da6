' Stands in for the maker's RenleTro support library (thread manager base class).
Namespace RenleTro.Threading
    Public MustInherit Class ThreadManager
        Private ReadOnly mStop As New System.Threading.ManualResetEvent(False)
        Private mThread As System.Threading.Thread

        Public Sub New()
        End Sub

        Public Overridable ReadOnly Property Name As String
            Get
                Return Me.GetType().Name
            End Get
        End Property

        Protected MustOverride Sub ThreadMain()

        Protected ReadOnly Property ExitHandle As System.Threading.WaitHandle
            Get
                Return mStop
            End Get
        End Property

        Protected ReadOnly Property StopEvent As System.Threading.WaitHandle
            Get
                Return mStop
            End Get
        End Property

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return mThread IsNot Nothing AndAlso mThread.IsAlive
            End Get
        End Property

        Public Function Start() As Boolean
            SyncLock mStop
                If IsRunning Then Return False
                mStop.Reset()
                mThread = New System.Threading.Thread(AddressOf ThreadMain) With {.Name = Name, .IsBackground = True}
                mThread.Start()
                Return True
            End SyncLock
        End Function

        Public Function [Stop]() As Boolean
            Return [Stop](5000)
        End Function

        Public Function [Stop](Timeout_ms As Integer) As Boolean
            Return StopAll(Timeout_ms, Me)
        End Function

        ' Signals every manager first, then waits for all of them within one shared timeout.
        Public Shared Function StopAll(Timeout_ms As Integer, ParamArray Managers() As ThreadManager) As Boolean
            Dim live = Managers.Where(Function(m) m IsNot Nothing).ToList()
            live.ForEach(Sub(m) m.mStop.Set())
            Dim deadline As DateTime = DateTime.Now.AddMilliseconds(Timeout_ms)
            Dim ok As Boolean = True
            For Each m In live
                If m.mThread IsNot Nothing Then ok = m.mThread.Join(CInt(Math.Max(0, (deadline - DateTime.Now).TotalMilliseconds))) And ok
            Next
            Return ok
        End Function

        ' Starts only the worker thread if it is not running; True when the thread runs (e.g. the caller is on it).
        Protected Function StartThreadOnly() As Boolean
            Return IsRunning OrElse Start()
        End Function

        ' Signals the worker thread to stop without waiting for it, so it may be called on the thread itself.
        Protected Sub StopThreadOnly()
            mStop.Set()
        End Sub

        ' Records in the log that the thread's work is being terminated (called before its link is closed).
        Protected Sub Terminated()
            Logger.Log(Logger.LogLevel.Informational, "{0} terminated", Name)
        End Sub
    End Class
End Namespace
