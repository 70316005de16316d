Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One dialog instance serves every command, so labels, text and box visibility set by one
    ''' handler remain on it for the next. A handler that needs the second box must show it again.
    ''' </summary>
    Private dlgUserInput As DlgUserInput

#Region "Control"

#Region "Copy/Paste"
    ''' <summary>
    ''' The handlers below share one shape: pick the function code, read dialog input only on OK,
    ''' build the buffer, call the child's WinHLLAPI delegate, then show requested and returned
    ''' values together. Each click handler expects an active MDIChildForm; with none, activeChild
    ''' is Nothing and the call fails.
    ''' </summary>
    Private Sub CopyPSToStringToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles CopyPSToStringToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = CopyPresentationSpaceToString
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim dataLength As UInt16
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            UInt32.TryParse(dlgUserInput.String2, dataLen)
            ' The upper bound is dataLen - 1, computed as Integer. So 80 gives an 80-byte buffer
            ' (indexes 0 to 79), and an empty or unparsable length leaves dataLen at 0 and gives
            ' an empty array.
            ReDim data(dataLen - 1)
            ' Kept apart because the call may change dataLen, and ShowResults needs the length
            ' that was asked for.
            dataLength = dataLen
            ' Prefixing "0" makes an empty entry parse as position 0.
            UInt32.TryParse("0" & dlgUserInput.String1, pos)

            'Call WinHLLAPI
            Dim dataPos As UInt16 = pos
            ' pos comes back carrying the call's result code, which the notification and intercept
            ' handlers test for 0. The requested position is copied to dataPos just above so it is
            ' not lost.
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, data, dataLength, dataPos, Nothing, 0, 0, pos)

        End If

    End Sub

    Private Sub CopyFieldToStringToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles CopyFieldToStringToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = CopyFieldToString
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim dataLength As UInt16
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            UInt32.TryParse(dlgUserInput.String2, dataLen)
            ReDim data(dataLen - 1)
            dataLength = dataLen
            UInt32.TryParse(dlgUserInput.String1, pos)

            'Call WinHLLAPI
            Dim dataPos As UInt16 = pos
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, data, dataLength, dataPos, Nothing, 0, 0, pos)

        End If

    End Sub

    Private Sub CopyStringToPSToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles CopyStringToPSToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = CopyStringToPresentationSpace
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim dataLength As UInt16
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            data = System.Text.Encoding.ASCII.GetBytes(dlgUserInput.String2)
            ' ASCII encoding gives one byte per character here, so the character count equals the
            ' byte count sent.
            dataLen = dlgUserInput.String2.Length
            dataLength = dataLen
            UInt32.TryParse(dlgUserInput.String1, pos)

            'Call WinHLLAPI
            Dim dataPos As UInt16 = pos
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, data, dataLength, dataPos, Nothing, 0, 0, pos)

        End If

    End Sub

    Private Sub CopyStringToFieldToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles CopyStringToFieldToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = CopyStringToField
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim dataLength As UInt16
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            data = System.Text.Encoding.ASCII.GetBytes(dlgUserInput.String2)
            dataLen = dlgUserInput.String2.Length
            dataLength = dataLen
            UInt32.TryParse("0" & dlgUserInput.String1, pos)

            'Call WinHLLAPI
            Dim dataPos As UInt16 = pos
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, data, dataLength, dataPos, Nothing, 0, 0, pos)

        End If

    End Sub

    Private Sub CopyOIAToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles CopyOIAToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = CopyOiA
        ' An upper bound of 102 makes a 103-byte array, matching dataLen.
        Dim data(102) As Byte
        Dim dataLen As UInt16 = 103
        ' Copy of the sent length; dataLen may come back changed, and both values are shown.
        Dim dataLenT As UInt16 = dataLen
        Dim pos As UInt16 = 0

        'Call WinHLLAPI
        activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

        'Show results
        ShowResults(fn, Nothing, dataLenT, 0, data, dataLen, 0, pos)

    End Sub

#End Region

