Partial Class MainForm7
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm7))
        Me.TitleBox = New System.Windows.Forms.TextBox
        Me.NotesBox = New System.Windows.Forms.TextBox
        Me.FilterBox = New System.Windows.Forms.TextBox
        Me.OpenButton = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.ClearButton = New System.Windows.Forms.Button
        Me.ExportButton = New System.Windows.Forms.Button
        Me.PrintButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.NotesLabel = New System.Windows.Forms.Label
        Me.FilterLabel = New System.Windows.Forms.Label
        Me.StatusLabel = New System.Windows.Forms.Label
        Me._mainMenu = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RedoMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PreviewMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReportMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.FormatMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InsertMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FilterMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SortMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.NumericInput = New System.Windows.Forms.NumericUpDown
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.RunButton = New System.Windows.Forms.Button
        Me.PathTextBox = New System.Windows.Forms.TextBox
        Me.StatusTextBox = New System.Windows.Forms.TextBox
        Me.InputTextBox = New System.Windows.Forms.TextBox
        Me.Resizer = New LarcomAndYoung.Windows.Forms.ReSize(Me._components)
        Me.ConvertButton = New System.Windows.Forms.Button
        Me.AutoCorrectCheck = New System.Windows.Forms.CheckBox
        Me.FormulaBar = New SpreadsheetGear.Windows.Forms.FormulaBar
        Me.SecondFormulaBar = New SpreadsheetGear.Windows.Forms.FormulaBar
        Me.Viewer = New PrintableWorkbookView
        Me.Reader = New PrintableWorkbookView
        Me._mainMenu.SuspendLayout()
        CType(Me.NumericInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'TitleBox
        Me.TitleBox.AcceptsReturn = True
        Me.TitleBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TitleBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TitleBox.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TitleBox.Location = New System.Drawing.Point(5, 216)
        Me.TitleBox.Margin = New System.Windows.Forms.Padding(2)
        Me.TitleBox.MaxLength = 0
        Me.TitleBox.Multiline = True
        Me.TitleBox.Name = StringTable.GetText(1771073601)
        Me.TitleBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleBox.Size = New System.Drawing.Size(72, 86)
        Me.TitleBox.TabIndex = 18
        Me.TitleBox.Text = StringTable.GetText(1771073629)
        Me.TitleBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'NotesBox
        Me.NotesBox.AcceptsReturn = True
        Me.NotesBox.BackColor = System.Drawing.Color.White
        Me.NotesBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NotesBox.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NotesBox.Location = New System.Drawing.Point(7, 628)
        Me.NotesBox.Margin = New System.Windows.Forms.Padding(2)
        Me.NotesBox.MaxLength = 0
        Me.NotesBox.Name = StringTable.GetText(1771112710)
        Me.NotesBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NotesBox.Size = New System.Drawing.Size(77, 20)
        Me.NotesBox.TabIndex = 7
        Me.NotesBox.TabStop = False
        Me.NotesBox.Text = StringTable.GetText(1771112710)
        'FilterBox
        Me.FilterBox.AcceptsReturn = True
        Me.FilterBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.FilterBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FilterBox.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FilterBox.Location = New System.Drawing.Point(5, 408)
        Me.FilterBox.Margin = New System.Windows.Forms.Padding(2)
        Me.FilterBox.MaxLength = 0
        Me.FilterBox.Multiline = True
        Me.FilterBox.Name = StringTable.GetText(1771168926)
        Me.FilterBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FilterBox.Size = New System.Drawing.Size(80, 166)
        Me.FilterBox.TabIndex = 17
        Me.FilterBox.Text = StringTable.GetText(1771073948)
        Me.FilterBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'OpenButton
        Me.OpenButton.BackColor = System.Drawing.Color.White
        Me.OpenButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OpenButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OpenButton.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpenButton.Location = New System.Drawing.Point(5, 356)
        Me.OpenButton.Margin = New System.Windows.Forms.Padding(2)
        Me.OpenButton.Name = StringTable.GetText(1771113101)
        Me.OpenButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OpenButton.Size = New System.Drawing.Size(80, 47)
        Me.OpenButton.TabIndex = 5
        Me.OpenButton.Text = StringTable.GetText(1771073871)
        Me.OpenButton.UseVisualStyleBackColor = False
        'SaveButton
        Me.SaveButton.BackColor = System.Drawing.Color.White
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SaveButton.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton.Location = New System.Drawing.Point(5, 331)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(2)
        Me.SaveButton.Name = StringTable.GetText(1771112722)
        Me.SaveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton.Size = New System.Drawing.Size(80, 20)
        Me.SaveButton.TabIndex = 4
        Me.SaveButton.Text = StringTable.GetText(1771125664)
        Me.SaveButton.UseVisualStyleBackColor = False
        'ClearButton
        Me.ClearButton.BackColor = System.Drawing.Color.White
        Me.ClearButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ClearButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ClearButton.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClearButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ClearButton.Location = New System.Drawing.Point(5, 306)
        Me.ClearButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ClearButton.Name = StringTable.GetText(1771126139)
        Me.ClearButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ClearButton.Size = New System.Drawing.Size(80, 20)
        Me.ClearButton.TabIndex = 4
        Me.ClearButton.Text = StringTable.GetText(1771124777)
        Me.ClearButton.UseVisualStyleBackColor = False
        'ExportButton
        Me.ExportButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ExportButton.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportButton.Location = New System.Drawing.Point(5, 122)
        Me.ExportButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ExportButton.Name = StringTable.GetText(1771170108)
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(80, 89)
        Me.ExportButton.TabIndex = 2
        Me.ExportButton.Text = StringTable.GetText(1771074219)
        Me.ExportButton.UseVisualStyleBackColor = True
        'PrintButton
        Me.PrintButton.BackColor = System.Drawing.Color.White
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PrintButton.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Location = New System.Drawing.Point(5, 97)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(2)
        Me.PrintButton.Name = StringTable.GetText(1771170444)
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(80, 20)
        Me.PrintButton.TabIndex = 1
        Me.PrintButton.Text = StringTable.GetText(1771074196)
        Me.PrintButton.UseVisualStyleBackColor = False
        'CloseButton
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CloseButton.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Location = New System.Drawing.Point(5, 49)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CloseButton.Name = StringTable.GetText(1771120670)
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(80, 43)
        Me.CloseButton.TabIndex = 0
        Me.CloseButton.Text = StringTable.GetText(1771074276)
        Me.CloseButton.UseVisualStyleBackColor = False
        'TitleLabel
        Me.TitleLabel.BackColor = System.Drawing.Color.Honeydew
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TitleLabel.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleLabel.Location = New System.Drawing.Point(861, 25)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TitleLabel.Name = StringTable.GetText(1771168356)
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(187, 20)
        Me.TitleLabel.TabIndex = 14
        Me.TitleLabel.Text = StringTable.GetText(1771074254)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'NotesLabel
        Me.NotesLabel.BackColor = System.Drawing.Color.Honeydew
        Me.NotesLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.NotesLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NotesLabel.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NotesLabel.Location = New System.Drawing.Point(672, 25)
        Me.NotesLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.NotesLabel.Name = StringTable.GetText(1771169179)
        Me.NotesLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NotesLabel.Size = New System.Drawing.Size(187, 20)
        Me.NotesLabel.TabIndex = 13
        Me.NotesLabel.Text = StringTable.GetText(1771074104)
        Me.NotesLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'FilterLabel
        Me.FilterLabel.BackColor = System.Drawing.Color.White
        Me.FilterLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FilterLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FilterLabel.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FilterLabel.Location = New System.Drawing.Point(1173, 29)
        Me.FilterLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.FilterLabel.Name = StringTable.GetText(1771171308)
        Me.FilterLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FilterLabel.Size = New System.Drawing.Size(100, 14)
        Me.FilterLabel.TabIndex = 12
        Me.FilterLabel.Text = StringTable.GetText(1771074076)
        Me.FilterLabel.Visible = False
        'StatusLabel
        Me.StatusLabel.BackColor = System.Drawing.Color.White
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.StatusLabel.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StatusLabel.Location = New System.Drawing.Point(7, 649)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.StatusLabel.Name = StringTable.GetText(1771171024)
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(1036, 20)
        Me.StatusLabel.TabIndex = 10
        '_mainMenu
        Me._mainMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me._mainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.PasteMenuItem, Me.AboutMenuItem, Me.ToolsMenu, Me.FilterMenuItem, Me.SortMenuItem})
        Me._mainMenu.Location = New System.Drawing.Point(0, 0)
        Me._mainMenu.Name = StringTable.GetText(1771169106)
        Me._mainMenu.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me._mainMenu.Size = New System.Drawing.Size(1284, 24)
        Me._mainMenu.TabIndex = 20
        'FileMenu
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenMenuItem, Me.SaveMenuItem, Me.ExitMenuItem, Me.ViewMenu, Me.CopyMenuItem, Me.FileMenuItem, Me.OpenMenuItem2, Me.ImportMenuItem, Me.ExportMenuItem, Me.AboutMenuItem2})
        Me.FileMenu.Name = StringTable.GetText(1771169422)
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Text = StringTable.GetText(1771113070)
        'OpenMenuItem
        Me.OpenMenuItem.Name = StringTable.GetText(1771113082)
        Me.OpenMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.OpenMenuItem.Size = New System.Drawing.Size(363, 22)
        Me.OpenMenuItem.Text = StringTable.GetText(1771113034)
        'SaveMenuItem
        Me.SaveMenuItem.Name = StringTable.GetText(1771074174)
        Me.SaveMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SaveMenuItem.Size = New System.Drawing.Size(363, 22)
        Me.SaveMenuItem.Text = StringTable.GetText(1771074115)
        'ExitMenuItem
        Me.ExitMenuItem.Name = StringTable.GetText(1771089303)
        Me.ExitMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.ExitMenuItem.Size = New System.Drawing.Size(363, 22)
        Me.ExitMenuItem.Text = StringTable.GetText(1771089381)
        'ViewMenu
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomMenuItem, Me.EditMenu})
        Me.ViewMenu.Name = StringTable.GetText(1771118664)
        Me.ViewMenu.Size = New System.Drawing.Size(363, 22)
        Me.ViewMenu.Text = StringTable.GetText(1771118681)
        'ZoomMenuItem
        Me.ZoomMenuItem.Name = StringTable.GetText(1771102170)
        Me.ZoomMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ZoomMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.ZoomMenuItem.Text = StringTable.GetText(1771118681)
        'EditMenu
        Me.EditMenu.Name = StringTable.GetText(1771101996)
        Me.EditMenu.Size = New System.Drawing.Size(140, 22)
        Me.EditMenu.Text = StringTable.GetText(1771102012)
        'CopyMenuItem
        Me.CopyMenuItem.Name = StringTable.GetText(1771113053)
        Me.CopyMenuItem.Size = New System.Drawing.Size(363, 22)
        Me.CopyMenuItem.Text = StringTable.GetText(1771113390)
        'FileMenuItem
        Me.FileMenuItem.Name = StringTable.GetText(1771089393)
        Me.FileMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.FileMenuItem.Size = New System.Drawing.Size(363, 22)
        Me.FileMenuItem.Text = StringTable.GetText(1771074473)
        'OpenMenuItem2
        Me.OpenMenuItem2.Name = StringTable.GetText(1771074443)
        Me.OpenMenuItem2.Size = New System.Drawing.Size(363, 22)
        Me.OpenMenuItem2.Text = StringTable.GetText(1771074529)
        'ImportMenuItem
        Me.ImportMenuItem.Name = StringTable.GetText(1771074504)
        Me.ImportMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.ImportMenuItem.Size = New System.Drawing.Size(363, 22)
        Me.ImportMenuItem.Text = StringTable.GetText(1771074357)
        'ExportMenuItem
        Me.ExportMenuItem.Name = StringTable.GetText(1771074406)
        Me.ExportMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.ExportMenuItem.Size = New System.Drawing.Size(363, 22)
        Me.ExportMenuItem.Text = StringTable.GetText(1771064489)
        'AboutMenuItem2
        Me.AboutMenuItem2.Name = StringTable.GetText(1771064465)
        Me.AboutMenuItem2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.AboutMenuItem2.Size = New System.Drawing.Size(363, 22)
        Me.AboutMenuItem2.Text = StringTable.GetText(1771064524)
        'PasteMenuItem
        Me.PasteMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.RedoMenuItem, Me.HelpMenu})
        Me.PasteMenuItem.Name = StringTable.GetText(1771169333)
        Me.PasteMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.PasteMenuItem.Text = StringTable.GetText(1771169294)
        'CutMenuItem
        Me.CutMenuItem.Name = StringTable.GetText(1771169306)
        Me.CutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CutMenuItem.Text = StringTable.GetText(1771169300)
        'RedoMenuItem
        Me.RedoMenuItem.Name = StringTable.GetText(1771169377)
        Me.RedoMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.RedoMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.RedoMenuItem.Text = StringTable.GetText(1771169402)
        'HelpMenu
        Me.HelpMenu.Name = StringTable.GetText(1771169398)
        Me.HelpMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.HelpMenu.Size = New System.Drawing.Size(144, 22)
        Me.HelpMenu.Text = StringTable.GetText(1771169346)
        'AboutMenuItem
        Me.AboutMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreviewMenuItem, Me.ReportMenuItem})
        Me.AboutMenuItem.Name = StringTable.GetText(1771113363)
        Me.AboutMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.AboutMenuItem.Text = StringTable.GetText(1771113454)
        'PreviewMenuItem
        Me.PreviewMenuItem.Name = StringTable.GetText(1771088384)
        Me.PreviewMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.PreviewMenuItem.Text = StringTable.GetText(1771088495)
        'ReportMenuItem
        Me.ReportMenuItem.Name = StringTable.GetText(1771088500)
        Me.ReportMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.ReportMenuItem.Text = StringTable.GetText(1771088473)
        'ToolsMenu
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FormatMenuItem, Me.InsertMenuItem, Me.OptionsMenuItem})
        Me.ToolsMenu.Name = StringTable.GetText(1771113268)
        Me.ToolsMenu.Size = New System.Drawing.Size(52, 20)
        Me.ToolsMenu.Text = StringTable.GetText(1771113219)
        'FormatMenuItem
        Me.FormatMenuItem.Name = StringTable.GetText(1771101966)
        Me.FormatMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.FormatMenuItem.Text = StringTable.GetText(1771101970)
        'InsertMenuItem
        Me.InsertMenuItem.Name = StringTable.GetText(1771113233)
        Me.InsertMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.InsertMenuItem.Text = StringTable.GetText(1771113312)
        'OptionsMenuItem
        Me.OptionsMenuItem.Name = StringTable.GetText(1771088668)
        Me.OptionsMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.OptionsMenuItem.Text = StringTable.GetText(1771113284)
        'FilterMenuItem
        Me.FilterMenuItem.Name = StringTable.GetText(1771118644)
        Me.FilterMenuItem.Size = New System.Drawing.Size(222, 20)
        Me.FilterMenuItem.Text = StringTable.GetText(1771064360)
        'SortMenuItem
        Me.SortMenuItem.Name = StringTable.GetText(1771168041)
        Me.SortMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.SortMenuItem.Text = StringTable.GetText(1771168038)
        'OpenDialog
        Me.OpenDialog.FileName = StringTable.GetText(1771111481)
        'ProgressBar
        Me.ProgressBar.BackColor = System.Drawing.Color.AliceBlue
        Me.ProgressBar.ForeColor = System.Drawing.Color.Lime
        Me.ProgressBar.Location = New System.Drawing.Point(5, 604)
        Me.ProgressBar.Margin = New System.Windows.Forms.Padding(2)
        Me.ProgressBar.Name = StringTable.GetText(1771064344)
        Me.ProgressBar.Size = New System.Drawing.Size(80, 20)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 21
        'NumericInput
        Me.NumericInput.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericInput.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericInput.Location = New System.Drawing.Point(51, 24)
        Me.NumericInput.Margin = New System.Windows.Forms.Padding(2)
        Me.NumericInput.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.NumericInput.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NumericInput.Name = StringTable.GetText(1771111634)
        Me.NumericInput.Size = New System.Drawing.Size(47, 21)
        Me.NumericInput.TabIndex = 22
        Me.NumericInput.Value = New Decimal(New Integer() {100, 0, 0, 0})
        'BrowseButton
        Me.BrowseButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BrowseButton.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseButton.ForeColor = System.Drawing.Color.Black
        Me.BrowseButton.Location = New System.Drawing.Point(1133, 28)
        Me.BrowseButton.Margin = New System.Windows.Forms.Padding(2)
        Me.BrowseButton.Name = StringTable.GetText(1771170995)
        Me.BrowseButton.Size = New System.Drawing.Size(17, 19)
        Me.BrowseButton.TabIndex = 23
        Me.BrowseButton.Text = StringTable.GetText(1771146991)
        Me.BrowseButton.UseVisualStyleBackColor = False
        'RunButton
        Me.RunButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RunButton.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RunButton.ForeColor = System.Drawing.Color.Black
        Me.RunButton.Location = New System.Drawing.Point(1112, 28)
        Me.RunButton.Margin = New System.Windows.Forms.Padding(2)
        Me.RunButton.Name = StringTable.GetText(1771168674)
        Me.RunButton.Size = New System.Drawing.Size(17, 19)
        Me.RunButton.TabIndex = 24
        Me.RunButton.Text = StringTable.GetText(1771146903)
        Me.RunButton.UseVisualStyleBackColor = False
        'PathTextBox
        Me.PathTextBox.Font = New System.Drawing.Font(StringTable.GetText(1771171762), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathTextBox.Location = New System.Drawing.Point(1, 24)
        Me.PathTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.PathTextBox.Name = StringTable.GetText(1771168341)
        Me.PathTextBox.Size = New System.Drawing.Size(48, 21)
        Me.PathTextBox.TabIndex = 26
        Me.PathTextBox.Text = StringTable.GetText(1771087021)
        'StatusTextBox
        Me.StatusTextBox.Location = New System.Drawing.Point(5, 579)
        Me.StatusTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.StatusTextBox.Name = StringTable.GetText(1771175076)
        Me.StatusTextBox.Size = New System.Drawing.Size(80, 20)
        Me.StatusTextBox.TabIndex = 3
        Me.StatusTextBox.Visible = False
        'InputTextBox
        Me.InputTextBox.Location = New System.Drawing.Point(1047, 649)
        Me.InputTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.InputTextBox.Name = StringTable.GetText(1771175241)
        Me.InputTextBox.Size = New System.Drawing.Size(237, 20)
        Me.InputTextBox.TabIndex = 29
        'Resizer
        Me.Resizer.About = Nothing
        Me.Resizer.AutoCenterFormOnLoad = False
        Me.Resizer.Enabled = True
        Me.Resizer.HostContainer = Me
        Me.Resizer.InitialHostContainerHeight = 701.0R
        Me.Resizer.InitialHostContainerWidth = 1284.0R
        Me.Resizer.Tag = Nothing
        'ConvertButton
        Me.ConvertButton.Location = New System.Drawing.Point(1259, 687)
        Me.ConvertButton.Name = StringTable.GetText(1771064429)
        Me.ConvertButton.Size = New System.Drawing.Size(10, 10)
        Me.ConvertButton.TabIndex = 33
        Me.ConvertButton.Text = StringTable.GetText(1771064429)
        Me.ConvertButton.UseVisualStyleBackColor = True
        Me.ConvertButton.Visible = False
        'AutoCorrectCheck
        Me.AutoCorrectCheck.AutoSize = True
        Me.AutoCorrectCheck.Location = New System.Drawing.Point(76, 247)
        Me.AutoCorrectCheck.Name = StringTable.GetText(1771116250)
        Me.AutoCorrectCheck.Size = New System.Drawing.Size(15, 14)
        Me.AutoCorrectCheck.TabIndex = 35
        Me.AutoCorrectCheck.UseVisualStyleBackColor = True
        'FormulaBar
        Me.FormulaBar.Location = New System.Drawing.Point(0, 0)
        Me.FormulaBar.Name = StringTable.GetText(1771064443)
        Me.FormulaBar.Size = New System.Drawing.Size(280, 27)
        Me.FormulaBar.TabIndex = 0
        Me.FormulaBar.TabStop = False
        'SecondFormulaBar
        Me.SecondFormulaBar.Location = New System.Drawing.Point(103, 25)
        Me.SecondFormulaBar.Name = StringTable.GetText(1771168385)
        Me.SecondFormulaBar.Size = New System.Drawing.Size(564, 27)
        Me.SecondFormulaBar.TabIndex = 36
        Me.SecondFormulaBar.TabStop = False
        'Viewer
        Me.Viewer.UnsupportedFlagSetting(False)
        Me.Viewer.BackgroundCalculation = False
        Me.Viewer.SetUserData(Nothing)
        Me.Viewer.UnsupportedMode = False
        Me.Viewer.DefaultEnabled = True
        Me.Viewer.SetFontBold(False)
        Me.Viewer.SetFontName(StringTable.GetText(1771175933))
        Me.Viewer.SetFontSize(12)
        Me.Viewer.SetUnderline(False)
        Me.Viewer.FormulaBar = Me.SecondFormulaBar
        Me.Viewer.NoOpLevel(0)
        Me.Viewer.PrintRepeatRows(0)
        Me.Viewer.NoOpCount(0)
        Me.Viewer.NoOpCount2(30)
        Me.Viewer.ZoomLevel = 0
        Me.Viewer.Location = New System.Drawing.Point(295, 672)
        Me.Viewer.ColumnLimit = 50
        Me.Viewer.RowLimit(1000)
        Me.Viewer.WorkbookModified(False)
        Me.Viewer.DefaultAlignment(ViewMode.Normal)
        Me.Viewer.Name = StringTable.GetText(1771123964)
        Me.Viewer.PrintArea(String.Empty)
        Me.Viewer.PrintScale(0.0R)
        Me.Viewer.NoOpSetting(False)
        Me.Viewer.UnsupportedFactor(0.0R)
        Me.Viewer.UnsupportedScale(0.0R)
        Me.Viewer.UnsupportedFlagSetting2(False)
        Me.Viewer.FitToWidth(False)
        Me.Viewer.UnsupportedPrintTitles(String.Empty)
        Me.Viewer.UnsupportedState(False)
        Me.Viewer.GridlineWidth = 0
        Me.Viewer.PrintCopies = 0
        Me.Viewer.UnsupportedOption(0)
        Me.Viewer.PageSpacing(0)
        Me.Viewer.SetPrintReady(False)
        Me.Viewer.Size = New System.Drawing.Size(111, 27)
        Me.Viewer.TabIndex = 34
        Me.Viewer.SheetTitle(Nothing)
        Me.Viewer.NoOpLabel(String.Empty)
        Me.Viewer.NoOpText(String.Empty)
        Me.Viewer.UnsupportedSetting(0)
        Me.Viewer.NoOpIndex = 0
        Me.Viewer.Visible = False
        Me.Viewer.WorkbookSetState = resources.GetString(StringTable.GetText(1771123914))
        'Reader
        Me.Reader.UnsupportedFlagSetting(False)
        Me.Reader.BackgroundCalculation = False
        Me.Reader.SetUserData(Nothing)
        Me.Reader.UnsupportedMode = False
        Me.Reader.DefaultEnabled = True
        Me.Reader.SetFontBold(False)
        Me.Reader.SetFontName(StringTable.GetText(1771175933))
        Me.Reader.SetFontSize(12)
        Me.Reader.SetUnderline(False)
        Me.Reader.FormulaBar = Me.SecondFormulaBar
        Me.Reader.NoOpLevel(0)
        Me.Reader.PrintRepeatRows(0)
        Me.Reader.NoOpCount(0)
        Me.Reader.NoOpCount2(30)
        Me.Reader.ZoomLevel = 0
        Me.Reader.Location = New System.Drawing.Point(90, 52)
        Me.Reader.ColumnLimit = 50
        Me.Reader.RowLimit(1048576)
        Me.Reader.WorkbookModified(False)
        Me.Reader.DefaultAlignment(ViewMode.Normal)
        Me.Reader.Name = StringTable.GetText(1771175883)
        Me.Reader.PrintArea(String.Empty)
        Me.Reader.PrintScale(0.0R)
        Me.Reader.NoOpSetting(False)
        Me.Reader.UnsupportedFactor(0.0R)
        Me.Reader.UnsupportedScale(0.0R)
        Me.Reader.UnsupportedFlagSetting2(False)
        Me.Reader.FitToWidth(False)
        Me.Reader.UnsupportedPrintTitles(String.Empty)
        Me.Reader.UnsupportedState(False)
        Me.Reader.GridlineWidth = 0
        Me.Reader.PrintCopies = 0
        Me.Reader.UnsupportedOption(0)
        Me.Reader.PageSpacing(0)
        Me.Reader.SetPrintReady(False)
        Me.Reader.Size = New System.Drawing.Size(1203, 593)
        Me.Reader.TabIndex = 31
        Me.Reader.SheetTitle(Nothing)
        Me.Reader.NoOpLabel(String.Empty)
        Me.Reader.NoOpText(String.Empty)
        Me.Reader.UnsupportedSetting(0)
        Me.Reader.NoOpIndex = 0
        Me.Reader.WorkbookSetState = resources.GetString(StringTable.GetText(1771175897))
        'MainForm7
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1284, 701)
        Me.Controls.Add(Me.SecondFormulaBar)
        Me.Controls.Add(Me.AutoCorrectCheck)
        Me.Controls.Add(Me.Viewer)
        Me.Controls.Add(Me.ConvertButton)
        Me.Controls.Add(Me.Reader)
        Me.Controls.Add(Me.InputTextBox)
        Me.Controls.Add(Me.StatusTextBox)
        Me.Controls.Add(Me.PathTextBox)
        Me.Controls.Add(Me.RunButton)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.NumericInput)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.TitleBox)
        Me.Controls.Add(Me.NotesBox)
        Me.Controls.Add(Me.FilterBox)
        Me.Controls.Add(Me.OpenButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.NotesLabel)
        Me.Controls.Add(Me.FilterLabel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me._mainMenu)
        Me.ForeColor = System.Drawing.Color.White
        Me.Icon = CType(resources.GetObject(StringTable.GetText(1771171177)), System.Drawing.Icon)
        Me.MainMenuStrip = Me._mainMenu
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.GetText(1771153921)
        Me.Text = StringTable.GetText(1771170061)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me._mainMenu.ResumeLayout(False)
        Me._mainMenu.PerformLayout()
        CType(Me.NumericInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
