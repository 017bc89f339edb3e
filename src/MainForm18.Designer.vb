<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm18
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Me.disposedValue = False Then
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            Me.disposedValue = True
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm18))
        Me.cmdOwnV = New System.Windows.Forms.Button()
        Me.cmdOwnH = New System.Windows.Forms.Button()
        Me.lblRunPrimeH = New System.Windows.Forms.Label()
        Me.lblRunPrimeV = New System.Windows.Forms.Label()
        Me.lblDecisionsNotComplete = New System.Windows.Forms.Label()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPreferences = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCutFM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCutEM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyEM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPasteEM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FormulaBar1 = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.ReSize1 = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.WSGearShtW = New PrintableWorkbookView()
        Me.mnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOwnV
        '
        Me.cmdOwnV.AutoSize = True
        Me.cmdOwnV.BackColor = System.Drawing.Color.White
        Me.cmdOwnV.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOwnV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOwnV.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOwnV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOwnV.Location = New System.Drawing.Point(680, 21)
        Me.cmdOwnV.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOwnV.Name = StringTable.GetString(1771170444)
        Me.cmdOwnV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOwnV.Size = New System.Drawing.Size(184, 25)
        Me.cmdOwnV.TabIndex = 0
        Me.cmdOwnV.Text = StringTable.GetString(1771057401)
        Me.cmdOwnV.UseVisualStyleBackColor = False
        '
        'cmdOwnH
        '
        Me.cmdOwnH.AutoSize = True
        Me.cmdOwnH.BackColor = System.Drawing.Color.White
        Me.cmdOwnH.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOwnH.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOwnH.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOwnH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOwnH.Location = New System.Drawing.Point(566, 20)
        Me.cmdOwnH.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOwnH.Name = StringTable.GetString(1771120670)
        Me.cmdOwnH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOwnH.Size = New System.Drawing.Size(109, 26)
        Me.cmdOwnH.TabIndex = 1
        Me.cmdOwnH.Text = StringTable.GetString(1771112986)
        Me.cmdOwnH.UseVisualStyleBackColor = False
        '
        'lblRunPrimeH
        '
        Me.lblRunPrimeH.BackColor = System.Drawing.Color.Honeydew
        Me.lblRunPrimeH.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRunPrimeH.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblRunPrimeH.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRunPrimeH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRunPrimeH.Location = New System.Drawing.Point(9, 591)
        Me.lblRunPrimeH.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblRunPrimeH.Name = StringTable.GetString(1771170838)
        Me.lblRunPrimeH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRunPrimeH.Size = New System.Drawing.Size(565, 14)
        Me.lblRunPrimeH.TabIndex = 5
        Me.lblRunPrimeH.Text = StringTable.GetString(1771170838)
        Me.lblRunPrimeH.Visible = False
        '
        'lblRunPrimeV
        '
        Me.lblRunPrimeV.BackColor = System.Drawing.Color.Honeydew
        Me.lblRunPrimeV.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRunPrimeV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblRunPrimeV.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRunPrimeV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRunPrimeV.Location = New System.Drawing.Point(9, 570)
        Me.lblRunPrimeV.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblRunPrimeV.Name = StringTable.GetString(1771171024)
        Me.lblRunPrimeV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRunPrimeV.Size = New System.Drawing.Size(565, 14)
        Me.lblRunPrimeV.TabIndex = 4
        Me.lblRunPrimeV.Text = StringTable.GetString(1771171024)
        '
        'lblDecisionsNotComplete
        '
        Me.lblDecisionsNotComplete.BackColor = System.Drawing.Color.Honeydew
        Me.lblDecisionsNotComplete.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDecisionsNotComplete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDecisionsNotComplete.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDecisionsNotComplete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDecisionsNotComplete.Location = New System.Drawing.Point(9, 549)
        Me.lblDecisionsNotComplete.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDecisionsNotComplete.Name = StringTable.GetString(1771170945)
        Me.lblDecisionsNotComplete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDecisionsNotComplete.Size = New System.Drawing.Size(565, 14)
        Me.lblDecisionsNotComplete.TabIndex = 3
        Me.lblDecisionsNotComplete.Text = StringTable.GetString(1771170945)
        '
        'mnuMain
        '
        Me.mnuMain.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEditMain, Me.mnuWindow, Me.mnuHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = StringTable.GetString(1771169106)
        Me.mnuMain.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.mnuMain.Size = New System.Drawing.Size(1039, 24)
        Me.mnuMain.TabIndex = 7
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPreferences, Me.mnuCutFM, Me.mnuSaveAs})
        Me.mnuFile.Name = StringTable.GetString(1771169422)
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = StringTable.GetString(1771113070)
        '
        'mnuPreferences
        '
        Me.mnuPreferences.Name = StringTable.GetString(1771113082)
        Me.mnuPreferences.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuPreferences.Size = New System.Drawing.Size(159, 22)
        Me.mnuPreferences.Text = StringTable.GetString(1771113034)
        '
        'mnuCutFM
        '
        Me.mnuCutFM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPageSetup, Me.mnuPrintPreview})
        Me.mnuCutFM.Name = StringTable.GetString(1771118664)
        Me.mnuCutFM.Size = New System.Drawing.Size(159, 22)
        Me.mnuCutFM.Text = StringTable.GetString(1771118681)
        '
        'mnuPageSetup
        '
        Me.mnuPageSetup.Name = StringTable.GetString(1771102170)
        Me.mnuPageSetup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuPageSetup.Size = New System.Drawing.Size(140, 22)
        Me.mnuPageSetup.Text = StringTable.GetString(1771118681)
        '
        'mnuPrintPreview
        '
        Me.mnuPrintPreview.Name = StringTable.GetString(1771101996)
        Me.mnuPrintPreview.Size = New System.Drawing.Size(140, 22)
        Me.mnuPrintPreview.Text = StringTable.GetString(1771102012)
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = StringTable.GetString(1771113053)
        Me.mnuSaveAs.Size = New System.Drawing.Size(159, 22)
        Me.mnuSaveAs.Text = StringTable.GetString(1771113390)
        '
        'mnuEditMain
        '
        Me.mnuEditMain.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCutEM, Me.mnuCopyEM, Me.mnuPasteEM})
        Me.mnuEditMain.Name = StringTable.GetString(1771169333)
        Me.mnuEditMain.Size = New System.Drawing.Size(39, 20)
        Me.mnuEditMain.Text = StringTable.GetString(1771169294)
        '
        'mnuCutEM
        '
        Me.mnuCutEM.Name = StringTable.GetString(1771169306)
        Me.mnuCutEM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuCutEM.Size = New System.Drawing.Size(144, 22)
        Me.mnuCutEM.Text = StringTable.GetString(1771169300)
        '
        'mnuCopyEM
        '
        Me.mnuCopyEM.Name = StringTable.GetString(1771169377)
        Me.mnuCopyEM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCopyEM.Size = New System.Drawing.Size(144, 22)
        Me.mnuCopyEM.Text = StringTable.GetString(1771169402)
        '
        'mnuPasteEM
        '
        Me.mnuPasteEM.Name = StringTable.GetString(1771169398)
        Me.mnuPasteEM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuPasteEM.Size = New System.Drawing.Size(144, 22)
        Me.mnuPasteEM.Text = StringTable.GetString(1771169346)
        '
        'mnuWindow
        '
        Me.mnuWindow.Name = StringTable.GetString(1771118644)
        Me.mnuWindow.Size = New System.Drawing.Size(240, 20)
        Me.mnuWindow.Text = StringTable.GetString(1771057347)
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = StringTable.GetString(1771168041)
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = StringTable.GetString(1771168038)
        '
        'FormulaBar1
        '
        Me.FormulaBar1.Location = New System.Drawing.Point(0, 23)
        Me.FormulaBar1.Margin = New System.Windows.Forms.Padding(2)
        Me.FormulaBar1.Name = StringTable.GetString(1771168385)
        Me.FormulaBar1.Size = New System.Drawing.Size(546, 27)
        Me.FormulaBar1.TabIndex = 9
        Me.FormulaBar1.TabStop = False
        '
        'ReSize1
        '
        Me.ReSize1.About = Nothing
        Me.ReSize1.AutoCenterFormOnLoad = False
        Me.ReSize1.Enabled = True
        Me.ReSize1.HostContainer = Me
        Me.ReSize1.InitialHostContainerHeight = 650.0R
        Me.ReSize1.InitialHostContainerWidth = 1039.0R
        Me.ReSize1.Tag = Nothing
        '
        'WSGearShtW
        '
        Me.WSGearShtW.UnsupportedFlagSetting(False)
        Me.WSGearShtW.BackgroundCalculation = False
        Me.WSGearShtW.SetUserData(Nothing)
        Me.WSGearShtW.UnsupportedMode = False
        Me.WSGearShtW.DefaultEnabled = True
        Me.WSGearShtW.SetFontBold(False)
        Me.WSGearShtW.SetFontName(StringTable.GetString(1771175933))
        Me.WSGearShtW.SetFontSize(12)
        Me.WSGearShtW.SetUnderline(False)
        Me.WSGearShtW.FormulaBar = Me.FormulaBar1
        Me.WSGearShtW.NoOpLevel(0)
        Me.WSGearShtW.PrintRepeatRows(0)
        Me.WSGearShtW.NoOpCount(0)
        Me.WSGearShtW.NoOpCount2(30)
        Me.WSGearShtW.ZoomLevel = 0
        Me.WSGearShtW.Location = New System.Drawing.Point(0, 46)
        Me.WSGearShtW.Margin = New System.Windows.Forms.Padding(2)
        Me.WSGearShtW.ColumnLimit = 1
        Me.WSGearShtW.RowLimit(1)
        Me.WSGearShtW.WorkbookModified(False)
        Me.WSGearShtW.DefaultAlignment(ViewMode.Normal)
        Me.WSGearShtW.Name = StringTable.GetString(1771175883)
        Me.WSGearShtW.PrintArea(String.Empty)
        Me.WSGearShtW.PrintScale(0.0R)
        Me.WSGearShtW.NoOpSetting(False)
        Me.WSGearShtW.UnsupportedFactor(0.0R)
        Me.WSGearShtW.UnsupportedScale(0.0R)
        Me.WSGearShtW.UnsupportedFlagSetting2(False)
        Me.WSGearShtW.FitToWidth(False)
        Me.WSGearShtW.UnsupportedPrintTitles(String.Empty)
        Me.WSGearShtW.UnsupportedState(False)
        Me.WSGearShtW.GridlineWidth = 0
        Me.WSGearShtW.PrintCopies = 0
        Me.WSGearShtW.UnsupportedOption(0)
        Me.WSGearShtW.PageSpacing(0)
        Me.WSGearShtW.SetPrintReady(False)
        Me.WSGearShtW.Size = New System.Drawing.Size(1030, 495)
        Me.WSGearShtW.TabIndex = 8
        Me.WSGearShtW.SheetTitle(String.Empty)
        Me.WSGearShtW.NoOpLabel(String.Empty)
        Me.WSGearShtW.NoOpText(String.Empty)
        Me.WSGearShtW.UnsupportedSetting(0)
        Me.WSGearShtW.NoOpIndex = 0
        Me.WSGearShtW.WorkbookSetState = resources.GetString(StringTable.GetString(1771175897))
        '
        'MainForm18
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1039, 650)
        Me.Controls.Add(Me.FormulaBar1)
        Me.Controls.Add(Me.WSGearShtW)
        Me.Controls.Add(Me.cmdOwnV)
        Me.Controls.Add(Me.cmdOwnH)
        Me.Controls.Add(Me.lblRunPrimeH)
        Me.Controls.Add(Me.lblRunPrimeV)
        Me.Controls.Add(Me.lblDecisionsNotComplete)
        Me.Controls.Add(Me.mnuMain)
        Me.Icon = CType(resources.GetObject(StringTable.GetString(1771171177)), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMain
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.GetString(1771057202)
        Me.Text = StringTable.GetString(1771057158)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdOwnV As System.Windows.Forms.Button
    Public WithEvents cmdOwnH As System.Windows.Forms.Button
    Public WithEvents lblRunPrimeH As System.Windows.Forms.Label
    Public WithEvents lblRunPrimeV As System.Windows.Forms.Label
    Public WithEvents lblDecisionsNotComplete As System.Windows.Forms.Label
    Private mnuMain As System.Windows.Forms.MenuStrip
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPreferences As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCutFM As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPageSetup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditMain As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCutEM As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCopyEM As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPasteEM As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WSGearShtW As PrintableWorkbookView
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FormulaBar1 As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents ReSize1 As LarcomAndYoung.Windows.Forms.ReSize
End Class
