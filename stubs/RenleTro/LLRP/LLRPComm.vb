' Stands in for the maker's LLRP library: the link to the reader, as text lines (see stubs/reader/ReaderStandIn.vb for the protocol).
Imports System.Collections.Concurrent
Imports RenleTro.RFID.EPCglobal.TDS

Namespace RenleTro.RFID.EPCglobal.LLRP
    Public Class LLRPComm
        Public Const Port As Integer = 5084
        Public Event OnROAccessReportReceived(sender As LLRPComm, ROAccessReport As RO_ACCESS_REPORT)
        Public Event OnReaderEventNotification(sender As LLRPComm, ReaderEventNtfData As ReaderEventNotificationData)
        Public Event OnKeepAlive(sender As LLRPComm)
        Private mStream As IO.Stream, mWriter As IO.StreamWriter, mReplies As BlockingCollection(Of String)

        Public Shared Function CreateLLRPComm() As LLRPComm
            Return New LLRPComm
        End Function

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return mStream IsNot Nothing
            End Get
        End Property

        Public Function Connect(Address As String) As Boolean
            Try
                Return Open(New Net.Sockets.TcpClient(Address, Port).GetStream())
            Catch ex As Exception
                Logger.Log(Logger.LogLevel.Warning, "LLRP connect to {0}:{1} failed: {2}", Address, Port, ex.Message)
                Return False
            End Try
        End Function

        Public Function SerialConnect(PortName As String, BaudRate As Integer) As Boolean
            Try
                Dim sp As New IO.Ports.SerialPort(PortName, BaudRate)
                sp.Open()
                Return Open(sp.BaseStream)
            Catch ex As Exception
                Logger.Log(Logger.LogLevel.Warning, "LLRP connect to {0} failed: {1}", PortName, ex.Message)
                Return False
            End Try
        End Function

        Private Function Open(s As IO.Stream) As Boolean
            mStream = s
            mWriter = New IO.StreamWriter(s) With {.AutoFlush = True, .NewLine = vbLf}
            mReplies = New BlockingCollection(Of String)
            Dim t As New System.Threading.Thread(AddressOf ReadLoop) With {.IsBackground = True, .Name = "LLRP Rx"}
            t.Start(s)
            Return True
        End Function

        ' Replies go to the waiting request; REPORT and EVENT lines become events. Ends when the link closes.
        Private Sub ReadLoop(state As Object)
            Dim s As IO.Stream = DirectCast(state, IO.Stream), replies = mReplies
            Try
                Dim r As New IO.StreamReader(s)
                Do
                    Dim line As String = r.ReadLine()
                    If line Is Nothing Then Exit Do
                    If line.StartsWith("REPORT") Then
                        RaiseEvent OnROAccessReportReceived(Me, ParseReport(line))
                    ElseIf line.StartsWith("EVENT") Then
                        ' An EVENT line yields an empty ReaderEventNotificationData whatever
                        ' follows the word, whereas in LLRP a READER_EVENT_NOTIFICATION carries a
                        ' timestamp and the events that happened.
                        RaiseEvent OnReaderEventNotification(Me, New ReaderEventNotificationData)
                    Else
                        replies.Add(line)
                    End If
                Loop
            Catch ex As Exception
            End Try
            If mStream Is s Then Disconnect()
        End Sub

        Public Sub Disconnect()
            Dim s = System.Threading.Interlocked.Exchange(mStream, Nothing)
            If s IsNot Nothing Then s.Close()
        End Sub

        Public Sub Closing()
            Disconnect()
        End Sub

        ' Sends one request line; the reader's reply line ("OK ..." or "ERR code text"), or Nothing after 5 s or on a closed link.
        Private Function Request(ParamArray words() As Object) As String
            Dim reply As String = Nothing
            Try
                Do While mReplies.TryTake(reply) : Loop
                mWriter.WriteLine(String.Join(" ", words))
                If Not mReplies.TryTake(reply, 5000) Then reply = Nothing
            Catch ex As Exception
                reply = Nothing
            End Try
            Return reply
        End Function

        Private Function Ok(ParamArray words() As Object) As Boolean
            Dim reply As String = Request(words)
            Return reply IsNot Nothing AndAlso reply.StartsWith("OK")
        End Function

        ' The "key=value" pairs of an OK reply, or Nothing.
        Private Function Values(ParamArray words() As Object) As Dictionary(Of String, String)
            Dim reply As String = Request(words)
            If reply Is Nothing OrElse Not reply.StartsWith("OK") Then Return Nothing
            Return reply.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Skip(1).Select(Function(w) w.Split({"="c}, 2)).ToDictionary(Function(kv) kv(0), Function(kv) kv(1))
        End Function

        ' Sends a message by its LLRP name (SET_READER_CONFIG with each antenna's power and sensitivity indexes); rsp is its
        ' *_RESPONSE on OK, err an ERROR_MESSAGE on ERR, both Nothing on no reply.
        Public Sub SendMessage(Of T As Message)(Msg As Message, ByRef rsp As T, ByRef err As ERROR_MESSAGE)
            Dim words As New List(Of Object) From {Msg.GetType().Name}
            ' Of a SET_READER_CONFIG only each AntennaConfiguration's power and sensitivity
            ' indexes are sent; ResetToFactoryDefault, event notification settings and inventory
            ' command settings, all part of that message in LLRP, are dropped.
            If TypeOf Msg Is SET_READER_CONFIG Then words.AddRange(DirectCast(Msg, SET_READER_CONFIG).SubParameters.OfType(Of AntennaConfiguration)().Select(
                Function(a) String.Format("antenna={0} power={1} sensitivity={2}", a.AntennaID, a.RFTransmitter.TransmitPower, a.RFReceiver.ReceiverSensitivity)))
            Dim reply As String = Request(words.ToArray())
            If reply Is Nothing Then Return
            Dim w() As String = reply.Split({" "c}, 3)
            Dim status As New LLRPStatus With {.StatusCode = CType(If(w(0) = "OK", 0, CInt(w(1))), StatusCode), .ErrorDescription = If(w.Length > 2, w(2), "")}
            If w(0) = "OK" Then
                rsp = CType(Activator.CreateInstance(Msg.GetType().Assembly.GetType(Msg.GetType().FullName & "_RESPONSE")), T)
                rsp.LLRPStatus = status
            Else
                err = New ERROR_MESSAGE With {.LLRPStatus = status}
            End If
        End Sub

        ' Answers with the reader's Identification (its MAC address).
        Public Function GetReaderConfig(RequestedData As GetReaderConfigRequestedData, ByRef Params As List(Of Parameter), AntennaID As UShort, GPIPortNum As UShort, GPOPortNum As UShort) As Boolean
            ' Whatever RequestedData asks for, only an Identification comes back and the GPI and
            ' GPO port numbers go unused; an LLRP reader asked for All also returns antenna, RF
            ' and reporting settings.
            Dim v = Values("GET_READER_CONFIG", RequestedData, AntennaID)
            If v Is Nothing Then Return False
            Dim mac() As Byte = Enumerable.Range(0, v("id").Length \ 2).Select(Function(i) Convert.ToByte(v("id").Substring(2 * i, 2), 16)).ToArray()
            Params = New List(Of Parameter) From {New Identification With {.IDType = IdentificationType.MACAddress, .ReaderID = mac}}
            Return True
        End Function

        ' Answers with GeneralDeviceCapabilities (holding the sensitivity table) and RegulatoryCapabilities/UHFBandCapabilities (holding the power table).
        Public Function GetReaderCapabilities(RequestedData As GetReaderCapabilitiesRequestedData, ByRef Params As List(Of Parameter)) As Boolean
            ' An LLRP reader asked for All capabilities also returns LLRPCapabilities and
            ' C1G2LLRPCapabilities, which this stub never builds.
            Dim v = Values("GET_READER_CAPABILITIES", RequestedData)
            If v Is Nothing Then Return False
            Dim gdc As New GeneralDeviceCapabilities With {.DeviceManufacturerName = CUInt(v("maker")), .ModelName = CUInt(v("model")), .ReaderFirmwareVersion = v("firmware"), .MaxNumberOfAntennaSupported = CUShort(v("antennas"))}
            Dim band As New UHFBandCapabilities, reg As New RegulatoryCapabilities
            Dim sens() As String = v("sensitivity").Split(","c), power() As String = v("power").Split(","c)
            For i = 0 To sens.Length - 1
                gdc.SubParameters.Add(New ReceiveSensitivityTableEntry With {.Index = CUShort(i + 1), .ReceiveSensitivityValue = CShort(sens(i))})
            Next
            For i = 0 To power.Length - 1
                band.SubParameters.Add(New TransmitPowerLevelTableEntry With {.Index = CUShort(i + 1), .TransmitPowerValue = CShort(power(i))})
            Next
            reg.SubParameters.Add(band)
            Params = New List(Of Parameter) From {gdc, reg}
            Return True
        End Function

        ' A keep-alive round trip; False when the reader does not answer.
        Public Function DoWork(Timeout_ms As Integer, EventType As UShort) As Boolean
            ' Here the keep-alive starts from this side; in LLRP the reader sends KEEPALIVE at its
            ' own interval and the client answers with KEEPALIVE_ACK.
            If Not Ok("KEEPALIVE") Then Return False
            RaiseEvent OnKeepAlive(Me)
            Return True
        End Function

        Public Function ResetDevice(MessageID As UInteger) As Boolean
            Return Ok("RESET")
        End Function

        ' The start trigger and the stop duration (0 = none) go to the reader.
        Public Function AddROSpec(Spec As ROSpec) As Boolean
            ' Only the start trigger type and stop duration are sent; the priority, the AISpecs
            ' with their antennas and stop triggers, the inventory parameter specs and the
            ' ROReportSpec are not, though LLRP's ADD_ROSPEC carries them.
            Dim b As ROBoundarySpec = Spec.SubParameters.OfType(Of ROBoundarySpec)().First()
            Return Ok("ADD_ROSPEC", Spec.ROSpecID, CInt(b.ROSpecStartTrigger.ROSpecStartTriggerType),
                      If(b.ROSpecStopTrigger.ROSpecStopTriggerType = ROSpecStopTriggerType.Duration, b.ROSpecStopTrigger.DurationTriggerValue, 0UI))
        End Function

        ' For these, ID 0 means every spec.
        Public Function EnableROSpec(ROSpecID As UInteger) As Boolean
            Return Ok("ENABLE_ROSPEC", ROSpecID)
        End Function
        Public Function StartROSpec(Optional ROSpecID As UInteger = 0) As Boolean
            Return Ok("START_ROSPEC", ROSpecID)
        End Function
        Public Function DeleteROSpec(ROSpecID As UInteger) As Boolean
            Return Ok("DELETE_ROSPEC", ROSpecID)
        End Function
        Public Function DeleteAllROSPECs() As Boolean
            Return DeleteROSpec(0)
        End Function
        Public Function EnableAccessSpec(AccessSpecID As UInteger) As Boolean
            Return Ok("ENABLE_ACCESSSPEC", AccessSpecID)
        End Function
        Public Function DeleteAccessSpec(AccessSpecID As UInteger) As Boolean
            Return Ok("DELETE_ACCESSSPEC", AccessSpecID)
        End Function

        ' Sends the operation count, the EPC of the first target tag that has one ("*" for any tag) and the write and kill operations.
        Public Function AddAccessSpec(Spec As AccessSpec) As Boolean
            ' Read operations, access passwords and the target tag's memory bank, pointer and mask
            ' are not sent, and a C1G2BlockWrite goes out as an ordinary W entry; in LLRP the
            ' target matches by masking tag memory and block write is an operation of its own.
            Dim all As List(Of Parameter) = Flatten(Spec).ToList()
            Dim target As C1G2TargetTag = all.OfType(Of C1G2TargetTag)().FirstOrDefault(Function(t) t.TagData IsNot Nothing)
            Dim words As New List(Of Object) From {"ADD_ACCESSSPEC", Spec.AccessSpecID, Spec.ROSpecID, Spec.AntennaID,
                all.OfType(Of AccessSpecStopTrigger)().Select(Function(t) t.OperationCountValue).FirstOrDefault(), If(target Is Nothing, "*", target.TagData.ToString())}
            For Each p In all
                If TypeOf p Is C1G2Write Then
                    Dim w As C1G2Write = DirectCast(p, C1G2Write)
                    words.Add(String.Format("W:{0}:{1}:{2}:{3}", w.OpSpecID, CInt(w.MB), w.WordPointer, String.Join(",", w.WriteData.Select(Function(x) x.ToString("X4")))))
                ElseIf TypeOf p Is C1G2Kill Then
                    words.Add(String.Format("K:{0}:{1}", DirectCast(p, C1G2Kill).OpSpecID, DirectCast(p, C1G2Kill).KillPassword))
                End If
            Next
            Return Ok(words.ToArray())
        End Function

        Private Function Flatten(p As Parameter) As IEnumerable(Of Parameter)
            Return {p}.Concat(p.SubParameters.SelectMany(AddressOf Flatten))
        End Function

        ' "REPORT epc,antenna[,accessSpecId,W:opSpecId:result:words|K:opSpecId:result...] ..."
        Private Function ParseReport(Line As String) As RO_ACCESS_REPORT
            Dim report As New RO_ACCESS_REPORT
            For Each entry In Line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Skip(1)
                Dim f() As String = entry.Split(","c)
                Dim tag As New TagReportData With {.EPC = EPCEncoding.fromHex(f(0)), .AntennaID = CUShort(f(1)), .AccessSpecID = If(f.Length > 2, CUInt(f(2)), 0UI)}
                For Each op In f.Skip(3).Select(Function(x) x.Split(":"c))
                    If op(0) = "W" Then
                        tag.AccessCommandOpSpecResult.Add(New C1G2WriteOpSpecResult With {.OpSpecID = CUShort(op(1)), .Result = CType(CInt(op(2)), C1G2WriteOpSpecResult.Results), .NumWordsWritten = CUShort(op(3))})
                    Else
                        tag.AccessCommandOpSpecResult.Add(New C1G2KillOpSpecResult With {.OpSpecID = CUShort(op(1)), .Result = CType(CInt(op(2)), C1G2KillOpSpecResult.Results)})
                    End If
                Next
                report.TagReportData.Add(tag)
            Next
            Return report
        End Function
    End Class
End Namespace
