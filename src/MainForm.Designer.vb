<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not m_Disposed Then
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            m_Disposed = True
            MyBase.Dispose(disposing)
        End If
    End Sub

    Private components As System.ComponentModel.IContainer

    Public WithEvents ReturnButton As Button

    Public WithEvents DetailsButton As Button

    Public WithEvents NextButton As Button

    Public WithEvents ExitButton As Button

    Public WithEvents ReportTree As NodeIndexTreeView

    Public WithEvents TitleLabel As Label

    Private MenuStrip1 As System.Windows.Forms.MenuStrip

    Public WithEvents mToolStripButton14 As ToolStripMenuItem

    Friend WithEvents FormResizer As LarcomAndYoung.Windows.Forms.ReSize
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        ReturnButton = New System.Windows.Forms.Button()
        DetailsButton = New System.Windows.Forms.Button()
        NextButton = New System.Windows.Forms.Button()
        ExitButton = New System.Windows.Forms.Button()
        TitleLabel = New System.Windows.Forms.Label()
        MenuStrip1 = New System.Windows.Forms.MenuStrip()
        mToolStripButton14 = New System.Windows.Forms.ToolStripMenuItem()
        FormResizer = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        ReportTree = New NodeIndexTreeView()
        MenuStrip1.SuspendLayout()
        SuspendLayout()
        '
        'ReturnButton
        '
        ReturnButton.BackColor = System.Drawing.Color.White
        ReturnButton.Cursor = System.Windows.Forms.Cursors.Default
        ReturnButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        ReturnButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 9.6!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ReturnButton.ForeColor = System.Drawing.SystemColors.ControlText
        ReturnButton.Location = New System.Drawing.Point(86, 29)
        ReturnButton.Margin = New System.Windows.Forms.Padding(2)
        ReturnButton.Name = StringTable.GetString(1771126139)
        ReturnButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        ReturnButton.Size = New System.Drawing.Size(61, 20)
        ReturnButton.TabIndex = 6
        ReturnButton.Text = StringTable.GetString(1771118840)
        ReturnButton.UseVisualStyleBackColor = False
        '
        'DetailsButton
        '
        DetailsButton.BackColor = System.Drawing.Color.White
        DetailsButton.Cursor = System.Windows.Forms.Cursors.Default
        DetailsButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        DetailsButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DetailsButton.ForeColor = System.Drawing.SystemColors.ControlText
        DetailsButton.Location = New System.Drawing.Point(151, 30)
        DetailsButton.Margin = New System.Windows.Forms.Padding(2)
        DetailsButton.Name = StringTable.GetString(1771170444)
        DetailsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        DetailsButton.Size = New System.Drawing.Size(331, 20)
        DetailsButton.TabIndex = 5
        DetailsButton.Text = StringTable.GetString(1771126088)
        DetailsButton.UseVisualStyleBackColor = False
        '
        'NextButton
        '
        NextButton.BackColor = System.Drawing.Color.White
        NextButton.Cursor = System.Windows.Forms.Cursors.Default
        NextButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        NextButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 9.6!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        NextButton.ForeColor = System.Drawing.SystemColors.ControlText
        NextButton.Location = New System.Drawing.Point(9, 28)
        NextButton.Margin = New System.Windows.Forms.Padding(2)
        NextButton.Name = StringTable.GetString(1771120670)
        NextButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        NextButton.Size = New System.Drawing.Size(72, 21)
        NextButton.TabIndex = 1
        NextButton.Text = StringTable.GetString(1771126437)
        NextButton.UseVisualStyleBackColor = False
        NextButton.Visible = False
        '
        'ExitButton
        '
        ExitButton.BackColor = System.Drawing.Color.White
        ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        ExitButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        ExitButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 9.6!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        ExitButton.Location = New System.Drawing.Point(694, 31)
        ExitButton.Margin = New System.Windows.Forms.Padding(2)
        ExitButton.Name = StringTable.GetString(1771170108)
        ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        ExitButton.Size = New System.Drawing.Size(112, 21)
        ExitButton.TabIndex = 0
        ExitButton.Text = StringTable.GetString(1771126462)
        ExitButton.UseVisualStyleBackColor = False
        ExitButton.Visible = False
        '
        'TitleLabel
        '
        TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        TitleLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        TitleLabel.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 13.2!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        TitleLabel.Location = New System.Drawing.Point(5, 52)
        TitleLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        TitleLabel.Name = StringTable.GetString(1771170945)
        TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        TitleLabel.Size = New System.Drawing.Size(894, 20)
        TitleLabel.TabIndex = 2
        TitleLabel.Text = StringTable.GetString(1771126400)
        TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuStrip1
        '
        MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {mToolStripButton14})
        MenuStrip1.Location = New System.Drawing.Point(0, 0)
        MenuStrip1.Name = StringTable.GetString(1771169106)
        MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        MenuStrip1.Size = New System.Drawing.Size(959, 24)
        MenuStrip1.TabIndex = 7
        '
        'mToolStripButton14
        '
        mToolStripButton14.Name = StringTable.GetString(1771168041)
        mToolStripButton14.Size = New System.Drawing.Size(44, 20)
        mToolStripButton14.Text = StringTable.GetString(1771168038)
        '
        'FormResizer
        '
        FormResizer.About = Nothing
        FormResizer.AutoCenterFormOnLoad = False
        FormResizer.Enabled = True
        FormResizer.HostContainer = Me
        FormResizer.InitialHostContainerHeight = 638.0R
        FormResizer.InitialHostContainerWidth = 959.0R
        FormResizer.Tag = Nothing
        '
        'ReportTree
        '
        ReportTree.BackColor = System.Drawing.Color.DimGray
        ReportTree.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ReportTree.ForeColor = System.Drawing.Color.White
        ReportTree.ResetSelectedIndex(0)
        ReportTree.SetSelectedIndex(0)
        ReportTree.Location = New System.Drawing.Point(0, 75)
        ReportTree.Margin = New System.Windows.Forms.Padding(2)
        ReportTree.Name = StringTable.GetString(1771126319)
        ReportTree.SetDisabledIcon(Nothing)
        ReportTree.SetExpandedIcon(Nothing)
        ReportTree.SetSelectedIcon(Nothing)
        ReportTree.SetCollapsedIcon(Nothing)
        ReportTree.SetNormalIcon(Nothing)
        ReportTree.Size = New System.Drawing.Size(955, 552)
        ReportTree.SetNodeStyle(Nothing)
        ReportTree.TabIndex = 4
        '
        'MainForm
        '
        AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        BackColor = System.Drawing.Color.DimGray
        ClientSize = New System.Drawing.Size(959, 638)
        Controls.Add(ReportTree)
        Controls.Add(DetailsButton)
        Controls.Add(NextButton)
        Controls.Add(ExitButton)
        Controls.Add(ReturnButton)
        Controls.Add(TitleLabel)
        Controls.Add(MenuStrip1)
        Icon = CType(resources.GetObject(StringTable.GetString(1771171177)), System.Drawing.Icon)
        MainMenuStrip = MenuStrip1
        Margin = New System.Windows.Forms.Padding(2)
        Name = StringTable.GetString(1771126332)
        Text = StringTable.GetString(1771126282)
        WindowState = System.Windows.Forms.FormWindowState.Maximized
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()

    End Sub
End Class
