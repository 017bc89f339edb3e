<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm17
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not disposedValue Then
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            disposedValue = True
            MyBase.Dispose(disposing)
        End If
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents ExitButton As System.Windows.Forms.Button
    Public WithEvents HomeButton As System.Windows.Forms.Button
    Public WithEvents PageListBox As System.Windows.Forms.ListBox
    Public WithEvents HeaderLabel As System.Windows.Forms.Label
    Public WithEvents InfoLabel As System.Windows.Forms.Label
    Public WithEvents HintLabel As System.Windows.Forms.Label
    Public WithEvents CaptionLabel As System.Windows.Forms.Label
    Private MenuBar As System.Windows.Forms.MenuStrip
    Public WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SheetMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents FormatMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousButton As System.Windows.Forms.Button
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents SheetView As PrintableWorkbookView
    Friend WithEvents ResizeHelper As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents FormulaInput As SpreadsheetGear.Windows.Forms.FormulaBar

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm17))
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.HomeButton = New System.Windows.Forms.Button()
        Me.PageListBox = New System.Windows.Forms.ListBox()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.MenuBar = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SheetMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormatMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousButton = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.ResizeHelper = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.FormulaInput = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.SheetView = New PrintableWorkbookView()
        Me.MenuBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.Color.Honeydew
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ExitButton.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExitButton.Location = New System.Drawing.Point(0, 72)
        Me.ExitButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitButton.Size = New System.Drawing.Size(72, 21)
        Me.ExitButton.TabIndex = 3
        Me.ExitButton.Text = "Exit"
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'HomeButton
        '
        Me.HomeButton.BackColor = System.Drawing.Color.Honeydew
        Me.HomeButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.HomeButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HomeButton.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HomeButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HomeButton.Location = New System.Drawing.Point(0, 32)
        Me.HomeButton.Margin = New System.Windows.Forms.Padding(2)
        Me.HomeButton.Name = "HomeButton"
        Me.HomeButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HomeButton.Size = New System.Drawing.Size(72, 21)
        Me.HomeButton.TabIndex = 2
        Me.HomeButton.Text = "Help"
        Me.HomeButton.UseVisualStyleBackColor = False
        '
        'PageListBox
        '
        Me.PageListBox.BackColor = System.Drawing.Color.Honeydew
        Me.PageListBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.PageListBox.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PageListBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PageListBox.Location = New System.Drawing.Point(74, 50)
        Me.PageListBox.Margin = New System.Windows.Forms.Padding(2)
        Me.PageListBox.Name = "PageListBox"
        Me.PageListBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PageListBox.Size = New System.Drawing.Size(162, 69)
        Me.PageListBox.TabIndex = 1
        '
        'HeaderLabel
        '
        Me.HeaderLabel.BackColor = System.Drawing.Color.Honeydew
        Me.HeaderLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HeaderLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HeaderLabel.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HeaderLabel.Location = New System.Drawing.Point(240, 93)
        Me.HeaderLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HeaderLabel.Size = New System.Drawing.Size(417, 28)
        Me.HeaderLabel.TabIndex = 9
        Me.HeaderLabel.Text = "HeaderLabel"
        '
        'InfoLabel
        '
        Me.InfoLabel.BackColor = System.Drawing.Color.Honeydew
        Me.InfoLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.InfoLabel.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InfoLabel.Location = New System.Drawing.Point(240, 54)
        Me.InfoLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel.Size = New System.Drawing.Size(417, 38)
        Me.InfoLabel.TabIndex = 8
        Me.InfoLabel.Text = "InfoLabel"
        '
        'HintLabel
        '
        Me.HintLabel.BackColor = System.Drawing.Color.Honeydew
        Me.HintLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HintLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HintLabel.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HintLabel.Location = New System.Drawing.Point(240, 25)
        Me.HintLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.HintLabel.Name = "HintLabel"
        Me.HintLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HintLabel.Size = New System.Drawing.Size(417, 28)
        Me.HintLabel.TabIndex = 7
        Me.HintLabel.Text = "HintLabel"
        '
        'CaptionLabel
        '
        Me.CaptionLabel.BackColor = System.Drawing.Color.Honeydew
        Me.CaptionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CaptionLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CaptionLabel.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CaptionLabel.Location = New System.Drawing.Point(74, 35)
        Me.CaptionLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CaptionLabel.Size = New System.Drawing.Size(159, 14)
        Me.CaptionLabel.TabIndex = 0
        Me.CaptionLabel.Text = "Tools"
        '
        'MenuBar
        '
        Me.MenuBar.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.SheetMenu, Me.FormatMenu, Me.HelpMenu})
        Me.MenuBar.Location = New System.Drawing.Point(0, 0)
        Me.MenuBar.Name = "MenuBar"
        Me.MenuBar.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuBar.Size = New System.Drawing.Size(1224, 24)
        Me.MenuBar.TabIndex = 10
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem})
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(39, 20)
        Me.FileMenu.Text = "Tools"
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Name = "CutMenuItem"
        Me.CutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CutMenuItem.Text = "Cut"
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = "CopyMenuItem"
        Me.CopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CopyMenuItem.Text = "Copy"
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Name = "PasteMenuItem"
        Me.PasteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.PasteMenuItem.Text = "Paste"
        '
        'SheetMenu
        '
        Me.SheetMenu.Name = "SheetMenu"
        Me.SheetMenu.Size = New System.Drawing.Size(219, 20)
        Me.SheetMenu.Text = "MISSING-DELETE"
        '
        'FormatMenu
        '
        Me.FormatMenu.Name = "FormatMenu"
        Me.FormatMenu.Size = New System.Drawing.Size(44, 20)
        Me.FormatMenu.Text = "File"
        '
        'HelpMenu
        '
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenu.Text = "Run"
        '
        'PreviousButton
        '
        Me.PreviousButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PreviousButton.Font = New System.Drawing.Font("Verdana", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviousButton.Location = New System.Drawing.Point(666, 98)
        Me.PreviousButton.Margin = New System.Windows.Forms.Padding(2)
        Me.PreviousButton.Name = "PreviousButton"
        Me.PreviousButton.Size = New System.Drawing.Size(28, 22)
        Me.PreviousButton.TabIndex = 11
        Me.PreviousButton.Text = "-"
        Me.PreviousButton.UseVisualStyleBackColor = False
        '
        'NextButton
        '
        Me.NextButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.NextButton.Font = New System.Drawing.Font("Verdana", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextButton.Location = New System.Drawing.Point(699, 98)
        Me.NextButton.Margin = New System.Windows.Forms.Padding(2)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(28, 22)
        Me.NextButton.TabIndex = 12
        Me.NextButton.Text = StringTable.GetString(1771146991)
        Me.NextButton.UseVisualStyleBackColor = False
        '
        'ResizeHelper
        '
        Me.ResizeHelper.About = Nothing
        Me.ResizeHelper.AutoCenterFormOnLoad = False
        Me.ResizeHelper.Enabled = True
        Me.ResizeHelper.HostContainer = Me
        Me.ResizeHelper.InitialHostContainerHeight = 669.0R
        Me.ResizeHelper.InitialHostContainerWidth = 1224.0R
        Me.ResizeHelper.Tag = Nothing
        '
        'FormulaInput
        '
        Me.FormulaInput.Location = New System.Drawing.Point(730, 99)
        Me.FormulaInput.Name = "FormulaInput"
        Me.FormulaInput.Size = New System.Drawing.Size(493, 27)
        Me.FormulaInput.TabIndex = 14
        Me.FormulaInput.TabStop = False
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
        Me.SheetView.FormulaBar = Me.FormulaInput
        Me.SheetView.NoOpLevel(0)
        Me.SheetView.PrintRepeatRows(0)
        Me.SheetView.NoOpCount(0)
        Me.SheetView.NoOpCount2(30)
        Me.SheetView.ZoomLevel = 0
        Me.SheetView.Location = New System.Drawing.Point(0, 123)
        Me.SheetView.Margin = New System.Windows.Forms.Padding(2)
        Me.SheetView.ColumnLimit = 1
        Me.SheetView.RowLimit(1)
        Me.SheetView.WorkbookModified(False)
        Me.SheetView.DefaultAlignment(ViewMode.Normal)
        Me.SheetView.Name = "SheetView"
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
        Me.SheetView.Size = New System.Drawing.Size(1224, 535)
        Me.SheetView.TabIndex = 13
        Me.SheetView.SheetTitle(String.Empty)
        Me.SheetView.NoOpLabel(String.Empty)
        Me.SheetView.NoOpText(String.Empty)
        Me.SheetView.UnsupportedSetting(0)
        Me.SheetView.NoOpIndex = 0
        Me.SheetView.WorkbookSetState = resources.GetString("MASTERWORKBOOK.WorkbookSetState")
        '
        'MainForm17
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1224, 669)
        Me.Controls.Add(Me.FormulaInput)
        Me.Controls.Add(Me.SheetView)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.PreviousButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.HomeButton)
        Me.Controls.Add(Me.PageListBox)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.CaptionLabel)
        Me.Controls.Add(Me.MenuBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuBar
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "MainForm17"
        Me.Text = "CB4_APPDATA"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuBar.ResumeLayout(False)
        Me.MenuBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
