<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkbookForm2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not m_Disposed Then
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            m_Disposed = True
            MyBase.Dispose(disposing)
        End If
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkbookForm2))
        Me.FormatButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RibbonMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteColumnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRowMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FormulaEditor = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.Resizer = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.SheetView = New PrintableWorkbookView()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormatButton
        '
        Me.FormatButton.BackColor = System.Drawing.Color.White
        Me.FormatButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormatButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FormatButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormatButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormatButton.Location = New System.Drawing.Point(518, 25)
        Me.FormatButton.Margin = New System.Windows.Forms.Padding(2)
        Me.FormatButton.Name = StringTable.drh(1771170108)
        Me.FormatButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FormatButton.Size = New System.Drawing.Size(55, 23)
        Me.FormatButton.TabIndex = 1
        Me.FormatButton.Text = StringTable.drh(1771125664)
        Me.FormatButton.UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CloseButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Location = New System.Drawing.Point(746, 25)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CloseButton.Name = StringTable.drh(1771170444)
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(138, 23)
        Me.CloseButton.TabIndex = 0
        Me.CloseButton.Text = StringTable.drh(1771057401)
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'ExportButton
        '
        Me.ExportButton.BackColor = System.Drawing.Color.White
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ExportButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportButton.Location = New System.Drawing.Point(577, 25)
        Me.ExportButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ExportButton.Name = StringTable.drh(1771120670)
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(165, 23)
        Me.ExportButton.TabIndex = 2
        Me.ExportButton.Text = StringTable.drh(1771112986)
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.ViewMenu, Me.RibbonMenuItem, Me.ToolsMenu, Me.SaveAsMenuItem, Me.HelpMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = StringTable.drh(1771169106)
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(945, 24)
        Me.MenuStrip1.TabIndex = 5
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveMenuItem, Me.LayoutMenuItem, Me.RunMenuItem})
        Me.FileMenu.Name = StringTable.drh(1771169422)
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Text = StringTable.drh(1771113070)
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = StringTable.drh(1771113082)
        Me.SaveMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.SaveMenuItem.Text = StringTable.drh(1771113034)
        '
        'LayoutMenuItem
        '
        Me.LayoutMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditMenu, Me.RefreshMenuItem})
        Me.LayoutMenuItem.Name = StringTable.drh(1771118664)
        Me.LayoutMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.LayoutMenuItem.Text = StringTable.drh(1771118681)
        '
        'EditMenu
        '
        Me.EditMenu.Name = StringTable.drh(1771102170)
        Me.EditMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.EditMenu.Size = New System.Drawing.Size(140, 22)
        Me.EditMenu.Text = StringTable.drh(1771118681)
        '
        'RefreshMenuItem
        '
        Me.RefreshMenuItem.Name = StringTable.drh(1771101996)
        Me.RefreshMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.RefreshMenuItem.Text = StringTable.drh(1771102012)
        '
        'RunMenuItem
        '
        Me.RunMenuItem.Name = StringTable.drh(1771113053)
        Me.RunMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.RunMenuItem.Text = StringTable.drh(1771113390)
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem})
        Me.ViewMenu.Name = StringTable.drh(1771169333)
        Me.ViewMenu.Size = New System.Drawing.Size(39, 20)
        Me.ViewMenu.Text = StringTable.drh(1771169294)
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Name = StringTable.drh(1771169306)
        Me.CutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CutMenuItem.Text = StringTable.drh(1771169300)
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = StringTable.drh(1771169377)
        Me.CopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CopyMenuItem.Text = StringTable.drh(1771169402)
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Name = StringTable.drh(1771169398)
        Me.PasteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.PasteMenuItem.Text = StringTable.drh(1771169346)
        '
        'RibbonMenuItem
        '
        Me.RibbonMenuItem.Name = StringTable.drh(1771113363)
        Me.RibbonMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.RibbonMenuItem.Text = StringTable.drh(1771113454)
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteColumnMenuItem, Me.DeleteRowMenuItem})
        Me.ToolsMenu.Name = StringTable.drh(1771113268)
        Me.ToolsMenu.Size = New System.Drawing.Size(52, 20)
        Me.ToolsMenu.Text = StringTable.drh(1771113219)
        '
        'DeleteColumnMenuItem
        '
        Me.DeleteColumnMenuItem.Name = StringTable.drh(1771101966)
        Me.DeleteColumnMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.DeleteColumnMenuItem.Text = StringTable.drh(1771101970)
        '
        'DeleteRowMenuItem
        '
        Me.DeleteRowMenuItem.Name = StringTable.drh(1771113233)
        Me.DeleteRowMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.DeleteRowMenuItem.Text = StringTable.drh(1771102073)
        '
        'SaveAsMenuItem
        '
        Me.SaveAsMenuItem.Name = StringTable.drh(1771125640)
        Me.SaveAsMenuItem.Size = New System.Drawing.Size(173, 20)
        Me.SaveAsMenuItem.Text = StringTable.drh(1771294309)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = StringTable.drh(1771168041)
        Me.HelpMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenuItem.Text = StringTable.drh(1771168038)
        '
        'FormulaEditor
        '
        Me.FormulaEditor.Location = New System.Drawing.Point(20, 27)
        Me.FormulaEditor.Margin = New System.Windows.Forms.Padding(2)
        Me.FormulaEditor.Name = StringTable.drh(1771168385)
        Me.FormulaEditor.Size = New System.Drawing.Size(494, 27)
        Me.FormulaEditor.TabIndex = 7
        Me.FormulaEditor.TabStop = False
        '
        'Resizer
        '
        Me.Resizer.About = Nothing
        Me.Resizer.AutoCenterFormOnLoad = False
        Me.Resizer.Enabled = True
        Me.Resizer.HostContainer = Me
        Me.Resizer.InitialHostContainerHeight = 701.0R
        Me.Resizer.InitialHostContainerWidth = 945.0R
        Me.Resizer.Tag = Nothing
        '
        'SheetView
        '
        Me.SheetView.UnsupportedFlagSetting(False)
        Me.SheetView.BackgroundCalculation = False
        Me.SheetView.SetUserData(Nothing)
        Me.SheetView.UnsupportedMode = False
        Me.SheetView.DefaultEnabled = True
        Me.SheetView.SetFontBold(False)
        Me.SheetView.SetFontName("Arial")
        Me.SheetView.SetFontSize(12)
        Me.SheetView.SetUnderline(False)
        Me.SheetView.FormulaBar = Me.FormulaEditor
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
        Me.SheetView.Name = StringTable.drh(1771175883)
        Me.SheetView.PrintArea(String.Empty)
        Me.SheetView.PrintScale(0.0R)
        Me.SheetView.NoOpSetting(False)
        Me.SheetView.UnsupportedFactor(0.0R)
        Me.SheetView.UnsupportedScale(0.0R)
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
        Me.SheetView.WorkbookSetState = resources.GetString(StringTable.drh(1771175897))
        '
        'WorkbookForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(945, 701)
        Me.Controls.Add(Me.FormulaEditor)
        Me.Controls.Add(Me.SheetView)
        Me.Controls.Add(Me.FormatButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject(StringTable.drh(1771171177)), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.drh(1771281596)
        Me.Text = StringTable.drh(1771294634)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents FormatButton As System.Windows.Forms.Button
    Public WithEvents CloseButton As System.Windows.Forms.Button
    Public WithEvents ExportButton As System.Windows.Forms.Button
    Private MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents LayoutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RefreshMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RunMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RibbonMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DeleteColumnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DeleteRowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveAsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SheetView As PrintableWorkbookView
    Friend WithEvents FormulaEditor As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents Resizer As LarcomAndYoung.Windows.Forms.ReSize

End Class
