' Manages the LLRP reader link for LLRPControl: it opens and closes the connection, wires up and
' removes event handlers, and brings the reader into a reading state. InitDevice runs a fixed
' chain of steps, and each step runs only if every earlier one succeeded. The chain ends by
' starting the ROSPEC. The identification and capability queries fill shared fields (mId, name
' codes, firmware, antenna count, power and sensitivity tables) that later steps read.
' ConnectReader must run first, because every step goes through mLLRPComm.
Imports RenleTro
Imports RenleTro.Threading
Imports RenleTro.RFID.EPCglobal.LLRP
Imports RenleTro.RFID.Impinj.LLRP
Imports RenleTro.CabineTRACK.Lordezo
Imports RenleTro.CabineTRACK.CALVENEX
Partial Public Class LLRPControl
    Inherits RenleTro.Threading.ThreadManager

    ''' <summary>
    ''' Handlers are attached only when the communication object is first created, so calling this
    ''' again does not subscribe them twice. A reused link is closed before Connect, and the result
    ''' of Connect is returned.
    ''' </summary>
    Private Function ConnectReader(ByVal pXmlConfig As String) As Boolean
        '--Connect to LLRP reader
        If mLLRPComm Is Nothing Then
            mLLRPComm = LLRPComm.CreateLLRPComm()
            AddHandler mLLRPComm.OnROAccessReportReceived, AddressOf mLLRPComm_OnROAccessReportReceived
            AddHandler mLLRPComm.OnReaderEventNotification, AddressOf mLLRPComm_OnReaderEventNotification
            AddHandler mLLRPComm.OnKeepAlive, AddressOf mLLRPComm_OnKeepAlive
        Else
            mLLRPComm.Closing()
        End If

        Return mLLRPComm.Connect(pXmlConfig)

    End Function

    Private Sub DisconnectReader()

        ' The status event is raised before any teardown, with the Debugging.EnableDummyLLRP value
        ' rather than a fixed False.
        RaiseEvent ConnectionStatusChanged(Debugging.EnableDummyLLRP)

        If Not mLLRPComm Is Nothing Then

            ' Handlers are removed before closing so that no report or keep-alive arrives at this
            ' object during or after the close.
            RemoveHandler mLLRPComm.OnROAccessReportReceived, AddressOf mLLRPComm_OnROAccessReportReceived
            RemoveHandler mLLRPComm.OnReaderEventNotification, AddressOf mLLRPComm_OnReaderEventNotification
            RemoveHandler mLLRPComm.OnKeepAlive, AddressOf mLLRPComm_OnKeepAlive
            If mLLRPComm.IsConnected Then
                Me.Terminated()
                mLLRPComm.Closing()
            End If
            ' Clearing the field makes the next ConnectReader create a new instance and subscribe
            ' its handlers again.
            mLLRPComm = Nothing
        End If
    End Sub

    Protected Function InitDevice() As Boolean
        ' This settings value is only a starting point, because GetReaderCapabilities later
        ' overwrites mNumAntennas with the reader's own maximum.
        Me.mNumAntennas = mSet.Antennas
        'clear antenna settings
        Me.mAntennaControlList.Clear()


        Dim ok As Boolean = Me.GetReaderIdentification()

        If ok Then ok = Me.GetReaderCapabilities()

        If ok Then ok = Me.EnableImpinjExtensions()

        ' Transmit power is set only when the reader reported at least one power-table entry per
        ' antenna. Otherwise the step is skipped and counts as success. For example, 4 antennas
        ' with 91 entries runs NET_SET_RF_TRANSMIT, while 4 antennas with 2 entries skips it.
        If ok Then ok = (If((Me.mNumAntennas <= Me.mTxPowerList.Count), NET_SET_RF_TRANSMIT(), True))

        If ok Then ok = Me.NET_GET_ALL_READER_CONFIG()

        If ok Then ok = Me.NET_ADD_ROSPEC()

        If ok Then ok = Me.mLLRPComm.StartROSPEC()


        Return ok
    End Function

    Protected Function ResetDevice() As Boolean
        Dim ok As Boolean = Me.mLLRPComm.DeleteAllROSPECs()
        ' The device reset is attempted only after all ROSPECs were deleted successfully.
        If ok Then ok = Me.mLLRPComm.ResetDevice(CUInt(&HFFFFFFFEL))

        Return ok
    End Function

    ''' <summary>
    ''' Returns True only when the reply is an IMPINJ_ENABLE_EXTENSIONS_RESPONSE with status
    ''' M_Success. A reply of any other type yields False without a log entry.
    ''' </summary>
    Protected Function EnableImpinjExtensions() As Boolean
        '--Enable Impinj Extensions For Serial Reader
        Dim req As New IMPINJ_ENABLE_EXTENSIONS(1UI)
        Dim rsp As Message = Nothing
        Dim err As ERROR_MESSAGE = Nothing
        Me.mLLRPComm.SendMessage(req, rsp, err)

        Dim ok As Boolean = (1 = 0)
        If Not rsp Is Nothing Then
            Dim lInfoResponse As IMPINJ_ENABLE_EXTENSIONS_RESPONSE = _
                TryCast(rsp, IMPINJ_ENABLE_EXTENSIONS_RESPONSE)
            If Not lInfoResponse Is Nothing Then
                If Not (lInfoResponse.LLRPStatus.StatusCode = StatusCode.M_Success) Then
                    Logger.WriteToLogQueue(Logger.LogLevel.Warning, _
                        "Impinj - Enable Extensions failure: {0}", _
                        lInfoResponse.LLRPStatus)
                Else
                    ok = True
                End If
            End If
        ElseIf Not err Is Nothing Then
            ' The status code is logged twice, once by name and once as a two-digit hex number.
            Logger.WriteToLogQueue(Logger.LogLevel.Warning, "error sending message {0} (x{1:X2}):" & vbCrLf & "{2}", err.LLRPStatus.StatusCode, CInt(CUShort(err.LLRPStatus.StatusCode)), err.LLRPStatus.ErrorDescription)
        Else
            Logger.WriteToLogQueue(Logger.LogLevel.Warning, "no response to message (time-out)")
        End If
        Return ok
    End Function

    Protected Function GetReaderIdentification() As Boolean
            '--Get reader ID
            Dim params As List(Of Parameter) = Nothing
            ' Succeeds whenever the config request succeeds, even if no Identification parameter
            ' comes back, in which case mId keeps its previous value.
            If Me.mLLRPComm.GetReaderConfig( _
                    GetReaderConfigRequestedData.Identification, params, _
                    0US, 0US, 0US) Then
                For Each pam As Parameter In params
                    Dim id As Identification
                    Select Case pam.Type
                        Case Identification.TypeNum
                            id = CType(pam, Identification)
                            Select Case id.IDType
                                Case IdentificationType.MACAddress
                                    Me.mId = id.ReaderID.AsString()

                                Case IdentificationType.EPC
                                    ' The bit length passed is the byte length times 8, so a
                                    ' 12-byte ReaderID is read as a 96-bit GID.
                                    Me.mId = EPCglobal.GetReadableGID(id.ReaderID.AsString(), id.ReaderID.Length * 8)
                                Case Else
                                    Me.mId = id.ReaderID.AsString()
                            End Select
                            '--Can't break from a Select Case withing a For ... Next so use 'continue'
                            Continue For
                    End Select

                Next

                Return True
            Else
                Logger.WriteToLogQueue(Logger.LogLevel.Warning, "Get Reader Identification Failed")

            End If

            Return False
    End Function

    Protected Function GetReaderCapabilities() As Boolean
        ' Both tables are emptied first so that a repeated query replaces the entries instead of
        ' adding to them.
        Me.mTxPowerList.Clear()
        Me.mRxSensitivityList.Clear()
        Dim params As List(Of Parameter) = Nothing
        If Me.mLLRPComm.GetReaderCapabilities( _
            GetReaderCapabilitiesRequestedData.All, params) Then

            For Each pam As Parameter In params
                Select Case pam.Type
                    Case GeneralDeviceCapabilities.TypeNum
                        Dim gdc As GeneralDeviceCapabilities = _
                            CType(pam, GeneralDeviceCapabilities)
                        Me.mMfrNameCode = gdc.DeviceManufacturerName
                        Me.mModelNameCode = gdc.ModelName
                        Me.mFirmwareVersion = gdc.ReaderFirmwareVersion
                        ' MaxNumberOfAntennaSupported is capped at Integer.MaxValue before CInt,
                        ' so a large unsigned value cannot overflow the conversion.
                        Me.mNumAntennas = CInt(Math.Min(gdc.MaxNumberOfAntennaSupported, Integer.MaxValue))

                        For Each gdcPam As Parameter In gdc.SubParameters
                            Select Case gdcPam.Type
                                Case ReceiveSensitivityTableEntry.TypeNum
                                    Dim rst As ReceiveSensitivityTableEntry = _
                                        CType(gdcPam, ReceiveSensitivityTableEntry)
                                    ' Sensitivity entries are keyed by their table index, and only
                                    ' entries nested inside GeneralDeviceCapabilities are read.
                                    Me.mRxSensitivityList.Add(rst.Index, rst.ReceiveSensitivityValue)
                            End Select
                        Next

                    Case RegulatoryCapabilities.TypeNum
                        Dim rc As RegulatoryCapabilities = _
                            CType(pam, RegulatoryCapabilities)

                        For Each rcPam As Parameter In rc.SubParameters
                            Select Case rcPam.Type
                                Case UHFBandCapabilities.TypeNum
                                    Dim bc As UHFBandCapabilities = _
                                        CType(rcPam, UHFBandCapabilities)

                                    ' Power levels are collected only from UHFBandCapabilities
                                    ' nested under RegulatoryCapabilities, and each is keyed by
                                    ' its table index.
                                    For Each bcPam As Parameter In bc.SubParameters
                                        Select Case bcPam.Type
                                            Case TransmitPowerLevelTableEntry.TypeNum
                                                Dim ptle As TransmitPowerLevelTableEntry = _
                                                    CType(bcPam, TransmitPowerLevelTableEntry)
                                                Me.mTxPowerList.Add(ptle.Index, ptle.TransmitPowerValue)

                                        End Select
                                    Next
                            End Select
                        Next
                End Select
            Next

            Return True
        Else
            Logger.WriteToLogQueue(Logger.LogLevel.Warning, "Get Reader Capabilities Failed")
        End If

        Return False
    End Function


End Class
