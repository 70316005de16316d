Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A single dialog instance is created here and shared by every command that prompts for input.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        ' Create the user input dialog
        dlgUserInput = New DlgUserInput()

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Show default controls
        DisplayMenuItemsForChildWindow(False)

        ' Turn off the Edit menu until a text window is active
        MenuStrip1.Items(MenuStrip1.Items.IndexOfKey("EditToolStripMenuItem")).Visible = False

        ' The toolbar shows at start
        ToolbarToolStripMenuItem.Checked = True

        ' Create the text box print object
        textPrinter = New TextBoxPrint

        ' Add idle processing event handler
        AddHandler Application.Idle, AddressOf onIdle

    End Sub

    ''' <summary>
    ''' Application.Idle is a static event, so a handler left attached would keep this form
    ''' referenced and keep calling onIdle after the form has closed.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Remove idle processing event handler
        RemoveHandler Application.Idle, AddressOf onIdle

        ' Save the settings
        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' Runs each time the message queue empties, so the menu and button states follow the active
    ''' window, its selection and the clipboard without any per-event updates.
    ''' </summary>
    Private Sub onIdle(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Determine if there is an active child form
        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)

        ' Test if any MDI children are active
        If Not activeChild Is Nothing Then

            ' Enable menu items for child windows
            Me.PrintToolStripMenuItem.Enabled = True
            Me.PrintPreviewToolStripMenuItem.Enabled = True
            Me.PageSetupToolStripMenuItem.Enabled = True
            Me.PrintToolStripButton.Enabled = True
            Me.SaveToolStripMenuItem.Enabled = True
            Me.SaveAsToolStripMenuItem.Enabled = True
            Me.SaveToolStripButton.Enabled = True

            ' Paste only enabled if there is text on the clipboard
            Dim data As IDataObject = Clipboard.GetDataObject()
            ' Mono gives Nothing while the clipboard is empty
            Me.PasteToolStripMenuItem.Enabled = data IsNot Nothing AndAlso data.GetDataPresent(DataFormats.Text)
            Me.PasteToolStripButton.Enabled = Me.PasteToolStripMenuItem.Enabled

            ' Cut and copy only enabled if text is selected in the active text box
            If activeChild.TextBox.SelectedText.Length > 0 Then
                Me.CutToolStripMenuItem.Enabled = True
                Me.CopyToolStripMenuItem.Enabled = True
                Me.CutToolStripButton.Enabled = True
                Me.CopyToolStripButton.Enabled = True
            Else
                Me.CutToolStripMenuItem.Enabled = False
                Me.CopyToolStripMenuItem.Enabled = False
                Me.CutToolStripButton.Enabled = False
                Me.CopyToolStripButton.Enabled = False
            End If

        Else

            ' Disable menu items for child windows
            Me.PrintToolStripMenuItem.Enabled = False
            Me.PrintPreviewToolStripMenuItem.Enabled = False
            Me.PageSetupToolStripMenuItem.Enabled = False
            Me.PrintToolStripButton.Enabled = False
            Me.SaveToolStripMenuItem.Enabled = False
            Me.SaveAsToolStripMenuItem.Enabled = False
            Me.SaveToolStripButton.Enabled = False
            Me.CutToolStripMenuItem.Enabled = False
            Me.CopyToolStripMenuItem.Enabled = False
            Me.PasteToolStripMenuItem.Enabled = False
            Me.CutToolStripButton.Enabled = False
            Me.CopyToolStripButton.Enabled = False
            Me.PasteToolStripButton.Enabled = False

        End If

    End Sub

    Private Sub NewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click, NewToolStripButton.Click

        Dim childForm As MDIChildForm

        ' Ask the user for the file
        dlgUserInput.Text = "Whllapi Dll"
        dlgUserInput.Description = "Specify the Whllapi Dll file."
        dlgUserInput.Label1 = "Path to the Whllapi Dll:"
        ' IntPtr.Size is 4 in a 32-bit process. Separate paths are kept because a process can only
        ' load a DLL built for its own bitness.
        If IntPtr.Size = 4 Then
            dlgUserInput.String1 = My.Settings.WhllapiDll
        Else
            dlgUserInput.String1 = My.Settings.WhllapiDll64
        End If
        dlgUserInput.str2Label.Hide()
        dlgUserInput.str2TextBox.Hide()

        ' If the user clicked OK then
        dlgUserInput.ShowDialog()
        If dlgUserInput.DialogResult = DialogResult.OK Then

            ' Construct the Whllapi object
            Dim whllapiLib As New Whllapi()

            ' Load the Whllapi Dll
            If Not whllapiLib.LoadDll(dlgUserInput.String1) Then
                MessageBox.Show("WinHLLAPI initialization failed")
                Return
            End If

            ' Save Whllapi path in settings
            If IntPtr.Size = 4 Then
                ' The path is stored only after the DLL has loaded, so a failed attempt keeps the
                ' last working path.
                My.Settings.WhllapiDll = dlgUserInput.String1
            Else
                My.Settings.WhllapiDll64 = dlgUserInput.String1
            End If

            ' Create a window
            childForm = New MDIChildForm()
            ' MdiParent is set before Show so that the window opens inside this form.
            childForm.MdiParent = Me
            childForm.whllapi = whllapiLib

            ' Display the form
            childForm.Show()

            ' Show menu items for child windows
            Me.DisplayMenuItemsForChildWindow(True)

            ' Test the connection to the Whllapi library
            Dim code As Whllapi.ReturnCode
            ' Bytes 0 and 1 receive the version numbers and bytes 2 to 127 the description, 128
            ' bytes in all.
            Dim version(127) As Byte
            Dim requestedVersion As Integer = 1
            code = childForm.whllapi.WinHLLAPIStartupDelegate(requestedVersion, version)
            ' All 126 description bytes are decoded, including any trailing zero bytes, and bytes
            ' above 127 become '?'.
            Dim desc As String = System.Text.ASCIIEncoding.ASCII.GetString(version, 2, 126)
            childForm.TextBox.Text = ""
            childForm.TextBox.Text &= "WinHLLAPIStartup()" & Environment.NewLine
            ' The return code is shown both as a number and as its enum name.
            childForm.TextBox.Text &= "    Return code: " & code.ToString("D") & " (" & code.ToString & ")" & Environment.NewLine
            childForm.TextBox.Text &= "        Version: " & version(0).ToString & "." & version(1).ToString & Environment.NewLine
            childForm.TextBox.Text &= "    Description: " & desc
            childForm.TextBox.Text &= Environment.NewLine
            childForm.TextBox.Text &= Environment.NewLine

        End If

    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, OpenToolStripButton.Click

        ' Open and Save As use the same default extension and filter.
        OpenFileDialog1.DefaultExt = fileDialogDefaultExt
        OpenFileDialog1.Filter = fileDialogFilter
        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then

            ' Read all text from file
            Dim fileText As String
            ' If the file cannot be read, the message is shown and no window is opened.
            Try
                fileText = File.ReadAllText(OpenFileDialog1.FileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return
            End Try

            ' Create new window and fill with text from file
            Dim newChildForm As New MDIChildForm()
            newChildForm.MdiParent = Me
            newChildForm.TextBox.Text = fileText
            newChildForm.Show()

        End If

    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click, SaveToolStripButton.Click

        ' Get the active MDI child form
        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)

        If (Not activeChild Is Nothing) Then

            ' Child exists, do we know the file path?
            If activeChild.Text <> "WHLLAPI" Then
                ' The title WHLLAPI marks a window that has no file yet; any other title is used
                ' as the file path.
                WriteFile(activeChild.Text, activeChild.TextBox.Text)
            Else
                SaveAsToolStripMenuItem_Click(sender, e)
            End If

        Else
            ' Save as, new window
            SaveAsToolStripMenuItem_Click(sender, e)

        End If

    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click

        ' Get the active MDI child form
        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)

        ' If no active child form exists we can't save  
        If (Not activeChild Is Nothing) Then

            ' Prompt for file name
            SaveFileDialog1.DefaultExt = fileDialogDefaultExt
            SaveFileDialog1.Filter = fileDialogFilter
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then

                ' Save and set path if successfull
                If WriteFile(SaveFileDialog1.FileName, activeChild.TextBox.Text) = True Then
                    ' The title, and with it the path that Save uses, changes only when the write
                    ' succeeds.
                    activeChild.Text = SaveFileDialog1.FileName
                End If

            End If

        End If

    End Sub

    Private Sub PageSetupToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageSetupToolStripMenuItem.Click

        ' Display page setup dialog; what is chosen there is what is printed
        PageSetupDialog1.Document = Me.PrintDocument1
        PageSetupDialog1.ShowDialog()

    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click

        ' Display print preview dialog. Mono's Print and Print Preview dialogs each leave their
        ' controller in the document, so it gets a plain one first.
        PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
        PrintPreviewDialog1.Document = Me.PrintDocument1
        PrintPreviewDialog1.ShowDialog()

    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click, PrintToolStripButton.Click

        PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
        PrintDialog1.Document = Me.PrintDocument1
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Get the active MDI child form
        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)
        If (Not activeChild Is Nothing) Then
            ' PrintDocument raises PrintPage again for as long as HasMorePages is True, so
            ' printing continues page by page until Print returns False.
            e.HasMorePages = textPrinter.Print(activeChild.TextBox, e)
        End If

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

        ' Closing the main window ends the program; FormClosing saves the settings
        Me.Close()

    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click, CutToolStripButton.Click

        ' Get the active MDI child and cut text
        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)
        If (Not activeChild Is Nothing) Then
            activeChild.TextBox.Cut()
        End If

    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click, CopyToolStripButton.Click

        ' Get the active MDI child and copy 
        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)
        If (Not activeChild Is Nothing) Then
            activeChild.TextBox.Copy()
        End If

    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click, PasteToolStripButton.Click

        ' Get the active MDI child and paste
        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)
        If (Not activeChild Is Nothing) Then
            activeChild.TextBox.Paste()
        End If

    End Sub

    ''' <summary>
    ''' These items are enabled when the menu opens, rather than in onIdle, and depend on the
    ''' connection state of the active window.
    ''' </summary>
    Private Sub PSFunctionToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles PSFunctionToolStripMenuItem.DropDownOpening

        ' Get the active MDI child
        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)

        ' Test if any MDI children are active
        If Not (activeChild Is Nothing) Then

            ' Enable menu items based on connection to the PS
            Me.DisconnectPSToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.SendKeyToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.WaitToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.CopyPSToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.SearchPSToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.QueryCursorLocationToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.CopyPSToStringToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.ReserveToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.ReleaseToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.CopyOIAToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.QueryFieldAttributeToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.CopyStringToPSToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.CopyFieldToStringToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.SearchFieldToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.FindFieldPositionToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.FindFieldLengthToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.CopyStringToFieldToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.SetCursorToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected
            Me.ConvertPositionRowColToolStripMenuItem.Enabled = activeChild.PresentationSpaceConnected

        End If

    End Sub

    Private Sub ConnectPSToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnectPSToolStripMenuItem.Click

        ' Declare variables
        Dim activeChild As MDIChildForm

        ' Ask the user for input
        Dim function_code As UInt16 = ConnectPresentationSpace
        If (dlgUserInput.GetUserInput(sender.ToString, function_code) = DialogResult.OK) Then

            ' Initialize variables for Whllapi
            Dim ar As Byte() = {CByte(AscW(dlgUserInput.String1.Chars(0)))}                     ' place holder, pass the string parameter here
            ' ar holds just the first character of the input as a one-byte session ID, so le and
            ' sl are 1.
            Dim le As UInt16 = ar.Length                                                            ' length of string
            Dim sl As UInt16 = le                                                                   ' string length
            Dim rc As UInt16 = 0                                                                    ' check the return code (failure=1, success=0)

            ' Get the active MDI child
            activeChild = CType(Me.ActiveMdiChild, MDIChildForm)

            ' Invoke Whllapi to make the connection
            activeChild.whllapi.WinHLLAPIDelegate(function_code, ar, le, rc)

            ' If the connection was successfull then
            If rc = 0 Then

                ' Keep track of session and state
                activeChild.SessionID = Chr(ar(0))
                ' The session ID is read back from ar after the call, and CopyPS later matches it
                ' against the session query to find the screen size. Any nonzero return code
                ' leaves the window unconnected, so the PS menu items stay disabled.
                activeChild.PresentationSpaceConnected = True

            End If

            ' Show the return code
            ShowResults(function_code, ar, sl, 0, Nothing, 0, 0, rc)

        End If

    End Sub

    Private Sub DisconnectPSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisconnectPSToolStripMenuItem.Click

        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)

        ' Disconnect from the presentation space
        Dim function_code As UInt16 = DisconnectPresentationSpace

        Dim len As UInt16 = 0                                       ' length
        Dim rc As UInt16 = 0                                        ' return code
        ' This call takes no data, so Nothing is passed with a length of 0.
        activeChild.whllapi.WinHLLAPIDelegate(function_code, Nothing, len, rc)

        ' If disconnected then set state
        If rc = 0 Then
            activeChild.PresentationSpaceConnected = False
        End If

        ' Show the results
        ShowResults(function_code, Nothing, 0, 0, Nothing, 0, 0, rc)

    End Sub

    Private Sub SendKeyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendKeyToolStripMenuItem.Click

        ' Get the active MDI child form
        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)

        Dim function_code As UInt16 = SendKey

        ' Ask the user for input
        If (dlgUserInput.GetUserInput(sender.ToString, function_code) = DialogResult.OK) Then

            ' Truncate length if too long
            If (dlgUserInput.String1.Length > 255) Then
                ' Capping at 255 characters keeps both the length and the byte array at 255 or
                ' less.
                dlgUserInput.String1 = dlgUserInput.String1.Substring(0, 255)
            End If

            ' Pass the input to WinHLLAPIDelegate   
            Dim keyData As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(dlgUserInput.String1)    ' place holder, pass the string parameter here
            ' ASCII encoding gives one byte per character, replacing non-ASCII characters with
            ' '?', so this length equals the byte count of keyData.
            Dim length As UInt16 = dlgUserInput.String1.Length
            ' The copy is taken before the call, so the results show the length that was sent even
            ' if the call changes length.
            Dim sl As UInt16 = length                               ' Copy of length
            Dim rc As UInt16 = 0                                    ' return code
            activeChild.whllapi.WinHLLAPIDelegate(function_code, keyData, length, rc)

            ' Show the results
            ShowResults(function_code, keyData, sl, 0, Nothing, 0, 0, rc)

        End If

    End Sub

    Private Sub WaitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WaitToolStripMenuItem.Click

        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)

        ' Initialization
        Dim function_code As UInt16 = Wait
        Dim len As UInt16 = 0                                       ' Length
        Dim rc As UInt16 = 0                                        ' Return code

        activeChild.whllapi.WinHLLAPIDelegate(function_code, Nothing, len, rc)           ' function call

        ' Show the results
        ShowResults(function_code, Nothing, 0, 0, Nothing, 0, 0, rc)

    End Sub

    Private Sub QueryCursorLocationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QueryCursorLocationToolStripMenuItem.Click

        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)

        ' Initialization
        Dim function_code As UInt16 = QueryCursorLocation
        Dim len As UInt16 = 0                                       ' Length 
        Dim rc As UInt16 = 0
        ' The value the call leaves in len is what the results report as the output.
        activeChild.whllapi.WinHLLAPIDelegate(function_code, Nothing, len, rc)

        ' Show the results
        ShowResults(function_code, Nothing, 0, 0, Nothing, len, 0, rc)

    End Sub

    Private Sub SetCursorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetCursorToolStripMenuItem.Click

        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)

        Dim function_code As UInt16 = SetCursor

        If (dlgUserInput.GetUserInput(sender.ToString, function_code) = DialogResult.OK) Then
            Dim len As UInt16 = 0                                                        ' Length (Ignored when data is Byte array)
            ' Input that does not parse leaves len at 0, so the cursor request is sent with
            ' position 0.
            UInteger.TryParse(dlgUserInput.String1, len)
            Dim sl As UInt16 = len                                                       ' Stored length
            Dim rc As UInt16 = 0
            ' The position is passed in the fourth argument and the call leaves its return code
            ' there, which is why sl keeps the requested position for display.
            activeChild.whllapi.WinHLLAPIDelegate(function_code, Nothing, rc, len)

            ' Show the results
            ShowResults(function_code, Nothing, 0, sl, Nothing, rc, 0, len)
        End If

    End Sub

    Private Sub ConvertPositionRowColToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConvertPositionRowColToolStripMenuItem.Click

        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)

        Dim function_code As Whllapi.FunctionCode = Whllapi.FunctionCode.Convert              ' function code

        If (dlgUserInput.GetUserInput(sender.ToString, function_code) = DialogResult.OK) Then
            Dim input_data(2) As Byte                                                ' Input data, function code
            ' Padding to two characters keeps Substring(0, 2) and Chars(1) from failing on shorter
            ' input.
            While (dlgUserInput.String1.Length < 2)
                dlgUserInput.String1 &= " "
            End While
            ' Only the first two characters are sent, and the second one selects how String2 is
            ' read.
            input_data = System.Text.ASCIIEncoding.ASCII.GetBytes(dlgUserInput.String1.Substring(0, 2))
            Dim length As UInt16 = 0                                                     ' Length of input and effective length of output
            Dim position As UInt16 = 0                                                   ' Position
            If dlgUserInput.String1.Chars(1) = "P" Then
                UInteger.TryParse(dlgUserInput.String2, position)                                           ' Convert position to a number
            End If
            If dlgUserInput.String1.Chars(1) = "R" Then
                ' Positions separated by comma or colon
                Dim rowColumn() As String = dlgUserInput.String2.Split(", :".ToCharArray, StringSplitOptions.RemoveEmptyEntries) ' Row and column
                ' For example, 12:40 sets length to 12 and position to 40 before the call. With
                ' fewer than two parts, or a second character other than P or R, both stay 0.
                If rowColumn.Length >= 2 Then
                    UInteger.TryParse(rowColumn(0), length)                                 ' Row (Length is used as temporary value holder)
                    UInteger.TryParse(rowColumn(1), position)                               ' Column (Position is used as temporary value holder)
                End If
            End If
            ' The call overwrites position, so its input value is saved first for the results.
            Dim sl As UInt16 = position                                                 ' SL save the value of position
            ' Make a WinHLLAPI call
            activeChild.whllapi.WinHLLAPIDelegate(function_code, input_data, length, position)
            ' Show the results
            ShowResults(function_code, input_data, 2, sl, Nothing, length, 0, position)
        End If
    End Sub

    Private Sub QueryFieldAttributeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QueryFieldAttributeToolStripMenuItem.Click

        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)

        Dim function_code As UInt16 = QueryFieldAttribute
        If (dlgUserInput.GetUserInput(sender.ToString, function_code) = DialogResult.OK) Then
            Dim sp As UInt16 = 0
            Dim pos As UInt16 = 0

            ' Input that is not a whole number from 0 to 65535 leaves pos at 0.
            UInt16.TryParse(dlgUserInput.String1, pos)                              'Convert pos to a number
            Dim temp_pos As UInt16 = pos
            ' Make a WinHLLAPI call
            activeChild.whllapi.WinHLLAPIDelegate(function_code, Nothing, sp, pos)
            ' The call leaves its return code in pos, so temp_pos keeps the requested position and
            ' sp holds the value shown as output.
            ' Show the results
            ShowResults(function_code, Nothing, 0, temp_pos, Nothing, sp, 0, pos)
        End If
    End Sub

    Private Sub CopyPSToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyPSToolStripMenuItem.Click

        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)

        Dim function_code As UInt16 = QuerySessions
        ' Room for 26 session entries of 12 bytes each.
        Dim len As UInt16 = 312
        Dim queryData(len - 1) As Byte
        Dim rc As UInt16 = 0
        activeChild.whllapi.WinHLLAPIDelegate(function_code, queryData, len, rc)
        ' On a failed query the whole 312-byte buffer is shown and the screen copy is not
        ' attempted.
        If (rc <> 0) Then
            ShowResults(function_code, queryData, queryData.GetLength(0), 0, Nothing, 0, 0, rc)
            Return
        End If

        ' Default to 80 x 24 if the session is not found
        Dim screenSize As UInt32 = 1920
        ' Get the size of the PS - find session
        For i As Integer = 0 To len - 1 Step 12
            ' Byte 0 of each entry is compared with the one-character session ID saved at connect
            ' time. The loop bound uses len as the query call left it.
            If queryData(i) = AscW(activeChild.SessionID) Then
                ' Each session entry is 12 bytes, and bytes 10 and 11 of the matching entry hold
                ' the screen size low byte first; for example, 0x80 and 0x07 give 7 * 256 + 128 =
                ' 1920.
                screenSize = queryData(i + 11) * 256 + queryData(i + 10)
                Exit For
            End If
        Next

        function_code = CopyPresentationSpace
        len = screenSize
        If (activeChild.Eab) Then
            ' With Eab set the buffer is doubled; for example, 1920 becomes 3840 bytes.
            len = len * 2
        End If
        ' psData is sized to len after any doubling, so the copy call is given a buffer exactly as
        ' long as the length it receives.
        Dim psData(len - 1) As Byte
        ' Copy entire string to characterstring.
        activeChild.whllapi.WinHLLAPIDelegate(function_code, psData, len, rc)

        ' Show the results
        ShowResults(function_code, Nothing, 0, 0, psData, len, 0, rc)
    End Sub

    Private Sub ToolbarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolbarToolStripMenuItem.Click

        ' Show or hide the toolbar, checked while it shows
        ToolStrip1.Visible = Not ToolbarToolStripMenuItem.Checked
        ToolbarToolStripMenuItem.Checked = ToolStrip1.Visible

    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub AboutWHLLAPI3270VBToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutWHLLAPI3270VBToolStripMenuItem.Click, HelpToolStripButton.Click

        MessageBox.Show("WHLLAPI3270VB " & My.Application.Info.Version.ToString & Environment.NewLine & Environment.NewLine & _
                        "Tries out a terminal emulator's WinHLLAPI library by hand: File > New loads the library, and each " & _
                        "item of the PS Function and Other Functions menus makes one WinHLLAPI call.", "About WHLLAPI3270VB")

    End Sub

    ''' <summary>
    ''' Shows or hides the menus that need a session window.
    ''' </summary>
    Private Sub DisplayMenuItemsForChildWindow(ByVal show As Boolean)

        Me.EditToolStripMenuItem.Visible = show
        Me.PSFunctionToolStripMenuItem.Visible = show
        Me.OtherFunctionsToolStripMenuItem.Visible = show
        Me.WindowToolStripMenuItem.Visible = show

    End Sub

    ''' <summary>
    ''' Writes text to the file at path. On failure shows why and returns False.
    ''' </summary>
    Private Function WriteFile(ByVal path As String, ByVal text As String) As Boolean

        Try
            File.WriteAllText(path, text)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Appends one block to the active window: the function, what went in, what came back and the
    ''' return code, each number with its name where it has one. details adds lines that decode the
    ''' data that came back.
    ''' </summary>
    Private Sub ShowResults(ByVal functionCode As UInt16, ByVal dataIn As Byte(), ByVal lengthIn As UInt32, ByVal positionIn As UInt32, _
                            ByVal dataOut As Byte(), ByVal lengthOut As UInt32, ByVal positionOut As UInt32, ByVal returnCode As UInt16, _
                            Optional ByVal details As String = "")

        Dim activeChild As MDIChildForm = CType(Me.ActiveMdiChild, MDIChildForm)
        Dim sb As New System.Text.StringBuilder

        sb.AppendFormat("{0,15}: {1} ({2}){3}", "Function", functionCode, CType(functionCode, Whllapi.FunctionCode).ToString, Environment.NewLine)
        If dataIn IsNot Nothing Then
            sb.AppendFormat("{0,15}: {1}{2}", "Data in", DataToText(dataIn), Environment.NewLine)
        End If
        sb.AppendFormat("{0,15}: {1}{2}", "Length in", lengthIn, Environment.NewLine)
        sb.AppendFormat("{0,15}: {1}{2}", "Position in", positionIn, Environment.NewLine)
        If dataOut IsNot Nothing Then
            sb.AppendFormat("{0,15}: {1}{2}", "Data out", DataToText(dataOut), Environment.NewLine)
        End If
        sb.AppendFormat("{0,15}: {1}{2}", "Length out", lengthOut, Environment.NewLine)
        sb.AppendFormat("{0,15}: {1}{2}", "Position out", positionOut, Environment.NewLine)
        sb.Append(details)
        sb.AppendFormat("{0,15}: {1} ({2}){3}", "Return code", returnCode, CType(returnCode, Whllapi.ReturnCode).ToString, Environment.NewLine)
        sb.Append(Environment.NewLine)

        activeChild.TextBox.AppendText(sb.ToString)

    End Sub

    ''' <summary>
    ''' Data as text: printable characters as they are, other bytes as &lt;hex&gt;, trailing zero bytes
    ''' left out, and a new line every 80 bytes so that a screen copy shows its rows.
    ''' </summary>
    Private Function DataToText(ByVal data As Byte()) As String

        Dim last As Integer = data.Length - 1
        While last >= 0 AndAlso data(last) = 0
            last -= 1
        End While
        Dim sb As New System.Text.StringBuilder
        For i As Integer = 0 To last
            If i > 0 AndAlso i Mod 80 = 0 Then
                sb.Append(Environment.NewLine).Append(New String(" "c, 17))
            End If
            If data(i) >= 32 AndAlso data(i) < 127 Then
                sb.Append(ChrW(data(i)))
            Else
                sb.AppendFormat("<{0:X2}>", data(i))
            End If
        Next
        Return sb.ToString

    End Function

End Class