#Region "Find"
    Private Sub FindFieldLengthToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles FindFieldLengthToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = FindFieldLength
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim dataLength As UInt16
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            data = System.Text.Encoding.ASCII.GetBytes(dlgUserInput.String1)
            ' Sent as 0. After the call dataLen goes to ShowResults as the returned value, while
            ' dataLength keeps the 0 that was sent.
            dataLen = 0
            dataLength = dataLen
            UInt32.TryParse(dlgUserInput.String2, pos)

            'Call WinHLLAPI 
            Dim dataPos As UInt16 = pos
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, data, dataLength, dataPos, Nothing, dataLen, 0, pos)

        End If

    End Sub

    Private Sub FindFieldPositionToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles FindFieldPositionToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = FindFieldPosition
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim dataLength As UInt16
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            data = System.Text.Encoding.ASCII.GetBytes(dlgUserInput.String1)
            dataLen = 0
            dataLength = dataLen
            UInt32.TryParse(dlgUserInput.String2, pos)

            'Call WinHLLAPI
            Dim dataPos As UInt16 = pos
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, data, dataLength, dataPos, Nothing, dataLen, 0, pos)

        End If

    End Sub

    Private Sub SearchFieldToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles SearchFieldToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = SearchField
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim dataLength As UInt16
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            data = System.Text.Encoding.ASCII.GetBytes(dlgUserInput.String1)
            ' Length in bytes of the search string.
            dataLen = data.Length
            dataLength = dataLen
            UInt32.TryParse(dlgUserInput.String2, pos)

            'Call WinHLLAPI
            Dim dataPos As UInt32 = pos
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, data, dataLength, dataPos, Nothing, dataLen, 0, pos)

        End If

    End Sub

    Private Sub SearchPSToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) _
                                            Handles SearchPSToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = SearchPresentationSpace
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim dataLength As UInt16
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            data = System.Text.Encoding.ASCII.GetBytes(dlgUserInput.String1)
            dataLen = data.Length
            dataLength = dataLen
            UInt32.TryParse(dlgUserInput.String2, pos)

            'Call WinHLLAPI
            Dim dataPos As UInt16 = pos
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, data, dataLength, dataPos, Nothing, dataLen, 0, pos)

        End If

    End Sub

#End Region

    Private Sub ReserveToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) _
                                            Handles ReserveToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = Reserve
        ' No buffer is passed, and only the returned code in pos is shown.
        Dim dataLen As UInt16 = 0
        Dim pos As UInt16 = 0

        'Call WinHLLAPI
        activeChild.whllapi.WinHLLAPIDelegate(fn, Nothing, dataLen, pos)

        'Show results
        ShowResults(fn, Nothing, 0, 0, Nothing, 0, 0, pos)

    End Sub

    Private Sub ReleaseToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles ReleaseToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = Release
        Dim dataLen As UInt16 = 0
        Dim pos As UInt16 = 0

        'Call WinHLLAPI
        activeChild.whllapi.WinHLLAPIDelegate(fn, Nothing, dataLen, pos)

        'Show results
        ShowResults(fn, Nothing, 0, 0, Nothing, 0, 0, pos)

    End Sub

#End Region

