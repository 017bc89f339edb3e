<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExpiryNoticeForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExpiryNoticeForm))
        Me.ExpiryTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Resizer = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.LogoBox = New System.Windows.Forms.PictureBox()
        Me.CopyrightLabel = New System.Windows.Forms.Label()
        Me.DaysRemainingLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExpiryTimer
        '
        '
        'Resizer
        '
        Me.Resizer.About = Nothing
        Me.Resizer.AutoCenterFormOnLoad = True
        Me.Resizer.Enabled = True
        Me.Resizer.HostContainer = Me
        Me.Resizer.InitialHostContainerHeight = 368.0R
        Me.Resizer.InitialHostContainerWidth = 533.0R
        Me.Resizer.Tag = Nothing
        '
        'LogoBox
        '
        Me.LogoBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.LogoBox.Image = Resources2.GetTertiaryBitmap()
        Me.LogoBox.InitialImage = Nothing
        Me.LogoBox.Location = New System.Drawing.Point(87, 34)
        Me.LogoBox.Margin = New System.Windows.Forms.Padding(0)
        Me.LogoBox.Name = "PictureBox1"
        Me.LogoBox.Size = New System.Drawing.Size(360, 118)
        Me.LogoBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LogoBox.TabIndex = 0
        Me.LogoBox.TabStop = False
        '
        'CopyrightLabel
        '
        Me.CopyrightLabel.BackColor = System.Drawing.Color.Honeydew
        Me.CopyrightLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CopyrightLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CopyrightLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CopyrightLabel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopyrightLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CopyrightLabel.Location = New System.Drawing.Point(159, 247)
        Me.CopyrightLabel.Name = "CopyrightLabel"
        Me.CopyrightLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CopyrightLabel.Size = New System.Drawing.Size(197, 81)
        Me.CopyrightLabel.TabIndex = 43
        Me.CopyrightLabel.Text = "Copyright ©1988 - 2023 Larcom and Young Publishing. "
        Me.CopyrightLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DaysRemainingLabel
        '
        Me.DaysRemainingLabel.BackColor = System.Drawing.Color.White
        Me.DaysRemainingLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DaysRemainingLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DaysRemainingLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DaysRemainingLabel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DaysRemainingLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DaysRemainingLabel.Location = New System.Drawing.Point(12, 338)
        Me.DaysRemainingLabel.Name = "LabelTakeOver"
        Me.DaysRemainingLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DaysRemainingLabel.Size = New System.Drawing.Size(505, 23)
        Me.DaysRemainingLabel.TabIndex = 44
        Me.DaysRemainingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.White
        Me.StatusLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.StatusLabel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StatusLabel.Location = New System.Drawing.Point(12, 202)
        Me.StatusLabel.Name = "LabelChooseHelpFile"
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(505, 23)
        Me.StatusLabel.TabIndex = 45
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ExpiryNoticeForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ClientSize = New System.Drawing.Size(533, 368)
        Me.ControlBox = False
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.DaysRemainingLabel)
        Me.Controls.Add(Me.CopyrightLabel)
        Me.Controls.Add(Me.LogoBox)
        Me.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SplashScreen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Product Information"
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LogoBox As System.Windows.Forms.PictureBox
    Friend WithEvents ExpiryTimer As System.Windows.Forms.Timer
    Friend WithEvents Resizer As LarcomAndYoung.Windows.Forms.ReSize
    Public WithEvents CopyrightLabel As System.Windows.Forms.Label
    Public WithEvents DaysRemainingLabel As Label
    Public WithEvents StatusLabel As Label
End Class
