<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm5
    Inherits System.Windows.Forms.Form

    Private disposedValue As Boolean = False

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm5))
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintDlg = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewCellRangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteCellRangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShellMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FormulaBar = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.txtScale = New System.Windows.Forms.TextBox()
        Me.ZoomUpDown = New System.Windows.Forms.NumericUpDown()
        Me.ResizeHelper = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.WorkbookHost = New PrintableWorkbookView()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.Color.White
        Me.btnPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrint.Location = New System.Drawing.Point(786, 27)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(2)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrint.Size = New System.Drawing.Size(91, 23)
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.Text = "Printscherm"
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.Color.White
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PrintButton.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Location = New System.Drawing.Point(881, 27)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(2)
        Me.PrintButton.Name = "btnExit"
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(72, 23)
        Me.PrintButton.TabIndex = 2
        Me.PrintButton.Text = "Afsluiten"
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrint, Me.PrintPreviewToolStripMenuItem, Me.PrintPreviewPDFToolStripMenuItem, Me.ShellMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1155, 24)
        Me.MenuStrip1.TabIndex = 6
        '
        'mnuPrint
        '
        Me.mnuPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintDlg, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.NewCellRangeToolStripMenuItem, Me.DeleteCellRangeToolStripMenuItem})
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuPrint.Size = New System.Drawing.Size(39, 20)
        Me.mnuPrint.Text = "Afdruk"
        '
        'mnuPrintDlg
        '
        Me.mnuPrintDlg.Name = "mnuPrintDlg"
        Me.mnuPrintDlg.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuPrintDlg.Size = New System.Drawing.Size(194, 22)
        Me.mnuPrintDlg.Text = "Init Afdrukinstellingen"
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CutToolStripMenuItem.Text = "Snijden"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CopyToolStripMenuItem.Text = "Kopi"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.PasteToolStripMenuItem.Text = "Plakken"
        '
        'NewCellRangeToolStripMenuItem
        '
        Me.NewCellRangeToolStripMenuItem.Name = "NewCellRangeToolStripMenuItem"
        Me.NewCellRangeToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.NewCellRangeToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.NewCellRangeToolStripMenuItem.Text = "Nieuwe cellebereik"
        '
        'DeleteCellRangeToolStripMenuItem
        '
        Me.DeleteCellRangeToolStripMenuItem.Name = "DeleteCellRangeToolStripMenuItem"
        Me.DeleteCellRangeToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.DeleteCellRangeToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.DeleteCellRangeToolStripMenuItem.Text = "Verwijder cellebereik"
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(161, 20)
        Me.PrintPreviewToolStripMenuItem.Text = "Afdrukvoorbeelmodus"
        '
        'PrintPreviewPDFToolStripMenuItem
        '
        Me.PrintPreviewPDFToolStripMenuItem.Name = "PrintPreviewPDFToolStripMenuItem"
        Me.PrintPreviewPDFToolStripMenuItem.Size = New System.Drawing.Size(135, 20)
        Me.PrintPreviewPDFToolStripMenuItem.Text = "naar pdf"
        '
        'ShellMenuItem
        '
        Me.ShellMenuItem.Name = "ToolStripMenuItem1"
        Me.ShellMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ShellMenuItem.Text = "Berekenen"
        '
        'FormulaBar
        '
        Me.FormulaBar.Location = New System.Drawing.Point(137, 27)
        Me.FormulaBar.Margin = New System.Windows.Forms.Padding(2)
        Me.FormulaBar.Name = "FormulaBar1"
        Me.FormulaBar.Size = New System.Drawing.Size(645, 27)
        Me.FormulaBar.TabIndex = 7
        Me.FormulaBar.TabStop = False
        '
        'txtScale
        '
        Me.txtScale.BackColor = System.Drawing.Color.Honeydew
        Me.txtScale.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScale.Location = New System.Drawing.Point(0, 27)
        Me.txtScale.Margin = New System.Windows.Forms.Padding(2)
        Me.txtScale.Name = "txtScale"
        Me.txtScale.Size = New System.Drawing.Size(58, 21)
        Me.txtScale.TabIndex = 16
        Me.txtScale.Text = "100"
        '
        'ZoomUpDown
        '
        Me.ZoomUpDown.AutoSize = True
        Me.ZoomUpDown.BackColor = System.Drawing.Color.Honeydew
        Me.ZoomUpDown.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.ZoomUpDown.Location = New System.Drawing.Point(61, 27)
        Me.ZoomUpDown.Margin = New System.Windows.Forms.Padding(2)
        Me.ZoomUpDown.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.ZoomUpDown.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.ZoomUpDown.Name = "towers"
        Me.ZoomUpDown.Size = New System.Drawing.Size(58, 21)
        Me.ZoomUpDown.TabIndex = 15
        Me.ZoomUpDown.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'ResizeHelper
        '
        Me.ResizeHelper.About = Nothing
        Me.ResizeHelper.AutoCenterFormOnLoad = False
        Me.ResizeHelper.Enabled = True
        Me.ResizeHelper.HostContainer = Me
        Me.ResizeHelper.InitialHostContainerHeight = 687.0R
        Me.ResizeHelper.InitialHostContainerWidth = 1155.0R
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
        Me.WorkbookHost.SetFontName("")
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
        Me.WorkbookHost.ColumnLimit = 15
        Me.WorkbookHost.RowLimit(110)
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
        Me.WorkbookHost.Size = New System.Drawing.Size(1257, 600)
        Me.WorkbookHost.TabIndex = 4
        Me.WorkbookHost.SheetTitle(String.Empty)
        Me.WorkbookHost.NoOpLabel(String.Empty)
        Me.WorkbookHost.NoOpText(String.Empty)
        Me.WorkbookHost.UnsupportedSetting(0)
        Me.WorkbookHost.NoOpIndex = 0
        Me.WorkbookHost.WorkbookSetState = resources.GetString("WorkbookView1.WorkbookSetState")
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1155, 687)
        Me.Controls.Add(Me.txtScale)
        Me.Controls.Add(Me.ZoomUpDown)
        Me.Controls.Add(Me.FormulaBar)
        Me.Controls.Add(Me.WorkbookHost)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "Form2"
        Me.Text = "Rapportmodus"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents WorkbookHost As PrintableWorkbookView
    Public WithEvents btnPrint As System.Windows.Forms.Button
    Public WithEvents PrintButton As System.Windows.Forms.Button
    Private MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrintDlg As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ShellMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FormulaBar As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents txtScale As System.Windows.Forms.TextBox
    Friend WithEvents ZoomUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResizeHelper As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents NewCellRangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteCellRangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewPDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
