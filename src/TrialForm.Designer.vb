<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TrialForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents TopTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton1 As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EncryptButton As System.Windows.Forms.Button
    Friend WithEvents DecryptButton As System.Windows.Forms.Button
    Friend WithEvents OutputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InputLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents KeyLabel As System.Windows.Forms.Label
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents ValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesRichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents RegisterButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim Resim As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TrialForm))
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.TopTextBox = New System.Windows.Forms.TextBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton1 = New System.Windows.Forms.Button()
        Me.CodeTextBox = New System.Windows.Forms.TextBox()
        Me.InputTextBox = New System.Windows.Forms.TextBox()
        Me.EncryptButton = New System.Windows.Forms.Button()
        Me.DecryptButton = New System.Windows.Forms.Button()
        Me.OutputTextBox = New System.Windows.Forms.TextBox()
        Me.InputLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.KeyLabel = New System.Windows.Forms.Label()
        Me.ValueLabel = New System.Windows.Forms.Label()
        Me.ValueTextBox = New System.Windows.Forms.TextBox()
        Me.NotesRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.RegisterButton = New System.Windows.Forms.Button()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Image = CType(Resim.GetObject(StringTable.drh(1771260324)), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.LogoPictureBox.Name = StringTable.drh(1771260289)
        Me.LogoPictureBox.Size = New System.Drawing.Size(166, 199)
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'TitleLabel
        '
        Me.TitleLabel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TitleLabel.Location = New System.Drawing.Point(174, 25)
        Me.TitleLabel.Name = StringTable.drh(1771260308)
        Me.TitleLabel.Size = New System.Drawing.Size(151, 19)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = StringTable.drh(1771260413)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TopTextBox
        '
        Me.TopTextBox.Location = New System.Drawing.Point(331, 24)
        Me.TopTextBox.Name = StringTable.drh(1771260377)
        Me.TopTextBox.Size = New System.Drawing.Size(343, 20)
        Me.TopTextBox.TabIndex = 1
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(231, 240)
        Me.OkButton.Name = StringTable.drh(1771260192)
        Me.OkButton.Size = New System.Drawing.Size(94, 23)
        Me.OkButton.TabIndex = 4
        Me.OkButton.Text = StringTable.drh(1771260219)
        '
        'CancelButton1
        '
        Me.CancelButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton1.Location = New System.Drawing.Point(334, 240)
        Me.CancelButton1.Name = StringTable.drh(1771113114)
        Me.CancelButton1.Size = New System.Drawing.Size(94, 23)
        Me.CancelButton1.TabIndex = 5
        Me.CancelButton1.Text = StringTable.drh(1771260213)
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(331, 52)
        Me.CodeTextBox.Name = StringTable.drh(1771260163)
        Me.CodeTextBox.Size = New System.Drawing.Size(105, 20)
        Me.CodeTextBox.TabIndex = 6
        '
        'InputTextBox
        '
        Me.InputTextBox.Location = New System.Drawing.Point(331, 78)
        Me.InputTextBox.Name = StringTable.drh(1771260264)
        Me.InputTextBox.Size = New System.Drawing.Size(343, 20)
        Me.InputTextBox.TabIndex = 7
        '
        'EncryptButton
        '
        Me.EncryptButton.Location = New System.Drawing.Point(667, 230)
        Me.EncryptButton.Name = StringTable.drh(1771260275)
        Me.EncryptButton.Size = New System.Drawing.Size(94, 23)
        Me.EncryptButton.TabIndex = 8
        Me.EncryptButton.Text = StringTable.drh(1771260226)
        Me.EncryptButton.Visible = False
        '
        'DecryptButton
        '
        Me.DecryptButton.Location = New System.Drawing.Point(793, 230)
        Me.DecryptButton.Name = StringTable.drh(1771260240)
        Me.DecryptButton.Size = New System.Drawing.Size(94, 23)
        Me.DecryptButton.TabIndex = 9
        Me.DecryptButton.Text = StringTable.drh(1771260579)
        Me.DecryptButton.Visible = False
        '
        'OutputTextBox
        '
        Me.OutputTextBox.Location = New System.Drawing.Point(667, 261)
        Me.OutputTextBox.Name = StringTable.drh(1771260593)
        Me.OutputTextBox.Size = New System.Drawing.Size(220, 20)
        Me.OutputTextBox.TabIndex = 10
        Me.OutputTextBox.Visible = False
        '
        'InputLabel
        '
        Me.InputLabel.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.InputLabel.Location = New System.Drawing.Point(174, 77)
        Me.InputLabel.Name = StringTable.drh(1771170945)
        Me.InputLabel.Size = New System.Drawing.Size(151, 20)
        Me.InputLabel.TabIndex = 11
        Me.InputLabel.Text = StringTable.drh(1771260549)
        Me.InputLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(593, 259)
        Me.StatusLabel.Name = StringTable.drh(1771171024)
        Me.StatusLabel.Size = New System.Drawing.Size(68, 23)
        Me.StatusLabel.TabIndex = 12
        Me.StatusLabel.Text = StringTable.drh(1771260641)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StatusLabel.Visible = False
        '
        'KeyLabel
        '
        Me.KeyLabel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.KeyLabel.Location = New System.Drawing.Point(169, 52)
        Me.KeyLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.KeyLabel.Name = StringTable.drh(1771170838)
        Me.KeyLabel.Size = New System.Drawing.Size(131, 20)
        Me.KeyLabel.TabIndex = 13
        Me.KeyLabel.Text = StringTable.drh(1771260670)
        Me.KeyLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'ValueLabel
        '
        Me.ValueLabel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ValueLabel.Location = New System.Drawing.Point(174, 103)
        Me.ValueLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.ValueLabel.Name = StringTable.drh(1771171244)
        Me.ValueLabel.Size = New System.Drawing.Size(131, 20)
        Me.ValueLabel.TabIndex = 15
        Me.ValueLabel.Text = StringTable.drh(1771260614)
        Me.ValueLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ValueTextBox
        '
        Me.ValueTextBox.Location = New System.Drawing.Point(331, 104)
        Me.ValueTextBox.Name = StringTable.drh(1771168341)
        Me.ValueTextBox.Size = New System.Drawing.Size(105, 20)
        Me.ValueTextBox.TabIndex = 14
        '
        'NotesRichTextBox
        '
        Me.NotesRichTextBox.Location = New System.Drawing.Point(193, 139)
        Me.NotesRichTextBox.Name = StringTable.drh(1771277877)
        Me.NotesRichTextBox.Size = New System.Drawing.Size(603, 85)
        Me.NotesRichTextBox.TabIndex = 16
        Me.NotesRichTextBox.Text = String.Empty
        '
        'RegisterButton
        '
        Me.RegisterButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.RegisterButton.Location = New System.Drawing.Point(704, 75)
        Me.RegisterButton.Name = StringTable.drh(1771170995)
        Me.RegisterButton.Size = New System.Drawing.Size(154, 23)
        Me.RegisterButton.TabIndex = 17
        Me.RegisterButton.Text = StringTable.drh(1771260462)
        '
        'TrialForm
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelButton1
        Me.ClientSize = New System.Drawing.Size(899, 286)
        Me.Controls.Add(Me.RegisterButton)
        Me.Controls.Add(Me.NotesRichTextBox)
        Me.Controls.Add(Me.ValueLabel)
        Me.Controls.Add(Me.ValueTextBox)
        Me.Controls.Add(Me.KeyLabel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.InputLabel)
        Me.Controls.Add(Me.OutputTextBox)
        Me.Controls.Add(Me.DecryptButton)
        Me.Controls.Add(Me.EncryptButton)
        Me.Controls.Add(Me.InputTextBox)
        Me.Controls.Add(Me.CodeTextBox)
        Me.Controls.Add(Me.CancelButton1)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.TopTextBox)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.drh(1771260426)
        Me.RightToLeftLayout = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringTable.drh(1771260432)
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
