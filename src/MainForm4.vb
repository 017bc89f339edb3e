' Declares a child window of the application host's MDI parent and keeps one shared instance of it
' that other code reaches through GetInstance. The constructor builds the designer controls,
' attaches the form to the host, and registers itself as the shared instance in two cases: when
' GetInstance is building it, or when this form's type is the program's entry point. GetInstance
' builds a fresh form whenever the stored one is missing or disposed. SetInstance lets callers
' replace the stored reference directly.
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms
Imports SpreadsheetGear.Drawing
Imports Renci.SshNet
Imports System.DirectoryServices
Imports LarcomAndYoung.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class MainForm4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The shared reference that GetInstance returns. It stays set after the form closes, which is
    ''' why GetInstance also checks IsDisposed instead of testing only for Nothing.
    ''' </summary>
    Private Shared _instance As MainForm4
    ''' <summary>
    ''' True only while GetInstance runs the constructor. It tells the constructor to take the empty
    ''' shared slot without the entry-point check.
    ''' </summary>
    Private Shared _isCreatingInstance As Boolean
    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, Handles clauses can bind to them. Assigning a
    ''' different control to one of them moves those handlers to the new control.
    ''' </summary>
    Public WithEvents PrimaryButton As System.Windows.Forms.Button
    Public WithEvents PrimaryGroup As System.Windows.Forms.GroupBox
    Public WithEvents PrimaryLabel As System.Windows.Forms.Label
    Public WithEvents SecondaryLabel As System.Windows.Forms.Label
    Public WithEvents ThirdLabel As System.Windows.Forms.Label
    Public WithEvents FourthLabel As System.Windows.Forms.Label
    Public WithEvents FifthLabel As System.Windows.Forms.Label
    Public WithEvents SixthLabel As System.Windows.Forms.Label
    Public WithEvents SecondaryButton As System.Windows.Forms.Button
    Public WithEvents ThirdButton As System.Windows.Forms.Button
    Public WithEvents FourthButton As System.Windows.Forms.Button
    Public WithEvents FifthButton As System.Windows.Forms.Button
    Public WithEvents SixthButton As System.Windows.Forms.Button
    Public WithEvents FirstTextBox As System.Windows.Forms.TextBox
    Public WithEvents SeventhButton As System.Windows.Forms.Button
    Public WithEvents EighthButton As System.Windows.Forms.Button
    Public WithEvents NinthButton As System.Windows.Forms.Button
    Public WithEvents TenthButton As System.Windows.Forms.Button
    Public WithEvents SecondTextBox As System.Windows.Forms.TextBox
    Public WithEvents ThirdTextBox As System.Windows.Forms.TextBox
    Public WithEvents FourthTextBox As System.Windows.Forms.TextBox
    Public WithEvents EleventhButton As System.Windows.Forms.Button
    Public WithEvents SecondGroup As System.Windows.Forms.GroupBox
    Public WithEvents TwelfthButton As System.Windows.Forms.Button
    Public WithEvents ThirteenthButton As System.Windows.Forms.Button
    Public WithEvents FourteenthButton As System.Windows.Forms.Button
    Public WithEvents FifteenthButton As System.Windows.Forms.Button
    Public WithEvents SixteenthButton As System.Windows.Forms.Button
    Public WithEvents SeventeenthButton As System.Windows.Forms.Button
    Public WithEvents ThirdGroup As System.Windows.Forms.GroupBox
    Public WithEvents EighteenthButton As System.Windows.Forms.Button
    Public WithEvents FourthGroup As System.Windows.Forms.GroupBox
    Public WithEvents NineteenthButton As System.Windows.Forms.Button
    Public WithEvents TwentiethButton As System.Windows.Forms.Button
    Public WithEvents TwentyFirstButton As System.Windows.Forms.Button
    Public WithEvents TwentySecondButton As System.Windows.Forms.Button
    Public WithEvents TwentyThirdButton As System.Windows.Forms.Button
    Public WithEvents TwentyFourthButton As System.Windows.Forms.Button
    Public WithEvents TwentyFifthButton As System.Windows.Forms.Button
    Public WithEvents TwentySixthButton As System.Windows.Forms.Button
    Public WithEvents FifthGroup As System.Windows.Forms.GroupBox
    Public WithEvents SixthGroup As System.Windows.Forms.GroupBox
    Public WithEvents SeventhGroup As System.Windows.Forms.GroupBox
    Public WithEvents SeventhLabel As System.Windows.Forms.Label
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ResizeHelper As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents FirstActionButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Shadows is required because Form already has a CancelButton property. Code typed as
    ''' MainForm4 gets this button, while code typed as Form still sees the inherited property.
    ''' </summary>
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents StatusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents RecordsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiagnosticsMenuItem As System.Windows.Forms.ToolStripMenuItem

#Region " Customized code "

    Private _state As New ControlLayoutRecorder
    Private _disposed As Boolean = False
    Private _originalWidth As Int32
    Private _originalHeight As Int32


    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' These are read before InitializeComponent runs, so they hold the size the form has
        ' before the designer's settings are applied.
        Me._originalWidth = Me.Width
        Me._originalHeight = Me.Height

        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        Me.MdiParent = AppHost.GetInstance()

        ' An existing shared instance is never replaced here. A second form created directly with
        ' New stays separate and is not registered.
        If MainForm4._instance Is Nothing Then
            If MainForm4._isCreatingInstance Then
                MainForm4._instance = Me
            Else
                Try
                    ' This matches when this form is the startup object. In an assembly with no
                    ' entry point, EntryPoint is Nothing, and the resulting exception is swallowed
                    ' by the empty Catch, leaving _instance unset.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType() Then
                        MainForm4._instance = Me
                    End If
                Catch
                End Try
            End If
        End If

        If Not Me.DesignMode Then

            ' This call comes last, after InitializeComponent and the MdiParent assignment, so
            ' every designer control already exists when RecordLayout runs.
            Me.RecordLayout(Nothing, Nothing)

        End If

    End Sub

    Public Shared Function GetInstance() As MainForm4
        ' For example, after the user closes the form, _instance still refers to the disposed
        ' object. IsDisposed is then True, so a new form is built and stored.
        If _instance Is Nothing OrElse _instance.IsDisposed Then
            ' The flag brackets the New call so the constructor stores Me. The assignment on this
            ' line then stores that same object again.
            _isCreatingInstance = True
            _instance = New MainForm4()
            _isCreatingInstance = False
        End If
        Return _instance
    End Function

    ''' <summary>
    ''' Replaces the stored form without any checks. Passing Nothing makes the next GetInstance call
    ''' build a new form.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal value As MainForm4)
        _instance = value
    End Sub


#End Region

End Class
