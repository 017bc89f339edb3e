<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormType17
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
        Me.__n39ad1e5b80ee0019869068b0 = New System.Windows.Forms.Label()
        Me.__n5e1eacc25ff07373711d03ba = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        '__n39ad1e5b80ee0019869068b0
        '
        Me.__n39ad1e5b80ee0019869068b0.Location = New System.Drawing.Point(12, 12)
        Me.__n39ad1e5b80ee0019869068b0.Name = "__n39ad1e5b80ee0019869068b0"
        Me.__n39ad1e5b80ee0019869068b0.Size = New System.Drawing.Size(360, 20)
        Me.__n39ad1e5b80ee0019869068b0.TabIndex = 0
        Me.__n39ad1e5b80ee0019869068b0.Text = "__n39ad1e5b80ee0019869068b0"
        '
        '__n5e1eacc25ff07373711d03ba
        '
        Me.__n5e1eacc25ff07373711d03ba.Location = New System.Drawing.Point(12, 40)
        Me.__n5e1eacc25ff07373711d03ba.Name = "__n5e1eacc25ff07373711d03ba"
        Me.__n5e1eacc25ff07373711d03ba.Size = New System.Drawing.Size(360, 22)
        Me.__n5e1eacc25ff07373711d03ba.TabIndex = 1
        '
        'FormType17
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 76)
        Me.Controls.Add(Me.__n39ad1e5b80ee0019869068b0)
        Me.Controls.Add(Me.__n5e1eacc25ff07373711d03ba)
        Me.Name = "FormType17"
        Me.Text = "FormType17"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents __n39ad1e5b80ee0019869068b0 As System.Windows.Forms.Label
    Friend WithEvents __n5e1eacc25ff07373711d03ba As System.Windows.Forms.TextBox

End Class
