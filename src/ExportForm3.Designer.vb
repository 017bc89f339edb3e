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
        Me.GetFilter = New System.Windows.Forms.TextBox()
        Me.GetExtension = New System.Windows.Forms.TextBox()
        Me.Txtl7Addresstwoo = New System.Windows.Forms.TextBox()
        Me.GetName = New System.Windows.Forms.TextBox()
        Me.GetTitle = New System.Windows.Forms.TextBox()
        Me.GetComment = New System.Windows.Forms.TextBox()
        Me.GetSize = New System.Windows.Forms.TextBox()
        Me.GetDate = New System.Windows.Forms.TextBox()
        Me.GetTime = New System.Windows.Forms.TextBox()
        Me.GetHost = New System.Windows.Forms.TextBox()
        Me.Txtl13Emailo = New System.Windows.Forms.ComboBox()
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
        Me.Txtl8Dl = New System.Windows.Forms.TextBox()
        Me.MaxValueTextBox = New System.Windows.Forms.TextBox()
        Me.Txtl1No = New System.Windows.Forms.TextBox()
        Me.DefaultTextBox = New System.Windows.Forms.TextBox()
        Me.NoteTextBox = New System.Windows.Forms.TextBox()
        Me.LabelTextBox = New System.Windows.Forms.TextBox()
        Me.WidthTextBox = New System.Windows.Forms.TextBox()
        Me.HeightTextBox = New System.Windows.Forms.TextBox()
        Me.RowTextBox = New System.Windows.Forms.TextBox()
        Me.ColumnTextBox = New System.Windows.Forms.TextBox()
        Me.SheetNameTextBox = New System.Windows.Forms.TextBox()
        Me.FormatTextBox = New System.Windows.Forms.TextBox()
        Me.OverallExactTextBox = New System.Windows.Forms.TextBox()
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
        Me.GetExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowGridCheck = New System.Windows.Forms.CheckBox()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.GetEnableFilter = New System.Windows.Forms.CheckBox()
        Me.GetCheckTwo = New System.Windows.Forms.CheckBox()
        Me.FreezePanesCheck = New System.Windows.Forms.CheckBox()
        Me.PrintGridCheck = New System.Windows.Forms.CheckBox()
        Me.Chkp19Supplyp = New System.Windows.Forms.CheckBox()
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
        Me.Chkp6Itemnamep = New System.Windows.Forms.CheckBox()
        Me.EnabledCheck = New System.Windows.Forms.CheckBox()
        Me.Chkpsettingcbp = New System.Windows.Forms.CheckBox()
        Me.GetHideOnClose = New System.Windows.Forms.CheckBox()
        Me.GetStatus = New System.Windows.Forms.Label()
        Me.GetOptions = New System.Windows.Forms.GroupBox()
        Me.GetArchive = New System.Windows.Forms.CheckBox()
        Me.GetFlag = New System.Windows.Forms.CheckBox()
        Me.GetHint = New System.Windows.Forms.Label()
        Me.GetDelete = New System.Windows.Forms.CheckBox()
        Me.GetBrowse = New System.Windows.Forms.Button()
        Me.GetPath = New System.Windows.Forms.TextBox()
        Me.Btnp2Submit = New System.Windows.Forms.Label()
        Me.Txtp2Extractsymbol = New System.Windows.Forms.CheckBox()
        Me.GetSave = New System.Windows.Forms.Button()
        Me.GetNotify = New System.Windows.Forms.CheckBox()
        Me.GetVerbose = New System.Windows.Forms.CheckBox()
        Me.GetReadOnly = New System.Windows.Forms.CheckBox()
        Me.GetHidden = New System.Windows.Forms.CheckBox()
        Me.GetPort = New System.Windows.Forms.TextBox()
        Me.GetSsl = New System.Windows.Forms.CheckBox()
        Me.GetCheckOne = New System.Windows.Forms.CheckBox()
        Me.GetEnableSearch = New System.Windows.Forms.CheckBox()
        Me.GetCompress = New System.Windows.Forms.CheckBox()
        Me.DirectoryEntry1 = New System.DirectoryServices.DirectoryEntry()
        Me.GetLog = New System.Windows.Forms.CheckBox()
        Me.Txtrefreshsubbtn = New System.Windows.Forms.TextBox()
        Me.GetRefresh = New System.Windows.Forms.Button()
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher()
        Me.GetSecondaryRule = New PrintableWorkbookView()
        Me.GetPrimaryRule = New PrintableWorkbookView()
        Me.ReportKindCheck = New System.Windows.Forms.CheckBox()
        Me.AltPrintGridCheck = New System.Windows.Forms.CheckBox()
        Me.InputGroup.SuspendLayout()
        Me.MainMenu.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.PreviewGroup.SuspendLayout()
        Me.GetOptions.SuspendLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.InputGroup.Controls.Add(Me.GetFilter)
        Me.InputGroup.Controls.Add(Me.GetExtension)
        Me.InputGroup.Controls.Add(Me.Txtl7Addresstwoo)
        Me.InputGroup.Controls.Add(Me.GetName)
        Me.InputGroup.Controls.Add(Me.GetTitle)
        Me.InputGroup.Controls.Add(Me.GetComment)
        Me.InputGroup.Controls.Add(Me.GetSize)
        Me.InputGroup.Controls.Add(Me.GetDate)
        Me.InputGroup.Controls.Add(Me.GetTime)
        Me.InputGroup.Controls.Add(Me.GetHost)
        Me.InputGroup.Controls.Add(Me.Txtl13Emailo)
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
        Me.InputGroup.Controls.Add(Me.Txtl8Dl)
        Me.InputGroup.Controls.Add(Me.MaxValueTextBox)
        Me.InputGroup.Controls.Add(Me.Txtl1No)
        Me.InputGroup.Controls.Add(Me.DefaultTextBox)
        Me.InputGroup.Controls.Add(Me.NoteTextBox)
        Me.InputGroup.Controls.Add(Me.LabelTextBox)
        Me.InputGroup.Controls.Add(Me.WidthTextBox)
        Me.InputGroup.Controls.Add(Me.HeightTextBox)
        Me.InputGroup.Controls.Add(Me.RowTextBox)
        Me.InputGroup.Controls.Add(Me.ColumnTextBox)
        Me.InputGroup.Controls.Add(Me.SheetNameTextBox)
        Me.InputGroup.Controls.Add(Me.FormatTextBox)
        Me.InputGroup.Controls.Add(Me.OverallExactTextBox)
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
        'GetFilter
        '
        Me.GetFilter.Location = New System.Drawing.Point(7, 241)
        Me.GetFilter.Name = "Txtl9Countryo"
        Me.GetFilter.Size = New System.Drawing.Size(69, 19)
        Me.GetFilter.TabIndex = 114
        Me.GetFilter.Text = "Country No"
        '
        'GetExtension
        '
        Me.GetExtension.Location = New System.Drawing.Point(7, 161)
        Me.GetExtension.Name = "Txtl8Addressthree"
        Me.GetExtension.Size = New System.Drawing.Size(69, 19)
        Me.GetExtension.TabIndex = 113
        Me.GetExtension.Text = "Address Three"
        '
        'Txtl7Addresstwoo
        '
        Me.Txtl7Addresstwoo.Location = New System.Drawing.Point(7, 181)
        Me.Txtl7Addresstwoo.Name = "Txtl7Addresstwoo"
        Me.Txtl7Addresstwoo.Size = New System.Drawing.Size(69, 19)
        Me.Txtl7Addresstwoo.TabIndex = 112
        Me.Txtl7Addresstwoo.Text = "Address Two"
        '
        'GetName
        '
        Me.GetName.Location = New System.Drawing.Point(84, 261)
        Me.GetName.Name = "Txtl6Addressoneo"
        Me.GetName.Size = New System.Drawing.Size(247, 19)
        Me.GetName.TabIndex = 111
        '
        'GetTitle
        '
        Me.GetTitle.Location = New System.Drawing.Point(84, 241)
        Me.GetTitle.Name = "Txtl5Contactpersono"
        Me.GetTitle.Size = New System.Drawing.Size(247, 19)
        Me.GetTitle.TabIndex = 110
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
        'GetDate
        '
        Me.GetDate.Location = New System.Drawing.Point(84, 181)
        Me.GetDate.Name = "Txtl2Companynameo"
        Me.GetDate.Size = New System.Drawing.Size(247, 19)
        Me.GetDate.TabIndex = 107
        '
        'GetTime
        '
        Me.GetTime.Location = New System.Drawing.Point(84, 161)
        Me.GetTime.Name = "Txtlwareou"
        Me.GetTime.Size = New System.Drawing.Size(247, 19)
        Me.GetTime.TabIndex = 106
        '
        'GetHost
        '
        Me.GetHost.Location = New System.Drawing.Point(6, 15)
        Me.GetHost.Name = "Txtl14Telephoneo"
        Me.GetHost.Size = New System.Drawing.Size(69, 19)
        Me.GetHost.TabIndex = 105
        Me.GetHost.Text = "Warehouse"
        '
        'Txtl13Emailo
        '
        Me.Txtl13Emailo.FormattingEnabled = True
        Me.Txtl13Emailo.Location = New System.Drawing.Point(82, 15)
        Me.Txtl13Emailo.Name = "Txtl13Emailo"
        Me.Txtl13Emailo.Size = New System.Drawing.Size(247, 21)
        Me.Txtl13Emailo.TabIndex = 104
        Me.Txtl13Emailo.Text = "Enter Your Warehouse Here"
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
        'Txtl8Dl
        '
        Me.Txtl8Dl.Location = New System.Drawing.Point(6, 97)
        Me.Txtl8Dl.Name = "Txtl8Dl"
        Me.Txtl8Dl.Size = New System.Drawing.Size(69, 19)
        Me.Txtl8Dl.TabIndex = 93
        Me.Txtl8Dl.Text = "DL Number"
        '
        'MaxValueTextBox
        '
        Me.MaxValueTextBox.Location = New System.Drawing.Point(6, 117)
        Me.MaxValueTextBox.Name = "Txtl10Nin"
        Me.MaxValueTextBox.Size = New System.Drawing.Size(69, 19)
        Me.MaxValueTextBox.TabIndex = 92
        Me.MaxValueTextBox.Text = "CIN"
        '
        'Txtl1No
        '
        Me.Txtl1No.Location = New System.Drawing.Point(6, 57)
        Me.Txtl1No.Name = "Txtl1No"
        Me.Txtl1No.Size = New System.Drawing.Size(69, 19)
        Me.Txtl1No.TabIndex = 91
        Me.Txtl1No.Text = "PAN No"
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
        'OverallExactTextBox
        '
        Me.OverallExactTextBox.Location = New System.Drawing.Point(83, 137)
        Me.OverallExactTextBox.Name = "OverallExactTextBox"
        Me.OverallExactTextBox.Size = New System.Drawing.Size(247, 19)
        Me.OverallExactTextBox.TabIndex = 80
        Me.OverallExactTextBox.Text = ""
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
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.EditMenuItem, Me.GetExit})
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
        'GetExit
        '
        Me.GetExit.Name = "SettingsToolStripMenuItem"
        Me.GetExit.Size = New System.Drawing.Size(93, 20)
        Me.GetExit.Text = "Menu -Setting"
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
        Me.OptionsGroup.Controls.Add(Me.GetEnableFilter)
        Me.OptionsGroup.Controls.Add(Me.GetCheckTwo)
        Me.OptionsGroup.Controls.Add(Me.FreezePanesCheck)
        Me.OptionsGroup.Controls.Add(Me.PrintGridCheck)
        Me.OptionsGroup.Controls.Add(Me.Chkp19Supplyp)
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
        'GetEnableFilter
        '
        Me.GetEnableFilter.AutoSize = True
        Me.GetEnableFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetEnableFilter.ForeColor = System.Drawing.Color.White
        Me.GetEnableFilter.Location = New System.Drawing.Point(112, 252)
        Me.GetEnableFilter.Name = "Chkp23Igstp"
        Me.GetEnableFilter.Size = New System.Drawing.Size(83, 17)
        Me.GetEnableFilter.TabIndex = 122
        Me.GetEnableFilter.Text = "IGST(ItemTc)"
        Me.GetEnableFilter.UseVisualStyleBackColor = True
        '
        'GetCheckTwo
        '
        Me.GetCheckTwo.AutoSize = True
        Me.GetCheckTwo.Location = New System.Drawing.Point(14, 317)
        Me.GetCheckTwo.Name = "Chkp22Cgstp"
        Me.GetCheckTwo.Size = New System.Drawing.Size(82, 17)
        Me.GetCheckTwo.TabIndex = 103
        Me.GetCheckTwo.Text = "CGST(ItemTc)"
        Me.GetCheckTwo.UseVisualStyleBackColor = True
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
        'Chkp19Supplyp
        '
        Me.Chkp19Supplyp.AutoSize = True
        Me.Chkp19Supplyp.Location = New System.Drawing.Point(16, 226)
        Me.Chkp19Supplyp.Name = "Chkp19Supplyp"
        Me.Chkp19Supplyp.Size = New System.Drawing.Size(106, 17)
        Me.Chkp19Supplyp.TabIndex = 101
        Me.Chkp19Supplyp.Text = "SupplyType"
        Me.Chkp19Supplyp.UseVisualStyleBackColor = True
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
        Me.PreviewGroup.Controls.Add(Me.Chkp6Itemnamep)
        Me.PreviewGroup.Controls.Add(Me.EnabledCheck)
        Me.PreviewGroup.Controls.Add(Me.Chkpsettingcbp)
        Me.PreviewGroup.Controls.Add(Me.GetHideOnClose)
        Me.PreviewGroup.Controls.Add(Me.GetStatus)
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
        'Chkp6Itemnamep
        '
        Me.Chkp6Itemnamep.AutoSize = True
        Me.Chkp6Itemnamep.Location = New System.Drawing.Point(9, 80)
        Me.Chkp6Itemnamep.Name = "Chkp6Itemnamep"
        Me.Chkp6Itemnamep.Size = New System.Drawing.Size(107, 17)
        Me.Chkp6Itemnamep.TabIndex = 109
        Me.Chkp6Itemnamep.Text = "Item Quantity"
        Me.Chkp6Itemnamep.UseVisualStyleBackColor = True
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
        'Chkpsettingcbp
        '
        Me.Chkpsettingcbp.AutoSize = True
        Me.Chkpsettingcbp.Location = New System.Drawing.Point(10, 57)
        Me.Chkpsettingcbp.Name = "Chkpsettingcbp"
        Me.Chkpsettingcbp.Size = New System.Drawing.Size(102, 17)
        Me.Chkpsettingcbp.TabIndex = 110
        Me.Chkpsettingcbp.Text = "Sku(product)"
        Me.Chkpsettingcbp.UseVisualStyleBackColor = True
        '
        'GetHideOnClose
        '
        Me.GetHideOnClose.AutoSize = True
        Me.GetHideOnClose.Location = New System.Drawing.Point(9, 37)
        Me.GetHideOnClose.Name = "Lblp0Title"
        Me.GetHideOnClose.Size = New System.Drawing.Size(75, 17)
        Me.GetHideOnClose.TabIndex = 108
        Me.GetHideOnClose.Text = "Order Date"
        Me.GetHideOnClose.UseVisualStyleBackColor = True
        '
        'GetStatus
        '
        Me.GetStatus.AutoSize = True
        Me.GetStatus.Location = New System.Drawing.Point(11, 380)
        Me.GetStatus.Name = "ChkP3Eligible"
        Me.GetStatus.Size = New System.Drawing.Size(0, 13)
        Me.GetStatus.TabIndex = 74
        '
        'GetOptions
        '
        Me.GetOptions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GetOptions.BackColor = System.Drawing.Color.DimGray
        Me.GetOptions.Controls.Add(Me.GetArchive)
        Me.GetOptions.Controls.Add(Me.GetFlag)
        Me.GetOptions.Controls.Add(Me.GetHint)
        Me.GetOptions.Controls.Add(Me.GetDelete)
        Me.GetOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetOptions.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetOptions.Location = New System.Drawing.Point(12, 524)
        Me.GetOptions.Name = "GroupBox1p"
        Me.GetOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetOptions.Size = New System.Drawing.Size(208, 82)
        Me.GetOptions.TabIndex = 112
        Me.GetOptions.TabStop = False
        Me.GetOptions.Text = "Past/Unshipped Stuck Order Copy"
        '
        'GetArchive
        '
        Me.GetArchive.AutoSize = True
        Me.GetArchive.Location = New System.Drawing.Point(9, 59)
        Me.GetArchive.Name = "Btnp6Browseoverfiles"
        Me.GetArchive.Size = New System.Drawing.Size(191, 17)
        Me.GetArchive.TabIndex = 111
        Me.GetArchive.Text = "Browse Saved Files in This Folder"
        Me.GetArchive.UseVisualStyleBackColor = True
        '
        'GetFlag
        '
        Me.GetFlag.AutoSize = True
        Me.GetFlag.Location = New System.Drawing.Point(9, 39)
        Me.GetFlag.Name = "Txtp7Saveinextra"
        Me.GetFlag.Size = New System.Drawing.Size(174, 17)
        Me.GetFlag.TabIndex = 110
        Me.GetFlag.Text = "Save In Extra Folder(Paste Here)"
        Me.GetFlag.UseVisualStyleBackColor = True
        '
        'GetHint
        '
        Me.GetHint.AutoSize = True
        Me.GetHint.Location = New System.Drawing.Point(11, 380)
        Me.GetHint.Name = "Btnp5Stucksheetfileclick"
        Me.GetHint.Size = New System.Drawing.Size(0, 13)
        Me.GetHint.TabIndex = 74
        '
        'GetDelete
        '
        Me.GetDelete.AutoSize = True
        Me.GetDelete.Location = New System.Drawing.Point(9, 18)
        Me.GetDelete.Name = "Txtp4Stuckerp"
        Me.GetDelete.Size = New System.Drawing.Size(192, 17)
        Me.GetDelete.TabIndex = 92
        Me.GetDelete.Text = "This is common for both files"
        Me.GetDelete.UseVisualStyleBackColor = True
        '
        'GetBrowse
        '
        Me.GetBrowse.BackColor = System.Drawing.Color.DimGray
        Me.GetBrowse.ForeColor = System.Drawing.Color.Aqua
        Me.GetBrowse.Location = New System.Drawing.Point(136, 31)
        Me.GetBrowse.Name = "Lblp3Stuckfilesheet"
        Me.GetBrowse.Size = New System.Drawing.Size(112, 28)
        Me.GetBrowse.TabIndex = 109
        Me.GetBrowse.Text = "Stuck report"
        Me.GetBrowse.UseVisualStyleBackColor = False
        '
        'GetPath
        '
        Me.GetPath.AcceptsReturn = True
        Me.GetPath.BackColor = System.Drawing.Color.White
        Me.GetPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.GetPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetPath.Location = New System.Drawing.Point(351, 568)
        Me.GetPath.Margin = New System.Windows.Forms.Padding(2)
        Me.GetPath.MaximumSize = New System.Drawing.Size(100, 50)
        Me.GetPath.MaxLength = 0
        Me.GetPath.Name = "Chkp1Empname"
        Me.GetPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetPath.Size = New System.Drawing.Size(100, 20)
        Me.GetPath.TabIndex = 111
        '
        'Btnp2Submit
        '
        Me.Btnp2Submit.BackColor = System.Drawing.Color.Honeydew
        Me.Btnp2Submit.Cursor = System.Windows.Forms.Cursors.Default
        Me.Btnp2Submit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Btnp2Submit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btnp2Submit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Btnp2Submit.Location = New System.Drawing.Point(224, 568)
        Me.Btnp2Submit.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Btnp2Submit.Name = "Btnp2Submit"
        Me.Btnp2Submit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Btnp2Submit.Size = New System.Drawing.Size(121, 20)
        Me.Btnp2Submit.TabIndex = 113
        Me.Btnp2Submit.Text = "Semi Auto Mode"
        '
        'Txtp2Extractsymbol
        '
        Me.Txtp2Extractsymbol.BackColor = System.Drawing.Color.Honeydew
        Me.Txtp2Extractsymbol.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Txtp2Extractsymbol.Checked = True
        Me.Txtp2Extractsymbol.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Txtp2Extractsymbol.Cursor = System.Windows.Forms.Cursors.Default
        Me.Txtp2Extractsymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtp2Extractsymbol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Txtp2Extractsymbol.Location = New System.Drawing.Point(224, 544)
        Me.Txtp2Extractsymbol.Margin = New System.Windows.Forms.Padding(2)
        Me.Txtp2Extractsymbol.Name = "Txtp2Extractsymbol"
        Me.Txtp2Extractsymbol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtp2Extractsymbol.Size = New System.Drawing.Size(227, 17)
        Me.Txtp2Extractsymbol.TabIndex = 115
        Me.Txtp2Extractsymbol.Text = "Extract the data including the last"
        Me.Txtp2Extractsymbol.UseVisualStyleBackColor = False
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
        'GetNotify
        '
        Me.GetNotify.BackColor = System.Drawing.Color.Honeydew
        Me.GetNotify.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.GetNotify.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetNotify.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetNotify.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetNotify.Location = New System.Drawing.Point(224, 638)
        Me.GetNotify.Margin = New System.Windows.Forms.Padding(2)
        Me.GetNotify.Name = "Chkp4Checksku"
        Me.GetNotify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetNotify.Size = New System.Drawing.Size(227, 17)
        Me.GetNotify.TabIndex = 112
        Me.GetNotify.Text = "Check sku"
        Me.GetNotify.UseVisualStyleBackColor = False
        '
        'GetVerbose
        '
        Me.GetVerbose.AutoSize = True
        Me.GetVerbose.BackColor = System.Drawing.Color.Honeydew
        Me.GetVerbose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetVerbose.Location = New System.Drawing.Point(224, 522)
        Me.GetVerbose.Name = "Chkcomp3p4"
        Me.GetVerbose.Size = New System.Drawing.Size(132, 17)
        Me.GetVerbose.TabIndex = 114
        Me.GetVerbose.Text = "Save In All FileCurr"
        Me.GetVerbose.UseVisualStyleBackColor = False
        '
        'GetReadOnly
        '
        Me.GetReadOnly.BackColor = System.Drawing.Color.Honeydew
        Me.GetReadOnly.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.GetReadOnly.Checked = True
        Me.GetReadOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GetReadOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetReadOnly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetReadOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetReadOnly.Location = New System.Drawing.Point(11, 637)
        Me.GetReadOnly.Margin = New System.Windows.Forms.Padding(2)
        Me.GetReadOnly.Name = "Chkcomptabp5"
        Me.GetReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetReadOnly.Size = New System.Drawing.Size(184, 29)
        Me.GetReadOnly.TabIndex = 116
        Me.GetReadOnly.Text = "Common Tab =Unshipped"
        Me.GetReadOnly.UseVisualStyleBackColor = False
        Me.GetReadOnly.Visible = False
        '
        'GetHidden
        '
        Me.GetHidden.BackColor = System.Drawing.Color.White
        Me.GetHidden.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.GetHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetHidden.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GetHidden.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetHidden.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetHidden.Location = New System.Drawing.Point(222, 659)
        Me.GetHidden.Margin = New System.Windows.Forms.Padding(2)
        Me.GetHidden.Name = "Chkp6Saveallcurrakey"
        Me.GetHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetHidden.Size = New System.Drawing.Size(107, 33)
        Me.GetHidden.TabIndex = 117
        Me.GetHidden.Text = "Save Totall/Sku Sale"
        Me.GetHidden.UseVisualStyleBackColor = False
        Me.GetHidden.Visible = False
        '
        'GetPort
        '
        Me.GetPort.Location = New System.Drawing.Point(543, 524)
        Me.GetPort.Name = "Txtp7Other"
        Me.GetPort.Size = New System.Drawing.Size(11, 20)
        Me.GetPort.TabIndex = 120
        Me.GetPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GetSsl
        '
        Me.GetSsl.AutoSize = True
        Me.GetSsl.BackColor = System.Drawing.Color.Honeydew
        Me.GetSsl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetSsl.Location = New System.Drawing.Point(224, 593)
        Me.GetSsl.Name = "Chklastrow7p"
        Me.GetSsl.Size = New System.Drawing.Size(227, 17)
        Me.GetSsl.TabIndex = 121
        Me.GetSsl.Text = "Exclude Last Row =copynooftimes"
        Me.GetSsl.UseVisualStyleBackColor = False
        '
        'GetCheckOne
        '
        Me.GetCheckOne.AutoSize = True
        Me.GetCheckOne.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetCheckOne.ForeColor = System.Drawing.Color.White
        Me.GetCheckOne.Location = New System.Drawing.Point(128, 230)
        Me.GetCheckOne.Name = "Chkp8Mergeamazon"
        Me.GetCheckOne.Size = New System.Drawing.Size(75, 17)
        Me.GetCheckOne.TabIndex = 103
        Me.GetCheckOne.Text = "Merge Qty"
        Me.GetCheckOne.UseVisualStyleBackColor = True
        '
        'GetEnableSearch
        '
        Me.GetEnableSearch.AutoSize = True
        Me.GetEnableSearch.BackColor = System.Drawing.Color.Honeydew
        Me.GetEnableSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetEnableSearch.Location = New System.Drawing.Point(224, 616)
        Me.GetEnableSearch.Name = "Chkp9Automerge"
        Me.GetEnableSearch.Size = New System.Drawing.Size(213, 17)
        Me.GetEnableSearch.TabIndex = 122
        Me.GetEnableSearch.Text = "FINAL-Merge Qty Sku A-Z Pelneza"
        Me.GetEnableSearch.UseVisualStyleBackColor = False
        '
        'GetCompress
        '
        Me.GetCompress.AutoSize = True
        Me.GetCompress.BackColor = System.Drawing.Color.Honeydew
        Me.GetCompress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetCompress.Location = New System.Drawing.Point(12, 612)
        Me.GetCompress.Name = "Txtp10Mergingfile"
        Me.GetCompress.Size = New System.Drawing.Size(156, 17)
        Me.GetCompress.TabIndex = 123
        Me.GetCompress.Text = "Uncheck if You Are Merging"
        Me.GetCompress.UseVisualStyleBackColor = False
        Me.GetCompress.Visible = False
        '
        'GetLog
        '
        Me.GetLog.AutoSize = True
        Me.GetLog.Location = New System.Drawing.Point(12, 731)
        Me.GetLog.Name = "Chkrefresh7Exhautsted"
        Me.GetLog.Size = New System.Drawing.Size(158, 17)
        Me.GetLog.TabIndex = 124
        Me.GetLog.Text = "RefreshSub For Exhausted"
        Me.GetLog.UseVisualStyleBackColor = True
        '
        'Txtrefreshsubbtn
        '
        Me.Txtrefreshsubbtn.Location = New System.Drawing.Point(167, 731)
        Me.Txtrefreshsubbtn.Name = "Txtrefreshsubbtn"
        Me.Txtrefreshsubbtn.Size = New System.Drawing.Size(312, 20)
        Me.Txtrefreshsubbtn.TabIndex = 125
        '
        'GetRefresh
        '
        Me.GetRefresh.BackColor = System.Drawing.Color.DimGray
        Me.GetRefresh.ForeColor = System.Drawing.Color.Aqua
        Me.GetRefresh.Location = New System.Drawing.Point(485, 731)
        Me.GetRefresh.Name = "Btnrefreshsub"
        Me.GetRefresh.Size = New System.Drawing.Size(74, 22)
        Me.GetRefresh.TabIndex = 126
        Me.GetRefresh.Text = "Refresh_1"
        Me.GetRefresh.UseVisualStyleBackColor = False
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'GetSecondaryRule
        '
        Me.GetSecondaryRule.UnsupportedFlagSetting(False)
        Me.GetSecondaryRule.BackgroundCalculation = False
        Me.GetSecondaryRule.SetUserData(Nothing)
        Me.GetSecondaryRule.UnsupportedMode = False
        Me.GetSecondaryRule.DefaultEnabled = True
        Me.GetSecondaryRule.SetFontBold(False)
        Me.GetSecondaryRule.SetFontName("")
        Me.GetSecondaryRule.SetFontSize(12)
        Me.GetSecondaryRule.SetUnderline(False)
        Me.GetSecondaryRule.FormulaBar = Me.FormulaBarView
        Me.GetSecondaryRule.NoOpLevel(0)
        Me.GetSecondaryRule.PrintRepeatRows(0)
        Me.GetSecondaryRule.NoOpCount(0)
        Me.GetSecondaryRule.NoOpCount2(30)
        Me.GetSecondaryRule.ZoomLevel = 0
        Me.GetSecondaryRule.Location = New System.Drawing.Point(468, 521)
        Me.GetSecondaryRule.ColumnLimit = 50
        Me.GetSecondaryRule.RowLimit(1000)
        Me.GetSecondaryRule.WorkbookModified(False)
        Me.GetSecondaryRule.DefaultAlignment(ViewMode.Normal)
        Me.GetSecondaryRule.Name = "UC_FlightPlan1"
        Me.GetSecondaryRule.PrintArea(String.Empty)
        Me.GetSecondaryRule.PrintScale(0.0R)
        Me.GetSecondaryRule.NoOpSetting(False)
        Me.GetSecondaryRule.UnsupportedFactor(0.0R)
        Me.GetSecondaryRule.UnsupportedScale(0.0R)
        Me.GetSecondaryRule.UnsupportedFlagSetting2(False)
        Me.GetSecondaryRule.FitToWidth(False)
        Me.GetSecondaryRule.UnsupportedPrintTitles(String.Empty)
        Me.GetSecondaryRule.UnsupportedState(False)
        Me.GetSecondaryRule.GridlineWidth = 0
        Me.GetSecondaryRule.PrintCopies = 0
        Me.GetSecondaryRule.UnsupportedOption(0)
        Me.GetSecondaryRule.PageSpacing(0)
        Me.GetSecondaryRule.SetPrintReady(False)
        Me.GetSecondaryRule.Size = New System.Drawing.Size(86, 108)
        Me.GetSecondaryRule.TabIndex = 128
        Me.GetSecondaryRule.SheetTitle(Nothing)
        Me.GetSecondaryRule.NoOpLabel(String.Empty)
        Me.GetSecondaryRule.NoOpText(String.Empty)
        Me.GetSecondaryRule.UnsupportedSetting(0)
        Me.GetSecondaryRule.NoOpIndex = 0
        Me.GetSecondaryRule.Visible = False
        Me.GetSecondaryRule.WorkbookSetState = resources.GetString("UC_FlightPlan1.WorkbookSetState")
        '
        'GetPrimaryRule
        '
        Me.GetPrimaryRule.UnsupportedFlagSetting(False)
        Me.GetPrimaryRule.BackgroundCalculation = False
        Me.GetPrimaryRule.SetUserData(Nothing)
        Me.GetPrimaryRule.Dock = System.Windows.Forms.DockStyle.Right
        Me.GetPrimaryRule.UnsupportedMode = False
        Me.GetPrimaryRule.DefaultEnabled = True
        Me.GetPrimaryRule.SetFontBold(False)
        Me.GetPrimaryRule.SetFontName("")
        Me.GetPrimaryRule.SetFontSize(12)
        Me.GetPrimaryRule.SetUnderline(False)
        Me.GetPrimaryRule.FormulaBar = Me.FormulaBarView
        Me.GetPrimaryRule.NoOpLevel(0)
        Me.GetPrimaryRule.PrintRepeatRows(0)
        Me.GetPrimaryRule.NoOpCount(0)
        Me.GetPrimaryRule.NoOpCount2(30)
        Me.GetPrimaryRule.ZoomLevel = 0
        Me.GetPrimaryRule.Location = New System.Drawing.Point(565, 24)
        Me.GetPrimaryRule.ColumnLimit = 50
        Me.GetPrimaryRule.RowLimit(1000)
        Me.GetPrimaryRule.WorkbookModified(False)
        Me.GetPrimaryRule.DefaultAlignment(ViewMode.Normal)
        Me.GetPrimaryRule.Name = "GroupBox2l1"
        Me.GetPrimaryRule.PrintArea(String.Empty)
        Me.GetPrimaryRule.PrintScale(0.0R)
        Me.GetPrimaryRule.NoOpSetting(False)
        Me.GetPrimaryRule.UnsupportedFactor(0.0R)
        Me.GetPrimaryRule.UnsupportedScale(0.0R)
        Me.GetPrimaryRule.UnsupportedFlagSetting2(False)
        Me.GetPrimaryRule.FitToWidth(False)
        Me.GetPrimaryRule.UnsupportedPrintTitles(String.Empty)
        Me.GetPrimaryRule.UnsupportedState(False)
        Me.GetPrimaryRule.GridlineWidth = 0
        Me.GetPrimaryRule.PrintCopies = 0
        Me.GetPrimaryRule.UnsupportedOption(0)
        Me.GetPrimaryRule.PageSpacing(0)
        Me.GetPrimaryRule.SetPrintReady(False)
        Me.GetPrimaryRule.Size = New System.Drawing.Size(792, 738)
        Me.GetPrimaryRule.TabIndex = 127
        Me.GetPrimaryRule.SheetTitle(Nothing)
        Me.GetPrimaryRule.NoOpLabel(String.Empty)
        Me.GetPrimaryRule.NoOpText(String.Empty)
        Me.GetPrimaryRule.UnsupportedSetting(0)
        Me.GetPrimaryRule.NoOpIndex = 0
        Me.GetPrimaryRule.WorkbookSetState = resources.GetString("GroupBox2l1.WorkbookSetState")
        '
        'ReportKindCheck
        '
        Me.ReportKindCheck.AutoSize = True
        Me.ReportKindCheck.Location = New System.Drawing.Point(351, 593)
        Me.ReportKindCheck.Name = "ReportKindCheck"
        Me.ReportKindCheck.Text = "ReportKindCheck"
        '
        'AltPrintGridCheck
        '
        Me.AltPrintGridCheck.AutoSize = True
        Me.AltPrintGridCheck.Location = New System.Drawing.Point(351, 616)
        Me.AltPrintGridCheck.Name = "AltPrintGridCheck"
        Me.AltPrintGridCheck.Text = "AltPrintGridCheck"
        '
        'ExportForm3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1357, 762)
        Me.Controls.Add(Me.ReportKindCheck)
        Me.Controls.Add(Me.AltPrintGridCheck)
        Me.Controls.Add(Me.GetSecondaryRule)
        Me.Controls.Add(Me.GetPrimaryRule)
        Me.Controls.Add(Me.GetRefresh)
        Me.Controls.Add(Me.Txtrefreshsubbtn)
        Me.Controls.Add(Me.GetLog)
        Me.Controls.Add(Me.GetCompress)
        Me.Controls.Add(Me.GetOptions)
        Me.Controls.Add(Me.GetEnableSearch)
        Me.Controls.Add(Me.GetCheckOne)
        Me.Controls.Add(Me.GetSsl)
        Me.Controls.Add(Me.GetPort)
        Me.Controls.Add(Me.GetHidden)
        Me.Controls.Add(Me.GetReadOnly)
        Me.Controls.Add(Me.GetPath)
        Me.Controls.Add(Me.Btnp2Submit)
        Me.Controls.Add(Me.Txtp2Extractsymbol)
        Me.Controls.Add(Me.GetSave)
        Me.Controls.Add(Me.GetNotify)
        Me.Controls.Add(Me.GetVerbose)
        Me.Controls.Add(Me.GetBrowse)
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
        Me.GetOptions.ResumeLayout(False)
        Me.GetOptions.PerformLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
        AddHandler Me.RunButton.Click, AddressOf RunButtonClick
        AddHandler Me.ApplyButton.Click, AddressOf PrintClick
        AddHandler Me.ClearButton.Click, AddressOf PopulateControls
        AddHandler Me.GetSave.Click, AddressOf SaveAsClicked
        AddHandler Me.GetExit.Click, AddressOf ResetAndCloseClick
        AddHandler Me.GetCompress.CheckedChanged, AddressOf CompressCheckChanged
        AddHandler Me.GetLog.CheckedChanged, AddressOf LogCheckChanged
        AddHandler Me.GetRefresh.Click, AddressOf OpenOutputFolder
        AddHandler Me.Txtrefreshsubbtn.TextChanged, AddressOf OutputFolderTextChanged
        AddHandler Me.FreezePanesCheck.CheckedChanged, AddressOf OptionChanged01
        AddHandler Me.RightToLeftCheck.CheckedChanged, AddressOf OptionChanged02
        AddHandler Me.AutoFitCheck.CheckedChanged, AddressOf OptionChanged03
        AddHandler Me.WrapCellsCheck.CheckedChanged, AddressOf OptionChanged04
        AddHandler Me.ItalicCheck.CheckedChanged, AddressOf OptionChanged05
        AddHandler Me.WrapTextCheck.CheckedChanged, AddressOf OptionChanged06
        AddHandler Me.ShowGridCheck.CheckedChanged, AddressOf OptionChanged07
        AddHandler Me.ShowHeadersCheck.CheckedChanged, AddressOf OptionChanged08
        AddHandler Me.UnderlineCheck.CheckedChanged, AddressOf OptionChanged09
        AddHandler Me.HiddenRowsCheck.CheckedChanged, AddressOf OptionChanged10
        AddHandler Me.PrintGridCheck.CheckedChanged, AddressOf OptionChanged11
        AddHandler Me.Chkp19Supplyp.CheckedChanged, AddressOf OptionChanged12
        AddHandler Me.MergeCellsCheck.CheckedChanged, AddressOf OptionChanged13
        AddHandler Me.LockCellsCheck.CheckedChanged, AddressOf OptionChanged14
        AddHandler Me.GetCheckTwo.CheckedChanged, AddressOf OptionChanged15
        AddHandler Me.EnabledCheck.CheckedChanged, AddressOf OptionChanged16
        AddHandler Me.GetHideOnClose.CheckedChanged, AddressOf OptionChanged17
        AddHandler Me.BoldHeadersCheck.CheckedChanged, AddressOf OptionChanged18
        AddHandler Me.Chkp6Itemnamep.CheckedChanged, AddressOf OptionChanged19
        AddHandler Me.Chkpsettingcbp.CheckedChanged, AddressOf OptionChanged21
        AddHandler Me.GetNotify.CheckedChanged, AddressOf OptionChanged23
        AddHandler Me.AltPrintGridCheck.CheckedChanged, AddressOf OptionChanged11
        AddHandler Me.IndentTextBox.TextChanged, AddressOf SettingChanged01
        AddHandler Me.AlignTextBox.TextChanged, AddressOf SettingChanged02
        AddHandler Me.BorderTextBox.TextChanged, AddressOf SettingChanged03
        AddHandler Me.ColorTextBox.TextChanged, AddressOf SettingChanged04
        AddHandler Me.FontSizeTextBox.TextChanged, AddressOf SettingChanged05
        AddHandler Me.OverallExactTextBox.TextChanged, AddressOf SettingChanged06
        AddHandler Me.GetTime.TextChanged, AddressOf SettingChanged07
        AddHandler Me.GetDate.TextChanged, AddressOf SettingChanged08
        AddHandler Me.GetSize.TextChanged, AddressOf SettingChanged09
        AddHandler Me.GetComment.TextChanged, AddressOf SettingChanged10
        AddHandler Me.GetTitle.TextChanged, AddressOf SettingChanged11
        AddHandler Me.GetName.TextChanged, AddressOf SettingChanged12
        AddHandler Me.FormatTextBox.TextChanged, AddressOf SettingChanged13
        AddHandler Me.SheetNameTextBox.TextChanged, AddressOf SettingChanged14
        AddHandler Me.ColumnTextBox.TextChanged, AddressOf SettingChanged15
        AddHandler Me.RowTextBox.TextChanged, AddressOf SettingChanged16
        AddHandler Me.HeightTextBox.TextChanged, AddressOf SettingChanged17
        AddHandler Me.WidthTextBox.TextChanged, AddressOf SettingChanged18
        AddHandler Me.LabelTextBox.TextChanged, AddressOf SettingChanged19
        AddHandler Me.NoteTextBox.TextChanged, AddressOf SettingChanged20

    End Sub
End Class
