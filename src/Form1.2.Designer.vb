Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents SearchFieldToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchPSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReserveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReleaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReceiveFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartEmulatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuerySystemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuerySessionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QuerySessionStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetSessionParamentersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetSystemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StartHostNotificationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QueryHostUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopHostNotificationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PauseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StartKeystrokeInterceptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetKeyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PostInterceptStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopKeystrokeInterceptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StartCloseInterceptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopCloseInterceptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QueryCloseInterceptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConnectWindowServicesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectWindowServicesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QueryWindowCoordinatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowStatusQueryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangePSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CascadeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileHorizontalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileVerticalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutWHLLAPI3270VBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
