<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkbookForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not Me.alreadyDisposed Then
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            Me.alreadyDisposed = True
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkbookForm))
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExecuteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FormulaBar = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.ZoomPicker = New System.Windows.Forms.NumericUpDown()
        Me.ResizeHelper = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.WorkbookHost = New PrintableWorkbookView()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.ZoomPicker, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExportButton
        '
        Me.ExportButton.BackColor = System.Drawing.Color.White
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ExportButton.Font = New System.Drawing.Font("Trebuchet MS", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportButton.Location = New System.Drawing.Point(772, 27)
        Me.ExportButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ExportButton.Name = "Reserve_bt"
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(103, 23)
        Me.ExportButton.TabIndex = 4
        Me.ExportButton.Text = "Reserve"
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CloseButton.Font = New System.Drawing.Font("Trebuchet MS", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Location = New System.Drawing.Point(879, 27)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CloseButton.Name = "Exit_bt"
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(103, 23)
        Me.CloseButton.TabIndex = 1
        Me.CloseButton.Text = "Exit"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.Color.White
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PrintButton.Font = New System.Drawing.Font("Trebuchet MS", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Location = New System.Drawing.Point(618, 27)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(2)
        Me.PrintButton.Name = "Print_bt"
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(152, 23)
        Me.PrintButton.TabIndex = 0
        Me.PrintButton.Text = "Print"
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.SaveMenuItem, Me.ExecuteMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1203, 24)
        Me.MenuStrip1.TabIndex = 7
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem, Me.PrintMenuItem})
        Me.FileMenu.Name = "FileToolStripMenuItem"
        Me.FileMenu.Size = New System.Drawing.Size(39, 20)
        Me.FileMenu.Text = "Edit"
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Name = "CutToolStripMenuItem"
        Me.CutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CutMenuItem.Text = "Cu&t"
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CopyMenuItem.Text = "&Copy"
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.PasteMenuItem.Text = "&Paste"
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = "PasteSpecialToolStripMenuItem"
        Me.PrintMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.PrintMenuItem.Text = "Paste Special"
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = "FormulasToolStripMenuItem"
        Me.SaveMenuItem.Size = New System.Drawing.Size(161, 20)
        Me.SaveMenuItem.Text = "Formulas"
        '
        'ExecuteMenuItem
        '
        Me.ExecuteMenuItem.Name = "WindowsSelectionToolStripMenuItem"
        Me.ExecuteMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ExecuteMenuItem.Text = "Help"
        '
        'FormulaBar
        '
        Me.FormulaBar.Location = New System.Drawing.Point(133, 28)
        Me.FormulaBar.Margin = New System.Windows.Forms.Padding(2)
        Me.FormulaBar.Name = "FormulaBar1"
        Me.FormulaBar.Size = New System.Drawing.Size(481, 27)
        Me.FormulaBar.TabIndex = 9
        Me.FormulaBar.TabStop = False
        '
        'NameBox
        '
        Me.NameBox.BackColor = System.Drawing.Color.Honeydew
        Me.NameBox.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameBox.Location = New System.Drawing.Point(9, 27)
        Me.NameBox.Margin = New System.Windows.Forms.Padding(2)
        Me.NameBox.Name = "tb_ID"
        Me.NameBox.Size = New System.Drawing.Size(48, 21)
        Me.NameBox.TabIndex = 14
        Me.NameBox.Text = "5"
        '
        'ZoomPicker
        '
        Me.ZoomPicker.AutoSize = True
        Me.ZoomPicker.BackColor = System.Drawing.Color.Honeydew
        Me.ZoomPicker.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomPicker.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.ZoomPicker.Location = New System.Drawing.Point(61, 27)
        Me.ZoomPicker.Margin = New System.Windows.Forms.Padding(2)
        Me.ZoomPicker.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.ZoomPicker.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.ZoomPicker.Name = "NumericUpDown1"
        Me.ZoomPicker.Size = New System.Drawing.Size(48, 21)
        Me.ZoomPicker.TabIndex = 13
        Me.ZoomPicker.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'ResizeHelper
        '
        Me.ResizeHelper.About = Nothing
        Me.ResizeHelper.AutoCenterFormOnLoad = False
        Me.ResizeHelper.Enabled = True
        Me.ResizeHelper.HostContainer = Me
        Me.ResizeHelper.InitialHostContainerHeight = 654.0R
        Me.ResizeHelper.InitialHostContainerWidth = 1203.0R
        Me.ResizeHelper.Tag = Nothing
        '
        'WorkbookHost
        '
        Me.WorkbookHost.UnsupportedFlagSetting(False)
        Me.WorkbookHost.BackgroundCalculation = False
        Me.WorkbookHost.SetUserData(Nothing)
        Me.WorkbookHost.UnsupportedMode = False
        Me.WorkbookHost.DefaultEnabled = True
        Me.WorkbookHost.SetFontBold(False)
        Me.WorkbookHost.SetFontName("Arial")
        Me.WorkbookHost.SetFontSize(12)
        Me.WorkbookHost.SetUnderline(False)
        Me.WorkbookHost.FormulaBar = Me.FormulaBar
        Me.WorkbookHost.NoOpLevel(0)
        Me.WorkbookHost.PrintRepeatRows(0)
        Me.WorkbookHost.NoOpCount(0)
        Me.WorkbookHost.NoOpCount2(30)
        Me.WorkbookHost.ZoomLevel = 0
        Me.WorkbookHost.Location = New System.Drawing.Point(0, 52)
        Me.WorkbookHost.Margin = New System.Windows.Forms.Padding(2)
        Me.WorkbookHost.ColumnLimit = 1
        Me.WorkbookHost.RowLimit(1)
        Me.WorkbookHost.WorkbookModified(False)
        Me.WorkbookHost.DefaultAlignment(ViewMode.Normal)
        Me.WorkbookHost.Name = "WorkbookView1"
        Me.WorkbookHost.PrintArea(String.Empty)
        Me.WorkbookHost.PrintScale(0.0R)
        Me.WorkbookHost.NoOpSetting(False)
        Me.WorkbookHost.UnsupportedFactor(0.0R)
        Me.WorkbookHost.UnsupportedScale(0.0R)
        Me.WorkbookHost.UnsupportedFlagSetting2(False)
        Me.WorkbookHost.FitToWidth(False)
        Me.WorkbookHost.UnsupportedPrintTitles(String.Empty)
        Me.WorkbookHost.UnsupportedState(False)
        Me.WorkbookHost.GridlineWidth = 0
        Me.WorkbookHost.PrintCopies = 0
        Me.WorkbookHost.UnsupportedOption(0)
        Me.WorkbookHost.PageSpacing(0)
        Me.WorkbookHost.SetPrintReady(False)
        Me.WorkbookHost.Size = New System.Drawing.Size(1273, 585)
        Me.WorkbookHost.TabIndex = 8
        Me.WorkbookHost.SheetTitle(String.Empty)
        Me.WorkbookHost.NoOpLabel(String.Empty)
        Me.WorkbookHost.NoOpText(String.Empty)
        Me.WorkbookHost.UnsupportedSetting(0)
        Me.WorkbookHost.NoOpIndex = 0
        Me.WorkbookHost.WorkbookSetState = resources.GetString("WorkbookView1.WorkbookSetState")
        '
        'WorkbookForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1203, 654)
        Me.Controls.Add(Me.FormulaBar)
        Me.Controls.Add(Me.NameBox)
        Me.Controls.Add(Me.ZoomPicker)
        Me.Controls.Add(Me.WorkbookHost)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "LIFO"
        Me.Text = "LIFO"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.ZoomPicker, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents ExportButton As System.Windows.Forms.Button
    Public WithEvents CloseButton As System.Windows.Forms.Button
    Public WithEvents PrintButton As System.Windows.Forms.Button
    Public WithEvents ViewSettings As ButtonStrip
    Private MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ExecuteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents WorkbookHost As PrintableWorkbookView
    Friend WithEvents FormulaBar As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents ZoomPicker As System.Windows.Forms.NumericUpDown
    Friend WithEvents ResizeHelper As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
