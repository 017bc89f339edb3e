<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportForm3
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not _IsFormDispose Then
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            _IsFormDispose = True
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportForm3))
        Me.btnПоследЛист = New System.Windows.Forms.Button()
        Me.closeButton = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ОтчетToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.launchMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.saveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.formulaBar = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.resizer = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.infoLabel = New System.Windows.Forms.Label()
        Me.countTextBox = New System.Windows.Forms.TextBox()
        Me.ButtonX1 = New System.Windows.Forms.Button()
        Me.noteTextBox = New System.Windows.Forms.TextBox()
        Me.ButtonX3 = New System.Windows.Forms.Button()
        Me.backupView = New PrintableWorkbookView()
        Me.WorkbookView1 = New PrintableWorkbookView()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnПоследЛист
        '
        Me.btnПоследЛист.BackColor = System.Drawing.Color.White
        Me.btnПоследЛист.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnПоследЛист.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnПоследЛист.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnПоследЛист.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnПоследЛист.Location = New System.Drawing.Point(666, 34)
        Me.btnПоследЛист.Margin = New System.Windows.Forms.Padding(2)
        Me.btnПоследЛист.Name = StringTable.GetString(1771170108)
        Me.btnПоследЛист.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnПоследЛист.Size = New System.Drawing.Size(55, 23)
        Me.btnПоследЛист.TabIndex = 1
        Me.btnПоследЛист.Text = StringTable.GetString(1771125664)
        Me.btnПоследЛист.UseVisualStyleBackColor = False
        '
        'closeButton
        '
        Me.closeButton.BackColor = System.Drawing.Color.White
        Me.closeButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.closeButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.closeButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.closeButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.closeButton.Location = New System.Drawing.Point(746, 32)
        Me.closeButton.Margin = New System.Windows.Forms.Padding(2)
        Me.closeButton.Name = StringTable.GetString(1771170444)
        Me.closeButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.closeButton.Size = New System.Drawing.Size(138, 23)
        Me.closeButton.TabIndex = 0
        Me.closeButton.Text = StringTable.GetString(1771125692)
        Me.closeButton.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ОтчетToolStripMenuItem, Me.launchMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = StringTable.GetString(1771169106)
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1574, 24)
        Me.MenuStrip1.TabIndex = 5
        '
        'ОтчетToolStripMenuItem
        '
        Me.ОтчетToolStripMenuItem.Name = StringTable.GetString(1771125640)
        Me.ОтчетToolStripMenuItem.Size = New System.Drawing.Size(262, 20)
        Me.ОтчетToolStripMenuItem.Text = StringTable.GetString(1771125658)
        '
        'launchMenuItem
        '
        Me.launchMenuItem.Name = StringTable.GetString(1771168041)
        Me.launchMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.launchMenuItem.Text = StringTable.GetString(1771168038)
        '
        'formulaBar
        '
        Me.formulaBar.Location = New System.Drawing.Point(698, 120)
        Me.formulaBar.Margin = New System.Windows.Forms.Padding(2)
        Me.formulaBar.Name = StringTable.GetString(1771168385)
        Me.formulaBar.Size = New System.Drawing.Size(754, 27)
        Me.formulaBar.TabIndex = 7
        Me.formulaBar.TabStop = False
        '
        'resizer
        '
        Me.resizer.About = Nothing
        Me.resizer.AutoCenterFormOnLoad = False
        Me.resizer.Enabled = True
        Me.resizer.HostContainer = Me
        Me.resizer.InitialHostContainerHeight = 1061.0R
        Me.resizer.InitialHostContainerWidth = 1574.0R
        Me.resizer.Tag = Nothing
        '
        'infoLabel
        '
        Me.infoLabel.BackColor = System.Drawing.Color.LightSalmon
        Me.infoLabel.Location = New System.Drawing.Point(45, 108)
        Me.infoLabel.Name = StringTable.GetString(1771170945)
        Me.infoLabel.Size = New System.Drawing.Size(106, 20)
        Me.infoLabel.TabIndex = 133
        Me.infoLabel.Text = StringTable.GetString(1771125710)
        Me.infoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'countTextBox
        '
        Me.countTextBox.Location = New System.Drawing.Point(170, 108)
        Me.countTextBox.Name = StringTable.GetString(1771175076)
        Me.countTextBox.Size = New System.Drawing.Size(119, 20)
        Me.countTextBox.TabIndex = 132
        '
        'ButtonX1
        '
        Me.ButtonX1.BackColor = System.Drawing.Color.LightSalmon
        Me.ButtonX1.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold)
        Me.ButtonX1.Location = New System.Drawing.Point(241, 34)
        Me.ButtonX1.Name = StringTable.GetString(1771125712)
        Me.ButtonX1.Size = New System.Drawing.Size(124, 23)
        Me.ButtonX1.TabIndex = 134
        Me.ButtonX1.Text = StringTable.GetString(1771125538)
        Me.ButtonX1.UseVisualStyleBackColor = False
        '
        'noteTextBox
        '
        Me.noteTextBox.BackColor = System.Drawing.Color.Cyan
        Me.noteTextBox.Location = New System.Drawing.Point(314, 108)
        Me.noteTextBox.Multiline = True
        Me.noteTextBox.Name = StringTable.GetString(1771175241)
        Me.noteTextBox.Size = New System.Drawing.Size(345, 38)
        Me.noteTextBox.TabIndex = 135
        Me.noteTextBox.Text = StringTable.GetString(1771125515)
        '
        'ButtonX3
        '
        Me.ButtonX3.BackColor = System.Drawing.Color.Cyan
        Me.ButtonX3.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold)
        Me.ButtonX3.Location = New System.Drawing.Point(443, 34)
        Me.ButtonX3.Name = StringTable.GetString(1771123841)
        Me.ButtonX3.Size = New System.Drawing.Size(124, 23)
        Me.ButtonX3.TabIndex = 136
        Me.ButtonX3.Text = StringTable.GetString(1771123863)
        Me.ButtonX3.UseVisualStyleBackColor = False
        '
        'backupView
        '
        Me.backupView.UnsupportedFlagSetting(False)
        Me.backupView.BackgroundCalculation = False
        Me.backupView.SetUserData(Nothing)
        Me.backupView.UnsupportedMode = False
        Me.backupView.DefaultEnabled = True
        Me.backupView.SetFontBold(False)
        Me.backupView.SetFontName(StringTable.GetString(1771175933))
        Me.backupView.SetFontSize(12)
        Me.backupView.SetUnderline(False)
        Me.backupView.FormulaBar = Me.formulaBar
        Me.backupView.NoOpLevel(0)
        Me.backupView.PrintRepeatRows(0)
        Me.backupView.NoOpCount(0)
        Me.backupView.NoOpCount2(30)
        Me.backupView.ZoomLevel = 1
        Me.backupView.Location = New System.Drawing.Point(11, 151)
        Me.backupView.Margin = New System.Windows.Forms.Padding(2)
        Me.backupView.ColumnLimit = 20
        Me.backupView.RowLimit(30)
        Me.backupView.WorkbookModified(False)
        Me.backupView.DefaultAlignment(ViewMode.Normal)
        Me.backupView.Name = StringTable.GetString(1771175883)
        Me.backupView.PrintArea("")
        Me.backupView.PrintScale(0.0R)
        Me.backupView.NoOpSetting(False)
        Me.backupView.UnsupportedFactor(0.0R)
        Me.backupView.UnsupportedScale(0.0R)
        Me.backupView.UnsupportedFlagSetting2(False)
        Me.backupView.FitToWidth(False)
        Me.backupView.UnsupportedPrintTitles("")
        Me.backupView.UnsupportedState(False)
        Me.backupView.GridlineWidth = 0
        Me.backupView.PrintCopies = 0
        Me.backupView.UnsupportedOption(0)
        Me.backupView.PageSpacing(0)
        Me.backupView.SetPrintReady(False)
        Me.backupView.Size = New System.Drawing.Size(1549, 918)
        Me.backupView.TabIndex = 6
        Me.backupView.SheetTitle("")
        Me.backupView.NoOpLabel("")
        Me.backupView.NoOpText("")
        Me.backupView.UnsupportedSetting(0)
        Me.backupView.NoOpIndex = 0
        Me.backupView.WorkbookSetState = resources.GetString(StringTable.GetString(1771175897))
        '
        'WorkbookView1
        '
        Me.WorkbookView1.UnsupportedFlagSetting(False)
        Me.WorkbookView1.BackgroundCalculation = False
        Me.WorkbookView1.SetUserData(Nothing)
        Me.WorkbookView1.UnsupportedMode = False
        Me.WorkbookView1.DefaultEnabled = True
        Me.WorkbookView1.SetFontBold(False)
        Me.WorkbookView1.SetFontName(StringTable.GetString(1771175933))
        Me.WorkbookView1.SetFontSize(12)
        Me.WorkbookView1.SetUnderline(False)
        Me.WorkbookView1.FormulaBar = Me.formulaBar
        Me.WorkbookView1.NoOpLevel(0)
        Me.WorkbookView1.PrintRepeatRows(0)
        Me.WorkbookView1.NoOpCount(0)
        Me.WorkbookView1.NoOpCount2(30)
        Me.WorkbookView1.ZoomLevel = 0
        Me.WorkbookView1.Location = New System.Drawing.Point(659, 77)
        Me.WorkbookView1.Margin = New System.Windows.Forms.Padding(2)
        Me.WorkbookView1.ColumnLimit = 1
        Me.WorkbookView1.RowLimit(1)
        Me.WorkbookView1.WorkbookModified(False)
        Me.WorkbookView1.DefaultAlignment(ViewMode.Normal)
        Me.WorkbookView1.Name = StringTable.GetString(1771123964)
        Me.WorkbookView1.PrintArea("")
        Me.WorkbookView1.PrintScale(0.0R)
        Me.WorkbookView1.NoOpSetting(False)
        Me.WorkbookView1.UnsupportedFactor(0.0R)
        Me.WorkbookView1.UnsupportedScale(0.0R)
        Me.WorkbookView1.UnsupportedFlagSetting2(False)
        Me.WorkbookView1.FitToWidth(False)
        Me.WorkbookView1.UnsupportedPrintTitles("")
        Me.WorkbookView1.UnsupportedState(False)
        Me.WorkbookView1.GridlineWidth = 0
        Me.WorkbookView1.PrintCopies = 0
        Me.WorkbookView1.UnsupportedOption(0)
        Me.WorkbookView1.PageSpacing(0)
        Me.WorkbookView1.SetPrintReady(False)
        Me.WorkbookView1.Size = New System.Drawing.Size(618, 366)
        Me.WorkbookView1.TabIndex = 8
        Me.WorkbookView1.SheetTitle("")
        Me.WorkbookView1.NoOpLabel("")
        Me.WorkbookView1.NoOpText("")
        Me.WorkbookView1.UnsupportedSetting(0)
        Me.WorkbookView1.NoOpIndex = 0
        Me.WorkbookView1.Visible = False
        Me.WorkbookView1.WorkbookSetState = resources.GetString(StringTable.GetString(1771123914))
        '
        'ReportForm3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1574, 1061)
        Me.Controls.Add(Me.ButtonX3)
        Me.Controls.Add(Me.noteTextBox)
        Me.Controls.Add(Me.ButtonX1)
        Me.Controls.Add(Me.formulaBar)
        Me.Controls.Add(Me.infoLabel)
        Me.Controls.Add(Me.countTextBox)
        Me.Controls.Add(Me.backupView)
        Me.Controls.Add(Me.WorkbookView1)
        Me.Controls.Add(Me.btnПоследЛист)
        Me.Controls.Add(Me.closeButton)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject(StringTable.GetString(1771171177)), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.GetString(1771123755)
        Me.Text = StringTable.GetString(1771123764)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents btnПоследЛист As System.Windows.Forms.Button
    Public WithEvents closeButton As System.Windows.Forms.Button
    Private MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents ОтчетToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents launchMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents saveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents formulaBar As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents resizer As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents WorkbookView1 As PrintableWorkbookView
    Friend WithEvents infoLabel As System.Windows.Forms.Label
    Friend WithEvents countTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ButtonX1 As System.Windows.Forms.Button
    Friend WithEvents backupView As PrintableWorkbookView
    Friend WithEvents noteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ButtonX3 As System.Windows.Forms.Button
End Class