#Region "Transfer"

    Private Sub SendFileToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles SendFileToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = SendFile
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim pos As UInt16

        ' Send File and Receive File set up the dialog themselves rather than through
        ' GetUserInput, and they hide the second box; Start Emulator shows it again.
        dlgUserInput.Text = sender.ToString

        dlgUserInput.Description = _
            "Transfer a file from this PC to the Host computer." & Environment.NewLine & Environment.NewLine & _
            "z/VM CMS:" & Environment.NewLine & _
            "SEND pcfilename [sessionID:] fn ft fm [(options]" & Environment.NewLine & _
            "z/OS TSO:" & Environment.NewLine & _
            "SEND pcfilename [sessionID:] datasetname [(membername)] [(options]" & Environment.NewLine & _
            "z/VSE:" & Environment.NewLine & _
            "SEND pcfilename [sessionID:] hostfilename [(options]" & Environment.NewLine & Environment.NewLine & _
            "General Options -  ASCII CRLF APPEND" & Environment.NewLine & _
            "z/VM CMS Options - NOTRUNC RECFM F|V LRECL n" & Environment.NewLine & _
            "z/OS TSO Options - NOTRUNC RECFM(F|V|U) BLKSIZE(n) LRECL(n) SPACE(n[,n1]) unit" & Environment.NewLine & _
            "z/VSE Options - BLANK FILE=RDR|LST|PUN|TS|LIB [L=libname] [S=sublib]"

        dlgUserInput.Label1 = "Send Command:"
        ' Prefilled with the last accepted command, which is saved after the call below.
        dlgUserInput.String1 = My.Settings.SendCommand
        Dim s1Tooltip As String = _
            "Send command parameters that you would normally " & _
            "enter at the DOS prompt."
        dlgUserInput.toolTip1.SetToolTip(dlgUserInput.str1TextBox, s1Tooltip)
        dlgUserInput.str2Label.Hide()
        dlgUserInput.str2TextBox.Hide()

        'Display dialog to get user input
        dlgUserInput.ShowDialog()

        If dlgUserInput.DialogResult = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            data = System.Text.Encoding.ASCII.GetBytes(dlgUserInput.String1)
            dataLen = dlgUserInput.String1.Length
            pos = 0

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)
            My.Settings.SendCommand = dlgUserInput.String1

            'Show results
            ShowResults(fn, data, dataLen, 0, Nothing, 0, 0, pos)

        End If

    End Sub

    Private Sub ReceiveFileToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles ReceiveFileToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = ReceiveFile
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim pos As UInt16

        dlgUserInput.Text = sender.ToString

        dlgUserInput.Description = _
            "Transfer a file from the Host computer to this PC." & Environment.NewLine & Environment.NewLine & _
            "z/VM CMS:" & Environment.NewLine & _
            "RECEIVE pcfilename [sessionID:] fn ft fm [(options]" & Environment.NewLine & _
            "z/OS TSO:" & Environment.NewLine & _
            "RECEIVE pcfilename [sessionID:] datasetname [(membername)] [(options]" & Environment.NewLine & _
            "z/VSE:" & Environment.NewLine & _
            "RECEIVE pcfilename [sessionID:] hostfilename [(options]" & Environment.NewLine & Environment.NewLine & _
            "General Options -  ASCII CRLF APPEND" & Environment.NewLine & _
            "z/VM CMS Options - NOTRUNC" & Environment.NewLine & _
            "z/OS TSO Options - NOTRUNC" & Environment.NewLine & _
            "z/VSE Options - BLANK FILE=RDR|LST|PUN|TS|LIB [L=libname] [S=sublib]"

        dlgUserInput.Label1 = "Receive Command:"
        dlgUserInput.String1 = My.Settings.ReceiveCommand
        Dim s1Tooltip As String = _
            "RECEIVE command parameters that you would normally " & _
            "enter at the DOS prompt."
        dlgUserInput.toolTip1.SetToolTip(dlgUserInput.str1TextBox, s1Tooltip)
        dlgUserInput.str2Label.Hide()
        dlgUserInput.str2TextBox.Hide()

        'Display dialog to get user input
        dlgUserInput.ShowDialog()

        If dlgUserInput.DialogResult = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            data = System.Text.Encoding.ASCII.GetBytes(dlgUserInput.String1)
            dataLen = dlgUserInput.String1.Length
            pos = 0

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)
            My.Settings.ReceiveCommand = dlgUserInput.String1

            'Show results
            ShowResults(fn, data, dataLen, 0, Nothing, 0, 0, pos)

        End If

    End Sub

#End Region

