<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DetailWindow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not Me.alreadyDisposed Then
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            Me.alreadyDisposed = True
            MyBase.Dispose(disposing)
        End If
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.DetailList = New System.Windows.Forms.ListBox()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(12, 12)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(560, 20)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "TitleLabel"
        '
        'DetailList
        '
        Me.DetailList.Location = New System.Drawing.Point(12, 36)
        Me.DetailList.Name = "DetailList"
        Me.DetailList.Size = New System.Drawing.Size(560, 300)
        Me.DetailList.TabIndex = 1
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(480, 344)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(92, 28)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "CloseButton"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'DetailWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 384)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.DetailList)
        Me.Controls.Add(Me.CloseButton)
        Me.Name = "DetailWindow"
        Me.Text = "DetailWindow"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents DetailList As System.Windows.Forms.ListBox
    Friend WithEvents CloseButton As System.Windows.Forms.Button

End Class
