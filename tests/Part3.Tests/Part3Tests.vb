Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports NUnit.Framework

''' <summary>
''' FileDialogs of 003_part, answered as a user would: a file name typed and Open or Save pressed,
''' or the dialog cancelled.
''' </summary>
<TestFixture>
Public Class Part3Tests

    Private ReadOnly folder As String = Path.GetTempPath()

    ' Types the name into the dialog's file name box (the one below "Files of type") and accepts.
    Private Shared Function Choose(ByVal name As String) As Action(Of Form)
        Return Sub(form)
                   Dim boxes = form.Controls.OfType(Of ComboBox)().Where(Function(box) box.GetType() Is GetType(ComboBox))
                   boxes.Last().Text = name
                   CType(form.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    Private Shared Sub Cancel(ByVal form As Form)
        form.DialogResult = DialogResult.Cancel
    End Sub

    <Test>
    Public Sub FileDialogs_GiveTheChosenFiles()
        Dim one As String = Path.Combine(folder, "one.txt"), two As String = Path.Combine(folder, "two.txt")
        File.WriteAllText(one, "1")
        File.WriteAllText(two, "2")
        Dim chosen As String = Nothing, several As String() = Nothing, saved As String = Nothing
        TestHelpers.Answer(Sub() chosen = FileDialogs.ShowOpenFileDialog("Open", folder, "", "Text (*.txt)|*.txt"), Choose("one.txt"))
        TestHelpers.Answer(Sub() several = FileDialogs.ShowOpenMultipleFiles("Open", folder, ""), Choose("""one.txt"" ""two.txt"""))
        TestHelpers.Answer(Sub() saved = FileDialogs.ShowSaveFileDialog("Save", folder, "new.txt", ""), Choose("new.txt"))
        Assert.AreEqual(one, chosen)
        Assert.AreEqual({one, two}, several)
        Assert.AreEqual(Path.Combine(folder, "new.txt"), saved)
        File.Delete(one)
        File.Delete(two)
    End Sub

    <Test>
    Public Sub FileDialogs_Cancelled_GiveEmpty_OrNothingForSeveral()
        Dim chosen As String = Nothing, several As String() = {"x"}, saved As String = Nothing
        TestHelpers.Answer(Sub() chosen = FileDialogs.ShowOpenFileDialog("", "", "", ""), AddressOf Cancel)
        TestHelpers.Answer(Sub() several = FileDialogs.ShowOpenMultipleFiles("", "", ""), AddressOf Cancel)
        TestHelpers.Answer(Sub() saved = FileDialogs.ShowSaveFileDialog("", "", "", ""), AddressOf Cancel)
        Assert.AreEqual("", chosen)
        Assert.IsNull(several)
        Assert.AreEqual("", saved)
    End Sub

End Class
