' Stands in for the maker's RenleTro support library (byte-stream links over TCP and serial ports).
Namespace RenleTro.Communications
    Public MustInherit Class ByteStreamIO
        Public Event DataRx(sender As ByteStreamIO, data As Byte(), length As Integer)
        Public Event ConnectionStatusChanged(sender As ByteStreamIO, IsConnected As Boolean)
        Private mStream As IO.Stream

        ' Opens the link and returns its stream; CloseLink closes it.
        Protected MustOverride Function OpenStream() As IO.Stream
        Protected MustOverride Sub CloseLink()

        Public Function Connect() As Boolean
            If IsConnected() Then Return True
            Try
                mStream = OpenStream()
            Catch ex As Exception
                Logger.Log(Logger.LogLevel.Warning, "Connect to {0} failed: {1}", Me, ex.Message)
                Return False
            End Try
            Dim reader As New System.Threading.Thread(AddressOf ReadLoop) With {.IsBackground = True, .Name = "Rx " & ToString()}
            reader.Start(mStream)
            RaiseEvent ConnectionStatusChanged(Me, True)
            Return True
        End Function

        Public Sub Disconnect()
            Close(mStream)
        End Sub

        Public Function IsConnected() As Boolean
            Return mStream IsNot Nothing
        End Function

        ' The stream that SendData writes to (the link's stream unless a link writes through its own).
        Protected Overridable ReadOnly Property Output As IO.Stream
            Get
                Return mStream
            End Get
        End Property

        ' ASCII; an empty string sends nothing.
        Public Function SendData(data As String) As Boolean
            Dim s As IO.Stream = If(mStream Is Nothing, Nothing, Output)
            If s Is Nothing Then Return False
            Try
                Dim bytes() As Byte = Text.Encoding.ASCII.GetBytes(data)
                s.Write(bytes, 0, bytes.Length)
                s.Flush()
                Return True
            Catch ex As Exception
                Logger.Log(Logger.LogLevel.Warning, "Send to {0} failed: {1}", Me, ex.Message)
                Return False
            End Try
        End Function

        ' Closes s only if it is still the open stream, so the link is closed and reported once.
        Private Sub Close(s As IO.Stream)
            If s Is Nothing OrElse System.Threading.Interlocked.CompareExchange(mStream, Nothing, s) IsNot s Then Return
            CloseLink()
            RaiseEvent ConnectionStatusChanged(Me, False)
        End Sub

        ' Reads until the stream ends or fails (a read time-out just reads again), then closes the link.
        Private Sub ReadLoop(state As Object)
            Dim s As IO.Stream = DirectCast(state, IO.Stream), buf(4095) As Byte, n As Integer
            Do While s Is mStream
                Try
                    n = s.Read(buf, 0, buf.Length)
                Catch ex As TimeoutException
                    Continue Do
                Catch ex As Exception
                    n = 0
                End Try
                If n <= 0 Then Exit Do
                Dim data(n - 1) As Byte
                Array.Copy(buf, data, n)
                RaiseEvent DataRx(Me, data, n)
            Loop
            Close(s)
        End Sub
    End Class

    Public Class EthernetConnection
        Inherits ByteStreamIO
        Private ReadOnly mAddress As String, mPort As Integer
        Private mClient As Net.Sockets.TcpClient

        Public Sub New(IPAddress As String, Port As Integer)
            mAddress = IPAddress
            mPort = Port
        End Sub

        Protected Overrides Function OpenStream() As IO.Stream
            mClient = New Net.Sockets.TcpClient(mAddress, mPort)
            Return mClient.GetStream()
        End Function

        Protected Overrides Sub CloseLink()
            mClient.Close()
        End Sub

        Public Overrides Function ToString() As String
            Return mAddress & ":" & mPort
        End Function
    End Class

    ' Reads on the link's own thread with a short ReadTimeout, as Mono's SerialPort may not raise DataReceived.
    Public Class SerialConnection
        Inherits ByteStreamIO
        Private ReadOnly mPort As IO.Ports.SerialPort
        Private mDevice, mWriter As IO.FileStream

        Public Sub New(PortName As String, BaudRate As Integer, Parity As IO.Ports.Parity, DataBits As Integer, StopBits As IO.Ports.StopBits, Handshake As IO.Ports.Handshake)
            mPort = New IO.Ports.SerialPort(PortName, BaudRate, Parity, DataBits, StopBits) With {.Handshake = Handshake, .ReadTimeout = 200}
        End Sub

        ' Mono cannot open a Linux pseudo-terminal as a SerialPort (its DTR ioctl is refused); such a
        ' device is then opened as two files, one read and one written: Mono's FileStream buffers short writes,
        ' and a read on the same stream would send them a second time.
        Protected Overrides Function OpenStream() As IO.Stream
            Try
                mPort.Open()
                Return mPort.BaseStream
            Catch ex As IO.IOException
                mDevice = New IO.FileStream(mPort.PortName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, 1)
                mWriter = New IO.FileStream(mPort.PortName, IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.ReadWrite, 1)
                Return mDevice
            End Try
        End Function

        Protected Overrides ReadOnly Property Output As IO.Stream
            Get
                Return If(mWriter, MyBase.Output)
            End Get
        End Property

        Protected Overrides Sub CloseLink()
            If mDevice IsNot Nothing Then mDevice.Close() : mDevice = Nothing
            If mWriter IsNot Nothing Then mWriter.Close() : mWriter = Nothing
            mPort.Close()
        End Sub

        Public Overrides Function ToString() As String
            Return mPort.PortName
        End Function
    End Class
End Namespace
