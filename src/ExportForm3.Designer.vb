Partial Class ExportForm3
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportForm3))
        Me.RunButton = New System.Windows.Forms.Button()
        Me.FormulaBarView = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.InputGroup = New System.Windows.Forms.GroupBox()
        Me.GetUser = New System.Windows.Forms.TextBox()
        Me.Txtl11Cityo = New System.Windows.Forms.TextBox()
        Me.Txtl10Stateo = New System.Windows.Forms.TextBox()
        Me._excludeTextBox = New System.Windows.Forms.TextBox()
        Me._extensionTextBox = New System.Windows.Forms.TextBox()
        Me.Txtl7Addresstwoo = New System.Windows.Forms.TextBox()
        Me._nameTextBox = New System.Windows.Forms.TextBox()
        Me.TitleTextBox = New System.Windows.Forms.TextBox()
        Me.GetComment = New System.Windows.Forms.TextBox()
        Me.GetSize = New System.Windows.Forms.TextBox()
        Me._dateTextBox = New System.Windows.Forms.TextBox()
        Me.GetTime = New System.Windows.Forms.TextBox()
        Me._hostTextBox = New System.Windows.Forms.TextBox()
        Me._modeComboBox = New System.Windows.Forms.ComboBox()
        Me.Txtl16Extrafiveo = New System.Windows.Forms.TextBox()
        Me.FilterTextBox = New System.Windows.Forms.TextBox()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.ReplaceTextBox = New System.Windows.Forms.TextBox()
        Me.CommentTextBox = New System.Windows.Forms.TextBox()
        Me.TooltipTextBox = New System.Windows.Forms.TextBox()
        Me.HeaderTextBox = New System.Windows.Forms.TextBox()
        Me.FooterTextBox = New System.Windows.Forms.TextBox()
        Me.PrefixTextBox = New System.Windows.Forms.TextBox()
        Me.SuffixTextBox = New System.Windows.Forms.TextBox()
        Me.SeparatorTextBox = New System.Windows.Forms.TextBox()
        Me.MaxValueTextBox = New System.Windows.Forms.TextBox()
        Me.MinValueTextBox = New System.Windows.Forms.TextBox()
        Me.DefaultTextBox = New System.Windows.Forms.TextBox()
        Me.NoteTextBox = New System.Windows.Forms.TextBox()
        Me.LabelTextBox = New System.Windows.Forms.TextBox()
        Me.WidthTextBox = New System.Windows.Forms.TextBox()
        Me.HeightTextBox = New System.Windows.Forms.TextBox()
        Me.RowTextBox = New System.Windows.Forms.TextBox()
        Me.ColumnTextBox = New System.Windows.Forms.TextBox()
        Me.SheetNameTextBox = New System.Windows.Forms.TextBox()
        Me.FormatTextBox = New System.Windows.Forms.TextBox()
        Me.RangeTextBox = New System.Windows.Forms.TextBox()
        Me.FontSizeTextBox = New System.Windows.Forms.TextBox()
        Me.ColorTextBox = New System.Windows.Forms.TextBox()
        Me.BorderTextBox = New System.Windows.Forms.TextBox()
        Me.AlignTextBox = New System.Windows.Forms.TextBox()
        Me.IndentTextBox = New System.Windows.Forms.TextBox()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.ResizeHelper = New LarcomAndYoung.Windows.Forms.ReSize(Me._components)
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._exitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowGridCheck = New System.Windows.Forms.CheckBox()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me._enableFilterCheck = New System.Windows.Forms.CheckBox()
        Me._checkTwoCheck = New System.Windows.Forms.CheckBox()
        Me.FreezePanesCheck = New System.Windows.Forms.CheckBox()
        Me.PrintGridCheck = New System.Windows.Forms.CheckBox()
        Me.PageNumbersCheck = New System.Windows.Forms.CheckBox()
        Me.HiddenRowsCheck = New System.Windows.Forms.CheckBox()
        Me.BoldHeadersCheck = New System.Windows.Forms.CheckBox()
        Me.ItalicCheck = New System.Windows.Forms.CheckBox()
        Me.UnderlineCheck = New System.Windows.Forms.CheckBox()
        Me.WrapCellsCheck = New System.Windows.Forms.CheckBox()
        Me.MergeCellsCheck = New System.Windows.Forms.CheckBox()
        Me.LockCellsCheck = New System.Windows.Forms.CheckBox()
        Me.AutoFitCheck = New System.Windows.Forms.CheckBox()
        Me.ShowHeadersCheck = New System.Windows.Forms.CheckBox()
        Me.WrapTextCheck = New System.Windows.Forms.CheckBox()
        Me.ValueLabel = New System.Windows.Forms.Label()
        Me.RightToLeftCheck = New System.Windows.Forms.CheckBox()
        Me.PreviewGroup = New System.Windows.Forms.GroupBox()
        Me.AdvancedCheck = New System.Windows.Forms.CheckBox()
        Me.EnabledCheck = New System.Windows.Forms.CheckBox()
        Me._advancedCheck3 = New System.Windows.Forms.CheckBox()
        Me._advancedCheck4 = New System.Windows.Forms.CheckBox()
        Me._advancedLabel = New System.Windows.Forms.Label()
        Me._exportGroup = New System.Windows.Forms.GroupBox()
        Me._archiveCheck = New System.Windows.Forms.CheckBox()
        Me._exportCheck1 = New System.Windows.Forms.CheckBox()
        Me._exportLabel = New System.Windows.Forms.Label()
        Me._deleteCheck = New System.Windows.Forms.CheckBox()
        Me._browseButton = New System.Windows.Forms.Button()
        Me._pathTextBox = New System.Windows.Forms.TextBox()
        Me._pathLabel = New System.Windows.Forms.Label()
        Me._pathCheck = New System.Windows.Forms.CheckBox()
        Me.GetSave = New System.Windows.Forms.Button()
        Me._notifyCheck = New System.Windows.Forms.CheckBox()
        Me._optionCheck2 = New System.Windows.Forms.CheckBox()
        Me._readOnlyCheck = New System.Windows.Forms.CheckBox()
        Me._hiddenCheck = New System.Windows.Forms.CheckBox()
        Me._portTextBox = New System.Windows.Forms.TextBox()
        Me._optionCheck3 = New System.Windows.Forms.CheckBox()
        Me._checkOneCheck = New System.Windows.Forms.CheckBox()
        Me._enableSearchCheck = New System.Windows.Forms.CheckBox()
        Me._compressCheck = New System.Windows.Forms.CheckBox()
        Me._directoryEntry = New System.DirectoryServices.DirectoryEntry()
        Me._exportCheck5 = New System.Windows.Forms.CheckBox()
        Me._exportTextBox = New System.Windows.Forms.TextBox()
        Me._refreshButton = New System.Windows.Forms.Button()
        Me._fileWatcher = New System.IO.FileSystemWatcher()
        Me._secondDataSource = New PrintableWorkbookView()
        Me._firstDataSource = New PrintableWorkbookView()
        Me.ReportKindCheck = New System.Windows.Forms.CheckBox()
        Me._printGridlinesCheck = New System.Windows.Forms.CheckBox()
        Me.InputGroup.SuspendLayout()
        Me.MainMenu.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.PreviewGroup.SuspendLayout()
        Me._exportGroup.SuspendLayout()
        CType(Me._fileWatcher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RunButton
        '
        Me.RunButton.BackColor = System.Drawing.Color.DimGray
        Me.RunButton.ForeColor = System.Drawing.Color.Aqua
        Me.RunButton.Location = New System.Drawing.Point(14, 31)
        Me.RunButton.Name = "Btnmenuback"
        Me.RunButton.Size = New System.Drawing.Size(112, 28)
        Me.RunButton.TabIndex = 48
        Me.RunButton.Text = "Back To Menu"
        Me.RunButton.UseVisualStyleBackColor = False
        '
        'FormulaBarView
        '
        Me.FormulaBarView.Location = New System.Drawing.Point(579, 27)
        Me.FormulaBarView.Name = "Fbarlwareplus2"
        Me.FormulaBarView.Size = New System.Drawing.Size(757, 27)
        Me.FormulaBarView.TabIndex = 51
        Me.FormulaBarView.TabStop = False
        '
        'InputGroup
        '
        Me.InputGroup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.InputGroup.BackColor = System.Drawing.Color.DimGray
        Me.InputGroup.Controls.Add(Me.GetUser)
        Me.InputGroup.Controls.Add(Me.Txtl11Cityo)
        Me.InputGroup.Controls.Add(Me.Txtl10Stateo)
        Me.InputGroup.Controls.Add(Me._excludeTextBox)
        Me.InputGroup.Controls.Add(Me._extensionTextBox)
        Me.InputGroup.Controls.Add(Me.Txtl7Addresstwoo)
        Me.InputGroup.Controls.Add(Me._nameTextBox)
        Me.InputGroup.Controls.Add(Me.TitleTextBox)
        Me.InputGroup.Controls.Add(Me.GetComment)
        Me.InputGroup.Controls.Add(Me.GetSize)
        Me.InputGroup.Controls.Add(Me._dateTextBox)
        Me.InputGroup.Controls.Add(Me.GetTime)
        Me.InputGroup.Controls.Add(Me._hostTextBox)
        Me.InputGroup.Controls.Add(Me._modeComboBox)
        Me.InputGroup.Controls.Add(Me.Txtl16Extrafiveo)
        Me.InputGroup.Controls.Add(Me.FilterTextBox)
        Me.InputGroup.Controls.Add(Me.SearchTextBox)
        Me.InputGroup.Controls.Add(Me.ReplaceTextBox)
        Me.InputGroup.Controls.Add(Me.CommentTextBox)
        Me.InputGroup.Controls.Add(Me.TooltipTextBox)
        Me.InputGroup.Controls.Add(Me.HeaderTextBox)
        Me.InputGroup.Controls.Add(Me.FooterTextBox)
        Me.InputGroup.Controls.Add(Me.PrefixTextBox)
        Me.InputGroup.Controls.Add(Me.SuffixTextBox)
        Me.InputGroup.Controls.Add(Me.SeparatorTextBox)
        Me.InputGroup.Controls.Add(Me.MaxValueTextBox)
        Me.InputGroup.Controls.Add(Me.MinValueTextBox)
        Me.InputGroup.Controls.Add(Me.DefaultTextBox)
        Me.InputGroup.Controls.Add(Me.NoteTextBox)
        Me.InputGroup.Controls.Add(Me.LabelTextBox)
        Me.InputGroup.Controls.Add(Me.WidthTextBox)
        Me.InputGroup.Controls.Add(Me.HeightTextBox)
        Me.InputGroup.Controls.Add(Me.RowTextBox)
        Me.InputGroup.Controls.Add(Me.ColumnTextBox)
        Me.InputGroup.Controls.Add(Me.SheetNameTextBox)
        Me.InputGroup.Controls.Add(Me.FormatTextBox)
        Me.InputGroup.Controls.Add(Me.RangeTextBox)
        Me.InputGroup.Controls.Add(Me.FontSizeTextBox)
        Me.InputGroup.Controls.Add(Me.ColorTextBox)
        Me.InputGroup.Controls.Add(Me.BorderTextBox)
        Me.InputGroup.Controls.Add(Me.AlignTextBox)
        Me.InputGroup.Controls.Add(Me.IndentTextBox)
        Me.InputGroup.Controls.Add(Me.CaptionLabel)
        Me.InputGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InputGroup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.InputGroup.Location = New System.Drawing.Point(216, 61)
        Me.InputGroup.Name = "GroupBox13o"
        Me.InputGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InputGroup.Size = New System.Drawing.Size(343, 454)
        Me.InputGroup.TabIndex = 49
        Me.InputGroup.TabStop = False
        Me.InputGroup.Text = "Personaldetailso"
        '
        'GetUser
        '
        Me.GetUser.Location = New System.Drawing.Point(7, 261)
        Me.GetUser.Name = "Txtl12Pincodeo"
        Me.GetUser.Size = New System.Drawing.Size(69, 19)
        Me.GetUser.TabIndex = 117
        Me.GetUser.Text = "Pincode No"
        '
        'Txtl11Cityo
        '
        Me.Txtl11Cityo.Location = New System.Drawing.Point(7, 201)
        Me.Txtl11Cityo.Name = "Txtl11Cityo"
        Me.Txtl11Cityo.Size = New System.Drawing.Size(69, 19)
        Me.Txtl11Cityo.TabIndex = 116
        Me.Txtl11Cityo.Text = "City No"
        '
        'Txtl10Stateo
        '
        Me.Txtl10Stateo.Location = New System.Drawing.Point(7, 221)
        Me.Txtl10Stateo.Name = "Txtl10Stateo"
        Me.Txtl10Stateo.Size = New System.Drawing.Size(69, 19)
        Me.Txtl10Stateo.TabIndex = 115
        Me.Txtl10Stateo.Text = "State No"
        '
        '_excludeTextBox
        '
        Me._excludeTextBox.Location = New System.Drawing.Point(7, 241)
        Me._excludeTextBox.Name = "Txtl9Countryo"
        Me._excludeTextBox.Size = New System.Drawing.Size(69, 19)
        Me._excludeTextBox.TabIndex = 114
        Me._excludeTextBox.Text = "Country No"
        '
        '_extensionTextBox
        '
        Me._extensionTextBox.Location = New System.Drawing.Point(7, 161)
        Me._extensionTextBox.Name = "Txtl8Addressthree"
        Me._extensionTextBox.Size = New System.Drawing.Size(69, 19)
        Me._extensionTextBox.TabIndex = 113
        Me._extensionTextBox.Text = "Address Three"
        '
        'Txtl7Addresstwoo
        '
        Me.Txtl7Addresstwoo.Location = New System.Drawing.Point(7, 181)
        Me.Txtl7Addresstwoo.Name = "Txtl7Addresstwoo"
        Me.Txtl7Addresstwoo.Size = New System.Drawing.Size(69, 19)
        Me.Txtl7Addresstwoo.TabIndex = 112
        Me.Txtl7Addresstwoo.Text = "Address Two"
        '
        '_nameTextBox
        '
        Me._nameTextBox.Location = New System.Drawing.Point(84, 261)
        Me._nameTextBox.Name = "Txtl6Addressoneo"
        Me._nameTextBox.Size = New System.Drawing.Size(247, 19)
        Me._nameTextBox.TabIndex = 111
        '
        'TitleTextBox
        '
        Me.TitleTextBox.Location = New System.Drawing.Point(84, 241)
        Me.TitleTextBox.Name = "Txtl5Contactpersono"
        Me.TitleTextBox.Size = New System.Drawing.Size(247, 19)
        Me.TitleTextBox.TabIndex = 110
        '
        'GetComment
        '
        Me.GetComment.Location = New System.Drawing.Point(84, 221)
        Me.GetComment.Name = "Txtl4Usernameo"
        Me.GetComment.Size = New System.Drawing.Size(247, 19)
        Me.GetComment.TabIndex = 109
        '
        'GetSize
        '
        Me.GetSize.Location = New System.Drawing.Point(84, 201)
        Me.GetSize.Name = "Txtl3Companycode"
        Me.GetSize.Size = New System.Drawing.Size(247, 19)
        Me.GetSize.TabIndex = 108
        '
        '_dateTextBox
        '
        Me._dateTextBox.Location = New System.Drawing.Point(84, 181)
        Me._dateTextBox.Name = "Txtl2Companynameo"
        Me._dateTextBox.Size = New System.Drawing.Size(247, 19)
        Me._dateTextBox.TabIndex = 107
        '
        'GetTime
        '
        Me.GetTime.Location = New System.Drawing.Point(84, 161)
        Me.GetTime.Name = "Txtlwareou"
        Me.GetTime.Size = New System.Drawing.Size(247, 19)
        Me.GetTime.TabIndex = 106
        '
        '_hostTextBox
        '
        Me._hostTextBox.Location = New System.Drawing.Point(6, 15)
        Me._hostTextBox.Name = "Txtl14Telephoneo"
        Me._hostTextBox.Size = New System.Drawing.Size(69, 19)
        Me._hostTextBox.TabIndex = 105
        Me._hostTextBox.Text = "Warehouse"
        '
        '_modeComboBox
        '
        Me._modeComboBox.FormattingEnabled = True
        Me._modeComboBox.Location = New System.Drawing.Point(82, 15)
        Me._modeComboBox.Name = "_modeComboBox"
        Me._modeComboBox.Size = New System.Drawing.Size(247, 21)
        Me._modeComboBox.TabIndex = 104
        Me._modeComboBox.Text = "Enter Your Warehouse Here"
        '
        'Txtl16Extrafiveo
        '
        Me.Txtl16Extrafiveo.Location = New System.Drawing.Point(6, 385)
        Me.Txtl16Extrafiveo.Name = "Txtl16Extrafiveo"
        Me.Txtl16Extrafiveo.Size = New System.Drawing.Size(69, 19)
        Me.Txtl16Extrafiveo.TabIndex = 103
        Me.Txtl16Extrafiveo.Text = "Extra Five"
        '
        'FilterTextBox
        '
        Me.FilterTextBox.Location = New System.Drawing.Point(6, 405)
        Me.FilterTextBox.Name = "Txtl15Extrafouro"
        Me.FilterTextBox.Size = New System.Drawing.Size(69, 19)
        Me.FilterTextBox.TabIndex = 102
        Me.FilterTextBox.Text = "Extra Four"
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Location = New System.Drawing.Point(6, 425)
        Me.SearchTextBox.Name = "Combol4No"
        Me.SearchTextBox.Size = New System.Drawing.Size(69, 19)
        Me.SearchTextBox.TabIndex = 101
        Me.SearchTextBox.Text = "Extra Three"
        '
        'ReplaceTextBox
        '
        Me.ReplaceTextBox.Location = New System.Drawing.Point(6, 325)
        Me.ReplaceTextBox.Name = "Txtl12No"
        Me.ReplaceTextBox.Size = New System.Drawing.Size(69, 19)
        Me.ReplaceTextBox.TabIndex = 100
        Me.ReplaceTextBox.Text = "Fax No"
        '
        'CommentTextBox
        '
        Me.CommentTextBox.Location = New System.Drawing.Point(6, 345)
        Me.CommentTextBox.Name = "Txtl9Nin"
        Me.CommentTextBox.Size = New System.Drawing.Size(69, 19)
        Me.CommentTextBox.TabIndex = 99
        Me.CommentTextBox.Text = "Telephone2"
        '
        'TooltipTextBox
        '
        Me.TooltipTextBox.Location = New System.Drawing.Point(6, 365)
        Me.TooltipTextBox.Name = "Txtl7Py"
        Me.TooltipTextBox.Size = New System.Drawing.Size(69, 19)
        Me.TooltipTextBox.TabIndex = 98
        Me.TooltipTextBox.Text = "Telephone1"
        '
        'HeaderTextBox
        '
        Me.HeaderTextBox.Location = New System.Drawing.Point(6, 137)
        Me.HeaderTextBox.Name = "Txtl18Excise"
        Me.HeaderTextBox.Size = New System.Drawing.Size(69, 19)
        Me.HeaderTextBox.TabIndex = 97
        Me.HeaderTextBox.Text = "Overall Exact"
        '
        'FooterTextBox
        '
        Me.FooterTextBox.Location = New System.Drawing.Point(6, 285)
        Me.FooterTextBox.Name = "Txtl6Turno"
        Me.FooterTextBox.Size = New System.Drawing.Size(69, 19)
        Me.FooterTextBox.TabIndex = 96
        Me.FooterTextBox.Text = "CST"
        '
        'PrefixTextBox
        '
        Me.PrefixTextBox.Location = New System.Drawing.Point(6, 305)
        Me.PrefixTextBox.Name = "Txtl5Income"
        Me.PrefixTextBox.Size = New System.Drawing.Size(69, 19)
        Me.PrefixTextBox.TabIndex = 95
        Me.PrefixTextBox.Text = "VAT Number"
        '
        'SuffixTextBox
        '
        Me.SuffixTextBox.Location = New System.Drawing.Point(6, 77)
        Me.SuffixTextBox.Name = "Txtl11Kam"
        Me.SuffixTextBox.Size = New System.Drawing.Size(69, 19)
        Me.SuffixTextBox.TabIndex = 94
        Me.SuffixTextBox.Text = "Revenue Code"
        Me.SuffixTextBox.Visible = False
        '
        'SeparatorTextBox
        '
        Me.SeparatorTextBox.Location = New System.Drawing.Point(6, 97)
        Me.SeparatorTextBox.Name = "SeparatorTextBox"
        Me.SeparatorTextBox.Size = New System.Drawing.Size(69, 19)
        Me.SeparatorTextBox.TabIndex = 93
        Me.SeparatorTextBox.Text = "DL Number"
        '
        'MaxValueTextBox
        '
        Me.MaxValueTextBox.Location = New System.Drawing.Point(6, 117)
        Me.MaxValueTextBox.Name = "Txtl10Nin"
        Me.MaxValueTextBox.Size = New System.Drawing.Size(69, 19)
        Me.MaxValueTextBox.TabIndex = 92
        Me.MaxValueTextBox.Text = "CIN"
        '
        'MinValueTextBox
        '
        Me.MinValueTextBox.Location = New System.Drawing.Point(6, 57)
        Me.MinValueTextBox.Name = "MinValueTextBox"
        Me.MinValueTextBox.Size = New System.Drawing.Size(69, 19)
        Me.MinValueTextBox.TabIndex = 91
        Me.MinValueTextBox.Text = "PAN No"
        '
        'DefaultTextBox
        '
        Me.DefaultTextBox.Location = New System.Drawing.Point(6, 37)
        Me.DefaultTextBox.Name = "Txtl14No"
        Me.DefaultTextBox.Size = New System.Drawing.Size(69, 19)
        Me.DefaultTextBox.TabIndex = 90
        Me.DefaultTextBox.Text = "Overall GST"
        '
        'NoteTextBox
        '
        Me.NoteTextBox.Location = New System.Drawing.Point(83, 425)
        Me.NoteTextBox.Name = "Txtl13No"
        Me.NoteTextBox.Size = New System.Drawing.Size(247, 19)
        Me.NoteTextBox.TabIndex = 88
        Me.NoteTextBox.Text = ""
        '
        'LabelTextBox
        '
        Me.LabelTextBox.Location = New System.Drawing.Point(83, 405)
        Me.LabelTextBox.Name = "Txtl16No"
        Me.LabelTextBox.Size = New System.Drawing.Size(247, 19)
        Me.LabelTextBox.TabIndex = 87
        Me.LabelTextBox.Text = ""
        '
        'WidthTextBox
        '
        Me.WidthTextBox.Location = New System.Drawing.Point(83, 385)
        Me.WidthTextBox.Name = "Txtl15Gst"
        Me.WidthTextBox.Size = New System.Drawing.Size(247, 19)
        Me.WidthTextBox.TabIndex = 86
        Me.WidthTextBox.Text = ""
        '
        'HeightTextBox
        '
        Me.HeightTextBox.Location = New System.Drawing.Point(83, 365)
        Me.HeightTextBox.Name = "Txtl17No"
        Me.HeightTextBox.Size = New System.Drawing.Size(247, 19)
        Me.HeightTextBox.TabIndex = 85
        Me.HeightTextBox.Text = ""
        '
        'RowTextBox
        '
        Me.RowTextBox.Location = New System.Drawing.Point(83, 345)
        Me.RowTextBox.Name = "Txl1"
        Me.RowTextBox.Size = New System.Drawing.Size(247, 19)
        Me.RowTextBox.TabIndex = 84
        Me.RowTextBox.Text = ""
        '
        'ColumnTextBox
        '
        Me.ColumnTextBox.Location = New System.Drawing.Point(83, 325)
        Me.ColumnTextBox.Name = "ColumnTextBox"
        Me.ColumnTextBox.Size = New System.Drawing.Size(247, 19)
        Me.ColumnTextBox.TabIndex = 83
        Me.ColumnTextBox.Text = ""
        '
        'SheetNameTextBox
        '
        Me.SheetNameTextBox.Location = New System.Drawing.Point(83, 305)
        Me.SheetNameTextBox.Name = "SheetNameTextBox"
        Me.SheetNameTextBox.Size = New System.Drawing.Size(247, 19)
        Me.SheetNameTextBox.TabIndex = 82
        Me.SheetNameTextBox.Text = ""
        '
        'FormatTextBox
        '
        Me.FormatTextBox.Location = New System.Drawing.Point(83, 285)
        Me.FormatTextBox.Name = "FormatTextBox"
        Me.FormatTextBox.Size = New System.Drawing.Size(247, 19)
        Me.FormatTextBox.TabIndex = 81
        Me.FormatTextBox.Text = ""
        '
        'RangeTextBox
        '
        Me.RangeTextBox.Location = New System.Drawing.Point(83, 137)
        Me.RangeTextBox.Name = "RangeTextBox"
        Me.RangeTextBox.Size = New System.Drawing.Size(247, 19)
        Me.RangeTextBox.TabIndex = 80
        Me.RangeTextBox.Text = ""
        '
        'FontSizeTextBox
        '
        Me.FontSizeTextBox.Location = New System.Drawing.Point(83, 117)
        Me.FontSizeTextBox.Name = "FontSizeTextBox"
        Me.FontSizeTextBox.Size = New System.Drawing.Size(247, 19)
        Me.FontSizeTextBox.TabIndex = 79
        Me.FontSizeTextBox.Text = ""
        '
        'ColorTextBox
        '
        Me.ColorTextBox.Location = New System.Drawing.Point(83, 97)
        Me.ColorTextBox.Name = "ColorTextBox"
        Me.ColorTextBox.Size = New System.Drawing.Size(247, 19)
        Me.ColorTextBox.TabIndex = 78
        Me.ColorTextBox.Text = ""
        '
        'BorderTextBox
        '
        Me.BorderTextBox.Location = New System.Drawing.Point(82, 77)
        Me.BorderTextBox.Name = "BorderTextBox"
        Me.BorderTextBox.Size = New System.Drawing.Size(247, 19)
        Me.BorderTextBox.TabIndex = 77
        Me.BorderTextBox.Text = ""
        Me.BorderTextBox.Visible = False
        '
        'AlignTextBox
        '
        Me.AlignTextBox.Location = New System.Drawing.Point(82, 57)
        Me.AlignTextBox.Name = "AlignTextBox"
        Me.AlignTextBox.Size = New System.Drawing.Size(247, 19)
        Me.AlignTextBox.TabIndex = 76
        Me.AlignTextBox.Text = ""
        '
        'IndentTextBox
        '
        Me.IndentTextBox.Location = New System.Drawing.Point(82, 37)
        Me.IndentTextBox.Name = "IndentTextBox"
        Me.IndentTextBox.Size = New System.Drawing.Size(247, 19)
        Me.IndentTextBox.TabIndex = 75
        Me.IndentTextBox.Text = ""
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Location = New System.Drawing.Point(11, 380)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Size = New System.Drawing.Size(0, 13)
        Me.CaptionLabel.TabIndex = 74
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.Color.DimGray
        Me.ApplyButton.Location = New System.Drawing.Point(432, 31)
        Me.ApplyButton.Name = "Btnl2next"
        Me.ApplyButton.Size = New System.Drawing.Size(111, 26)
        Me.ApplyButton.TabIndex = 87
        Me.ApplyButton.Text = "Next"
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'ClearButton
        '
        Me.ClearButton.BackColor = System.Drawing.Color.DimGray
        Me.ClearButton.Location = New System.Drawing.Point(254, 31)
        Me.ClearButton.Name = "Btnlware2prev"
        Me.ClearButton.Size = New System.Drawing.Size(172, 26)
        Me.ClearButton.TabIndex = 84
        Me.ClearButton.Text = "Previous"
        Me.ClearButton.UseVisualStyleBackColor = False
        '
        'ResizeHelper
        '
        Me.ResizeHelper.About = Nothing
        Me.ResizeHelper.AutoCenterFormOnLoad = False
        Me.ResizeHelper.Enabled = True
        Me.ResizeHelper.HostContainer = Me
        Me.ResizeHelper.InitialHostContainerHeight = 762.0R
        Me.ResizeHelper.InitialHostContainerWidth = 1357.0R
        Me.ResizeHelper.Tag = Nothing
        '
        'OpenDialog
        '
        Me.OpenDialog.FileName = "OpenFileDialog5"
        '
        'MainMenu
        '
        Me.MainMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.EditMenuItem, Me._exitMenuItem})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MenuStrip1"
        Me.MainMenu.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MainMenu.Size = New System.Drawing.Size(1357, 24)
        Me.MainMenu.TabIndex = 52
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Name = "menuhomeid"
        Me.FileMenuItem.Size = New System.Drawing.Size(108, 20)
        Me.FileMenuItem.Text = "Menu-Home"
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = "menuname"
        Me.EditMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.EditMenuItem.Text = "Warn"
        '
        '_exitMenuItem
        '
        Me._exitMenuItem.Name = "SettingsToolStripMenuItem"
        Me._exitMenuItem.Size = New System.Drawing.Size(93, 20)
        Me._exitMenuItem.Text = "Menu -Setting"
        '
        'ShowGridCheck
        '
        Me.ShowGridCheck.AutoSize = True
        Me.ShowGridCheck.Location = New System.Drawing.Point(16, 48)
        Me.ShowGridCheck.Name = "Chkgroupshidexl12"
        Me.ShowGridCheck.Size = New System.Drawing.Size(89, 17)
        Me.ShowGridCheck.TabIndex = 88
        Me.ShowGridCheck.Text = "Hide Groups"
        Me.ShowGridCheck.UseVisualStyleBackColor = True
        '
        'OptionsGroup
        '
        Me.OptionsGroup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.OptionsGroup.BackColor = System.Drawing.Color.DimGray
        Me.OptionsGroup.Controls.Add(Me._enableFilterCheck)
        Me.OptionsGroup.Controls.Add(Me._checkTwoCheck)
        Me.OptionsGroup.Controls.Add(Me.FreezePanesCheck)
        Me.OptionsGroup.Controls.Add(Me.PrintGridCheck)
        Me.OptionsGroup.Controls.Add(Me.PageNumbersCheck)
        Me.OptionsGroup.Controls.Add(Me.HiddenRowsCheck)
        Me.OptionsGroup.Controls.Add(Me.BoldHeadersCheck)
        Me.OptionsGroup.Controls.Add(Me.ItalicCheck)
        Me.OptionsGroup.Controls.Add(Me.UnderlineCheck)
        Me.OptionsGroup.Controls.Add(Me.WrapCellsCheck)
        Me.OptionsGroup.Controls.Add(Me.MergeCellsCheck)
        Me.OptionsGroup.Controls.Add(Me.LockCellsCheck)
        Me.OptionsGroup.Controls.Add(Me.AutoFitCheck)
        Me.OptionsGroup.Controls.Add(Me.ShowGridCheck)
        Me.OptionsGroup.Controls.Add(Me.ShowHeadersCheck)
        Me.OptionsGroup.Controls.Add(Me.WrapTextCheck)
        Me.OptionsGroup.Controls.Add(Me.ValueLabel)
        Me.OptionsGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionsGroup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OptionsGroup.Location = New System.Drawing.Point(12, 61)
        Me.OptionsGroup.Name = "GroupBox7p"
        Me.OptionsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroup.Size = New System.Drawing.Size(197, 340)
        Me.OptionsGroup.TabIndex = 90
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Fill The ""Amazon Sheet"" Cloumns,Then click on this button"
        '
        '_enableFilterCheck
        '
        Me._enableFilterCheck.AutoSize = True
        Me._enableFilterCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._enableFilterCheck.ForeColor = System.Drawing.Color.White
        Me._enableFilterCheck.Location = New System.Drawing.Point(112, 252)
        Me._enableFilterCheck.Name = "Chkp23Igstp"
        Me._enableFilterCheck.Size = New System.Drawing.Size(83, 17)
        Me._enableFilterCheck.TabIndex = 122
        Me._enableFilterCheck.Text = "IGST(ItemTc)"
        Me._enableFilterCheck.UseVisualStyleBackColor = True
        '
        '_checkTwoCheck
        '
        Me._checkTwoCheck.AutoSize = True
        Me._checkTwoCheck.Location = New System.Drawing.Point(14, 317)
        Me._checkTwoCheck.Name = "Chkp22Cgstp"
        Me._checkTwoCheck.Size = New System.Drawing.Size(82, 17)
        Me._checkTwoCheck.TabIndex = 103
        Me._checkTwoCheck.Text = "CGST(ItemTc)"
        Me._checkTwoCheck.UseVisualStyleBackColor = True
        '
        'FreezePanesCheck
        '
        Me.FreezePanesCheck.AutoSize = True
        Me.FreezePanesCheck.Location = New System.Drawing.Point(14, 249)
        Me.FreezePanesCheck.Name = "Chkcomp21Sgstcomponentp"
        Me.FreezePanesCheck.Size = New System.Drawing.Size(75, 17)
        Me.FreezePanesCheck.TabIndex = 102
        Me.FreezePanesCheck.Text = "SGST(ItemTc)"
        Me.FreezePanesCheck.UseVisualStyleBackColor = True
        '
        'PrintGridCheck
        '
        Me.PrintGridCheck.AutoSize = True
        Me.PrintGridCheck.Location = New System.Drawing.Point(16, 206)
        Me.PrintGridCheck.Name = "Chkp20Utgstp"
        Me.PrintGridCheck.Size = New System.Drawing.Size(106, 17)
        Me.PrintGridCheck.TabIndex = 99
        Me.PrintGridCheck.Text = "Utgst(ItemTc)"
        Me.PrintGridCheck.UseVisualStyleBackColor = True
        '
        'PageNumbersCheck
        '
        Me.PageNumbersCheck.AutoSize = True
        Me.PageNumbersCheck.Location = New System.Drawing.Point(16, 226)
        Me.PageNumbersCheck.Name = "PageNumbersCheck"
        Me.PageNumbersCheck.Size = New System.Drawing.Size(106, 17)
        Me.PageNumbersCheck.TabIndex = 101
        Me.PageNumbersCheck.Text = "SupplyType"
        Me.PageNumbersCheck.UseVisualStyleBackColor = True
        '
        'HiddenRowsCheck
        '
        Me.HiddenRowsCheck.AutoSize = True
        Me.HiddenRowsCheck.Location = New System.Drawing.Point(16, 186)
        Me.HiddenRowsCheck.Name = "Chkp18Appending"
        Me.HiddenRowsCheck.Size = New System.Drawing.Size(82, 17)
        Me.HiddenRowsCheck.TabIndex = 100
        Me.HiddenRowsCheck.Text = "Appending"
        Me.HiddenRowsCheck.UseVisualStyleBackColor = True
        '
        'BoldHeadersCheck
        '
        Me.BoldHeadersCheck.AutoSize = True
        Me.BoldHeadersCheck.Location = New System.Drawing.Point(16, 166)
        Me.BoldHeadersCheck.Name = "Chkp17Tcsp"
        Me.BoldHeadersCheck.Size = New System.Drawing.Size(98, 17)
        Me.BoldHeadersCheck.TabIndex = 98
        Me.BoldHeadersCheck.Text = "Tcs(ItemTc)"
        Me.BoldHeadersCheck.UseVisualStyleBackColor = True
        '
        'ItalicCheck
        '
        Me.ItalicCheck.AutoSize = True
        Me.ItalicCheck.Location = New System.Drawing.Point(16, 124)
        Me.ItalicCheck.Name = "Chkp16Freight"
        Me.ItalicCheck.Size = New System.Drawing.Size(82, 17)
        Me.ItalicCheck.TabIndex = 95
        Me.ItalicCheck.Text = "Feight Tax"
        Me.ItalicCheck.UseVisualStyleBackColor = True
        '
        'UnderlineCheck
        '
        Me.UnderlineCheck.AutoSize = True
        Me.UnderlineCheck.Location = New System.Drawing.Point(16, 143)
        Me.UnderlineCheck.Name = "Chkp15Otherp"
        Me.UnderlineCheck.Size = New System.Drawing.Size(82, 17)
        Me.UnderlineCheck.TabIndex = 97
        Me.UnderlineCheck.Text = "Other Tax"
        Me.UnderlineCheck.UseVisualStyleBackColor = True
        '
        'WrapCellsCheck
        '
        Me.WrapCellsCheck.AutoSize = True
        Me.WrapCellsCheck.Location = New System.Drawing.Point(16, 105)
        Me.WrapCellsCheck.Name = "Chkp14Platformp"
        Me.WrapCellsCheck.Size = New System.Drawing.Size(89, 17)
        Me.WrapCellsCheck.TabIndex = 96
        Me.WrapCellsCheck.Text = "PLatformTax"
        Me.WrapCellsCheck.UseVisualStyleBackColor = True
        '
        'MergeCellsCheck
        '
        Me.MergeCellsCheck.AutoSize = True
        Me.MergeCellsCheck.Location = New System.Drawing.Point(14, 271)
        Me.MergeCellsCheck.Name = "Chkp13Hsncodep"
        Me.MergeCellsCheck.Size = New System.Drawing.Size(82, 17)
        Me.MergeCellsCheck.TabIndex = 91
        Me.MergeCellsCheck.Text = "HSN/SAC"
        Me.MergeCellsCheck.UseVisualStyleBackColor = True
        '
        'LockCellsCheck
        '
        Me.LockCellsCheck.AutoSize = True
        Me.LockCellsCheck.Location = New System.Drawing.Point(14, 294)
        Me.LockCellsCheck.Name = "Chkp12Rateofchargp"
        Me.LockCellsCheck.Size = New System.Drawing.Size(82, 17)
        Me.LockCellsCheck.TabIndex = 93
        Me.LockCellsCheck.Text = "Rateofchar"
        Me.LockCellsCheck.UseVisualStyleBackColor = True
        '
        'AutoFitCheck
        '
        Me.AutoFitCheck.AutoSize = True
        Me.AutoFitCheck.Location = New System.Drawing.Point(16, 86)
        Me.AutoFitCheck.Name = "ChkP12Taxableprice"
        Me.AutoFitCheck.Size = New System.Drawing.Size(82, 17)
        Me.AutoFitCheck.TabIndex = 90
        Me.AutoFitCheck.Text = "Tax.Price%"
        Me.AutoFitCheck.UseVisualStyleBackColor = True
        '
        'ShowHeadersCheck
        '
        Me.ShowHeadersCheck.AutoSize = True
        Me.ShowHeadersCheck.Location = New System.Drawing.Point(16, 66)
        Me.ShowHeadersCheck.Name = "Chkp10Platformtransp"
        Me.ShowHeadersCheck.Size = New System.Drawing.Size(109, 17)
        Me.ShowHeadersCheck.TabIndex = 89
        Me.ShowHeadersCheck.Text = "Traction(ItemTc)"
        Me.ShowHeadersCheck.UseVisualStyleBackColor = True
        '
        'WrapTextCheck
        '
        Me.WrapTextCheck.AutoSize = True
        Me.WrapTextCheck.Location = New System.Drawing.Point(16, 27)
        Me.WrapTextCheck.Name = "Chkp9Itemtotalp"
        Me.WrapTextCheck.Size = New System.Drawing.Size(82, 17)
        Me.WrapTextCheck.TabIndex = 88
        Me.WrapTextCheck.Text = "Item total"
        Me.WrapTextCheck.UseVisualStyleBackColor = True
        '
        'ValueLabel
        '
        Me.ValueLabel.AutoSize = True
        Me.ValueLabel.Location = New System.Drawing.Point(11, 380)
        Me.ValueLabel.Name = "Chkp8Itemquantityp"
        Me.ValueLabel.Size = New System.Drawing.Size(0, 13)
        Me.ValueLabel.TabIndex = 74
        '
        'RightToLeftCheck
        '
        Me.RightToLeftCheck.AutoSize = True
        Me.RightToLeftCheck.Location = New System.Drawing.Point(9, 18)
        Me.RightToLeftCheck.Name = "Chkp7Skuidp"
        Me.RightToLeftCheck.Size = New System.Drawing.Size(82, 17)
        Me.RightToLeftCheck.TabIndex = 92
        Me.RightToLeftCheck.Text = "Sku  (Id)"
        Me.RightToLeftCheck.UseVisualStyleBackColor = True
        '
        'PreviewGroup
        '
        Me.PreviewGroup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PreviewGroup.BackColor = System.Drawing.Color.DimGray
        Me.PreviewGroup.Controls.Add(Me.AdvancedCheck)
        Me.PreviewGroup.Controls.Add(Me.EnabledCheck)
        Me.PreviewGroup.Controls.Add(Me._advancedCheck3)
        Me.PreviewGroup.Controls.Add(Me._advancedCheck4)
        Me.PreviewGroup.Controls.Add(Me._advancedLabel)
        Me.PreviewGroup.Controls.Add(Me.RightToLeftCheck)
        Me.PreviewGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewGroup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PreviewGroup.Location = New System.Drawing.Point(12, 403)
        Me.PreviewGroup.Name = "GroupBox4p"
        Me.PreviewGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PreviewGroup.Size = New System.Drawing.Size(197, 120)
        Me.PreviewGroup.TabIndex = 108
        Me.PreviewGroup.TabStop = False
        Me.PreviewGroup.Text = "Excel Report"
        '
        'AdvancedCheck
        '
        Me.AdvancedCheck.AutoSize = True
        Me.AdvancedCheck.Location = New System.Drawing.Point(9, 80)
        Me.AdvancedCheck.Name = "AdvancedCheck"
        Me.AdvancedCheck.Size = New System.Drawing.Size(107, 17)
        Me.AdvancedCheck.TabIndex = 109
        Me.AdvancedCheck.Text = "Item Quantity"
        Me.AdvancedCheck.UseVisualStyleBackColor = True
        '
        'EnabledCheck
        '
        Me.EnabledCheck.AutoSize = True
        Me.EnabledCheck.Location = New System.Drawing.Point(9, 98)
        Me.EnabledCheck.Name = "Chkp5Skunamep"
        Me.EnabledCheck.Size = New System.Drawing.Size(91, 17)
        Me.EnabledCheck.TabIndex = 111
        Me.EnabledCheck.Text = "Item name"
        Me.EnabledCheck.UseVisualStyleBackColor = True
        '
        '_advancedCheck3
        '
        Me._advancedCheck3.AutoSize = True
        Me._advancedCheck3.Location = New System.Drawing.Point(10, 57)
        Me._advancedCheck3.Name = "_advancedCheck3"
        Me._advancedCheck3.Size = New System.Drawing.Size(102, 17)
        Me._advancedCheck3.TabIndex = 110
        Me._advancedCheck3.Text = "Sku(product)"
        Me._advancedCheck3.UseVisualStyleBackColor = True
        '
        '_advancedCheck4
        '
        Me._advancedCheck4.AutoSize = True
        Me._advancedCheck4.Location = New System.Drawing.Point(9, 37)
        Me._advancedCheck4.Name = "Lblp0Title"
        Me._advancedCheck4.Size = New System.Drawing.Size(75, 17)
        Me._advancedCheck4.TabIndex = 108
        Me._advancedCheck4.Text = "Order Date"
        Me._advancedCheck4.UseVisualStyleBackColor = True
        '
        '_advancedLabel
        '
        Me._advancedLabel.AutoSize = True
        Me._advancedLabel.Location = New System.Drawing.Point(11, 380)
        Me._advancedLabel.Name = "ChkP3Eligible"
        Me._advancedLabel.Size = New System.Drawing.Size(0, 13)
        Me._advancedLabel.TabIndex = 74
        '
        '_exportGroup
        '
        Me._exportGroup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me._exportGroup.BackColor = System.Drawing.Color.DimGray
        Me._exportGroup.Controls.Add(Me._archiveCheck)
        Me._exportGroup.Controls.Add(Me._exportCheck1)
        Me._exportGroup.Controls.Add(Me._exportLabel)
        Me._exportGroup.Controls.Add(Me._deleteCheck)
        Me._exportGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._exportGroup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._exportGroup.Location = New System.Drawing.Point(12, 524)
        Me._exportGroup.Name = "GroupBox1p"
        Me._exportGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._exportGroup.Size = New System.Drawing.Size(208, 82)
        Me._exportGroup.TabIndex = 112
        Me._exportGroup.TabStop = False
        Me._exportGroup.Text = "Past/Unshipped Stuck Order Copy"
        '
        '_archiveCheck
        '
        Me._archiveCheck.AutoSize = True
        Me._archiveCheck.Location = New System.Drawing.Point(9, 59)
        Me._archiveCheck.Name = "Btnp6Browseoverfiles"
        Me._archiveCheck.Size = New System.Drawing.Size(191, 17)
        Me._archiveCheck.TabIndex = 111
        Me._archiveCheck.Text = "Browse Saved Files in This Folder"
        Me._archiveCheck.UseVisualStyleBackColor = True
        '
        '_exportCheck1
        '
        Me._exportCheck1.AutoSize = True
        Me._exportCheck1.Location = New System.Drawing.Point(9, 39)
        Me._exportCheck1.Name = "Txtp7Saveinextra"
        Me._exportCheck1.Size = New System.Drawing.Size(174, 17)
        Me._exportCheck1.TabIndex = 110
        Me._exportCheck1.Text = "Save In Extra Folder(Paste Here)"
        Me._exportCheck1.UseVisualStyleBackColor = True
        '
        '_exportLabel
        '
        Me._exportLabel.AutoSize = True
        Me._exportLabel.Location = New System.Drawing.Point(11, 380)
        Me._exportLabel.Name = "Btnp5Stucksheetfileclick"
        Me._exportLabel.Size = New System.Drawing.Size(0, 13)
        Me._exportLabel.TabIndex = 74
        '
        '_deleteCheck
        '
        Me._deleteCheck.AutoSize = True
        Me._deleteCheck.Location = New System.Drawing.Point(9, 18)
        Me._deleteCheck.Name = "Txtp4Stuckerp"
        Me._deleteCheck.Size = New System.Drawing.Size(192, 17)
        Me._deleteCheck.TabIndex = 92
        Me._deleteCheck.Text = "This is common for both files"
        Me._deleteCheck.UseVisualStyleBackColor = True
        '
        '_browseButton
        '
        Me._browseButton.BackColor = System.Drawing.Color.DimGray
        Me._browseButton.ForeColor = System.Drawing.Color.Aqua
        Me._browseButton.Location = New System.Drawing.Point(136, 31)
        Me._browseButton.Name = "Lblp3Stuckfilesheet"
        Me._browseButton.Size = New System.Drawing.Size(112, 28)
        Me._browseButton.TabIndex = 109
        Me._browseButton.Text = "Stuck report"
        Me._browseButton.UseVisualStyleBackColor = False
        '
        '_pathTextBox
        '
        Me._pathTextBox.AcceptsReturn = True
        Me._pathTextBox.BackColor = System.Drawing.Color.White
        Me._pathTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._pathTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._pathTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me._pathTextBox.Location = New System.Drawing.Point(351, 568)
        Me._pathTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me._pathTextBox.MaximumSize = New System.Drawing.Size(100, 50)
        Me._pathTextBox.MaxLength = 0
        Me._pathTextBox.Name = "Chkp1Empname"
        Me._pathTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._pathTextBox.Size = New System.Drawing.Size(100, 20)
        Me._pathTextBox.TabIndex = 111
        '
        '_pathLabel
        '
        Me._pathLabel.BackColor = System.Drawing.Color.Honeydew
        Me._pathLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me._pathLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._pathLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._pathLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me._pathLabel.Location = New System.Drawing.Point(224, 568)
        Me._pathLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me._pathLabel.Name = "_pathLabel"
        Me._pathLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._pathLabel.Size = New System.Drawing.Size(121, 20)
        Me._pathLabel.TabIndex = 113
        Me._pathLabel.Text = "Semi Auto Mode"
        '
        '_pathCheck
        '
        Me._pathCheck.BackColor = System.Drawing.Color.Honeydew
        Me._pathCheck.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me._pathCheck.Checked = True
        Me._pathCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me._pathCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me._pathCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._pathCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me._pathCheck.Location = New System.Drawing.Point(224, 544)
        Me._pathCheck.Margin = New System.Windows.Forms.Padding(2)
        Me._pathCheck.Name = "_pathCheck"
        Me._pathCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._pathCheck.Size = New System.Drawing.Size(227, 17)
        Me._pathCheck.TabIndex = 115
        Me._pathCheck.Text = "Extract the data including the last"
        Me._pathCheck.UseVisualStyleBackColor = False
        '
        'GetSave
        '
        Me.GetSave.BackColor = System.Drawing.Color.White
        Me.GetSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GetSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetSave.Location = New System.Drawing.Point(180, 696)
        Me.GetSave.Margin = New System.Windows.Forms.Padding(2)
        Me.GetSave.Name = "Lblp8tillnow"
        Me.GetSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetSave.Size = New System.Drawing.Size(154, 29)
        Me.GetSave.TabIndex = 110
        Me.GetSave.Text = "Upcoming ✓"
        Me.GetSave.UseVisualStyleBackColor = False
        '
        '_notifyCheck
        '
        Me._notifyCheck.BackColor = System.Drawing.Color.Honeydew
        Me._notifyCheck.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me._notifyCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me._notifyCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._notifyCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me._notifyCheck.Location = New System.Drawing.Point(224, 638)
        Me._notifyCheck.Margin = New System.Windows.Forms.Padding(2)
        Me._notifyCheck.Name = "Chkp4Checksku"
        Me._notifyCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._notifyCheck.Size = New System.Drawing.Size(227, 17)
        Me._notifyCheck.TabIndex = 112
        Me._notifyCheck.Text = "Check sku"
        Me._notifyCheck.UseVisualStyleBackColor = False
        '
        '_optionCheck2
        '
        Me._optionCheck2.AutoSize = True
        Me._optionCheck2.BackColor = System.Drawing.Color.Honeydew
        Me._optionCheck2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optionCheck2.Location = New System.Drawing.Point(224, 522)
        Me._optionCheck2.Name = "Chkcomp3p4"
        Me._optionCheck2.Size = New System.Drawing.Size(132, 17)
        Me._optionCheck2.TabIndex = 114
        Me._optionCheck2.Text = "Save In All FileCurr"
        Me._optionCheck2.UseVisualStyleBackColor = False
        '
        '_readOnlyCheck
        '
        Me._readOnlyCheck.BackColor = System.Drawing.Color.Honeydew
        Me._readOnlyCheck.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me._readOnlyCheck.Checked = True
        Me._readOnlyCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me._readOnlyCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me._readOnlyCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._readOnlyCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me._readOnlyCheck.Location = New System.Drawing.Point(11, 637)
        Me._readOnlyCheck.Margin = New System.Windows.Forms.Padding(2)
        Me._readOnlyCheck.Name = "Chkcomptabp5"
        Me._readOnlyCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._readOnlyCheck.Size = New System.Drawing.Size(184, 29)
        Me._readOnlyCheck.TabIndex = 116
        Me._readOnlyCheck.Text = "Common Tab =Unshipped"
        Me._readOnlyCheck.UseVisualStyleBackColor = False
        Me._readOnlyCheck.Visible = False
        '
        '_hiddenCheck
        '
        Me._hiddenCheck.BackColor = System.Drawing.Color.White
        Me._hiddenCheck.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me._hiddenCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me._hiddenCheck.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._hiddenCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._hiddenCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me._hiddenCheck.Location = New System.Drawing.Point(222, 659)
        Me._hiddenCheck.Margin = New System.Windows.Forms.Padding(2)
        Me._hiddenCheck.Name = "Chkp6Saveallcurrakey"
        Me._hiddenCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._hiddenCheck.Size = New System.Drawing.Size(107, 33)
        Me._hiddenCheck.TabIndex = 117
        Me._hiddenCheck.Text = "Save Totall/Sku Sale"
        Me._hiddenCheck.UseVisualStyleBackColor = False
        Me._hiddenCheck.Visible = False
        '
        '_portTextBox
        '
        Me._portTextBox.Location = New System.Drawing.Point(543, 524)
        Me._portTextBox.Name = "Txtp7Other"
        Me._portTextBox.Size = New System.Drawing.Size(11, 20)
        Me._portTextBox.TabIndex = 120
        Me._portTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_optionCheck3
        '
        Me._optionCheck3.AutoSize = True
        Me._optionCheck3.BackColor = System.Drawing.Color.Honeydew
        Me._optionCheck3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optionCheck3.Location = New System.Drawing.Point(224, 593)
        Me._optionCheck3.Name = "Chklastrow7p"
        Me._optionCheck3.Size = New System.Drawing.Size(227, 17)
        Me._optionCheck3.TabIndex = 121
        Me._optionCheck3.Text = "Exclude Last Row =copynooftimes"
        Me._optionCheck3.UseVisualStyleBackColor = False
        '
        '_checkOneCheck
        '
        Me._checkOneCheck.AutoSize = True
        Me._checkOneCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._checkOneCheck.ForeColor = System.Drawing.Color.White
        Me._checkOneCheck.Location = New System.Drawing.Point(128, 230)
        Me._checkOneCheck.Name = "Chkp8Mergeamazon"
        Me._checkOneCheck.Size = New System.Drawing.Size(75, 17)
        Me._checkOneCheck.TabIndex = 103
        Me._checkOneCheck.Text = "Merge Qty"
        Me._checkOneCheck.UseVisualStyleBackColor = True
        '
        '_enableSearchCheck
        '
        Me._enableSearchCheck.AutoSize = True
        Me._enableSearchCheck.BackColor = System.Drawing.Color.Honeydew
        Me._enableSearchCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me._enableSearchCheck.Location = New System.Drawing.Point(224, 616)
        Me._enableSearchCheck.Name = "Chkp9Automerge"
        Me._enableSearchCheck.Size = New System.Drawing.Size(213, 17)
        Me._enableSearchCheck.TabIndex = 122
        Me._enableSearchCheck.Text = "FINAL-Merge Qty Sku A-Z Pelneza"
        Me._enableSearchCheck.UseVisualStyleBackColor = False
        '
        '_compressCheck
        '
        Me._compressCheck.AutoSize = True
        Me._compressCheck.BackColor = System.Drawing.Color.Honeydew
        Me._compressCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me._compressCheck.Location = New System.Drawing.Point(12, 612)
        Me._compressCheck.Name = "Txtp10Mergingfile"
        Me._compressCheck.Size = New System.Drawing.Size(156, 17)
        Me._compressCheck.TabIndex = 123
        Me._compressCheck.Text = "Uncheck if You Are Merging"
        Me._compressCheck.UseVisualStyleBackColor = False
        Me._compressCheck.Visible = False
        '
        '_exportCheck5
        '
        Me._exportCheck5.AutoSize = True
        Me._exportCheck5.Location = New System.Drawing.Point(12, 731)
        Me._exportCheck5.Name = "Chkrefresh7Exhautsted"
        Me._exportCheck5.Size = New System.Drawing.Size(158, 17)
        Me._exportCheck5.TabIndex = 124
        Me._exportCheck5.Text = "RefreshSub For Exhausted"
        Me._exportCheck5.UseVisualStyleBackColor = True
        '
        '_exportTextBox
        '
        Me._exportTextBox.Location = New System.Drawing.Point(167, 731)
        Me._exportTextBox.Name = "_exportTextBox"
        Me._exportTextBox.Size = New System.Drawing.Size(312, 20)
        Me._exportTextBox.TabIndex = 125
        '
        '_refreshButton
        '
        Me._refreshButton.BackColor = System.Drawing.Color.DimGray
        Me._refreshButton.ForeColor = System.Drawing.Color.Aqua
        Me._refreshButton.Location = New System.Drawing.Point(485, 731)
        Me._refreshButton.Name = "Btnrefreshsub"
        Me._refreshButton.Size = New System.Drawing.Size(74, 22)
        Me._refreshButton.TabIndex = 126
        Me._refreshButton.Text = "Refresh_1"
        Me._refreshButton.UseVisualStyleBackColor = False
        '
        '_fileWatcher
        '
        Me._fileWatcher.EnableRaisingEvents = True
        Me._fileWatcher.SynchronizingObject = Me
        '
        '_secondDataSource
        '
        Me._secondDataSource.UnsupportedFlagSetting(False)
        Me._secondDataSource.BackgroundCalculation = False
        Me._secondDataSource.SetUserData(Nothing)
        Me._secondDataSource.UnsupportedMode = False
        Me._secondDataSource.DefaultEnabled = True
        Me._secondDataSource.SetFontBold(False)
        Me._secondDataSource.SetFontName("")
        Me._secondDataSource.SetFontSize(12)
        Me._secondDataSource.SetUnderline(False)
        Me._secondDataSource.FormulaBar = Me.FormulaBarView
        Me._secondDataSource.NoOpLevel(0)
        Me._secondDataSource.PrintRepeatRows(0)
        Me._secondDataSource.NoOpCount(0)
        Me._secondDataSource.NoOpCount2(30)
        Me._secondDataSource.ZoomLevel = 0
        Me._secondDataSource.Location = New System.Drawing.Point(468, 521)
        Me._secondDataSource.ColumnLimit = 50
        Me._secondDataSource.RowLimit(1000)
        Me._secondDataSource.WorkbookModified(False)
        Me._secondDataSource.DefaultAlignment(ViewMode.Normal)
        Me._secondDataSource.Name = "UC_FlightPlan1"
        Me._secondDataSource.PrintArea(String.Empty)
        Me._secondDataSource.PrintScale(0.0R)
        Me._secondDataSource.NoOpSetting(False)
        Me._secondDataSource.UnsupportedFactor(0.0R)
        Me._secondDataSource.UnsupportedScale(0.0R)
        Me._secondDataSource.UnsupportedFlagSetting2(False)
        Me._secondDataSource.FitToWidth(False)
        Me._secondDataSource.UnsupportedPrintTitles(String.Empty)
        Me._secondDataSource.UnsupportedState(False)
        Me._secondDataSource.GridlineWidth = 0
        Me._secondDataSource.PrintCopies = 0
        Me._secondDataSource.UnsupportedOption(0)
        Me._secondDataSource.PageSpacing(0)
        Me._secondDataSource.SetPrintReady(False)
        Me._secondDataSource.Size = New System.Drawing.Size(86, 108)
        Me._secondDataSource.TabIndex = 128
        Me._secondDataSource.SheetTitle(Nothing)
        Me._secondDataSource.NoOpLabel(String.Empty)
        Me._secondDataSource.NoOpText(String.Empty)
        Me._secondDataSource.UnsupportedSetting(0)
        Me._secondDataSource.NoOpIndex = 0
        Me._secondDataSource.Visible = False
        Me._secondDataSource.WorkbookSetState = resources.GetString("UC_FlightPlan1.WorkbookSetState")
        '
        '_firstDataSource
        '
        Me._firstDataSource.UnsupportedFlagSetting(False)
        Me._firstDataSource.BackgroundCalculation = False
        Me._firstDataSource.SetUserData(Nothing)
        Me._firstDataSource.Dock = System.Windows.Forms.DockStyle.Right
        Me._firstDataSource.UnsupportedMode = False
        Me._firstDataSource.DefaultEnabled = True
        Me._firstDataSource.SetFontBold(False)
        Me._firstDataSource.SetFontName("")
        Me._firstDataSource.SetFontSize(12)
        Me._firstDataSource.SetUnderline(False)
        Me._firstDataSource.FormulaBar = Me.FormulaBarView
        Me._firstDataSource.NoOpLevel(0)
        Me._firstDataSource.PrintRepeatRows(0)
        Me._firstDataSource.NoOpCount(0)
        Me._firstDataSource.NoOpCount2(30)
        Me._firstDataSource.ZoomLevel = 0
        Me._firstDataSource.Location = New System.Drawing.Point(565, 24)
        Me._firstDataSource.ColumnLimit = 50
        Me._firstDataSource.RowLimit(1000)
        Me._firstDataSource.WorkbookModified(False)
        Me._firstDataSource.DefaultAlignment(ViewMode.Normal)
        Me._firstDataSource.Name = "GroupBox2l1"
        Me._firstDataSource.PrintArea(String.Empty)
        Me._firstDataSource.PrintScale(0.0R)
        Me._firstDataSource.NoOpSetting(False)
        Me._firstDataSource.UnsupportedFactor(0.0R)
        Me._firstDataSource.UnsupportedScale(0.0R)
        Me._firstDataSource.UnsupportedFlagSetting2(False)
        Me._firstDataSource.FitToWidth(False)
        Me._firstDataSource.UnsupportedPrintTitles(String.Empty)
        Me._firstDataSource.UnsupportedState(False)
        Me._firstDataSource.GridlineWidth = 0
        Me._firstDataSource.PrintCopies = 0
        Me._firstDataSource.UnsupportedOption(0)
        Me._firstDataSource.PageSpacing(0)
        Me._firstDataSource.SetPrintReady(False)
        Me._firstDataSource.Size = New System.Drawing.Size(792, 738)
        Me._firstDataSource.TabIndex = 127
        Me._firstDataSource.SheetTitle(Nothing)
        Me._firstDataSource.NoOpLabel(String.Empty)
        Me._firstDataSource.NoOpText(String.Empty)
        Me._firstDataSource.UnsupportedSetting(0)
        Me._firstDataSource.NoOpIndex = 0
        Me._firstDataSource.WorkbookSetState = resources.GetString("GroupBox2l1.WorkbookSetState")
        '
        'ReportKindCheck
        '
        Me.ReportKindCheck.AutoSize = True
        Me.ReportKindCheck.Location = New System.Drawing.Point(351, 593)
        Me.ReportKindCheck.Name = "ReportKindCheck"
        Me.ReportKindCheck.Text = "ReportKindCheck"
        '
        '_printGridlinesCheck
        '
        Me._printGridlinesCheck.AutoSize = True
        Me._printGridlinesCheck.Location = New System.Drawing.Point(351, 616)
        Me._printGridlinesCheck.Name = "_printGridlinesCheck"
        Me._printGridlinesCheck.Text = "_printGridlinesCheck"
        '
        'ExportForm3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1357, 762)
        Me.Controls.Add(Me.ReportKindCheck)
        Me.Controls.Add(Me._printGridlinesCheck)
        Me.Controls.Add(Me._secondDataSource)
        Me.Controls.Add(Me._firstDataSource)
        Me.Controls.Add(Me._refreshButton)
        Me.Controls.Add(Me._exportTextBox)
        Me.Controls.Add(Me._exportCheck5)
        Me.Controls.Add(Me._compressCheck)
        Me.Controls.Add(Me._exportGroup)
        Me.Controls.Add(Me._enableSearchCheck)
        Me.Controls.Add(Me._checkOneCheck)
        Me.Controls.Add(Me._optionCheck3)
        Me.Controls.Add(Me._portTextBox)
        Me.Controls.Add(Me._hiddenCheck)
        Me.Controls.Add(Me._readOnlyCheck)
        Me.Controls.Add(Me._pathTextBox)
        Me.Controls.Add(Me._pathLabel)
        Me.Controls.Add(Me._pathCheck)
        Me.Controls.Add(Me.GetSave)
        Me.Controls.Add(Me._notifyCheck)
        Me.Controls.Add(Me._optionCheck2)
        Me.Controls.Add(Me._browseButton)
        Me.Controls.Add(Me.PreviewGroup)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Controls.Add(Me.MainMenu)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.FormulaBarView)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.InputGroup)
        Me.Controls.Add(Me.RunButton)
        Me.ForeColor = System.Drawing.Color.Aqua
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "Form1"
        Me.Text = "Filtering Amazon     "
        Me.InputGroup.ResumeLayout(False)
        Me.InputGroup.PerformLayout()
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.PreviewGroup.ResumeLayout(False)
        Me.PreviewGroup.PerformLayout()
        Me._exportGroup.ResumeLayout(False)
        Me._exportGroup.PerformLayout()
        CType(Me._fileWatcher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
