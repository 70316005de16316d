''' <summary>
''' The PS Function menu, each item on the stand-in's screen: input fields at 176 (8 long), 256 and
''' 1696, labels at 2, 162 (USERID), 242 and 1682, a zero-length field at 1760 and the host's
''' message line from 1762.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class PsFunctionTests

    <Test>
    Public Sub ConnectPSEnablesTheMenuOnlyForItsSession()
        ' Ui() without Connected opens a session window that is not yet connected, so the PS
        ' Function items start disabled.
        Using ui As New Ui()
            ' Session Z is refused with 1. This shows that a failed connect leaves Send Key
            ' disabled. Connecting to A then enables it.
            ui.Click(ui.Form.ConnectPSToolStripMenuItem, "Z")
            Assert.AreEqual(1, ui.Rc)
            ' Items are enabled only when their menu opens, so Look must come before each Enabled
            ' check.
            Ui.Look(ui.Form.PSFunctionToolStripMenuItem)
            Assert.IsFalse(ui.Form.SendKeyToolStripMenuItem.Enabled)
            ui.Click(ui.Form.ConnectPSToolStripMenuItem, "A")
            Assert.AreEqual(0, ui.Rc)
            Ui.Look(ui.Form.PSFunctionToolStripMenuItem)
            Assert.IsTrue(ui.Form.SendKeyToolStripMenuItem.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub DisconnectPSDisablesTheMenu()
        Using ui As Ui = Ui.Connected()
            ' Disconnecting takes the PS Function items back to disabled. CopyPS is the item
            ' checked here.
            ui.Click(ui.Form.DisconnectPSToolStripMenuItem)
            Assert.AreEqual(0, ui.Rc)
            Ui.Look(ui.Form.PSFunctionToolStripMenuItem)
            Assert.IsFalse(ui.Form.CopyPSToolStripMenuItem.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub SendKeyTypesAtTheCursorAndEnterReachesTheHost()
        Using ui As Ui = Ui.Connected()
            ' The cursor starts in the first input field at 176, so the typed text lands there.
            ' Reading 5 characters from 176 gives it back.
            ui.Click(ui.Form.SendKeyToolStripMenuItem, "HELLO")
            Assert.AreEqual(0, ui.Rc)
            ui.Click(ui.Form.CopyPSToStringToolStripMenuItem, "176|5")
            Assert.AreEqual("HELLO", ui.Value("Data in"))
            ' @E sends Enter. The host answers on its message line, 23 characters from 1762, and
            ' quotes the field's content.
            ui.Click(ui.Form.SendKeyToolStripMenuItem, "@E")
            ui.Click(ui.Form.CopyPSToStringToolStripMenuItem, "1762|23")
            Assert.AreEqual("ENTER RECEIVED: [HELLO]", ui.Value("Data in"))
            ' An unknown @ code is refused with 20 and is not typed.
            ui.Click(ui.Form.SendKeyToolStripMenuItem, "@X")
            Assert.AreEqual(20, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub ReserveInhibitsTypingUntilReleaseAndWaitTellsIt()
        Using ui As Ui = Ui.Connected()
            ' While the session is reserved, Wait reports 4 and typing is refused with 5. After
            ' Release, Wait returns to 0.
            ui.Click(ui.Form.ReserveToolStripMenuItem)
            Assert.AreEqual(0, ui.Rc)
            ui.Click(ui.Form.WaitToolStripMenuItem)
            Assert.AreEqual(4, ui.Rc)
            ui.Click(ui.Form.SendKeyToolStripMenuItem, "X")
            Assert.AreEqual(5, ui.Rc)
            ui.Click(ui.Form.ReleaseToolStripMenuItem)
            ui.Click(ui.Form.WaitToolStripMenuItem)
            Assert.AreEqual(0, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub SetCursorMovesWhatQueryCursorLocationTells()
        Using ui As Ui = Ui.Connected()
            ' Positions count from 1 across the 1920-character screen. So 500 is accepted and
            ' reported back as Length out, while 1921 is one past the end and gives 7.
            ui.Click(ui.Form.SetCursorToolStripMenuItem, "500")
            Assert.AreEqual(0, ui.Rc)
            ui.Click(ui.Form.QueryCursorLocationToolStripMenuItem)
            Assert.AreEqual("500", ui.Value("Length out"))
            ui.Click(ui.Form.SetCursorToolStripMenuItem, "1921")
            Assert.AreEqual(7, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub ConvertPositionAndRowColumn()
        Using ui As Ui = Ui.Connected()
            ' With 80 columns, position 81 is row (81-1)\80+1 = 2, given as Length out. Its column
            ' is (81-1) Mod 80+1 = 1, given as the return code.
            ui.Click(ui.Form.ConvertPositionRowColToolStripMenuItem, "AP|81")
            Assert.AreEqual("2", ui.Value("Length out"))
            Assert.AreEqual(1, ui.Rc)
            ' The reverse gives (row-1)*80+column, so 2,1 is 81, and "2, 2" with a space still
            ' gives 82. Row 25 is past the 24th and yields 0.
            ui.Click(ui.Form.ConvertPositionRowColToolStripMenuItem, "AR|2,1")
            Assert.AreEqual(81, ui.Rc)
            ui.Click(ui.Form.ConvertPositionRowColToolStripMenuItem, "AR|2, 2")
            Assert.AreEqual(82, ui.Rc)
            ui.Click(ui.Form.ConvertPositionRowColToolStripMenuItem, "AR|25,1")
            Assert.AreEqual(0, ui.Rc)
            ' An unknown first letter in the option pair is reported with 9998.
            ui.Click(ui.Form.ConvertPositionRowColToolStripMenuItem, "ZP|81")
            Assert.AreEqual(9998, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub QueryFieldAttributeTellsProtection()
        Using ui As Ui = Ui.Connected()
            ' The input field at 176 and position 1 give different attribute values, 64 and 96.
            ' Position 0 lies outside the 1-based screen and gives 7.
            ui.Click(ui.Form.QueryFieldAttributeToolStripMenuItem, "176")
            Assert.AreEqual("64", ui.Value("Length out"))
            ui.Click(ui.Form.QueryFieldAttributeToolStripMenuItem, "1")
            Assert.AreEqual("96", ui.Value("Length out"))
            ui.Click(ui.Form.QueryFieldAttributeToolStripMenuItem, "0")
            Assert.AreEqual(7, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub CopyPSIsTheWholeScreenFromQuerySessionsAndTwiceAsLongWithEab()
        Using ui As Ui = Ui.Connected()
            ' A plain copy has one character per position, 1920 in all. With EAB each character is
            ' followed by one more, shown here as a backquote, which doubles the length to 3840.
            ui.Click(ui.Form.CopyPSToolStripMenuItem)
            Assert.AreEqual("1920", ui.Value("Length out"))
            StringAssert.Contains(" USERID   ===>", ui.Last)
            ui.Click(ui.Form.SetSessionParamentersToolStripMenuItem, "EAB")
            Assert.AreEqual(0, ui.Rc)
            ui.Click(ui.Form.CopyPSToolStripMenuItem)
            Assert.AreEqual("3840", ui.Value("Length out"))
            StringAssert.Contains("U`S`E`R`I`D`", ui.Last)
            ' NOEAB returns the copy to 1920 characters. EAB BOGUS is refused with 2.
            ui.Click(ui.Form.SetSessionParamentersToolStripMenuItem, "NOEAB,SRCHALL")
            Assert.AreEqual("2", ui.Value("Length out"))
            ui.Click(ui.Form.CopyPSToolStripMenuItem)
            Assert.AreEqual("1920", ui.Value("Length out"))
            ui.Click(ui.Form.SetSessionParamentersToolStripMenuItem, "EAB BOGUS")
            Assert.AreEqual(2, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub CopyStringToPSIsSeenInCopyPSAndCopyPSToStringStopsAtTheEnd()
        Using ui As Ui = Ui.Connected()
            ' ABC at 176 follows the label's "===> " at 171 to 175, so the screen reads "USERID
            ' ===> ABC". Writing to 162, inside the label, is refused with 5.
            ui.Click(ui.Form.CopyStringToPSToolStripMenuItem, "176|ABC")
            Assert.AreEqual(0, ui.Rc)
            ui.Click(ui.Form.CopyPSToolStripMenuItem)
            StringAssert.Contains("USERID   ===> ABC", ui.Last)
            ui.Click(ui.Form.CopyStringToPSToolStripMenuItem, "162|ABC")
            Assert.AreEqual(5, ui.Rc)
            ' Ten characters from 1915 would run to 1924, past position 1920, so the copy fails
            ' with 7 and returns nothing cut short.
            ui.Click(ui.Form.CopyPSToStringToolStripMenuItem, "1915|10")
            Assert.AreEqual(7, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub CopyStringToFieldFillsAnInputFieldThatCopyFieldToStringReads()
        Using ui As Ui = Ui.Connected()
            ' 180 lies inside the 8-long field that spans 176 to 183. The string is written from
            ' the field's start and cut at its length, so JOHNSMITHX becomes JOHNSMIT. Reading
            ' from 178 returns that whole field.
            ui.Click(ui.Form.CopyStringToFieldToolStripMenuItem, "180|JOHNSMITHX")
            Assert.AreEqual(0, ui.Rc)
            ui.Click(ui.Form.CopyFieldToStringToolStripMenuItem, "178|20")
            Assert.AreEqual("JOHNSMIT", ui.Value("Data in"))
            ' 165 lies inside the label that starts at 162, so the write is refused with 5.
            ui.Click(ui.Form.CopyStringToFieldToolStripMenuItem, "165|X")
            Assert.AreEqual(5, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub CopyOIATellsTheSessionState()
        Using ui As Ui = Ui.Connected()
            ui.Click(ui.Form.CopyOIAToolStripMenuItem)
            Assert.AreEqual(0, ui.Rc)
            ' Data out carries the status line as text, and only its start is checked.
            StringAssert.StartsWith("<01>A   CONNECTED   READY", ui.Value("Data out"))
        End Using
    End Sub

    <Test>
    Public Sub FindFieldPositionAndLength()
        Using ui As Ui = Ui.Connected()
            ' NU from 1 finds the next input field, 176. PP from 176 goes back to the label at
            ' 162. The length of the field NU finds is 8.
            ui.Click(ui.Form.FindFieldPositionToolStripMenuItem, "NU|1")
            Assert.AreEqual("176", ui.Value("Length out"))
            ui.Click(ui.Form.FindFieldPositionToolStripMenuItem, "PP|176")
            Assert.AreEqual("162", ui.Value("Length out"))
            ui.Click(ui.Form.FindFieldLengthToolStripMenuItem, "NU|1")
            Assert.AreEqual("8", ui.Value("Length out"))
            ' The field at 1760 has no length, and asking for its length gives 28.
            ui.Click(ui.Form.FindFieldLengthToolStripMenuItem, "T |1760")
            Assert.AreEqual(28, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub SearchPSAndSearchFieldFindAString()
        Using ui As Ui = Ui.Connected()
            ' USERID is found at its first character, 162. A string that is not on the screen
            ' gives 24.
            ui.Click(ui.Form.SearchPSToolStripMenuItem, "USERID|1")
            Assert.AreEqual("162", ui.Value("Length out"))
            ui.Click(ui.Form.SearchPSToolStripMenuItem, "NOPE|1")
            Assert.AreEqual(24, ui.Rc)
            ' Searching from 165, inside the label, finds ===> at 171: six letters plus three
            ' spaces after 162. PASSWORD is not in that field and gives 24.
            ui.Click(ui.Form.SearchFieldToolStripMenuItem, "===>|165")
            Assert.AreEqual("171", ui.Value("Length out"))
            ui.Click(ui.Form.SearchFieldToolStripMenuItem, "PASSWORD|165")
            Assert.AreEqual(24, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub SendFileAndReceiveFileMakeARoundTrip()
        Dim pcFile As String = IO.Path.GetTempFileName()
        Dim back As String = pcFile & ".back"
        ' The bytes include 0, CR, LF and 255, so the round trip shows that such bytes come back
        ' unchanged.
        Dim bytes As Byte() = {0, 1, 2, 65, 13, 10, 255}
        IO.File.WriteAllBytes(pcFile, bytes)
        Using ui As Ui = Ui.Connected()
            ui.Click(ui.Form.SendFileToolStripMenuItem, pcFile & " A: TEST DATA A")
            ' Both transfers report 3, and the received file must equal the sent one byte for
            ' byte.
            Assert.AreEqual(3, ui.Rc)
            ui.Click(ui.Form.ReceiveFileToolStripMenuItem, back & " A: TEST DATA A (ASCII CRLF")
            Assert.AreEqual(3, ui.Rc)
            Assert.AreEqual(bytes, IO.File.ReadAllBytes(back))
            ' Offered cancels the next Send File dialog and returns its first box, which holds the
            ' arguments of the last send.
            Assert.AreEqual(pcFile & " A: TEST DATA A", ui.Offered(ui.Form.SendFileToolStripMenuItem))
            ' A PC file that does not exist gives 302.
            ui.Click(ui.Form.SendFileToolStripMenuItem, "/no/such/file A: TEST DATA A")
            Assert.AreEqual(302, ui.Rc)
        End Using
        IO.File.Delete(pcFile)
        IO.File.Delete(back)
    End Sub

End Class
