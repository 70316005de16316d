Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.PageSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolbarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PSFunctionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConnectPSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DisconnectPSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.SendKeyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WaitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.QueryCursorLocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetCursorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConvertPositionRowColToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QueryFieldAttributeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.CopyPSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyPSToStringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyFieldToStringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyStringToPSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyStringToFieldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyOIAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.FindFieldLengthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FindFieldPositionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.SearchFieldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchPSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReserveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReleaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SendFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReceiveFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OtherFunctionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StartEmulatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.QuerySystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QuerySessionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QuerySessionStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetSessionParamentersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetSystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.StartHostNotificationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QueryHostUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StopHostNotificationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.PauseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.StartKeystrokeInterceptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GetKeyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PostInterceptStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StopKeystrokeInterceptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.StartCloseInterceptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StopCloseInterceptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QueryCloseInterceptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.ConnectWindowServicesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DisconnectWindowServicesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QueryWindowCoordinatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WindowStatusQueryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WindowStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangePSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutWHLLAPI3270VBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.CutToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CopyToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PasteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.StopEmulatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ViewToolStripMenuItem, Me.PSFunctionToolStripMenuItem, Me.OtherFunctionsToolStripMenuItem, Me.WindowToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(496, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ToolStripSeparator1, Me.PageSetupToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.PrintToolStripMenuItem, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.OpenToolStripMenuItem.Text = "&Open..."
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SaveToolStripMenuItem.Text = "&Save..."
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'PageSetupToolStripMenuItem
        '
        Me.PageSetupToolStripMenuItem.Name = "PageSetupToolStripMenuItem"
        Me.PageSetupToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.PageSetupToolStripMenuItem.Text = "Page Set&up..."
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Pre&view..."
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.PrintToolStripMenuItem.Text = "&Print..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(149, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.CutToolStripMenuItem.Text = "Cu&t"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.CopyToolStripMenuItem.Text = "&Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.PasteToolStripMenuItem.Text = "&Paste"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolbarToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "&View"
        '
        'ToolbarToolStripMenuItem
        '
        Me.ToolbarToolStripMenuItem.Name = "ToolbarToolStripMenuItem"
        Me.ToolbarToolStripMenuItem.Size = New System.Drawing.Size(115, 22)
        Me.ToolbarToolStripMenuItem.Text = "Toolbar"
        '
        'PSFunctionToolStripMenuItem
        '
        Me.PSFunctionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectPSToolStripMenuItem, Me.DisconnectPSToolStripMenuItem, Me.ToolStripSeparator3, Me.SendKeyToolStripMenuItem, Me.WaitToolStripMenuItem, Me.ToolStripSeparator4, Me.QueryCursorLocationToolStripMenuItem, Me.SetCursorToolStripMenuItem, Me.ConvertPositionRowColToolStripMenuItem, Me.QueryFieldAttributeToolStripMenuItem, Me.ToolStripSeparator5, Me.CopyPSToolStripMenuItem, Me.CopyPSToStringToolStripMenuItem, Me.CopyFieldToStringToolStripMenuItem, Me.CopyStringToPSToolStripMenuItem, Me.CopyStringToFieldToolStripMenuItem, Me.CopyOIAToolStripMenuItem, Me.ToolStripSeparator6, Me.FindFieldLengthToolStripMenuItem, Me.FindFieldPositionToolStripMenuItem, Me.ToolStripSeparator7, Me.SearchFieldToolStripMenuItem, Me.SearchPSToolStripMenuItem, Me.ReserveToolStripMenuItem, Me.ReleaseToolStripMenuItem, Me.SendFileToolStripMenuItem, Me.ReceiveFileToolStripMenuItem})
        Me.PSFunctionToolStripMenuItem.Name = "PSFunctionToolStripMenuItem"
        Me.PSFunctionToolStripMenuItem.Size = New System.Drawing.Size(82, 20)
        Me.PSFunctionToolStripMenuItem.Text = "&PS Function"
        '
        'ConnectPSToolStripMenuItem
        '
        Me.ConnectPSToolStripMenuItem.Name = "ConnectPSToolStripMenuItem"
        Me.ConnectPSToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.ConnectPSToolStripMenuItem.Text = "Connect PS..."
        '
        'DisconnectPSToolStripMenuItem
        '
        Me.DisconnectPSToolStripMenuItem.Name = "DisconnectPSToolStripMenuItem"
        Me.DisconnectPSToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.DisconnectPSToolStripMenuItem.Text = "Disconnect PS..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(214, 6)
        '
        'SendKeyToolStripMenuItem
        '
        Me.SendKeyToolStripMenuItem.Name = "SendKeyToolStripMenuItem"
        Me.SendKeyToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SendKeyToolStripMenuItem.Text = "SendKey..."
        '
        'WaitToolStripMenuItem
        '
        Me.WaitToolStripMenuItem.Name = "WaitToolStripMenuItem"
        Me.WaitToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.WaitToolStripMenuItem.Text = "Wait..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(214, 6)
        '
        'QueryCursorLocationToolStripMenuItem
        '
        Me.QueryCursorLocationToolStripMenuItem.Name = "QueryCursorLocationToolStripMenuItem"
        Me.QueryCursorLocationToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.QueryCursorLocationToolStripMenuItem.Text = "Query Cursor Location"
        '
        'SetCursorToolStripMenuItem
        '
        Me.SetCursorToolStripMenuItem.Name = "SetCursorToolStripMenuItem"
        Me.SetCursorToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SetCursorToolStripMenuItem.Text = "Set Cursor..."
        '
        'ConvertPositionRowColToolStripMenuItem
        '
        Me.ConvertPositionRowColToolStripMenuItem.Name = "ConvertPositionRowColToolStripMenuItem"
        Me.ConvertPositionRowColToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.ConvertPositionRowColToolStripMenuItem.Text = "Convert Position/RowCol..."
        '
        'QueryFieldAttributeToolStripMenuItem
        '
        Me.QueryFieldAttributeToolStripMenuItem.Name = "QueryFieldAttributeToolStripMenuItem"
        Me.QueryFieldAttributeToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.QueryFieldAttributeToolStripMenuItem.Text = "Query Field Attribute"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(214, 6)
        '
        'CopyPSToolStripMenuItem
        '
        Me.CopyPSToolStripMenuItem.Name = "CopyPSToolStripMenuItem"
        Me.CopyPSToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.CopyPSToolStripMenuItem.Text = "Copy PS"
        '
        'CopyPSToStringToolStripMenuItem
        '
        Me.CopyPSToStringToolStripMenuItem.Name = "CopyPSToStringToolStripMenuItem"
        Me.CopyPSToStringToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.CopyPSToStringToolStripMenuItem.Text = "Copy PS to String"
        '
        'CopyFieldToStringToolStripMenuItem
        '
        Me.CopyFieldToStringToolStripMenuItem.Name = "CopyFieldToStringToolStripMenuItem"
        Me.CopyFieldToStringToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.CopyFieldToStringToolStripMenuItem.Text = "Copy Field to String"
        '
        'CopyStringToPSToolStripMenuItem
        '
        Me.CopyStringToPSToolStripMenuItem.Name = "CopyStringToPSToolStripMenuItem"
        Me.CopyStringToPSToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.CopyStringToPSToolStripMenuItem.Text = "Copy String to PS"
        '
        'CopyStringToFieldToolStripMenuItem
        '
        Me.CopyStringToFieldToolStripMenuItem.Name = "CopyStringToFieldToolStripMenuItem"
        Me.CopyStringToFieldToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.CopyStringToFieldToolStripMenuItem.Text = "Copy String to Field"
        '
        'CopyOIAToolStripMenuItem
        '
        Me.CopyOIAToolStripMenuItem.Name = "CopyOIAToolStripMenuItem"
        Me.CopyOIAToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.CopyOIAToolStripMenuItem.Text = "Copy OIA"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(214, 6)
        '
        'FindFieldLengthToolStripMenuItem
        '
        Me.FindFieldLengthToolStripMenuItem.Name = "FindFieldLengthToolStripMenuItem"
        Me.FindFieldLengthToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.FindFieldLengthToolStripMenuItem.Text = "Find Field Length..."
        '
        'FindFieldPositionToolStripMenuItem
        '
        Me.FindFieldPositionToolStripMenuItem.Name = "FindFieldPositionToolStripMenuItem"
        Me.FindFieldPositionToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.FindFieldPositionToolStripMenuItem.Text = "Find Field Position..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(214, 6)
        '
        'SearchFieldToolStripMenuItem
        '
        Me.SearchFieldToolStripMenuItem.Name = "SearchFieldToolStripMenuItem"
        Me.SearchFieldToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SearchFieldToolStripMenuItem.Text = "Search Field..."
        '
        'SearchPSToolStripMenuItem
        '
        Me.SearchPSToolStripMenuItem.Name = "SearchPSToolStripMenuItem"
        Me.SearchPSToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SearchPSToolStripMenuItem.Text = "Search PS..."
        '
        'ReserveToolStripMenuItem
        '
        Me.ReserveToolStripMenuItem.Name = "ReserveToolStripMenuItem"
        Me.ReserveToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.ReserveToolStripMenuItem.Text = "Reserve"
        '
        'ReleaseToolStripMenuItem
        '
        Me.ReleaseToolStripMenuItem.Name = "ReleaseToolStripMenuItem"
        Me.ReleaseToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.ReleaseToolStripMenuItem.Text = "Release"
        '
        'SendFileToolStripMenuItem
        '
        Me.SendFileToolStripMenuItem.Name = "SendFileToolStripMenuItem"
        Me.SendFileToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SendFileToolStripMenuItem.Text = "Send File..."
        '
        'ReceiveFileToolStripMenuItem
        '
        Me.ReceiveFileToolStripMenuItem.Name = "ReceiveFileToolStripMenuItem"
        Me.ReceiveFileToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.ReceiveFileToolStripMenuItem.Text = "Receive File..."
        '
        'OtherFunctionsToolStripMenuItem
        '
        Me.OtherFunctionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartEmulatorToolStripMenuItem, Me.StopEmulatorToolStripMenuItem, Me.ToolStripSeparator8, Me.QuerySystemToolStripMenuItem, Me.QuerySessionsToolStripMenuItem, Me.QuerySessionStatusToolStripMenuItem, Me.SetSessionParamentersToolStripMenuItem, Me.ResetSystemToolStripMenuItem, Me.ToolStripSeparator9, Me.StartHostNotificationToolStripMenuItem, Me.QueryHostUpdateToolStripMenuItem, Me.StopHostNotificationToolStripMenuItem, Me.ToolStripSeparator10, Me.PauseToolStripMenuItem, Me.ToolStripSeparator11, Me.StartKeystrokeInterceptToolStripMenuItem, Me.GetKeyToolStripMenuItem, Me.PostInterceptStatusToolStripMenuItem, Me.StopKeystrokeInterceptToolStripMenuItem, Me.ToolStripSeparator12, Me.StartCloseInterceptToolStripMenuItem, Me.StopCloseInterceptToolStripMenuItem, Me.QueryCloseInterceptToolStripMenuItem, Me.ToolStripSeparator13, Me.ConnectWindowServicesToolStripMenuItem, Me.DisconnectWindowServicesToolStripMenuItem, Me.QueryWindowCoordinatesToolStripMenuItem, Me.WindowStatusQueryToolStripMenuItem, Me.WindowStatusToolStripMenuItem, Me.ChangePSToolStripMenuItem})
        Me.OtherFunctionsToolStripMenuItem.Name = "OtherFunctionsToolStripMenuItem"
        Me.OtherFunctionsToolStripMenuItem.Size = New System.Drawing.Size(107, 20)
        Me.OtherFunctionsToolStripMenuItem.Text = " &Other Functions"
        '
        'StartEmulatorToolStripMenuItem
        '
        Me.StartEmulatorToolStripMenuItem.Name = "StartEmulatorToolStripMenuItem"
        Me.StartEmulatorToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.StartEmulatorToolStripMenuItem.Text = "Start Emulator..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(231, 6)
        '
        'QuerySystemToolStripMenuItem
        '
        Me.QuerySystemToolStripMenuItem.Name = "QuerySystemToolStripMenuItem"
        Me.QuerySystemToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.QuerySystemToolStripMenuItem.Text = "Query System"
        '
        'QuerySessionsToolStripMenuItem
        '
        Me.QuerySessionsToolStripMenuItem.Name = "QuerySessionsToolStripMenuItem"
        Me.QuerySessionsToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.QuerySessionsToolStripMenuItem.Text = "Query Sessions"
        '
        'QuerySessionStatusToolStripMenuItem
        '
        Me.QuerySessionStatusToolStripMenuItem.Name = "QuerySessionStatusToolStripMenuItem"
        Me.QuerySessionStatusToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.QuerySessionStatusToolStripMenuItem.Text = "Query Session Status..."
        '
        'SetSessionParamentersToolStripMenuItem
        '
        Me.SetSessionParamentersToolStripMenuItem.Name = "SetSessionParamentersToolStripMenuItem"
        Me.SetSessionParamentersToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.SetSessionParamentersToolStripMenuItem.Text = "Set Session Paramenters..."
        '
        'ResetSystemToolStripMenuItem
        '
        Me.ResetSystemToolStripMenuItem.Name = "ResetSystemToolStripMenuItem"
        Me.ResetSystemToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ResetSystemToolStripMenuItem.Text = "Reset System"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(231, 6)
        '
        'StartHostNotificationToolStripMenuItem
        '
        Me.StartHostNotificationToolStripMenuItem.Name = "StartHostNotificationToolStripMenuItem"
        Me.StartHostNotificationToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.StartHostNotificationToolStripMenuItem.Text = "Start Host Notification..."
        '
        'QueryHostUpdateToolStripMenuItem
        '
        Me.QueryHostUpdateToolStripMenuItem.Name = "QueryHostUpdateToolStripMenuItem"
        Me.QueryHostUpdateToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.QueryHostUpdateToolStripMenuItem.Text = "Query Host Update..."
        '
        'StopHostNotificationToolStripMenuItem
        '
        Me.StopHostNotificationToolStripMenuItem.Name = "StopHostNotificationToolStripMenuItem"
        Me.StopHostNotificationToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.StopHostNotificationToolStripMenuItem.Text = "Stop Host Notification..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(231, 6)
        '
        'PauseToolStripMenuItem
        '
        Me.PauseToolStripMenuItem.Name = "PauseToolStripMenuItem"
        Me.PauseToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.PauseToolStripMenuItem.Text = "Pause..."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(231, 6)
        '
        'StartKeystrokeInterceptToolStripMenuItem
        '
        Me.StartKeystrokeInterceptToolStripMenuItem.Name = "StartKeystrokeInterceptToolStripMenuItem"
        Me.StartKeystrokeInterceptToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.StartKeystrokeInterceptToolStripMenuItem.Text = "Start Keystroke Intercept..."
        '
        'GetKeyToolStripMenuItem
        '
        Me.GetKeyToolStripMenuItem.Name = "GetKeyToolStripMenuItem"
        Me.GetKeyToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.GetKeyToolStripMenuItem.Text = "Get Key..."
        '
        'PostInterceptStatusToolStripMenuItem
        '
        Me.PostInterceptStatusToolStripMenuItem.Name = "PostInterceptStatusToolStripMenuItem"
        Me.PostInterceptStatusToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.PostInterceptStatusToolStripMenuItem.Text = "Post Intercept Status..."
        '
        'StopKeystrokeInterceptToolStripMenuItem
        '
        Me.StopKeystrokeInterceptToolStripMenuItem.Name = "StopKeystrokeInterceptToolStripMenuItem"
        Me.StopKeystrokeInterceptToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.StopKeystrokeInterceptToolStripMenuItem.Text = "Stop Keystroke Intercept..."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(231, 6)
        '
        'StartCloseInterceptToolStripMenuItem
        '
        Me.StartCloseInterceptToolStripMenuItem.Name = "StartCloseInterceptToolStripMenuItem"
        Me.StartCloseInterceptToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.StartCloseInterceptToolStripMenuItem.Text = "Start Close Intercept..."
        '
        'StopCloseInterceptToolStripMenuItem
        '
        Me.StopCloseInterceptToolStripMenuItem.Name = "StopCloseInterceptToolStripMenuItem"
        Me.StopCloseInterceptToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.StopCloseInterceptToolStripMenuItem.Text = "Stop Close Intercept"
        '
        'QueryCloseInterceptToolStripMenuItem
        '
        Me.QueryCloseInterceptToolStripMenuItem.Name = "QueryCloseInterceptToolStripMenuItem"
        Me.QueryCloseInterceptToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.QueryCloseInterceptToolStripMenuItem.Text = "Query Close Intercept"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(231, 6)
        '
        'ConnectWindowServicesToolStripMenuItem
        '
        Me.ConnectWindowServicesToolStripMenuItem.Name = "ConnectWindowServicesToolStripMenuItem"
        Me.ConnectWindowServicesToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ConnectWindowServicesToolStripMenuItem.Text = "Connect Window Services..."
        '
        'DisconnectWindowServicesToolStripMenuItem
        '
        Me.DisconnectWindowServicesToolStripMenuItem.Name = "DisconnectWindowServicesToolStripMenuItem"
        Me.DisconnectWindowServicesToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.DisconnectWindowServicesToolStripMenuItem.Text = "Disconnect Window Services..."
        '
        'QueryWindowCoordinatesToolStripMenuItem
        '
        Me.QueryWindowCoordinatesToolStripMenuItem.Name = "QueryWindowCoordinatesToolStripMenuItem"
        Me.QueryWindowCoordinatesToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.QueryWindowCoordinatesToolStripMenuItem.Text = "Query Window Coordinates"
        '
        'WindowStatusQueryToolStripMenuItem
        '
        Me.WindowStatusQueryToolStripMenuItem.Name = "WindowStatusQueryToolStripMenuItem"
        Me.WindowStatusQueryToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.WindowStatusQueryToolStripMenuItem.Text = "Window Status (Query)..."
        '
        'WindowStatusToolStripMenuItem
        '
        Me.WindowStatusToolStripMenuItem.Name = "WindowStatusToolStripMenuItem"
        Me.WindowStatusToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.WindowStatusToolStripMenuItem.Text = "Window Status (Set)..."
        '
        'ChangePSToolStripMenuItem
        '
        Me.ChangePSToolStripMenuItem.Name = "ChangePSToolStripMenuItem"
        Me.ChangePSToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ChangePSToolStripMenuItem.Text = "Change PS Window Name..."
        '
        'WindowToolStripMenuItem
        '
        Me.WindowToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CascadeToolStripMenuItem, Me.TileHorizontalToolStripMenuItem, Me.TileVerticalToolStripMenuItem})
        Me.WindowToolStripMenuItem.Name = "WindowToolStripMenuItem"
        Me.WindowToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.WindowToolStripMenuItem.Text = "&Window"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.CascadeToolStripMenuItem.Text = "&Cascade"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.TileHorizontalToolStripMenuItem.Text = "Tile &Horizontal"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.TileVerticalToolStripMenuItem.Text = "Tile &Vertical"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutWHLLAPI3270VBToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'AboutWHLLAPI3270VBToolStripMenuItem
        '
        Me.AboutWHLLAPI3270VBToolStripMenuItem.Name = "AboutWHLLAPI3270VBToolStripMenuItem"
        Me.AboutWHLLAPI3270VBToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.AboutWHLLAPI3270VBToolStripMenuItem.Text = "&About WHLLAPI3270VB..."
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.PrintToolStripButton, Me.toolStripSeparator, Me.CutToolStripButton, Me.CopyToolStripButton, Me.PasteToolStripButton, Me.toolStripSeparator14, Me.HelpToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(496, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.NewToolStripButton.Text = "&New"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenToolStripButton.Text = "&Open"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.Text = "&Save"
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintToolStripButton.Text = "&Print"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'CutToolStripButton
        '
        Me.CutToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CutToolStripButton.Image = CType(resources.GetObject("CutToolStripButton.Image"), System.Drawing.Image)
        Me.CutToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CutToolStripButton.Name = "CutToolStripButton"
        Me.CutToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CutToolStripButton.Text = "C&ut"
        '
        'CopyToolStripButton
        '
        Me.CopyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CopyToolStripButton.Image = CType(resources.GetObject("CopyToolStripButton.Image"), System.Drawing.Image)
        Me.CopyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolStripButton.Name = "CopyToolStripButton"
        Me.CopyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CopyToolStripButton.Text = "&Copy"
        '
        'PasteToolStripButton
        '
        Me.PasteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PasteToolStripButton.Image = CType(resources.GetObject("PasteToolStripButton.Image"), System.Drawing.Image)
        Me.PasteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasteToolStripButton.Name = "PasteToolStripButton"
        Me.PasteToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PasteToolStripButton.Text = "&Paste"
        '
        'toolStripSeparator14
        '
        Me.toolStripSeparator14.Name = "toolStripSeparator14"
        Me.toolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'StopEmulatorToolStripMenuItem
        '
        Me.StopEmulatorToolStripMenuItem.Name = "StopEmulatorToolStripMenuItem"
        Me.StopEmulatorToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.StopEmulatorToolStripMenuItem.Text = "Stop Emulator"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 264)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "WHLLAPI3270 - VB"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
