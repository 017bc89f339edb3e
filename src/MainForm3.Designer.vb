<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm3
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedFlag Then
            If disposing AndAlso (Me.components IsNot Nothing) Then
                Me.components.Dispose()
            End If
            Me.disposedFlag = True
            MyBase.Dispose(disposing)
        End If
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm3))
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintSetupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReloadMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteColumnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRowMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaunchMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FormulaBar = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.ResizeHelper = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.SheetView = New PrintableWorkbookView()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ExportButton
        '
        Me.ExportButton.BackColor = System.Drawing.Color.White
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ExportButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportButton.Location = New System.Drawing.Point(577, 25)
        Me.ExportButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ExportButton.Name = StringTable.GetString(1771120670)
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(165, 23)
        Me.ExportButton.TabIndex = 2
        Me.ExportButton.Text = StringTable.GetString(1771112986)
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.ToolsMenu, Me.TableMenu, Me.SaveAsMenuItem, Me.LaunchMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = StringTable.GetString(1771169106)
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(945, 24)
        Me.MenuStrip1.TabIndex = 5
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveMenuItem, Me.PrintMenu, Me.ReloadMenuItem})
        Me.FileMenu.Name = StringTable.GetString(1771169422)
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Text = StringTable.GetString(1771113070)
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = StringTable.GetString(1771113082)
        Me.SaveMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.SaveMenuItem.Text = StringTable.GetString(1771113034)
        '
        'PrintMenu
        '
        Me.PrintMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintMenuItem, Me.PrintSetupMenuItem})
        Me.PrintMenu.Name = StringTable.GetString(1771118664)
        Me.PrintMenu.Size = New System.Drawing.Size(159, 22)
        Me.PrintMenu.Text = StringTable.GetString(1771118681)
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = StringTable.GetString(1771102170)
        Me.PrintMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.PrintMenuItem.Text = StringTable.GetString(1771118681)
        '
        'PrintSetupMenuItem
        '
        Me.PrintSetupMenuItem.Name = StringTable.GetString(1771101996)
        Me.PrintSetupMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.PrintSetupMenuItem.Text = StringTable.GetString(1771102012)
        '
        'ReloadMenuItem
        '
        Me.ReloadMenuItem.Name = StringTable.GetString(1771113053)
        Me.ReloadMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.ReloadMenuItem.Text = StringTable.GetString(1771113390)
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem})
        Me.EditMenu.Name = StringTable.GetString(1771169333)
        Me.EditMenu.Size = New System.Drawing.Size(39, 20)
        Me.EditMenu.Text = StringTable.GetString(1771169294)
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Name = StringTable.GetString(1771169306)
        Me.CutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CutMenuItem.Text = StringTable.GetString(1771169300)
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = StringTable.GetString(1771169377)
        Me.CopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CopyMenuItem.Text = StringTable.GetString(1771169402)
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Name = StringTable.GetString(1771169398)
        Me.PasteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.PasteMenuItem.Text = StringTable.GetString(1771169346)
        '
        'ToolsMenu
        '
        Me.ToolsMenu.Name = StringTable.GetString(1771113363)
        Me.ToolsMenu.Size = New System.Drawing.Size(48, 20)
        Me.ToolsMenu.Text = StringTable.GetString(1771113454)
        '
        'TableMenu
        '
        Me.TableMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteColumnMenuItem, Me.DeleteRowMenuItem})
        Me.TableMenu.Name = StringTable.GetString(1771113268)
        Me.TableMenu.Size = New System.Drawing.Size(52, 20)
        Me.TableMenu.Text = StringTable.GetString(1771113219)
        '
        'DeleteColumnMenuItem
        '
        Me.DeleteColumnMenuItem.Name = StringTable.GetString(1771101966)
        Me.DeleteColumnMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.DeleteColumnMenuItem.Text = StringTable.GetString(1771101970)
        '
        'DeleteRowMenuItem
        '
        Me.DeleteRowMenuItem.Name = StringTable.GetString(1771113233)
        Me.DeleteRowMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.DeleteRowMenuItem.Text = StringTable.GetString(1771102073)
        '
        'SaveAsMenuItem
        '
        Me.SaveAsMenuItem.Name = StringTable.GetString(1771125640)
        Me.SaveAsMenuItem.Size = New System.Drawing.Size(187, 20)
        Me.SaveAsMenuItem.Text = StringTable.GetString(1771102024)
        '
        'LaunchMenuItem
        '
        Me.LaunchMenuItem.Name = StringTable.GetString(1771168041)
        Me.LaunchMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.LaunchMenuItem.Text = StringTable.GetString(1771168038)
        '
        'FormulaBar
        '
        Me.FormulaBar.Location = New System.Drawing.Point(20, 27)
        Me.FormulaBar.Margin = New System.Windows.Forms.Padding(2)
        Me.FormulaBar.Name = StringTable.GetString(1771168385)
        Me.FormulaBar.Size = New System.Drawing.Size(494, 27)
        Me.FormulaBar.TabIndex = 7
        Me.FormulaBar.TabStop = False
        '
        'ResizeHelper
        '
        Me.ResizeHelper.About = Nothing
        Me.ResizeHelper.AutoCenterFormOnLoad = False
        Me.ResizeHelper.Enabled = True
        Me.ResizeHelper.HostContainer = Me
        Me.ResizeHelper.InitialHostContainerHeight = 701R
        Me.ResizeHelper.InitialHostContainerWidth = 945R
        Me.ResizeHelper.Tag = Nothing
        '
        'SheetView
        '
        Me.SheetView.UnsupportedFlagSetting(False)
        Me.SheetView.BackgroundCalculation = False
        Me.SheetView.SetUserData(Nothing)
        Me.SheetView.UnsupportedMode = False
        Me.SheetView.DefaultEnabled = True
        Me.SheetView.SetFontBold(False)
        Me.SheetView.SetFontName(StringTable.GetString(1771175933))
        Me.SheetView.SetFontSize(12)
        Me.SheetView.SetUnderline(False)
        Me.SheetView.FormulaBar = Me.FormulaBar
        Me.SheetView.NoOpLevel(0)
        Me.SheetView.PrintRepeatRows(0)
        Me.SheetView.NoOpCount(0)
        Me.SheetView.NoOpCount2(30)
        Me.SheetView.ZoomLevel = 0
        Me.SheetView.Location = New System.Drawing.Point(0, 49)
        Me.SheetView.Margin = New System.Windows.Forms.Padding(2)
        Me.SheetView.ColumnLimit = 1
        Me.SheetView.RowLimit(1)
        Me.SheetView.WorkbookModified(False)
        Me.SheetView.DefaultAlignment(ViewMode.Normal)
        Me.SheetView.Name = StringTable.GetString(1771175883)
        Me.SheetView.PrintArea(String.Empty)
        Me.SheetView.PrintScale(0R)
        Me.SheetView.NoOpSetting(False)
        Me.SheetView.UnsupportedFactor(0R)
        Me.SheetView.UnsupportedScale(0R)
        Me.SheetView.UnsupportedFlagSetting2(False)
        Me.SheetView.FitToWidth(False)
        Me.SheetView.UnsupportedPrintTitles(String.Empty)
        Me.SheetView.UnsupportedState(False)
        Me.SheetView.GridlineWidth = 0
        Me.SheetView.PrintCopies = 0
        Me.SheetView.UnsupportedOption(0)
        Me.SheetView.PageSpacing(0)
        Me.SheetView.SetPrintReady(False)
        Me.SheetView.Size = New System.Drawing.Size(945, 652)
        Me.SheetView.TabIndex = 6
        Me.SheetView.SheetTitle(String.Empty)
        Me.SheetView.NoOpLabel(String.Empty)
        Me.SheetView.NoOpText(String.Empty)
        Me.SheetView.UnsupportedSetting(0)
        Me.SheetView.NoOpIndex = 0
        Me.SheetView.WorkbookSetState = resources.GetString(StringTable.GetString(1771175897))
        '
        'MainForm3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(945, 701)
        Me.Controls.Add(Me.FormulaBar)
        Me.Controls.Add(Me.SheetView)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject(StringTable.GetString(1771171177)), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.GetString(1771100323)
        Me.Text = StringTable.GetString(1771100338)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents ExportButton As System.Windows.Forms.Button
    Private MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PrintMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PrintSetupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ReloadMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents TableMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DeleteColumnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DeleteRowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveAsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents LaunchMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SheetView As PrintableWorkbookView
    Friend WithEvents FormulaBar As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents ResizeHelper As LarcomAndYoung.Windows.Forms.ReSize

End Class
