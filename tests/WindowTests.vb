Imports System.IO

''' <summary>Window services, the Window and View menus, About, and printing</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class WindowTests

    ''' <summary>
    ''' Window services need the PS connection first. So this connects to session A and then asks
    ''' for window services on A.
    ''' </summary>
    Private Shared Function WithWindowServices() As Ui
        Dim ui As Ui = Ui.Connected()
        ui.Click(ui.Form.ConnectWindowServicesToolStripMenuItem, "A")
        Return ui
    End Function

    <Test>
    Public Sub ConnectAndDisconnectWindowServicesEnableTheirItems()
        Using ui As New Ui()
            ' Z is refused with 1 and leaves Change PS disabled. Look opens the menu so that its
            ' items are set before each check.
            ui.Click(ui.Form.ConnectWindowServicesToolStripMenuItem, "Z")
            Assert.AreEqual(1, ui.Rc)
            Ui.Look(ui.Form.OtherFunctionsToolStripMenuItem)
            Assert.IsFalse(ui.Form.ChangePSToolStripMenuItem.Enabled)
            ui.Click(ui.Form.ConnectWindowServicesToolStripMenuItem, "A")
            Assert.AreEqual(0, ui.Rc)
            Ui.Look(ui.Form.OtherFunctionsToolStripMenuItem)
            Assert.IsTrue(ui.Form.ChangePSToolStripMenuItem.Enabled)
            ' After disconnecting, window service items such as Query Window Coordinates are
            ' disabled again.
            ui.Click(ui.Form.DisconnectWindowServicesToolStripMenuItem, "A")
            Assert.AreEqual(0, ui.Rc)
            Ui.Look(ui.Form.OtherFunctionsToolStripMenuItem)
            Assert.IsFalse(ui.Form.QueryWindowCoordinatesToolStripMenuItem.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub WindowStatusSetIsWhatQueryAndCoordinatesTell()
        Using ui As Ui = WithWindowServices()
            ' MAXIMIZE set on A comes back from the status query after SHOW and ACTIVATE. Asking
            ' for SHOW and HIDE together is refused with 2.
            ui.Click(ui.Form.WindowStatusToolStripMenuItem, "A|MAXIMIZE")
            Assert.AreEqual(0, ui.Rc)
            ui.Click(ui.Form.WindowStatusQueryToolStripMenuItem, "A")
            StringAssert.EndsWith("SHOW, ACTIVATE, MAXIMIZE", ui.Value("Window status"))
            ui.Click(ui.Form.QueryWindowCoordinatesToolStripMenuItem, "A")
            Assert.AreEqual("0, 0, 1280, 1024", ui.Value("Coordinates"))
            ui.Click(ui.Form.WindowStatusToolStripMenuItem, "A|SHOW,HIDE")
            Assert.AreEqual(2, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub ChangePSWindowNameSetsAndResetsUpToSixtyCharacters()
        Using ui As Ui = WithWindowServices()
            ' A name is set, and an empty second box resets it. A name of 61 characters, one over
            ' sixty, gives 2.
            ui.Click(ui.Form.ChangePSToolStripMenuItem, "A|My Test Window")
            Assert.AreEqual(0, ui.Rc)
            ui.Click(ui.Form.ChangePSToolStripMenuItem, "A|")
            Assert.AreEqual(0, ui.Rc)
            ui.Click(ui.Form.ChangePSToolStripMenuItem, "A|" & New String("x"c, 61))
            Assert.AreEqual(2, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub AboutOpensFromTheMenuAndTheToolbar()
        ' Ui(False) opens only the main window, without a session window or its temporary library
        ' copy.
        Using ui As New Ui(False)
            Dim shown As New List(Of String)
            ' Message reads each About box's text and presses OK. The menu item and the toolbar
            ' button each add one text, so there must be two.
            ui.ClickWith(ui.Form.AboutWHLLAPI3270VBToolStripMenuItem, Ui.Message(shown))
            ui.ClickWith(ui.Form.HelpToolStripButton, Ui.Message(shown))
            Assert.AreEqual(2, shown.Count)
            StringAssert.StartsWith("WHLLAPI3270VB 1.0", shown(1))
        End Using
    End Sub

    <Test>
    Public Sub CascadeAndTileArrangeTheWindows()
        Using ui As New Ui(False)
            ' Opening the same empty temporary file twice gives two MDI children. The file is
            ' deleted as soon as both are open.
            Dim source As String = Path.GetTempFileName()
            ui.ClickWith(ui.Form.OpenToolStripMenuItem, Ui.FileName(source, "Open"))
            ui.ClickWith(ui.Form.OpenToolStripMenuItem, Ui.FileName(source, "Open"))
            File.Delete(source)
            Dim a As Form = ui.Form.MdiChildren(0), b As Form = ui.Form.MdiChildren(1)
            ' Tiling vertically puts the windows side by side with the same Top. Tiling
            ' horizontally puts one above the other with the same Left. Cascading offsets both.
            ui.ClickWith(ui.Form.TileVerticalToolStripMenuItem)
            Assert.AreEqual(a.Top, b.Top)
            Assert.AreNotEqual(a.Left, b.Left)
            ui.ClickWith(ui.Form.TileHorizontalToolStripMenuItem)
            Assert.AreEqual(a.Left, b.Left)
            Assert.AreNotEqual(a.Top, b.Top)
            ui.ClickWith(ui.Form.CascadeToolStripMenuItem)
            Assert.AreNotEqual(a.Left, b.Left)
            Assert.AreNotEqual(a.Top, b.Top)
        End Using
    End Sub

    <Test>
    Public Sub ViewToolbarHidesAndShowsTheToolbar()
        Using ui As New Ui(False)
            ' Each click toggles the toolbar's visibility and the item's check mark together.
            ui.ClickWith(ui.Form.ToolbarToolStripMenuItem)
            Assert.IsFalse(ui.Form.ToolStrip1.Visible)
            Assert.IsFalse(ui.Form.ToolbarToolStripMenuItem.Checked)
            ui.ClickWith(ui.Form.ToolbarToolStripMenuItem)
            Assert.IsTrue(ui.Form.ToolStrip1.Visible)
            Assert.IsTrue(ui.Form.ToolbarToolStripMenuItem.Checked)
        End Using
    End Sub

    <Test>
    Public Sub PageSetupOpens()
        Using ui As New Ui()
            Dim title As String = Nothing
            ' The answer records the dialog's title before it cancels, so the test checks only
            ' which dialog the item opened.
            ui.ClickWith(ui.Form.PageSetupToolStripMenuItem, Sub(f)
                                                                  title = f.Text
                                                                  Ui.Press(f, "Cancel")
                                                              End Sub)
            Assert.AreEqual("Page Setup", title)
        End Using
    End Sub

    ''' <summary>Opens Print Preview and closes it once its pages are made; gives how many of them went to the preview</summary>
    Private Shared Function Preview(ByVal ui As Ui) As Integer
        Dim pages As Integer = 0
        ' Only pages made for the preview are counted, so pages that the same document sends to a
        ' printer do not raise the number.
        Dim count As Drawing.Printing.PrintPageEventHandler = Sub(s, e) If ui.Form.PrintDocument1.PrintController.IsPreview Then pages += 1
        AddHandler ui.Form.PrintDocument1.PrintPage, count
        ui.ClickWith(ui.Form.PrintPreviewToolStripMenuItem, Sub(f)
                                                                 Dim watch As Stopwatch = Stopwatch.StartNew()
                                                                 ' Messages are pumped until the first preview page
                                                                 ' is made or 10 seconds pass, and then the dialog
                                                                 ' closes. A result of zero means no preview page
                                                                 ' came.
                                                                 While pages = 0 AndAlso watch.ElapsedMilliseconds < 10000
                                                                     Application.DoEvents()
                                                                 End While
                                                                 f.Close()
                                                             End Sub)
        ' The handler is removed so that a later preview counts only its own pages.
        RemoveHandler ui.Form.PrintDocument1.PrintPage, count
        Return pages
    End Function

    ''' <summary>Prints with OK in the Print dialog and gives the text of the PDF that comes</summary>
    Private Shared Function Print(ByVal ui As Ui) As String
        ' The PDF printer writes into a PDF folder in the user's personal directory. The files
        ' already there are noted so the new one can be told apart.
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
        Directory.CreateDirectory(folder)
        Dim before As String() = Directory.GetFiles(folder, "*.pdf")
        ui.ClickWith(ui.Form.PrintToolStripMenuItem, Sub(f) Ui.Press(f, "OK"))
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Dim made As String() = {}
        ' This polls every half second for a new PDF, for up to 30 seconds from the click.
        While made.Length = 0 AndAlso watch.ElapsedMilliseconds < 30000
            Threading.Thread.Sleep(500)
            made = Directory.GetFiles(folder, "*.pdf").Except(before).ToArray()
        End While
        Assert.AreEqual(1, made.Length, "no PDF came")
        ' The file is there before the printer has written all of it; its job ends when it has
        Do
            ' lpstat -o lists the print jobs still queued. The loop waits while it prints
            ' anything, until 60 seconds after the click.
            Threading.Thread.Sleep(500)
        Loop While Process.Start(New ProcessStartInfo("lpstat", "-o") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd().Length > 0 AndAlso watch.ElapsedMilliseconds < 60000
        ' With -layout and an output of -, pdftotext writes the PDF's text with its layout to
        ' standard output, and that text is returned.
        Dim text As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & made(0) & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Return text.StandardOutput.ReadToEnd()
    End Function

    <Test>
    Public Sub PrintPreviewAfterAPrintShowsEveryPageAndAgain()
        Using ui As New Ui()
            ' The 200 lines fill more than one page, so the preview must have several.
            ui.Child.TextBox.Text = String.Join(Environment.NewLine, Enumerable.Range(1, 200).Select(Function(i) "line " & i))
            ' The print before must not keep the preview's pages from it
            Print(ui)
            ' Two previews in a row must give the same page count, and it must be more than one.
            Dim first As Integer = Preview(ui)
            Assert.Greater(first, 1)
            Assert.AreEqual(first, Preview(ui))
        End Using
    End Sub

    <Test>
    Public Sub PrintAfterAPreviewWritesEveryLineOfSeveralPagesToThePdfPrinter()
        Using ui As New Ui()
            ' Upper case, as pdftotext gives a lower-case ff, fi or fl as one ligature character
            Dim marker As String = Guid.NewGuid().ToString("N").ToUpperInvariant()
            ' Zero-padded numbers and the marker make each line unique and easy to pick out from
            ' anything else on a page. The 180 lines again span several pages.
            Dim lines As String() = Enumerable.Range(1, 180).Select(Function(i) "Line " & i.ToString("000") & " " & marker & " " & New String("x"c, 28)).ToArray()
            ui.Child.TextBox.Text = String.Join(Environment.NewLine, lines)
            Preview(ui)
            Dim printed As String = Print(ui)
            ' pdftotext ends each page with a form feed; every line comes once, in order
            Assert.Greater(printed.Count(Function(c) c = ControlChars.FormFeed), 1)
            ' Lines are split at line feeds and form feeds, trimmed, and only the marked ones
            ' kept. The result must equal the input exactly, so a missing, repeated or reordered
            ' line fails.
            Assert.AreEqual(lines, printed.Split(ControlChars.Lf, ControlChars.FormFeed).Select(Function(l) l.Trim()).Where(Function(l) l.Contains(marker)).ToArray())
        End Using
    End Sub

End Class
