<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PageSelectionForm
    Inherits System.Windows.Forms.Form

    'Overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Me.alreadyDisposed = False Then
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            Me.alreadyDisposed = True
            MyBase.Dispose(disposing)
        End If
    End Sub

    Friend WithEvents ResizeHelper As LarcomAndYoung.Windows.Forms.ReSize

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents PageSelector As System.Windows.Forms.ComboBox
    Public WithEvents ContinueButton As System.Windows.Forms.Button
    Public WithEvents BackButton As System.Windows.Forms.Button
    Public WithEvents InfoLabel As System.Windows.Forms.Label
    Public WithEvents TitleLabel As System.Windows.Forms.Label
    Public WithEvents DetailsLabel As System.Windows.Forms.Label
    Public WithEvents ChoicesLabel As System.Windows.Forms.Label
    Public WithEvents SummaryLabel As System.Windows.Forms.Label
    Public WithEvents OptionsLabel As System.Windows.Forms.Label
    Public WithEvents HeadingLabel As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageSelectionForm))
        Me.PageSelector = New System.Windows.Forms.ComboBox()
        Me.ContinueButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.DetailsLabel = New System.Windows.Forms.Label()
        Me.ChoicesLabel = New System.Windows.Forms.Label()
        Me.SummaryLabel = New System.Windows.Forms.Label()
        Me.OptionsLabel = New System.Windows.Forms.Label()
        Me.HeadingLabel = New System.Windows.Forms.Label()
        Me.ResizeHelper = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.SuspendLayout()
        '
        'PageSelector
        '
        Me.PageSelector.BackColor = System.Drawing.Color.Honeydew
        Me.PageSelector.Cursor = System.Windows.Forms.Cursors.Default
        Me.PageSelector.Font = New System.Drawing.Font("Courier New", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PageSelector.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PageSelector.Location = New System.Drawing.Point(148, 43)
        Me.PageSelector.Margin = New System.Windows.Forms.Padding(2)
        Me.PageSelector.Name = "PageSelector"
        Me.PageSelector.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PageSelector.Size = New System.Drawing.Size(403, 21)
        Me.PageSelector.TabIndex = 2
        '
        'ContinueButton
        '
        Me.ContinueButton.BackColor = System.Drawing.Color.White
        Me.ContinueButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ContinueButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ContinueButton.Font = New System.Drawing.Font("Courier New", 9.6!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContinueButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ContinueButton.Location = New System.Drawing.Point(388, 10)
        Me.ContinueButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ContinueButton.Name = "ContinueButton"
        Me.ContinueButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ContinueButton.Size = New System.Drawing.Size(163, 22)
        Me.ContinueButton.TabIndex = 1
        Me.ContinueButton.Text = "&Cancelar"
        Me.ContinueButton.UseVisualStyleBackColor = False
        '
        'BackButton
        '
        Me.BackButton.BackColor = System.Drawing.Color.White
        Me.BackButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.BackButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BackButton.Font = New System.Drawing.Font("Courier New", 9.6!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BackButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BackButton.Location = New System.Drawing.Point(13, 10)
        Me.BackButton.Margin = New System.Windows.Forms.Padding(2)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BackButton.Size = New System.Drawing.Size(181, 22)
        Me.BackButton.TabIndex = 0
        Me.BackButton.Text = "I&mprimir"
        Me.BackButton.UseVisualStyleBackColor = False
        '
        'InfoLabel
        '
        Me.InfoLabel.BackColor = System.Drawing.Color.Honeydew
        Me.InfoLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.InfoLabel.Font = New System.Drawing.Font("Courier New", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InfoLabel.Location = New System.Drawing.Point(10, 233)
        Me.InfoLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel.Size = New System.Drawing.Size(541, 55)
        Me.InfoLabel.TabIndex = 9
        Me.InfoLabel.Text = "InfoLabel"
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Honeydew
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TitleLabel.Font = New System.Drawing.Font("Courier New", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleLabel.Location = New System.Drawing.Point(10, 194)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(541, 28)
        Me.TitleLabel.TabIndex = 8
        Me.TitleLabel.Text = "TitleLabel"
        '
        'DetailsLabel
        '
        Me.DetailsLabel.BackColor = System.Drawing.Color.Honeydew
        Me.DetailsLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DetailsLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DetailsLabel.Font = New System.Drawing.Font("Courier New", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailsLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DetailsLabel.Location = New System.Drawing.Point(10, 155)
        Me.DetailsLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.DetailsLabel.Name = "DetailsLabel"
        Me.DetailsLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailsLabel.Size = New System.Drawing.Size(541, 27)
        Me.DetailsLabel.TabIndex = 7
        Me.DetailsLabel.Text = "DetailsLabel"
        '
        'ChoicesLabel
        '
        Me.ChoicesLabel.BackColor = System.Drawing.Color.Honeydew
        Me.ChoicesLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChoicesLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ChoicesLabel.Font = New System.Drawing.Font("Courier New", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChoicesLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChoicesLabel.Location = New System.Drawing.Point(10, 123)
        Me.ChoicesLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ChoicesLabel.Name = "ChoicesLabel"
        Me.ChoicesLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChoicesLabel.Size = New System.Drawing.Size(541, 17)
        Me.ChoicesLabel.TabIndex = 6
        Me.ChoicesLabel.Text = "ChoicesLabel"
        '
        'SummaryLabel
        '
        Me.SummaryLabel.BackColor = System.Drawing.Color.Honeydew
        Me.SummaryLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SummaryLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SummaryLabel.Font = New System.Drawing.Font("Courier New", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SummaryLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SummaryLabel.Location = New System.Drawing.Point(10, 97)
        Me.SummaryLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.SummaryLabel.Name = "SummaryLabel"
        Me.SummaryLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SummaryLabel.Size = New System.Drawing.Size(541, 13)
        Me.SummaryLabel.TabIndex = 5
        Me.SummaryLabel.Text = "SummaryLabel"
        '
        'OptionsLabel
        '
        Me.OptionsLabel.BackColor = System.Drawing.Color.Honeydew
        Me.OptionsLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionsLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OptionsLabel.Font = New System.Drawing.Font("Courier New", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionsLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionsLabel.Location = New System.Drawing.Point(10, 71)
        Me.OptionsLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.OptionsLabel.Name = "OptionsLabel"
        Me.OptionsLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsLabel.Size = New System.Drawing.Size(541, 14)
        Me.OptionsLabel.TabIndex = 4
        Me.OptionsLabel.Text = "OptionsLabel"
        '
        'HeadingLabel
        '
        Me.HeadingLabel.BackColor = System.Drawing.Color.Honeydew
        Me.HeadingLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HeadingLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HeadingLabel.Font = New System.Drawing.Font("Courier New", 9.6!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeadingLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HeadingLabel.Location = New System.Drawing.Point(10, 43)
        Me.HeadingLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.HeadingLabel.Name = "HeadingLabel"
        Me.HeadingLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HeadingLabel.Size = New System.Drawing.Size(134, 20)
        Me.HeadingLabel.TabIndex = 3
        Me.HeadingLabel.Text = "Aplicación:"
        '
        'ResizeHelper
        '
        Me.ResizeHelper.About = Nothing
        Me.ResizeHelper.AutoCenterFormOnLoad = False
        Me.ResizeHelper.Enabled = True
        Me.ResizeHelper.HostContainer = Me
        Me.ResizeHelper.InitialHostContainerHeight = 470.0R
        Me.ResizeHelper.InitialHostContainerWidth = 863.0R
        Me.ResizeHelper.Tag = Nothing
        '
        'PageSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(863, 470)
        Me.Controls.Add(Me.PageSelector)
        Me.Controls.Add(Me.ContinueButton)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.DetailsLabel)
        Me.Controls.Add(Me.ChoicesLabel)
        Me.Controls.Add(Me.SummaryLabel)
        Me.Controls.Add(Me.OptionsLabel)
        Me.Controls.Add(Me.HeadingLabel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "PageSelectionForm"
        Me.Text = "-----------"
        Me.ResumeLayout(False)

    End Sub
End Class
