''' <summary>
''' A session or text window inside Form1: a text box that fills it, and the state of the
''' WinHLLAPI session that its menu items work on.
''' </summary>
Public Class MDIChildForm
    Inherits System.Windows.Forms.Form

    Public WithEvents TextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The library loaded by File > New; Nothing in a window opened from a file.
    ''' </summary>
    Public whllapi As Whllapi
    Public SessionID As String = ""
    Public PresentationSpaceConnected As Boolean
    Public Eab As Boolean
    Public HostNotificationStarted As Boolean
    Public KeystrokeInterceptStarted As Boolean
    Public CloseInterceptStarted As Boolean
    Public WindowServicesConnected As Boolean

    Public Sub New()
        Me.TextBox = New System.Windows.Forms.TextBox
        Me.TextBox.Multiline = True
        Me.TextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox.WordWrap = False
        Me.TextBox.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9.0!)
        Me.TextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Me.TextBox)
        ' Save tests this title to tell a window that has no file yet.
        Me.Text = "WHLLAPI"
    End Sub

End Class
