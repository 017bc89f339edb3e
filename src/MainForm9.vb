' Keeps one shared MainForm9 that GetInstance returns, building a new form whenever the stored one
' is missing or disposed. Each new form is attached to the AppHost MDI parent, and it claims the
' shared slot only while GetInstance is building it or when its type declares the assembly's entry
' point.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class MainForm9
    Inherits Form

    Private Shared _instance As MainForm9
    ''' <summary>
    ''' Set only around the constructor call in GetInstance, so that the form built there claims
    ''' _instance.
    ''' </summary>
    Private Shared _creatingInstance As Boolean

    Private _components As System.ComponentModel.IContainer
    Private _fileMenu As ToolStripMenuItem
    Private _toolsMenu As ToolStripMenuItem
    Private _calculateButton As Button
    Private _inputTextBox As TextBox
    Private _browseButton As Button
    Private _formulaBar As SpreadsheetGear.Windows.Forms.FormulaBar
    Private _firstSeries As PrintableWorkbookView
    Private _secondSeries As PrintableWorkbookView
    Private _fifthSeries As PrintableWorkbookView
    Private _nameTextBox As TextBox
    Private _progressBar As ToolStripProgressBar
    Private _dataStore As ControlLayoutRecorder = New ControlLayoutRecorder
    Private _disposed As Boolean = False
    Private _previousForm As MainForm9
    Private _payload As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        MdiParent = AppHost.GetInstance()
        If _instance Is Nothing Then
            If _creatingInstance Then
                _instance = Me
            Else
                ' EntryPoint is Nothing when the executing assembly has none, so the resulting
                ' exception is swallowed and construction continues.
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        _instance = Me
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
        If Not Me.DesignMode Then
            Me.LoadDefaults(Nothing, Nothing)
        End If
    End Sub

    Public Shared Function GetInstance() As MainForm9
        ' A closed, disposed form is replaced rather than returned.
        If _instance Is Nothing OrElse _instance.IsDisposed Then
            _creatingInstance = True
            _instance = New MainForm9()
            _creatingInstance = False
        End If
        Return _instance
    End Function

    ''' <summary>
    ''' Passing Nothing makes the next GetInstance build a fresh form.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal assignedInstance As MainForm9)
        _instance = assignedInstance
    End Sub

End Class
