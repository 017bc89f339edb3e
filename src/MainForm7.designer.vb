<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    Private Shared _defaultInstance As MainForm7
    Private Shared _isCreatingInstance As Boolean

    'Requise par le Concepteur Windows Form
    Private _components As System.ComponentModel.IContainer

    Public WithEvents TitleBox As System.Windows.Forms.TextBox
    Public WithEvents NotesBox As System.Windows.Forms.TextBox
    Public WithEvents FilterBox As System.Windows.Forms.TextBox
    Public WithEvents OpenButton As System.Windows.Forms.Button
    Public WithEvents SaveButton As System.Windows.Forms.Button
    Public WithEvents ClearButton As System.Windows.Forms.Button
    Public WithEvents ExportButton As System.Windows.Forms.Button
    Public WithEvents PrintButton As System.Windows.Forms.Button
    Public WithEvents CloseButton As System.Windows.Forms.Button
    Public WithEvents TitleLabel As System.Windows.Forms.Label
    Public WithEvents NotesLabel As System.Windows.Forms.Label
    Public WithEvents FilterLabel As System.Windows.Forms.Label
    Public WithEvents StatusLabel As System.Windows.Forms.Label
    Private _mainMenu As System.Windows.Forms.MenuStrip
    Public WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents OpenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ZoomMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RedoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PreviewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ReportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents FormatMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents InsertMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents OptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents FilterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SortMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private _host As ControlLayoutRecorder = New ControlLayoutRecorder()
    Private _isDisposed As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        MdiParent = AppHost.GetInstance()
        If _defaultInstance Is Nothing Or _isCreatingInstance Then
            If _isCreatingInstance Then
                _defaultInstance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        _defaultInstance = Me
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
        If Not Me.DesignMode Then
            GenerateReport(Nothing, Nothing)
        End If
    End Sub

    Public Shared Function GetInstance() As MainForm7
        If _defaultInstance Is Nothing OrElse _defaultInstance.IsDisposed Then
            _isCreatingInstance = True
            _defaultInstance = New MainForm7()
            _isCreatingInstance = False
        End If
        Return _defaultInstance
    End Function

    Public Shared Sub SetInstance(instance As MainForm7)
        _defaultInstance = instance
    End Sub
End Class