#Region "Other Functions"
    Private Sub OtherFunctionsToolStripMenuItem_DropDownOpening( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles OtherFunctionsToolStripMenuItem.DropDownOpening

        Dim activeChild As MDIChildForm = _
                DirectCast(ActiveMdiChild, MDIChildForm)

        ' The menu can open with no child window. Unlike the click handlers, this one checks for
        ' that, and then leaves the items as they were.
        If activeChild IsNot Nothing Then
            With activeChild
                ' Each item follows one flag of the active child, so switching windows shows that
                ' window's state. The flags change only when a start or stop call returns 0 in
                ' pos.
                QueryHostUpdateToolStripMenuItem.Enabled = _
                    .HostNotificationStarted
                StopHostNotificationToolStripMenuItem.Enabled = _
                    .HostNotificationStarted
                GetKeyToolStripMenuItem.Enabled = _
                    .KeystrokeInterceptStarted
                PostInterceptStatusToolStripMenuItem.Enabled = _
                    .KeystrokeInterceptStarted
                StopKeystrokeInterceptToolStripMenuItem.Enabled = _
                    .KeystrokeInterceptStarted
                QueryCloseInterceptToolStripMenuItem.Enabled = _
                    .CloseInterceptStarted
                StopCloseInterceptToolStripMenuItem.Enabled = _
                    .CloseInterceptStarted
                DisconnectWindowServicesToolStripMenuItem.Enabled = _
                    .WindowServicesConnected
                QueryWindowCoordinatesToolStripMenuItem.Enabled = _
                    .WindowServicesConnected
                WindowStatusToolStripMenuItem.Enabled = _
                    .WindowServicesConnected
                ChangePSToolStripMenuItem.Enabled = _
                    .WindowServicesConnected
            End With
        End If

    End Sub

    Private Sub StartEmulatorToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                        ByVal e As System.EventArgs) _
                                        Handles StartEmulatorToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        dlgUserInput.Text = sender.ToString

        dlgUserInput.Description = _
            "Start the terminal emulator program."

        dlgUserInput.Label1 = "Path to executable file:"
        dlgUserInput.String1 = My.Settings.TerminalEmulatorFilename
        dlgUserInput.Label2 = "Command line parameters (Optional):"
        dlgUserInput.String2 = My.Settings.CommandLine
        dlgUserInput.str2Label.Show()
        dlgUserInput.str2TextBox.Show()

        'Display dialog to get user input
        dlgUserInput.ShowDialog()

        If dlgUserInput.DialogResult = _
           Windows.Forms.DialogResult.OK Then

            'Save executable path and command line in application settings
            My.Settings.TerminalEmulatorFilename = dlgUserInput.String1
            ' Both values are saved before the start attempt, so a path that fails to start still
            ' becomes the next default.
            My.Settings.CommandLine = dlgUserInput.String2

            'Initialize, releasing the Process object of an earlier start
            If Me.emulatorProcess IsNot Nothing Then Me.emulatorProcess.Close()
            Me.emulatorProcess = New Process

            With Me.emulatorProcess.StartInfo
                .FileName = dlgUserInput.String1
                .Arguments = dlgUserInput.String2
                ' The emulator window opens maximized.
                .WindowStyle = ProcessWindowStyle.Maximized
            End With

            Dim exceptionMessage As String = ""
            Try
                ' A failed start is caught and written to the output instead of raising, and
                ' emulatorProcess is left Nothing, as before any start.
                Me.emulatorProcess.Start()
            Catch ex As Exception
                exceptionMessage = ex.Message
                Me.emulatorProcess = Nothing
            End Try

            ' Each line right-aligns its label in 15 characters, e.g. "Path" gets 11 leading
            ' spaces.
            Dim sb As New System.Text.StringBuilder

            sb.AppendFormat("{0,15}: {1}{2}", "Function", "Start Emulator", Environment.NewLine)
            sb.AppendFormat("{0,15}: {1}{2}", "Path", dlgUserInput.String1, Environment.NewLine)
            sb.AppendFormat("{0,15}: {1}{2}", "Command line", _
                            dlgUserInput.String2, Environment.NewLine)

            If exceptionMessage.Length > 0 Then
                sb.AppendFormat("{0,15}: {1}{2}", "Exception", exceptionMessage, Environment.NewLine)
            End If

            sb.AppendFormat("{0}", Environment.NewLine)

            activeChild.TextBox.AppendText(sb.ToString)

        End If

    End Sub

    Private Sub StopEmulatorToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                    ByVal e As System.EventArgs) _
                                                        Handles StopEmulatorToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
                    DirectCast(ActiveMdiChild, MDIChildForm)

        ' CloseMainWindow only posts a close request to the main window; True means the request
        ' was sent, not that the emulator has exited. It returns False when there is no main
        ' window, and then the reference is kept so Stop can be tried again. With no emulator
        ' started it is False too.
        Dim result As Boolean = Me.emulatorProcess IsNot Nothing AndAlso Me.emulatorProcess.CloseMainWindow

        If result Then
            ' Close releases this Process object without waiting for the emulator to end.
            Me.emulatorProcess.Close()
            Me.emulatorProcess = Nothing
        End If

        Dim sb As New System.Text.StringBuilder

        sb.AppendFormat("{0,15}: {1}{2}", "Function", "Stop Emulator", Environment.NewLine)
        sb.AppendFormat("{0,15}: {1}{2}", "Result", result.ToString, Environment.NewLine)

        sb.AppendFormat("{0}", Environment.NewLine)

        activeChild.TextBox.AppendText(sb.ToString)

    End Sub

    Private Sub QuerySystemToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles QuerySystemToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = QuerySystem
        ' An upper bound of 34 gives a 35-byte buffer for the returned data.
        Dim data(34) As Byte
        Dim dataLen As UInt16 = 0
        Dim pos As UInt16 = 0

        'Call WinHLLAPI
        activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

        'Show results
        ShowResults(fn, Nothing, 0, 0, data, 0, 0, pos)

    End Sub

    Private Sub QuerySessionsToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles QuerySessionsToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = QuerySessions
        ' 312 bytes; the array bound of qsMaxSize - 1 gives exactly this many.
        Const qsMaxSize As UInt16 = 312
        Dim data(qsMaxSize - 1) As Byte
        Dim dataLen As UInt16 = qsMaxSize
        Dim pos As UInt16 = 0

        'Call WinHLLAPI
        activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

        'Show results
        ShowResults(fn, Nothing, 0, 0, data, 0, 0, pos)

    End Sub

    Private Sub QuerySessionStatusToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles QuerySessionStatusToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = QuerySessionStatus
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim dataLength As UInt16
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize 
            Const qsLen As UInt16 = 18
            ' 18-byte buffer. Only byte 0 is filled from input, and the other 17 stay 0.
            ReDim data(qsLen - 1)
            ' String1 must hold at least one character with a code from 0 to 255. Indexing an
            ' empty string throws, and so does CByte on a larger code.
            data(0) = CByte(AscW(dlgUserInput.String1(0)))
            dataLen = qsLen
            dataLength = qsLen
            pos = 0

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, Nothing, 0, 0, data, dataLen, 0, pos)

        End If

    End Sub

    Private Sub SetSessionParamentersToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles SetSessionParamentersToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = SetSessionParameters
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim dataLength As UInt16
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            dataLen = dlgUserInput.String1.Length
            data = System.Text.Encoding.ASCII.GetBytes(dlgUserInput.String1)
            dataLength = dataLen
            pos = 0

            'Parse parameters
            Dim parameters() As String = _
                dlgUserInput.String1.Split(","c, " "c)
            ' The input is split on commas and spaces; empty pieces from doubled separators match
            ' no case below.
            Dim parameter As String
            For Each parameter In parameters
                ' Matching is exact and case-sensitive, so "eab" leaves Eab unchanged, and a later
                ' NOEAB in the same string wins. The flag is set before the call and stays set
                ' even when the call returns a non-zero code.
                Select Case parameter
                    Case "EAB" : activeChild.Eab = True
                    Case "NOEAB" : activeChild.Eab = False
                End Select
            Next

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, data, dataLength, 0, Nothing, dataLen, 0, pos)

        End If

    End Sub

    Private Sub ResetSystemToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles ResetSystemToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = ResetSystem
        Dim dataLen As UInt16 = 0
        Dim pos As UInt16 = 0

        'Call WinHLLAPI
        activeChild.whllapi.WinHLLAPIDelegate(fn, Nothing, dataLen, pos)

        'Show results
        ShowResults(fn, Nothing, 0, 0, Nothing, 0, 0, pos)

    End Sub

