<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm8
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not disposedValue Then
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            disposedValue = True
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm8))
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDialogMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormatMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteColumnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRowMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FormulaBar = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.Resizer = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.SheetView = New PrintableWorkbookView()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PreviewButton
        '
        Me.PreviewButton.BackColor = System.Drawing.Color.White
        Me.PreviewButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PreviewButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PreviewButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PreviewButton.Location = New System.Drawing.Point(518, 25)
        Me.PreviewButton.Margin = New System.Windows.Forms.Padding(2)
        Me.PreviewButton.Name = StringTable.GetString(1771170108)
        Me.PreviewButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PreviewButton.Size = New System.Drawing.Size(55, 23)
        Me.PreviewButton.TabIndex = 1
        Me.PreviewButton.Text = StringTable.GetString(1771125664)
        Me.PreviewButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.White
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CancelButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Location = New System.Drawing.Point(746, 25)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CancelButton.Name = StringTable.GetString(1771170444)
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(138, 23)
        Me.CancelButton.TabIndex = 0
        Me.CancelButton.Text = StringTable.GetString(1771057401)
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.Color.White
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SaveButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton.Location = New System.Drawing.Point(577, 25)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(2)
        Me.SaveButton.Name = StringTable.GetString(1771120670)
        Me.SaveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton.Size = New System.Drawing.Size(165, 23)
        Me.SaveButton.TabIndex = 2
        Me.SaveButton.Text = StringTable.GetString(1771112986)
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.FormatMenu, Me.DeleteMenu, Me.SaveAsMenuItem, Me.HelpMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = StringTable.GetString(1771169106)
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1144, 24)
        Me.MenuStrip1.TabIndex = 5
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveMenuItem, Me.PrintMenuItem, Me.CloseMenuItem})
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
        'PrintMenuItem
        '
        Me.PrintMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintDialogMenuItem, Me.ClearMenuItem})
        Me.PrintMenuItem.Name = StringTable.GetString(1771118664)
        Me.PrintMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.PrintMenuItem.Text = StringTable.GetString(1771118681)
        '
        'PrintDialogMenuItem
        '
        Me.PrintDialogMenuItem.Name = StringTable.GetString(1771102170)
        Me.PrintDialogMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintDialogMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.PrintDialogMenuItem.Text = StringTable.GetString(1771118681)
        '
        'ClearMenuItem
        '
        Me.ClearMenuItem.Name = StringTable.GetString(1771101996)
        Me.ClearMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.ClearMenuItem.Text = StringTable.GetString(1771102012)
        '
        'CloseMenuItem
        '
        Me.CloseMenuItem.Name = StringTable.GetString(1771113053)
        Me.CloseMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.CloseMenuItem.Text = StringTable.GetString(1771113390)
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
        'FormatMenu
        '
        Me.FormatMenu.Name = StringTable.GetString(1771113363)
        Me.FormatMenu.Size = New System.Drawing.Size(48, 20)
        Me.FormatMenu.Text = StringTable.GetString(1771113454)
        '
        'DeleteMenu
        '
        Me.DeleteMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteColumnMenuItem, Me.DeleteRowMenuItem})
        Me.DeleteMenu.Name = StringTable.GetString(1771113268)
        Me.DeleteMenu.Size = New System.Drawing.Size(52, 20)
        Me.DeleteMenu.Text = StringTable.GetString(1771113219)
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
        Me.SaveAsMenuItem.Size = New System.Drawing.Size(173, 20)
        Me.SaveAsMenuItem.Text = StringTable.GetString(1771294309)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = StringTable.GetString(1771168041)
        Me.HelpMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenuItem.Text = StringTable.GetString(1771168038)
        '
        'FormulaBar
        '
        Me.FormulaBar.Location = New System.Drawing.Point(20, 27)
        Me.FormulaBar.Margin = New System.Windows.Forms.Padding(2)
        Me.FormulaBar.Name = StringTable.GetString(1771168385)
        Me.FormulaBar.Size = New System.Drawing.Size(494, 27)
        Me.FormulaBar.TabIndex = 7
        Me.FormulaBar.TabStop = False
        Me.FormulaBar.Visible = False
        '
        'Resizer
        '
        Me.Resizer.About = Nothing
        Me.Resizer.AutoCenterFormOnLoad = False
        Me.Resizer.Enabled = True
        Me.Resizer.HostContainer = Me
        Me.Resizer.InitialHostContainerHeight = 701.0R
        Me.Resizer.InitialHostContainerWidth = 1144.0R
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
        Me.SheetView.WorkbookSetState = resources.GetString(StringTable.GetString(1771175897))
        '
        'MainForm8
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1144, 701)
        Me.Controls.Add(Me.FormulaBar)
        Me.Controls.Add(Me.SheetView)
        Me.Controls.Add(Me.PreviewButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject(StringTable.GetString(1771171177)), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.GetString(1771294296)
        Me.Text = StringTable.GetString(1771294634)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents PreviewButton As System.Windows.Forms.Button
    Public Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Public WithEvents SaveButton As System.Windows.Forms.Button
    Private MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PrintDialogMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ClearMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CloseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents FormatMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DeleteMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DeleteColumnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DeleteRowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveAsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SheetView As PrintableWorkbookView
    Friend WithEvents FormulaBar As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents Resizer As LarcomAndYoung.Windows.Forms.ReSize
End Class
