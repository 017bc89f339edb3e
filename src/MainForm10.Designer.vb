<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm10
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If _disposeRequested Then
            Return
        End If

        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If

        _disposeRequested = True

        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm10))
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.HiddenButton = New System.Windows.Forms.Button()
        Me.MenuBar = New System.Windows.Forms.MenuStrip()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteColumnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRowMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaunchMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FormulaBar1 = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.Resizer = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.BuildButton = New System.Windows.Forms.Button()
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.AllRowsCheckBox = New System.Windows.Forms.CheckBox()
        Me.TestButton = New System.Windows.Forms.Button()
        Me.RunAllButton = New System.Windows.Forms.Button()
        Me.ReportView = New PrintableWorkbookView()
        Me.HelperView = New PrintableWorkbookView()
        Me.MenuBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.Color.White
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PrintButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Location = New System.Drawing.Point(728, 26)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(2)
        Me.PrintButton.Name = StringTable.drh(1771170108)
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(55, 23)
        Me.PrintButton.TabIndex = 1
        Me.PrintButton.Text = StringTable.drh(1771125664)
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CloseButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Location = New System.Drawing.Point(808, 25)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CloseButton.Name = StringTable.drh(1771170444)
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(76, 23)
        Me.CloseButton.TabIndex = 0
        Me.CloseButton.Text = StringTable.drh(1771124777)
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'HiddenButton
        '
        Me.HiddenButton.BackColor = System.Drawing.Color.White
        Me.HiddenButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.HiddenButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HiddenButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HiddenButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HiddenButton.Location = New System.Drawing.Point(57, 26)
        Me.HiddenButton.Margin = New System.Windows.Forms.Padding(2)
        Me.HiddenButton.Name = StringTable.drh(1771120670)
        Me.HiddenButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HiddenButton.Size = New System.Drawing.Size(165, 23)
        Me.HiddenButton.TabIndex = 2
        Me.HiddenButton.Text = StringTable.drh(1771112986)
        Me.HiddenButton.UseVisualStyleBackColor = False
        Me.HiddenButton.Visible = False
        '
        'MenuBar
        '
        Me.MenuBar.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditMenu, Me.ResetMenuItem, Me.DeleteMenu, Me.SaveAsMenuItem, Me.LaunchMenuItem})
        Me.MenuBar.Location = New System.Drawing.Point(0, 0)
        Me.MenuBar.Name = StringTable.drh(1771169106)
        Me.MenuBar.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuBar.Size = New System.Drawing.Size(1522, 24)
        Me.MenuBar.TabIndex = 5
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem})
        Me.EditMenu.Name = StringTable.drh(1771169333)
        Me.EditMenu.Size = New System.Drawing.Size(39, 20)
        Me.EditMenu.Text = StringTable.drh(1771169294)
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
        'ResetMenuItem
        '
        Me.ResetMenuItem.Name = StringTable.drh(1771113363)
        Me.ResetMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ResetMenuItem.Text = StringTable.drh(1771113454)
        '
        'DeleteMenu
        '
        Me.DeleteMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteColumnMenuItem, Me.DeleteRowMenuItem})
        Me.DeleteMenu.Name = StringTable.drh(1771113268)
        Me.DeleteMenu.Size = New System.Drawing.Size(52, 20)
        Me.DeleteMenu.Text = StringTable.drh(1771113219)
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
        Me.SaveAsMenuItem.Size = New System.Drawing.Size(146, 20)
        Me.SaveAsMenuItem.Text = StringTable.drh(1771304910)
        '
        'LaunchMenuItem
        '
        Me.LaunchMenuItem.Name = StringTable.drh(1771168041)
        Me.LaunchMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.LaunchMenuItem.Text = StringTable.drh(1771168038)
        '
        'FormulaBar1
        '
        Me.FormulaBar1.Location = New System.Drawing.Point(200, 60)
        Me.FormulaBar1.Margin = New System.Windows.Forms.Padding(2)
        Me.FormulaBar1.Name = StringTable.drh(1771168385)
        Me.FormulaBar1.Size = New System.Drawing.Size(600, 27)
        Me.FormulaBar1.TabIndex = 7
        Me.FormulaBar1.TabStop = False
        Me.FormulaBar1.Visible = False
        '
        'Resizer
        '
        Me.Resizer.About = Nothing
        Me.Resizer.AutoCenterFormOnLoad = False
        Me.Resizer.Enabled = True
        Me.Resizer.HostContainer = Me
        Me.Resizer.InitialHostContainerHeight = 678.0R
        Me.Resizer.InitialHostContainerWidth = 1522.0R
        Me.Resizer.Tag = Nothing
        '
        'BuildButton
        '
        Me.BuildButton.BackColor = System.Drawing.Color.White
        Me.BuildButton.Location = New System.Drawing.Point(12, 131)
        Me.BuildButton.Name = StringTable.drh(1771170995)
        Me.BuildButton.Size = New System.Drawing.Size(185, 23)
        Me.BuildButton.TabIndex = 8
        Me.BuildButton.UseVisualStyleBackColor = False
        '
        'OpenDialog
        '
        Me.OpenDialog.FileName = StringTable.drh(1771111481)
        '
        'AllRowsCheckBox
        '
        Me.AllRowsCheckBox.AutoSize = True
        Me.AllRowsCheckBox.BackColor = System.Drawing.Color.White
        Me.AllRowsCheckBox.Location = New System.Drawing.Point(12, 160)
        Me.AllRowsCheckBox.Name = StringTable.drh(1771116033)
        Me.AllRowsCheckBox.Size = New System.Drawing.Size(81, 17)
        Me.AllRowsCheckBox.TabIndex = 9
        Me.AllRowsCheckBox.Text = StringTable.drh(1771116033)
        Me.AllRowsCheckBox.UseVisualStyleBackColor = False
        '
        'TestButton
        '
        Me.TestButton.Location = New System.Drawing.Point(18, 223)
        Me.TestButton.Name = StringTable.drh(1771168674)
        Me.TestButton.Size = New System.Drawing.Size(75, 23)
        Me.TestButton.TabIndex = 10
        Me.TestButton.Text = StringTable.drh(1771168674)
        Me.TestButton.UseVisualStyleBackColor = True
        Me.TestButton.Visible = False
        '
        'RunAllButton
        '
        Me.RunAllButton.BackColor = System.Drawing.Color.White
        Me.RunAllButton.Location = New System.Drawing.Point(12, 267)
        Me.RunAllButton.Name = StringTable.drh(1771168688)
        Me.RunAllButton.Size = New System.Drawing.Size(185, 23)
        Me.RunAllButton.TabIndex = 11
        Me.RunAllButton.UseVisualStyleBackColor = False
        Me.RunAllButton.Visible = False
        '
        'ReportView
        '
        Me.ReportView.UnsupportedFlagSetting(False)
        Me.ReportView.BackgroundCalculation = False
        Me.ReportView.SetUserData(Nothing)
        Me.ReportView.UnsupportedMode = False
        Me.ReportView.DefaultEnabled = True
        Me.ReportView.SetFontBold(False)
        Me.ReportView.SetFontName(StringTable.drh(1771175933))
        Me.ReportView.SetFontSize(12)
        Me.ReportView.SetUnderline(False)
        Me.ReportView.FormulaBar = Me.FormulaBar1
        Me.ReportView.NoOpLevel(0)
        Me.ReportView.PrintRepeatRows(0)
        Me.ReportView.NoOpCount(0)
        Me.ReportView.NoOpCount2(30)
        Me.ReportView.ZoomLevel = 0
        Me.ReportView.Location = New System.Drawing.Point(200, 90)
        Me.ReportView.Margin = New System.Windows.Forms.Padding(2)
        Me.ReportView.ColumnLimit = 1
        Me.ReportView.RowLimit(1)
        Me.ReportView.WorkbookModified(False)
        Me.ReportView.DefaultAlignment(ViewMode.Normal)
        Me.ReportView.Name = StringTable.drh(1771175883)
        Me.ReportView.PrintArea(System.String.Empty)
        Me.ReportView.PrintScale(0.0R)
        Me.ReportView.NoOpSetting(False)
        Me.ReportView.UnsupportedFactor(0.0R)
        Me.ReportView.UnsupportedScale(0.0R)
        Me.ReportView.UnsupportedFlagSetting2(False)
        Me.ReportView.FitToWidth(False)
        Me.ReportView.UnsupportedPrintTitles(System.String.Empty)
        Me.ReportView.UnsupportedState(False)
        Me.ReportView.GridlineWidth = 0
        Me.ReportView.PrintCopies = 0
        Me.ReportView.UnsupportedOption(0)
        Me.ReportView.PageSpacing(0)
        Me.ReportView.SetPrintReady(False)
        Me.ReportView.Size = New System.Drawing.Size(1800, 500)
        Me.ReportView.TabIndex = 6
        Me.ReportView.SheetTitle(System.String.Empty)
        Me.ReportView.NoOpLabel(System.String.Empty)
        Me.ReportView.NoOpText(System.String.Empty)
        Me.ReportView.UnsupportedSetting(0)
        Me.ReportView.NoOpIndex = 0
        Me.ReportView.WorkbookSetState = resources.GetString(StringTable.drh(1771175897))
        '
        'HelperView
        '
        Me.HelperView.UnsupportedFlagSetting(False)
        Me.HelperView.BackgroundCalculation = False
        Me.HelperView.SetUserData(Nothing)
        Me.HelperView.UnsupportedMode = False
        Me.HelperView.DefaultEnabled = True
        Me.HelperView.SetFontBold(False)
        Me.HelperView.SetFontName(StringTable.drh(1771175933))
        Me.HelperView.SetFontSize(12)
        Me.HelperView.SetUnderline(False)
        Me.HelperView.FormulaBar = Nothing
        Me.HelperView.NoOpLevel(0)
        Me.HelperView.PrintRepeatRows(0)
        Me.HelperView.NoOpCount(0)
        Me.HelperView.NoOpCount2(30)
        Me.HelperView.ZoomLevel = 0
        Me.HelperView.Location = New System.Drawing.Point(0, 0)
        Me.HelperView.ColumnLimit = 50
        Me.HelperView.RowLimit(1000)
        Me.HelperView.WorkbookModified(False)
        Me.HelperView.DefaultAlignment(ViewMode.Normal)
        Me.HelperView.Name = StringTable.drh(1771123964)
        Me.HelperView.PrintArea(System.String.Empty)
        Me.HelperView.PrintScale(0.0R)
        Me.HelperView.NoOpSetting(False)
        Me.HelperView.UnsupportedFactor(0.0R)
        Me.HelperView.UnsupportedScale(0.0R)
        Me.HelperView.UnsupportedFlagSetting2(False)
        Me.HelperView.FitToWidth(False)
        Me.HelperView.UnsupportedPrintTitles(System.String.Empty)
        Me.HelperView.UnsupportedState(False)
        Me.HelperView.GridlineWidth = 0
        Me.HelperView.PrintCopies = 0
        Me.HelperView.UnsupportedOption(0)
        Me.HelperView.PageSpacing(0)
        Me.HelperView.SetPrintReady(False)
        Me.HelperView.Size = New System.Drawing.Size(280, 160)
        Me.HelperView.TabIndex = 0
        Me.HelperView.SheetTitle(Nothing)
        Me.HelperView.NoOpLabel(System.String.Empty)
        Me.HelperView.NoOpText(System.String.Empty)
        Me.HelperView.UnsupportedSetting(0)
        Me.HelperView.NoOpIndex = 0
        Me.HelperView.WorkbookSetState = resources.GetString(StringTable.drh(1771123914))
        '
        'MainForm10
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1522, 678)
        Me.Controls.Add(Me.RunAllButton)
        Me.Controls.Add(Me.TestButton)
        Me.Controls.Add(Me.AllRowsCheckBox)
        Me.Controls.Add(Me.BuildButton)
        Me.Controls.Add(Me.FormulaBar1)
        Me.Controls.Add(Me.ReportView)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.HiddenButton)
        Me.Controls.Add(Me.MenuBar)
        Me.Icon = CType(resources.GetObject(StringTable.drh(1771171177)), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuBar
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.drh(1771304737)
        Me.Text = StringTable.drh(1771304754)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuBar.ResumeLayout(False)
        Me.MenuBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents PrintButton As System.Windows.Forms.Button
    Public WithEvents CloseButton As System.Windows.Forms.Button
    Public WithEvents HiddenButton As System.Windows.Forms.Button
    Private MenuBar As System.Windows.Forms.MenuStrip
    Public WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ResetMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DeleteMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DeleteColumnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DeleteRowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveAsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents LaunchMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ReportView As PrintableWorkbookView
    Friend WithEvents FormulaBar1 As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents Resizer As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents BuildButton As System.Windows.Forms.Button
    Friend WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents HelperView As PrintableWorkbookView
    Friend WithEvents AllRowsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RunAllButton As System.Windows.Forms.Button
    Friend WithEvents TestButton As System.Windows.Forms.Button
End Class
