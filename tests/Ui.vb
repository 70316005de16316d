Imports System.IO
Imports WHLLAPI3270VB

''' <summary>
''' Drives the real Form1 as a person would: clicks its menu items and answers the dialogs that
''' they open, from a timer that ticks while the dialog pumps messages.
''' </summary>
Public Class Ui
    Implements IDisposable

    Public ReadOnly Form As Form1
    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private ReadOnly unexpected As New List(Of String)
    Private WithEvents timer As New Timer With {.Interval = 50}
    Private ReadOnly library As String

    ''' <summary>
    ''' Opens the main window and, unless asked not to, a session window with its own copy of the
    ''' stand-in, so that each test starts from a fresh session.
    ''' </summary>
    Public Sub New(Optional ByVal newSession As Boolean = True)
        Form = New Form1()
        Form.Show()
        Application.DoEvents()
        If newSession Then
            library = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".so")
            File.Copy(StandIn, library)
            Click(Form.NewToolStripMenuItem, library)
        End If
    End Sub

    ''' <summary>A session window connected to session A</summary>
    Public Shared Function Connected() As Ui
        Dim ui As New Ui()
        ui.Click(ui.Form.ConnectPSToolStripMenuItem, "A")
        Return ui
    End Function

    ''' <summary>What the dialog that item opens offers in its first or second box; cancels it</summary>
    Public Function Offered(ByVal item As ToolStripItem, Optional ByVal box As Integer = 1) As String
        Dim shown As String = Nothing
        ClickWith(item, Sub(f)
                            Dim dlg As DlgUserInput = DirectCast(f, DlgUserInput)
                            shown = If(box = 1, dlg.String1, dlg.String2)
                            Press(f, "Cancel")
                        End Sub)
        Return shown
    End Function

    Public Shared ReadOnly Property StandIn As String
        Get
            Return Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "stubs", "libwhllapi.so")
        End Get
    End Property

    ''' <summary>The text of the active window</summary>
    Public ReadOnly Property Text As String
        Get
            Return DirectCast(Form.ActiveMdiChild, MDIChildForm).TextBox.Text
        End Get
    End Property

    ''' <summary>The active window's last block of results</summary>
    Public ReadOnly Property Last As String
        Get
            Dim blocks As String() = Text.TrimEnd().Split(New String() {Environment.NewLine & Environment.NewLine}, StringSplitOptions.None)
            Return blocks(blocks.Length - 1)
        End Get
    End Property

    Public ReadOnly Property Child As MDIChildForm
        Get
            Return DirectCast(Form.ActiveMdiChild, MDIChildForm)
        End Get
    End Property

    ''' <summary>
    ''' Clicks item; each dialog that opens is answered with the next string: String1, or
    ''' String1|String2; Nothing cancels it.
    ''' </summary>
    Public Sub Click(ByVal item As ToolStripItem, ByVal ParamArray dialogAnswers As String())
        ClickWith(item, dialogAnswers.Select(Function(a) Answer(a)).ToArray())
    End Sub

    ''' <summary>Clicks item, answering each dialog that opens with the next action</summary>
    Public Sub ClickWith(ByVal item As ToolStripItem, ByVal ParamArray actions As Action(Of Form)())
        For Each a As Action(Of Form) In actions
            answers.Enqueue(a)
        Next
        ' The program sets its menu items when the application is idle, as it is before a click
        Application.RaiseIdle(EventArgs.Empty)
        timer.Start()
        item.PerformClick()
        Application.DoEvents()
        timer.Stop()
        Assert.IsEmpty(answers, "a dialog did not open")
        Assert.IsEmpty(unexpected, "a dialog opened that no answer was given for")
    End Sub

    ''' <summary>The return code and data of the active window's last block</summary>
    Public Function Value(ByVal label As String) As String
        For Each line As String In Last.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
            If line.TrimStart().StartsWith(label & ":") Then
                Return line.Substring(line.IndexOf(":"c) + 2)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>The number of the last block's return code</summary>
    Public ReadOnly Property Rc As Integer
        Get
            Return CInt(Value("Return code").Split(" "c)(0))
        End Get
    End Property

    ''' <summary>Opens and closes menu, as a person looking at it, so that it enables its items</summary>
    Public Shared Sub Look(ByVal menu As ToolStripMenuItem)
        menu.ShowDropDown()
        Application.DoEvents()
        menu.HideDropDown()
    End Sub

    ''' <summary>An answer for a file dialog: types path as the file name and presses button</summary>
    Public Shared Function FileName(ByVal path As String, ByVal button As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   Press(f, button)
               End Sub
    End Function

    ''' <summary>An answer for a message box: keeps its text in shown and presses OK</summary>
    Public Shared Function Message(ByVal shown As List(Of String)) As Action(Of Form)
        Return Sub(f)
                   shown.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                   Press(f, "OK")
               End Sub
    End Function

    ''' <summary>An answer for DlgUserInput: String1, or String1|String2, then OK; Nothing cancels</summary>
    Public Shared Function Answer(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   If text Is Nothing Then
                       Press(f, "Cancel")
                       Return
                   End If
                   Dim parts As String() = text.Split("|"c)
                   DirectCast(f, DlgUserInput).String1 = parts(0)
                   If parts.Length > 1 Then
                       DirectCast(f, DlgUserInput).String2 = parts(1)
                   End If
                   Press(f, "OK")
               End Sub
    End Function

    ''' <summary>Presses the button with this text in f</summary>
    Public Shared Sub Press(ByVal f As Control, ByVal text As String)
        For Each c As Control In f.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text Then
                DirectCast(c, Button).PerformClick()
                Return
            End If
            Press(c, text)
        Next
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms
            If f.Visible AndAlso f.Modal Then
                timer.Stop()
                If answers.Count = 0 Then
                    unexpected.Add(f.Text)
                    f.Close()
                Else
                    answers.Dequeue()(f)
                End If
                timer.Start()
                Return
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
        Form.Close()
        Form.Dispose()
        If library IsNot Nothing Then
            File.Delete(library)
        End If
    End Sub

End Class
