Imports SpreadsheetGear

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WorkbookForm4
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Not Me.components Is Nothing Then
                    Me.components.Dispose()
                End If
            End If
            Me.disposedValue = True
            MyBase.Dispose(disposing)
        End If
    End Sub
    Public WithEvents CloseButton As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkbookForm4))
        Me.btnPrintPreback = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ReloadButton = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FormulaBar = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.CellNameBox = New System.Windows.Forms.TextBox()
        Me.ZoomUpDown = New System.Windows.Forms.NumericUpDown()
        Me.FormResizer = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.RunButton = New System.Windows.Forms.Button()
        Me.WorkbookPanel = New PrintableWorkbookView()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnPrintPreback
        '
        Me.btnPrintPreback.BackColor = System.Drawing.Color.White
        Me.btnPrintPreback.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrintPreback.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPrintPreback.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrintPreback.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrintPreback.Location = New System.Drawing.Point(849, 27)
        Me.btnPrintPreback.Margin = New System.Windows.Forms.Padding(2)
        Me.btnPrintPreback.Name = "btnPrintPreback"
        Me.btnPrintPreback.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrintPreback.Size = New System.Drawing.Size(142, 23)
        Me.btnPrintPreback.TabIndex = 4
        Me.btnPrintPreback.Text = "Printer Setup"
        Me.btnPrintPreback.UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CloseButton.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Location = New System.Drawing.Point(1004, 27)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CloseButton.Name = "btnExport"
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(99, 23)
        Me.CloseButton.TabIndex = 1
        Me.CloseButton.Text = "Save To Excel"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'ReloadButton
        '
        Me.ReloadButton.BackColor = System.Drawing.Color.White
        Me.ReloadButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ReloadButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ReloadButton.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReloadButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ReloadButton.Location = New System.Drawing.Point(684, 27)
        Me.ReloadButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ReloadButton.Name = "btnClose"
        Me.ReloadButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ReloadButton.Size = New System.Drawing.Size(152, 23)
        Me.ReloadButton.TabIndex = 0
        Me.ReloadButton.Text = "Close"
        Me.ReloadButton.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditToolStripMenuItem, Me.OptionsMenuItem, Me.RunMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1155, 24)
        Me.MenuStrip1.TabIndex = 7
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem, Me.PrintMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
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
        Me.PrintMenuItem.Name = "ToolStripMenuItem1"
        Me.PrintMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.PrintMenuItem.Text = "Print"
        '
        'OptionsMenuItem
        '
        Me.OptionsMenuItem.Name = "PrintToolStripMenuItem"
        Me.OptionsMenuItem.Size = New System.Drawing.Size(167, 20)
        Me.OptionsMenuItem.Text = "Print Current Review Sheet"
        '
        'RunMenuItem
        '
        Me.RunMenuItem.Name = "mnuExit"
        Me.RunMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.RunMenuItem.Text = "Exit"
        '
        'FormulaBar
        '
        Me.FormulaBar.Location = New System.Drawing.Point(126, 27)
        Me.FormulaBar.Margin = New System.Windows.Forms.Padding(2)
        Me.FormulaBar.Name = "FormulaBar1"
        Me.FormulaBar.Size = New System.Drawing.Size(554, 27)
        Me.FormulaBar.TabIndex = 10
        Me.FormulaBar.TabStop = False
        '
        'CellNameBox
        '
        Me.CellNameBox.BackColor = System.Drawing.Color.Honeydew
        Me.CellNameBox.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CellNameBox.Location = New System.Drawing.Point(2, 27)
        Me.CellNameBox.Margin = New System.Windows.Forms.Padding(2)
        Me.CellNameBox.Name = "txtCellComm"
        Me.CellNameBox.Size = New System.Drawing.Size(58, 21)
        Me.CellNameBox.TabIndex = 16
        Me.CellNameBox.Text = "Comment"
        '
        'ZoomUpDown
        '
        Me.ZoomUpDown.AutoSize = True
        Me.ZoomUpDown.BackColor = System.Drawing.Color.Honeydew
        Me.ZoomUpDown.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.ZoomUpDown.Location = New System.Drawing.Point(64, 27)
        Me.ZoomUpDown.Margin = New System.Windows.Forms.Padding(2)
        Me.ZoomUpDown.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.ZoomUpDown.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.ZoomUpDown.Name = "nudZoom"
        Me.ZoomUpDown.Size = New System.Drawing.Size(58, 21)
        Me.ZoomUpDown.TabIndex = 15
        Me.ZoomUpDown.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'FormResizer
        '
        Me.FormResizer.About = Nothing
        Me.FormResizer.AutoCenterFormOnLoad = False
        Me.FormResizer.Enabled = True
        Me.FormResizer.HostContainer = Me
        Me.FormResizer.InitialHostContainerHeight = 694.0R
        Me.FormResizer.InitialHostContainerWidth = 1155.0R
        Me.FormResizer.Tag = Nothing
        '
        'RunButton
        '
        Me.RunButton.Location = New System.Drawing.Point(1146, 678)
        Me.RunButton.Name = "btnAdjust"
        Me.RunButton.Size = New System.Drawing.Size(9, 11)
        Me.RunButton.TabIndex = 18
        Me.RunButton.Text = "Button1"
        Me.RunButton.UseVisualStyleBackColor = True
        '
        'WorkbookPanel
        '
        Me.WorkbookPanel.UnsupportedFlagSetting(False)
        Me.WorkbookPanel.BackgroundCalculation = False
        Me.WorkbookPanel.SetUserData(Nothing)
        Me.WorkbookPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.WorkbookPanel.UnsupportedMode = False
        Me.WorkbookPanel.DefaultEnabled = True
        Me.WorkbookPanel.SetFontBold(False)
        Me.WorkbookPanel.SetFontName(StringTable.GetText(1771175933))
        Me.WorkbookPanel.SetFontSize(12)
        Me.WorkbookPanel.SetUnderline(False)
        Me.WorkbookPanel.FormulaBar = Me.FormulaBar
        Me.WorkbookPanel.NoOpLevel(0)
        Me.WorkbookPanel.PrintRepeatRows(0)
        Me.WorkbookPanel.NoOpCount(0)
        Me.WorkbookPanel.NoOpCount2(30)
        Me.WorkbookPanel.ZoomLevel = 0
        Me.WorkbookPanel.Location = New System.Drawing.Point(0, 54)
        Me.WorkbookPanel.Margin = New System.Windows.Forms.Padding(2)
        Me.WorkbookPanel.ColumnLimit = 1
        Me.WorkbookPanel.RowLimit(1)
        Me.WorkbookPanel.WorkbookModified(False)
        Me.WorkbookPanel.DefaultAlignment(ViewMode.Normal)
        Me.WorkbookPanel.Name = "WorkbookView1"
        Me.WorkbookPanel.PrintArea(String.Empty)
        Me.WorkbookPanel.PrintScale(0.0R)
        Me.WorkbookPanel.NoOpSetting(False)
        Me.WorkbookPanel.UnsupportedFactor(0.0R)
        Me.WorkbookPanel.UnsupportedScale(0.0R)
        Me.WorkbookPanel.UnsupportedFlagSetting2(False)
        Me.WorkbookPanel.FitToWidth(False)
        Me.WorkbookPanel.UnsupportedPrintTitles(String.Empty)
        Me.WorkbookPanel.UnsupportedState(False)
        Me.WorkbookPanel.GridlineWidth = 0
        Me.WorkbookPanel.PrintCopies = 0
        Me.WorkbookPanel.UnsupportedOption(0)
        Me.WorkbookPanel.PageSpacing(0)
        Me.WorkbookPanel.SetPrintReady(False)
        Me.WorkbookPanel.Size = New System.Drawing.Size(1155, 640)
        Me.WorkbookPanel.TabIndex = 9
        Me.WorkbookPanel.SheetTitle(String.Empty)
        Me.WorkbookPanel.NoOpLabel(String.Empty)
        Me.WorkbookPanel.NoOpText(String.Empty)
        Me.WorkbookPanel.UnsupportedSetting(0)
        Me.WorkbookPanel.NoOpIndex = 0
        Me.WorkbookPanel.WorkbookSetState = resources.GetString("WorkbookView1.WorkbookSetState")
        '
        'WorkbookForm4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1155, 694)
        Me.Controls.Add(Me.RunButton)
        Me.Controls.Add(Me.CellNameBox)
        Me.Controls.Add(Me.ZoomUpDown)
        Me.Controls.Add(Me.FormulaBar)
        Me.Controls.Add(Me.WorkbookPanel)
        Me.Controls.Add(Me.btnPrintPreback)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.ReloadButton)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "WorkbookForm4"
        Me.Text = "Trial Balance"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents btnPrintPreback As System.Windows.Forms.Button
    Public WithEvents ReloadButton As System.Windows.Forms.Button
    Private MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents OptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RunMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents WorkbookPanel As PrintableWorkbookView
    Friend WithEvents FormulaBar As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents CellNameBox As System.Windows.Forms.TextBox
    Friend WithEvents ZoomUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormResizer As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents RunButton As System.Windows.Forms.Button
End Class
