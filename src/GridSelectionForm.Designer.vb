<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridSelectionForm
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
        Me.LayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.GridView = New System.Windows.Forms.DataGridView()
        Me.SelectionList = New System.Windows.Forms.CheckedListBox()
        Me.LayoutPanel.SuspendLayout()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutPanel
        '
        Me.LayoutPanel.ColumnCount = 1
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanel.Controls.Add(Me.GridView, 0, 1)
        Me.LayoutPanel.Controls.Add(Me.SelectionList, 0, 0)
        Me.LayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.LayoutPanel.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.LayoutPanel.Name = "TableLayoutPanel1"
        Me.LayoutPanel.RowCount = 2
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.31183!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 72.68817!))
        Me.LayoutPanel.Size = New System.Drawing.Size(554, 378)
        Me.LayoutPanel.TabIndex = 2
        '
        'GridView
        '
        Me.GridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridView.Location = New System.Drawing.Point(2, 105)
        Me.GridView.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GridView.Name = "DataGridView1"
        Me.GridView.RowTemplate.Height = 24
        Me.GridView.Size = New System.Drawing.Size(550, 271)
        Me.GridView.TabIndex = 3
        '
        'SelectionList
        '
        Me.SelectionList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectionList.FormattingEnabled = True
        Me.SelectionList.Location = New System.Drawing.Point(2, 2)
        Me.SelectionList.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.SelectionList.Name = "ListBox1"
        Me.SelectionList.Size = New System.Drawing.Size(550, 99)
        Me.SelectionList.TabIndex = 2
        '
        'GridSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 378)
        Me.Controls.Add(Me.LayoutPanel)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Name = "dlgDatabaseEdit"
        Me.Text = "dlgDatabaseEdit"
        Me.LayoutPanel.ResumeLayout(False)
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutPanel As TableLayoutPanel
    Friend WithEvents GridView As DataGridView
    Friend WithEvents SelectionList As CheckedListBox
End Class
