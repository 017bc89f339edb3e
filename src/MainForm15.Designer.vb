<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm15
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

    'Windows Form Designer에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm15))
        PrintButton = New System.Windows.Forms.Button()
        CloseButton = New System.Windows.Forms.Button()
        MenuStrip1 = New System.Windows.Forms.MenuStrip()
        EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        DeleteSheetMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        RunMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        SaveDialog = New System.Windows.Forms.SaveFileDialog()
        NameBox = New System.Windows.Forms.TextBox()
        ZoomUpDown = New System.Windows.Forms.NumericUpDown()
        ResizeHelper = New LarcomAndYoung.Windows.Forms.ReSize(components)
        FormulaBar = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Viewer = New PrintableWorkbookView()
        MenuStrip1.SuspendLayout()
        CType(ZoomUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PrintButton
        '
        PrintButton.BackColor = System.Drawing.Color.White
        PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        PrintButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        PrintButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        PrintButton.Location = New System.Drawing.Point(793, 26)
        PrintButton.Margin = New System.Windows.Forms.Padding(2)
        PrintButton.Name = StringTable.GetString(1771268240)
        PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        PrintButton.Size = New System.Drawing.Size(97, 25)
        PrintButton.TabIndex = 0
        PrintButton.Text = StringTable.GetString(1771295298)
        PrintButton.UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        CloseButton.BackColor = System.Drawing.Color.White
        CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        CloseButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        CloseButton.Location = New System.Drawing.Point(920, 27)
        CloseButton.Margin = New System.Windows.Forms.Padding(2)
        CloseButton.Name = StringTable.GetString(1771120670)
        CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        CloseButton.Size = New System.Drawing.Size(97, 25)
        CloseButton.TabIndex = 2
        CloseButton.Text = StringTable.GetString(1771118405)
        CloseButton.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {EditMenu, SaveMenuItem, RunMenuItem})
        MenuStrip1.Location = New System.Drawing.Point(0, 0)
        MenuStrip1.Name = StringTable.GetString(1771169106)
        MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        MenuStrip1.Size = New System.Drawing.Size(1118, 24)
        MenuStrip1.TabIndex = 6
        '
        'EditMenu
        '
        EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {CutMenuItem, CopyMenuItem, PasteMenuItem, DeleteSheetMenuItem, PrintMenuItem})
        EditMenu.Name = StringTable.GetString(1771169333)
        EditMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        EditMenu.Size = New System.Drawing.Size(39, 20)
        EditMenu.Text = StringTable.GetString(1771169294)
        '
        'CutMenuItem
        '
        CutMenuItem.Name = StringTable.GetString(1771169306)
        CutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        CutMenuItem.Size = New System.Drawing.Size(194, 22)
        CutMenuItem.Text = StringTable.GetString(1771169300)
        '
        'CopyMenuItem
        '
        CopyMenuItem.Name = StringTable.GetString(1771169377)
        CopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        CopyMenuItem.Size = New System.Drawing.Size(194, 22)
        CopyMenuItem.Text = StringTable.GetString(1771169402)
        '
        'PasteMenuItem
        '
        PasteMenuItem.Name = StringTable.GetString(1771169398)
        PasteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        PasteMenuItem.Size = New System.Drawing.Size(194, 22)
        PasteMenuItem.Text = StringTable.GetString(1771169346)
        '
        'DeleteSheetMenuItem
        '
        DeleteSheetMenuItem.Name = StringTable.GetString(1771295646)
        DeleteSheetMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        DeleteSheetMenuItem.Size = New System.Drawing.Size(194, 22)
        DeleteSheetMenuItem.Text = StringTable.GetString(1771077413)
        '
        'PrintMenuItem
        '
        PrintMenuItem.Name = StringTable.GetString(1771292917)
        PrintMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        PrintMenuItem.Size = New System.Drawing.Size(194, 22)
        PrintMenuItem.Text = StringTable.GetString(1771292715)
        '
        'SaveMenuItem
        '
        SaveMenuItem.Name = StringTable.GetString(1771118644)
        SaveMenuItem.Size = New System.Drawing.Size(167, 20)
        SaveMenuItem.Text = StringTable.GetString(1771268327)
        '
        'RunMenuItem
        '
        RunMenuItem.Name = StringTable.GetString(1771168041)
        RunMenuItem.Size = New System.Drawing.Size(44, 20)
        RunMenuItem.Text = StringTable.GetString(1771168038)
        '
        'NameBox
        '
        NameBox.BackColor = System.Drawing.Color.Honeydew
        NameBox.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        NameBox.Location = New System.Drawing.Point(0, 27)
        NameBox.Margin = New System.Windows.Forms.Padding(2)
        NameBox.Name = StringTable.GetString(1771168341)
        NameBox.Size = New System.Drawing.Size(57, 21)
        NameBox.TabIndex = 16
        NameBox.Text = StringTable.GetString(1771087021)
        '
        'ZoomUpDown
        '
        ZoomUpDown.AutoSize = True
        ZoomUpDown.BackColor = System.Drawing.Color.Honeydew
        ZoomUpDown.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ZoomUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        ZoomUpDown.Location = New System.Drawing.Point(58, 27)
        ZoomUpDown.Margin = New System.Windows.Forms.Padding(2)
        ZoomUpDown.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        ZoomUpDown.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        ZoomUpDown.Name = StringTable.GetString(1771111634)
        ZoomUpDown.Size = New System.Drawing.Size(47, 21)
        ZoomUpDown.TabIndex = 15
        ZoomUpDown.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'ResizeHelper
        '
        ResizeHelper.About = Nothing
        ResizeHelper.AutoCenterFormOnLoad = False
        ResizeHelper.Enabled = True
        ResizeHelper.HostContainer = Me
        ResizeHelper.InitialHostContainerHeight = 599.0R
        ResizeHelper.InitialHostContainerWidth = 1118.0R
        ResizeHelper.Tag = Nothing
        '
        'FormulaBar
        '
        FormulaBar.Location = New System.Drawing.Point(105, 26)
        FormulaBar.Name = StringTable.GetString(1771168385)
        FormulaBar.Size = New System.Drawing.Size(683, 27)
        FormulaBar.TabIndex = 17
        FormulaBar.TabStop = False
        '
        'Viewer
        '
        Viewer.UnsupportedFlagSetting(False)
        Viewer.BackgroundCalculation = False
        Viewer.SetUserData(Nothing)
        Viewer.UnsupportedMode = False
        Viewer.DefaultEnabled = True
        Viewer.SetFontBold(False)
        Viewer.SetFontName(StringTable.GetString(1771175933))
        Viewer.SetFontSize(12)
        Viewer.SetUnderline(False)
        Viewer.FormulaBar = FormulaBar
        Viewer.NoOpLevel(0)
        Viewer.PrintRepeatRows(0)
        Viewer.NoOpCount(0)
        Viewer.NoOpCount2(30)
        Viewer.ZoomLevel = 0
        Viewer.Location = New System.Drawing.Point(0, 52)
        Viewer.Margin = New System.Windows.Forms.Padding(2)
        Viewer.ColumnLimit = 103
        Viewer.RowLimit(20)
        Viewer.WorkbookModified(False)
        Viewer.DefaultAlignment(ViewMode.Normal)
        Viewer.Name = StringTable.GetString(1771268314)
        Viewer.PrintArea(String.Empty)
        Viewer.PrintScale(0.0R)
        Viewer.NoOpSetting(False)
        Viewer.UnsupportedFactor(0.0R)
        Viewer.UnsupportedScale(0.0R)
        Viewer.UnsupportedFlagSetting2(False)
        Viewer.FitToWidth(False)
        Viewer.UnsupportedPrintTitles(String.Empty)
        Viewer.UnsupportedState(False)
        Viewer.GridlineWidth = 0
        Viewer.PrintCopies = 0
        Viewer.UnsupportedOption(0)
        Viewer.PageSpacing(0)
        Viewer.SetPrintReady(False)
        Viewer.Size = New System.Drawing.Size(1024, 525)
        Viewer.TabIndex = 8
        Viewer.SheetTitle(String.Empty)
        Viewer.NoOpLabel(String.Empty)
        Viewer.NoOpText(String.Empty)
        Viewer.UnsupportedSetting(0)
        Viewer.NoOpIndex = 0
        Viewer.WorkbookSetState = resources.GetString(StringTable.GetString(1771268138))
        '
        'MainForm15
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1118, 599)
        Me.Controls.Add(FormulaBar)
        Me.Controls.Add(NameBox)
        Me.Controls.Add(ZoomUpDown)
        Me.Controls.Add(Viewer)
        Me.Controls.Add(PrintButton)
        Me.Controls.Add(CloseButton)
        Me.Controls.Add(MenuStrip1)
        Me.Icon = CType(resources.GetObject(StringTable.GetString(1771171177)), System.Drawing.Icon)
        Me.MainMenuStrip = MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.GetString(1771268109)
        Me.Text = StringTable.GetString(1771268125)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        CType(ZoomUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents PrintButton As System.Windows.Forms.Button
    Public WithEvents CloseButton As System.Windows.Forms.Button
    Private MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RunMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Viewer As PrintableWorkbookView
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents ZoomUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents ResizeHelper As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents DeleteSheetMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormulaBar As SpreadsheetGear.Windows.Forms.FormulaBar
End Class
