Partial Class MainForm9
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm9))
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ResizeControl = New LarcomAndYoung.Windows.Forms.ReSize(Me._components)
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveCopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunButton = New System.Windows.Forms.Button()
        Me.ScaleTextBox = New System.Windows.Forms.TextBox()
        Me.IdTextBox = New System.Windows.Forms.TextBox()
        Me.StatusBar = New System.Windows.Forms.StatusStrip()
        Me.ProgressIndicator = New System.Windows.Forms.ToolStripProgressBar()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LimitTextBox = New System.Windows.Forms.TextBox()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.MainView = New PrintableWorkbookView()
        Me.ExportView = New PrintableWorkbookView()
        Me.DetailView = New PrintableWorkbookView()
        Me.SecondaryView = New PrintableWorkbookView()
        Me.PrimaryView = New PrintableWorkbookView()
        Me.MainMenu.SuspendLayout()
        Me.StatusBar.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.DimGray
        Me.CloseButton.Location = New System.Drawing.Point(374, 35)
        Me.CloseButton.Name = "btnPrint"
        Me.CloseButton.Size = New System.Drawing.Size(111, 41)
        Me.CloseButton.TabIndex = 87
        Me.CloseButton.Text = "Print Now"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.Color.DimGray
        Me.PrintButton.Location = New System.Drawing.Point(196, 35)
        Me.PrintButton.Name = "btnExportFile"
        Me.PrintButton.Size = New System.Drawing.Size(172, 41)
        Me.PrintButton.TabIndex = 84
        Me.PrintButton.Text = "Export File Dengan Betolol > Pdf"
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'ResizeControl
        '
        Me.ResizeControl.About = Nothing
        Me.ResizeControl.AutoCenterFormOnLoad = False
        Me.ResizeControl.Enabled = True
        Me.ResizeControl.HostContainer = Me
        Me.ResizeControl.InitialHostContainerHeight = 822.0R
        Me.ResizeControl.InitialHostContainerWidth = 1479.0R
        Me.ResizeControl.Tag = Nothing
        '
        'OpenDialog
        '
        Me.OpenDialog.FileName = "OpenFileDialog1"
        '
        'MainMenu
        '
        Me.MainMenu.AutoSize = False
        Me.MainMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.SaveCopyMenuItem, Me.ViewMenuItem, Me.EditMenuItem})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "menuStrip1"
        Me.MainMenu.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MainMenu.Size = New System.Drawing.Size(1479, 22)
        Me.MainMenu.TabIndex = 52
        '
        'FileMenuItem
        '
        Me.FileMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsMenuItem, Me.AboutMenuItem})
        Me.FileMenuItem.Name = "ReportToolStripMenuItem"
        Me.FileMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.FileMenuItem.Size = New System.Drawing.Size(37, 18)
        Me.FileMenuItem.Text = "File"
        '
        'OptionsMenuItem
        '
        Me.OptionsMenuItem.Name = "PrintToolStripMenuItem"
        Me.OptionsMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.OptionsMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.OptionsMenuItem.Text = "Print"
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = "ReportToolStripMenuItem1"
        Me.AboutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.AboutMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.AboutMenuItem.Text = "Report"
        '
        'SaveCopyMenuItem
        '
        Me.SaveCopyMenuItem.Name = "StripLoginTicket"
        Me.SaveCopyMenuItem.Size = New System.Drawing.Size(108, 18)
        Me.SaveCopyMenuItem.Text = "Login / Pentiket"
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.Name = "toolStripMenuItem1"
        Me.ViewMenuItem.Size = New System.Drawing.Size(44, 18)
        Me.ViewMenuItem.Text = "Help"
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = "EditMenuItem"
        Me.EditMenuItem.Size = New System.Drawing.Size(93, 18)
        Me.EditMenuItem.Text = "Edit"
        '
        'RunButton
        '
        Me.RunButton.BackColor = System.Drawing.Color.DimGray
        Me.RunButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.RunButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RunButton.ForeColor = System.Drawing.Color.Aqua
        Me.RunButton.Location = New System.Drawing.Point(46, 35)
        Me.RunButton.Margin = New System.Windows.Forms.Padding(2)
        Me.RunButton.Name = "btnExportExcel"
        Me.RunButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunButton.Size = New System.Drawing.Size(145, 41)
        Me.RunButton.TabIndex = 110
        Me.RunButton.Text = "Export Excel"
        Me.RunButton.UseVisualStyleBackColor = False
        '
        'ScaleTextBox
        '
        Me.ScaleTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScaleTextBox.Location = New System.Drawing.Point(189, 23)
        Me.ScaleTextBox.Name = "txtSqlSource"
        Me.ScaleTextBox.Size = New System.Drawing.Size(33, 23)
        Me.ScaleTextBox.TabIndex = 123
        '
        'IdTextBox
        '
        Me.IdTextBox.BackColor = System.Drawing.Color.DimGray
        Me.IdTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IdTextBox.ForeColor = System.Drawing.Color.Aqua
        Me.IdTextBox.Location = New System.Drawing.Point(526, 40)
        Me.IdTextBox.Name = "txtLapoIdSource"
        Me.IdTextBox.Size = New System.Drawing.Size(247, 29)
        Me.IdTextBox.TabIndex = 125
        Me.IdTextBox.Text = ""
        '
        'StatusBar
        '
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgressIndicator, Me.StatusLabel})
        Me.StatusBar.Location = New System.Drawing.Point(0, 800)
        Me.StatusBar.Name = "statusStrip1"
        Me.StatusBar.Size = New System.Drawing.Size(1479, 22)
        Me.StatusBar.TabIndex = 126
        Me.StatusBar.Text = "statusStrip1"
        '
        'ProgressIndicator
        '
        Me.ProgressIndicator.ForeColor = System.Drawing.Color.Cyan
        Me.ProgressIndicator.Name = "toolStripProgressBar1"
        Me.ProgressIndicator.Size = New System.Drawing.Size(100, 16)
        '
        'StatusLabel
        '
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Name = "toolStripStatusLabel1"
        Me.StatusLabel.Size = New System.Drawing.Size(0, 17)
        '
        'LimitTextBox
        '
        Me.LimitTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LimitTextBox.Location = New System.Drawing.Point(416, 23)
        Me.LimitTextBox.Name = "txtReportOutput"
        Me.LimitTextBox.Size = New System.Drawing.Size(130, 23)
        Me.LimitTextBox.TabIndex = 127
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(247, 19)
        Me.InfoLabel.Name = "Label3"
        Me.InfoLabel.Size = New System.Drawing.Size(163, 32)
        Me.InfoLabel.TabIndex = 129
        Me.InfoLabel.Text = "Nomor Biling"
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Controls.Add(Me.HintLabel)
        Me.OptionsGroup.Controls.Add(Me.LimitTextBox)
        Me.OptionsGroup.Controls.Add(Me.InfoLabel)
        Me.OptionsGroup.Controls.Add(Me.ScaleTextBox)
        Me.OptionsGroup.ForeColor = System.Drawing.Color.Aqua
        Me.OptionsGroup.Location = New System.Drawing.Point(795, 25)
        Me.OptionsGroup.Name = "GroupBox3"
        Me.OptionsGroup.Size = New System.Drawing.Size(557, 58)
        Me.OptionsGroup.TabIndex = 130
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Report Trial"
        '
        'HintLabel
        '
        Me.HintLabel.Location = New System.Drawing.Point(17, 19)
        Me.HintLabel.Name = "Label12"
        Me.HintLabel.Size = New System.Drawing.Size(160, 32)
        Me.HintLabel.TabIndex = 130
        Me.HintLabel.Text = "Nomor Register"
        '
        'MainView
        '
        Me.MainView.UnsupportedFlagSetting(False)
        Me.MainView.BackgroundCalculation = False
        Me.MainView.SetUserData(Nothing)
        Me.MainView.UnsupportedMode = False
        Me.MainView.DefaultEnabled = True
        Me.MainView.SetFontBold(False)
        Me.MainView.SetFontName("FONT_NAME")
        Me.MainView.SetFontSize(12)
        Me.MainView.SetUnderline(False)
        Me.MainView.FormulaBar = Nothing
        Me.MainView.NoOpLevel(0)
        Me.MainView.PrintRepeatRows(0)
        Me.MainView.NoOpCount(0)
        Me.MainView.NoOpCount2(30)
        Me.MainView.ZoomLevel = 0
        Me.MainView.Location = New System.Drawing.Point(0, 89)
        Me.MainView.ColumnLimit = 12
        Me.MainView.RowLimit(1000)
        Me.MainView.WorkbookModified(False)
        Me.MainView.DefaultAlignment(ViewMode.Normal)
        Me.MainView.Name = "txtCriteria1"
        Me.MainView.PrintArea("")
        Me.MainView.PrintScale(0.0R)
        Me.MainView.NoOpSetting(False)
        Me.MainView.UnsupportedFactor(0.0R)
        Me.MainView.UnsupportedScale(0.0R)
        Me.MainView.UnsupportedFlagSetting2(False)
        Me.MainView.FitToWidth(False)
        Me.MainView.UnsupportedPrintTitles("")
        Me.MainView.UnsupportedState(False)
        Me.MainView.GridlineWidth = 0
        Me.MainView.PrintCopies = 0
        Me.MainView.UnsupportedOption(0)
        Me.MainView.PageSpacing(0)
        Me.MainView.SetPrintReady(True)
        Me.MainView.Size = New System.Drawing.Size(1352, 708)
        Me.MainView.TabIndex = 122
        Me.MainView.SheetTitle(Nothing)
        Me.MainView.NoOpLabel("")
        Me.MainView.NoOpText("")
        Me.MainView.UnsupportedSetting(0)
        Me.MainView.NoOpIndex = 0
        Me.MainView.WorkbookSetState = resources.GetString("txtCriteria1.WorkbookSetState")
        '
        'ExportView
        '
        Me.ExportView.UnsupportedFlagSetting(False)
        Me.ExportView.BackgroundCalculation = False
        Me.ExportView.SetUserData(Nothing)
        Me.ExportView.UnsupportedMode = False
        Me.ExportView.DefaultEnabled = True
        Me.ExportView.SetFontBold(False)
        Me.ExportView.SetFontName("FONT_NAME")
        Me.ExportView.SetFontSize(12)
        Me.ExportView.SetUnderline(False)
        Me.ExportView.FormulaBar = Nothing
        Me.ExportView.NoOpLevel(0)
        Me.ExportView.PrintRepeatRows(0)
        Me.ExportView.NoOpCount(0)
        Me.ExportView.NoOpCount2(30)
        Me.ExportView.ZoomLevel = 0
        Me.ExportView.Location = New System.Drawing.Point(554, 431)
        Me.ExportView.ColumnLimit = 50
        Me.ExportView.RowLimit(1000)
        Me.ExportView.WorkbookModified(False)
        Me.ExportView.DefaultAlignment(ViewMode.Normal)
        Me.ExportView.Name = "txtCriteria2"
        Me.ExportView.PrintArea("")
        Me.ExportView.PrintScale(0.0R)
        Me.ExportView.NoOpSetting(False)
        Me.ExportView.UnsupportedFactor(0.0R)
        Me.ExportView.UnsupportedScale(0.0R)
        Me.ExportView.UnsupportedFlagSetting2(False)
        Me.ExportView.FitToWidth(False)
        Me.ExportView.UnsupportedPrintTitles("")
        Me.ExportView.UnsupportedState(False)
        Me.ExportView.GridlineWidth = 0
        Me.ExportView.PrintCopies = 0
        Me.ExportView.UnsupportedOption(0)
        Me.ExportView.PageSpacing(0)
        Me.ExportView.SetPrintReady(False)
        Me.ExportView.Size = New System.Drawing.Size(737, 168)
        Me.ExportView.TabIndex = 121
        Me.ExportView.SheetTitle(Nothing)
        Me.ExportView.NoOpLabel("")
        Me.ExportView.NoOpText("")
        Me.ExportView.UnsupportedSetting(0)
        Me.ExportView.NoOpIndex = 0
        Me.ExportView.WorkbookSetState = resources.GetString("txtCriteria2.WorkbookSetState")
        '
        'DetailView
        '
        Me.DetailView.UnsupportedFlagSetting(False)
        Me.DetailView.BackgroundCalculation = False
        Me.DetailView.SetUserData(Nothing)
        Me.DetailView.UnsupportedMode = False
        Me.DetailView.DefaultEnabled = True
        Me.DetailView.SetFontBold(False)
        Me.DetailView.SetFontName("FONT_NAME")
        Me.DetailView.SetFontSize(12)
        Me.DetailView.SetUnderline(False)
        Me.DetailView.FormulaBar = Nothing
        Me.DetailView.NoOpLevel(0)
        Me.DetailView.PrintRepeatRows(0)
        Me.DetailView.NoOpCount(0)
        Me.DetailView.NoOpCount2(30)
        Me.DetailView.ZoomLevel = 0
        Me.DetailView.Location = New System.Drawing.Point(495, 118)
        Me.DetailView.ColumnLimit = 50
        Me.DetailView.RowLimit(1000)
        Me.DetailView.WorkbookModified(False)
        Me.DetailView.DefaultAlignment(ViewMode.Normal)
        Me.DetailView.Name = "txtCriteria3"
        Me.DetailView.PrintArea("")
        Me.DetailView.PrintScale(0.0R)
        Me.DetailView.NoOpSetting(False)
        Me.DetailView.UnsupportedFactor(0.0R)
        Me.DetailView.UnsupportedScale(0.0R)
        Me.DetailView.UnsupportedFlagSetting2(False)
        Me.DetailView.FitToWidth(False)
        Me.DetailView.UnsupportedPrintTitles("")
        Me.DetailView.UnsupportedState(False)
        Me.DetailView.GridlineWidth = 0
        Me.DetailView.PrintCopies = 0
        Me.DetailView.UnsupportedOption(0)
        Me.DetailView.PageSpacing(0)
        Me.DetailView.SetPrintReady(False)
        Me.DetailView.Size = New System.Drawing.Size(774, 307)
        Me.DetailView.TabIndex = 120
        Me.DetailView.SheetTitle(Nothing)
        Me.DetailView.NoOpLabel("")
        Me.DetailView.NoOpText("")
        Me.DetailView.UnsupportedSetting(0)
        Me.DetailView.NoOpIndex = 0
        Me.DetailView.WorkbookSetState = resources.GetString("txtCriteria3.WorkbookSetState")
        '
        'SecondaryView
        '
        Me.SecondaryView.UnsupportedFlagSetting(False)
        Me.SecondaryView.BackgroundCalculation = False
        Me.SecondaryView.SetUserData(Nothing)
        Me.SecondaryView.UnsupportedMode = False
        Me.SecondaryView.DefaultEnabled = True
        Me.SecondaryView.SetFontBold(False)
        Me.SecondaryView.SetFontName("FONT_NAME")
        Me.SecondaryView.SetFontSize(12)
        Me.SecondaryView.SetUnderline(False)
        Me.SecondaryView.FormulaBar = Nothing
        Me.SecondaryView.NoOpLevel(0)
        Me.SecondaryView.PrintRepeatRows(0)
        Me.SecondaryView.NoOpCount(0)
        Me.SecondaryView.NoOpCount2(30)
        Me.SecondaryView.ZoomLevel = 0
        Me.SecondaryView.Location = New System.Drawing.Point(291, 232)
        Me.SecondaryView.ColumnLimit = 50
        Me.SecondaryView.RowLimit(1000)
        Me.SecondaryView.WorkbookModified(False)
        Me.SecondaryView.DefaultAlignment(ViewMode.Normal)
        Me.SecondaryView.Name = "txtData4"
        Me.SecondaryView.PrintArea("")
        Me.SecondaryView.PrintScale(0.0R)
        Me.SecondaryView.NoOpSetting(False)
        Me.SecondaryView.UnsupportedFactor(0.0R)
        Me.SecondaryView.UnsupportedScale(0.0R)
        Me.SecondaryView.UnsupportedFlagSetting2(False)
        Me.SecondaryView.FitToWidth(False)
        Me.SecondaryView.UnsupportedPrintTitles("")
        Me.SecondaryView.UnsupportedState(False)
        Me.SecondaryView.GridlineWidth = 0
        Me.SecondaryView.PrintCopies = 0
        Me.SecondaryView.UnsupportedOption(0)
        Me.SecondaryView.PageSpacing(0)
        Me.SecondaryView.SetPrintReady(False)
        Me.SecondaryView.Size = New System.Drawing.Size(684, 220)
        Me.SecondaryView.TabIndex = 119
        Me.SecondaryView.SheetTitle(Nothing)
        Me.SecondaryView.NoOpLabel("")
        Me.SecondaryView.NoOpText("")
        Me.SecondaryView.UnsupportedSetting(0)
        Me.SecondaryView.NoOpIndex = 0
        Me.SecondaryView.WorkbookSetState = resources.GetString("txtData4.WorkbookSetState")
        '
        'PrimaryView
        '
        Me.PrimaryView.UnsupportedFlagSetting(False)
        Me.PrimaryView.BackgroundCalculation = False
        Me.PrimaryView.SetUserData(Nothing)
        Me.PrimaryView.UnsupportedMode = False
        Me.PrimaryView.DefaultEnabled = True
        Me.PrimaryView.SetFontBold(False)
        Me.PrimaryView.SetFontName("FONT_NAME")
        Me.PrimaryView.SetFontSize(12)
        Me.PrimaryView.SetUnderline(False)
        Me.PrimaryView.FormulaBar = Nothing
        Me.PrimaryView.NoOpLevel(0)
        Me.PrimaryView.PrintRepeatRows(0)
        Me.PrimaryView.NoOpCount(0)
        Me.PrimaryView.NoOpCount2(30)
        Me.PrimaryView.ZoomLevel = 0
        Me.PrimaryView.Location = New System.Drawing.Point(12, 148)
        Me.PrimaryView.ColumnLimit = 6
        Me.PrimaryView.RowLimit(30)
        Me.PrimaryView.WorkbookModified(False)
        Me.PrimaryView.DefaultAlignment(ViewMode.Normal)
        Me.PrimaryView.Name = "txtData1"
        Me.PrimaryView.PrintArea("")
        Me.PrimaryView.PrintScale(0.0R)
        Me.PrimaryView.NoOpSetting(False)
        Me.PrimaryView.UnsupportedFactor(0.0R)
        Me.PrimaryView.UnsupportedScale(0.0R)
        Me.PrimaryView.UnsupportedFlagSetting2(False)
        Me.PrimaryView.FitToWidth(False)
        Me.PrimaryView.UnsupportedPrintTitles("")
        Me.PrimaryView.UnsupportedState(False)
        Me.PrimaryView.GridlineWidth = 0
        Me.PrimaryView.PrintCopies = 0
        Me.PrimaryView.UnsupportedOption(0)
        Me.PrimaryView.PageSpacing(0)
        Me.PrimaryView.SetPrintReady(False)
        Me.PrimaryView.Size = New System.Drawing.Size(684, 223)
        Me.PrimaryView.TabIndex = 91
        Me.PrimaryView.SheetTitle(Nothing)
        Me.PrimaryView.NoOpLabel("")
        Me.PrimaryView.NoOpText("")
        Me.PrimaryView.UnsupportedSetting(0)
        Me.PrimaryView.NoOpIndex = 0
        Me.PrimaryView.WorkbookSetState = resources.GetString("txtData1.WorkbookSetState")
        '
        'MainForm9
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1479, 822)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.IdTextBox)
        Me.Controls.Add(Me.MainView)
        Me.Controls.Add(Me.ExportView)
        Me.Controls.Add(Me.DetailView)
        Me.Controls.Add(Me.SecondaryView)
        Me.Controls.Add(Me.RunButton)
        Me.Controls.Add(Me.PrimaryView)
        Me.Controls.Add(Me.MainMenu)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.PrintButton)
        Me.ForeColor = System.Drawing.Color.Aqua
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "MainForm9"
        Me.Text = "━ Business Cyvidor ━ ▧_MODUL_POSTING_SPB_LIFO_PRO"
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
