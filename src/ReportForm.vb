Imports SpreadsheetGear

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class ReportForm
    Inherits System.Windows.Forms.Form

    ' Singleton support
    Private Shared _sharedInstance As ReportForm
    ''' <summary>
    ''' True only while GetInstance runs New, so the constructor takes the shared slot without the
    ''' entry-point check.
    ''' </summary>
    Private Shared _isCreatingInstance As Boolean  ' support legacy forms
    ''' <summary>
    ''' Owns the Resizer component built in InitializeComponent.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    Public WithEvents CloseButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Shadows hides the inherited Form.HelpButton property, so inside this class the name refers
    ''' to this button.
    ''' </summary>
    Public Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Public WithEvents PrintButton As System.Windows.Forms.Button
    Public WithEvents ZoomButton As System.Windows.Forms.Button
    Public WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FormulaEditor As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents ZoomSelector As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' InitializeComponent attaches FormulaEditor to this view as its FormulaBar.
    ''' </summary>
    Friend WithEvents WorkbookView As PrintableWorkbookView
    Friend WithEvents EntryBox As System.Windows.Forms.TextBox
    Friend WithEvents Resizer As LarcomAndYoung.Windows.Forms.ReSize
    Private _printController As ControlLayoutRecorder = New ControlLayoutRecorder()
    Private _disposed As Boolean = False

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The form becomes a child window of the application host. CType throws
        ' InvalidCastException if the host object is not a Form.
        MdiParent = CType(AppHost.GetInstance(), System.Windows.Forms.Form)
        ' This runs only when no shared instance exists or while GetInstance is constructing. The
        ' non-short-circuit Or evaluates both operands, which is harmless here because both are
        ' plain fields.
        If _sharedInstance Is Nothing Or _isCreatingInstance Then
            ' Inside GetInstance, the flag alone decides registration. A later direct New only
            ' reaches here when the slot is empty.
            If _isCreatingInstance Then
                _sharedInstance = Me
            Else
                Try
                    ' A direct New claims the shared slot only if this form's type declares the
                    ' program entry point. Any exception reading the entry point is swallowed, and
                    ' the form then stays unregistered.
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        _sharedInstance = Me
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
        ' Every construction builds the report, including each replacement created by GetInstance.
        If Not Me.DesignMode Then
            ' Skipped in design mode, so the designer can open the form without building the
            ' report.
            Me.BuildReport(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Returns the same form on repeated calls until that form is disposed or SetInstance replaces
    ''' it.
    ''' </summary>
    Public Shared Function GetInstance() As ReportForm
        ' A closed window has been disposed, so a new form is built rather than returning a dead
        ' one.
        If (_sharedInstance Is Nothing) OrElse (_sharedInstance.IsDisposed) Then
            ' This flag makes the constructor assign itself as the shared instance.
            _isCreatingInstance = True
            _sharedInstance = New ReportForm
            ' Cleared right after construction, so a later direct New goes through the entry-point
            ' check again.
            _isCreatingInstance = False
        End If
        ' Assigning to the function name sets the return value.
        GetInstance = _sharedInstance
    End Function

    ''' <summary>
    ''' The previous instance is not disposed here. Passing Nothing makes the next GetInstance
    ''' create a new form.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal Value As ReportForm)
        ' Any form passed here, including one not built through GetInstance, is returned by later
        ' GetInstance calls while it stays undisposed.
        _sharedInstance = Value
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportForm))
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ZoomButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.FormulaEditor = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.ZoomSelector = New System.Windows.Forms.NumericUpDown()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NinthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EleventhMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EntryBox = New System.Windows.Forms.TextBox()
        Me.Resizer = New LarcomAndYoung.Windows.Forms.ReSize(Me._components)
        Me.WorkbookView = New PrintableWorkbookView()
        CType(Me.ZoomSelector, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CloseButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Location = New System.Drawing.Point(1054, 22)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CloseButton.Name = StringTable.GetString(1771112722)
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(97, 23)
        Me.CloseButton.TabIndex = 8
        Me.CloseButton.Text = StringTable.GetString(1771098969)
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'HelpButton
        '
        Me.HelpButton.BackColor = System.Drawing.Color.White
        Me.HelpButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HelpButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpButton.Location = New System.Drawing.Point(733, 22)
        Me.HelpButton.Margin = New System.Windows.Forms.Padding(2)
        Me.HelpButton.Name = StringTable.GetString(1771126139)
        Me.HelpButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton.Size = New System.Drawing.Size(127, 23)
        Me.HelpButton.TabIndex = 1
        Me.HelpButton.Text = StringTable.GetString(1771047140)
        Me.HelpButton.UseVisualStyleBackColor = False
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.Color.White
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PrintButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Location = New System.Drawing.Point(917, 22)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(2)
        Me.PrintButton.Name = StringTable.GetString(1771170108)
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(133, 23)
        Me.PrintButton.TabIndex = 3
        Me.PrintButton.Text = StringTable.GetString(1771047117)
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'ZoomButton
        '
        Me.ZoomButton.BackColor = System.Drawing.Color.White
        Me.ZoomButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ZoomButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ZoomButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZoomButton.Location = New System.Drawing.Point(864, 22)
        Me.ZoomButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ZoomButton.Name = StringTable.GetString(1771170444)
        Me.ZoomButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZoomButton.Size = New System.Drawing.Size(49, 23)
        Me.ZoomButton.TabIndex = 2
        Me.ZoomButton.Text = StringTable.GetString(1771124777)
        Me.ZoomButton.UseVisualStyleBackColor = False
        '
        'EditButton
        '
        Me.EditButton.BackColor = System.Drawing.Color.White
        Me.EditButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.EditButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.EditButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EditButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EditButton.Location = New System.Drawing.Point(657, 22)
        Me.EditButton.Margin = New System.Windows.Forms.Padding(2)
        Me.EditButton.Name = StringTable.GetString(1771120670)
        Me.EditButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EditButton.Size = New System.Drawing.Size(72, 23)
        Me.EditButton.TabIndex = 0
        Me.EditButton.Text = StringTable.GetString(1771098679)
        Me.EditButton.UseVisualStyleBackColor = False
        '
        'OpenDialog
        '
        Me.OpenDialog.FileName = StringTable.GetString(1771111481)
        '
        'FormulaEditor
        '
        Me.FormulaEditor.Location = New System.Drawing.Point(119, 24)
        Me.FormulaEditor.Margin = New System.Windows.Forms.Padding(0)
        Me.FormulaEditor.MaximumSize = New System.Drawing.Size(850, 40)
        Me.FormulaEditor.MinimumSize = New System.Drawing.Size(25, 25)
        Me.FormulaEditor.Name = StringTable.GetString(1771168385)
        Me.FormulaEditor.Size = New System.Drawing.Size(536, 27)
        Me.FormulaEditor.TabIndex = 13
        Me.FormulaEditor.TabStop = False
        '
        'ZoomSelector
        '
        Me.ZoomSelector.AutoSize = True
        Me.ZoomSelector.BackColor = System.Drawing.Color.Honeydew
        Me.ZoomSelector.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomSelector.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.ZoomSelector.Location = New System.Drawing.Point(61, 25)
        Me.ZoomSelector.Margin = New System.Windows.Forms.Padding(2)
        Me.ZoomSelector.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.ZoomSelector.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.ZoomSelector.Name = StringTable.GetString(1771111634)
        Me.ZoomSelector.Size = New System.Drawing.Size(49, 21)
        Me.ZoomSelector.TabIndex = 15
        Me.ZoomSelector.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'MenuStrip
        '
        Me.MenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.TenthMenuItem, Me.EleventhMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = StringTable.GetString(1771169106)
        Me.MenuStrip.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip.Size = New System.Drawing.Size(1155, 24)
        Me.MenuStrip.TabIndex = 18
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenMenuItem, Me.ExitMenuItem})
        Me.FileMenu.Name = StringTable.GetString(1771169422)
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Text = StringTable.GetString(1771113070)
        '
        'OpenMenuItem
        '
        Me.OpenMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveMenuItem, Me.FourthMenuItem})
        Me.OpenMenuItem.Name = StringTable.GetString(1771118664)
        Me.OpenMenuItem.Size = New System.Drawing.Size(99, 22)
        Me.OpenMenuItem.Text = StringTable.GetString(1771118681)
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = StringTable.GetString(1771102170)
        Me.SaveMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.SaveMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.SaveMenuItem.Text = StringTable.GetString(1771118681)
        '
        'FourthMenuItem
        '
        Me.FourthMenuItem.Name = StringTable.GetString(1771101996)
        Me.FourthMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.FourthMenuItem.Text = StringTable.GetString(1771102012)
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = StringTable.GetString(1771113053)
        Me.ExitMenuItem.Size = New System.Drawing.Size(99, 22)
        Me.ExitMenuItem.Text = StringTable.GetString(1771113390)
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.CopyMenuItem, Me.NinthMenuItem})
        Me.EditMenu.Name = StringTable.GetString(1771169333)
        Me.EditMenu.Size = New System.Drawing.Size(39, 20)
        Me.EditMenu.Text = StringTable.GetString(1771169294)
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Name = StringTable.GetString(1771169306)
        Me.CutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CutMenuItem.Text = StringTable.GetString(1771169300)
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = StringTable.GetString(1771169377)
        Me.CopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CopyMenuItem.Text = StringTable.GetString(1771169402)
        '
        'NinthMenuItem
        '
        Me.NinthMenuItem.Name = StringTable.GetString(1771169398)
        Me.NinthMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.NinthMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.NinthMenuItem.Text = StringTable.GetString(1771169346)
        '
        'TenthMenuItem
        '
        Me.TenthMenuItem.Name = StringTable.GetString(1771118644)
        Me.TenthMenuItem.Size = New System.Drawing.Size(175, 20)
        Me.TenthMenuItem.Text = StringTable.GetString(1771047122)
        '
        'EleventhMenuItem
        '
        Me.EleventhMenuItem.Name = StringTable.GetString(1771168041)
        Me.EleventhMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.EleventhMenuItem.Text = StringTable.GetString(1771168038)
        '
        'EntryBox
        '
        Me.EntryBox.BackColor = System.Drawing.Color.Honeydew
        Me.EntryBox.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EntryBox.Location = New System.Drawing.Point(0, 25)
        Me.EntryBox.Margin = New System.Windows.Forms.Padding(2)
        Me.EntryBox.Name = StringTable.GetString(1771175076)
        Me.EntryBox.Size = New System.Drawing.Size(57, 21)
        Me.EntryBox.TabIndex = 19
        Me.EntryBox.Text = StringTable.GetString(1771087021)
        '
        'Resizer
        '
        Me.Resizer.About = Nothing
        Me.Resizer.AutoCenterFormOnLoad = False
        Me.Resizer.Enabled = True
        Me.Resizer.HostContainer = Me
        Me.Resizer.InitialHostContainerHeight = 687.0R
        Me.Resizer.InitialHostContainerWidth = 1155.0R
        Me.Resizer.Tag = Nothing
        '
        'WorkbookView
        '
        Me.WorkbookView.UnsupportedFlagSetting(False)
        Me.WorkbookView.BackgroundCalculation = False
        Me.WorkbookView.SetUserData(Nothing)
        Me.WorkbookView.UnsupportedMode = False
        Me.WorkbookView.DefaultEnabled = True
        Me.WorkbookView.SetFontBold(False)
        Me.WorkbookView.SetFontName(StringTable.GetString(1771175933))
        Me.WorkbookView.SetFontSize(12)
        Me.WorkbookView.SetUnderline(False)
        Me.WorkbookView.FormulaBar = Me.FormulaEditor
        Me.WorkbookView.NoOpLevel(0)
        Me.WorkbookView.PrintRepeatRows(0)
        Me.WorkbookView.NoOpCount(0)
        Me.WorkbookView.NoOpCount2(30)
        Me.WorkbookView.ZoomLevel = 0
        Me.WorkbookView.Location = New System.Drawing.Point(0, 46)
        Me.WorkbookView.Margin = New System.Windows.Forms.Padding(2)
        Me.WorkbookView.ColumnLimit = 50
        Me.WorkbookView.RowLimit(5000)
        Me.WorkbookView.WorkbookModified(False)
        Me.WorkbookView.DefaultAlignment(ViewMode.Normal)
        Me.WorkbookView.Name = StringTable.GetString(1771175883)
        Me.WorkbookView.PrintArea(String.Empty)
        Me.WorkbookView.PrintScale(0.0R)
        Me.WorkbookView.NoOpSetting(False)
        Me.WorkbookView.UnsupportedFactor(0.0R)
        Me.WorkbookView.UnsupportedScale(0.0R)
        Me.WorkbookView.UnsupportedFlagSetting2(False)
        Me.WorkbookView.FitToWidth(False)
        Me.WorkbookView.UnsupportedPrintTitles(String.Empty)
        Me.WorkbookView.UnsupportedState(False)
        Me.WorkbookView.GridlineWidth = 0
        Me.WorkbookView.PrintCopies = 0
        Me.WorkbookView.UnsupportedOption(0)
        Me.WorkbookView.PageSpacing(0)
        Me.WorkbookView.SetPrintReady(False)
        Me.WorkbookView.Size = New System.Drawing.Size(1155, 638)
        Me.WorkbookView.TabIndex = 17
        Me.WorkbookView.SheetTitle(Nothing)
        Me.WorkbookView.NoOpLabel(String.Empty)
        Me.WorkbookView.NoOpText(String.Empty)
        Me.WorkbookView.UnsupportedSetting(0)
        Me.WorkbookView.NoOpIndex = 0
        Me.WorkbookView.WorkbookSetState = resources.GetString(StringTable.GetString(1771175897))
        '
        'ReportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1155, 687)
        Me.Controls.Add(Me.EntryBox)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.WorkbookView)
        Me.Controls.Add(Me.ZoomSelector)
        Me.Controls.Add(Me.FormulaEditor)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.ZoomButton)
        Me.Controls.Add(Me.EditButton)
        Me.Icon = CType(resources.GetObject(StringTable.GetString(1771171177)), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.GetString(1771153939)
        Me.Text = StringTable.GetString(1771046923)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.ZoomSelector, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
