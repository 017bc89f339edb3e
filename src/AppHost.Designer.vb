<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AppHost
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents HostMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents ScreensMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainForm3MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainForm8MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainForm6MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainForm7MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainForm9MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainForm18MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportForm2MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FtpDownloadMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridSelectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WorkbookViewerMenuItem As System.Windows.Forms.ToolStripMenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HostMenu = New System.Windows.Forms.MenuStrip()
        Me.ScreensMenu = New System.Windows.Forms.ToolStripMenuItem("ScreensMenu")
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem("PrintMenuItem")
        Me.MainForm3MenuItem = New System.Windows.Forms.ToolStripMenuItem("MainForm3MenuItem")
        Me.MainForm8MenuItem = New System.Windows.Forms.ToolStripMenuItem("MainForm8MenuItem")
        Me.MainForm6MenuItem = New System.Windows.Forms.ToolStripMenuItem("MainForm6MenuItem")
        Me.MainForm7MenuItem = New System.Windows.Forms.ToolStripMenuItem("MainForm7MenuItem")
        Me.MainForm9MenuItem = New System.Windows.Forms.ToolStripMenuItem("MainForm9MenuItem")
        Me.MainForm18MenuItem = New System.Windows.Forms.ToolStripMenuItem("MainForm18MenuItem")
        Me.ExportForm2MenuItem = New System.Windows.Forms.ToolStripMenuItem("ExportForm2MenuItem")
        Me.FtpDownloadMenuItem = New System.Windows.Forms.ToolStripMenuItem("FtpDownloadMenuItem")
        Me.GridSelectionMenuItem = New System.Windows.Forms.ToolStripMenuItem("GridSelectionMenuItem")
        Me.WorkbookViewerMenuItem = New System.Windows.Forms.ToolStripMenuItem("WorkbookViewerMenuItem")
        Me.ScreensMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintMenuItem, Me.MainForm3MenuItem, Me.MainForm8MenuItem, Me.MainForm6MenuItem, Me.MainForm7MenuItem, Me.MainForm9MenuItem, Me.MainForm18MenuItem, Me.ExportForm2MenuItem, Me.FtpDownloadMenuItem, Me.GridSelectionMenuItem, Me.WorkbookViewerMenuItem})
        Me.HostMenu.Items.Add(Me.ScreensMenu)
        Me.HostMenu.Name = "HostMenu"
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.HostMenu)
        Me.MainMenuStrip = Me.HostMenu
        Me.IsMdiContainer = True
        Me.Name = "AppHost"
        Me.Text = "AppHost"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    End Sub
End Class
