' A Windows Forms form that declares its own controls and keeps one shared default instance of
' itself. GetInstance returns the cached form, or builds a new one when none is cached or the
' cached one has been disposed. It raises _creatingInstance around the construction so that the
' constructor stores the new form as the default. The constructor also stores itself as the
' default when this class declares the assembly's entry point. SetInstance replaces the cached
' form directly.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class ExportForm3
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private Shared _defaultInstance As ExportForm3
    ''' <summary>
    ''' True only while GetInstance is running New, which tells the constructor to store itself as
    ''' the default instance.
    ''' </summary>
    Private Shared _creatingInstance As Boolean
    Private _components As System.ComponentModel.IContainer

    Private _actionButton As Button
    Private _formulaBar As SpreadsheetGear.Windows.Forms.FormulaBar
    Private _sourceGroup As GroupBox
    Private _statusLabel As Label
    Private _resizer As LarcomAndYoung.Windows.Forms.ReSize
    Private _helpMenuItem As ToolStripMenuItem
    Private _okButton As Button
    Private _cancelButton As Button
    Private _printOptionsGroup As GroupBox
    Private _printGridlinesCheck As CheckBox
    Private _printTitlesCheck As CheckBox
    Private _printLabel As Label
    Private _printFooterCheck As CheckBox
    Private _printPageNumbersCheck As CheckBox
    Private _hideZeroCheck As CheckBox
    Private _borderCheck As CheckBox
    Private _protectCheck As CheckBox
    Private _hiddenSheetsCheck As CheckBox
    Private _recalcCheck As CheckBox
    Private GetReadOnly As CheckBox
    Private _valueBox1 As TextBox
    Private _valueBox2 As TextBox
    Private _valueBox3 As TextBox
    Private _valueBox4 As TextBox
    Private _valueBox5 As TextBox
    Private _valueBox6 As TextBox
    Private _valueBox7 As TextBox
    Private _valueBox8 As TextBox
    Private _valueBox9 As TextBox
    Private _valueBox10 As TextBox
    Private _valueBox11 As TextBox
    Private _valueBox12 As TextBox
    Private _valueBox13 As TextBox
    Private _valueBox14 As TextBox
    Private _valueBox15 As TextBox
    Private _valueBox16 As TextBox
    Private _valueBox17 As TextBox
    Private _valueBox18 As TextBox
    Private _valueBox19 As TextBox
    Private _valueBox20 As TextBox
    Private _valueBox21 As TextBox
    Private _valueBox22 As TextBox
    Private _valueBox23 As TextBox
    Private _valueBox24 As TextBox
    Private _valueBox25 As TextBox
    Private _valueBox26 As TextBox
    Private _valueBox27 As TextBox
    Private _valueBox28 As TextBox
    Private _valueBox29 As TextBox
    Private _advancedGroup As GroupBox
    Private _advancedCheck1 As CheckBox
    Private _advancedCheck2 As CheckBox
    Private Chkpsettingcbp As CheckBox
    Private GetHideOnClose As CheckBox
    Private GetStatus As Label
    Private GetBrowse As Button
    Private GetExit As ToolStripMenuItem
    Private GetPath As TextBox
    Private Btnp2Submit As Label
    Private Txtp2Extractsymbol As CheckBox
    Private GetNotify As CheckBox
    Private GetVerbose As CheckBox
    Private GetSsl As CheckBox
    Private GetHidden As CheckBox
    Private Txtl13Emailo As ComboBox
    Private GetHost As TextBox
    Private GetPort As TextBox
    Private _sheetCheck As CheckBox
    Private _sheetTextBox3 As TextBox
    Private _passwordTextBox As TextBox
    Private _domainTextBox As TextBox
    Private GetExtension As TextBox
    Private GetFilter As TextBox
    Private _nameTextBox As TextBox
    Private _sheetTextBox10 As TextBox
    Private _sheetTextBox12 As TextBox
    Private GetDate As TextBox
    Private _sheetTextBox14 As TextBox
    Private GetCheckOne As CheckBox
    Private GetCheckTwo As CheckBox
    Private _checkThreeCheck As CheckBox
    Private GetEnableFilter As CheckBox
    Private GetEnableSearch As CheckBox
    Private GetOptions As GroupBox
    Private GetFlag As CheckBox
    Private GetHint As Label
    Private GetDelete As CheckBox
    Private GetArchive As CheckBox
    Private GetCompress As CheckBox
    Private Txtrefreshsubbtn As TextBox
    Private GetLog As CheckBox
    Private DirectoryEntry1 As System.DirectoryServices.DirectoryEntry
    Private GetRefresh As Button
    Private FileSystemWatcher1 As IO.FileSystemWatcher
    Private GetPrimaryRule As PrintableWorkbookView
    Private GetSecondaryRule As PrintableWorkbookView
    ''' <summary>
    ''' Created by its field initializer, so it already exists before the constructor body runs
    ''' InitializeComponent or FormLoad.
    ''' </summary>
    Private _configStore As New ControlLayoutRecorder()
    Private _isDisposed As Boolean = False
    Private _previousForm As ExportForm3
    Private _closing As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The form is made a child of the window returned by AppHost.GetInstance() as soon as its controls
        ' exist, before FormLoad runs.
        MdiParent = AppHost.GetInstance()
        ' Only the first qualifying form becomes the default. A form built later with New does not
        ' replace the cached one.
        If _defaultInstance Is Nothing Then
            If _creatingInstance Then
                _defaultInstance = Me
            Else
                Try
                    ' EntryPoint is Nothing when the executing assembly has no entry point, so
                    ' reading DeclaringType throws. The empty Catch absorbs that, and the form
                    ' simply stays uncached.
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        _defaultInstance = Me
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
        If Not Me.DesignMode Then
            ' FormLoad is called directly with Nothing arguments, so it runs during construction,
            ' before the form is shown, and its handler must not depend on the sender or event
            ' arguments.
            FormLoad(Nothing, Nothing)
        End If
    End Sub

    Public Shared Function GetInstance() As ExportForm3
        ' Checking IsDisposed means that once the cached form is disposed, for example after it is
        ' closed, the next call builds a fresh form instead of returning the dead one.
        If _defaultInstance Is Nothing OrElse _defaultInstance.IsDisposed Then
            _creatingInstance = True
            _defaultInstance = New ExportForm3()
            _creatingInstance = False
        End If
        ' Callers get the same object until it is disposed or replaced through SetInstance.
        GetInstance = _defaultInstance
    End Function

    ''' <summary>
    ''' Passing Nothing clears the cache, so the next GetInstance call constructs a new form.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal value As ExportForm3)
        _defaultInstance = value
    End Sub

End Class
