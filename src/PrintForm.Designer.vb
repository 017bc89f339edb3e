<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not m_IsDisposed Then
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            m_IsDisposed = True
            MyBase.Dispose(disposing)
        End If
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents PrimaryToggle As System.Windows.Forms.CheckBox
    Public WithEvents SecondaryToggle As System.Windows.Forms.CheckBox
    Public WithEvents DocumentNameBox As System.Windows.Forms.TextBox
    Public WithEvents FilePathBox As System.Windows.Forms.TextBox
    Public WithEvents ConfirmToggle As System.Windows.Forms.CheckBox
    Public WithEvents SpreadsheetView As PrintableWorkbookView
    Public WithEvents ExportToggle As System.Windows.Forms.CheckBox
    Public WithEvents RefreshTimer As System.Windows.Forms.Timer
    Public WithEvents PrintButton As System.Windows.Forms.Button
    Public WithEvents ReportToggle As System.Windows.Forms.CheckBox
    Public WithEvents ArchiveToggle As System.Windows.Forms.CheckBox
    Public WithEvents BackupToggle As System.Windows.Forms.CheckBox
    Public WithEvents LogToggle As System.Windows.Forms.CheckBox
    Public WithEvents ValidateToggle As System.Windows.Forms.CheckBox
    Public WithEvents SyncToggle As System.Windows.Forms.CheckBox
    Public WithEvents MailToggle As System.Windows.Forms.CheckBox
    Public WithEvents RunButton As System.Windows.Forms.Button
    Public WithEvents HiddenToggle As System.Windows.Forms.CheckBox
    Public WithEvents OkButton As System.Windows.Forms.Button
    Public WithEvents SheetView As PrintableWorkbookView
    Public WithEvents MainGroup As System.Windows.Forms.GroupBox
    Public WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Public WithEvents NoteBox As System.Windows.Forms.TextBox
    Public WithEvents StatusLabel As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintForm))
        Me.PrimaryToggle = New System.Windows.Forms.CheckBox()
        Me.SecondaryToggle = New System.Windows.Forms.CheckBox()
        Me.DocumentNameBox = New System.Windows.Forms.TextBox()
        Me.FilePathBox = New System.Windows.Forms.TextBox()
        Me.ConfirmToggle = New System.Windows.Forms.CheckBox()
        Me.ExportToggle = New System.Windows.Forms.CheckBox()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ReportToggle = New System.Windows.Forms.CheckBox()
        Me.ArchiveToggle = New System.Windows.Forms.CheckBox()
        Me.BackupToggle = New System.Windows.Forms.CheckBox()
        Me.LogToggle = New System.Windows.Forms.CheckBox()
        Me.ValidateToggle = New System.Windows.Forms.CheckBox()
        Me.SyncToggle = New System.Windows.Forms.CheckBox()
        Me.MailToggle = New System.Windows.Forms.CheckBox()
        Me.RunButton = New System.Windows.Forms.Button()
        Me.HiddenToggle = New System.Windows.Forms.CheckBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.MainGroup = New System.Windows.Forms.GroupBox()
        Me.LogBox = New System.Windows.Forms.RichTextBox()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.ItemToggleFive = New System.Windows.Forms.CheckBox()
        Me.ItemToggleOne = New System.Windows.Forms.CheckBox()
        Me.ItemToggleTwo = New System.Windows.Forms.CheckBox()
        Me.ItemToggleThree = New System.Windows.Forms.CheckBox()
        Me.ItemToggleFour = New System.Windows.Forms.CheckBox()
        Me.NoteBox = New System.Windows.Forms.TextBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.CompactToggle = New System.Windows.Forms.CheckBox()
        Me.AutoResizer = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.PreviewView = New PrintableWorkbookView()
        Me.MainGroup.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrimaryToggle
        '
        Me.PrimaryToggle.BackColor = System.Drawing.Color.Honeydew
        Me.PrimaryToggle.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.PrimaryToggle.Checked = True
        Me.PrimaryToggle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PrimaryToggle.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrimaryToggle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PrimaryToggle.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrimaryToggle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrimaryToggle.Location = New System.Drawing.Point(3, 380)
        Me.PrimaryToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.PrimaryToggle.Name = StringTable.GetString(1771116175)
        Me.PrimaryToggle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrimaryToggle.Size = New System.Drawing.Size(155, 28)
        Me.PrimaryToggle.TabIndex = 22
        Me.PrimaryToggle.Text = StringTable.GetString(1771116186)
        Me.PrimaryToggle.UseVisualStyleBackColor = False
        '
        'SecondaryToggle
        '
        Me.SecondaryToggle.BackColor = System.Drawing.Color.Honeydew
        Me.SecondaryToggle.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.SecondaryToggle.Checked = True
        Me.SecondaryToggle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SecondaryToggle.Cursor = System.Windows.Forms.Cursors.Default
        Me.SecondaryToggle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SecondaryToggle.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondaryToggle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SecondaryToggle.Location = New System.Drawing.Point(3, 360)
        Me.SecondaryToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.SecondaryToggle.Name = StringTable.GetString(1771116002)
        Me.SecondaryToggle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondaryToggle.Size = New System.Drawing.Size(149, 16)
        Me.SecondaryToggle.TabIndex = 21
        Me.SecondaryToggle.Text = StringTable.GetString(1771116022)
        Me.SecondaryToggle.UseVisualStyleBackColor = False
        '
        'DocumentNameBox
        '
        Me.DocumentNameBox.AcceptsReturn = True
        Me.DocumentNameBox.BackColor = System.Drawing.Color.DodgerBlue
        Me.DocumentNameBox.CausesValidation = False
        Me.DocumentNameBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DocumentNameBox.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DocumentNameBox.ForeColor = System.Drawing.Color.White
        Me.DocumentNameBox.Location = New System.Drawing.Point(126, 6)
        Me.DocumentNameBox.Margin = New System.Windows.Forms.Padding(2)
        Me.DocumentNameBox.MaxLength = 0
        Me.DocumentNameBox.Name = StringTable.GetString(1771112710)
        Me.DocumentNameBox.ReadOnly = True
        Me.DocumentNameBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DocumentNameBox.Size = New System.Drawing.Size(299, 20)
        Me.DocumentNameBox.TabIndex = 20
        Me.DocumentNameBox.Text = StringTable.GetString(1771277631)
        '
        'FilePathBox
        '
        Me.FilePathBox.AcceptsReturn = True
        Me.FilePathBox.BackColor = System.Drawing.Color.Honeydew
        Me.FilePathBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FilePathBox.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilePathBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FilePathBox.Location = New System.Drawing.Point(24, 39)
        Me.FilePathBox.Margin = New System.Windows.Forms.Padding(2)
        Me.FilePathBox.MaxLength = 0
        Me.FilePathBox.Name = StringTable.GetString(1771170657)
        Me.FilePathBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FilePathBox.Size = New System.Drawing.Size(578, 20)
        Me.FilePathBox.TabIndex = 19
        Me.FilePathBox.Text = StringTable.GetString(1771170657)
        '
        'ConfirmToggle
        '
        Me.ConfirmToggle.BackColor = System.Drawing.Color.Honeydew
        Me.ConfirmToggle.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ConfirmToggle.Cursor = System.Windows.Forms.Cursors.Default
        Me.ConfirmToggle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ConfirmToggle.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfirmToggle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ConfirmToggle.Location = New System.Drawing.Point(66, 246)
        Me.ConfirmToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.ConfirmToggle.Name = StringTable.GetString(1771116934)
        Me.ConfirmToggle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ConfirmToggle.Size = New System.Drawing.Size(113, 16)
        Me.ConfirmToggle.TabIndex = 17
        Me.ConfirmToggle.Text = StringTable.GetString(1771277599)
        Me.ConfirmToggle.UseVisualStyleBackColor = False
        '
        'ExportToggle
        '
        Me.ExportToggle.BackColor = System.Drawing.Color.Honeydew
        Me.ExportToggle.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ExportToggle.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportToggle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ExportToggle.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportToggle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportToggle.Location = New System.Drawing.Point(3, 338)
        Me.ExportToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.ExportToggle.Name = StringTable.GetString(1771115794)
        Me.ExportToggle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportToggle.Size = New System.Drawing.Size(182, 18)
        Me.ExportToggle.TabIndex = 14
        Me.ExportToggle.Text = StringTable.GetString(1771115877)
        Me.ExportToggle.UseVisualStyleBackColor = False
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.Color.White
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PrintButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Location = New System.Drawing.Point(498, 13)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(2)
        Me.PrintButton.Name = StringTable.GetString(1771170108)
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(108, 20)
        Me.PrintButton.TabIndex = 13
        Me.PrintButton.Text = StringTable.GetString(1771120692)
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'ReportToggle
        '
        Me.ReportToggle.BackColor = System.Drawing.Color.Honeydew
        Me.ReportToggle.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ReportToggle.Cursor = System.Windows.Forms.Cursors.Default
        Me.ReportToggle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ReportToggle.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportToggle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ReportToggle.Location = New System.Drawing.Point(66, 207)
        Me.ReportToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.ReportToggle.Name = StringTable.GetString(1771117231)
        Me.ReportToggle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ReportToggle.Size = New System.Drawing.Size(113, 16)
        Me.ReportToggle.TabIndex = 10
        Me.ReportToggle.Text = StringTable.GetString(1771277666)
        Me.ReportToggle.UseVisualStyleBackColor = False
        '
        'ArchiveToggle
        '
        Me.ArchiveToggle.BackColor = System.Drawing.Color.Honeydew
        Me.ArchiveToggle.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ArchiveToggle.Cursor = System.Windows.Forms.Cursors.Default
        Me.ArchiveToggle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ArchiveToggle.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ArchiveToggle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ArchiveToggle.Location = New System.Drawing.Point(66, 227)
        Me.ArchiveToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.ArchiveToggle.Name = StringTable.GetString(1771116822)
        Me.ArchiveToggle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ArchiveToggle.Size = New System.Drawing.Size(113, 16)
        Me.ArchiveToggle.TabIndex = 9
        Me.ArchiveToggle.Text = StringTable.GetString(1771277640)
        Me.ArchiveToggle.UseVisualStyleBackColor = False
        '
        'BackupToggle
        '
        Me.BackupToggle.BackColor = System.Drawing.Color.Honeydew
        Me.BackupToggle.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.BackupToggle.Cursor = System.Windows.Forms.Cursors.Default
        Me.BackupToggle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BackupToggle.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BackupToggle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BackupToggle.Location = New System.Drawing.Point(66, 188)
        Me.BackupToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.BackupToggle.Name = StringTable.GetString(1771116876)
        Me.BackupToggle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BackupToggle.Size = New System.Drawing.Size(113, 16)
        Me.BackupToggle.TabIndex = 8
        Me.BackupToggle.Text = StringTable.GetString(1771277651)
        Me.BackupToggle.UseVisualStyleBackColor = False
        '
        'LogToggle
        '
        Me.LogToggle.BackColor = System.Drawing.Color.Honeydew
        Me.LogToggle.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.LogToggle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LogToggle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LogToggle.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogToggle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LogToggle.Location = New System.Drawing.Point(66, 129)
        Me.LogToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.LogToggle.Name = StringTable.GetString(1771116603)
        Me.LogToggle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LogToggle.Size = New System.Drawing.Size(113, 16)
        Me.LogToggle.TabIndex = 7
        Me.LogToggle.Text = StringTable.GetString(1771278009)
        Me.LogToggle.UseVisualStyleBackColor = False
        '
        'ValidateToggle
        '
        Me.ValidateToggle.BackColor = System.Drawing.Color.Honeydew
        Me.ValidateToggle.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ValidateToggle.Cursor = System.Windows.Forms.Cursors.Default
        Me.ValidateToggle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ValidateToggle.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValidateToggle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ValidateToggle.Location = New System.Drawing.Point(66, 168)
        Me.ValidateToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.ValidateToggle.Name = StringTable.GetString(1771117198)
        Me.ValidateToggle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValidateToggle.Size = New System.Drawing.Size(113, 16)
        Me.ValidateToggle.TabIndex = 6
        Me.ValidateToggle.Text = StringTable.GetString(1771277966)
        Me.ValidateToggle.UseVisualStyleBackColor = False
        '
        'SyncToggle
        '
        Me.SyncToggle.BackColor = System.Drawing.Color.Honeydew
        Me.SyncToggle.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.SyncToggle.Cursor = System.Windows.Forms.Cursors.Default
        Me.SyncToggle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SyncToggle.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyncToggle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SyncToggle.Location = New System.Drawing.Point(66, 110)
        Me.SyncToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.SyncToggle.Name = StringTable.GetString(1771117180)
        Me.SyncToggle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SyncToggle.Size = New System.Drawing.Size(113, 16)
        Me.SyncToggle.TabIndex = 5
        Me.SyncToggle.Text = StringTable.GetString(1771277975)
        Me.SyncToggle.UseVisualStyleBackColor = False
        '
        'MailToggle
        '
        Me.MailToggle.BackColor = System.Drawing.Color.Honeydew
        Me.MailToggle.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.MailToggle.Cursor = System.Windows.Forms.Cursors.Default
        Me.MailToggle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.MailToggle.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MailToggle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MailToggle.Location = New System.Drawing.Point(66, 149)
        Me.MailToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.MailToggle.Name = StringTable.GetString(1771117093)
        Me.MailToggle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MailToggle.Size = New System.Drawing.Size(113, 16)
        Me.MailToggle.TabIndex = 4
        Me.MailToggle.Text = StringTable.GetString(1771278077)
        Me.MailToggle.UseVisualStyleBackColor = False
        '
        'RunButton
        '
        Me.RunButton.BackColor = System.Drawing.Color.White
        Me.RunButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.RunButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RunButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RunButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RunButton.Location = New System.Drawing.Point(30, 501)
        Me.RunButton.Margin = New System.Windows.Forms.Padding(2)
        Me.RunButton.Name = StringTable.GetString(1771120670)
        Me.RunButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunButton.Size = New System.Drawing.Size(145, 20)
        Me.RunButton.TabIndex = 3
        Me.RunButton.Text = StringTable.GetString(1771115831)
        Me.RunButton.UseVisualStyleBackColor = False
        '
        'HiddenToggle
        '
        Me.HiddenToggle.BackColor = System.Drawing.Color.White
        Me.HiddenToggle.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.HiddenToggle.Cursor = System.Windows.Forms.Cursors.Default
        Me.HiddenToggle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HiddenToggle.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HiddenToggle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HiddenToggle.Location = New System.Drawing.Point(390, 318)
        Me.HiddenToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.HiddenToggle.Name = StringTable.GetString(1771116250)
        Me.HiddenToggle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HiddenToggle.Size = New System.Drawing.Size(85, 33)
        Me.HiddenToggle.TabIndex = 2
        Me.HiddenToggle.Text = StringTable.GetString(1771116073)
        Me.HiddenToggle.UseVisualStyleBackColor = False
        Me.HiddenToggle.Visible = False
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.Color.White
        Me.OkButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OkButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OkButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OkButton.Location = New System.Drawing.Point(396, 364)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(2)
        Me.OkButton.Name = StringTable.GetString(1771170444)
        Me.OkButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OkButton.Size = New System.Drawing.Size(73, 27)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = StringTable.GetString(1771278019)
        Me.OkButton.UseVisualStyleBackColor = False
        Me.OkButton.Visible = False
        '
        'MainGroup
        '
        Me.MainGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.MainGroup.Controls.Add(Me.LogBox)
        Me.MainGroup.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainGroup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MainGroup.Location = New System.Drawing.Point(228, 65)
        Me.MainGroup.Margin = New System.Windows.Forms.Padding(2)
        Me.MainGroup.Name = StringTable.GetString(1771300050)
        Me.MainGroup.Padding = New System.Windows.Forms.Padding(2)
        Me.MainGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MainGroup.Size = New System.Drawing.Size(511, 538)
        Me.MainGroup.TabIndex = 16
        Me.MainGroup.TabStop = False
        Me.MainGroup.Text = StringTable.GetString(1771278038)
        '
        'LogBox
        '
        Me.LogBox.BackColor = System.Drawing.Color.Honeydew
        Me.LogBox.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogBox.ForeColor = System.Drawing.Color.Black
        Me.LogBox.Location = New System.Drawing.Point(13, 26)
        Me.LogBox.Margin = New System.Windows.Forms.Padding(2)
        Me.LogBox.Name = StringTable.GetString(1771277877)
        Me.LogBox.Size = New System.Drawing.Size(480, 486)
        Me.LogBox.TabIndex = 0
        Me.LogBox.Text = resources.GetString(StringTable.GetString(1771277830))
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.OptionsGroup.Controls.Add(Me.ItemToggleFive)
        Me.OptionsGroup.Controls.Add(Me.ItemToggleOne)
        Me.OptionsGroup.Controls.Add(Me.ItemToggleTwo)
        Me.OptionsGroup.Controls.Add(Me.ItemToggleThree)
        Me.OptionsGroup.Controls.Add(Me.ItemToggleFour)
        Me.OptionsGroup.Controls.Add(Me.NoteBox)
        Me.OptionsGroup.Controls.Add(Me.StatusLabel)
        Me.OptionsGroup.Controls.Add(Me.RunButton)
        Me.OptionsGroup.Controls.Add(Me.PrimaryToggle)
        Me.OptionsGroup.Controls.Add(Me.SecondaryToggle)
        Me.OptionsGroup.Controls.Add(Me.ExportToggle)
        Me.OptionsGroup.Controls.Add(Me.CompactToggle)
        Me.OptionsGroup.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionsGroup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OptionsGroup.Location = New System.Drawing.Point(18, 91)
        Me.OptionsGroup.Margin = New System.Windows.Forms.Padding(2)
        Me.OptionsGroup.Name = StringTable.GetString(1771112786)
        Me.OptionsGroup.Padding = New System.Windows.Forms.Padding(2)
        Me.OptionsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroup.Size = New System.Drawing.Size(193, 539)
        Me.OptionsGroup.TabIndex = 11
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = StringTable.GetString(1771277934)
        '
        'ItemToggleFive
        '
        Me.ItemToggleFive.BackColor = System.Drawing.Color.Honeydew
        Me.ItemToggleFive.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ItemToggleFive.Cursor = System.Windows.Forms.Cursors.Default
        Me.ItemToggleFive.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ItemToggleFive.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemToggleFive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ItemToggleFive.Location = New System.Drawing.Point(49, 195)
        Me.ItemToggleFive.Margin = New System.Windows.Forms.Padding(2)
        Me.ItemToggleFive.Name = StringTable.GetString(1771116855)
        Me.ItemToggleFive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ItemToggleFive.Size = New System.Drawing.Size(113, 16)
        Me.ItemToggleFive.TabIndex = 28
        Me.ItemToggleFive.Text = StringTable.GetString(1771277943)
        Me.ItemToggleFive.UseVisualStyleBackColor = False
        Me.ItemToggleFive.Visible = False
        '
        'ItemToggleOne
        '
        Me.ItemToggleOne.BackColor = System.Drawing.Color.Honeydew
        Me.ItemToggleOne.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ItemToggleOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.ItemToggleOne.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ItemToggleOne.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemToggleOne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ItemToggleOne.Location = New System.Drawing.Point(48, 255)
        Me.ItemToggleOne.Margin = New System.Windows.Forms.Padding(2)
        Me.ItemToggleOne.Name = StringTable.GetString(1771117250)
        Me.ItemToggleOne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ItemToggleOne.Size = New System.Drawing.Size(113, 16)
        Me.ItemToggleOne.TabIndex = 27
        Me.ItemToggleOne.Text = StringTable.GetString(1771277917)
        Me.ItemToggleOne.UseVisualStyleBackColor = False
        Me.ItemToggleOne.Visible = False
        '
        'ItemToggleTwo
        '
        Me.ItemToggleTwo.BackColor = System.Drawing.Color.Honeydew
        Me.ItemToggleTwo.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ItemToggleTwo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ItemToggleTwo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ItemToggleTwo.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemToggleTwo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ItemToggleTwo.Location = New System.Drawing.Point(48, 235)
        Me.ItemToggleTwo.Margin = New System.Windows.Forms.Padding(2)
        Me.ItemToggleTwo.Name = StringTable.GetString(1771117283)
        Me.ItemToggleTwo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ItemToggleTwo.Size = New System.Drawing.Size(113, 16)
        Me.ItemToggleTwo.TabIndex = 26
        Me.ItemToggleTwo.Text = StringTable.GetString(1771278243)
        Me.ItemToggleTwo.UseVisualStyleBackColor = False
        Me.ItemToggleTwo.Visible = False
        '
        'ItemToggleThree
        '
        Me.ItemToggleThree.BackColor = System.Drawing.Color.Honeydew
        Me.ItemToggleThree.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ItemToggleThree.Cursor = System.Windows.Forms.Cursors.Default
        Me.ItemToggleThree.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ItemToggleThree.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemToggleThree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ItemToggleThree.Location = New System.Drawing.Point(48, 215)
        Me.ItemToggleThree.Margin = New System.Windows.Forms.Padding(2)
        Me.ItemToggleThree.Name = StringTable.GetString(1771278217)
        Me.ItemToggleThree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ItemToggleThree.Size = New System.Drawing.Size(113, 16)
        Me.ItemToggleThree.TabIndex = 25
        Me.ItemToggleThree.Text = StringTable.GetString(1771278232)
        Me.ItemToggleThree.UseVisualStyleBackColor = False
        Me.ItemToggleThree.Visible = False
        '
        'ItemToggleFour
        '
        Me.ItemToggleFour.BackColor = System.Drawing.Color.Honeydew
        Me.ItemToggleFour.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ItemToggleFour.Cursor = System.Windows.Forms.Cursors.Default
        Me.ItemToggleFour.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ItemToggleFour.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemToggleFour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ItemToggleFour.Location = New System.Drawing.Point(48, 175)
        Me.ItemToggleFour.Margin = New System.Windows.Forms.Padding(2)
        Me.ItemToggleFour.Name = StringTable.GetString(1771117151)
        Me.ItemToggleFour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ItemToggleFour.Size = New System.Drawing.Size(113, 16)
        Me.ItemToggleFour.TabIndex = 24
        Me.ItemToggleFour.Text = StringTable.GetString(1771278318)
        Me.ItemToggleFour.UseVisualStyleBackColor = False
        Me.ItemToggleFour.Visible = False
        '
        'NoteBox
        '
        Me.NoteBox.AcceptsReturn = True
        Me.NoteBox.BackColor = System.Drawing.Color.White
        Me.NoteBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NoteBox.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NoteBox.Location = New System.Drawing.Point(114, 466)
        Me.NoteBox.Margin = New System.Windows.Forms.Padding(2)
        Me.NoteBox.MaximumSize = New System.Drawing.Size(100, 50)
        Me.NoteBox.MaxLength = 0
        Me.NoteBox.Name = StringTable.GetString(1771115961)
        Me.NoteBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NoteBox.Size = New System.Drawing.Size(74, 20)
        Me.NoteBox.TabIndex = 12
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Honeydew
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.StatusLabel.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StatusLabel.Location = New System.Drawing.Point(6, 466)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.StatusLabel.Name = StringTable.GetString(1771170945)
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(104, 20)
        Me.StatusLabel.TabIndex = 18
        Me.StatusLabel.Text = StringTable.GetString(1771115904)
        '
        'CompactToggle
        '
        Me.CompactToggle.AutoSize = True
        Me.CompactToggle.BackColor = System.Drawing.Color.Honeydew
        Me.CompactToggle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CompactToggle.Location = New System.Drawing.Point(30, 424)
        Me.CompactToggle.Name = StringTable.GetString(1771115867)
        Me.CompactToggle.Size = New System.Drawing.Size(132, 17)
        Me.CompactToggle.TabIndex = 19
        Me.CompactToggle.Text = StringTable.GetString(1771116195)
        Me.CompactToggle.UseVisualStyleBackColor = False
        '
        'AutoResizer
        '
        Me.AutoResizer.About = Nothing
        Me.AutoResizer.AutoCenterFormOnLoad = False
        Me.AutoResizer.Enabled = True
        Me.AutoResizer.HostContainer = Me
        Me.AutoResizer.InitialHostContainerHeight = 694.0R
        Me.AutoResizer.InitialHostContainerWidth = 890.0R
        Me.AutoResizer.Tag = Nothing
        '
        'PreviewView
        '
        Me.PreviewView.UnsupportedFlagSetting(False)
        Me.PreviewView.BackgroundCalculation = False
        Me.PreviewView.SetUserData(Nothing)
        Me.PreviewView.UnsupportedMode = False
        Me.PreviewView.DefaultEnabled = True
        Me.PreviewView.SetFontBold(False)
        Me.PreviewView.SetFontName(StringTable.GetString(1771175933))
        Me.PreviewView.SetFontSize(12)
        Me.PreviewView.SetUnderline(False)
        Me.PreviewView.FormulaBar = Nothing
        Me.PreviewView.NoOpLevel(0)
        Me.PreviewView.PrintRepeatRows(0)
        Me.PreviewView.NoOpCount(0)
        Me.PreviewView.NoOpCount2(30)
        Me.PreviewView.ZoomLevel = 0
        Me.PreviewView.Location = New System.Drawing.Point(641, 2)
        Me.PreviewView.Margin = New System.Windows.Forms.Padding(2)
        Me.PreviewView.ColumnLimit = 50
        Me.PreviewView.RowLimit(5000)
        Me.PreviewView.WorkbookModified(False)
        Me.PreviewView.DefaultAlignment(ViewMode.Normal)
        Me.PreviewView.Name = StringTable.GetString(1771123964)
        Me.PreviewView.PrintArea("")
        Me.PreviewView.PrintScale(0.0R)
        Me.PreviewView.NoOpSetting(False)
        Me.PreviewView.UnsupportedFactor(0.0R)
        Me.PreviewView.UnsupportedScale(0.0R)
        Me.PreviewView.UnsupportedFlagSetting2(False)
        Me.PreviewView.FitToWidth(False)
        Me.PreviewView.UnsupportedPrintTitles("")
        Me.PreviewView.UnsupportedState(False)
        Me.PreviewView.GridlineWidth = 0
        Me.PreviewView.PrintCopies = 0
        Me.PreviewView.UnsupportedOption(0)
        Me.PreviewView.PageSpacing(0)
        Me.PreviewView.SetPrintReady(False)
        Me.PreviewView.Size = New System.Drawing.Size(79, 58)
        Me.PreviewView.TabIndex = 23
        Me.PreviewView.SheetTitle(Nothing)
        Me.PreviewView.NoOpLabel("")
        Me.PreviewView.NoOpText("")
        Me.PreviewView.UnsupportedSetting(0)
        Me.PreviewView.NoOpIndex = 0
        Me.PreviewView.Visible = False
        Me.PreviewView.WorkbookSetState = resources.GetString(StringTable.GetString(1771123914))
        '
        'PrintForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(890, 694)
        Me.Controls.Add(Me.PreviewView)
        Me.Controls.Add(Me.MainGroup)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.FilePathBox)
        Me.Controls.Add(Me.ConfirmToggle)
        Me.Controls.Add(Me.DocumentNameBox)
        Me.Controls.Add(Me.ReportToggle)
        Me.Controls.Add(Me.ArchiveToggle)
        Me.Controls.Add(Me.BackupToggle)
        Me.Controls.Add(Me.LogToggle)
        Me.Controls.Add(Me.ValidateToggle)
        Me.Controls.Add(Me.SyncToggle)
        Me.Controls.Add(Me.MailToggle)
        Me.Controls.Add(Me.HiddenToggle)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Icon = CType(resources.GetObject(StringTable.GetString(1771171177)), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.GetString(1771278324)
        Me.Text = StringTable.GetString(1771278302)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainGroup.ResumeLayout(False)
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LogBox As System.Windows.Forms.RichTextBox
    Friend WithEvents PreviewView As PrintableWorkbookView
    Friend WithEvents AutoResizer As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents CompactToggle As System.Windows.Forms.CheckBox
    Public WithEvents ItemToggleOne As System.Windows.Forms.CheckBox
    Public WithEvents ItemToggleTwo As System.Windows.Forms.CheckBox
    Public WithEvents ItemToggleThree As System.Windows.Forms.CheckBox
    Public WithEvents ItemToggleFour As System.Windows.Forms.CheckBox
    Public WithEvents ItemToggleFive As System.Windows.Forms.CheckBox
End Class
