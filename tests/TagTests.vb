Imports CabineTRACK_Printer_Portal
Imports RenleTro.CabineTRACK
Imports RenleTro.CabineTRACK.CALVENEX
Imports RenleTro.RFID.EPCglobal.TDS

<TestFixture>
Public Class TagTests
    ''' <summary>
    ''' Shifts is rebuilt by each Manager call and read by the assertions for the current shift,
    ''' while Saved holds the persisted settings captured before each test.
    ''' </summary>
    Private Shifts As ShiftManager, Saved() As Object
    Private ReadOnly Names() As String = {"LastStartShiftDateTime", "LastShiftNum", "LastSerialNumber"}

    <SetUp>
    Public Sub KeepSettings()
        ' Snapshots the three persisted settings that Manager overwrites, in the same order as
        ' Names.
        Saved = Names.Select(Function(n) Settings(n)).ToArray()
    End Sub

    <TearDown>
    Public Sub RestoreSettings()
        For i As Integer = 0 To Names.Length - 1
            ' Restores by index, so Saved and Names must stay aligned for each value to return to
            ' its own key.
            Settings(Names(i)) = Saved(i)
        Next
    End Sub

    ' A tag manager for item 12345 whose stored shift starts daysFromShift after the current shift's start.
    Private Function Manager(ByVal daysFromShift As Integer, ByVal lastSerial As UShort) As TagManager
        Shifts = New ShiftManager(Settings("Shift1StartTime"), Settings("Shift2StartTime"), Settings("Shift3StartTime"))
        ' A negative daysFromShift puts the stored shift before the current one, zero makes it the
        ' same shift, and a positive value puts it after.
        Settings("LastStartShiftDateTime") = Shifts.CurrentStartShiftDateTime.AddDays(daysFromShift)
        Settings("LastShiftNum") = Shifts.CurrentShiftNum
        Settings("LastSerialNumber") = lastSerial
        Return New TagManager(Shifts) With {.ItemNumber = "12345"}
    End Function

    ' A new shift restarts the serial (even at the limit); tags then count on, and only GetNextTag takes one.
    <Test>
    Public Sub TagsCountOnWithinShiftAndRestartOnNewShift()
        Dim tm As TagManager = Manager(-2, UShort.MaxValue)
        Dim a As CALVENEX96 = tm.GetNextTag(), b As CALVENEX96 = tm.GetNextTag()
        ' With the stored shift two days old, the serial restarts at 1 despite UShort.MaxValue.
        ' PeekNextTag shows 3 without consuming it, so the next GetNextTag also yields 3.
        Assert.That({a.SerialNumber, b.SerialNumber, tm.PeekNextTag().SerialNumber, tm.GetNextTag().SerialNumber}, [Is].EqualTo({1, 2, 3, 3}))
        Assert.That({b.ItemNumber, b.ShiftNumber, b.ShiftDate}, [Is].EqualTo({12345, Shifts.CurrentShiftNum, ShiftDate.ToUInt32(Shifts.CurrentStartShiftDateTime)}))
        ' The stored serial is 3, the last tag taken, showing the peek persisted nothing.
        Assert.That(Settings("LastSerialNumber"), [Is].EqualTo(3))
    End Sub

    <Test>
    Public Sub TagsRefusedAtSerialLimitAndBeforeStoredShift()
        ' Same shift with the stored serial already at UShort.MaxValue, so no serial is left to
        ' issue.
        Dim full As TagManager = Manager(0, UShort.MaxValue)
        Assert.That(full.SerialNumberLimitReached, [Is].True)
        Assert.That(Sub() full.GetNextTag(), Throws.TypeOf(Of ApplicationException).With.Message.Contains("Maximum number of tags"))
        ' The stored shift starts one day after the current one, so the tag is refused.
        Assert.That(Sub() Manager(1, 0).GetNextTag(), Throws.TypeOf(Of ApplicationException).With.Message.Contains("is less than the current shift Start"))
    End Sub

    ' Issue 5: a printed tag reads back as CALVENEX96 of its item, and a pallet expecting that item takes it as good.
    <Test>
    Public Sub PrintedTagReadsBackAsGoodForItsItem()
        Dim read As CALVENEX96 = TryCast(EPCEncoding.fromHex(Manager(-2, 0).GetNextTag().TagIDStr), CALVENEX96)
        Assert.That(read.ItemNumber, [Is].EqualTo(12345))
        Dim pallet As New PalletGroup(1, TimeSpan.FromMinutes(1)) With {.ExpectedItemNumber = "12345"}
        Dim status As String = Nothing, item As String = Nothing
        Assert.That(pallet.AddTag(read, status, item), [Is].True)
        ' On acceptance the item comes back as the tag's item number and the status stays Nothing.
        Assert.That({item, status}, [Is].EqualTo({"12345", Nothing}))
        Assert.That(pallet.IsValid, [Is].True)
    End Sub
End Class
