<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkbookViewerForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkbookViewerForm))
        Me.LeftView = New SpreadsheetGear.Windows.Forms.WorkbookView()
        Me.LeftLabel = New System.Windows.Forms.Label()
        Me.LeftOpenButton = New System.Windows.Forms.Button()
        Me.RightOpenButton = New System.Windows.Forms.Button()
        Me.RightLabel = New System.Windows.Forms.Label()
        Me.RightView = New SpreadsheetGear.Windows.Forms.WorkbookView()
        Me.ExtractButton = New System.Windows.Forms.Button()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.SelectRangeButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.RunButton = New System.Windows.Forms.Button()
        Me.PreviewLabel = New System.Windows.Forms.Label()
        Me.PreviewView = New SpreadsheetGear.Windows.Forms.WorkbookView()
        Me.SuspendLayout()
        '
        'LeftView
        '
        Me.LeftView.FormulaBar = Nothing
        Me.LeftView.Location = New System.Drawing.Point(2, 38)
        Me.LeftView.Name = "WorkbookView1"
        Me.LeftView.Size = New System.Drawing.Size(244, 470)
        Me.LeftView.TabIndex = 0
        Me.LeftView.WorkbookSetState = resources.GetString("WorkbookView1.WorkbookSetState")
        '
        'LeftLabel
        '
        Me.LeftLabel.AutoSize = True
        Me.LeftLabel.Location = New System.Drawing.Point(2, 13)
        Me.LeftLabel.Name = "Label1"
        Me.LeftLabel.Size = New System.Drawing.Size(188, 13)
        Me.LeftLabel.TabIndex = 1
        Me.LeftLabel.Text = "01 CORRENTE"
        '
        'LeftOpenButton
        '
        Me.LeftOpenButton.Location = New System.Drawing.Point(5, 513)
        Me.LeftOpenButton.Name = "Button1"
        Me.LeftOpenButton.Size = New System.Drawing.Size(75, 23)
        Me.LeftOpenButton.TabIndex = 2
        Me.LeftOpenButton.Text = "ESTRAI"
        Me.LeftOpenButton.UseVisualStyleBackColor = True
        '
        'RightOpenButton
        '
        Me.RightOpenButton.Location = New System.Drawing.Point(269, 513)
        Me.RightOpenButton.Name = "Button2"
        Me.RightOpenButton.Size = New System.Drawing.Size(75, 23)
        Me.RightOpenButton.TabIndex = 5
        Me.RightOpenButton.Text = "ESCI"
        Me.RightOpenButton.UseVisualStyleBackColor = True
        '
        'RightLabel
        '
        Me.RightLabel.AutoSize = True
        Me.RightLabel.Location = New System.Drawing.Point(266, 12)
        Me.RightLabel.Name = "Label2"
        Me.RightLabel.Size = New System.Drawing.Size(188, 13)
        Me.RightLabel.TabIndex = 4
        Me.RightLabel.Text = "02 DESTINAZIONE"
        '
        'RightView
        '
        Me.RightView.FormulaBar = Nothing
        Me.RightView.Location = New System.Drawing.Point(266, 37)
        Me.RightView.Name = "WorkbookView2"
        Me.RightView.Size = New System.Drawing.Size(264, 470)
        Me.RightView.TabIndex = 3
        Me.RightView.WorkbookSetState = resources.GetString("WorkbookView2.WorkbookSetState")
        '
        'ExtractButton
        '
        Me.ExtractButton.Location = New System.Drawing.Point(86, 514)
        Me.ExtractButton.Name = "Button3"
        Me.ExtractButton.Size = New System.Drawing.Size(135, 23)
        Me.ExtractButton.TabIndex = 6
        Me.ExtractButton.Text = "ESTRAI USEDRANGE"
        Me.ExtractButton.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(12, 551)
        Me.StatusLabel.Name = "Label3"
        Me.StatusLabel.Size = New System.Drawing.Size(22, 13)
        Me.StatusLabel.TabIndex = 7
        Me.StatusLabel.Text = "RIF"
        '
        'SelectRangeButton
        '
        Me.SelectRangeButton.Location = New System.Drawing.Point(350, 514)
        Me.SelectRangeButton.Name = "Button4"
        Me.SelectRangeButton.Size = New System.Drawing.Size(142, 23)
        Me.SelectRangeButton.TabIndex = 8
        Me.SelectRangeButton.Text = "CANCELLA DATI"
        Me.SelectRangeButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(638, 514)
        Me.SaveButton.Name = "Button5"
        Me.SaveButton.Size = New System.Drawing.Size(142, 23)
        Me.SaveButton.TabIndex = 12
        Me.SaveButton.Text = "CANCELLA DATI"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'RunButton
        '
        Me.RunButton.Location = New System.Drawing.Point(557, 513)
        Me.RunButton.Name = "Button6"
        Me.RunButton.Size = New System.Drawing.Size(75, 23)
        Me.RunButton.TabIndex = 11
        Me.RunButton.Text = "ESCI"
        Me.RunButton.UseVisualStyleBackColor = True
        '
        'PreviewLabel
        '
        Me.PreviewLabel.AutoSize = True
        Me.PreviewLabel.Location = New System.Drawing.Point(554, 12)
        Me.PreviewLabel.Name = "Label4"
        Me.PreviewLabel.Size = New System.Drawing.Size(188, 13)
        Me.PreviewLabel.TabIndex = 10
        Me.PreviewLabel.Text = "02 DESTINAZIONE"
        '
        'PreviewView
        '
        Me.PreviewView.FormulaBar = Nothing
        Me.PreviewView.Location = New System.Drawing.Point(554, 37)
        Me.PreviewView.Name = "WorkbookView3"
        Me.PreviewView.Size = New System.Drawing.Size(427, 470)
        Me.PreviewView.TabIndex = 9
        Me.PreviewView.WorkbookSetState = resources.GetString("WorkbookView3.WorkbookSetState")
        '
        'WorkbookViewerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(993, 587)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.RunButton)
        Me.Controls.Add(Me.PreviewLabel)
        Me.Controls.Add(Me.PreviewView)
        Me.Controls.Add(Me.SelectRangeButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.ExtractButton)
        Me.Controls.Add(Me.RightOpenButton)
        Me.Controls.Add(Me.RightLabel)
        Me.Controls.Add(Me.RightView)
        Me.Controls.Add(Me.LeftOpenButton)
        Me.Controls.Add(Me.LeftLabel)
        Me.Controls.Add(Me.LeftView)
        Me.Name = "BD"
        Me.Text = "BD"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LeftView As SpreadsheetGear.Windows.Forms.WorkbookView
    Friend WithEvents LeftLabel As Label
    Friend WithEvents LeftOpenButton As Button
    Friend WithEvents RightOpenButton As Button
    Friend WithEvents RightLabel As Label
    Friend WithEvents RightView As SpreadsheetGear.Windows.Forms.WorkbookView
    Friend WithEvents ExtractButton As Button
    Friend WithEvents StatusLabel As Label
    Friend WithEvents SelectRangeButton As Button
    Friend WithEvents SaveButton As Button
    Friend WithEvents RunButton As Button
    Friend WithEvents PreviewLabel As Label
    Friend WithEvents PreviewView As SpreadsheetGear.Windows.Forms.WorkbookView
End Class
