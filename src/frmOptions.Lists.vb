Imports System.IO.Ports

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The largest minute difference that ValidateInputs allows between two shift start pickers.
    ''' </summary>
    Private Const TEMP_TIME_LIMIT As Integer = 30

    ''' <summary>
    ''' Fills the lists the settings are picked from; the bound values follow in SetupValidation.
    ''' </summary>
    Private Sub LoadOptions()
        LoadPrinters()
    End Sub

    ''' <summary>
    ''' Binds the controls to the current settings through the validator made just before.
    ''' </summary>
    Private Sub SetupValidation()
        OpenBoundObjects()
    End Sub

    ''' <summary>
    ''' The serial ports the Zebra printer can be on.
    ''' </summary>
    Private Shared Function GetAvailablePrinters() As String()
        Return SerialPort.GetPortNames()
    End Function

    ''' <summary>
    ''' Orders port names by their text and then by the number they end with, so COM2 comes before
    ''' COM10.
    ''' </summary>
    Private Class PrinterNameComparer
        Implements IComparer(Of String)

        Public Function Compare(ByVal x As String, ByVal y As String) As Integer Implements IComparer(Of String).Compare
            Dim xStem As String = x.TrimEnd("0123456789".ToCharArray())
            Dim yStem As String = y.TrimEnd("0123456789".ToCharArray())
            If xStem <> yStem OrElse xStem.Length = x.Length OrElse yStem.Length = y.Length Then Return String.Compare(x, y, StringComparison.OrdinalIgnoreCase)
            Return Long.Parse(x.Substring(xStem.Length)).CompareTo(Long.Parse(y.Substring(yStem.Length)))
        End Function
    End Class

End Class
