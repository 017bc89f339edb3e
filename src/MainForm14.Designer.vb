<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial NotInheritable Class MainForm14
    Inherits System.Windows.Forms.Form

    Private Shared _defaultInstance As MainForm14
    Private Shared _isCreatingDefault As Boolean

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents OpenButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents _mainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EFD五单列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GK12结算ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomOutItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsItem As System.Windows.Forms.ToolStripMenuItem

    Private _navigator As New ControlLayoutRecorder
    Private _disposed As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        MdiParent = AppHost.GetInstance()
        If _defaultInstance Is Nothing Or _isCreatingDefault Then
            If _isCreatingDefault Then
                _defaultInstance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        _defaultInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        If Not Me.DesignMode Then
            store.GetLock()
            GenerateReport(Nothing, Nothing)
            store.ReleaseLock()
        End If
    End Sub

    Public Shared Function GetInstance() As MainForm14
        If _defaultInstance Is Nothing OrElse _defaultInstance.IsDisposed Then
            _isCreatingDefault = True
            _defaultInstance = New MainForm14()
            _isCreatingDefault = False
        End If
        Return _defaultInstance
    End Function

    Public Shared Sub SetInstance(ByVal value As MainForm14)
        _defaultInstance = value
    End Sub

End Class
