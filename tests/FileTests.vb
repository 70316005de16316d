Imports System.IO

''' <summary>File > New, Open, Save, Save As and Exit, and the Edit menu</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class FileTests

    ''' <summary>
    ''' The test clicks nothing, so the startup lines it checks come from constructing Ui with no
    ''' argument.
    ''' </summary>
    <Test>
    Public Sub NewLoadsTheLibraryShowsStartupAndOffersThePathAgain()
        Using ui As New Ui()
            StringAssert.Contains("Return code: 0 (WHLLOK)", ui.Text)
            StringAssert.Contains("Version: 1.0", ui.Text)
            StringAssert.Contains("Description: WinHLLAPI stand-in", ui.Text)
            Assert.IsTrue(ui.Form.PSFunctionToolStripMenuItem.Visible)
            Assert.IsTrue(ui.Form.EditToolStripMenuItem.Visible)
            ' The path offered the next time File > New is used must name an existing file that
            ' ends in .so.
            Dim offered As String = ui.Offered(ui.Form.NewToolStripButton)
            StringAssert.EndsWith(".so", offered)
            Assert.IsTrue(File.Exists(offered))
        End Using
    End Sub

    <Test>
    Public Sub NewWithAPathToNoLibraryFailsAndOpensNoWindow()
        ' With False the test gives New its own path, so it can check that a failed load opens no
        ' window.
        Using ui As New Ui(False)
            Dim shown As New List(Of String)
            ui.ClickWith(ui.Form.NewToolStripMenuItem, Ui.Answer("/no/such/library.so"), Ui.Message(shown))
            ' Exactly one message may appear, the failure, and nothing after it.
            Assert.AreEqual({"WinHLLAPI initialization failed"}, shown)
            Assert.IsEmpty(ui.Form.MdiChildren)
        End Using
    End Sub

    <Test>
    Public Sub OpenSaveAsAndSaveWriteTheWindowsText()
        Dim source As String = Path.GetTempFileName()
        ' A fresh name in the temp folder, so the first Save is seen to create the file.
        Dim target As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        File.WriteAllText(source, "first line")
        Using ui As New Ui()
            ' A session window has no file yet, so Save asks for one
            ui.ClickWith(ui.Form.SaveToolStripMenuItem, Ui.FileName(target, "Save"))
            Assert.AreEqual(ui.Text, File.ReadAllText(target))
            ' Deleted here so that the later Save As is seen to write it again.
            File.Delete(target)
            ui.ClickWith(ui.Form.OpenToolStripMenuItem, Ui.FileName(source, "Open"))
            Assert.AreEqual("first line", ui.Text)
            ui.ClickWith(ui.Form.SaveAsToolStripMenuItem, Ui.FileName(target, "Save"))
            Assert.AreEqual("first line", File.ReadAllText(target))
            ' After Save As the window's title is the path, so the last Save finds a file and
            ' writes without asking.
            Assert.AreEqual(target, ui.Child.Text)
            ui.Child.TextBox.AppendText(" and more")
            ' No dialog answer is passed, because the window already has a file.
            ui.ClickWith(ui.Form.SaveToolStripMenuItem)
            Assert.AreEqual("first line and more", File.ReadAllText(target))
        End Using
        File.Delete(source)
        File.Delete(target)
    End Sub

    <Test>
    Public Sub CutCopyAndPasteMoveTextAndAnEmptyClipboardThrowsNothing()
        Using ui As New Ui()
            Dim box As TextBox = ui.Child.TextBox
            box.Text = "abc"
            ' With the clipboard empty, Paste must be disabled; RaiseIdle runs the Idle handlers
            ' now instead of waiting for the message loop.
            Clipboard.Clear()
            Application.RaiseIdle(EventArgs.Empty)
            Assert.IsFalse(ui.Form.PasteToolStripButton.Enabled)
            box.Select(0, 1)
            ui.ClickWith(ui.Form.CutToolStripButton)
            box.Select(2, 0)
            ui.ClickWith(ui.Form.PasteToolStripMenuItem)
            ' Cutting "a" from "abc" leaves "bc", and pasting at position 2 gives "bca".
            Assert.AreEqual("bca", box.Text)
            box.Select(0, 2)
            ui.ClickWith(ui.Form.CopyToolStripMenuItem)
            box.Select(3, 0)
            ui.ClickWith(ui.Form.PasteToolStripButton)
            ' Copying "bc" and pasting at the end, position 3, gives "bcabc".
            Assert.AreEqual("bcabc", box.Text)
        End Using
    End Sub

    <Test>
    Public Sub ExitEndsTheProgram()
        Using ui As New Ui(False)
            ui.Form.ExitToolStripMenuItem.PerformClick()
            ' A form that is either disposed or no longer visible counts as ended.
            Assert.IsTrue(ui.Form.IsDisposed OrElse Not ui.Form.Visible)
        End Using
    End Sub

End Class
