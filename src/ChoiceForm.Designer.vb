<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChoiceForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If alreadyDisposed Then
            Return
        End If

        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        alreadyDisposed = True
        MyBase.Dispose(disposing)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChoiceForm))
        Me.ComboBoxPATIENT_LIST = New System.Windows.Forms.ComboBox()
        Me.ButtonCANCEL = New System.Windows.Forms.Button()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SummaryLabel = New System.Windows.Forms.Label()
        Me.SecondaryLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.PromptLabel = New System.Windows.Forms.Label()
        Me.HeadingLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.Resizer = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.SuspendLayout()
        '
        'ComboBoxPATIENT_LIST
        '
        Me.ComboBoxPATIENT_LIST.BackColor = System.Drawing.Color.Honeydew
        Me.ComboBoxPATIENT_LIST.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBoxPATIENT_LIST.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxPATIENT_LIST.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBoxPATIENT_LIST.Location = New System.Drawing.Point(208, 90)
        Me.ComboBoxPATIENT_LIST.Margin = New System.Windows.Forms.Padding(2)
        Me.ComboBoxPATIENT_LIST.Name = StringTable.GetString(1771169916)
        Me.ComboBoxPATIENT_LIST.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBoxPATIENT_LIST.Size = New System.Drawing.Size(327, 21)
        Me.ComboBoxPATIENT_LIST.TabIndex = 2
        '
        'ButtonCANCEL
        '
        Me.ButtonCANCEL.BackColor = System.Drawing.Color.White
        Me.ButtonCANCEL.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonCANCEL.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCANCEL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonCANCEL.Location = New System.Drawing.Point(246, 26)
        Me.ButtonCANCEL.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonCANCEL.Name = StringTable.GetString(1771170444)
        Me.ButtonCANCEL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonCANCEL.Size = New System.Drawing.Size(150, 40)
        Me.ButtonCANCEL.TabIndex = 1
        Me.ButtonCANCEL.Text = StringTable.GetString(1771120692)
        Me.ButtonCANCEL.UseVisualStyleBackColor = False
        '
        'ConfirmButton
        '
        Me.ConfirmButton.BackColor = System.Drawing.Color.White
        Me.ConfirmButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ConfirmButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ConfirmButton.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfirmButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ConfirmButton.Location = New System.Drawing.Point(42, 26)
        Me.ConfirmButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ConfirmButton.Name = StringTable.GetString(1771120670)
        Me.ConfirmButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ConfirmButton.Size = New System.Drawing.Size(181, 40)
        Me.ConfirmButton.TabIndex = 0
        Me.ConfirmButton.Text = StringTable.GetString(1771120606)
        Me.ConfirmButton.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Honeydew
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(18, 325)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = StringTable.GetString(1771168356)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(535, 59)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = StringTable.GetString(1771168356)
        '
        'SummaryLabel
        '
        Me.SummaryLabel.BackColor = System.Drawing.Color.Honeydew
        Me.SummaryLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SummaryLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SummaryLabel.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SummaryLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SummaryLabel.Location = New System.Drawing.Point(18, 286)
        Me.SummaryLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.SummaryLabel.Name = StringTable.GetString(1771169179)
        Me.SummaryLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SummaryLabel.Size = New System.Drawing.Size(535, 27)
        Me.SummaryLabel.TabIndex = 8
        Me.SummaryLabel.Text = StringTable.GetString(1771169179)
        '
        'SecondaryLabel
        '
        Me.SecondaryLabel.BackColor = System.Drawing.Color.Honeydew
        Me.SecondaryLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SecondaryLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SecondaryLabel.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondaryLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SecondaryLabel.Location = New System.Drawing.Point(18, 247)
        Me.SecondaryLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.SecondaryLabel.Name = StringTable.GetString(1771171308)
        Me.SecondaryLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondaryLabel.Size = New System.Drawing.Size(535, 27)
        Me.SecondaryLabel.TabIndex = 7
        Me.SecondaryLabel.Text = StringTable.GetString(1771171308)
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Honeydew
        Me.DescriptionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DescriptionLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DescriptionLabel.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DescriptionLabel.Location = New System.Drawing.Point(18, 214)
        Me.DescriptionLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.DescriptionLabel.Name = StringTable.GetString(1771171244)
        Me.DescriptionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DescriptionLabel.Size = New System.Drawing.Size(535, 20)
        Me.DescriptionLabel.TabIndex = 6
        Me.DescriptionLabel.Text = StringTable.GetString(1771171244)
        '
        'PromptLabel
        '
        Me.PromptLabel.BackColor = System.Drawing.Color.Honeydew
        Me.PromptLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.PromptLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PromptLabel.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PromptLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PromptLabel.Location = New System.Drawing.Point(18, 188)
        Me.PromptLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.PromptLabel.Name = StringTable.GetString(1771170838)
        Me.PromptLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PromptLabel.Size = New System.Drawing.Size(535, 14)
        Me.PromptLabel.TabIndex = 5
        Me.PromptLabel.Text = StringTable.GetString(1771170838)
        '
        'HeadingLabel
        '
        Me.HeadingLabel.BackColor = System.Drawing.Color.Honeydew
        Me.HeadingLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HeadingLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HeadingLabel.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeadingLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HeadingLabel.Location = New System.Drawing.Point(18, 162)
        Me.HeadingLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.HeadingLabel.Name = StringTable.GetString(1771171024)
        Me.HeadingLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HeadingLabel.Size = New System.Drawing.Size(535, 14)
        Me.HeadingLabel.TabIndex = 4
        Me.HeadingLabel.Text = StringTable.GetString(1771171024)
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Honeydew
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TitleLabel.Font = New System.Drawing.Font(StringTable.GetString(1771171762), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleLabel.Location = New System.Drawing.Point(24, 91)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TitleLabel.Name = StringTable.GetString(1771170945)
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(143, 20)
        Me.TitleLabel.TabIndex = 3
        Me.TitleLabel.Text = StringTable.GetString(1771120754)
        '
        'Resizer
        '
        Me.Resizer.About = Nothing
        Me.Resizer.AutoCenterFormOnLoad = False
        Me.Resizer.Enabled = True
        Me.Resizer.HostContainer = Me
        Me.Resizer.InitialHostContainerHeight = 470.0R
        Me.Resizer.InitialHostContainerWidth = 863.0R
        Me.Resizer.Tag = Nothing
        '
        'ChoiceForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(863, 470)
        Me.Controls.Add(Me.ComboBoxPATIENT_LIST)
        Me.Controls.Add(Me.ButtonCANCEL)
        Me.Controls.Add(Me.ConfirmButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SummaryLabel)
        Me.Controls.Add(Me.SecondaryLabel)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.PromptLabel)
        Me.Controls.Add(Me.HeadingLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Icon = CType(resources.GetObject(StringTable.GetString(1771171177)), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = StringTable.GetString(1771120421)
        Me.Text = StringTable.GetString(1771120437)
        Me.ResumeLayout(False)

    End Sub
    Private components As System.ComponentModel.IContainer
    Public WithEvents ComboBoxPATIENT_LIST As System.Windows.Forms.ComboBox
    Public WithEvents ButtonCANCEL As System.Windows.Forms.Button
    Public WithEvents ConfirmButton As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents SummaryLabel As System.Windows.Forms.Label
    Public WithEvents SecondaryLabel As System.Windows.Forms.Label
    Public WithEvents DescriptionLabel As System.Windows.Forms.Label
    Public WithEvents PromptLabel As System.Windows.Forms.Label
    Public WithEvents HeadingLabel As System.Windows.Forms.Label
    Public WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents Resizer As LarcomAndYoung.Windows.Forms.ReSize
End Class
