' Options form methods that ping a typed IP address and report the result in a message box, colour
' a checkbox green or red by its checked state, and fill a file-path text box from a browse
' dialog.
Imports System.Net
Imports System.Net.NetworkInformation

Partial Public Class frmOptions
   Inherits System.Windows.Forms.Form

#Region "ping"
   Private Sub TestPingHost(ByVal PIP As String)
      Try
         Using Ping As New Ping
         ' IPAddress.Parse throws on text that is not an IP address, which lands in the Catch
         ' below; the timeout is 9524 ms.
         Dim Reply As PingReply = Ping.Send(IPAddress.Parse(PIP), 9524)

         ' Any non-success status, such as a timeout, shows the failure box.
         If CInt(Reply.Status) = NetworkInformation.IPStatus.Success Then
            Dim Result As System.Windows.Forms.DialogResult = MessageBox.Show("We have connected to IP: " & PIP, "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
         Else
            Dim Result As System.Windows.Forms.DialogResult = MessageBox.Show("We did not connect to IP: " & PIP, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
         End If
         End Using
      Catch ex As Exception
         Dim Result As System.Windows.Forms.DialogResult = MessageBox.Show(ex.Message, "TestConnection:", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
      End Try

   End Sub
#End Region

   Private Sub OnOptionsLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)
   End Sub

   '******************************************************************************************************************************
   Private Sub OnCheckBoxChanged(ByVal sender As Object, ByVal e As System.EventArgs)
      ' A sender that is not a CheckBox raises an InvalidCastException here.
      Dim cb As CheckBox = CType(sender, CheckBox)

      If cb.Checked Then
         cb.BackColor = Color.Green
      Else
         cb.BackColor = Color.Red
      End If
   End Sub

   Private Sub OnBrowseClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
      With _ofdItemNumbersDialog
         ' Seeding the dialog with the current path and writing back only on OK leaves the text
         ' box unchanged on cancel.
         .FileName = _fileLocationTextBox.Text
         If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            _fileLocationTextBox.Text = .FileName
         End If
      End With
   End Sub
End Class
