<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial NotInheritable Class MainForm14
    Inherits System.Windows.Forms.Form

    Private Shared _defaultInstance As MainForm14
    Private Shared _isCreatingDefault As Boolean

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents _openButton As System.Windows.Forms.Button
    Friend WithEvents _saveButton As System.Windows.Forms.Button
    Friend WithEvents _closeButton As System.Windows.Forms.Button
    Friend WithEvents _mainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents _fileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _newItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _openItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _saveItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _printItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exitItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _editMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _undoItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _cutItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _copyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _pasteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _deleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _viewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _zoomInItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _zoomOutItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _optionsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _pageCounter As System.Windows.Forms.NumericUpDown
    Friend WithEvents _saveDialog As System.Windows.Forms.SaveFileDialog
    Private WithEvents _store As PrintableWorkbookView
    Private WithEvents _addressBox As System.Windows.Forms.TextBox
    Private WithEvents _formulaBar As SpreadsheetGear.Windows.Forms.FormulaBar
    Private WithEvents _resizer As LarcomAndYoung.Windows.Forms.ReSize
    Private WithEvents _findMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents _aboutItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents _actionButton As System.Windows.Forms.Button

    Private _navigator As New ControlLayoutRecorder
    Private _disposed As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        MdiParent = AppHost.GetMainForm()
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
            _store.GetLock()
            GenerateReport(Nothing, Nothing)
            _store.ReleaseLock()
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
