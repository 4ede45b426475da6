Imports CabineTRACK_Printer_Portal

' Stand-alone mode: the item lists from the item file, and the item number check against them.
<TestFixture>
Public Class ItemTests
    Private _form As frmMain, _restore As Action
    Private ReadOnly _file As String = IO.Path.Combine(IO.Path.GetTempPath(), "ItemTests.csv")

    <SetUp>
    Public Sub SetUp()
        _restore = KeepSettings("RunSystemStandAlone", "ItemNumberFileLocation", "UseSimpleCALVENEXItemNumberValidation")
        IO.File.WriteAllLines(_file, {"1001,B10,""Base cabinet 30in, oak"",Base cabinets,2", "1001,B10,Second row,Other,3",
            "2001,W20,Wall cabinet 30in,Wall cabinets,15", "3001,W30,Bad code,Bad,256", "1234567890,T10,Ten,Tall,1",
            "12345678901,T11,Eleven,Tall,1", "12a4,X10,Letters,Letters,1", "4001,short row"})
        Settings("RunSystemStandAlone") = True
        Settings("ItemNumberFileLocation") = _file
        Settings("UseSimpleCALVENEXItemNumberValidation") = False
        _form = LoadMainWindow()
    End Sub

    <TearDown>
    Public Sub TearDown()
        UnloadMainWindow(_form)
        IO.File.Delete(_file)
        _restore()
    End Sub

    Private Function Import() As List(Of String)
        Return AnswerMessageBoxes(DialogResult.OK, Sub() CallMember(_form, "ImportItemsFromCsv"))
    End Function

    <Test>
    Public Sub ItemFileFillsTheLists()
        Assert.That(Import(), [Is].Empty)
        Dim items As SortedList(Of String, ItemRecord) = GetField(_form, "_itemRecords")
        Dim bases As IDictionary = GetField(_form, "_itemRecords2")
        Assert.That(items.Keys, [Is].EquivalentTo({"1001", "2001", "1234567890", "12345678901", "12a4"}))
        Assert.That(items("1001").Description & "/" & items("1001").ProcessCode, [Is].EqualTo("Base cabinet 30in, oak/2"))
        Assert.That(bases.Keys, [Is].EquivalentTo({"B10", "W20", "T10", "T11", "X10"}))
        Assert.That(bases("B10").Description, [Is].EqualTo("Base cabinets"))
        Settings("ItemNumberFileLocation") = _file & ".missing"
        Assert.That(Import(), [Is].EqualTo({"Item File: The item file was not found."}))
        Assert.That(GetField(_form, "_itemRecords").Count + GetField(_form, "_itemRecords2").Count, [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub ItemNumberIsCheckedAgainstTheFile()
        Import()
        Assert.That(EnterItemNumber(_form, "BarcodeTextBox", "1001"), [Is].EqualTo("accepted"))
        Assert.That(GetField(_form, "_DescriptionLabel").Text, [Is].EqualTo("Base cabinet 30in, oak"))
        Assert.That(EnterItemNumber(_form, "BarcodeTextBox", "5555"), [Is].EqualTo("refused"))
        Assert.That(EnterItemNumber(_form, "BarcodeTextBox", "2001"), [Is].EqualTo("refused / Item number invalid: This item may not be labelled here."))
    End Sub

    <Test>
    Public Sub ItemNumberRule()
        Import()
        Assert.That(EnterItemNumber(_form, "BarcodeTextBox", " 1001 "), [Is].EqualTo("accepted"))
        Assert.That(EnterItemNumber(_form, "BarcodeTextBox", "1234567890"), [Is].EqualTo("accepted"))
        Assert.That(EnterItemNumber(_form, "BarcodeTextBox", "12345678901"), [Is].EqualTo("refused"))
        Assert.That(EnterItemNumber(_form, "BarcodeTextBox", "12a4"), [Is].EqualTo("refused"))
        Settings("UseSimpleCALVENEXItemNumberValidation") = True
        Assert.That(EnterItemNumber(_form, "BarcodeTextBox", "12345678901"), [Is].EqualTo("accepted"))
        Assert.That(EnterItemNumber(_form, "BarcodeTextBox", "12a4"), [Is].EqualTo("refused"))
    End Sub
End Class
