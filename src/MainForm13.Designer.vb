<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm13
    Inherits System.Windows.Forms.Form

#Region "Dispose"
    Dim disposed As Boolean = False
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposed = False Then
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            disposed = True
            MyBase.Dispose(disposing)
        End If
    End Sub
#End Region

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm13))
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.RangeGroup = New System.Windows.Forms.GroupBox()
        Me.StartRowBox = New System.Windows.Forms.TextBox()
        Me.EndRowBox = New System.Windows.Forms.TextBox()
        Me.StartRowLabel = New System.Windows.Forms.Label()
        Me.EndRowLabel = New System.Windows.Forms.Label()
        Me.SheetLabel = New System.Windows.Forms.Label()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.ViewGroup = New System.Windows.Forms.GroupBox()
        Me.ColumnStartBox = New System.Windows.Forms.TextBox()
        Me.ColumnEndBox = New System.Windows.Forms.TextBox()
        Me.ColumnStartLabel = New System.Windows.Forms.Label()
        Me.ColumnEndLabel = New System.Windows.Forms.Label()
        Me.ZoomLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.PrintGroup = New System.Windows.Forms.GroupBox()
        Me.SheetList = New System.Windows.Forms.ListBox()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FormulaEditor = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.ZoomUpDown = New System.Windows.Forms.NumericUpDown()
        Me.ZoomTextBox = New System.Windows.Forms.TextBox()
        Me.Resizer = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.ReloadButton = New System.Windows.Forms.Button()
        Me.ViewHost = New PrintableWorkbookView()
        Me.RangeGroup.SuspendLayout()
        Me.ViewGroup.SuspendLayout()
        Me.PrintGroup.SuspendLayout()
        Me.MainMenu.SuspendLayout()
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ExitButton.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExitButton.Location = New System.Drawing.Point(95, 137)
        Me.ExitButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ExitButton.Name = "Button6"
        Me.ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitButton.Size = New System.Drawing.Size(83, 34)
        Me.ExitButton.TabIndex = 17
        Me.ExitButton.Text = "Beenden"
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'RangeGroup
        '
        Me.RangeGroup.BackColor = System.Drawing.Color.CornflowerBlue
        Me.RangeGroup.Controls.Add(Me.StartRowBox)
        Me.RangeGroup.Controls.Add(Me.EndRowBox)
        Me.RangeGroup.Controls.Add(Me.StartRowLabel)
        Me.RangeGroup.Controls.Add(Me.EndRowLabel)
        Me.RangeGroup.Controls.Add(Me.SheetLabel)
        Me.RangeGroup.Controls.Add(Me.CountLabel)
        Me.RangeGroup.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RangeGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RangeGroup.Location = New System.Drawing.Point(405, 106)
        Me.RangeGroup.Margin = New System.Windows.Forms.Padding(2)
        Me.RangeGroup.Name = "GroupBox3"
        Me.RangeGroup.Padding = New System.Windows.Forms.Padding(2)
        Me.RangeGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RangeGroup.Size = New System.Drawing.Size(257, 77)
        Me.RangeGroup.TabIndex = 12
        Me.RangeGroup.TabStop = False
        Me.RangeGroup.Text = "Login"
        '
        'StartRowBox
        '
        Me.StartRowBox.AcceptsReturn = True
        Me.StartRowBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StartRowBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.StartRowBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartRowBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.StartRowBox.Location = New System.Drawing.Point(155, 52)
        Me.StartRowBox.Margin = New System.Windows.Forms.Padding(2)
        Me.StartRowBox.MaxLength = 0
        Me.StartRowBox.Name = "RunID"
        Me.StartRowBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartRowBox.Size = New System.Drawing.Size(67, 20)
        Me.StartRowBox.TabIndex = 16
        Me.StartRowBox.Text = "RunID"
        '
        'EndRowBox
        '
        Me.EndRowBox.AcceptsReturn = True
        Me.EndRowBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.EndRowBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.EndRowBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndRowBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.EndRowBox.Location = New System.Drawing.Point(155, 32)
        Me.EndRowBox.Margin = New System.Windows.Forms.Padding(2)
        Me.EndRowBox.MaxLength = 0
        Me.EndRowBox.Name = "Password"
        Me.EndRowBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EndRowBox.Size = New System.Drawing.Size(67, 20)
        Me.EndRowBox.TabIndex = 15
        Me.EndRowBox.Text = "Password"
        '
        'StartRowLabel
        '
        Me.StartRowLabel.BackColor = System.Drawing.Color.CornflowerBlue
        Me.StartRowLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartRowLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.StartRowLabel.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartRowLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StartRowLabel.Location = New System.Drawing.Point(150, 11)
        Me.StartRowLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.StartRowLabel.Name = "Label3"
        Me.StartRowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartRowLabel.Size = New System.Drawing.Size(145, 18)
        Me.StartRowLabel.TabIndex = 19
        Me.StartRowLabel.Text = " - "
        '
        'EndRowLabel
        '
        Me.EndRowLabel.BackColor = System.Drawing.Color.CornflowerBlue
        Me.EndRowLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.EndRowLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.EndRowLabel.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndRowLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EndRowLabel.Location = New System.Drawing.Point(6, 20)
        Me.EndRowLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.EndRowLabel.Name = "Label4"
        Me.EndRowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EndRowLabel.Size = New System.Drawing.Size(115, 14)
        Me.EndRowLabel.TabIndex = 18
        Me.EndRowLabel.Text = "User ID:"
        '
        'SheetLabel
        '
        Me.SheetLabel.BackColor = System.Drawing.Color.CornflowerBlue
        Me.SheetLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SheetLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SheetLabel.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SheetLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SheetLabel.Location = New System.Drawing.Point(6, 52)
        Me.SheetLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.SheetLabel.Name = "lblFormat"
        Me.SheetLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SheetLabel.Size = New System.Drawing.Size(115, 14)
        Me.SheetLabel.TabIndex = 14
        Me.SheetLabel.Text = "Update LOG:"
        '
        'CountLabel
        '
        Me.CountLabel.BackColor = System.Drawing.Color.CornflowerBlue
        Me.CountLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CountLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CountLabel.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CountLabel.Location = New System.Drawing.Point(6, 34)
        Me.CountLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.CountLabel.Name = "lblZoom"
        Me.CountLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CountLabel.Size = New System.Drawing.Size(115, 14)
        Me.CountLabel.TabIndex = 13
        Me.CountLabel.Text = "Driver Name:"
        '
        'ViewGroup
        '
        Me.ViewGroup.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ViewGroup.Controls.Add(Me.ColumnStartBox)
        Me.ViewGroup.Controls.Add(Me.ColumnEndBox)
        Me.ViewGroup.Controls.Add(Me.ColumnStartLabel)
        Me.ViewGroup.Controls.Add(Me.ColumnEndLabel)
        Me.ViewGroup.Controls.Add(Me.ZoomLabel)
        Me.ViewGroup.Controls.Add(Me.TitleLabel)
        Me.ViewGroup.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ViewGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ViewGroup.Location = New System.Drawing.Point(405, 28)
        Me.ViewGroup.Margin = New System.Windows.Forms.Padding(2)
        Me.ViewGroup.Name = "GroupBox6"
        Me.ViewGroup.Padding = New System.Windows.Forms.Padding(2)
        Me.ViewGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ViewGroup.Size = New System.Drawing.Size(257, 73)
        Me.ViewGroup.TabIndex = 5
        Me.ViewGroup.TabStop = False
        Me.ViewGroup.Text = "Log In"
        '
        'ColumnStartBox
        '
        Me.ColumnStartBox.AcceptsReturn = True
        Me.ColumnStartBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ColumnStartBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ColumnStartBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnStartBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ColumnStartBox.Location = New System.Drawing.Point(154, 49)
        Me.ColumnStartBox.Margin = New System.Windows.Forms.Padding(2)
        Me.ColumnStartBox.MaxLength = 0
        Me.ColumnStartBox.Name = "Line"
        Me.ColumnStartBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ColumnStartBox.Size = New System.Drawing.Size(101, 20)
        Me.ColumnStartBox.TabIndex = 11
        Me.ColumnStartBox.Text = "Line"
        '
        'ColumnEndBox
        '
        Me.ColumnEndBox.AcceptsReturn = True
        Me.ColumnEndBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ColumnEndBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ColumnEndBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnEndBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ColumnEndBox.Location = New System.Drawing.Point(154, 29)
        Me.ColumnEndBox.Margin = New System.Windows.Forms.Padding(2)
        Me.ColumnEndBox.MaxLength = 0
        Me.ColumnEndBox.Name = "Column"
        Me.ColumnEndBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ColumnEndBox.Size = New System.Drawing.Size(101, 20)
        Me.ColumnEndBox.TabIndex = 10
        Me.ColumnEndBox.Text = "Column"
        '
        'ColumnStartLabel
        '
        Me.ColumnStartLabel.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ColumnStartLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ColumnStartLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ColumnStartLabel.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnStartLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ColumnStartLabel.Location = New System.Drawing.Point(6, 52)
        Me.ColumnStartLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColumnStartLabel.Name = "lblColumn"
        Me.ColumnStartLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ColumnStartLabel.Size = New System.Drawing.Size(144, 14)
        Me.ColumnStartLabel.TabIndex = 9
        Me.ColumnStartLabel.Text = "in column:"
        '
        'ColumnEndLabel
        '
        Me.ColumnEndLabel.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ColumnEndLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ColumnEndLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ColumnEndLabel.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnEndLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ColumnEndLabel.Location = New System.Drawing.Point(6, 32)
        Me.ColumnEndLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColumnEndLabel.Name = "lblLine"
        Me.ColumnEndLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ColumnEndLabel.Size = New System.Drawing.Size(115, 14)
        Me.ColumnEndLabel.TabIndex = 8
        Me.ColumnEndLabel.Text = "Go to line:"
        '
        'ZoomLabel
        '
        Me.ZoomLabel.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ZoomLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ZoomLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ZoomLabel.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZoomLabel.Location = New System.Drawing.Point(116, 14)
        Me.ZoomLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ZoomLabel.Name = "lblGoTo"
        Me.ZoomLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZoomLabel.Size = New System.Drawing.Size(101, 15)
        Me.ZoomLabel.TabIndex = 7
        Me.ZoomLabel.Text = " - "
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.CornflowerBlue
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleLabel.Location = New System.Drawing.Point(6, 16)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TitleLabel.Name = "lblAt"
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(115, 14)
        Me.TitleLabel.TabIndex = 6
        Me.TitleLabel.Text = "Msg:"
        '
        'PrintGroup
        '
        Me.PrintGroup.BackColor = System.Drawing.Color.CornflowerBlue
        Me.PrintGroup.Controls.Add(Me.SheetList)
        Me.PrintGroup.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintGroup.Location = New System.Drawing.Point(8, 28)
        Me.PrintGroup.Margin = New System.Windows.Forms.Padding(2)
        Me.PrintGroup.Name = "GroupBox7"
        Me.PrintGroup.Padding = New System.Windows.Forms.Padding(2)
        Me.PrintGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintGroup.Size = New System.Drawing.Size(235, 85)
        Me.PrintGroup.TabIndex = 3
        Me.PrintGroup.TabStop = False
        Me.PrintGroup.Text = "Selected Database"
        '
        'SheetList
        '
        Me.SheetList.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SheetList.Cursor = System.Windows.Forms.Cursors.Default
        Me.SheetList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SheetList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SheetList.Location = New System.Drawing.Point(0, 15)
        Me.SheetList.Margin = New System.Windows.Forms.Padding(2)
        Me.SheetList.Name = "lstTestResults"
        Me.SheetList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SheetList.Size = New System.Drawing.Size(284, 82)
        Me.SheetList.TabIndex = 4
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.Color.CornflowerBlue
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PrintButton.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Location = New System.Drawing.Point(183, 137)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(2)
        Me.PrintButton.Name = "CA"
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(86, 34)
        Me.PrintButton.TabIndex = 2
        Me.PrintButton.Text = "Charge Master"
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'RefreshButton
        '
        Me.RefreshButton.BackColor = System.Drawing.Color.CornflowerBlue
        Me.RefreshButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.RefreshButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RefreshButton.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefreshButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RefreshButton.Location = New System.Drawing.Point(8, 137)
        Me.RefreshButton.Margin = New System.Windows.Forms.Padding(2)
        Me.RefreshButton.Name = "OK"
        Me.RefreshButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RefreshButton.Size = New System.Drawing.Size(83, 34)
        Me.RefreshButton.TabIndex = 1
        Me.RefreshButton.Text = "Fonts"
        Me.RefreshButton.UseVisualStyleBackColor = False
        '
        'MainMenu
        '
        Me.MainMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.SaveMenuItem, Me.HelpMenuItem})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MainMenu.Size = New System.Drawing.Size(1197, 24)
        Me.MainMenu.TabIndex = 21
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem, Me.PrintMenuItem})
        Me.FileMenu.Name = "PrintToolStripMenuItem"
        Me.FileMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.FileMenu.Size = New System.Drawing.Size(39, 20)
        Me.FileMenu.Text = "Print"
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Name = "PrintAllToolStripMenuItem1"
        Me.CutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CutMenuItem.Text = "Print All Pages"
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = "PrintCurrentPageToolStripMenuItem"
        Me.CopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CopyMenuItem.Text = "Print Current Page"
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Name = "PrintPDFsToFilesToolStripMenuItem"
        Me.PasteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.PasteMenuItem.Text = "Print PDFs to Files"
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = "PrinterLabel"
        Me.PrintMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.PrintMenuItem.Text = "Printers available"
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = "ExportToExcelToolStripMenuItem"
        Me.SaveMenuItem.Size = New System.Drawing.Size(155, 20)
        Me.SaveMenuItem.Text = "Save File in Excel Format"
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = "RefreshToolStripMenuItem"
        Me.HelpMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenuItem.Text = "Zoom"
        '
        'FormulaEditor
        '
        Me.FormulaEditor.Location = New System.Drawing.Point(669, 156)
        Me.FormulaEditor.Name = "FormulaBar2"
        Me.FormulaEditor.Size = New System.Drawing.Size(470, 27)
        Me.FormulaEditor.TabIndex = 23
        Me.FormulaEditor.TabStop = False
        '
        'ZoomUpDown
        '
        Me.ZoomUpDown.AutoSize = True
        Me.ZoomUpDown.BackColor = System.Drawing.Color.Honeydew
        Me.ZoomUpDown.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.ZoomUpDown.Location = New System.Drawing.Point(731, 134)
        Me.ZoomUpDown.Margin = New System.Windows.Forms.Padding(2)
        Me.ZoomUpDown.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.ZoomUpDown.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.ZoomUpDown.Name = "NumericUpDown1"
        Me.ZoomUpDown.Size = New System.Drawing.Size(55, 21)
        Me.ZoomUpDown.TabIndex = 24
        Me.ZoomUpDown.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'ZoomTextBox
        '
        Me.ZoomTextBox.BackColor = System.Drawing.Color.Honeydew
        Me.ZoomTextBox.Location = New System.Drawing.Point(669, 135)
        Me.ZoomTextBox.Name = "RunType"
        Me.ZoomTextBox.Size = New System.Drawing.Size(57, 20)
        Me.ZoomTextBox.TabIndex = 25
        Me.ZoomTextBox.Text = "ExcelSV"
        '
        'Resizer
        '
        Me.Resizer.About = Nothing
        Me.Resizer.AutoCenterFormOnLoad = False
        Me.Resizer.Enabled = True
        Me.Resizer.HostContainer = Me
        Me.Resizer.InitialHostContainerHeight = 722.0R
        Me.Resizer.InitialHostContainerWidth = 1197.0R
        Me.Resizer.Tag = Nothing
        '
        'ReloadButton
        '
        Me.ReloadButton.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ReloadButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ReloadButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ReloadButton.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReloadButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ReloadButton.Location = New System.Drawing.Point(276, 137)
        Me.ReloadButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ReloadButton.Name = "Button1"
        Me.ReloadButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ReloadButton.Size = New System.Drawing.Size(86, 34)
        Me.ReloadButton.TabIndex = 26
        Me.ReloadButton.Text = "Test Line"
        Me.ReloadButton.UseVisualStyleBackColor = False
        Me.ReloadButton.Visible = False
        '
        'ViewHost
        '
        Me.ViewHost.UnsupportedFlagSetting(False)
        Me.ViewHost.BackgroundCalculation = False
        Me.ViewHost.SetUserData(Nothing)
        Me.ViewHost.UnsupportedMode = False
        Me.ViewHost.DefaultEnabled = True
        Me.ViewHost.SetFontBold(False)
        Me.ViewHost.SetFontName("ExcelData")
        Me.ViewHost.SetFontSize(12)
        Me.ViewHost.SetUnderline(False)
        Me.ViewHost.FormulaBar = Me.FormulaEditor
        Me.ViewHost.NoOpLevel(0)
        Me.ViewHost.PrintRepeatRows(0)
        Me.ViewHost.NoOpCount(0)
        Me.ViewHost.NoOpCount2(30)
        Me.ViewHost.ZoomLevel = 0
        Me.ViewHost.Location = New System.Drawing.Point(0, 184)
        Me.ViewHost.Margin = New System.Windows.Forms.Padding(2)
        Me.ViewHost.ColumnLimit = 1
        Me.ViewHost.RowLimit(1)
        Me.ViewHost.WorkbookModified(False)
        Me.ViewHost.DefaultAlignment(ViewMode.Normal)
        Me.ViewHost.Name = "bw"
        Me.ViewHost.PrintArea(String.Empty)
        Me.ViewHost.PrintScale(0.0R)
        Me.ViewHost.NoOpSetting(False)
        Me.ViewHost.UnsupportedFactor(0.0R)
        Me.ViewHost.UnsupportedScale(0.0R)
        Me.ViewHost.UnsupportedFlagSetting2(False)
        Me.ViewHost.FitToWidth(False)
        Me.ViewHost.UnsupportedPrintTitles(String.Empty)
        Me.ViewHost.UnsupportedState(False)
        Me.ViewHost.GridlineWidth = 0
        Me.ViewHost.PrintCopies = 0
        Me.ViewHost.UnsupportedOption(0)
        Me.ViewHost.PageSpacing(0)
        Me.ViewHost.SetPrintReady(False)
        Me.ViewHost.Size = New System.Drawing.Size(1138, 518)
        Me.ViewHost.TabIndex = 22
        Me.ViewHost.SheetTitle(String.Empty)
        Me.ViewHost.NoOpLabel(String.Empty)
        Me.ViewHost.NoOpText(String.Empty)
        Me.ViewHost.UnsupportedSetting(0)
        Me.ViewHost.NoOpIndex = 0
        Me.ViewHost.WorkbookSetState = resources.GetString("bw.WorkbookSetState")
        '
        'MainForm13
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1197, 722)
        Me.Controls.Add(Me.ReloadButton)
        Me.Controls.Add(Me.ZoomTextBox)
        Me.Controls.Add(Me.ZoomUpDown)
        Me.Controls.Add(Me.FormulaEditor)
        Me.Controls.Add(Me.ViewHost)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.RangeGroup)
        Me.Controls.Add(Me.ViewGroup)
        Me.Controls.Add(Me.PrintGroup)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.RefreshButton)
        Me.Controls.Add(Me.MainMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MainMenu
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "cq"
        Me.Text = "ExcelProgramme"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.RangeGroup.ResumeLayout(False)
        Me.RangeGroup.PerformLayout()
        Me.ViewGroup.ResumeLayout(False)
        Me.ViewGroup.PerformLayout()
        Me.PrintGroup.ResumeLayout(False)
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents ExitButton As System.Windows.Forms.Button
    Public WithEvents RangeGroup As System.Windows.Forms.GroupBox
    Public WithEvents StartRowBox As System.Windows.Forms.TextBox
    Public WithEvents EndRowBox As System.Windows.Forms.TextBox
    Public WithEvents StartRowLabel As System.Windows.Forms.Label
    Public WithEvents EndRowLabel As System.Windows.Forms.Label
    Public WithEvents SheetLabel As System.Windows.Forms.Label
    Public WithEvents CountLabel As System.Windows.Forms.Label
    Public WithEvents ViewGroup As System.Windows.Forms.GroupBox
    Public WithEvents ColumnStartBox As System.Windows.Forms.TextBox
    Public WithEvents ColumnEndBox As System.Windows.Forms.TextBox
    Public WithEvents ColumnStartLabel As System.Windows.Forms.Label
    Public WithEvents ColumnEndLabel As System.Windows.Forms.Label
    Public WithEvents ZoomLabel As System.Windows.Forms.Label
    Public WithEvents TitleLabel As System.Windows.Forms.Label
    Public WithEvents PrintGroup As System.Windows.Forms.GroupBox
    Public WithEvents SheetList As System.Windows.Forms.ListBox
    Public WithEvents PrintButton As System.Windows.Forms.Button
    Public WithEvents RefreshButton As System.Windows.Forms.Button
    Private MainMenu As System.Windows.Forms.MenuStrip
    Public WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ViewHost As PrintableWorkbookView
    Friend WithEvents FormulaEditor As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents ZoomTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ZoomUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Resizer As LarcomAndYoung.Windows.Forms.ReSize
    Public WithEvents ReloadButton As System.Windows.Forms.Button
End Class
