''' <summary>The Other Functions menu, on the stand-in's session A</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class OtherFunctionsTests

    <Test>
    Public Sub QuerySystemAndQuerySessions()
        Using ui As New Ui()
            ui.Click(ui.Form.QuerySystemToolStripMenuItem)
            ' Rc is the return code of the item's call, and Data out only has to begin with 100.
            Assert.AreEqual(0, ui.Rc)
            StringAssert.StartsWith("100", ui.Value("Data out"))
            ui.Click(ui.Form.QuerySessionsToolStripMenuItem)
            ' The whole of Data out is compared, so any change in the session list it shows breaks
            ' this assertion.
            Assert.AreEqual("ASESSIONAH<80><07>", ui.Value("Data out"))
        End Using
    End Sub

    <Test>
    Public Sub QuerySessionStatusOfAKnownAndAnUnknownSession()
        Using ui As New Ui()
            ui.Click(ui.Form.QuerySessionStatusToolStripMenuItem, "A")
            Assert.AreEqual("ASESSIONAD<00><18><00>P<00>%", ui.Value("Data out"))
            ' Z names no session, so the same query gives 1 instead of 0.
            ui.Click(ui.Form.QuerySessionStatusToolStripMenuItem, "Z")
            Assert.AreEqual(1, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub HostNotificationTellsScreenChangesAndEnablesItsItems()
        Using ui As Ui = Ui.Connected()
            ' Only the second letter differs: AX gives 2 and AB gives 0, so notification starts
            ' only with the second.
            ui.Click(ui.Form.StartHostNotificationToolStripMenuItem, "AX")
            Assert.AreEqual(2, ui.Rc)
            ui.Click(ui.Form.StartHostNotificationToolStripMenuItem, "AB")
            Assert.AreEqual(0, ui.Rc)
            ' Enabled is read only after Ui.Look on the parent menu.
            Ui.Look(ui.Form.OtherFunctionsToolStripMenuItem)
            Assert.IsTrue(ui.Form.QueryHostUpdateToolStripMenuItem.Enabled)
            ui.Click(ui.Form.QueryHostUpdateToolStripMenuItem, "A")
            Assert.AreEqual(0, ui.Rc)
            ui.Click(ui.Form.SendKeyToolStripMenuItem, "X")
            ' After a key is sent, the same query gives 22 instead of the 0 it gave before.
            ui.Click(ui.Form.QueryHostUpdateToolStripMenuItem, "A")
            Assert.AreEqual(22, ui.Rc)
            ui.Click(ui.Form.StopHostNotificationToolStripMenuItem, "A")
            Assert.AreEqual(0, ui.Rc)
            Ui.Look(ui.Form.OtherFunctionsToolStripMenuItem)
            ' Once notification stops, Query Host Update is disabled again, so the item follows
            ' the session's state.
            Assert.IsFalse(ui.Form.QueryHostUpdateToolStripMenuItem.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub PauseWaitsOrReturnsAtOnceOnAPendingUpdate()
        Using ui As Ui = Ui.Connected()
            Dim watch As Stopwatch = Stopwatch.StartNew()
            ui.Click(ui.Form.PauseToolStripMenuItem, "1")
            Assert.AreEqual(0, ui.Rc)
            ' With nothing pending, the pause runs its full length; 900 ms is a little under it,
            ' so timer granularity does not fail the test.
            Assert.GreaterOrEqual(watch.ElapsedMilliseconds, 900)
            ui.Click(ui.Form.StartHostNotificationToolStripMenuItem, "AP")
            ui.Click(ui.Form.SendKeyToolStripMenuItem, "X")
            watch.Restart()
            ' With an update pending from the key, a pause of 10 returns 26 well within 5 seconds
            ' instead of waiting it out.
            ui.Click(ui.Form.PauseToolStripMenuItem, "10")
            Assert.AreEqual(26, ui.Rc)
            Assert.Less(watch.ElapsedMilliseconds, 5000)
        End Using
    End Sub

    <Test>
    Public Sub ResetSystemStopsHostNotification()
        Using ui As Ui = Ui.Connected()
            ui.Click(ui.Form.StartHostNotificationToolStripMenuItem, "AB")
            ui.Click(ui.Form.ResetSystemToolStripMenuItem)
            Assert.AreEqual(0, ui.Rc)
            ui.Click(ui.Form.QueryHostUpdateToolStripMenuItem, "A")
            ' After Reset System the query gives 8, neither the 0 nor the 22 it gives while
            ' notification runs.
            Assert.AreEqual(8, ui.Rc)
        End Using
    End Sub

    <Test>
    Public Sub KeystrokeInterceptQueuesTheKeysThatGetKeyGetsAndPostApplies()
        Using ui As Ui = Ui.Connected()
            ' Once intercept starts on session A, the keys sent next are expected in the queue
            ' that Get Key reads.
            ui.Click(ui.Form.StartKeystrokeInterceptToolStripMenuItem, "AD")
            Assert.AreEqual(0, ui.Rc)
            ui.Click(ui.Form.SendKeyToolStripMenuItem, "@E")
            ui.Click(ui.Form.GetKeyToolStripMenuItem, "A")
            Assert.AreEqual("A", ui.Value("Data in"))
            ' Data out ends with the queued keys @E, after the two characters before them.
            Assert.AreEqual("AM@E", ui.Value("Data out"))
            ui.Click(ui.Form.GetKeyToolStripMenuItem, "A")
            ' Only one key sequence was queued, so a second Get Key finds nothing and returns 25.
            Assert.AreEqual(25, ui.Rc)
            ui.Click(ui.Form.PostInterceptStatusToolStripMenuItem, "AA")
            Assert.AreEqual(0, ui.Rc)
            ' Posting AA lets the keys through; the 15 characters copied afterwards are the
            ' response text, which is 15 characters long.
            ui.Click(ui.Form.CopyPSToStringToolStripMenuItem, "1762|15")
            Assert.AreEqual("ENTER RECEIVED:", ui.Value("Data in"))
            ui.Click(ui.Form.StopKeystrokeInterceptToolStripMenuItem, "A")
            Assert.AreEqual(0, ui.Rc)
            Ui.Look(ui.Form.OtherFunctionsToolStripMenuItem)
            ' Stopping intercept disables Get Key again.
            Assert.IsFalse(ui.Form.GetKeyToolStripMenuItem.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub CloseInterceptStartQueryAndStop()
        ' Close intercept works on a plain Ui, without the connected window that the tests above
        ' use.
        Using ui As New Ui()
            ui.Click(ui.Form.StartCloseInterceptToolStripMenuItem, "A")
            Assert.AreEqual(0, ui.Rc)
            Ui.Look(ui.Form.OtherFunctionsToolStripMenuItem)
            Assert.IsTrue(ui.Form.QueryCloseInterceptToolStripMenuItem.Enabled)
            ui.Click(ui.Form.QueryCloseInterceptToolStripMenuItem, "A")
            Assert.AreEqual(0, ui.Rc)
            ' Z is not a session, so the query returns 1 even while intercept runs on A.
            ui.Click(ui.Form.QueryCloseInterceptToolStripMenuItem, "Z")
            Assert.AreEqual(1, ui.Rc)
            ui.Click(ui.Form.StopCloseInterceptToolStripMenuItem, "A")
            Assert.AreEqual(0, ui.Rc)
            Ui.Look(ui.Form.OtherFunctionsToolStripMenuItem)
            Assert.IsFalse(ui.Form.QueryCloseInterceptToolStripMenuItem.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub StartEmulatorRunsAProgramThatStopEmulatorCloses()
        Using ui As New Ui()
            ui.Click(ui.Form.StartEmulatorToolStripMenuItem, "/no/such/program|")
            ' A program that does not exist is reported as an exception in the last output, and
            ' Stop then has nothing to close.
            StringAssert.Contains("Exception: ", ui.Last)
            ui.Click(ui.Form.StopEmulatorToolStripMenuItem)
            Assert.AreEqual("False", ui.Value("Result"))
            ui.Click(ui.Form.StartEmulatorToolStripMenuItem, "x3270|-model 2")
            StringAssert.DoesNotContain("Exception", ui.Last)
            ' Until the emulator's window is up there is nothing to close
            For i As Integer = 1 To 20
                ' Up to 20 tries half a second apart, about 10 seconds in all, for the program's
                ' window to appear.
                Threading.Thread.Sleep(500)
                ui.Click(ui.Form.StopEmulatorToolStripMenuItem)
                If ui.Value("Result") = "True" Then
                    Exit For
                End If
            Next
            Assert.AreEqual("True", ui.Value("Result"))
            ui.Click(ui.Form.StopEmulatorToolStripMenuItem)
            ' A second Stop after a successful one finds nothing left to close, so Result is
            ' False.
            Assert.AreEqual("False", ui.Value("Result"))
            ' The arguments given after the bar are offered again as the item's second answer.
            Assert.AreEqual("-model 2", ui.Offered(ui.Form.StartEmulatorToolStripMenuItem, 2))
        End Using
    End Sub

End Class
