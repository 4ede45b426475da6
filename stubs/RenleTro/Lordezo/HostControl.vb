' Stands in for the maker's Lordezo host library: the station's TCP link to the host (text lines, see stubs/host).
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading

Namespace RenleTro.CabineTRACK.Lordezo
    Public Class HostControl
        Inherits RenleTro.Threading.ThreadManager

        Public Delegate Sub ConnectionStatusChangedDelegate(sender As HostControl, IsConnected As Boolean)
        Public Delegate Sub TagObservationSentDelegate(sender As HostControl, TagsInQueue As Integer)
        Public Delegate Sub TagObservationStoredDelegate(sender As HostControl, TagsInQueue As Integer)
        Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
        Public Event TagObservationSent As TagObservationSentDelegate
        Public Event TagObservationStored As TagObservationStoredDelegate

        ' Delay between connection attempts, and the wait for the link and for each reply of a request.
        Private Const RetryDelay_ms As Integer = 2000
        Private Const Timeout_ms As Integer = 3000

        Private ReadOnly mHost As String, mPort As Integer, mStation As String
        Private ReadOnly mQueue As New Queue(Of TagObservation)
        Private ReadOnly mWake As New AutoResetEvent(False)
        Private ReadOnly mUp As New ManualResetEvent(False)
        Private ReadOnly mLock As New Object
        Private mSync As String
        Private mConnected As Boolean
        Private mClient As TcpClient, mReader As StreamReader, mWriter As StreamWriter

        Public Sub New(HostAddress As String, HostPort As Integer, StationName As String)
            mHost = HostAddress : mPort = HostPort : mStation = StationName
        End Sub

        Public Overrides ReadOnly Property Name As String
            Get
                Return "HostControl"
            End Get
        End Property

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return mConnected
            End Get
        End Property

        Public ReadOnly Property CountOfTagsAwaitingProcessing As Integer
            Get
                SyncLock mQueue
                    Return mQueue.Count
                End SyncLock
            End Get
        End Property

        ' Queues the observation for the host; True when it is kept back because the host is away.
        Public Function backlog(obs As TagObservation) As Boolean
            Dim n As Integer
            SyncLock mQueue
                mQueue.Enqueue(obs)
                n = mQueue.Count
            End SyncLock
            mWake.Set()
            If mConnected Then Return False
            RaiseEvent TagObservationStored(Me, n)
            Return True
        End Function

        ' Tells the host whether the station is running, whether a pallet scan starts now and whether the reader
        ' is connected. While the host is away only the latest packet is kept; it goes out when the link is up.
        Public Sub SendSyncStartPacket(StationActive As Boolean, ScanStarting As Boolean, ReaderConnected As Boolean)
            SyncLock mQueue
                mSync = String.Join(vbTab, "SYNC", mStation, StationActive, ScanStarting, ReaderConnected)
            End SyncLock
            mWake.Set()
        End Sub

        ' Sends one command and returns the host's answer lines (before "OK"); Nothing when the host cannot be
        ' reached within the timeout. Callable from any thread.
        Friend Function Request(cmd As String) As List(Of String)
            If Not mUp.WaitOne(Timeout_ms) Then Return Nothing
            Return Exchange(cmd)
        End Function

        Protected Overrides Sub ThreadMain()
            Do
                If Connect() Then
                    SetConnected(True)
                    Do
                        Flush()
                        If ExitHandle.WaitOne(0) OrElse Not Alive() Then Exit Do
                        WaitHandle.WaitAny({ExitHandle, mWake}, 1000)
                    Loop
                    Drop()
                    SetConnected(False)
                End If
            Loop Until ExitHandle.WaitOne(RetryDelay_ms)
            Terminated()
        End Sub

        Private Function Connect() As Boolean
            Dim c As New TcpClient()
            Try
                If c.ConnectAsync(mHost, mPort).Wait(RetryDelay_ms) Then
                    Dim s = c.GetStream()
                    s.ReadTimeout = Timeout_ms
                    SyncLock mLock
                        mClient = c
                        mReader = New StreamReader(s, New Text.UTF8Encoding(False))
                        mWriter = New StreamWriter(s, New Text.UTF8Encoding(False)) With {.AutoFlush = True, .NewLine = vbLf}
                    End SyncLock
                    Return True
                End If
            Catch ex As Exception
                Logger.Log(Logger.LogLevel.Debug, "{0}: connect to {1}:{2} failed: {3}", Name, mHost, mPort, ex.GetBaseException().Message)
            End Try
            c.Close()
            Return False
        End Function

        Private Sub SetConnected(value As Boolean)
            mConnected = value
            If value Then mUp.Set() Else mUp.Reset()
            Logger.Log(Logger.LogLevel.Informational, "{0}: host {1}:{2} {3}", Name, mHost, mPort, If(value, "connected", "disconnected"))
            RaiseEvent ConnectionStatusChanged(Me, value)
        End Sub

        Private Function Alive() As Boolean
            SyncLock mLock
                Return mClient IsNot Nothing AndAlso Not (mClient.Client.Poll(0, SelectMode.SelectRead) AndAlso mClient.Client.Available = 0)
            End SyncLock
        End Function

        Private Sub Drop()
            SyncLock mLock
                If mClient IsNot Nothing Then mClient.Close()
                mClient = Nothing
            End SyncLock
        End Sub

        Private Function Exchange(cmd As String) As List(Of String)
            SyncLock mLock
                If mClient Is Nothing Then Return Nothing
                Try
                    mWriter.WriteLine(cmd)
                    Dim lines As New List(Of String)
                    Do
                        Dim l = mReader.ReadLine()
                        If l Is Nothing Then Throw New IOException("host closed the link")
                        If l = "OK" Then Return lines
                        lines.Add(l)
                    Loop
                Catch ex As Exception
                    Logger.Log(Logger.LogLevel.Warning, "{0}: '{1}' failed: {2}", Name, cmd.Split(ControlChars.Tab)(0), ex.Message)
                    Drop()
                    Return Nothing
                End Try
            End SyncLock
        End Function

        ' Sends the pending sync packet, then the queued observations, each removed once the host acknowledges it.
        Private Sub Flush()
            Dim s As String
            SyncLock mQueue
                s = mSync : mSync = Nothing
            End SyncLock
            If s IsNot Nothing AndAlso Exchange(s) Is Nothing Then
                SyncLock mQueue
                    If mSync Is Nothing Then mSync = s
                End SyncLock
                Return
            End If
            Do
                Dim o As TagObservation
                SyncLock mQueue
                    If mQueue.Count = 0 Then Return
                    o = mQueue.Peek()
                End SyncLock
                If Exchange(String.Join(vbTab, "OBS", o.Timestamp.ToString("o"), o.ObsType, o.ReaderId, o.Antenna, o.TagId, o.GroupId)) Is Nothing Then Return
                Dim n As Integer
                SyncLock mQueue
                    mQueue.Dequeue()
                    n = mQueue.Count
                End SyncLock
                RaiseEvent TagObservationSent(Me, n)
            Loop
        End Sub
    End Class
End Namespace
