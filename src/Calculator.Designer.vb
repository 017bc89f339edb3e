<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Calculator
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
        Me.__nb5523ace4cd781bfc9ccb656 = New System.Windows.Forms.Label()
        Me.SettingsButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.MasterSheetView = New PrintableWorkbookView()
        Me.LifoXaView = New PrintableWorkbookView()
        Me.LifoXxView = New PrintableWorkbookView()
        Me.LifoYaView = New PrintableWorkbookView()
        Me.LifoYyView = New PrintableWorkbookView()
        Me.BalanceOutView = New PrintableWorkbookView()
        Me.ResizeHelper = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.SuspendLayout()
        '
        '__nb5523ace4cd781bfc9ccb656
        '
        Me.__nb5523ace4cd781bfc9ccb656.Location = New System.Drawing.Point(12, 9)
        Me.__nb5523ace4cd781bfc9ccb656.Name = "__nb5523ace4cd781bfc9ccb656"
        Me.__nb5523ace4cd781bfc9ccb656.Size = New System.Drawing.Size(700, 23)
        Me.__nb5523ace4cd781bfc9ccb656.TabIndex = 0
        Me.__nb5523ace4cd781bfc9ccb656.Text = "__nb5523ace4cd781bfc9ccb656"
        '
        'SettingsButton
        '
        Me.SettingsButton.Location = New System.Drawing.Point(920, 5)
        Me.SettingsButton.Name = "SettingsButton"
        Me.SettingsButton.Size = New System.Drawing.Size(130, 28)
        Me.SettingsButton.TabIndex = 1
        Me.SettingsButton.Text = "SettingsButton"
        Me.SettingsButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(1060, 5)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(130, 28)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "CloseButton"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'MasterSheetView
        '
        Me.MasterSheetView.Location = New System.Drawing.Point(12, 40)
        Me.MasterSheetView.Name = "MasterSheetView"
        Me.MasterSheetView.Size = New System.Drawing.Size(880, 400)
        Me.MasterSheetView.TabIndex = 3
        '
        'BalanceOutView
        '
        Me.BalanceOutView.Location = New System.Drawing.Point(900, 40)
        Me.BalanceOutView.Name = "BalanceOutView"
        Me.BalanceOutView.Size = New System.Drawing.Size(290, 400)
        Me.BalanceOutView.TabIndex = 4
        '
        'LifoXaView
        '
        Me.LifoXaView.Location = New System.Drawing.Point(12, 450)
        Me.LifoXaView.Name = "LifoXaView"
        Me.LifoXaView.Size = New System.Drawing.Size(290, 200)
        Me.LifoXaView.TabIndex = 5
        '
        'LifoXxView
        '
        Me.LifoXxView.Location = New System.Drawing.Point(308, 450)
        Me.LifoXxView.Name = "LifoXxView"
        Me.LifoXxView.Size = New System.Drawing.Size(290, 200)
        Me.LifoXxView.TabIndex = 6
        '
        'LifoYaView
        '
        Me.LifoYaView.Location = New System.Drawing.Point(604, 450)
        Me.LifoYaView.Name = "LifoYaView"
        Me.LifoYaView.Size = New System.Drawing.Size(290, 200)
        Me.LifoYaView.TabIndex = 7
        '
        'LifoYyView
        '
        Me.LifoYyView.Location = New System.Drawing.Point(900, 450)
        Me.LifoYyView.Name = "LifoYyView"
        Me.LifoYyView.Size = New System.Drawing.Size(290, 200)
        Me.LifoYyView.TabIndex = 8
        '
        'ResizeHelper
        '
        Me.ResizeHelper.About = Nothing
        Me.ResizeHelper.AutoCenterFormOnLoad = False
        Me.ResizeHelper.Enabled = True
        Me.ResizeHelper.HostContainer = Me
        Me.ResizeHelper.InitialHostContainerHeight = 662.0R
        Me.ResizeHelper.InitialHostContainerWidth = 1202.0R
        Me.ResizeHelper.Tag = Nothing
        '
        'Calculator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1202, 662)
        Me.Controls.Add(Me.__nb5523ace4cd781bfc9ccb656)
        Me.Controls.Add(Me.SettingsButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.MasterSheetView)
        Me.Controls.Add(Me.BalanceOutView)
        Me.Controls.Add(Me.LifoXaView)
        Me.Controls.Add(Me.LifoXxView)
        Me.Controls.Add(Me.LifoYaView)
        Me.Controls.Add(Me.LifoYyView)
        Me.Name = "Calculator"
        Me.Text = "Calculator"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents __nb5523ace4cd781bfc9ccb656 As System.Windows.Forms.Label
    Friend WithEvents SettingsButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents MasterSheetView As PrintableWorkbookView
    Friend WithEvents LifoXaView As PrintableWorkbookView
    Friend WithEvents LifoXxView As PrintableWorkbookView
    Friend WithEvents LifoYaView As PrintableWorkbookView
    Friend WithEvents LifoYyView As PrintableWorkbookView
    Friend WithEvents BalanceOutView As PrintableWorkbookView
    Friend WithEvents ResizeHelper As LarcomAndYoung.Windows.Forms.ReSize

End Class
