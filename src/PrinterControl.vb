Imports RenleTro
Imports RenleTro.Logger
Imports RenleTro.Extensions
Imports System.Threading
Imports System.IO.Ports
Imports RenleTro.Utility
Imports RenleTro.Threading

''' <summary>
''' Control class for the Zebra printers.
''' </summary>
Public Class PrinterControl
  Inherits ThreadManager

  Public Enum CtrlState
    Idle
    Initializing
    PrintingLabel
    Stopped
    Faulted
  End Enum

  Public Enum CtrlEventId
    PrintLabel
    PrinterError
  End Enum

  Public Class CtrlEvent
    Public EventId As CtrlEventId
    Public Data As Object

    Public Sub New(ByVal EventId As CtrlEventId)
      Me.New(EventId, Nothing)
    End Sub

    Public Sub New(ByVal EventId As CtrlEventId, ByVal Data As Object)
      Me.EventId = EventId
      Me.Data = Data
    End Sub

    Public Overrides Function ToString() As String
      Dim sRet As String

      sRet = EventId.ToString()

      If Data IsNot Nothing Then
        sRet = sRet & " [Data: " & Data.ToString()
      End If

      Return sRet
    End Function
  End Class

  '##############################################################################################
  ' Constants
  '##############################################################################################

  Private Const INITIAL_BAUD_RATE As Integer = 9600

  '##############################################################################################
  ' Events and Delegates
  '##############################################################################################

  Public Delegate Sub ConnectionStatusChangedDelegate(ByVal sender As PrinterControl, ByVal IsConnected As Boolean)
  Public Delegate Sub LabelPrintedDelegate(ByVal sender As PrinterControl, ByVal Status As Boolean, ByVal Reply As String)
  Public Delegate Sub PrintQueueEmptyDelegate(ByVal sender As PrinterControl)
  Public Delegate Sub StatusChangeDelegate(ByVal sender As PrinterControl, ByVal Status As CtrlState)

  Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
  Public Event PrintQueueEmpty As PrintQueueEmptyDelegate
  Public Event LabelPrinted As LabelPrintedDelegate
  Public Event StatusChange As StatusChangeDelegate

  Private Const PRINT_TIMEOUT As Integer = 250000
  Private Const RECONNECT_DELAY As Integer = 60000

  '##############################################################################################
  ' Private member data
  '##############################################################################################

  Private mInitLock As New Object()
  Private mInitThread As Thread
  Private mConnectionStatus As Boolean = False
  Private mInitComplete As Boolean = False
  Private mInitStatus As Boolean = False

  '##############################################################################################
  ' Private member data
  '##############################################################################################

  ''' <summary>
  ''' Comm port to the printer.
  ''' </summary>
  Protected mPrinter As ZebraComm

  ''' <summary>
  ''' Printer IP Address.
  ''' </summary>
  Protected mIPAddress As String

  ''' <summary>
  ''' Printer Port Name.
  ''' </summary>
  Protected mPortName As String

  ''' <summary>
  ''' Printer RS-232 Baud Rate.
  ''' </summary>
  Protected mBaudRate As Integer

  ''' <summary>
  ''' Printer RS-232 parity, data bits, stop bits and handshake.
  ''' </summary>
  Protected mParity As Parity = Parity.None
  Protected mDataBits As Integer = 8
  Protected mStopBits As StopBits = StopBits.One
  Protected mHandshake As Handshake = Handshake.None

  ''' <summary>
  ''' Printer Configuration file path.
  ''' </summary>
  Protected mConfig As ZebraConfig

  ''' <summary>
  ''' Printer ID.
  ''' </summary>
  Protected mHostId As ZebraComm.HostIdentificationRecord = Nothing

  ''' <summary>
  ''' Current control state.
  ''' </summary>
  Protected mCurrentState As CtrlState = CtrlState.Initializing

  ''' <summary>
  ''' Event queue.
  ''' </summary>
  Protected mEventQueue As BlockingQueue(Of CtrlEvent)

  ''' <summary>
  ''' Last response from the printer after requesting the Host Status.
  ''' </summary>
  Private mHostResp As String = Nothing

  ''' <summary>
  ''' Number of labels queued to be printed.
  ''' </summary>
  Private mCurrentQueueCount As Integer = 0

  ''' <summary>
  ''' Create a new Printer Controller.
  ''' </summary>
  ''' <param name="Config">Configuration file.</param>
  Public Sub New(ByVal Config As ZebraConfig)
    MyBase.New()

    ' The IP address takes precedence over the port name. If both are empty, neither field is set
    ' and mBaudRate stays 0.
    If (Not IsEmpty(Config.IPAddress)) Then
      mIPAddress = Config.IPAddress
      mPortName = Nothing
    ElseIf (Not IsEmpty(Config.PortName)) Then
      mIPAddress = Nothing
      mPortName = Config.PortName
      mBaudRate = Config.BaudRate
    End If

    mConfig = Config

    mEventQueue = New BlockingQueue(Of CtrlEvent)(100)
  End Sub

  ''' <summary>
  ''' Get the name of this manager.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "Printer Control"
    End Get
  End Property

  ''' <summary>
  ''' Get if the printer is available.
  ''' </summary>
  Public ReadOnly Property IsConnected As Boolean
    Get
      ' This is re-evaluated on every call from the ZebraComm state.
      If (mPrinter Is Nothing OrElse Not mPrinter.IsConnected) Then
        Return False
      End If

      Return True
    End Get
  End Property

  ''' <summary>
  ''' Get the printer IP/Port Address.
  ''' </summary>
  Public ReadOnly Property PrinterAddress As String
    Get
      If IsEmpty(mIPAddress) = False Then
        Return mIPAddress
      Else
        Return mPortName
      End If
    End Get
  End Property

  ''' <summary>
  ''' Get the printers dpm.
  ''' </summary>
  Public ReadOnly Property Printer_dpm As Integer
    Get
      ' Returns 0 when there is no printer or it has no current configuration.
      If (Me.mPrinter IsNot Nothing) AndAlso (Me.mPrinter.HostId IsNot Nothing) Then
        Return Me.mPrinter.HostId.Dpi
      Else
        Return 0
      End If
    End Get
  End Property

  ''' <summary>
  ''' Set the communication port.
  ''' </summary>
  ''' <param name="PortName">Communication port.</param>
  ''' <param name="BaudRate">Bit rate.</param>
  ''' <param name="Parity">Parity.</param>
  ''' <param name="DataBits">Number of bits.</param>
  ''' <param name="StopBits">Number of stop bits.</param>
  ''' <param name="Handshake">Comm handshake.</param>
  Public Function SetCommPort(ByVal PortName As String, ByVal BaudRate As Integer, ByVal Parity As Parity, ByVal DataBits As Integer, ByVal StopBits As StopBits, ByVal Handshake As Handshake) As Boolean
    mPortName = PortName
    mBaudRate = BaudRate
    mParity = Parity
    mDataBits = DataBits
    mStopBits = StopBits
    mHandshake = Handshake
    Return True
  End Function

  ''' <summary>
  ''' Set the communication port.
  ''' </summary>
  ''' <param name="PortName">Communication port.</param>
  ''' <param name="BaudRate">Bit rate.</param>
  Public Function SetCommPort(ByVal PortName As String, ByVal BaudRate As Integer) As Boolean
    Return SetCommPort(PortName, BaudRate, Parity.None, 8, StopBits.One, Handshake.None)
  End Function

  ''' <summary>
  ''' Set the communication port.
  ''' </summary>
  ''' <param name="PortName">Communication port.</param>
  Public Function SetCommPort(ByVal PortName As String) As Boolean
    Return SetCommPort(PortName, 9600, Parity.None, 8, StopBits.One, Handshake.None)
  End Function

  ''' <summary>
  ''' Returns True only when both the ID and the status were read. If the status read fails, hostId
  ''' is reset to Nothing so a partial result is not kept.
  ''' </summary>
  Private Function ReadHostResponse(ByVal p As ZebraComm, ByRef hostId As ZebraComm.HostIdentificationRecord, ByRef hostResp As String) As Boolean
    Dim bRetVal As Boolean

    bRetVal = False

    ' Connection could be closed!
    If (Not p.IsConnected) Then
      Return bRetVal
    End If

    ' Get the Host ID.
    If (p.GetHostId(hostId)) Then
      ' ... and the Host status.
      If (p.GetHostStatus(hostResp)) Then
        bRetVal = True
      Else
        hostId = Nothing
      End If
    End If

    Return bRetVal
  End Function

  ''' <summary>
  ''' Send a ZPL III Label Format.
  ''' </summary>
  ''' <param name="LabelFormat">ZPL3 Label Format to be sent to printer.</param>
  Public Sub SendLabelFormat(ByVal LabelFormat As String)

    ' This only queues the job and returns at once. The worker thread prints it and reports
    ' through LabelPrinted.
    mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.PrintLabel, LabelFormat))

  End Sub

  ''' <summary>
  ''' Get the current queue count.
  ''' </summary>
  ''' <returns>Number of labels to be printed.</returns>
  Public Function GetQueueCount() As Integer
    Return mCurrentQueueCount
  End Function

  ''' <summary>
  ''' Thread running the main Event Loop.
  ''' </summary>
  Protected Overrides Sub ThreadMain()
    ' The Select Case below relies on this order: WaitAny returns 0 for StopEvent and 1 for the
    ' queue's Available handle.
    Dim evTermination As WaitHandle() = {StopEvent, mEventQueue.Available}
    Dim bDone As Boolean
    Dim nEv As Integer

    bDone = False
    nEv = 1
    Do
      Try
        ' Check for a stop request.
        If (StopEvent.WaitOne(100, False)) Then
          bDone = True
          Continue Do
        End If

        ' This checks the live transport state of mPrinter, not mConnectionStatus, so a drop seen
        ' by ZebraComm leads to a reconnect on the next pass.
        If (Not IsConnected) Then
          ' Connect and initialize the printer.
          InitMain()
        Else
          ' Dispatch the pending events.
          While (Not mEventQueue.IsEmpty)
            DispatchOneEvent(mEventQueue.Dequeue())
          End While

          ' A zero timeout makes this a non-blocking check; it never waits here.
          nEv = WaitHandle.WaitAny(evTermination, 0, False)
          Select Case nEv
            ' Cases 0 and 1 only end this pass; the stop request is acted on by the WaitOne at the
            ' top of the loop, and new events by the drain loop.
            Case 0
              ' Stop requested.
            Case 1
              ' New event available.
            Case WaitHandle.WaitTimeout
              ' A failed identification query is treated as a lost printer. Dropping the
              ' connection makes IsConnected False, so the next pass goes through InitMain.
              If Not mPrinter.GetHostId(mHostId) Then
                ' printer disconnected.
                SetState(CtrlState.Idle)
                HandleConnectionLoss()
              End If
          End Select
        End If
      Catch e As Exception
        ' Exceptions do not end the thread; the loop goes on and retries on the next pass.
        SetState(CtrlState.Faulted)
        Logger.LogEvent(1, "Exception encountered by Printer Control thread: {0}", e.ToString())
      End Try
    Loop While (Not bDone)

    ' On exit, the connection is always dropped and ConnectionStatusChanged(False) is raised, even
    ' if it never connected.
    HandleConnectionLoss()
    SetState(CtrlState.Stopped)

  End Sub

  ''' <summary>
  ''' Dispatch the next event.
  ''' </summary>
  ''' <param name="NextEvent">Event.</param>
  Private Sub DispatchOneEvent(ByVal NextEvent As CtrlEvent)
    Select Case NextEvent.EventId
      Case CtrlEventId.PrintLabel
        SetState(CtrlState.PrintingLabel)

        ' Send the label format.
        Dim sErrorMessage As String = Nothing
        ' Data that is not a String becomes Nothing here.
        Dim bResult As Boolean = ProcessOnePrintJob(TryCast(NextEvent.Data, String), sErrorMessage)
        SetState(CtrlState.Idle)
        ' Raised once per print event, whether it succeeded or failed. Reply is Nothing when the
        ' send failed.
        RaiseEvent LabelPrinted(Me, bResult, sErrorMessage)

      Case CtrlEventId.PrinterError
        SetState(CtrlState.Faulted)
        HandlePrintingError(CBool(NextEvent.Data))
    End Select
  End Sub

  ''' <summary>
  ''' Set a new state. On change, it will raise a StatusChange event.
  ''' </summary>
  ''' <param name="NewState">New State.</param>
  Protected Sub SetState(ByVal NewState As CtrlState)
    ' The event fires only on a real change, but the field is always written.
    If (Not (mCurrentState = NewState)) Then
      ' Handlers run synchronously on the worker thread that calls SetState. Windows Forms
      ' handlers must marshal to the UI thread themselves.
      RaiseEvent StatusChange(Me, NewState)
    End If

    mCurrentState = NewState
  End Sub

  ''' <summary>
  ''' Connects and initializes the printer.
  ''' </summary>
  Private Sub InitMain()

    Call SetState(CtrlState.Initializing)

    ' Connect to the printer.
    Dim bConnected As Boolean = True
    If (Not IsEmpty(mIPAddress)) Then
      bConnected = ConnectNetwork(mIPAddress)
    ElseIf (Not IsEmpty(mPortName)) Then
      bConnected = ConnectNetwork(mPortName, mBaudRate)
    End If
    ' A failed connect waits 60000 ms (60 s) before the retry; a stop request ends the wait.
    If (Not bConnected) Then
      ' Connection failed.
      SetState(CtrlState.Faulted)
      ' Wait before retrying.
      StopEvent.WaitOne(RECONNECT_DELAY, False)
      Exit Sub
    End If

    ' Connection succeeded.
    If InitPrinter() Then
      mConnectionStatus = True

      RaiseEvent ConnectionStatusChanged(Me, True)

      SetState(CtrlState.Idle)
    Else
      HandleConnectionLoss()
    End If

  End Sub

  ''' <summary>
  ''' Connect through a netrwork IP Address and Port Number.
  ''' </summary>
  ''' <param name="IPAddress">Printer IP Address.</param>
  ''' <returns>True if success.</returns>
  Private Function ConnectNetwork(ByVal IPAddress As String) As Boolean
    ' The ZebraComm instance is created once and reused; the handler is attached only at creation.
    ' An existing instance is disconnected before it connects again.
    If (mPrinter Is Nothing) Then
      mPrinter = New ZebraComm()
      AddHandler mPrinter.ConnectionStatusChanged, New ZebraComm.ConnectionStatusChangedDelegate(AddressOf OnPrinterConnectionStatusChanged)
    Else
      mPrinter.Disconnect()
    End If

    Return mPrinter.ConnectEthernet(IPAddress, 9100)
  End Function

  ''' <summary>
  ''' Connect through a Comm Port.
  ''' </summary>
  ''' <param name="PortName">Comm port name.</param>
  ''' <param name="BaudRate">Comm port baud rate.</param>
  ''' <returns>True if success.</returns>
  Private Function ConnectNetwork(ByVal PortName As String, ByVal BaudRate As Integer) As Boolean
    If (mPrinter Is Nothing) Then
      mPrinter = New ZebraComm()
      AddHandler mPrinter.ConnectionStatusChanged, New ZebraComm.ConnectionStatusChangedDelegate(AddressOf OnPrinterConnectionStatusChanged)
    Else
      mPrinter.Disconnect()
    End If

    Return mPrinter.ConnectSerial(PortName, BaudRate, mParity, mDataBits, mStopBits, mHandshake)
  End Function

  ''' <summary>
  ''' Connection lost.
  ''' </summary>
  Private Sub HandleConnectionLoss()
    ' The event is raised before the flag is cleared, and it is raised even when there was no open
    ' connection.
    RaiseEvent ConnectionStatusChanged(Me, False)
    mConnectionStatus = False
    If (mPrinter IsNot Nothing) Then
      ' Kill the event handler and close the comm channel.
      RemoveHandler mPrinter.ConnectionStatusChanged, New ZebraComm.ConnectionStatusChangedDelegate(AddressOf OnPrinterConnectionStatusChanged)
      If (mPrinter.IsConnected) Then
        mPrinter.Disconnect()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Initialize the printer.
  ''' </summary>
  ''' <returns>True if success.</returns>
  Protected Function InitPrinter() As Boolean
    ' The string held in mConfig.PrinterFile is passed to Send unchanged.
    Return SendFormat(mConfig.PrinterFile)
  End Function

  Private Function SendFormat(ByVal Format As String) As Boolean
    Dim bRetVal As Boolean

    bRetVal = False
    Try

      ' When not connected, this returns False without sending. Exceptions are logged and also
      ' reported as False.
      bRetVal = IsConnected
      If bRetVal Then
        bRetVal = mPrinter.SendData(Format)
      End If

    Catch e As Exception
      Logger.LogEvent(1, "Exception caught in InitPrinter: {0}", e.ToString())
      bRetVal = False
    End Try

    Return bRetVal
  End Function

  ''' <summary>
  ''' Process a print request (send the ZPL3 label format).
  ''' </summary>
  ''' <param name="LabelFormat">ZPL3 label format.</param>
  ''' <param name="ErrorMessage">Error message.</param>
  ''' <returns>True if successful.</returns>
  Private Function ProcessOnePrintJob(ByVal LabelFormat As String, ByRef ErrorMessage As String) As Boolean
    ErrorMessage = Nothing

    If SendFormat(LabelFormat) Then
      ' True means only that the send succeeded. The response text is handed back as is and not
      ' inspected here.
      ErrorMessage = mPrinter.GetReply(PRINT_TIMEOUT)
      Return True
    End If

    Return False
  End Function

  ''' <summary>
  ''' Handle comm port loss.
  ''' </summary>
  ''' <param name="SuccessOrAbort">Operation status.</param>
  Private Sub HandlePrintingError(ByVal SuccessOrAbort As Boolean)
    ' For now eat the error and retry.
    If (SuccessOrAbort) Then
    Else
      HandleConnectionLoss()
    End If

    Logger.LogEvent(1, "Failed printing format to IP {0}. Retrying in {1} ms.", mIPAddress, If(SuccessOrAbort, "not ", ""))
  End Sub

  ''' <summary>
  ''' On connection status changed, report to observers.
  ''' </summary>
  ''' <param name="sender">Printer interface sender.</param>
  ''' <param name="IsConnected">Connection status.</param>
  Private Sub OnPrinterConnectionStatusChanged(ByVal sender As ZebraComm, ByVal IsConnected As Boolean)
    'OK, do nothing.
  End Sub

  ''' <summary>
  ''' Notify observers.
  ''' </summary>
  Private Sub UnderRunPrintQueue()
    RaiseEvent PrintQueueEmpty(Me)
  End Sub

  ''' <summary>
  ''' Stop handler.
  ''' </summary>
  Private Sub StopHandler()
  End Sub

End Class
