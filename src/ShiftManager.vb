Imports System.Timers

''' <summary>
''' Manages and detects factory shift changes.
''' </summary>
Public Class ShiftManager
    Public Class ShiftInfo
        Public StartTime As TimeSpan
        Public ShiftNum As Integer

        Sub New(ByVal StartTime As TimeSpan, ByVal ShiftNum As Integer)
            Me.StartTime = StartTime
            Me.ShiftNum = ShiftNum
        End Sub
    End Class
    Protected mShiftInfoTable As New List(Of ShiftInfo)

    Public Delegate Sub OnShiftChangeDelegate(ByVal ShiftMgr As ShiftManager)
    Public Event OnShiftChange As OnShiftChangeDelegate


    Public ReadOnly Property NumberOfShifts() As Integer
        Get
            Return mShiftInfoTable.Count
        End Get
    End Property

    Protected mCurrentStartShiftDateTime As Date
    Public ReadOnly Property CurrentStartShiftDateTime() As Date
        Get
            Return mCurrentStartShiftDateTime
        End Get
    End Property

    Protected mCurrentShiftNum As Integer
    Public ReadOnly Property CurrentShiftNum() As Integer
        Get
            Return mCurrentShiftNum
        End Get
    End Property
    Protected mNextStartShiftDateTime As Date

    Protected mShiftCheckTimer As New System.Timers.Timer
    Sub New()
        mShiftCheckTimer.Enabled = True
        mShiftCheckTimer.Interval = 1000

        AddHandler mShiftCheckTimer.Elapsed, AddressOf ShiftCheckTimer_Elapsed

    End Sub

    Sub New(ByVal StartTime1st As TimeSpan, ByVal StartTime2nd As TimeSpan, ByVal StartTime3rd As TimeSpan)
        Me.New()
        Set3Shifts(StartTime1st, StartTime2nd, StartTime3rd)
    End Sub
    Public Sub Set3Shifts(ByVal StartTime1st As TimeSpan, ByVal StartTime2nd As TimeSpan, ByVal StartTime3rd As TimeSpan)
        ' Stops the timer so a tick cannot read the table while it is partly rebuilt.
        mShiftCheckTimer.Enabled = False
        SyncLock mShiftInfoTable
            ClearShifts()
            AddShift(StartTime1st, 1)
            AddShift(StartTime2nd, 2)
            AddShift(StartTime3rd, 3)
            UpdateCurrentAndNextShiftTimes()
        End SyncLock
        mShiftCheckTimer.Enabled = True
    End Sub

    Public Sub GetCurrentStartShiftDateTimeAndShift(ByVal AtDateTime As Date,
                                        ByRef StartShiftDateTime As Date,
                                        Optional ByRef ShiftNum As Integer = 0)

        Dim StartOffsetSec As Int32
        Dim ShiftIndex As Int32

        ShiftIndex = GetShiftInfoIndex(AtDateTime)
        StartOffsetSec = 0
        ' A start later than the time of day means the wrapped-around shift began yesterday. With
        ' starts 06:00, 14:00 and 22:00, at 03:00 the 22:00 shift is current and started the
        ' previous day at 22:00.
        If mShiftInfoTable(ShiftIndex).StartTime > AtDateTime.TimeOfDay Then
            StartOffsetSec = -86400
        End If
        StartShiftDateTime = AtDateTime.Date.AddSeconds(StartOffsetSec) + mShiftInfoTable(ShiftIndex).StartTime
        ShiftNum = mShiftInfoTable(ShiftIndex).ShiftNum
    End Sub

    Public Sub GetNextStartShiftDateTimeAndShift(ByVal AtDateTime As Date,
                                            ByRef StartShiftDateTime As Date,
                                            ByRef ShiftNum As Integer)

        Dim StartOffsetSec As Int32
        Dim ShiftIndex As Integer

        ShiftIndex = GetShiftInfoIndex(AtDateTime)

        ' Mod wraps from the last shift of the day back to the first.
        ShiftIndex = (ShiftIndex + 1) Mod mShiftInfoTable.Count

        StartOffsetSec = 0
        ' A next start earlier than the time of day falls tomorrow. With the same starts, at 23:00
        ' the next shift is tomorrow at 06:00.
        If (mShiftInfoTable(ShiftIndex).StartTime < AtDateTime.TimeOfDay) Then
            StartOffsetSec = 86400
        End If
        StartShiftDateTime = AtDateTime.Date.AddSeconds(StartOffsetSec) + mShiftInfoTable(ShiftIndex).StartTime
        ShiftNum = mShiftInfoTable(ShiftIndex).ShiftNum
    End Sub
    ''' <summary>
    ''' Determines the shift information index for the time of day
    ''' in the specified date and time.
    ''' </summary>
    Public Function GetShiftInfoIndex(ByVal AtDateTime As Date) As Integer
        Dim ShiftIndex As Integer

        'Get the timespan of the date and time.
        Dim timeOfDay As TimeSpan = AtDateTime.TimeOfDay

        'Starting with the last start/end time, find which time
        'span covers the specified time of day.
        ShiftIndex = mShiftInfoTable.Count - 1
        While (ShiftIndex >= 0)
            'If the time of day is >= the start time, we've found
            'the correct shift index.
            If (timeOfDay >= mShiftInfoTable(ShiftIndex).StartTime) Then
                Exit While
            End If
            ShiftIndex -= 1
        End While

        'Did we get a valid shift?
        If (ShiftIndex < 0) Then
            'No, the time span was before the 1st start shift
            'time. However, shifts don't start on midnight,
            'they can span midnight.
            ShiftIndex += mShiftInfoTable.Count
        End If
        ' Relies on the table being sorted ascending by StartTime, which AddShift keeps. With an
        ' empty table this returns -1.
        Return ShiftIndex
    End Function


    Protected Sub ClearShifts()
        mShiftInfoTable.Clear()
    End Sub
    Protected Sub AddShift(ByVal StartTime As TimeSpan, ByVal ShiftNum As Integer)
        Dim ShiftIndex As Integer
        SyncLock mShiftInfoTable
            'Insert the shift info at the start time.
            For ShiftIndex = 0 To mShiftInfoTable.Count - 1
                If (StartTime < mShiftInfoTable(ShiftIndex).StartTime) Then
                    'Found it, this is the position to insert info.
                    Exit For
                End If
            Next
            ' If no later start was found, the loop leaves ShiftIndex equal to Count, so the shift
            ' is appended. An equal start time goes after the existing one.
            mShiftInfoTable.Insert(ShiftIndex, New ShiftInfo(StartTime, ShiftNum))
        End SyncLock
    End Sub
    Protected Sub CheckForShiftChange()
        SyncLock mShiftInfoTable
            'Has the next shift started?
            If Date.Compare(Now, mNextStartShiftDateTime) >= 0 Then
                'Yes, update current and next shift times.
                UpdateCurrentAndNextShiftTimes()
                ' Raised on a thread-pool thread while the lock is held. Windows Forms handlers
                ' must marshal to the UI thread.
                RaiseEvent OnShiftChange(Me)
            End If
        End SyncLock
    End Sub
    Protected Sub UpdateCurrentAndNextShiftTimes()
        Dim now As Date

        ' Reads Now once so the current and next shifts come from the same instant.
        now = DateTime.Now

        'Get the current shift.
        GetCurrentStartShiftDateTimeAndShift(now, mCurrentStartShiftDateTime, mCurrentShiftNum)

        'Get the next shift.
        GetNextStartShiftDateTimeAndShift(now, mNextStartShiftDateTime, 0)
    End Sub

    Private Sub ShiftCheckTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Static mLock As New Object
        Static mActive As Boolean = False
        Dim nextStartTime As TimeSpan

        SyncLock mLock
            ' System.Timers.Timer can fire again on another thread before this run ends, so
            ' overlapping runs exit here.
            If (Not mActive) Then
                mActive = True
            Else
                Exit Sub
            End If
        End SyncLock

        ' The flag is cleared however the check ends, so a check that throws does not stop later ticks.
        Try
            'Check to see if the shift has changed.
            CheckForShiftChange()

            'Calculate time until next shift change.
            nextStartTime = (mNextStartShiftDateTime - Now).Duration()

            ' Polls faster as the change nears. At 45 seconds away it checks every 10 seconds, and at
            ' 8 seconds away every second.
            If (nextStartTime.TotalSeconds <= 10) Then
                'Shift start is less than 10 seconds away, so try again in 1 second.
                mShiftCheckTimer.Interval = 1000
            ElseIf (nextStartTime.TotalSeconds <= 60) Then
                'Shift start is less than 60 seconds away, so try again
                'in 10 seconds.
                mShiftCheckTimer.Interval = 10000
            Else
                'Shift start is more than 60 seconds away, so try again in 60
                'seconds.
                mShiftCheckTimer.Interval = 60000
            End If
        Finally
            ' Lets the next tick run.
            mActive = False
        End Try
    End Sub
End Class
