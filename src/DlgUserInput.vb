' A modal dialog that collects one or two text parameters for a chosen WinHLLAPI function before
' it is called. The constructor builds a lookup from function code to a DialogData record holding
' the description, the labels, the default values and the tooltip text for each input box.
' GetUserInput finds the record for the requested code and pushes its values into the form's
' controls through the properties below. It shows the second input row only when the record has a
' second label, then runs the form modally. The edited text stays readable through String1 and
' String2 after the dialog closes, because those properties read the text boxes directly.
Public Partial Class DlgUserInput
    ''' <summary>
    ''' Created at the end of the constructor and used by GetUserInput to attach tooltips to both
    ''' text boxes. It must exist before GetUserInput runs. It is not the same member as
    ''' DialogData.toolTip1, which only holds tooltip text.
    ''' </summary>
    Public toolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Shared tooltip text, reused by every entry whose first input is a bare session ID.
    ''' </summary>
    Private ReadOnly sessionIDToolTip As String = "One character WinHLLAPI Session ID of the terminal emulator session. a-z or A-Z."
    ''' <summary>
    ''' Shared tooltip for position inputs. The two examples fit an 80-column screen where position
    ''' = (row − 1) × 80 + column: (24 − 1) × 80 + 80 = 1920.
    ''' </summary>
    Private ReadOnly positionToolTip As String = "The presentation space position. For example, Row 1 column 1 is position 1; row 24 column 80 is position 1920."
    ''' <summary>
    ''' Write-only because the dialog never reads the description back; it only fills
    ''' descriptionTextBox for display.
    ''' </summary>
    Public WriteOnly Property Description() As String
        Set(ByVal value As String)
            descriptionTextBox.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Passes straight through to the label control, so the form itself holds no separate copy of
    ''' the text.
    ''' </summary>
    Public Property Label1() As String
        Get
            Return str1Label.Text
        End Get
        Set(ByVal value As String)
            str1Label.Text = value
        End Set
    End Property
    Public Property Label2() As String
        Get
            Return str2Label.Text
        End Get
        Set(ByVal value As String)
            str2Label.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Reads the live text box, so after ShowDialog returns it holds whatever the user typed, not
    ''' the default loaded from DialogData.
    ''' </summary>
    Public Property String1() As String
        Get
            Return str1TextBox.Text
        End Get
        Set(ByVal value As String)
            str1TextBox.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the second input. When the second row is hidden, GetUserInput does not reset it, so it
    ''' can keep text from an earlier call on the same instance.
    ''' </summary>
    Public Property String2() As String
        Get
            Return str2TextBox.Text
        End Get
        Set(ByVal value As String)
            str2TextBox.Text = value
        End Set
    End Property

    ''' <summary>
    ''' One entry per supported function code, filled once per dialog instance in the constructor.
    ''' Dictionary.Add throws on a repeated key, so each code can appear only once.
    ''' </summary>
    Private dialogDataDictionary As Dictionary(Of Whllapi.FunctionCode, DialogData)
    ''' <summary>
    ''' Immutable record of everything the dialog shows for one function. An empty label2 marks a
    ''' function with a single input, and in that case string2 and toolTip2 are ignored.
    ''' </summary>
    Class DialogData
        ''' <summary>
        ''' Arguments follow the order description, first label, default and tooltip, then second
        ''' label, default and tooltip. Entries depend on this order being kept.
        ''' </summary>
        Public Sub New(ByVal description As String, ByVal label1 As String, ByVal string1 As String, ByVal toolTip1 As String, ByVal label2 As String, ByVal string2 As String, ByVal toolTip2 As String)
            Me.description = description
            Me.label1 = label1
            Me.string1 = string1
            Me.toolTip1 = toolTip1
            Me.label2 = label2
            Me.string2 = string2
            Me.toolTip2 = toolTip2
        End Sub

        Public ReadOnly description As String
        Public ReadOnly label1 As String
        Public ReadOnly string1 As String
        Public ReadOnly toolTip1 As String
        Public ReadOnly label2 As String
        Public ReadOnly string2 As String
        Public ReadOnly toolTip2 As String
    End Class

    Public Sub New()
        InitializeComponent()
        ' The table is rebuilt for every new dialog instance, not shared across instances.
        dialogDataDictionary = New Dictionary(Of Whllapi.FunctionCode, DialogData)
        dialogDataDictionary.Add(FunctionCode.ConnectPresentationSpace, New DialogData( _
          "Establish a connection between the specified presentation space (terminal emulation session) and this application. Once the presentation space is connected, the application can send data to, and extract data from, the terminal emulation screen.", _
          "Session ID:", "A", sessionIDToolTip, "", "", ""))
        dialogDataDictionary.Add(FunctionCode.SendKey, New DialogData( _
          "Send one or more keystrokes (up to a maximum of 255) to the presentation space. The keystrokes appear to the terminal session as if they are entered by a user. Function and AID keys are sent using mnemonics. Type @E to send the enter key. ", _
          "Keystroke String:", "list@E", "Enter Up to 255 characters and/or mnemonics. Use mnemonics to send Function and AIDS keys.", "", "", ""))
        dialogDataDictionary.Add(FunctionCode.SetCursor, New DialogData( _
          "Move the cursor to the specified location in the presentation space.", _
          "Cursor Position:", "1", positionToolTip, "", "", ""))
        ' Convert packs the session ID and a P/R mode letter into the first box. The default "AR"
        ' pairs with "2,1" in the second box, which is given as row and column.
        dialogDataDictionary.Add(FunctionCode.Convert, New DialogData( _
          "Converts a Presentation Space position to row and column, or coverts a row and column to a Presentation space position.", _
          "Session ID (plus P for Position or R for Row/Column)", "AR", "One character WinHLLAPI Session ID plus the letter P for position or the letter R for row and column.", "Position or Row,Column", "2,1", "Specify the position or row and column information you want to convert."))
        dialogDataDictionary.Add(FunctionCode.QueryFieldAttribute, New DialogData( _
          "Returns the attribute byte of the field containing the specified presentation space position.", _
          "Field Position:", "1", positionToolTip, "", "", ""))
        ' The second row has a label but an empty tooltip, so it is shown and SetToolTip attaches
        ' blank tooltip text.
        dialogDataDictionary.Add(FunctionCode.CopyPresentationSpaceToString, New DialogData( _
          "Copy all or part of the Host session presentation space into a string buffer.", _
          "Start Position:", "1", positionToolTip, "Number of Characters:", "10", ""))
        dialogDataDictionary.Add(FunctionCode.CopyFieldToString, New DialogData( _
          "Copy the contents of a specified field in the Host session presentation space to a string. The copy starts at the beginning of the field.", _
          "Field Position:", "1", positionToolTip, "Number of Characters:", "10", ""))
        dialogDataDictionary.Add(FunctionCode.CopyStringToPresentationSpace, New DialogData( _
          "Copy the specified string into the specified position in the presentation space.", _
          "Start Position", "1", positionToolTip, "String to Copy:", "Hello", ""))
        dialogDataDictionary.Add(FunctionCode.CopyStringToField, New DialogData( _
          "Copy the specified string into the specified field in the presentation space.", _
          "Field Position", "1", positionToolTip, "String to Copy:", "Hello", ""))
        ' The first box takes a direction code such as NP. The second box gives the position the
        ' search starts from.
        dialogDataDictionary.Add(FunctionCode.FindFieldLength, New DialogData( _
          "Return the length of a specified field in the Host session presentation space", _
          "Find Field Length Parameter:", "NP", "T = current field, P = previous field, N = next field, NP = next protected field, NU = next unprotected field, PP = previous protected field PU = previous unprotected field. ", "Start position:", "1", positionToolTip))
        dialogDataDictionary.Add(FunctionCode.FindFieldPosition, New DialogData( _
          "Return the starting position of a field in the Host session presentation space.", _
          "Find Field Position Parameter:", "NP", "T = current field, P = previous field, N = next field, NP = next protected field, NU = next unprotected field, PP = previous protected field PU = previous unprotected field. ", "Start position:", "1", positionToolTip))
        dialogDataDictionary.Add(FunctionCode.SearchField, New DialogData( _
          "Search a field in the Host session presentation space for the specified string and returns the starting presentation space position of the string.", _
          "Search String:", "Test", "The string to search for. ", "Start position:", "1", positionToolTip))
        dialogDataDictionary.Add(FunctionCode.SearchPresentationSpace, New DialogData( _
          "Search the Host session presentation space for the specified string and returns the starting presentation space position of the string.", _
          "Search String:", "Test", "The string to search for. ", "Start position:", "1", positionToolTip))
        ' The default comes from My.Settings when the dialog is constructed. A later change to the
        ' setting is not seen by an instance that already exists.
        dialogDataDictionary.Add(FunctionCode.SendFile, New DialogData("Transfer a file from this PC to the Host computer.", "Send Command:", My.Settings.SendCommand, "SEND command parameters that you would normally enter at the DOS prompt.", "", "", ""))
        dialogDataDictionary.Add(FunctionCode.ReceiveFile, New DialogData("Transfer a file from the Host computer to this PC.", "Receive Command:", My.Settings.ReceiveCommand, "SEND command parameters that you would normally enter at the DOS prompt.", "", "", ""))
        dialogDataDictionary.Add(FunctionCode.QuerySessionStatus, New DialogData("Return the status of a specified session.", "Session ID:", "A", sessionIDToolTip, "", "", ""))
        ' The default is a comma-separated list of options that goes into a single text box.
        dialogDataDictionary.Add(FunctionCode.SetSessionParameters, New DialogData("Set the Whllapi session options.", "Set Session Parameter(s):", "STRLEN,SRCHALL", "See the Whllapi specification for a list of all available options.", "", "", ""))
        ' The first box carries the session ID followed by a P/O/B letter. For example, "AB" means
        ' session A with both kinds of update.
        dialogDataDictionary.Add(FunctionCode.StartHostNotification, New DialogData( _
          "Start Host Notfication. Host Notification notifies your Windows HLLAPI application of changes to the Host session presentation space or Operator Information Area (OIA).", _
        "Session ID and Notification Parameter:", "AB", "Notification parameter: P = Presentation Space update only, O = Operator Information Area update only. B = Both Presentation Space and OIA updates.", "", "", ""))
        dialogDataDictionary.Add(FunctionCode.QueryHostUpdate, New DialogData( _
          "Indicate if the presentation space, Operator Information Area (OIA), or both, have been updated since Host Notification was started or the last call to this function.", _
          "Session ID:", "A", sessionIDToolTip, "", "", ""))
        dialogDataDictionary.Add(FunctionCode.StopHostNotification, New DialogData( _
          "Stop Host Notfication. Once Host notification has been disabled, Query Host Update can no longer determine updates to the Host session, and Host events do not satisfy Pause.", _
          "Session ID:", "A", sessionIDToolTip, "", "", ""))
        dialogDataDictionary.Add(FunctionCode.Pause, New DialogData("Make this application wait the specified amount of time.", "Wait Interval in Seconds:", "10", "Wait interval in seconds.", "", "", ""))
        dialogDataDictionary.Add(FunctionCode.StartKeystrokeIntercept, New DialogData("Enable this application to intercept keystrokes sent to a session by the user.", "Session ID <+ D = AID only or L = all keystrokes>:", "AD", "Session ID followed by D or L. D means intercept only AID keys, L mean intercept all keystrokes.", "", "", ""))
        dialogDataDictionary.Add(FunctionCode.GetKey, New DialogData("Get a keystroke from the Keystroke Intercept queue.", "Session ID:", "A", sessionIDToolTip, "", "", ""))
        dialogDataDictionary.Add(FunctionCode.PostInterceptStatus, New DialogData("Notify WinHLLAPI that a keystroke obtained with the Get Key function has been accepted or rejected.", "Session ID (plus A to accept or R to reject):", "AA", "Session ID plus ""A"" to accept a keystroke or ""R"" to reject a keystroke", "", "", ""))
        dialogDataDictionary.Add(FunctionCode.StopKeystrokeIntercept, New DialogData("Disable keystroke intercept.", "Session ID:", "A", sessionIDToolTip, "", "", ""))
        dialogDataDictionary.Add(FunctionCode.StartCloseIntercept, New DialogData("Intercept user requests to close the terminal emulation program.", "Session ID:", "A", sessionIDToolTip, "", "", ""))
        dialogDataDictionary.Add(FunctionCode.StopCloseIntercept, New DialogData("Stop intercepting user requests to close the terminal emulation program.", "Session ID:", "A", sessionIDToolTip, "", "", ""))
        dialogDataDictionary.Add(FunctionCode.QueryCloseIntercept, New DialogData("Determine if the user selected to close the terminal emulation program.", "Session ID:", "A", sessionIDToolTip, "", "", ""))
        dialogDataDictionary.Add(FunctionCode.ConnectWindowServices, New DialogData("Allow this application to manage the terminal emulation program window.", "Session ID:", "A", sessionIDToolTip, "", "", ""))
        dialogDataDictionary.Add(FunctionCode.DisconnectWindowServices, New DialogData("Disconnect window services.", "Session ID:", "A", sessionIDToolTip, "", "", ""))
        dialogDataDictionary.Add(FunctionCode.QueryWindowCoordinates, New DialogData("Return the terminal emulation window coordinates.", "Session ID:", "A", sessionIDToolTip, "", "", ""))
        dialogDataDictionary.Add(FunctionCode.WindowStatus, New DialogData("Return the terminal emulation Window size, location and visible state.", "Session ID:", "A", sessionIDToolTip, "", "", ""))
        ' This is a two-field entry whose tooltip says an empty second box resets the window name,
        ' so an empty String2 is a meaningful input here.
        dialogDataDictionary.Add(FunctionCode.ChangePresentationSpaceWindowName, New DialogData("Specify a new title for the terminal emulation window.", "Session ID:", "A", sessionIDToolTip, "New Window Name:", "My Test Window", "Specify a new window name up to 60 characters long. Clear this edit box to reset the name."))
        ' Created last, after the table is built. GetUserInput calls SetToolTip on it, so it must
        ' be set before that call.
        Me.toolTip1 = New System.Windows.Forms.ToolTip
    End Sub

    ''' <summary>
    ''' Returns the result of the modal dialog for a known code, or Cancel without showing anything
    ''' for a code with no table entry.
    ''' </summary>
    Public Function GetUserInput(ByVal title As String, ByVal functionCode As Whllapi.FunctionCode) As DialogResult
        Dim dialogData As DialogData = Nothing
        ' TryGetValue avoids an exception for unsupported codes. On a miss the form's text and
        ' fields are left as they were.
        If dialogDataDictionary.TryGetValue(functionCode, dialogData) Then
            Me.Text = title
            Me.Description = dialogData.description
            Me.Label1 = dialogData.label1
            Me.String1 = dialogData.string1
            ' Overwrites any tooltip left on the first box by an earlier call.
            toolTip1.SetToolTip(str1TextBox, dialogData.toolTip1)
            ' A non-empty second label decides whether the second row is used. For example,
            ' SetCursor has "" and shows only "Cursor Position:", while CopyStringToField shows
            ' "String to Copy:" with "Hello".
            If dialogData.label2 <> "" Then
                Me.Label2 = dialogData.label2
                Me.String2 = dialogData.string2
                toolTip1.SetToolTip(str2TextBox, dialogData.toolTip2)
                str2Label.Show() 'Hide is not supported in design mode, so show/hide bottom box as required
                str2TextBox.Show()
            Else
                ' Hiding leaves str2TextBox's text unchanged, so String2 is not cleared for
                ' single-input functions.
                str2Label.Hide()
                str2TextBox.Hide()
            End If
            ' Blocks until the form closes. ShowDialog also sets the form's DialogResult property,
            ' which is returned on the next line; closing with the window's close box gives
            ' Cancel.
            Me.ShowDialog()
            Return DialogResult
        End If
        ' Reached only when the code has no entry, so callers see the same result as a user
        ' cancel.
        Return System.Windows.Forms.DialogResult.Cancel
    End Function

End Class