#End Region

#Region "Notification"

    Private Sub StartHostNotificationToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles StartHostNotificationToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As Whllapi.FunctionCode = Whllapi.FunctionCode.StartHostNotification
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim dataLength As UInt16
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            dataLen = 256
            ReDim data(dataLen - 1)
            data = System.Text.Encoding.ASCII.GetBytes(dlgUserInput.String1)
            ' The call is told the buffer holds dataLen bytes, so it gets them all
            ReDim Preserve data(dataLen - 1)
            dataLength = dataLen
            pos = 0

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Save results
            If pos = 0 Then
                ' A result of 0 means the call succeeded, and only then is the flag set that
                ' enables Query Host Update and Stop Host Notification.
                activeChild.HostNotificationStarted = True
            End If

            'Show results
            ShowResults(fn, data, dataLength, 0, Nothing, dataLen, 0, pos)

        End If

    End Sub

    Private Sub QueryHostUpdateToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles QueryHostUpdateToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = QueryHostUpdate
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            ReDim data(0)
            ' Only the first character is sent, so String1 must be non-empty with a code from 0 to
            ' 255.
            data(0) = CByte(AscW(dlgUserInput.String1(0)))
            dataLen = 1
            pos = 0

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, data, dataLen, 0, Nothing, 0, 0, pos)

        End If

    End Sub

    Private Sub StopHostNotificationToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles StopHostNotificationToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = StopHostNotification
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            dataLen = 1
            ReDim data(0)
            data(0) = CByte(AscW(dlgUserInput.String1(0)))
            pos = 0

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Save results
            If pos = 0 Then
                ' On a non-zero result the flag stays True, and the related menu items stay
                ' enabled.
                activeChild.HostNotificationStarted = False
            End If

            'Show results
            ShowResults(fn, data, dataLen, 0, Nothing, 0, 0, pos)

        End If

    End Sub

