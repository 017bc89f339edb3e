<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DirectoryPickerForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents PathComboBox As System.Windows.Forms.ComboBox
    Public WithEvents DirectoryGroup As System.Windows.Forms.GroupBox
    Public WithEvents PathTextBox As System.Windows.Forms.TextBox
    Public WithEvents DriveList As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
    Public WithEvents OpenButton As System.Windows.Forms.Button
    Public WithEvents SaveButton As System.Windows.Forms.Button
    Public WithEvents DirectoryList As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Public WithEvents DriveLabel As System.Windows.Forms.Label
    Public WithEvents PathLabel As System.Windows.Forms.Label
    Public WithEvents DirectoryLabel As System.Windows.Forms.Label
    Public WithEvents ChooseButton As System.Windows.Forms.Button
    Public WithEvents ApplyButton As System.Windows.Forms.Button
    Public WithEvents PathInput As System.Windows.Forms.TextBox
    Public WithEvents DriveInput As System.Windows.Forms.TextBox
    Public WithEvents PathCaption As System.Windows.Forms.Label
    Public WithEvents lblDYNAMIC As System.Windows.Forms.Label
    Public WithEvents TitleLabel As System.Windows.Forms.Label
    Private MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ShellMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResizeHelper As LarcomAndYoung.Windows.Forms.ReSize

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Not vbPgbDisposed Then
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            vbPgbDisposed = True
            MyBase.Dispose(Disposing)
        End If
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DirectoryPickerForm))
        Me.PathComboBox = New System.Windows.Forms.ComboBox()
        Me.DirectoryGroup = New System.Windows.Forms.GroupBox()
        Me.PathTextBox = New System.Windows.Forms.TextBox()
        Me.DriveList = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.DirectoryList = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox()
        Me.DriveLabel = New System.Windows.Forms.Label()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.DirectoryLabel = New System.Windows.Forms.Label()
        Me.ChooseButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.PathInput = New System.Windows.Forms.TextBox()
        Me.DriveInput = New System.Windows.Forms.TextBox()
        Me.PathCaption = New System.Windows.Forms.Label()
        Me.lblDYNAMIC = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShellMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResizeHelper = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.DirectoryGroup.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PathComboBox
        '
        Me.PathComboBox.BackColor = System.Drawing.Color.White
        Me.PathComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.PathComboBox.Font = New System.Drawing.Font(StringTable.drh(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PathComboBox.Location = New System.Drawing.Point(185, 98)
        Me.PathComboBox.Margin = New System.Windows.Forms.Padding(2)
        Me.PathComboBox.MaxDropDownItems = 40
        Me.PathComboBox.Name = StringTable.drh(1771169916)
        Me.PathComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PathComboBox.Size = New System.Drawing.Size(420, 21)
        Me.PathComboBox.TabIndex = 17
        '
        'DirectoryGroup
        '
        Me.DirectoryGroup.BackColor = System.Drawing.Color.White
        Me.DirectoryGroup.Controls.Add(Me.PathTextBox)
        Me.DirectoryGroup.Controls.Add(Me.DriveList)
        Me.DirectoryGroup.Controls.Add(Me.OpenButton)
        Me.DirectoryGroup.Controls.Add(Me.SaveButton)
        Me.DirectoryGroup.Controls.Add(Me.DirectoryList)
        Me.DirectoryGroup.Controls.Add(Me.DriveLabel)
        Me.DirectoryGroup.Controls.Add(Me.PathLabel)
        Me.DirectoryGroup.Controls.Add(Me.DirectoryLabel)
        Me.DirectoryGroup.Font = New System.Drawing.Font(StringTable.drh(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DirectoryGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DirectoryGroup.Location = New System.Drawing.Point(0, 147)
        Me.DirectoryGroup.Margin = New System.Windows.Forms.Padding(2)
        Me.DirectoryGroup.Name = StringTable.drh(1771112786)
        Me.DirectoryGroup.Padding = New System.Windows.Forms.Padding(2)
        Me.DirectoryGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DirectoryGroup.Size = New System.Drawing.Size(605, 510)
        Me.DirectoryGroup.TabIndex = 8
        Me.DirectoryGroup.TabStop = False
        Me.DirectoryGroup.Text = StringTable.drh(1771276285)
        '
        'PathTextBox
        '
        Me.PathTextBox.AcceptsReturn = True
        Me.PathTextBox.BackColor = System.Drawing.Color.White
        Me.PathTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PathTextBox.Font = New System.Drawing.Font(StringTable.drh(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PathTextBox.Location = New System.Drawing.Point(96, 13)
        Me.PathTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.PathTextBox.MaxLength = 0
        Me.PathTextBox.Name = StringTable.drh(1771170053)
        Me.PathTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PathTextBox.Size = New System.Drawing.Size(266, 20)
        Me.PathTextBox.TabIndex = 15
        '
        'DriveList
        '
        Me.DriveList.FormattingEnabled = True
        Me.DriveList.Location = New System.Drawing.Point(35, 39)
        Me.DriveList.Margin = New System.Windows.Forms.Padding(2)
        Me.DriveList.Name = StringTable.drh(1771113206)
        Me.DriveList.Size = New System.Drawing.Size(170, 20)
        Me.DriveList.TabIndex = 12
        '
        'OpenButton
        '
        Me.OpenButton.BackColor = System.Drawing.Color.White
        Me.OpenButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OpenButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OpenButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpenButton.Location = New System.Drawing.Point(384, 46)
        Me.OpenButton.Margin = New System.Windows.Forms.Padding(2)
        Me.OpenButton.Name = StringTable.drh(1771170108)
        Me.OpenButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OpenButton.Size = New System.Drawing.Size(61, 20)
        Me.OpenButton.TabIndex = 11
        Me.OpenButton.Text = StringTable.drh(1771113114)
        Me.OpenButton.UseVisualStyleBackColor = False
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.Color.White
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SaveButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton.Location = New System.Drawing.Point(366, 13)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(2)
        Me.SaveButton.Name = StringTable.drh(1771170444)
        Me.SaveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton.Size = New System.Drawing.Size(103, 20)
        Me.SaveButton.TabIndex = 10
        Me.SaveButton.Text = StringTable.drh(1771276248)
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'DirectoryList
        '
        Me.DirectoryList.FormattingEnabled = True
        Me.DirectoryList.IntegralHeight = False
        Me.DirectoryList.Location = New System.Drawing.Point(-3, 81)
        Me.DirectoryList.Margin = New System.Windows.Forms.Padding(2)
        Me.DirectoryList.Name = StringTable.drh(1771113213)
        Me.DirectoryList.Size = New System.Drawing.Size(603, 403)
        Me.DirectoryList.TabIndex = 9
        '
        'DriveLabel
        '
        Me.DriveLabel.BackColor = System.Drawing.Color.White
        Me.DriveLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DriveLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DriveLabel.Font = New System.Drawing.Font(StringTable.drh(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DriveLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DriveLabel.Location = New System.Drawing.Point(6, 13)
        Me.DriveLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.DriveLabel.Name = StringTable.drh(1771169179)
        Me.DriveLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DriveLabel.Size = New System.Drawing.Size(85, 14)
        Me.DriveLabel.TabIndex = 16
        Me.DriveLabel.Text = StringTable.drh(1771276076)
        '
        'PathLabel
        '
        Me.PathLabel.BackColor = System.Drawing.Color.White
        Me.PathLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.PathLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PathLabel.Font = New System.Drawing.Font(StringTable.drh(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PathLabel.Location = New System.Drawing.Point(6, 65)
        Me.PathLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.PathLabel.Name = StringTable.drh(1771171308)
        Me.PathLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PathLabel.Size = New System.Drawing.Size(43, 14)
        Me.PathLabel.TabIndex = 14
        Me.PathLabel.Text = StringTable.drh(1771113157)
        '
        'DirectoryLabel
        '
        Me.DirectoryLabel.BackColor = System.Drawing.Color.White
        Me.DirectoryLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DirectoryLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DirectoryLabel.Font = New System.Drawing.Font(StringTable.drh(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DirectoryLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DirectoryLabel.Location = New System.Drawing.Point(6, 39)
        Me.DirectoryLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.DirectoryLabel.Name = StringTable.drh(1771171244)
        Me.DirectoryLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DirectoryLabel.Size = New System.Drawing.Size(25, 14)
        Me.DirectoryLabel.TabIndex = 13
        Me.DirectoryLabel.Text = StringTable.drh(1771113174)
        '
        'ChooseButton
        '
        Me.ChooseButton.BackColor = System.Drawing.Color.White
        Me.ChooseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChooseButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ChooseButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChooseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChooseButton.Location = New System.Drawing.Point(378, 27)
        Me.ChooseButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ChooseButton.Name = StringTable.drh(1771120670)
        Me.ChooseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChooseButton.Size = New System.Drawing.Size(72, 23)
        Me.ChooseButton.TabIndex = 6
        Me.ChooseButton.Text = StringTable.drh(1771112997)
        Me.ChooseButton.UseVisualStyleBackColor = False
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.Color.White
        Me.ApplyButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ApplyButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ApplyButton.Font = New System.Drawing.Font(StringTable.drh(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyButton.Location = New System.Drawing.Point(300, 27)
        Me.ApplyButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ApplyButton.Name = StringTable.drh(1771168983)
        Me.ApplyButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApplyButton.Size = New System.Drawing.Size(72, 23)
        Me.ApplyButton.TabIndex = 4
        Me.ApplyButton.Text = StringTable.drh(1771118837)
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'PathInput
        '
        Me.PathInput.AcceptsReturn = True
        Me.PathInput.BackColor = System.Drawing.Color.White
        Me.PathInput.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PathInput.Font = New System.Drawing.Font(StringTable.drh(1771171762), 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PathInput.Location = New System.Drawing.Point(486, 58)
        Me.PathInput.Margin = New System.Windows.Forms.Padding(2)
        Me.PathInput.MaxLength = 0
        Me.PathInput.Name = StringTable.drh(1771112710)
        Me.PathInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PathInput.Size = New System.Drawing.Size(80, 22)
        Me.PathInput.TabIndex = 3
        Me.PathInput.Visible = False
        '
        'DriveInput
        '
        Me.DriveInput.AcceptsReturn = True
        Me.DriveInput.BackColor = System.Drawing.Color.White
        Me.DriveInput.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DriveInput.Font = New System.Drawing.Font(StringTable.drh(1771171762), 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DriveInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DriveInput.Location = New System.Drawing.Point(150, 58)
        Me.DriveInput.Margin = New System.Windows.Forms.Padding(2)
        Me.DriveInput.MaxLength = 0
        Me.DriveInput.Name = StringTable.drh(1771170657)
        Me.DriveInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DriveInput.Size = New System.Drawing.Size(224, 22)
        Me.DriveInput.TabIndex = 1
        Me.DriveInput.Visible = False
        '
        'PathCaption
        '
        Me.PathCaption.BackColor = System.Drawing.Color.White
        Me.PathCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.PathCaption.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PathCaption.Font = New System.Drawing.Font(StringTable.drh(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PathCaption.Location = New System.Drawing.Point(6, 125)
        Me.PathCaption.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.PathCaption.Name = StringTable.drh(1771170838)
        Me.PathCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PathCaption.Size = New System.Drawing.Size(541, 14)
        Me.PathCaption.TabIndex = 7
        Me.PathCaption.Text = StringTable.drh(1771276083)
        '
        'lblDYNAMIC
        '
        Me.lblDYNAMIC.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblDYNAMIC.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDYNAMIC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDYNAMIC.Font = New System.Drawing.Font(StringTable.drh(1771171762), 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDYNAMIC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDYNAMIC.Location = New System.Drawing.Point(6, 98)
        Me.lblDYNAMIC.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDYNAMIC.Name = StringTable.drh(1771171024)
        Me.lblDYNAMIC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDYNAMIC.Size = New System.Drawing.Size(175, 20)
        Me.lblDYNAMIC.TabIndex = 2
        Me.lblDYNAMIC.Text = StringTable.drh(1771274422)
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TitleLabel.Font = New System.Drawing.Font(StringTable.drh(1771171762), 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TitleLabel.Location = New System.Drawing.Point(6, 65)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TitleLabel.Name = StringTable.drh(1771170945)
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(103, 20)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = StringTable.drh(1771274467)
        Me.TitleLabel.Visible = False
        '
        'MainMenu1
        '
        Me.MainMenu1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitMenuItem, Me.ShellMenuItem})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = StringTable.drh(1771169106)
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MainMenu1.Size = New System.Drawing.Size(622, 24)
        Me.MainMenu1.TabIndex = 18
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Enabled = False
        Me.ExitMenuItem.Name = StringTable.drh(1771274442)
        Me.ExitMenuItem.Size = New System.Drawing.Size(135, 20)
        Me.ExitMenuItem.Text = StringTable.drh(1771274457)
        Me.ExitMenuItem.Visible = False
        '
        'ShellMenuItem
        '
        Me.ShellMenuItem.Name = StringTable.drh(1771168041)
        Me.ShellMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ShellMenuItem.Text = StringTable.drh(1771168038)
        '
        'ResizeHelper
        '
        Me.ResizeHelper.About = Nothing
        Me.ResizeHelper.AutoCenterFormOnLoad = False
        Me.ResizeHelper.Enabled = True
        Me.ResizeHelper.HostContainer = Me
        Me.ResizeHelper.InitialHostContainerHeight = 668.0R
        Me.ResizeHelper.InitialHostContainerWidth = 622.0R
        Me.ResizeHelper.Tag = Nothing
        '
        'DirectoryPickerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(622, 668)
        Me.Controls.Add(Me.PathComboBox)
        Me.Controls.Add(Me.DirectoryGroup)
        Me.Controls.Add(Me.ChooseButton)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.PathInput)
        Me.Controls.Add(Me.DriveInput)
        Me.Controls.Add(Me.PathCaption)
        Me.Controls.Add(Me.lblDYNAMIC)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.MainMenu1)
        Me.Icon = CType(resources.GetObject(StringTable.drh(1771171177)), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MainMenu1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.drh(1771274275)
        Me.Text = StringTable.drh(1771274290)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.DirectoryGroup.ResumeLayout(False)
        Me.DirectoryGroup.PerformLayout()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
