Partial Public Class MainForm14
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Friend WithEvents pageCounter As System.Windows.Forms.NumericUpDown
    Friend WithEvents saveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents store As PrintableWorkbookView
    Friend WithEvents addressBox As System.Windows.Forms.TextBox
    Friend WithEvents formulaBar As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents resizer As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents findMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aboutItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents actionButton As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm14))
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me._mainMenu = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.findMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.aboutItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EFD五单列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.GK12结算ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomOutItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pageCounter = New System.Windows.Forms.NumericUpDown()
        Me.saveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.addressBox = New System.Windows.Forms.TextBox()
        Me.formulaBar = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.resizer = New LarcomAndYoung.Windows.Forms.ReSize(Me._components)
        Me.actionButton = New System.Windows.Forms.Button()
        Me.store = New PrintableWorkbookView()
        Me._mainMenu.SuspendLayout()
        CType(Me.pageCounter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenButton
        '
        Me.OpenButton.BackColor = System.Drawing.Color.White
        Me.OpenButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OpenButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OpenButton.Font = New System.Drawing.Font("寒蝉端末体", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpenButton.Location = New System.Drawing.Point(774, 27)
        Me.OpenButton.Margin = New System.Windows.Forms.Padding(2)
        Me.OpenButton.Name = "Pristine"
        Me.OpenButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OpenButton.Size = New System.Drawing.Size(107, 23)
        Me.OpenButton.TabIndex = 1
        Me.OpenButton.Text = "原版（高速）"
        Me.OpenButton.UseVisualStyleBackColor = False
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.Color.White
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SaveButton.Font = New System.Drawing.Font("寒蝉端末体", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton.Location = New System.Drawing.Point(624, 27)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(2)
        Me.SaveButton.Name = "ReInvoice"
        Me.SaveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton.Size = New System.Drawing.Size(146, 23)
        Me.SaveButton.TabIndex = 0
        Me.SaveButton.Text = "重开发票（修改版）"
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CloseButton.Font = New System.Drawing.Font("寒蝉端末体", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Location = New System.Drawing.Point(885, 27)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CloseButton.Name = "Invoice"
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(74, 23)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "出有票"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        '_mainMenu
        '
        Me._mainMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me._mainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.PrintItem, Me.EFD五单列ToolStripMenuItem, Me.CutItem, Me.CopyItem, Me.PasteItem, Me.DeleteItem, Me.ViewMenu, Me.ToolsMenu})
        Me._mainMenu.Location = New System.Drawing.Point(0, 0)
        Me._mainMenu.Name = "MenuStrip1"
        Me._mainMenu.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me._mainMenu.Size = New System.Drawing.Size(1174, 24)
        Me._mainMenu.TabIndex = 8
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewItem, Me.OpenItem, Me.SaveItem, Me.findMenuItem, Me.aboutItem})
        Me.FileMenu.Name = "FileToolStripMenuItem"
        Me.FileMenu.Size = New System.Drawing.Size(39, 20)
        Me.FileMenu.Text = "EFD"
        '
        'NewItem
        '
        Me.NewItem.Name = "EFD制表ToolStripMenuItem"
        Me.NewItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.NewItem.Size = New System.Drawing.Size(207, 22)
        Me.NewItem.Text = "EFD一：洗 制 表"
        '
        'OpenItem
        '
        Me.OpenItem.Name = "EFD打印ToolStripMenuItem"
        Me.OpenItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.OpenItem.Size = New System.Drawing.Size(207, 22)
        Me.OpenItem.Text = "EFD二：打印存根联"
        '
        'SaveItem
        '
        Me.SaveItem.Name = "EFD一存根ToolStripMenuItem"
        Me.SaveItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.SaveItem.Size = New System.Drawing.Size(207, 22)
        Me.SaveItem.Text = "EFD一存根ToolStripMenuItem"
        '
        'findMenuItem
        '
        Me.findMenuItem.Name = "EFD二早洗ToolStripMenuItem"
        Me.findMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.findMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.findMenuItem.Text = "EFD三：早洗 电脑制 表"
        '
        'aboutItem
        '
        Me.aboutItem.Name = "EFD三特洗ToolStripMenuItem"
        Me.aboutItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.aboutItem.Size = New System.Drawing.Size(207, 22)
        Me.aboutItem.Text = "EFD五：特殊客户制 表"
        '
        'PrintItem
        '
        Me.PrintItem.Name = "EFD四出洗ToolStripMenuItem"
        Me.PrintItem.Size = New System.Drawing.Size(161, 20)
        Me.PrintItem.Text = "EFD四打印：出洗 制 表"
        '
        'EFD五单列ToolStripMenuItem
        '
        Me.EFD五单列ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditMenu, Me.UndoItem})
        Me.EFD五单列ToolStripMenuItem.Name = "EFD五单列ToolStripMenuItem"
        Me.EFD五单列ToolStripMenuItem.Size = New System.Drawing.Size(119, 20)
        Me.EFD五单列ToolStripMenuItem.Text = "EFD六：单列制表"
        '
        'EditMenu
        '
        Me.EditMenu.Name = "EFD五ToolStripMenuItem"
        Me.EditMenu.Size = New System.Drawing.Size(161, 22)
        Me.EditMenu.Text = "EFD六制 表"
        '
        'UndoItem
        '
        Me.UndoItem.Name = "EFD五打印是否有票ToolStripMenuItem"
        Me.UndoItem.Size = New System.Drawing.Size(161, 22)
        Me.UndoItem.Text = "EFD六打印是否有票"
        '
        'CutItem
        '
        Me.CutItem.Enabled = False
        Me.CutItem.Name = "HelpToolStripMenuItem"
        Me.CutItem.Size = New System.Drawing.Size(68, 20)
        Me.CutItem.Text = "其他操作"
        '
        'CopyItem
        '
        Me.CopyItem.Enabled = False
        Me.CopyItem.Name = "GK12结算ToolStripMenuItem"
        Me.CopyItem.Size = New System.Drawing.Size(97, 20)
        Me.CopyItem.Text = "GK12宽松结算"
        '
        'PasteItem
        '
        Me.PasteItem.Name = "AboutToolStripMenuItem"
        Me.PasteItem.Size = New System.Drawing.Size(78, 20)
        Me.PasteItem.Text = "客户对账单"
        '
        'DeleteItem
        '
        Me.DeleteItem.Name = "其它ToolStripMenuItem"
        Me.DeleteItem.Size = New System.Drawing.Size(44, 20)
        Me.DeleteItem.Text = "其它"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GK12结算ToolStripMenuItem1, Me.ZoomOutItem})
        Me.ViewMenu.Enabled = False
        Me.ViewMenu.Name = "TA5其它ToolStripMenuItem"
        Me.ViewMenu.Size = New System.Drawing.Size(139, 20)
        Me.ViewMenu.Text = "TA5（七）其它"
        Me.ViewMenu.Visible = False
        '
        'GK12结算ToolStripMenuItem1
        '
        Me.GK12结算ToolStripMenuItem1.Name = "GK12结算ToolStripMenuItem1"
        Me.GK12结算ToolStripMenuItem1.Size = New System.Drawing.Size(121, 22)
        Me.GK12结算ToolStripMenuItem1.Text = "GK12结算"
        '
        'ZoomOutItem
        '
        Me.ZoomOutItem.Name = "EMS12ToolStripMenuItem"
        Me.ZoomOutItem.Size = New System.Drawing.Size(121, 22)
        Me.ZoomOutItem.Text = "EMS12结算"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsItem})
        Me.ToolsMenu.Name = "TA5单列ToolStripMenuItem"
        Me.ToolsMenu.Size = New System.Drawing.Size(87, 20)
        Me.ToolsMenu.Text = "客户对账单N"
        '
        'OptionsItem
        '
        Me.OptionsItem.Name = "客户对帐单NToolStripMenuItem"
        Me.OptionsItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.OptionsItem.Size = New System.Drawing.Size(184, 22)
        Me.OptionsItem.Text = "客户对账单(普通)打印"
        '
        'pageCounter
        '
        Me.pageCounter.AutoSize = True
        Me.pageCounter.BackColor = System.Drawing.Color.Honeydew
        Me.pageCounter.Font = New System.Drawing.Font("寒蝉端末体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pageCounter.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.pageCounter.Location = New System.Drawing.Point(62, 27)
        Me.pageCounter.Margin = New System.Windows.Forms.Padding(2)
        Me.pageCounter.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.pageCounter.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.pageCounter.Name = "NumericUpDown1"
        Me.pageCounter.Size = New System.Drawing.Size(58, 21)
        Me.pageCounter.TabIndex = 9
        Me.pageCounter.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'addressBox
        '
        Me.addressBox.BackColor = System.Drawing.Color.Honeydew
        Me.addressBox.Font = New System.Drawing.Font("寒蝉端末体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.addressBox.Location = New System.Drawing.Point(0, 27)
        Me.addressBox.Margin = New System.Windows.Forms.Padding(2)
        Me.addressBox.Name = "TextBox1"
        Me.addressBox.Size = New System.Drawing.Size(53, 21)
        Me.addressBox.TabIndex = 12
        Me.addressBox.Text = "A1"
        '
        'formulaBar
        '
        Me.formulaBar.Location = New System.Drawing.Point(133, 27)
        Me.formulaBar.Margin = New System.Windows.Forms.Padding(2)
        Me.formulaBar.Name = "FormulaBar1"
        Me.formulaBar.Size = New System.Drawing.Size(487, 27)
        Me.formulaBar.TabIndex = 13
        Me.formulaBar.TabStop = False
        '
        'resizer
        '
        Me.resizer.About = Nothing
        Me.resizer.AutoCenterFormOnLoad = False
        Me.resizer.Enabled = True
        Me.resizer.HostContainer = Me
        Me.resizer.InitialHostContainerHeight = 670.0R
        Me.resizer.InitialHostContainerWidth = 1174.0R
        Me.resizer.Tag = Nothing
        '
        'actionButton
        '
        Me.actionButton.BackColor = System.Drawing.Color.White
        Me.actionButton.Font = New System.Drawing.Font("寒蝉端末体", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.actionButton.Location = New System.Drawing.Point(1003, 27)
        Me.actionButton.Name = "Button1"
        Me.actionButton.Size = New System.Drawing.Size(124, 20)
        Me.actionButton.TabIndex = 14
        Me.actionButton.Text = "批量打印存根联"
        Me.actionButton.UseVisualStyleBackColor = False
        '
        'store
        '
        Me.store.UnsupportedFlagSetting(False)
        Me.store.BackgroundCalculation = False
        Me.store.SetUserData(Nothing)
        Me.store.UnsupportedMode = False
        Me.store.DefaultEnabled = True
        Me.store.SetFontBold(False)
        Me.store.SetFontName("Arial")
        Me.store.SetFontSize(12)
        Me.store.SetUnderline(False)
        Me.store.FormulaBar = Me.formulaBar
        Me.store.NoOpLevel(0)
        Me.store.PrintRepeatRows(0)
        Me.store.NoOpCount(0)
        Me.store.NoOpCount2(30)
        Me.store.ZoomLevel = 0
        Me.store.Location = New System.Drawing.Point(0, 52)
        Me.store.Margin = New System.Windows.Forms.Padding(2)
        Me.store.ColumnLimit = 1
        Me.store.RowLimit(1)
        Me.store.WorkbookModified(False)
        Me.store.DefaultAlignment(ViewMode.Normal)
        Me.store.Name = "WorkbookControl1"
        Me.store.PrintArea(String.Empty)
        Me.store.PrintScale(0.0R)
        Me.store.NoOpSetting(False)
        Me.store.UnsupportedFactor(0.0R)
        Me.store.UnsupportedScale(0.0R)
        Me.store.UnsupportedFlagSetting2(False)
        Me.store.FitToWidth(False)
        Me.store.UnsupportedPrintTitles(String.Empty)
        Me.store.UnsupportedState(False)
        Me.store.GridlineWidth = 0
        Me.store.PrintCopies = 0
        Me.store.UnsupportedOption(0)
        Me.store.PageSpacing(0)
        Me.store.SetPrintReady(False)
        Me.store.Size = New System.Drawing.Size(987, 609)
        Me.store.TabIndex = 11
        Me.store.SheetTitle(String.Empty)
        Me.store.NoOpLabel(String.Empty)
        Me.store.NoOpText(String.Empty)
        Me.store.UnsupportedSetting(0)
        Me.store.NoOpIndex = 0
        Me.store.WorkbookSetState = resources.GetString("WorkbookControl1.WorkbookSetState")
        '
        'MainForm14
        '
        Me.AccessibleDescription = "性瘤--"
        Me.AccessibleName = "USA"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1174, 670)
        Me.Controls.Add(Me.actionButton)
        Me.Controls.Add(Me.formulaBar)
        Me.Controls.Add(Me.addressBox)
        Me.Controls.Add(Me.store)
        Me.Controls.Add(Me.pageCounter)
        Me.Controls.Add(Me.OpenButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me._mainMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me._mainMenu
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "MainForm14"
        Me.Text = "宏远 - 王立"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me._mainMenu.ResumeLayout(False)
        Me._mainMenu.PerformLayout()
        CType(Me.pageCounter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
            _disposed = True
            MyBase.Dispose(disposing)
        End If
    End Sub
End Class