#End Region

#Region "Intercept"

    Private Sub PauseToolStripMenuItem_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles PauseToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = Pause
        Dim pauseSeconds As UInt16
        Dim pos As UInt16 = 0

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            UInt16.TryParse(dlgUserInput.String1, pauseSeconds)
            ' The value sent is twice the number entered, e.g. 5 sends 10. It travels in the
            ' length argument, and no data buffer is passed.
            Dim pauseHalfSeconds As UInt16 = pauseSeconds * 2

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, Nothing, pauseHalfSeconds, pos)

            'Show results
            ShowResults(fn, Nothing, pauseHalfSeconds, 0, Nothing, 0, 0, pos)

        End If

    End Sub

    Private Sub StartKeystrokeInterceptToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles StartKeystrokeInterceptToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = StartKeystrokeIntercept
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            dataLen = 256
            ' 256-byte buffer, zero-filled past the entered text.
            ReDim data(dataLen - 1)
            ' Input longer than 256 characters runs past the buffer and throws; each character
            ' code must be 0 to 255.
            For i As Integer = 0 To dlgUserInput.String1.Length - 1
                data(i) = CByte(AscW(dlgUserInput.String1(i)))
            Next
            pos = 0

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Save results
            If pos = 0 Then
                ' Success enables Get Key, Post Intercept Status and Stop Keystroke Intercept.
                activeChild.KeystrokeInterceptStarted = True
            End If

            'Show results
            ShowResults(fn, data, dataLen, 0, Nothing, 0, 0, pos)

        End If

    End Sub

    Private Sub GetKeyToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles GetKeyToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = GetKey
        Dim dataLen As UInt16
        Dim data() As Byte
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            dataLen = 8
            ReDim data(dataLen - 1)
            Dim sentData(dataLen - 1) As Byte
            For i As Integer = 0 To dlgUserInput.String1.Length - 1
                data(i) = CByte(AscW(dlgUserInput.String1(i)))
                sentData(i) = data(i)
            Next
            pos = 0

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, sentData, dataLen, 0, data, dataLen, 0, pos)

        End If
    End Sub

    Private Sub PostInterceptStatusToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles PostInterceptStatusToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = PostInterceptStatus
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            dataLen = 2
            ' 2-byte buffer: at most two characters fit, and unused bytes stay 0.
            ReDim data(dataLen - 1)
            For i As Integer = 0 To dlgUserInput.String1.Length - 1
                data(i) = CByte(AscW(dlgUserInput.String1(i)))
            Next
            pos = 0

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, data, dataLen, 0, Nothing, 0, 0, pos)

        End If

    End Sub

    Private Sub StopKeystrokeInterceptToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles StopKeystrokeInterceptToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = StopKeystrokeIntercept
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            dataLen = 1
            ReDim data(0)
            ' Byte 32 is the default, and only an entry of exactly one character replaces it, so
            ' empty or longer input still sends 32.
            data(0) = 32
            If dlgUserInput.String1.Length = 1 Then
                data(0) = CByte(AscW(dlgUserInput.String1(0)))
            End If
            pos = 0

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Save results
            If pos = 0 Then
                ' Only success clears the flag and disables the related items.
                activeChild.KeystrokeInterceptStarted = False
            End If

            'Show results
            ShowResults(fn, data, dataLen, 0, Nothing, 0, 0, pos)

        End If

    End Sub

    Private Sub StartCloseInterceptToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles StartCloseInterceptToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = StartCloseIntercept
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            dataLen = 5
            ' 5-byte buffer; only byte 0 is set, and bytes 1 to 4 stay 0.
            ReDim data(dataLen - 1)
            ' Same default rule as Stop Keystroke Intercept: 32 unless exactly one character is
            ' entered.
            data(0) = 32
            If dlgUserInput.String1.Length = 1 Then
                data(0) = CByte(AscW(dlgUserInput.String1(0)))
            End If
            pos = 0

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Save results
            If pos = 0 Then
                ' Success enables Query Close Intercept and Stop Close Intercept.
                activeChild.CloseInterceptStarted = True
            End If

            'Show results
            ShowResults(fn, data, dataLen, 0, data, dataLen, 0, pos)

        End If

    End Sub

    Private Sub StopCloseInterceptToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles StopCloseInterceptToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = StopCloseIntercept
        Dim dataLen As UInt16
        Dim data As Byte()
        Dim pos As UInt16

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize
            dataLen = 1
            ReDim data(0)
            ' Same default rule: 32 unless exactly one character is entered.
            data(0) = 32
            If dlgUserInput.String1.Length = 1 Then
                data(0) = CByte(AscW(dlgUserInput.String1(0)))
            End If
            pos = 0

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Save results
            If pos = 0 Then
                ' Cleared only on success, so a failed stop keeps those items enabled.
                activeChild.CloseInterceptStarted = False
            End If

            'Show results
            ShowResults(fn, data, dataLen, 0, Nothing, 0, 0, pos)

        End If

    End Sub

