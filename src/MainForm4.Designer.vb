Partial Public NotInheritable Class MainForm4
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.PrimaryGroup = New System.Windows.Forms.GroupBox()
        Me.PrimaryButton = New System.Windows.Forms.Button()
        Me.SecondaryButton = New System.Windows.Forms.Button()
        Me.ThirdButton = New System.Windows.Forms.Button()
        Me.FourthButton = New System.Windows.Forms.Button()
        Me.PrimaryLabel = New System.Windows.Forms.Label()
        Me.SecondGroup = New System.Windows.Forms.GroupBox()
        Me.ReportButton1 = New System.Windows.Forms.Button()
        Me.ReportButton2 = New System.Windows.Forms.Button()
        Me.ReportButton3 = New System.Windows.Forms.Button()
        Me.ReportButton4 = New System.Windows.Forms.Button()
        Me.ReportButton5 = New System.Windows.Forms.Button()
        Me.ReportButton6 = New System.Windows.Forms.Button()
        Me.SecondaryLabel = New System.Windows.Forms.Label()
        Me.ThirdGroup = New System.Windows.Forms.GroupBox()
        Me.FifthButton = New System.Windows.Forms.Button()
        Me.SixthButton = New System.Windows.Forms.Button()
        Me.SeventhButton = New System.Windows.Forms.Button()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.FourthGroup = New System.Windows.Forms.GroupBox()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.LoadButton = New System.Windows.Forms.Button()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.NextPeriodButton = New System.Windows.Forms.Button()
        Me.FinishButton = New System.Windows.Forms.Button()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.OptionsPanel = New System.Windows.Forms.GroupBox()
        Me.EighthButton = New System.Windows.Forms.Button()
        Me.NinthButton = New System.Windows.Forms.Button()
        Me.TenthButton = New System.Windows.Forms.Button()
        Me.EleventhButton = New System.Windows.Forms.Button()
        Me.CheckoutButton = New System.Windows.Forms.Button()
        Me.FifthGroup = New System.Windows.Forms.GroupBox()
        Me.TwelfthButton = New System.Windows.Forms.Button()
        Me.ThirteenthButton = New System.Windows.Forms.Button()
        Me.FourteenthButton = New System.Windows.Forms.Button()
        Me.FifteenthButton = New System.Windows.Forms.Button()
        Me.SixteenthButton = New System.Windows.Forms.Button()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.SixthGroup = New System.Windows.Forms.GroupBox()
        Me.SeventeenthButton = New System.Windows.Forms.Button()
        Me.EighteenthButton = New System.Windows.Forms.Button()
        Me.NineteenthButton = New System.Windows.Forms.Button()
        Me.TwentiethButton = New System.Windows.Forms.Button()
        Me.TwentyFirstButton = New System.Windows.Forms.Button()
        Me.SixthLabel = New System.Windows.Forms.Label()
        Me.SeventhGroup = New System.Windows.Forms.GroupBox()
        Me.TwentySecondButton = New System.Windows.Forms.Button()
        Me.TwentyThirdButton = New System.Windows.Forms.Button()
        Me.TwentyFourthButton = New System.Windows.Forms.Button()
        Me.TwentyFifthButton = New System.Windows.Forms.Button()
        Me.TwentySixthButton = New System.Windows.Forms.Button()
        Me.SeventhLabel = New System.Windows.Forms.Label()
        Me.FirstActionButton = New System.Windows.Forms.Button()
        Me.CancelActionButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.FirstTextBox = New System.Windows.Forms.TextBox()
        Me.SecondTextBox = New System.Windows.Forms.TextBox()
        Me.ThirdTextBox = New System.Windows.Forms.TextBox()
        Me.FourthTextBox = New System.Windows.Forms.TextBox()
        Me.StatusTextBox = New System.Windows.Forms.TextBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionTwoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistoryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecordsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestoreMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiagnosticsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.ResizeHelper = New LarcomAndYoung.Windows.Forms.ReSize(Me._components)
        Me.PrimaryGroup.SuspendLayout()
        Me.SecondGroup.SuspendLayout()
        Me.ThirdGroup.SuspendLayout()
        Me.FourthGroup.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.FifthGroup.SuspendLayout()
        Me.SixthGroup.SuspendLayout()
        Me.SeventhGroup.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PrimaryGroup
        '
        Me.PrimaryGroup.Location = New System.Drawing.Point(10, 30)
        Me.PrimaryGroup.Name = "PrimaryGroup"
        Me.PrimaryGroup.Size = New System.Drawing.Size(290, 262)
        Me.PrimaryGroup.TabIndex = 0
        Me.PrimaryGroup.Text = "PrimaryGroup"
        Me.PrimaryGroup.TabStop = False
        Me.PrimaryGroup.Controls.Add(Me.PrimaryButton)
        Me.PrimaryGroup.Controls.Add(Me.SecondaryButton)
        Me.PrimaryGroup.Controls.Add(Me.ThirdButton)
        Me.PrimaryGroup.Controls.Add(Me.FourthButton)
        Me.PrimaryGroup.Controls.Add(Me.PrimaryLabel)
        '
        'PrimaryButton
        '
        Me.PrimaryButton.Location = New System.Drawing.Point(10, 20)
        Me.PrimaryButton.Name = "PrimaryButton"
        Me.PrimaryButton.Size = New System.Drawing.Size(270, 30)
        Me.PrimaryButton.TabIndex = 1
        Me.PrimaryButton.Text = "PrimaryButton"
        Me.PrimaryButton.UseVisualStyleBackColor = True
        '
        'SecondaryButton
        '
        Me.SecondaryButton.Location = New System.Drawing.Point(10, 54)
        Me.SecondaryButton.Name = "SecondaryButton"
        Me.SecondaryButton.Size = New System.Drawing.Size(270, 30)
        Me.SecondaryButton.TabIndex = 2
        Me.SecondaryButton.Text = "SecondaryButton"
        Me.SecondaryButton.UseVisualStyleBackColor = True
        '
        'ThirdButton
        '
        Me.ThirdButton.Location = New System.Drawing.Point(10, 88)
        Me.ThirdButton.Name = "ThirdButton"
        Me.ThirdButton.Size = New System.Drawing.Size(270, 30)
        Me.ThirdButton.TabIndex = 3
        Me.ThirdButton.Text = "ThirdButton"
        Me.ThirdButton.UseVisualStyleBackColor = True
        '
        'FourthButton
        '
        Me.FourthButton.Location = New System.Drawing.Point(10, 122)
        Me.FourthButton.Name = "FourthButton"
        Me.FourthButton.Size = New System.Drawing.Size(270, 30)
        Me.FourthButton.TabIndex = 4
        Me.FourthButton.Text = "FourthButton"
        Me.FourthButton.UseVisualStyleBackColor = True
        '
        'PrimaryLabel
        '
        Me.PrimaryLabel.Location = New System.Drawing.Point(10, 156)
        Me.PrimaryLabel.Name = "PrimaryLabel"
        Me.PrimaryLabel.Size = New System.Drawing.Size(270, 23)
        Me.PrimaryLabel.TabIndex = 5
        Me.PrimaryLabel.Text = "PrimaryLabel"
        '
        'SecondGroup
        '
        Me.SecondGroup.Location = New System.Drawing.Point(310, 30)
        Me.SecondGroup.Name = "SecondGroup"
        Me.SecondGroup.Size = New System.Drawing.Size(290, 262)
        Me.SecondGroup.TabIndex = 6
        Me.SecondGroup.Text = "SecondGroup"
        Me.SecondGroup.TabStop = False
        Me.SecondGroup.Controls.Add(Me.ReportButton1)
        Me.SecondGroup.Controls.Add(Me.ReportButton2)
        Me.SecondGroup.Controls.Add(Me.ReportButton3)
        Me.SecondGroup.Controls.Add(Me.ReportButton4)
        Me.SecondGroup.Controls.Add(Me.ReportButton5)
        Me.SecondGroup.Controls.Add(Me.ReportButton6)
        Me.SecondGroup.Controls.Add(Me.SecondaryLabel)
        '
        'ReportButton1
        '
        Me.ReportButton1.Location = New System.Drawing.Point(10, 20)
        Me.ReportButton1.Name = "ReportButton1"
        Me.ReportButton1.Size = New System.Drawing.Size(270, 30)
        Me.ReportButton1.TabIndex = 7
        Me.ReportButton1.Text = "ReportButton1"
        Me.ReportButton1.UseVisualStyleBackColor = True
        '
        'ReportButton2
        '
        Me.ReportButton2.Location = New System.Drawing.Point(10, 54)
        Me.ReportButton2.Name = "ReportButton2"
        Me.ReportButton2.Size = New System.Drawing.Size(270, 30)
        Me.ReportButton2.TabIndex = 8
        Me.ReportButton2.Text = "ReportButton2"
        Me.ReportButton2.UseVisualStyleBackColor = True
        '
        'ReportButton3
        '
        Me.ReportButton3.Location = New System.Drawing.Point(10, 88)
        Me.ReportButton3.Name = "ReportButton3"
        Me.ReportButton3.Size = New System.Drawing.Size(270, 30)
        Me.ReportButton3.TabIndex = 9
        Me.ReportButton3.Text = "ReportButton3"
        Me.ReportButton3.UseVisualStyleBackColor = True
        '
        'ReportButton4
        '
        Me.ReportButton4.Location = New System.Drawing.Point(10, 122)
        Me.ReportButton4.Name = "ReportButton4"
        Me.ReportButton4.Size = New System.Drawing.Size(270, 30)
        Me.ReportButton4.TabIndex = 10
        Me.ReportButton4.Text = "ReportButton4"
        Me.ReportButton4.UseVisualStyleBackColor = True
        '
        'ReportButton5
        '
        Me.ReportButton5.Location = New System.Drawing.Point(10, 156)
        Me.ReportButton5.Name = "ReportButton5"
        Me.ReportButton5.Size = New System.Drawing.Size(270, 30)
        Me.ReportButton5.TabIndex = 11
        Me.ReportButton5.Text = "ReportButton5"
        Me.ReportButton5.UseVisualStyleBackColor = True
        '
        'ReportButton6
        '
        Me.ReportButton6.Location = New System.Drawing.Point(10, 190)
        Me.ReportButton6.Name = "ReportButton6"
        Me.ReportButton6.Size = New System.Drawing.Size(270, 30)
        Me.ReportButton6.TabIndex = 12
        Me.ReportButton6.Text = "ReportButton6"
        Me.ReportButton6.UseVisualStyleBackColor = True
        '
        'SecondaryLabel
        '
        Me.SecondaryLabel.Location = New System.Drawing.Point(10, 224)
        Me.SecondaryLabel.Name = "SecondaryLabel"
        Me.SecondaryLabel.Size = New System.Drawing.Size(270, 23)
        Me.SecondaryLabel.TabIndex = 13
        Me.SecondaryLabel.Text = "SecondaryLabel"
        '
        'ThirdGroup
        '
        Me.ThirdGroup.Location = New System.Drawing.Point(610, 30)
        Me.ThirdGroup.Name = "ThirdGroup"
        Me.ThirdGroup.Size = New System.Drawing.Size(290, 262)
        Me.ThirdGroup.TabIndex = 14
        Me.ThirdGroup.Text = "ThirdGroup"
        Me.ThirdGroup.TabStop = False
        Me.ThirdGroup.Controls.Add(Me.FifthButton)
        Me.ThirdGroup.Controls.Add(Me.SixthButton)
        Me.ThirdGroup.Controls.Add(Me.SeventhButton)
        Me.ThirdGroup.Controls.Add(Me.ThirdLabel)
        '
        'FifthButton
        '
        Me.FifthButton.Location = New System.Drawing.Point(10, 20)
        Me.FifthButton.Name = "FifthButton"
        Me.FifthButton.Size = New System.Drawing.Size(270, 30)
        Me.FifthButton.TabIndex = 15
        Me.FifthButton.Text = "FifthButton"
        Me.FifthButton.UseVisualStyleBackColor = True
        '
        'SixthButton
        '
        Me.SixthButton.Location = New System.Drawing.Point(10, 54)
        Me.SixthButton.Name = "SixthButton"
        Me.SixthButton.Size = New System.Drawing.Size(270, 30)
        Me.SixthButton.TabIndex = 16
        Me.SixthButton.Text = "SixthButton"
        Me.SixthButton.UseVisualStyleBackColor = True
        '
        'SeventhButton
        '
        Me.SeventhButton.Location = New System.Drawing.Point(10, 88)
        Me.SeventhButton.Name = "SeventhButton"
        Me.SeventhButton.Size = New System.Drawing.Size(270, 30)
        Me.SeventhButton.TabIndex = 17
        Me.SeventhButton.Text = "SeventhButton"
        Me.SeventhButton.UseVisualStyleBackColor = True
        '
        'ThirdLabel
        '
        Me.ThirdLabel.Location = New System.Drawing.Point(10, 122)
        Me.ThirdLabel.Name = "ThirdLabel"
        Me.ThirdLabel.Size = New System.Drawing.Size(270, 23)
        Me.ThirdLabel.TabIndex = 18
        Me.ThirdLabel.Text = "ThirdLabel"
        '
        'FourthGroup
        '
        Me.FourthGroup.Location = New System.Drawing.Point(910, 30)
        Me.FourthGroup.Name = "FourthGroup"
        Me.FourthGroup.Size = New System.Drawing.Size(290, 262)
        Me.FourthGroup.TabIndex = 19
        Me.FourthGroup.Text = "FourthGroup"
        Me.FourthGroup.TabStop = False
        Me.FourthGroup.Controls.Add(Me.StartButton)
        Me.FourthGroup.Controls.Add(Me.LoadButton)
        Me.FourthGroup.Controls.Add(Me.BrowseButton)
        Me.FourthGroup.Controls.Add(Me.NextPeriodButton)
        Me.FourthGroup.Controls.Add(Me.FinishButton)
        Me.FourthGroup.Controls.Add(Me.FourthLabel)
        '
        'StartButton
        '
        Me.StartButton.Location = New System.Drawing.Point(10, 20)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(270, 30)
        Me.StartButton.TabIndex = 20
        Me.StartButton.Text = "StartButton"
        Me.StartButton.UseVisualStyleBackColor = True
        '
        'LoadButton
        '
        Me.LoadButton.Location = New System.Drawing.Point(10, 54)
        Me.LoadButton.Name = "LoadButton"
        Me.LoadButton.Size = New System.Drawing.Size(270, 30)
        Me.LoadButton.TabIndex = 21
        Me.LoadButton.Text = "LoadButton"
        Me.LoadButton.UseVisualStyleBackColor = True
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(10, 88)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(270, 30)
        Me.BrowseButton.TabIndex = 22
        Me.BrowseButton.Text = "BrowseButton"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'NextPeriodButton
        '
        Me.NextPeriodButton.Location = New System.Drawing.Point(10, 122)
        Me.NextPeriodButton.Name = "NextPeriodButton"
        Me.NextPeriodButton.Size = New System.Drawing.Size(270, 30)
        Me.NextPeriodButton.TabIndex = 23
        Me.NextPeriodButton.Text = "NextPeriodButton"
        Me.NextPeriodButton.UseVisualStyleBackColor = True
        '
        'FinishButton
        '
        Me.FinishButton.Location = New System.Drawing.Point(10, 156)
        Me.FinishButton.Name = "FinishButton"
        Me.FinishButton.Size = New System.Drawing.Size(270, 30)
        Me.FinishButton.TabIndex = 24
        Me.FinishButton.Text = "FinishButton"
        Me.FinishButton.UseVisualStyleBackColor = True
        '
        'FourthLabel
        '
        Me.FourthLabel.Location = New System.Drawing.Point(10, 190)
        Me.FourthLabel.Name = "FourthLabel"
        Me.FourthLabel.Size = New System.Drawing.Size(270, 23)
        Me.FourthLabel.TabIndex = 25
        Me.FourthLabel.Text = "FourthLabel"
        '
        'OptionsPanel
        '
        Me.OptionsPanel.Location = New System.Drawing.Point(10, 298)
        Me.OptionsPanel.Name = "OptionsPanel"
        Me.OptionsPanel.Size = New System.Drawing.Size(290, 255)
        Me.OptionsPanel.TabIndex = 26
        Me.OptionsPanel.Text = "OptionsPanel"
        Me.OptionsPanel.TabStop = False
        Me.OptionsPanel.Controls.Add(Me.EighthButton)
        Me.OptionsPanel.Controls.Add(Me.NinthButton)
        Me.OptionsPanel.Controls.Add(Me.TenthButton)
        Me.OptionsPanel.Controls.Add(Me.EleventhButton)
        Me.OptionsPanel.Controls.Add(Me.CheckoutButton)
        '
        'EighthButton
        '
        Me.EighthButton.Location = New System.Drawing.Point(10, 20)
        Me.EighthButton.Name = "EighthButton"
        Me.EighthButton.Size = New System.Drawing.Size(270, 30)
        Me.EighthButton.TabIndex = 27
        Me.EighthButton.Text = "EighthButton"
        Me.EighthButton.UseVisualStyleBackColor = True
        '
        'NinthButton
        '
        Me.NinthButton.Location = New System.Drawing.Point(10, 54)
        Me.NinthButton.Name = "NinthButton"
        Me.NinthButton.Size = New System.Drawing.Size(270, 30)
        Me.NinthButton.TabIndex = 28
        Me.NinthButton.Text = "NinthButton"
        Me.NinthButton.UseVisualStyleBackColor = True
        '
        'TenthButton
        '
        Me.TenthButton.Location = New System.Drawing.Point(10, 88)
        Me.TenthButton.Name = "TenthButton"
        Me.TenthButton.Size = New System.Drawing.Size(270, 30)
        Me.TenthButton.TabIndex = 29
        Me.TenthButton.Text = "TenthButton"
        Me.TenthButton.UseVisualStyleBackColor = True
        '
        'EleventhButton
        '
        Me.EleventhButton.Location = New System.Drawing.Point(10, 122)
        Me.EleventhButton.Name = "EleventhButton"
        Me.EleventhButton.Size = New System.Drawing.Size(270, 30)
        Me.EleventhButton.TabIndex = 30
        Me.EleventhButton.Text = "EleventhButton"
        Me.EleventhButton.UseVisualStyleBackColor = True
        '
        'CheckoutButton
        '
        Me.CheckoutButton.Location = New System.Drawing.Point(10, 156)
        Me.CheckoutButton.Name = "CheckoutButton"
        Me.CheckoutButton.Size = New System.Drawing.Size(270, 30)
        Me.CheckoutButton.TabIndex = 31
        Me.CheckoutButton.Text = "CheckoutButton"
        Me.CheckoutButton.UseVisualStyleBackColor = True
        '
        'FifthGroup
        '
        Me.FifthGroup.Location = New System.Drawing.Point(310, 298)
        Me.FifthGroup.Name = "FifthGroup"
        Me.FifthGroup.Size = New System.Drawing.Size(290, 255)
        Me.FifthGroup.TabIndex = 32
        Me.FifthGroup.Text = "FifthGroup"
        Me.FifthGroup.TabStop = False
        Me.FifthGroup.Controls.Add(Me.TwelfthButton)
        Me.FifthGroup.Controls.Add(Me.ThirteenthButton)
        Me.FifthGroup.Controls.Add(Me.FourteenthButton)
        Me.FifthGroup.Controls.Add(Me.FifteenthButton)
        Me.FifthGroup.Controls.Add(Me.SixteenthButton)
        Me.FifthGroup.Controls.Add(Me.FifthLabel)
        '
        'TwelfthButton
        '
        Me.TwelfthButton.Location = New System.Drawing.Point(10, 20)
        Me.TwelfthButton.Name = "TwelfthButton"
        Me.TwelfthButton.Size = New System.Drawing.Size(270, 30)
        Me.TwelfthButton.TabIndex = 33
        Me.TwelfthButton.Text = "TwelfthButton"
        Me.TwelfthButton.UseVisualStyleBackColor = True
        '
        'ThirteenthButton
        '
        Me.ThirteenthButton.Location = New System.Drawing.Point(10, 54)
        Me.ThirteenthButton.Name = "ThirteenthButton"
        Me.ThirteenthButton.Size = New System.Drawing.Size(270, 30)
        Me.ThirteenthButton.TabIndex = 34
        Me.ThirteenthButton.Text = "ThirteenthButton"
        Me.ThirteenthButton.UseVisualStyleBackColor = True
        '
        'FourteenthButton
        '
        Me.FourteenthButton.Location = New System.Drawing.Point(10, 88)
        Me.FourteenthButton.Name = "FourteenthButton"
        Me.FourteenthButton.Size = New System.Drawing.Size(270, 30)
        Me.FourteenthButton.TabIndex = 35
        Me.FourteenthButton.Text = "FourteenthButton"
        Me.FourteenthButton.UseVisualStyleBackColor = True
        '
        'FifteenthButton
        '
        Me.FifteenthButton.Location = New System.Drawing.Point(10, 122)
        Me.FifteenthButton.Name = "FifteenthButton"
        Me.FifteenthButton.Size = New System.Drawing.Size(270, 30)
        Me.FifteenthButton.TabIndex = 36
        Me.FifteenthButton.Text = "FifteenthButton"
        Me.FifteenthButton.UseVisualStyleBackColor = True
        '
        'SixteenthButton
        '
        Me.SixteenthButton.Location = New System.Drawing.Point(10, 156)
        Me.SixteenthButton.Name = "SixteenthButton"
        Me.SixteenthButton.Size = New System.Drawing.Size(270, 30)
        Me.SixteenthButton.TabIndex = 37
        Me.SixteenthButton.Text = "SixteenthButton"
        Me.SixteenthButton.UseVisualStyleBackColor = True
        '
        'FifthLabel
        '
        Me.FifthLabel.Location = New System.Drawing.Point(10, 190)
        Me.FifthLabel.Name = "FifthLabel"
        Me.FifthLabel.Size = New System.Drawing.Size(270, 23)
        Me.FifthLabel.TabIndex = 38
        Me.FifthLabel.Text = "FifthLabel"
        '
        'SixthGroup
        '
        Me.SixthGroup.Location = New System.Drawing.Point(610, 298)
        Me.SixthGroup.Name = "SixthGroup"
        Me.SixthGroup.Size = New System.Drawing.Size(290, 255)
        Me.SixthGroup.TabIndex = 39
        Me.SixthGroup.Text = "SixthGroup"
        Me.SixthGroup.TabStop = False
        Me.SixthGroup.Controls.Add(Me.SeventeenthButton)
        Me.SixthGroup.Controls.Add(Me.EighteenthButton)
        Me.SixthGroup.Controls.Add(Me.NineteenthButton)
        Me.SixthGroup.Controls.Add(Me.TwentiethButton)
        Me.SixthGroup.Controls.Add(Me.TwentyFirstButton)
        Me.SixthGroup.Controls.Add(Me.SixthLabel)
        '
        'SeventeenthButton
        '
        Me.SeventeenthButton.Location = New System.Drawing.Point(10, 20)
        Me.SeventeenthButton.Name = "SeventeenthButton"
        Me.SeventeenthButton.Size = New System.Drawing.Size(270, 30)
        Me.SeventeenthButton.TabIndex = 40
        Me.SeventeenthButton.Text = "SeventeenthButton"
        Me.SeventeenthButton.UseVisualStyleBackColor = True
        '
        'EighteenthButton
        '
        Me.EighteenthButton.Location = New System.Drawing.Point(10, 54)
        Me.EighteenthButton.Name = "EighteenthButton"
        Me.EighteenthButton.Size = New System.Drawing.Size(270, 30)
        Me.EighteenthButton.TabIndex = 41
        Me.EighteenthButton.Text = "EighteenthButton"
        Me.EighteenthButton.UseVisualStyleBackColor = True
        '
        'NineteenthButton
        '
        Me.NineteenthButton.Location = New System.Drawing.Point(10, 88)
        Me.NineteenthButton.Name = "NineteenthButton"
        Me.NineteenthButton.Size = New System.Drawing.Size(270, 30)
        Me.NineteenthButton.TabIndex = 42
        Me.NineteenthButton.Text = "NineteenthButton"
        Me.NineteenthButton.UseVisualStyleBackColor = True
        '
        'TwentiethButton
        '
        Me.TwentiethButton.Location = New System.Drawing.Point(10, 122)
        Me.TwentiethButton.Name = "TwentiethButton"
        Me.TwentiethButton.Size = New System.Drawing.Size(270, 30)
        Me.TwentiethButton.TabIndex = 43
        Me.TwentiethButton.Text = "TwentiethButton"
        Me.TwentiethButton.UseVisualStyleBackColor = True
        '
        'TwentyFirstButton
        '
        Me.TwentyFirstButton.Location = New System.Drawing.Point(10, 156)
        Me.TwentyFirstButton.Name = "TwentyFirstButton"
        Me.TwentyFirstButton.Size = New System.Drawing.Size(270, 30)
        Me.TwentyFirstButton.TabIndex = 44
        Me.TwentyFirstButton.Text = "TwentyFirstButton"
        Me.TwentyFirstButton.UseVisualStyleBackColor = True
        '
        'SixthLabel
        '
        Me.SixthLabel.Location = New System.Drawing.Point(10, 190)
        Me.SixthLabel.Name = "SixthLabel"
        Me.SixthLabel.Size = New System.Drawing.Size(270, 23)
        Me.SixthLabel.TabIndex = 45
        Me.SixthLabel.Text = "SixthLabel"
        '
        'SeventhGroup
        '
        Me.SeventhGroup.Location = New System.Drawing.Point(910, 298)
        Me.SeventhGroup.Name = "SeventhGroup"
        Me.SeventhGroup.Size = New System.Drawing.Size(290, 255)
        Me.SeventhGroup.TabIndex = 46
        Me.SeventhGroup.Text = "SeventhGroup"
        Me.SeventhGroup.TabStop = False
        Me.SeventhGroup.Controls.Add(Me.TwentySecondButton)
        Me.SeventhGroup.Controls.Add(Me.TwentyThirdButton)
        Me.SeventhGroup.Controls.Add(Me.TwentyFourthButton)
        Me.SeventhGroup.Controls.Add(Me.TwentyFifthButton)
        Me.SeventhGroup.Controls.Add(Me.TwentySixthButton)
        Me.SeventhGroup.Controls.Add(Me.SeventhLabel)
        '
        'TwentySecondButton
        '
        Me.TwentySecondButton.Location = New System.Drawing.Point(10, 20)
        Me.TwentySecondButton.Name = "TwentySecondButton"
        Me.TwentySecondButton.Size = New System.Drawing.Size(270, 30)
        Me.TwentySecondButton.TabIndex = 47
        Me.TwentySecondButton.Text = "TwentySecondButton"
        Me.TwentySecondButton.UseVisualStyleBackColor = True
        '
        'TwentyThirdButton
        '
        Me.TwentyThirdButton.Location = New System.Drawing.Point(10, 54)
        Me.TwentyThirdButton.Name = "TwentyThirdButton"
        Me.TwentyThirdButton.Size = New System.Drawing.Size(270, 30)
        Me.TwentyThirdButton.TabIndex = 48
        Me.TwentyThirdButton.Text = "TwentyThirdButton"
        Me.TwentyThirdButton.UseVisualStyleBackColor = True
        '
        'TwentyFourthButton
        '
        Me.TwentyFourthButton.Location = New System.Drawing.Point(10, 88)
        Me.TwentyFourthButton.Name = "TwentyFourthButton"
        Me.TwentyFourthButton.Size = New System.Drawing.Size(270, 30)
        Me.TwentyFourthButton.TabIndex = 49
        Me.TwentyFourthButton.Text = "TwentyFourthButton"
        Me.TwentyFourthButton.UseVisualStyleBackColor = True
        '
        'TwentyFifthButton
        '
        Me.TwentyFifthButton.Location = New System.Drawing.Point(10, 122)
        Me.TwentyFifthButton.Name = "TwentyFifthButton"
        Me.TwentyFifthButton.Size = New System.Drawing.Size(270, 30)
        Me.TwentyFifthButton.TabIndex = 50
        Me.TwentyFifthButton.Text = "TwentyFifthButton"
        Me.TwentyFifthButton.UseVisualStyleBackColor = True
        '
        'TwentySixthButton
        '
        Me.TwentySixthButton.Location = New System.Drawing.Point(10, 156)
        Me.TwentySixthButton.Name = "TwentySixthButton"
        Me.TwentySixthButton.Size = New System.Drawing.Size(270, 30)
        Me.TwentySixthButton.TabIndex = 51
        Me.TwentySixthButton.Text = "TwentySixthButton"
        Me.TwentySixthButton.UseVisualStyleBackColor = True
        '
        'SeventhLabel
        '
        Me.SeventhLabel.Location = New System.Drawing.Point(10, 190)
        Me.SeventhLabel.Name = "SeventhLabel"
        Me.SeventhLabel.Size = New System.Drawing.Size(270, 23)
        Me.SeventhLabel.TabIndex = 52
        Me.SeventhLabel.Text = "SeventhLabel"
        '
        'FirstActionButton
        '
        Me.FirstActionButton.Location = New System.Drawing.Point(10, 560)
        Me.FirstActionButton.Name = "FirstActionButton"
        Me.FirstActionButton.Size = New System.Drawing.Size(140, 28)
        Me.FirstActionButton.TabIndex = 53
        Me.FirstActionButton.Text = "FirstActionButton"
        Me.FirstActionButton.UseVisualStyleBackColor = True
        '
        'CancelActionButton
        '
        Me.CancelActionButton.Location = New System.Drawing.Point(160, 560)
        Me.CancelActionButton.Name = "CancelActionButton"
        Me.CancelActionButton.Size = New System.Drawing.Size(140, 28)
        Me.CancelActionButton.TabIndex = 54
        Me.CancelActionButton.Text = "CancelActionButton"
        Me.CancelActionButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(310, 560)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(140, 28)
        Me.CancelButton.TabIndex = 55
        Me.CancelButton.Text = "CancelButton"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'FirstTextBox
        '
        Me.FirstTextBox.Location = New System.Drawing.Point(460, 560)
        Me.FirstTextBox.Name = "FirstTextBox"
        Me.FirstTextBox.Size = New System.Drawing.Size(180, 22)
        Me.FirstTextBox.TabIndex = 56
        '
        'SecondTextBox
        '
        Me.SecondTextBox.Location = New System.Drawing.Point(650, 560)
        Me.SecondTextBox.Name = "SecondTextBox"
        Me.SecondTextBox.Size = New System.Drawing.Size(180, 22)
        Me.SecondTextBox.TabIndex = 57
        '
        'ThirdTextBox
        '
        Me.ThirdTextBox.Location = New System.Drawing.Point(840, 560)
        Me.ThirdTextBox.Name = "ThirdTextBox"
        Me.ThirdTextBox.Size = New System.Drawing.Size(180, 22)
        Me.ThirdTextBox.TabIndex = 58
        '
        'FourthTextBox
        '
        Me.FourthTextBox.Location = New System.Drawing.Point(1030, 560)
        Me.FourthTextBox.Name = "FourthTextBox"
        Me.FourthTextBox.Size = New System.Drawing.Size(170, 22)
        Me.FourthTextBox.TabIndex = 59
        '
        'StatusTextBox
        '
        Me.StatusTextBox.Location = New System.Drawing.Point(10, 595)
        Me.StatusTextBox.Name = "StatusTextBox"
        Me.StatusTextBox.Size = New System.Drawing.Size(890, 40)
        Me.StatusTextBox.TabIndex = 60
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(10, 640)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(890, 23)
        Me.StatusLabel.TabIndex = 61
        Me.StatusLabel.Text = "StatusLabel"
        '
        'PictureBox
        '
        Me.PictureBox.Location = New System.Drawing.Point(910, 595)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(290, 68)
        Me.PictureBox.TabIndex = 62
        Me.StatusTextBox.Multiline = True
        Me.StatusTextBox.ReadOnly = True
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.ExitMenuItem, Me.SettingsMenuItem, Me.OptionTwoMenuItem, Me.StartMenuItem, Me.HelpMenuItem, Me.AboutMenuItem, Me.HistoryMenuItem, Me.ToolsMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1210, 24)
        Me.MenuStrip.TabIndex = 63
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Name = "FileMenuItem"
        Me.FileMenuItem.Text = "FileMenuItem"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ExitMenuItem"
        Me.ExitMenuItem.Text = "ExitMenuItem"
        '
        'SettingsMenuItem
        '
        Me.SettingsMenuItem.Name = "SettingsMenuItem"
        Me.SettingsMenuItem.Text = "SettingsMenuItem"
        '
        'OptionTwoMenuItem
        '
        Me.OptionTwoMenuItem.Name = "OptionTwoMenuItem"
        Me.OptionTwoMenuItem.Text = "OptionTwoMenuItem"
        '
        'StartMenuItem
        '
        Me.StartMenuItem.Name = "StartMenuItem"
        Me.StartMenuItem.Text = "StartMenuItem"
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = "HelpMenuItem"
        Me.HelpMenuItem.Text = "HelpMenuItem"
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = "AboutMenuItem"
        Me.AboutMenuItem.Text = "AboutMenuItem"
        '
        'HistoryMenuItem
        '
        Me.HistoryMenuItem.Name = "HistoryMenuItem"
        Me.HistoryMenuItem.Text = "HistoryMenuItem"
        '
        'ToolsMenuItem
        '
        Me.ToolsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecordsMenuItem, Me.BackupMenuItem, Me.RestoreMenuItem, Me.PrintMenuItem, Me.ExportMenuItem, Me.ImportMenuItem, Me.DiagnosticsMenuItem, Me.ExitMenuItem2})
        Me.ToolsMenuItem.Name = "ToolsMenuItem"
        Me.ToolsMenuItem.Text = "ToolsMenuItem"
        '
        'RecordsMenuItem
        '
        Me.RecordsMenuItem.Name = "RecordsMenuItem"
        Me.RecordsMenuItem.Text = "RecordsMenuItem"
        '
        'BackupMenuItem
        '
        Me.BackupMenuItem.Name = "BackupMenuItem"
        Me.BackupMenuItem.Text = "BackupMenuItem"
        '
        'RestoreMenuItem
        '
        Me.RestoreMenuItem.Name = "RestoreMenuItem"
        Me.RestoreMenuItem.Text = "RestoreMenuItem"
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = "PrintMenuItem"
        Me.PrintMenuItem.Text = "PrintMenuItem"
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = "ExportMenuItem"
        Me.ExportMenuItem.Text = "ExportMenuItem"
        '
        'ImportMenuItem
        '
        Me.ImportMenuItem.Name = "ImportMenuItem"
        Me.ImportMenuItem.Text = "ImportMenuItem"
        '
        'DiagnosticsMenuItem
        '
        Me.DiagnosticsMenuItem.Name = "DiagnosticsMenuItem"
        Me.DiagnosticsMenuItem.Text = "DiagnosticsMenuItem"
        '
        'ExitMenuItem2
        '
        Me.ExitMenuItem2.Name = "ExitMenuItem2"
        Me.ExitMenuItem2.Text = "ExitMenuItem2"
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Title = "OpenFileDialog"
        '
        'ResizeHelper
        '
        Me.ResizeHelper.About = Nothing
        Me.ResizeHelper.AutoCenterFormOnLoad = False
        Me.ResizeHelper.Enabled = True
        Me.ResizeHelper.HostContainer = Me
        Me.ResizeHelper.InitialHostContainerHeight = 670.0R
        Me.ResizeHelper.InitialHostContainerWidth = 1210.0R
        Me.ResizeHelper.Tag = Nothing
        '
        'MainForm4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1210, 670)
        Me.Controls.Add(Me.PrimaryGroup)
        Me.Controls.Add(Me.SecondGroup)
        Me.Controls.Add(Me.ThirdGroup)
        Me.Controls.Add(Me.FourthGroup)
        Me.Controls.Add(Me.OptionsPanel)
        Me.Controls.Add(Me.FifthGroup)
        Me.Controls.Add(Me.SixthGroup)
        Me.Controls.Add(Me.SeventhGroup)
        Me.Controls.Add(Me.FirstActionButton)
        Me.Controls.Add(Me.CancelActionButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.FirstTextBox)
        Me.Controls.Add(Me.SecondTextBox)
        Me.Controls.Add(Me.ThirdTextBox)
        Me.Controls.Add(Me.FourthTextBox)
        Me.Controls.Add(Me.StatusTextBox)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.PictureBox)
        Me.Controls.Add(Me.MenuStrip)
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "MainForm4"
        Me.Text = "MainForm4"
        Me.PrimaryGroup.ResumeLayout(False)
        Me.SecondGroup.ResumeLayout(False)
        Me.ThirdGroup.ResumeLayout(False)
        Me.FourthGroup.ResumeLayout(False)
        Me.OptionsPanel.ResumeLayout(False)
        Me.FifthGroup.ResumeLayout(False)
        Me.SixthGroup.ResumeLayout(False)
        Me.SeventhGroup.ResumeLayout(False)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ' Controls that other forms reach on the work panel.
    Friend WithEvents OptionTwoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistoryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsPanel As System.Windows.Forms.GroupBox
    Friend WithEvents NextPeriodButton As System.Windows.Forms.Button
    Friend WithEvents FinishButton As System.Windows.Forms.Button
    Friend WithEvents ReportButton1 As System.Windows.Forms.Button
    Friend WithEvents ReportButton2 As System.Windows.Forms.Button
    Friend WithEvents ReportButton3 As System.Windows.Forms.Button
    Friend WithEvents ReportButton4 As System.Windows.Forms.Button
    Friend WithEvents ReportButton5 As System.Windows.Forms.Button
    Friend WithEvents ReportButton6 As System.Windows.Forms.Button

End Class
