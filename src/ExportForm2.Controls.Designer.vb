Partial Public NotInheritable Class ExportForm2
    Inherits Form

    Friend WithEvents _moveUpButton As Button
    Friend WithEvents _moveDownButton As Button
    Friend WithEvents _refreshButton As Button
    Friend WithEvents _searchBox As TextBox
    Friend WithEvents _searchLabel As Label
    Friend WithEvents _searchButton As Button
    Friend WithEvents _filterBox As TextBox
    Friend WithEvents _filterLabel As Label
    Friend WithEvents _caseSensitiveCheck As CheckBox
    Friend WithEvents _wholeWordCheck As CheckBox
    Friend WithEvents _widthLabel As Label
    Friend WithEvents _heightLabel As Label
    Friend WithEvents _widthBox As TextBox
    Friend WithEvents _marginLabel As Label
    Friend WithEvents _fontLabel As Label
    Friend WithEvents _fontBox As TextBox
    Friend WithEvents _fontSizeBox As TextBox
    Friend WithEvents _colorBox As TextBox
    Friend WithEvents _backColorBox As TextBox
    Friend WithEvents _borderBox As TextBox
    Friend WithEvents _applyButton As Button
    Friend WithEvents _zoomMenu As ToolStripMenuItem
    Friend WithEvents _printPreviewItem As ToolStripMenuItem
    Friend WithEvents _pageSetupItem As ToolStripMenuItem
    Friend WithEvents _recentMenu As ToolStripMenuItem
    Friend WithEvents _pageLabel As Label
    Friend WithEvents _pageBox As TextBox
    Friend WithEvents _zoomLabel As Label
    Friend WithEvents _zoomCombo As ComboBox
    Friend WithEvents _closeItem As ToolStripMenuItem
    Friend WithEvents _newItem As ToolStripMenuItem
    Friend WithEvents _nameFieldBox As TextBox
    Friend WithEvents _nameFieldLabel As Label
    Friend WithEvents _typeCombo As ComboBox
    Friend WithEvents _typeLabel As Label
    Friend WithEvents Label112 As Label
    Friend WithEvents _keyBox As TextBox
    Friend WithEvents _browseButton As Button
    Friend WithEvents TextBox122 As TextBox
    Friend WithEvents _descriptionLabel As Label
    Friend WithEvents _categoryCombo As ComboBox
    Friend WithEvents _reportItem As ToolStripMenuItem
    Friend WithEvents _titleBox As TextBox
    Friend WithEvents _titleLabel As Label
    Friend WithEvents _okButton As Button
    Friend WithEvents _notesBox As TextBox
    Friend WithEvents _notesLabel As Label
    Friend WithEvents _sheetMenu As ToolStripMenuItem
    Friend WithEvents _tableMenu As ToolStripMenuItem
    Friend WithEvents _previewGroup As GroupBox
    Friend WithEvents _layoutGroup As GroupBox
    Friend WithEvents _styleGroup As GroupBox
    Friend WithEvents _advancedGroup As GroupBox
    Friend WithEvents _searchGroup As GroupBox
    Friend WithEvents _languageCombo As ComboBox
    Friend WithEvents _languageLabel As Label
    Friend WithEvents _userBox As TextBox
    Friend WithEvents _userLabel As Label
    Friend WithEvents _autoSaveCheck As CheckBox
    Friend WithEvents _exportMenu As ToolStripMenuItem
    Friend WithEvents _importMenu As ToolStripMenuItem
    Friend WithEvents _languageMenu As ToolStripMenuItem
    Friend WithEvents _passwordBox As TextBox
    Friend WithEvents _passwordLabel As Label
    Friend WithEvents _serverBox As TextBox
    Friend WithEvents _serverLabel As Label
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents _hostBox As TextBox
    Friend WithEvents AlternateCheckBox As CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents GetTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GetTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents GetTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents GetTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents GetTextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents GetTextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents GetTextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents GetTextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents GetTextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents GetTextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents GetTextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents GetTextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents ExtraTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents SecondModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GetCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GetCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents GetCheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents GetComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents GetComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents GetLabel2 As System.Windows.Forms.Label
    Friend WithEvents GetLabel4 As System.Windows.Forms.Label
    Friend WithEvents GetLabel5 As System.Windows.Forms.Label
    Friend WithEvents GetLabel6 As System.Windows.Forms.Label
    Friend WithEvents ExtraLabel As System.Windows.Forms.Label
    Friend WithEvents GetButton4 As System.Windows.Forms.Button
    Friend WithEvents GetButton6 As System.Windows.Forms.Button
    Friend WithEvents GetMenuItem4 As System.Windows.Forms.ToolStripMenuItem

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Components = New System.ComponentModel.Container()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.GetTextBox1 = New System.Windows.Forms.TextBox()
        Me.GetTextBox2 = New System.Windows.Forms.TextBox()
        Me.GetTextBox3 = New System.Windows.Forms.TextBox()
        Me.GetTextBox4 = New System.Windows.Forms.TextBox()
        Me.GetTextBox5 = New System.Windows.Forms.TextBox()
        Me.GetTextBox7 = New System.Windows.Forms.TextBox()
        Me.GetTextBox10 = New System.Windows.Forms.TextBox()
        Me.GetTextBox11 = New System.Windows.Forms.TextBox()
        Me.GetTextBox13 = New System.Windows.Forms.TextBox()
        Me.GetTextBox15 = New System.Windows.Forms.TextBox()
        Me.GetTextBox16 = New System.Windows.Forms.TextBox()
        Me.GetTextBox17 = New System.Windows.Forms.TextBox()
        Me.ExtraTextBox = New System.Windows.Forms.TextBox()
        Me.TitleTextBox = New System.Windows.Forms.TextBox()
        Me.PathTextBox = New System.Windows.Forms.TextBox()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me._descriptionBox = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.SecondModeCheckBox = New System.Windows.Forms.CheckBox()
        Me.GetCheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GetCheckBox2 = New System.Windows.Forms.CheckBox()
        Me.GetCheckBox4 = New System.Windows.Forms.CheckBox()
        Me.ReplaceCheckBox = New System.Windows.Forms.CheckBox()
        Me.FlagCheckBox = New System.Windows.Forms.CheckBox()
        Me._enableCheck = New System.Windows.Forms.CheckBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.GetComboBox3 = New System.Windows.Forms.ComboBox()
        Me.GetComboBox4 = New System.Windows.Forms.ComboBox()
        Me.GetLabel2 = New System.Windows.Forms.Label()
        Me.GetLabel4 = New System.Windows.Forms.Label()
        Me.GetLabel5 = New System.Windows.Forms.Label()
        Me.GetLabel6 = New System.Windows.Forms.Label()
        Me.ExtraLabel = New System.Windows.Forms.Label()
        Me.ResultLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me._pathLabel = New System.Windows.Forms.Label()
        Me.GetButton4 = New System.Windows.Forms.Button()
        Me.GetButton6 = New System.Windows.Forms.Button()
        Me._browseButton = New System.Windows.Forms.Button()
        Me._refreshButton = New System.Windows.Forms.Button()
        Me._applyButton = New System.Windows.Forms.Button()
        Me._okButton = New System.Windows.Forms.Button()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me._ribbon = New PrintableWorkbookView()
        Me.FormulaEditor = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me._mainMenu = New System.Windows.Forms.MenuStrip()
        Me._fileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._editMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._toolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._openItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._saveItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._printItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._importMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._reportItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._exitItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._copyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._pasteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToggleMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me._mainMenu.SuspendLayout()
        Me.SuspendLayout()
        Me._mainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._fileMenu, Me._editMenu, Me._toolsMenu})
        Me._fileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._openItem, Me._saveItem, Me._printItem, Me._importMenu, Me._reportItem, Me._exitItem})
        Me._editMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._copyItem, Me._pasteItem})
        Me._toolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FirstMenuItem, Me.ThirdMenuItem, Me.ToggleMenuItem, Me.GetMenuItem4})
        Me._fileMenu.Name = "_fileMenu"
        Me._fileMenu.Text = "_fileMenu"
        Me._editMenu.Name = "_editMenu"
        Me._editMenu.Text = "_editMenu"
        Me._toolsMenu.Name = "_toolsMenu"
        Me._toolsMenu.Text = "_toolsMenu"
        Me._openItem.Name = "_openItem"
        Me._openItem.Text = "_openItem"
        Me._saveItem.Name = "_saveItem"
        Me._saveItem.Text = "_saveItem"
        Me._printItem.Name = "_printItem"
        Me._printItem.Text = "_printItem"
        Me._importMenu.Name = "_importMenu"
        Me._importMenu.Text = "_importMenu"
        Me._reportItem.Name = "_reportItem"
        Me._reportItem.Text = "_reportItem"
        Me._exitItem.Name = "_exitItem"
        Me._exitItem.Text = "_exitItem"
        Me._copyItem.Name = "_copyItem"
        Me._copyItem.Text = "_copyItem"
        Me._pasteItem.Name = "_pasteItem"
        Me._pasteItem.Text = "_pasteItem"
        Me.FirstMenuItem.Name = "FirstMenuItem"
        Me.FirstMenuItem.Text = "FirstMenuItem"
        Me.ThirdMenuItem.Name = "ThirdMenuItem"
        Me.ThirdMenuItem.Text = "ThirdMenuItem"
        Me.ToggleMenuItem.Name = "ToggleMenuItem"
        Me.ToggleMenuItem.Text = "ToggleMenuItem"
        Me.GetMenuItem4.Name = "GetMenuItem4"
        Me.GetMenuItem4.Text = "GetMenuItem4"
        Me._mainMenu.Name = "_mainMenu"
        Me.TextBox1.Location = New System.Drawing.Point(10, 30)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Text = "TextBox1"
        Me.TextBox2.Location = New System.Drawing.Point(150, 30)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Text = "TextBox2"
        Me.TextBox3.Location = New System.Drawing.Point(290, 30)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Text = "TextBox3"
        Me.TextBox4.Location = New System.Drawing.Point(430, 30)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Text = "TextBox4"
        Me.TextBox5.Location = New System.Drawing.Point(10, 56)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Text = "TextBox5"
        Me.TextBox6.Location = New System.Drawing.Point(150, 56)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Text = "TextBox6"
        Me.TextBox7.Location = New System.Drawing.Point(290, 56)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Text = "TextBox7"
        Me.TextBox8.Location = New System.Drawing.Point(430, 56)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Text = "TextBox8"
        Me.TextBox12.Location = New System.Drawing.Point(10, 82)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Text = "TextBox12"
        Me.GetTextBox1.Location = New System.Drawing.Point(150, 82)
        Me.GetTextBox1.Name = "GetTextBox1"
        Me.GetTextBox1.Text = "GetTextBox1"
        Me.GetTextBox2.Location = New System.Drawing.Point(290, 82)
        Me.GetTextBox2.Name = "GetTextBox2"
        Me.GetTextBox2.Text = "GetTextBox2"
        Me.GetTextBox3.Location = New System.Drawing.Point(430, 82)
        Me.GetTextBox3.Name = "GetTextBox3"
        Me.GetTextBox3.Text = "GetTextBox3"
        Me.GetTextBox4.Location = New System.Drawing.Point(10, 108)
        Me.GetTextBox4.Name = "GetTextBox4"
        Me.GetTextBox4.Text = "GetTextBox4"
        Me.GetTextBox5.Location = New System.Drawing.Point(150, 108)
        Me.GetTextBox5.Name = "GetTextBox5"
        Me.GetTextBox5.Text = "GetTextBox5"
        Me.GetTextBox7.Location = New System.Drawing.Point(290, 108)
        Me.GetTextBox7.Name = "GetTextBox7"
        Me.GetTextBox7.Text = "GetTextBox7"
        Me.GetTextBox10.Location = New System.Drawing.Point(430, 108)
        Me.GetTextBox10.Name = "GetTextBox10"
        Me.GetTextBox10.Text = "GetTextBox10"
        Me.GetTextBox11.Location = New System.Drawing.Point(10, 134)
        Me.GetTextBox11.Name = "GetTextBox11"
        Me.GetTextBox11.Text = "GetTextBox11"
        Me.GetTextBox13.Location = New System.Drawing.Point(150, 134)
        Me.GetTextBox13.Name = "GetTextBox13"
        Me.GetTextBox13.Text = "GetTextBox13"
        Me.GetTextBox15.Location = New System.Drawing.Point(290, 134)
        Me.GetTextBox15.Name = "GetTextBox15"
        Me.GetTextBox15.Text = "GetTextBox15"
        Me.GetTextBox16.Location = New System.Drawing.Point(430, 134)
        Me.GetTextBox16.Name = "GetTextBox16"
        Me.GetTextBox16.Text = "GetTextBox16"
        Me.GetTextBox17.Location = New System.Drawing.Point(10, 160)
        Me.GetTextBox17.Name = "GetTextBox17"
        Me.GetTextBox17.Text = "GetTextBox17"
        Me.ExtraTextBox.Location = New System.Drawing.Point(150, 160)
        Me.ExtraTextBox.Name = "ExtraTextBox"
        Me.ExtraTextBox.Text = "ExtraTextBox"
        Me.TitleTextBox.Location = New System.Drawing.Point(290, 160)
        Me.TitleTextBox.Name = "TitleTextBox"
        Me.TitleTextBox.Text = "TitleTextBox"
        Me.PathTextBox.Location = New System.Drawing.Point(430, 160)
        Me.PathTextBox.Name = "PathTextBox"
        Me.PathTextBox.Text = "PathTextBox"
        Me.NameTextBox.Location = New System.Drawing.Point(10, 186)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Text = "NameTextBox"
        Me._descriptionBox.Location = New System.Drawing.Point(150, 186)
        Me._descriptionBox.Name = "_descriptionBox"
        Me._descriptionBox.Text = "_descriptionBox"
        Me.CheckBox1.Location = New System.Drawing.Point(290, 186)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Text = "CheckBox1"
        Me.CheckBox2.Location = New System.Drawing.Point(430, 186)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Text = "CheckBox2"
        Me.CheckBox3.Location = New System.Drawing.Point(10, 212)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Text = "CheckBox3"
        Me.CheckBox4.Location = New System.Drawing.Point(150, 212)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Text = "CheckBox4"
        Me.CheckBox5.Location = New System.Drawing.Point(290, 212)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Text = "CheckBox5"
        Me.CheckBox6.Location = New System.Drawing.Point(430, 212)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Text = "CheckBox6"
        Me.SecondModeCheckBox.Location = New System.Drawing.Point(10, 238)
        Me.SecondModeCheckBox.Name = "SecondModeCheckBox"
        Me.SecondModeCheckBox.Text = "SecondModeCheckBox"
        Me.GetCheckBox1.Location = New System.Drawing.Point(150, 238)
        Me.GetCheckBox1.Name = "GetCheckBox1"
        Me.GetCheckBox1.Text = "GetCheckBox1"
        Me.GetCheckBox2.Location = New System.Drawing.Point(290, 238)
        Me.GetCheckBox2.Name = "GetCheckBox2"
        Me.GetCheckBox2.Text = "GetCheckBox2"
        Me.GetCheckBox4.Location = New System.Drawing.Point(430, 238)
        Me.GetCheckBox4.Name = "GetCheckBox4"
        Me.GetCheckBox4.Text = "GetCheckBox4"
        Me.ReplaceCheckBox.Location = New System.Drawing.Point(10, 264)
        Me.ReplaceCheckBox.Name = "ReplaceCheckBox"
        Me.ReplaceCheckBox.Text = "ReplaceCheckBox"
        Me.FlagCheckBox.Location = New System.Drawing.Point(150, 264)
        Me.FlagCheckBox.Name = "FlagCheckBox"
        Me.FlagCheckBox.Text = "FlagCheckBox"
        Me._enableCheck.Location = New System.Drawing.Point(290, 264)
        Me._enableCheck.Name = "_enableCheck"
        Me._enableCheck.Text = "_enableCheck"
        Me.ComboBox1.Location = New System.Drawing.Point(430, 264)
        Me.ComboBox1.Name = "ComboBox1"
        Me.GetComboBox3.Location = New System.Drawing.Point(10, 290)
        Me.GetComboBox3.Name = "GetComboBox3"
        Me.GetComboBox4.Location = New System.Drawing.Point(150, 290)
        Me.GetComboBox4.Name = "GetComboBox4"
        Me.GetLabel2.Location = New System.Drawing.Point(290, 290)
        Me.GetLabel2.Name = "GetLabel2"
        Me.GetLabel2.Text = "GetLabel2"
        Me.GetLabel4.Location = New System.Drawing.Point(430, 290)
        Me.GetLabel4.Name = "GetLabel4"
        Me.GetLabel4.Text = "GetLabel4"
        Me.GetLabel5.Location = New System.Drawing.Point(10, 316)
        Me.GetLabel5.Name = "GetLabel5"
        Me.GetLabel5.Text = "GetLabel5"
        Me.GetLabel6.Location = New System.Drawing.Point(150, 316)
        Me.GetLabel6.Name = "GetLabel6"
        Me.GetLabel6.Text = "GetLabel6"
        Me.ExtraLabel.Location = New System.Drawing.Point(290, 316)
        Me.ExtraLabel.Name = "ExtraLabel"
        Me.ExtraLabel.Text = "ExtraLabel"
        Me.ResultLabel.Location = New System.Drawing.Point(430, 316)
        Me.ResultLabel.Name = "ResultLabel"
        Me.ResultLabel.Text = "ResultLabel"
        Me.StatusLabel.Location = New System.Drawing.Point(10, 342)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Text = "StatusLabel"
        Me._pathLabel.Location = New System.Drawing.Point(150, 342)
        Me._pathLabel.Name = "_pathLabel"
        Me._pathLabel.Text = "_pathLabel"
        Me.GetButton4.Location = New System.Drawing.Point(290, 342)
        Me.GetButton4.Name = "GetButton4"
        Me.GetButton4.Text = "GetButton4"
        Me.GetButton6.Location = New System.Drawing.Point(430, 342)
        Me.GetButton6.Name = "GetButton6"
        Me.GetButton6.Text = "GetButton6"
        Me._browseButton.Location = New System.Drawing.Point(10, 368)
        Me._browseButton.Name = "_browseButton"
        Me._browseButton.Text = "_browseButton"
        Me._refreshButton.Location = New System.Drawing.Point(150, 368)
        Me._refreshButton.Name = "_refreshButton"
        Me._refreshButton.Text = "_refreshButton"
        Me._applyButton.Location = New System.Drawing.Point(290, 368)
        Me._applyButton.Name = "_applyButton"
        Me._applyButton.Text = "_applyButton"
        Me._okButton.Location = New System.Drawing.Point(430, 368)
        Me._okButton.Name = "_okButton"
        Me._okButton.Text = "_okButton"
        Me.NumericUpDown1.Location = New System.Drawing.Point(10, 394)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.FormulaEditor.Location = New System.Drawing.Point(570, 30)
        Me.FormulaEditor.Name = "FormulaEditor"
        Me.FormulaEditor.Size = New System.Drawing.Size(600, 22)
        Me._ribbon.FormulaBar = Me.FormulaEditor
        Me._ribbon.Location = New System.Drawing.Point(570, 56)
        Me._ribbon.Name = "_ribbon"
        Me._ribbon.Size = New System.Drawing.Size(600, 600)
        Me.ClientSize = New System.Drawing.Size(1180, 670)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TextBox1, Me.TextBox2, Me.TextBox3, Me.TextBox4, Me.TextBox5, Me.TextBox6, Me.TextBox7, Me.TextBox8, Me.TextBox12, Me.GetTextBox1, Me.GetTextBox2, Me.GetTextBox3, Me.GetTextBox4, Me.GetTextBox5, Me.GetTextBox7, Me.GetTextBox10, Me.GetTextBox11, Me.GetTextBox13, Me.GetTextBox15, Me.GetTextBox16, Me.GetTextBox17, Me.ExtraTextBox, Me.TitleTextBox, Me.PathTextBox, Me.NameTextBox, Me._descriptionBox, Me.CheckBox1, Me.CheckBox2, Me.CheckBox3, Me.CheckBox4, Me.CheckBox5, Me.CheckBox6, Me.SecondModeCheckBox, Me.GetCheckBox1, Me.GetCheckBox2, Me.GetCheckBox4, Me.ReplaceCheckBox, Me.FlagCheckBox, Me._enableCheck, Me.ComboBox1, Me.GetComboBox3, Me.GetComboBox4, Me.GetLabel2, Me.GetLabel4, Me.GetLabel5, Me.GetLabel6, Me.ExtraLabel, Me.ResultLabel, Me.StatusLabel, Me._pathLabel, Me.GetButton4, Me.GetButton6, Me._browseButton, Me._refreshButton, Me._applyButton, Me._okButton, Me.NumericUpDown1, Me.FormulaEditor, Me._ribbon, Me._mainMenu})
        Me.MainMenuStrip = Me._mainMenu
        Me.Name = "ExportForm2"
        Me.Text = "ExportForm2"
        Me._mainMenu.ResumeLayout(False)
        Me._mainMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
        AddHandler Me.SecondModeCheckBox.CheckedChanged, AddressOf OnModeAChecked
        AddHandler Me.CheckBox5.CheckedChanged, AddressOf OnModeBChecked
        AddHandler Me.CheckBox4.CheckedChanged, AddressOf OnGroupOneChecked
        AddHandler Me.CheckBox3.CheckedChanged, AddressOf OnGroupTwoChecked
        AddHandler Me.CheckBox2.CheckedChanged, AddressOf OnGroupThreeChecked
        AddHandler Me.CheckBox1.CheckedChanged, AddressOf ReadCheckedState
        AddHandler Me.GetCheckBox2.CheckedChanged, AddressOf ExclusiveCheckBoxAChanged
        AddHandler Me.GetCheckBox1.CheckedChanged, AddressOf ExclusiveCheckBoxBChanged
        AddHandler Me._enableCheck.CheckedChanged, AddressOf OnEnableToggled
        AddHandler Me.NameTextBox.TextChanged, AddressOf SanitizeNameText
        AddHandler Me.NameTextBox.Leave, AddressOf OnSheetNameChanged
        AddHandler Me.NumericUpDown1.ValueChanged, AddressOf OnZoomChanged
        AddHandler Me.FirstMenuItem.Click, AddressOf OnToggleCheckedChanged
        AddHandler Me.ThirdMenuItem.Click, AddressOf OnToggleCheckClicked
        AddHandler Me.ToggleMenuItem.Click, AddressOf ToggleAutoVersion
        AddHandler Me.ToggleMenuItem.CheckedChanged, AddressOf UpdateVersionSuffix
        AddHandler Me._browseButton.Click, AddressOf OnPickFileClick
        AddHandler Me._openItem.Click, AddressOf OpenWorkbook
        AddHandler Me._saveItem.Click, AddressOf SaveWorkbook
        AddHandler Me._printItem.Click, AddressOf OnRemoveDuplicatesClick
        AddHandler Me._exitItem.Click, AddressOf OnExitClick
        AddHandler Me._copyItem.Click, AddressOf RunSecondActionClick
        AddHandler Me._pasteItem.Click, AddressOf PasteValuesClick
        AddHandler Me._refreshButton.Click, AddressOf OnRefreshClick
        AddHandler Me._applyButton.Click, AddressOf SaveSettings
        AddHandler Me._reportItem.Click, AddressOf GenerateCalculationReport
        AddHandler Me._importMenu.Click, AddressOf OnOpenFileClick
        AddHandler Me._okButton.Click, AddressOf CopyDataRowsToSheet
        AddHandler Me._ribbon.RangeSelectionChanged, AddressOf OnRangeSelectionChanged
        AddHandler Me._ribbon.RangeChanged, AddressOf OnRangeChanged
    End Sub
End Class