#End Region

#Region "Window services"

    Private Sub QueryCloseInterceptToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles QueryCloseInterceptToolStripMenuItem.Click

        Dim pos As UInt16
        Dim data As Byte() = CallWithSessionID(sender, QueryCloseIntercept, 1, 0, pos)
        If data IsNot Nothing Then
            ShowResults(QueryCloseIntercept, data, 1, 0, Nothing, 0, 0, pos)
        End If

    End Sub

    Private Sub ConnectWindowServicesToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles ConnectWindowServicesToolStripMenuItem.Click, DisconnectWindowServicesToolStripMenuItem.Click

        Dim fn As UInt16 = ConnectWindowServices
        If sender Is DisconnectWindowServicesToolStripMenuItem Then
            fn = DisconnectWindowServices
        End If
        Dim pos As UInt16
        Dim data As Byte() = CallWithSessionID(sender, fn, 1, 0, pos)
        If data IsNot Nothing Then
            'Save results
            If pos = 0 Then
                ' Enables the window services items while connected
                DirectCast(ActiveMdiChild, MDIChildForm).WindowServicesConnected = (fn = ConnectWindowServices)
            End If
            ShowResults(fn, data, 1, 0, Nothing, 0, 0, pos)
        End If

    End Sub

    Private Sub QueryWindowCoordinatesToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles QueryWindowCoordinatesToolStripMenuItem.Click

        Dim pos As UInt16
        ' Bytes 1 to 16 come back as left, top, right and bottom, 4 bytes each
        Dim data As Byte() = CallWithSessionID(sender, QueryWindowCoordinates, 17, 0, pos)
        If data IsNot Nothing Then
            Dim coordinates As String = String.Format("{0,15}: {1}, {2}, {3}, {4}{5}", "Coordinates", BitConverter.ToInt32(data, 1), _
                BitConverter.ToInt32(data, 5), BitConverter.ToInt32(data, 9), BitConverter.ToInt32(data, 13), Environment.NewLine)
            ShowResults(QueryWindowCoordinates, Nothing, 17, 0, data, 17, 0, pos, coordinates)
        End If

    End Sub

    Private Sub WindowStatusQueryToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles WindowStatusQueryToolStripMenuItem.Click

        Dim pos As UInt16
        Dim data As Byte() = CallWithSessionID(sender, Whllapi.FunctionCode.WindowStatus, 16, Whllapi.WindowStatus.Query, pos)
        If data IsNot Nothing Then
            ' Bytes 2 and 3 come back as the state flags
            Dim state As Whllapi.SetWindowStatus = CType(BitConverter.ToUInt16(data, 2), Whllapi.SetWindowStatus)
            ShowResults(Whllapi.FunctionCode.WindowStatus, Nothing, 16, 0, data, 16, 0, pos, _
                        String.Format("{0,15}: {1}{2}", "Window status", state.ToString, Environment.NewLine))
        End If

    End Sub

    Private Sub WindowStatusToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles WindowStatusToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = Whllapi.FunctionCode.WindowStatus
        Dim dataLen As UInt16 = 16
        Dim data(dataLen - 1) As Byte
        Dim pos As UInt16 = 0

        ' The dialog for this function code asks for the session ID alone, so this one is set up
        ' here, as Start Emulator does
        dlgUserInput.Text = sender.ToString
        dlgUserInput.Description = "Set the terminal emulation window size, location and visible state."
        dlgUserInput.Label1 = "Session ID:"
        dlgUserInput.String1 = "A"
        dlgUserInput.Label2 = "Window state (for example MAXIMIZE, or SHOW,ACTIVATE):"
        dlgUserInput.String2 = "MAXIMIZE"
        dlgUserInput.str2Label.Show()
        dlgUserInput.str2TextBox.Show()

        'Display dialog to get user input
        If dlgUserInput.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim state As Whllapi.SetWindowStatus
            If Not [Enum].TryParse(dlgUserInput.String2, True, state) Then
                MessageBox.Show("Not a window state: " & dlgUserInput.String2)
                Return
            End If

            'Initialize
            data(0) = CByte(AscW(dlgUserInput.String1(0)))
            data(1) = Whllapi.WindowStatus._Set
            ' Bytes 2 and 3 hold the flags, low byte first
            BitConverter.GetBytes(CType(state, UInt16)).CopyTo(data, 2)

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, data, 16, 0, Nothing, 0, 0, pos, _
                        String.Format("{0,15}: {1}{2}", "Window status", state.ToString, Environment.NewLine))

        End If

    End Sub

    Private Sub ChangePSToolStripMenuItem_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles ChangePSToolStripMenuItem.Click

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        Dim fn As UInt16 = Whllapi.FunctionCode.ChangePresentationSpaceWindowName
        Dim pos As UInt16 = 0

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) = _
           Windows.Forms.DialogResult.OK Then

            'Initialize: session ID, set or reset, then the name ended by a zero byte
            Dim name As Byte() = System.Text.Encoding.ASCII.GetBytes(dlgUserInput.String2)
            Dim data(name.Length + 2) As Byte
            data(0) = CByte(AscW(dlgUserInput.String1(0)))
            ' An empty name resets the window title
            data(1) = If(name.Length = 0, Whllapi.ChangePresentationSpaceWindowName.Reset, Whllapi.ChangePresentationSpaceWindowName._Set)
            name.CopyTo(data, 2)
            Dim dataLen As UInt16 = data.Length

            'Call WinHLLAPI
            activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)

            'Show results
            ShowResults(fn, data, data.Length, 0, Nothing, 0, 0, pos)

        End If

    End Sub

    ''' <summary>
    ''' Asks for the session ID with the dialog of fn and calls WinHLLAPI with a buffer of dataLen
    ''' bytes that holds it in byte 0 and second in byte 1. Returns the buffer as the call left it,
    ''' and the return code in pos, or Nothing when the dialog is cancelled.
    ''' </summary>
    Private Function CallWithSessionID(ByVal sender As Object, ByVal fn As UInt16, ByVal dataLen As UInt16, _
                                       ByVal second As Byte, ByRef pos As UInt16) As Byte()

        ' Get a reference to the active MDI child form
        Dim activeChild As MDIChildForm = _
            DirectCast(ActiveMdiChild, MDIChildForm)

        'Display dialog to get user input
        If dlgUserInput.GetUserInput(sender.ToString, fn) <> _
           Windows.Forms.DialogResult.OK Then
            Return Nothing
        End If

        'Initialize
        Dim data(dataLen - 1) As Byte
        data(0) = CByte(AscW(dlgUserInput.String1(0)))
        If dataLen > 1 Then
            data(1) = second
        End If
        pos = 0

        'Call WinHLLAPI
        activeChild.whllapi.WinHLLAPIDelegate(fn, data, dataLen, pos)
        Return data

    End Function

#End Region

End Class
