Imports CabineTRACK_Printer_Portal

<TestFixture>
Public Class SmokeTests
    <Test>
    Public Sub MainWindowLoads()
        Dim f As frmMain = LoadMainWindow()
        Assert.That(GetField(f, "_llrpControl"), [Is].Not.Null)
        Dim texts = AnswerMessageBoxes(DialogResult.OK, Sub() MessageBox.Show("hello there", "cap"))
        Assert.That(texts, [Is].EqualTo({"cap: hello there"}))
        UnloadMainWindow(f)
    End Sub
End Class
