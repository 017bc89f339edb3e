<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm11
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (Not disposedValue) Then
            If (disposing) Then
                If (components IsNot Nothing) Then
                    components.Dispose()
                End If
            End If
            disposedValue = True
            MyBase.Dispose(disposing)
        End If
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents ReportButton As System.Windows.Forms.Button
    Public WithEvents CloseButton As System.Windows.Forms.Button
    Private MenuBar As System.Windows.Forms.MenuStrip
    Public WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SelectAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Workbook As PrintableWorkbookView
    Friend WithEvents FormulaInput As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents ZoomUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents ResizeHost As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportDialog As System.Windows.Forms.SaveFileDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm11))
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.MenuBar = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectAllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FormulaInput = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.ZoomUpDown = New System.Windows.Forms.NumericUpDown()
        Me.ResizeHost = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.Workbook = New PrintableWorkbookView()
        Me.MenuBar.SuspendLayout()
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ReportButton
        '
        Me.ReportButton.BackColor = System.Drawing.Color.White
        Me.ReportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ReportButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ReportButton.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ReportButton.Location = New System.Drawing.Point(644, 27)
        Me.ReportButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ReportButton.Name = "btnGiveDiscount"
        Me.ReportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ReportButton.Size = New System.Drawing.Size(102, 23)
        Me.ReportButton.TabIndex = 3
        Me.ReportButton.Text = "&Give Discount"
        Me.ReportButton.UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CloseButton.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Location = New System.Drawing.Point(750, 27)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CloseButton.Name = "btnClose"
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(72, 23)
        Me.CloseButton.TabIndex = 0
        Me.CloseButton.Text = "&Close"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'MenuBar
        '
        Me.MenuBar.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.SaveMenu, Me.HelpMenu})
        Me.MenuBar.Location = New System.Drawing.Point(0, 0)
        Me.MenuBar.Name = "MenuStrip1"
        Me.MenuBar.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuBar.Size = New System.Drawing.Size(1203, 24)
        Me.MenuBar.TabIndex = 6
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem, Me.SelectAllMenuItem, Me.ExportMenuItem})
        Me.FileMenu.Name = "PrintingToolStripMenuItem"
        Me.FileMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.FileMenu.Size = New System.Drawing.Size(39, 20)
        Me.FileMenu.Text = "&File"
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Name = "CutToolStripMenuItem"
        Me.CutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CutMenuItem.Text = "&Cut"
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CopyMenuItem.Text = "Cop&y"
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.PasteMenuItem.Text = "&Paste"
        '
        'SelectAllMenuItem
        '
        Me.SelectAllMenuItem.Name = "ToolStripMenuItem1"
        Me.SelectAllMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.SelectAllMenuItem.Text = "&Select All"
        Me.SelectAllMenuItem.Visible = False
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = "ExportIntoExcel"
        Me.ExportMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ExportMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ExportMenuItem.Text = "&Export into Excel"
        '
        'SaveMenu
        '
        Me.SaveMenu.Name = "PrintConfigureToolStripMenuItem"
        Me.SaveMenu.Size = New System.Drawing.Size(166, 20)
        Me.SaveMenu.Text = "Configure Print Setup"
        '
        'HelpMenu
        '
        Me.HelpMenu.Name = "HelpToolStripMenuItem"
        Me.HelpMenu.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenu.Text = "&Help"
        '
        'FormulaInput
        '
        Me.FormulaInput.Location = New System.Drawing.Point(127, 27)
        Me.FormulaInput.Margin = New System.Windows.Forms.Padding(2)
        Me.FormulaInput.Name = "FormulaBar1"
        Me.FormulaInput.Size = New System.Drawing.Size(501, 27)
        Me.FormulaInput.TabIndex = 9
        Me.FormulaInput.TabStop = False
        '
        'NameBox
        '
        Me.NameBox.BackColor = System.Drawing.Color.Honeydew
        Me.NameBox.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameBox.Location = New System.Drawing.Point(0, 27)
        Me.NameBox.Margin = New System.Windows.Forms.Padding(2)
        Me.NameBox.Name = "TextBox1"
        Me.NameBox.Size = New System.Drawing.Size(58, 21)
        Me.NameBox.TabIndex = 16
        Me.NameBox.Text = "Zoom"
        '
        'ZoomUpDown
        '
        Me.ZoomUpDown.AutoSize = True
        Me.ZoomUpDown.BackColor = System.Drawing.Color.Honeydew
        Me.ZoomUpDown.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.ZoomUpDown.Location = New System.Drawing.Point(62, 27)
        Me.ZoomUpDown.Margin = New System.Windows.Forms.Padding(2)
        Me.ZoomUpDown.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.ZoomUpDown.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.ZoomUpDown.Name = "NumericUpDown1"
        Me.ZoomUpDown.ReadOnly = True
        Me.ZoomUpDown.Size = New System.Drawing.Size(47, 21)
        Me.ZoomUpDown.TabIndex = 15
        Me.ZoomUpDown.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'ResizeHost
        '
        Me.ResizeHost.About = Nothing
        Me.ResizeHost.AutoCenterFormOnLoad = False
        Me.ResizeHost.Enabled = True
        Me.ResizeHost.HostContainer = Me
        Me.ResizeHost.InitialHostContainerHeight = 715.0R
        Me.ResizeHost.InitialHostContainerWidth = 1203.0R
        Me.ResizeHost.Tag = Nothing
        '
        'Workbook
        '
        Me.Workbook.UnsupportedFlagSetting(False)
        Me.Workbook.BackgroundCalculation = False
        Me.Workbook.SetUserData(Nothing)
        Me.Workbook.UnsupportedMode = False
        Me.Workbook.DefaultEnabled = True
        Me.Workbook.SetFontBold(False)
        Me.Workbook.SetFontName("WorkbookView2.Calculation")
        Me.Workbook.SetFontSize(12)
        Me.Workbook.SetUnderline(False)
        Me.Workbook.FormulaBar = Me.FormulaInput
        Me.Workbook.NoOpLevel(0)
        Me.Workbook.PrintRepeatRows(0)
        Me.Workbook.NoOpCount(0)
        Me.Workbook.NoOpCount2(30)
        Me.Workbook.ZoomLevel = 0
        Me.Workbook.Location = New System.Drawing.Point(0, 52)
        Me.Workbook.Margin = New System.Windows.Forms.Padding(2)
        Me.Workbook.ColumnLimit = 1
        Me.Workbook.RowLimit(1)
        Me.Workbook.WorkbookModified(False)
        Me.Workbook.DefaultAlignment(ViewMode.Normal)
        Me.Workbook.Name = "WorkbookView2"
        Me.Workbook.PrintArea(String.Empty)
        Me.Workbook.PrintScale(0.0R)
        Me.Workbook.NoOpSetting(False)
        Me.Workbook.UnsupportedFactor(0.0R)
        Me.Workbook.UnsupportedScale(0.0R)
        Me.Workbook.UnsupportedFlagSetting2(False)
        Me.Workbook.FitToWidth(False)
        Me.Workbook.UnsupportedPrintTitles(String.Empty)
        Me.Workbook.UnsupportedState(False)
        Me.Workbook.GridlineWidth = 0
        Me.Workbook.PrintCopies = 0
        Me.Workbook.UnsupportedOption(0)
        Me.Workbook.PageSpacing(0)
        Me.Workbook.SetPrintReady(False)
        Me.Workbook.Size = New System.Drawing.Size(1264, 641)
        Me.Workbook.TabIndex = 8
        Me.Workbook.SheetTitle(String.Empty)
        Me.Workbook.NoOpLabel(String.Empty)
        Me.Workbook.NoOpText(String.Empty)
        Me.Workbook.UnsupportedSetting(0)
        Me.Workbook.NoOpIndex = 0
        Me.Workbook.WorkbookSetState = resources.GetString("WorkbookView2.WorkbookSetState")
        '
        'MainForm11
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1203, 715)
        Me.Controls.Add(Me.NameBox)
        Me.Controls.Add(Me.ZoomUpDown)
        Me.Controls.Add(Me.FormulaInput)
        Me.Controls.Add(Me.Workbook)
        Me.Controls.Add(Me.ReportButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.MenuBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuBar
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "ReportPreviewForm"
        Me.Text = "Report Preview"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuBar.ResumeLayout(False)
        Me.MenuBar.PerformLayout()
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
