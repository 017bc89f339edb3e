<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class MainForm6
  Inherits System.Windows.Forms.Form

#Region " Windows Form Designer Code "

  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If alreadyDisposed = False Then
      If disposing Then
        If Not components Is Nothing Then
          components.Dispose()
        End If
      End If
      alreadyDisposed = True
      MyBase.Dispose(disposing)
    End If
  End Sub

  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  Private MenuStrip1 As System.Windows.Forms.MenuStrip
  Public WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
  Public WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
  Public WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
  Public WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
  Public WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
  Public WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents WorkbookView As PrintableWorkbookView
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm6))
    Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
    Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem
    Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.WorkbookView = New PrintableWorkbookView
    Me.MenuStrip1.SuspendLayout()
    Me.SuspendLayout()
    '
    'MenuStrip1
    '
    Me.MenuStrip1.AutoSize = True
    Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
    Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditMenu, Me.ExportMenuItem, Me.HelpMenuItem})
    Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
    Me.MenuStrip1.Name = "MenuStrip1"
    Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
    Me.MenuStrip1.Size = New System.Drawing.Size(772, 22)
    Me.MenuStrip1.TabIndex = 1
    '
    'EditMenu
    '
    Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem})
    Me.EditMenu.Name = "ToolStripMenuItem1"
    Me.EditMenu.Size = New System.Drawing.Size(39, 18)
    Me.EditMenu.Text = "Edit"
    '
    'CutMenuItem
    '
    Me.CutMenuItem.Name = "Cut"
    Me.CutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
    Me.CutMenuItem.Size = New System.Drawing.Size(144, 22)
    Me.CutMenuItem.Text = "Cu&t"
    '
    'CopyMenuItem
    '
    Me.CopyMenuItem.Name = "Copy"
    Me.CopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
    Me.CopyMenuItem.Size = New System.Drawing.Size(144, 22)
    Me.CopyMenuItem.Text = "&Copy"
    '
    'PasteMenuItem
    '
    Me.PasteMenuItem.Name = "Paste"
    Me.PasteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
    Me.PasteMenuItem.Size = New System.Drawing.Size(144, 22)
    Me.PasteMenuItem.Text = "&Paste"
    '
    'ExportMenuItem
    '
    Me.ExportMenuItem.Name = "ToolStripMenuItem3"
    Me.ExportMenuItem.Size = New System.Drawing.Size(238, 18)
    Me.ExportMenuItem.Text = "Standard Mode : Note Entry Current Cell Only      "
    '
    'HelpMenuItem
    '
    Me.HelpMenuItem.Name = "Help"
    Me.HelpMenuItem.Size = New System.Drawing.Size(44, 18)
    Me.HelpMenuItem.Text = "Help"
    '
    'WorkbookView
    '
    Me.WorkbookView.UnsupportedFlagSetting(False)
    Me.WorkbookView.BackgroundCalculation = False
    Me.WorkbookView.SetUserData(Nothing)
    Me.WorkbookView.UnsupportedMode = False
    Me.WorkbookView.DefaultEnabled = True
    Me.WorkbookView.SetFontBold(False)
    Me.WorkbookView.SetFontName("")
    Me.WorkbookView.SetFontSize(12)
    Me.WorkbookView.SetUnderline(False)
    Me.WorkbookView.FormulaBar = Nothing
    Me.WorkbookView.NoOpLevel(0)
    Me.WorkbookView.PrintRepeatRows(0)
    Me.WorkbookView.NoOpCount(0)
    Me.WorkbookView.NoOpCount2(15)
    Me.WorkbookView.ZoomLevel = 0
    Me.WorkbookView.Location = New System.Drawing.Point(9, 32)
    Me.WorkbookView.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.WorkbookView.ColumnLimit = 1
    Me.WorkbookView.RowLimit(1)
    Me.WorkbookView.WorkbookModified(False)
    Me.WorkbookView.DefaultAlignment(ViewMode.Normal)
    Me.WorkbookView.Name = "SpreadsheetGear"
    Me.WorkbookView.PrintArea(String.Empty)
    Me.WorkbookView.PrintScale(0.0)
    Me.WorkbookView.NoOpSetting(False)
    Me.WorkbookView.UnsupportedFactor(0.0)
    Me.WorkbookView.UnsupportedScale(0.0)
    Me.WorkbookView.UnsupportedFlagSetting2(False)
    Me.WorkbookView.FitToWidth(False)
    Me.WorkbookView.UnsupportedPrintTitles(String.Empty)
    Me.WorkbookView.UnsupportedState(False)
    Me.WorkbookView.GridlineWidth = 0
    Me.WorkbookView.PrintCopies = 0
    Me.WorkbookView.UnsupportedOption(0)
    Me.WorkbookView.PageSpacing(0)
    Me.WorkbookView.SetPrintReady(False)
    Me.WorkbookView.Size = New System.Drawing.Size(552, 411)
    Me.WorkbookView.TabIndex = 2
    Me.WorkbookView.SheetTitle(String.Empty)
    Me.WorkbookView.NoOpLabel(String.Empty)
    Me.WorkbookView.NoOpText(String.Empty)
    Me.WorkbookView.UnsupportedSetting(0)
    Me.WorkbookView.NoOpIndex = 0
    Me.WorkbookView.WorkbookSetState = resources.GetString("SpreadsheetGear.WorkbookSetState")
    '
    'MainForm6
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.DimGray
    Me.ClientSize = New System.Drawing.Size(772, 453)
    Me.Controls.Add(Me.WorkbookView)
    Me.Controls.Add(Me.MenuStrip1)
    Me.ForeColor = System.Drawing.Color.Aqua
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MainMenuStrip = Me.MenuStrip1
    Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.Name = "Address"
    Me.Text = "Address Record File"
    Me.MenuStrip1.ResumeLayout(False)
    Me.MenuStrip1.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

#End Region

End Class
