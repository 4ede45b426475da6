' Printer link settings: an IP address (TCP 9100) or a serial port, and the ZPL sent once at connect.
Public Class ZebraConfig
  Public IPAddress As String
  Public PortName As String
  Public BaudRate As Integer
  Public PrinterFile As String = ""

  Public Sub New(ByVal Address As String, ByVal BaudRate As Integer, ByVal IsNetworkAddress As Boolean)
    If IsNetworkAddress Then IPAddress = Address Else PortName = Address
    Me.BaudRate = BaudRate
  End Sub
End Class
