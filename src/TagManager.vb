' Issues sequential tag identifiers that combine fixed plant settings with a shift start, a shift
' number and a serial number within that shift. The last issued shift start, shift number and
' serial are kept in protected fields, restored from application settings at construction and
' written back after each issue. PeekNextTag and GetNextTag both go through GetNextTagId and
' Build, which work out the next values without changing the fields. Only GetNextTag stores and
' saves them, so repeated peeks return the same tag until one is taken. Shift boundaries come from
' the ShiftManager passed to the constructor.
Imports RenleTro.CabineTRACK
Public Class TagManager
#Region "Protected variables"
    Protected mShiftMgr As ShiftManager
    Protected mFilterValue As CALVENEX.CALVENEX96.FilterValues
    Protected mProcCode As CALVENEX.CALVENEX96.ProcessCodes
    Protected mItemNumber As String
    Protected mMfrCode As Byte
    Protected mPlantCode As Byte
    Protected mStationId As Byte

    Protected mLastStartShiftDateTime As DateTime
    Protected mLastShiftNum As Integer
    ''' <summary>
    ''' Serial of the last issued tag. It starts again from zero when a new shift begins.
    ''' </summary>
    Protected mLastSerialNumber As UInt16
#End Region
#Region "Constructors"
    Public Sub New(ByVal ShiftMgr As ShiftManager)
        mShiftMgr = ShiftMgr

        mFilterValue = CType(My.Settings.CALVENEX96_FilterValue, CALVENEX.CALVENEX96.FilterValues)
        mProcCode = CALVENEX.CALVENEX96.ProcessCodes.NoneSpecified
        mItemNumber = "0000000000000 "
        mMfrCode = My.Settings.CALVENEX96_MfrCode
        mPlantCode = My.Settings.CALVENEX96_PlantCode
        mStationId = My.Settings.CALVENEX96_StationId

        ' Restoring the persisted values lets numbering carry on across restarts instead of
        ' repeating serials already used.
        mLastStartShiftDateTime = My.Settings.LastStartShiftDateTime
        mLastShiftNum = My.Settings.LastShiftNum
        mLastSerialNumber = My.Settings.LastSerialNumber
    End Sub
#End Region
#Region "Public Properties"
    Public Property ItemNumber() As String
        Get
            Return mItemNumber
        End Get
        Set(ByVal value As String)
            mItemNumber = value
        End Set
    End Property

    Public Property ProcessCode() As Byte
        Get
            Return CByte(mProcCode)
        End Get
        Set(ByVal value As Byte)
            mProcCode = CType(value, CALVENEX.CALVENEX96.ProcessCodes)
        End Set
    End Property

    Public ReadOnly Property SerialNumberLimitReached() As Boolean
        Get
            ' Once this is true, the next Build in the same shift throws. A new shift resets the
            ' serial, so the limit no longer applies.
            Return mLastSerialNumber = CALVENEX.CALVENEX96.SerialNumberMaxValue
        End Get
    End Property
#End Region
#Region "Methods"
    Public Function PeekNextTag() As CALVENEX.CALVENEX96
        Return GetNextTagId(False)
    End Function

    Public Function GetNextTag() As CALVENEX.CALVENEX96
        Return GetNextTagId(True)
    End Function

    ''' <summary>
    ''' When Advance is False, the computed values are thrown away and the stored state stays as it
    ''' was.
    ''' </summary>
    Protected Function GetNextTagId(ByVal Advance As Boolean) As CALVENEX.CALVENEX96
        Try
            Dim dt As DateTime = mLastStartShiftDateTime
            Dim sn As Integer = mLastShiftNum
            Dim ss As UInt16 = mLastSerialNumber

            Dim oTagId As CALVENEX.CALVENEX96 = Build(dt, sn, ss)

            ' The in-memory fields and the settings are updated together and saved at once, so a
            ' restart cannot issue the same serial again.
            If Advance AndAlso oTagId IsNot Nothing Then
                mLastStartShiftDateTime = dt
                My.Settings.LastStartShiftDateTime = mLastStartShiftDateTime

                mLastShiftNum = sn
                My.Settings.LastShiftNum = mLastShiftNum

                mLastSerialNumber = ss
                My.Settings.LastSerialNumber = mLastSerialNumber

                My.Settings.Save()
            End If

            Return oTagId
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The ByRef parameters pass the computed shift start, shift number and serial back to
    ''' GetNextTagId. Build itself leaves the fields unchanged.
    ''' </summary>
    Protected Function Build(Optional ByRef CurStartShiftDateTime As DateTime = Nothing, _
                             Optional ByRef CurShiftNum As Integer = -1, _
                             Optional ByRef CurSerialNumber As UInt16 = UInt16.MaxValue) As CALVENEX.CALVENEX96
        Dim dtNow As DateTime = DateTime.Now

        CurStartShiftDateTime = mLastStartShiftDateTime
        CurShiftNum = mLastShiftNum
        CurSerialNumber = mLastSerialNumber
        ' If the last serial was 41 and the shift has not changed, the new serial is 42. If the
        ' shift has changed, the serial resets to 0 and is then incremented, so the first tag of
        ' each shift gets serial 1.
        If IsPastCurrentShift(dtNow, CurStartShiftDateTime) Then
            mShiftMgr.GetCurrentStartShiftDateTimeAndShift(dtNow, CurStartShiftDateTime, CurShiftNum)
            CurSerialNumber = 0
        End If

        If CurSerialNumber = CALVENEX.CALVENEX96.SerialNumberMaxValue Then
            Throw New ApplicationException("Maximum number of tags for a shift reached.  CabineTRACK Shift Processing needs to be run for the current Plant.")
        Else
            CurSerialNumber += 1I
        End If

        Dim oTagId As CALVENEX.CALVENEX96
        ' CByte throws OverflowException if the shift number is outside 0 to 255.
        oTagId = New CALVENEX.CALVENEX96(mFilterValue, mProcCode, mItemNumber, mMfrCode, _
                               mPlantCode, mStationId, ShiftDate.ToUInt32(CurStartShiftDateTime), _
                               CByte(CurShiftNum), CurSerialNumber)

        Return oTagId
    End Function

    Protected Function IsPastCurrentShift(ByVal CheckDateTime As DateTime, _
                                          ByVal CurStartShiftDateTime As DateTime) As Boolean
        Dim tmpStartDateTime As DateTime
        mShiftMgr.GetCurrentStartShiftDateTimeAndShift(CheckDateTime, tmpStartDateTime)

        ' A shift start earlier than the stored one means the check time is before the last issued
        ' shift. That is treated as an error rather than issuing a tag for an older shift.
        If tmpStartDateTime.CompareTo(CurStartShiftDateTime) < 0 Then
            Dim tmpShiftDateTime As DateTime
            mShiftMgr.GetCurrentStartShiftDateTimeAndShift(CheckDateTime, tmpShiftDateTime)
            Dim errMsg As String
            errMsg = String.Format("The new date ProcStartShiftDateTime, {0}, is less than the current shift Start, {1}, with shift, {2}", tmpStartDateTime, CurStartShiftDateTime, tmpShiftDateTime)
            Throw New ApplicationException(errMsg)
        End If

        ' Returns True only when the shift containing CheckDateTime starts strictly after the
        ' stored start. An equal start means the same shift.
        Return tmpStartDateTime.CompareTo(CurStartShiftDateTime) > 0
    End Function
#End Region
End Class
