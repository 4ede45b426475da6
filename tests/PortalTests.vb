Imports CabineTRACK_Printer_Portal
Imports RenleTro.CabineTRACK.CALVENEX
Imports RenleTro.CabineTRACK.Lordezo
Imports RenleTro.RFID.EPCglobal.TDS

''' <summary>The portal scan: frmMain's tag handling, the pallet group's rules, shifts and tag records.</summary>
<TestFixture>
Public Class PortalTests
    ''' <summary>
    ''' A tag value that Tag below never builds; the analyzer rejects it as "Not Trackpack" the
    ''' first time it is judged.
    ''' </summary>
    Private Shared ReadOnly Foreign As EPCEncoding = EPCEncoding.fromHex("300833B2DDD9014000000001")

    ''' <summary>
    ''' Only the item number and serial vary between these tags, so two calls with the same item and
    ''' serial give a repeat of one tag, which the group counts once.
    ''' </summary>
    Private Shared Function Tag(item As String, serial As UShort) As CALVENEX96
        Return New CALVENEX96(CALVENEX96.FilterValues.AllOthers, CALVENEX96.ProcessCodes.Finished, item, 3, 0, 0, 1600, 1, serial)
    End Function

    <Test>
    Public Sub ScannedTagsReachThePalletAndTheBadTagGrid()
        ' The scan timer setting is saved here so Finally can restore it for later tests.
        Dim f As frmMain = LoadMainWindow(), scanTime As Object = Settings("PalletScanTimer")
        Try
            ' Five minutes is long enough that the timeout timer is still enabled when the test
            ' checks it below.
            Settings("PalletScanTimer") = TimeSpan.FromMinutes(5)
            ' The item number "500" makes every "501" tag a wrong product, and the quantity "5" is
            ' what the expected-quantity label shows.
            CallMember(f, "get_ExpectedItemNumberTextBox").Text = "500"
            CallMember(f, "get_txtPortalQuantity").Text = "5"
            ' The scan has to start first: it enables the timeout timer and fills the pallet group
            ' that the reads below are counted in.
            CallMember(f, "OnStartScanClick", Nothing, EventArgs.Empty)
            Dim reader As LLRPControl = GetField(f, "_llrpControl")
            Dim tags As EPCEncoding() = {Tag("500", 1), Tag("500", 2), Tag("500", 1), Tag("501", 1), Foreign, Foreign}
            ' The reads run on a thread of their own, as reader events do, and Join waits for all
            ' six. From 500/1, 500/2, 500/1 again, 501/1 and Foreign twice, the expected result is
            ' 2 good tags and 2 bad ones, because repeats are not counted again.
            Dim t As New Threading.Thread(Sub() Array.ForEach(tags, Sub(x) CallMember(f, "OnInventoryTagRead", reader, x)))
            t.Start() : t.Join()
            Dim bad As DataGridView = CallMember(f, "get_dgvBadTags")
            ' Pumping lets the label updates that were marshalled to the UI thread run; if it
            ' times out, the assertions below fail instead.
            PumpUntil(Function() CallMember(f, "get_lblCurBadTags").Text = "2", 3000)

            Assert.That(CType(CallMember(f, "get_RfidScanTimeoutTimer"), Timer).Enabled, "the scan runs")
            ' RecordPallet stops at a hidden read (its row array is sized 0), so the pallet grid gets no
            ' row; the good tags are counted in the pallet group it shows.
            Dim group As PalletGroup = GetField(f, "_palletGroup")
            ' The count is 2 and not 3, because the second read of serial 1 adds nothing.
            Assert.That(group.PalletLineItems("500").Qty, [Is].EqualTo(2))
            ' Each bad row holds the tag value in cell 0 and the reason in cell 1. The wrong
            ' product is shown by its CabineTrack96Value and the foreign tag by its hex, once
            ' only.
            Assert.That(bad.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & "|" & r.Cells(1).Value),
                        [Is].EqualTo({Tag("501", 1).CabineTrack96Value & "|Wrong product", Foreign.AsHexString & "|Not Trackpack"}))
            Assert.That({"get_lblExpectedQty", "get_lblCurGoodTags", "get_lblCurBadTags"}.Select(Function(n) CStr(CallMember(f, n).Text)),
                        [Is].EqualTo({"5", "2", "2"}))
        Finally
            Settings("PalletScanTimer") = scanTime
            UnloadMainWindow(f)
        End Try
    End Sub

    <Test>
    Public Sub PalletGroupJudgesGoodForeignWrongItemAndDuplicateTags()
        ' The group expects 3 tags of item "500".
        Dim g As New PalletGroup(3, TimeSpan.FromMinutes(1)) With {.ExpectedItemNumber = "500"}
        ' Through the item base list, "Door" becomes the line item's description, which is checked
        ' at the end.
        g.RFIDItemBaseList = New SortedDictionary(Of String, RFIDItemBaseRecord) From {{"500", New RFIDItemBaseRecord With {.Description = "Door"}}}
        Dim results As New List(Of String)
        ' The results trace each case. The first 500/1 is good and a repeat of it is True with
        ' item "500". 501/1 is "Wrong product" and Foreign is "Not Trackpack", and a repeat of
        ' either is True with no reason and no item.
        For Each x As EPCEncoding In {Tag("500", 1), Tag("500", 1), Tag("501", 1), Foreign, Foreign, Tag("501", 1)}
            Dim reason As String = Nothing, item As String = Nothing
            ' reason and item are outputs filled by the call; they are reset on each pass so an
            ' earlier tag's values cannot show.
            results.Add(PortalDBTagAnalyzer.AnalyzeEPCValueForItems(g, x, reason, item) & " " & reason & "/" & item)
        Next
        Assert.That(results, [Is].EqualTo({"True /500", "True /500", "False Wrong product/", "False Not Trackpack/", "True /", "True /"}))
        ' Straight to AddTag, a good or rejected tag judged before is shown again but not counted again.
        Assert.That({g.AddTag(Tag("500", 1), Nothing, Nothing), g.AddTag(Foreign, Nothing, Nothing)}, [Is].EqualTo({True, True}))
        ' The analyzer has already counted these tags: 1 good (500/1) and 2 bad (501/1, Foreign).
        ' The AddTag calls above return True but leave the counts unchanged.
        Assert.That({g.GoodTagCount, g.BadTagCount, g.PalletLineItems("500").Qty}, [Is].EqualTo({1, 2, 1}))
        Assert.That(g.PalletLineItems("500").Description, [Is].EqualTo("Door"))
    End Sub

    <Test>
    Public Sub PalletGroupIsShortThenValidThenOver()
        ' The group expects exactly 2 tags.
        Dim g As New PalletGroup(2, TimeSpan.FromMinutes(1)) With {.ExpectedItemNumber = "500"}
        Dim states As New List(Of String)
        ' Three different serials: after one tag the group is short, after two it is valid, and
        ' after three it is over.
        For Each x As EPCEncoding In {Tag("500", 1), Tag("500", 2), Tag("500", 3)}
            g.AddTag(x, Nothing, Nothing)
            states.Add(String.Format("{0}{1}{2}", g.IsShort, g.IsValid, g.IsOver))
        Next
        ' Clear empties the group, so serials 1 and 2 count again.
        g.Clear()
        ' Two good tags match the expected 2, but the extra bad tag means the group is not valid,
        ' while it is neither short nor over.
        g.AddTag(Tag("500", 1), Nothing, Nothing) : g.AddTag(Tag("500", 2), Nothing, Nothing) : g.AddTag(Foreign, Nothing, Nothing)
        states.Add(String.Format("{0}{1}{2}", g.IsShort, g.IsValid, g.IsOver))
        Assert.That(states, [Is].EqualTo({"TrueFalseFalse", "FalseTrueFalse", "FalseFalseTrue", "FalseFalseFalse"}))
        ' A clone, of a group with no item base list, judges tags against the same expected item.
        Dim copy As PalletGroup = g.Clone()
        ' Serial 3 is new to the clone after Clear, so it is accepted.
        Assert.That(copy.AddTag(Tag("500", 3), Nothing, Nothing), [Is].True)
    End Sub

    <Test>
    Public Sub ShiftManagerFindsCurrentAndNextShiftAcrossMidnight()
        ' The shifts are numbered in the order given: 22:00 is shift 1, 06:00 is shift 2 and 14:00
        ' is shift 3.
        Dim m As New ShiftManager(New TimeSpan(22, 0, 0), New TimeSpan(6, 0, 0), New TimeSpan(14, 0, 0))
        ' The manager's own timer is disposed so that its periodic check cannot run during the
        ' test.
        CType(GetField(m, "mShiftCheckTimer"), Timers.Timer).Dispose()
        Dim day As New DateTime(2026, 3, 10), found As New List(Of String)
        ' At 03:00, shift 1 began at 22:00 the day before and shift 2 comes at 06:00. At 14:00,
        ' shift 3 starts at that moment and counts as current. At 23:00, the next shift is at
        ' 06:00 the following day.
        For Each h In {3, 14, 23}
            Dim start, nextStart As DateTime, num, nextNum As Integer
            m.GetCurrentStartShiftDateTimeAndShift(day.AddHours(h), start, num)
            m.GetNextStartShiftDateTimeAndShift(day.AddHours(h), nextStart, nextNum)
            found.Add(String.Format("{0:dd HH} {1} {2:dd HH} {3}", start, num, nextStart, nextNum))
        Next
        Assert.That(found, [Is].EqualTo({"09 22 1 10 06 2", "10 14 3 10 22 1", "10 22 1 11 06 2"}))
    End Sub

    <Test>
    Public Sub ShiftCheckGoesOnAfterAHandlerThrows()
        Dim m As New ShiftManager(New TimeSpan(22, 0, 0), New TimeSpan(6, 0, 0), New TimeSpan(14, 0, 0))
        ' Stopping the timer leaves only the two direct calls below to run the check.
        CType(GetField(m, "mShiftCheckTimer"), Timers.Timer).Stop()
        Dim changes As Integer = 0
        AddHandler m.OnShiftChange, Sub(s)
                                        changes += 1
                                        If changes = 1 Then Throw New InvalidOperationException()
                                    End Sub
        For i = 1 To 2
            ' Setting the next start to MinValue makes each check find that a shift change is due.
            GetType(ShiftManager).GetField("mNextStartShiftDateTime", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(m, Date.MinValue)
            Try
                ' CallMember rethrows the inner exception, so the first handler's throw is caught
                ' here.
                CallMember(m, "ShiftCheckTimer_Elapsed", Nothing, Nothing)
            Catch ex As InvalidOperationException
            End Try
        Next
        ' A count of 2 shows that the second check raised the event again, even though the first
        ' handler threw.
        Assert.That(changes, [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub TagRecordExpiresAndUpsertRefreshesTheKeptRecord()
        ' With LastSeen 2.4 s ago the record is not yet expired, and at 2.6 s it is, so the limit
        ' lies between the two.
        Dim first As New TagRecord("CB04000001F48C0027AD0001") With {.LastSeen = DateTime.Now.AddMilliseconds(-2400)}
        Dim tags As New InventoryTagManager()
        tags.UpsertTagRecord(first)
        Assert.That(first.IsExpired, [Is].False)
        first.LastSeen = DateTime.Now.AddMilliseconds(-2600)
        Assert.That(first.IsExpired, [Is].True)
        ' This record has the same tag id but a different status.
        Dim again As New TagRecord("CB04000001F48C0027AD0001") With {.Status = TagRecord.TagStatus.WrongItemNumber}
        Dim firstSeen As DateTime = first.FirstSeen
        ' Upserting an id that is already held keeps the first record and its FirstSeen. It copies
        ' the new status into that record and refreshes LastSeen, so the record is no longer
        ' expired.
        tags.UpsertTagRecord(again)
        Assert.That(tags.Count = 1 AndAlso tags(first.TagId) Is first, "the first record is kept")
        Assert.That(first.FirstSeen, [Is].EqualTo(firstSeen))
        Assert.That(first.Status, [Is].EqualTo(TagRecord.TagStatus.WrongItemNumber))
        Assert.That(first.IsExpired, [Is].False)
    End Sub
End Class
