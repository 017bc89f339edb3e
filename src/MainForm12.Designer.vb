<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm12
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If _IsAlreadyDisposed = False Then
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            _IsAlreadyDisposed = True
            MyBase.Dispose(disposing)
        End If
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents ResumeButton As System.Windows.Forms.Button
    Public WithEvents StartButton As System.Windows.Forms.Button
    Public WithEvents ExitButton As System.Windows.Forms.Button
    Public WithEvents PageTree As NodeIndexTreeView
    Public WithEvents StatusLabel As System.Windows.Forms.Label
    Private MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents HomeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CloseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ResetMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ContinueMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents QuitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents OptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ModeOnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ModeOffMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BackMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AboutButton As System.Windows.Forms.Button
    Friend WithEvents Resizer As LarcomAndYoung.Windows.Forms.ReSize

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm12))
        Me.ResumeButton = New System.Windows.Forms.Button()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.HomeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContinueMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModeOnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModeOffMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutButton = New System.Windows.Forms.Button()
        Me.Resizer = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.PageTree = New NodeIndexTreeView()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ResumeButton
        '
        Me.ResumeButton.BackColor = System.Drawing.Color.Honeydew
        Me.ResumeButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResumeButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ResumeButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResumeButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResumeButton.Location = New System.Drawing.Point(374, 31)
        Me.ResumeButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ResumeButton.Name = StringTable.GetString(1771170444)
        Me.ResumeButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResumeButton.Size = New System.Drawing.Size(251, 18)
        Me.ResumeButton.TabIndex = 3
        Me.ResumeButton.Text = StringTable.GetString(1771123298)
        Me.ResumeButton.UseVisualStyleBackColor = False
        Me.ResumeButton.Visible = False
        '
        'StartButton
        '
        Me.StartButton.BackColor = System.Drawing.Color.DodgerBlue
        Me.StartButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.StartButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StartButton.Location = New System.Drawing.Point(811, 31)
        Me.StartButton.Margin = New System.Windows.Forms.Padding(2)
        Me.StartButton.Name = StringTable.GetString(1771120670)
        Me.StartButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartButton.Size = New System.Drawing.Size(74, 21)
        Me.StartButton.TabIndex = 1
        Me.StartButton.Text = StringTable.GetString(1771126437)
        Me.StartButton.UseVisualStyleBackColor = False
        Me.StartButton.Visible = False
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.Color.DodgerBlue
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ExitButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExitButton.Location = New System.Drawing.Point(640, 30)
        Me.ExitButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ExitButton.Name = StringTable.GetString(1771170108)
        Me.ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitButton.Size = New System.Drawing.Size(73, 18)
        Me.ExitButton.TabIndex = 0
        Me.ExitButton.Text = StringTable.GetString(1771123286)
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'StatusLabel
        '
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.StatusLabel.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 13.2!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.StatusLabel.Location = New System.Drawing.Point(22, 36)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.StatusLabel.Name = StringTable.GetString(1771170945)
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(306, 20)
        Me.StatusLabel.TabIndex = 2
        Me.StatusLabel.Text = StringTable.GetString(1771123643)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HomeMenuItem, Me.CloseMenuItem, Me.ContinueMenuItem, Me.ResetMenuItem, Me.SettingsMenuItem, Me.OptionsMenuItem, Me.QuitMenuItem, Me.HelpMenuItem, Me.BackMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = StringTable.GetString(1771169106)
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1243, 24)
        Me.MenuStrip1.TabIndex = 8
        '
        'HomeMenuItem
        '
        Me.HomeMenuItem.Name = StringTable.GetString(1771123601)
        Me.HomeMenuItem.Size = New System.Drawing.Size(163, 20)
        Me.HomeMenuItem.Text = StringTable.GetString(1771123680)
        '
        'CloseMenuItem
        '
        Me.CloseMenuItem.Name = StringTable.GetString(1771123653)
        Me.CloseMenuItem.Size = New System.Drawing.Size(96, 20)
        Me.CloseMenuItem.Text = StringTable.GetString(1771123496)
        '
        'ContinueMenuItem
        '
        Me.ContinueMenuItem.Name = StringTable.GetString(1771123518)
        Me.ContinueMenuItem.Size = New System.Drawing.Size(128, 20)
        Me.ContinueMenuItem.Text = StringTable.GetString(1771123471)
        '
        'ResetMenuItem
        '
        Me.ResetMenuItem.Enabled = False
        Me.ResetMenuItem.Name = StringTable.GetString(1771123561)
        Me.ResetMenuItem.Size = New System.Drawing.Size(134, 20)
        Me.ResetMenuItem.Text = StringTable.GetString(1771123557)
        Me.ResetMenuItem.Visible = False
        '
        'SettingsMenuItem
        '
        Me.SettingsMenuItem.Name = StringTable.GetString(1771123535)
        Me.SettingsMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.SettingsMenuItem.Text = StringTable.GetString(1771123542)
        '
        'OptionsMenuItem
        '
        Me.OptionsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModeOnMenuItem, Me.ModeOffMenuItem})
        Me.OptionsMenuItem.Name = StringTable.GetString(1771113636)
        Me.OptionsMenuItem.Size = New System.Drawing.Size(131, 20)
        Me.OptionsMenuItem.Text = StringTable.GetString(1771113615)
        '
        'ModeOnMenuItem
        '
        Me.ModeOnMenuItem.Name = StringTable.GetString(1771113704)
        Me.ModeOnMenuItem.Size = New System.Drawing.Size(596, 22)
        Me.ModeOnMenuItem.Text = StringTable.GetString(1771113673)
        '
        'ModeOffMenuItem
        '
        Me.ModeOffMenuItem.Name = StringTable.GetString(1771113477)
        Me.ModeOffMenuItem.Size = New System.Drawing.Size(596, 22)
        Me.ModeOffMenuItem.Text = StringTable.GetString(1771113573)
        '
        'QuitMenuItem
        '
        Me.QuitMenuItem.Name = StringTable.GetString(1771113882)
        Me.QuitMenuItem.Size = New System.Drawing.Size(87, 20)
        Me.QuitMenuItem.Text = StringTable.GetString(1771113963)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = StringTable.GetString(1771168041)
        Me.HelpMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenuItem.Text = StringTable.GetString(1771168038)
        '
        'BackMenuItem
        '
        Me.BackMenuItem.Name = StringTable.GetString(1771113983)
        Me.BackMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.BackMenuItem.Text = StringTable.GetString(1771113931)
        '
        'AboutButton
        '
        Me.AboutButton.BackColor = System.Drawing.Color.DodgerBlue
        Me.AboutButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.AboutButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.AboutButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AboutButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AboutButton.Location = New System.Drawing.Point(729, 31)
        Me.AboutButton.Margin = New System.Windows.Forms.Padding(2)
        Me.AboutButton.Name = StringTable.GetString(1771113926)
        Me.AboutButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AboutButton.Size = New System.Drawing.Size(75, 25)
        Me.AboutButton.TabIndex = 10
        Me.AboutButton.Text = StringTable.GetString(1771113941)
        Me.AboutButton.UseVisualStyleBackColor = False
        Me.AboutButton.Visible = False
        '
        'Resizer
        '
        Me.Resizer.About = Nothing
        Me.Resizer.AutoCenterFormOnLoad = False
        Me.Resizer.Enabled = True
        Me.Resizer.HostContainer = Me
        Me.Resizer.InitialHostContainerHeight = 851.0R
        Me.Resizer.InitialHostContainerWidth = 1243.0R
        Me.Resizer.Tag = Nothing
        '
        'PageTree
        '
        Me.PageTree.BackColor = System.Drawing.Color.DimGray
        Me.PageTree.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 12.21!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PageTree.ForeColor = System.Drawing.Color.White
        Me.PageTree.ResetSelectedIndex(0)
        Me.PageTree.SetSelectedIndex(0)
        Me.PageTree.Location = New System.Drawing.Point(3, 61)
        Me.PageTree.Margin = New System.Windows.Forms.Padding(5)
        Me.PageTree.Name = StringTable.GetString(1771126319)
        Me.PageTree.SetDisabledIcon(Nothing)
        Me.PageTree.SetExpandedIcon(Nothing)
        Me.PageTree.SetSelectedIcon(Nothing)
        Me.PageTree.SetCollapsedIcon(Nothing)
        Me.PageTree.SetNormalIcon(Nothing)
        Me.PageTree.ShowLines = False
        Me.PageTree.Size = New System.Drawing.Size(1240, 785)
        Me.PageTree.SetNodeStyle(DisplayMode.Normal)
        Me.PageTree.TabIndex = 5
        '
        'MainForm12
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1243, 851)
        Me.Controls.Add(Me.AboutButton)
        Me.Controls.Add(Me.PageTree)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.ResumeButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.MenuStrip1)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject(StringTable.GetString(1771171177)), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.GetString(1771113762)
        Me.Text = StringTable.GetString(1771113780)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
