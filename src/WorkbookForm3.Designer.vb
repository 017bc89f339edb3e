<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class WorkbookForm3
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Public WithEvents SaveButton As System.Windows.Forms.Button
    Public WithEvents ExitButton As System.Windows.Forms.Button
    Public WithEvents NextPeriodButton As System.Windows.Forms.Button
    Public WithEvents PrintButton As System.Windows.Forms.Button
    Public WithEvents OpenButton As System.Windows.Forms.Button
    Private MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveAsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents OpenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CloseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PrintSetupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SelectAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ShowColumnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ShowRowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents OptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RecalcMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents FillDownMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents EnableOptionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DisableOptionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents LaunchMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CellEditorBox As System.Windows.Forms.TextBox
    Friend WithEvents ZoomPicker As System.Windows.Forms.NumericUpDown
    Friend WithEvents ResizeHost As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents FormulaBar As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents WorkbookView As PrintableWorkbookView
    Friend WithEvents ImportDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BrowseDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents RefreshMenuItem As System.Windows.Forms.ToolStripMenuItem
    Dim w_ToDecals As Boolean = False

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkbookForm3))
        SaveButton = New System.Windows.Forms.Button
        ExitButton = New System.Windows.Forms.Button
        NextPeriodButton = New System.Windows.Forms.Button
        PrintButton = New System.Windows.Forms.Button
        OpenButton = New System.Windows.Forms.Button
        MainMenu1 = New System.Windows.Forms.MenuStrip
        FileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem
        SaveAsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        OpenMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CloseMenuItem = New System.Windows.Forms.ToolStripMenuItem
        PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem
        PrintSetupMenuItem = New System.Windows.Forms.ToolStripMenuItem
        ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem
        EditMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CutMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem
        PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem
        SelectAllMenuItem = New System.Windows.Forms.ToolStripMenuItem
        RefreshMenuItem = New System.Windows.Forms.ToolStripMenuItem
        ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem
        ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem
        ShowColumnMenuItem = New System.Windows.Forms.ToolStripMenuItem
        ShowRowMenuItem = New System.Windows.Forms.ToolStripMenuItem
        OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        RecalcMenuItem = New System.Windows.Forms.ToolStripMenuItem
        FillDownMenuItem = New System.Windows.Forms.ToolStripMenuItem
        ToolsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        EnableOptionMenuItem = New System.Windows.Forms.ToolStripMenuItem
        DisableOptionMenuItem = New System.Windows.Forms.ToolStripMenuItem
        LaunchMenuItem = New System.Windows.Forms.ToolStripMenuItem
        SaveDialog = New System.Windows.Forms.SaveFileDialog
        OpenDialog = New System.Windows.Forms.OpenFileDialog
        CellEditorBox = New System.Windows.Forms.TextBox
        ZoomPicker = New System.Windows.Forms.NumericUpDown
        ResizeHost = New LarcomAndYoung.Windows.Forms.ReSize(components)
        FormulaBar = New SpreadsheetGear.Windows.Forms.FormulaBar
        ImportDialog = New System.Windows.Forms.OpenFileDialog
        BrowseDialog = New System.Windows.Forms.OpenFileDialog
        WorkbookView = New PrintableWorkbookView
        MainMenu1.SuspendLayout()
        CType(Me.ZoomPicker, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.SystemColors.Control
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SaveButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton.Location = New System.Drawing.Point(945, 27)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(2)
        Me.SaveButton.Name = StringTable.drh(1771112722)
        Me.SaveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton.Size = New System.Drawing.Size(79, 23)
        Me.SaveButton.TabIndex = 5
        Me.SaveButton.Text = StringTable.drh(1771112986)
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ExitButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExitButton.Location = New System.Drawing.Point(831, 27)
        Me.ExitButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ExitButton.Name = StringTable.drh(1771126139)
        Me.ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitButton.Size = New System.Drawing.Size(109, 23)
        Me.ExitButton.TabIndex = 4
        Me.ExitButton.Text = StringTable.drh(1771057401)
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'NextPeriodButton
        '
        Me.NextPeriodButton.BackColor = System.Drawing.SystemColors.Control
        Me.NextPeriodButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.NextPeriodButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NextPeriodButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextPeriodButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NextPeriodButton.Location = New System.Drawing.Point(714, 27)
        Me.NextPeriodButton.Margin = New System.Windows.Forms.Padding(2)
        Me.NextPeriodButton.Name = StringTable.drh(1771170108)
        Me.NextPeriodButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NextPeriodButton.Size = New System.Drawing.Size(112, 23)
        Me.NextPeriodButton.TabIndex = 3
        Me.NextPeriodButton.Text = StringTable.drh(1771289453)
        Me.NextPeriodButton.UseVisualStyleBackColor = False
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.SystemColors.Control
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PrintButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Location = New System.Drawing.Point(666, 27)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(2)
        Me.PrintButton.Name = StringTable.drh(1771170444)
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(43, 23)
        Me.PrintButton.TabIndex = 2
        Me.PrintButton.Text = StringTable.drh(1771125664)
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'OpenButton
        '
        Me.OpenButton.BackColor = System.Drawing.SystemColors.Control
        Me.OpenButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OpenButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OpenButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpenButton.Location = New System.Drawing.Point(558, 27)
        Me.OpenButton.Margin = New System.Windows.Forms.Padding(2)
        Me.OpenButton.Name = StringTable.drh(1771120670)
        Me.OpenButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OpenButton.Size = New System.Drawing.Size(103, 23)
        Me.OpenButton.TabIndex = 1
        Me.OpenButton.Text = StringTable.drh(1771074276)
        Me.OpenButton.UseVisualStyleBackColor = False
        '
        'MainMenu1
        '
        Me.MainMenu1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.EditMenuItem, Me.ExportMenuItem, Me.ViewMenuItem, Me.OptionsMenuItem, Me.ToolsMenuItem, Me.LaunchMenuItem})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = StringTable.drh(1771169106)
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MainMenu1.Size = New System.Drawing.Size(1203, 24)
        Me.MainMenu1.TabIndex = 9
        '
        'FileMenuItem
        '
        Me.FileMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveMenuItem, Me.SaveAsMenuItem, Me.OpenMenuItem, Me.CloseMenuItem, Me.ExitMenuItem})
        Me.FileMenuItem.Name = StringTable.drh(1771169422)
        Me.FileMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileMenuItem.Text = StringTable.drh(1771113070)
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = StringTable.drh(1771113082)
        Me.SaveMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.SaveMenuItem.Text = StringTable.drh(1771113034)
        '
        'SaveAsMenuItem
        '
        Me.SaveAsMenuItem.Name = StringTable.drh(1771074174)
        Me.SaveAsMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SaveAsMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.SaveAsMenuItem.Text = StringTable.drh(1771289468)
        '
        'OpenMenuItem
        '
        Me.OpenMenuItem.Name = StringTable.drh(1771089303)
        Me.OpenMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.OpenMenuItem.Text = StringTable.drh(1771089381)
        '
        'CloseMenuItem
        '
        Me.CloseMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintMenuItem, Me.PrintSetupMenuItem})
        Me.CloseMenuItem.Name = StringTable.drh(1771118664)
        Me.CloseMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.CloseMenuItem.Text = StringTable.drh(1771118681)
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = StringTable.drh(1771102170)
        Me.PrintMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.PrintMenuItem.Text = StringTable.drh(1771118681)
        '
        'PrintSetupMenuItem
        '
        Me.PrintSetupMenuItem.Name = StringTable.drh(1771101996)
        Me.PrintSetupMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.PrintSetupMenuItem.Text = StringTable.drh(1771102012)
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = StringTable.drh(1771113053)
        Me.ExitMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ExitMenuItem.Text = StringTable.drh(1771113390)
        '
        'EditMenuItem
        '
        Me.EditMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem, Me.SelectAllMenuItem, Me.RefreshMenuItem})
        Me.EditMenuItem.Name = StringTable.drh(1771169333)
        Me.EditMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditMenuItem.Text = StringTable.drh(1771169294)
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Name = StringTable.drh(1771169306)
        Me.CutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.CutMenuItem.Text = StringTable.drh(1771169300)
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = StringTable.drh(1771169377)
        Me.CopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.CopyMenuItem.Text = StringTable.drh(1771169402)
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Name = StringTable.drh(1771169398)
        Me.PasteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.PasteMenuItem.Text = StringTable.drh(1771169346)
        '
        'SelectAllMenuItem
        '
        Me.SelectAllMenuItem.Name = StringTable.drh(1771289408)
        Me.SelectAllMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.SelectAllMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.SelectAllMenuItem.Text = StringTable.drh(1771287727)
        '
        'RefreshMenuItem
        '
        Me.RefreshMenuItem.Name = StringTable.drh(1771287693)
        Me.RefreshMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.RefreshMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.RefreshMenuItem.Text = StringTable.drh(1771291656)
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = StringTable.drh(1771118644)
        Me.ExportMenuItem.Size = New System.Drawing.Size(155, 20)
        Me.ExportMenuItem.Text = StringTable.drh(1771287779)
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowColumnMenuItem, Me.ShowRowMenuItem})
        Me.ViewMenuItem.Enabled = False
        Me.ViewMenuItem.Name = StringTable.drh(1771287748)
        Me.ViewMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.ViewMenuItem.Text = StringTable.drh(1771287762)
        Me.ViewMenuItem.Visible = False
        '
        'ShowColumnMenuItem
        '
        Me.ShowColumnMenuItem.Name = StringTable.drh(1771287586)
        Me.ShowColumnMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.ShowColumnMenuItem.Text = StringTable.drh(1771287605)
        '
        'ShowRowMenuItem
        '
        Me.ShowRowMenuItem.Name = StringTable.drh(1771287576)
        Me.ShowRowMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.ShowRowMenuItem.Text = StringTable.drh(1771287661)
        '
        'OptionsMenuItem
        '
        Me.OptionsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecalcMenuItem, Me.FillDownMenuItem})
        Me.OptionsMenuItem.Name = StringTable.drh(1771287664)
        Me.OptionsMenuItem.Size = New System.Drawing.Size(72, 20)
        Me.OptionsMenuItem.Text = StringTable.drh(1771287619)
        '
        'RecalcMenuItem
        '
        Me.RecalcMenuItem.Name = StringTable.drh(1771287637)
        Me.RecalcMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.RecalcMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.RecalcMenuItem.Text = StringTable.drh(1771287973)
        '
        'FillDownMenuItem
        '
        Me.FillDownMenuItem.Name = StringTable.drh(1771287991)
        Me.FillDownMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.FillDownMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.FillDownMenuItem.Text = StringTable.drh(1771169402)
        '
        'ToolsMenuItem
        '
        Me.ToolsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableOptionMenuItem, Me.DisableOptionMenuItem})
        Me.ToolsMenuItem.Name = StringTable.drh(1771287942)
        Me.ToolsMenuItem.Size = New System.Drawing.Size(121, 20)
        Me.ToolsMenuItem.Text = StringTable.drh(1771288033)
        '
        'EnableOptionMenuItem
        '
        Me.EnableOptionMenuItem.Name = StringTable.drh(1771288011)
        Me.EnableOptionMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.EnableOptionMenuItem.Text = StringTable.drh(1771288018)
        '
        'DisableOptionMenuItem
        '
        Me.DisableOptionMenuItem.Name = StringTable.drh(1771287870)
        Me.DisableOptionMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.DisableOptionMenuItem.Text = StringTable.drh(1771287815)
        '
        'LaunchMenuItem
        '
        Me.LaunchMenuItem.Name = StringTable.drh(1771168041)
        Me.LaunchMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.LaunchMenuItem.Text = StringTable.drh(1771168038)
        '
        'CellEditorBox
        '
        Me.CellEditorBox.BackColor = System.Drawing.Color.Honeydew
        Me.CellEditorBox.Font = New System.Drawing.Font(StringTable.drh(1771171762), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CellEditorBox.Location = New System.Drawing.Point(0, 27)
        Me.CellEditorBox.Margin = New System.Windows.Forms.Padding(2)
        Me.CellEditorBox.Name = StringTable.drh(1771168341)
        Me.CellEditorBox.Size = New System.Drawing.Size(58, 21)
        Me.CellEditorBox.TabIndex = 16
        Me.CellEditorBox.Text = StringTable.drh(1771087021)
        '
        'ZoomPicker
        '
        Me.ZoomPicker.AutoSize = True
        Me.ZoomPicker.BackColor = System.Drawing.Color.Honeydew
        Me.ZoomPicker.Font = New System.Drawing.Font(StringTable.drh(1771171762), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomPicker.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.ZoomPicker.Location = New System.Drawing.Point(62, 27)
        Me.ZoomPicker.Margin = New System.Windows.Forms.Padding(2)
        Me.ZoomPicker.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.ZoomPicker.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.ZoomPicker.Name = StringTable.drh(1771111634)
        Me.ZoomPicker.Size = New System.Drawing.Size(48, 21)
        Me.ZoomPicker.TabIndex = 15
        Me.ZoomPicker.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'ResizeHost
        '
        Me.ResizeHost.About = Nothing
        Me.ResizeHost.AutoCenterFormOnLoad = False
        Me.ResizeHost.Enabled = True
        Me.ResizeHost.HostContainer = Me
        Me.ResizeHost.InitialHostContainerHeight = 633.0R
        Me.ResizeHost.InitialHostContainerWidth = 1203.0R
        Me.ResizeHost.Tag = Nothing
        '
        'FormulaBar
        '
        Me.FormulaBar.Location = New System.Drawing.Point(114, 26)
        Me.FormulaBar.Margin = New System.Windows.Forms.Padding(2)
        Me.FormulaBar.Name = StringTable.drh(1771168385)
        Me.FormulaBar.Size = New System.Drawing.Size(422, 27)
        Me.FormulaBar.TabIndex = 17
        Me.FormulaBar.TabStop = False
        '
        'ImportDialog
        '
        Me.ImportDialog.FileName = StringTable.drh(1771111481)
        '
        'BrowseDialog
        '
        Me.BrowseDialog.FileName = StringTable.drh(1771287905)
        '
        'WorkbookView
        '
        Me.WorkbookView.UnsupportedFlagSetting(False)
        Me.WorkbookView.BackgroundCalculation = False
        Me.WorkbookView.SetUserData(Nothing)
        Me.WorkbookView.UnsupportedMode = False
        Me.WorkbookView.DefaultEnabled = True
        Me.WorkbookView.SetFontBold(False)
        Me.WorkbookView.SetFontName(StringTable.drh(1771175933))
        Me.WorkbookView.SetFontSize(12)
        Me.WorkbookView.SetUnderline(False)
        Me.WorkbookView.FormulaBar = Me.FormulaBar
        Me.WorkbookView.NoOpLevel(0)
        Me.WorkbookView.PrintRepeatRows(0)
        Me.WorkbookView.NoOpCount(0)
        Me.WorkbookView.NoOpCount2(30)
        Me.WorkbookView.ZoomLevel = 0
        Me.WorkbookView.Location = New System.Drawing.Point(0, 52)
        Me.WorkbookView.Margin = New System.Windows.Forms.Padding(2)
        Me.WorkbookView.ColumnLimit = 1
        Me.WorkbookView.RowLimit(1)
        Me.WorkbookView.WorkbookModified(False)
        Me.WorkbookView.DefaultAlignment(CType(0, ViewMode))
        Me.WorkbookView.Name = StringTable.drh(1771175883)
        Me.WorkbookView.PrintArea(String.Empty)
        Me.WorkbookView.PrintScale(0.0R)
        Me.WorkbookView.NoOpSetting(False)
        Me.WorkbookView.UnsupportedFactor(0.0R)
        Me.WorkbookView.UnsupportedScale(0.0R)
        Me.WorkbookView.UnsupportedFlagSetting2(False)
        Me.WorkbookView.FitToWidth(False)
        Me.WorkbookView.UnsupportedPrintTitles(String.Empty)
        Me.WorkbookView.UnsupportedState(False)
        Me.WorkbookView.GridlineWidth = 0
        Me.WorkbookView.PrintCopies = 0
        Me.WorkbookView.UnsupportedOption(0)
        Me.WorkbookView.PageSpacing(0)
        Me.WorkbookView.SetPrintReady(False)
        Me.WorkbookView.Size = New System.Drawing.Size(1203, 578)
        Me.WorkbookView.TabIndex = 18
        Me.WorkbookView.SheetTitle(Nothing)
        Me.WorkbookView.NoOpLabel(String.Empty)
        Me.WorkbookView.NoOpText(String.Empty)
        Me.WorkbookView.UnsupportedSetting(0)
        Me.WorkbookView.NoOpIndex = 0
        Me.WorkbookView.WorkbookSetState = resources.GetString(StringTable.drh(1771175897))
        '
        'WorkbookForm3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1203, 633)
        Me.Controls.Add(Me.WorkbookView)
        Me.Controls.Add(Me.FormulaBar)
        Me.Controls.Add(Me.CellEditorBox)
        Me.Controls.Add(Me.ZoomPicker)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.NextPeriodButton)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.OpenButton)
        Me.Controls.Add(Me.MainMenu1)
        Me.Icon = CType(resources.GetObject(StringTable.drh(1771171177)), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MainMenu1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.drh(1771287927)
        Me.Text = StringTable.drh(1771287878)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        CType(Me.ZoomPicker, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        If Not w_ToDecals Then

            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If

            'Note that this is not thread safe.
            w_ToDecals = True

            MyBase.Dispose(disposing)

        End If

    End Sub
End Class
