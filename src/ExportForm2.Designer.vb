<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class ExportForm2
    Inherits System.Windows.Forms.Form

    Private Shared _activeInstance As ExportForm2
    Private Shared _creatingInstance As Boolean

    Private Components As System.ComponentModel.IContainer
    Private _closeButton As System.Windows.Forms.Button
    Private _ribbon As PrintableWorkbookView
    Private _sheetGroup As System.Windows.Forms.GroupBox
    Private _sheetList As System.Windows.Forms.ListBox
    Private _sheetLabel As System.Windows.Forms.Label
    Private _nameLabel As System.Windows.Forms.Label
    Private _nameBox As System.Windows.Forms.TextBox
    Private _rangeLabel As System.Windows.Forms.Label
    Private _rangeBox As System.Windows.Forms.TextBox
    Private _formulaLabel As System.Windows.Forms.Label
    Private _formulaBox As System.Windows.Forms.TextBox
    Private _valueBox As System.Windows.Forms.TextBox
    Private _commentBox As System.Windows.Forms.TextBox
    Private _commentLabel As System.Windows.Forms.Label
    Private _sourceBox As System.Windows.Forms.TextBox
    Private _sourceLabel As System.Windows.Forms.Label
    Private _targetBox As System.Windows.Forms.TextBox
    Private _targetLabel As System.Windows.Forms.Label
    Private _itemsLabel As System.Windows.Forms.Label
    Private _itemList As System.Windows.Forms.ListBox
    Private _listLabel As System.Windows.Forms.Label
    Private _secondaryList As System.Windows.Forms.ListBox
    Private _enableCheck As System.Windows.Forms.CheckBox
    Private _optionCheck As System.Windows.Forms.CheckBox
    Private _optionsLabel As System.Windows.Forms.Label
    Private _lockedCheck As System.Windows.Forms.CheckBox
    Private _readOnlyCheck As System.Windows.Forms.CheckBox
    Private _dateLabel As System.Windows.Forms.Label
    Private _printCheck As System.Windows.Forms.CheckBox
    Private _hiddenCheck As System.Windows.Forms.CheckBox
    Private _resizer As LarcomAndYoung.Windows.Forms.ReSize
    Private SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Private OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Private _pathLabel As System.Windows.Forms.Label
    Private _pathBox As System.Windows.Forms.TextBox
    Private _authorLabel As System.Windows.Forms.Label
    Private _mainMenu As System.Windows.Forms.MenuStrip
    Private _fileMenu As System.Windows.Forms.ToolStripMenuItem
    Private _editMenu As System.Windows.Forms.ToolStripMenuItem
    Private _viewMenu As System.Windows.Forms.ToolStripMenuItem
    Private _insertMenu As System.Windows.Forms.ToolStripMenuItem
    Private _formatMenu As System.Windows.Forms.ToolStripMenuItem
    Private _toolsMenu As System.Windows.Forms.ToolStripMenuItem
    Private _dataMenu As System.Windows.Forms.ToolStripMenuItem
    Private _windowMenu As System.Windows.Forms.ToolStripMenuItem
    Private _helpMenu As System.Windows.Forms.ToolStripMenuItem
    Private _openItem As System.Windows.Forms.ToolStripMenuItem
    Private _saveItem As System.Windows.Forms.ToolStripMenuItem
    Private _printItem As System.Windows.Forms.ToolStripMenuItem
    Private _exitItem As System.Windows.Forms.ToolStripMenuItem
    Private _copyItem As System.Windows.Forms.ToolStripMenuItem
    Private _pasteItem As System.Windows.Forms.ToolStripMenuItem
    Private _undoItem As System.Windows.Forms.ToolStripMenuItem
    Private _redoItem As System.Windows.Forms.ToolStripMenuItem
    Private _findItem As System.Windows.Forms.ToolStripMenuItem
    Private _replaceItem As System.Windows.Forms.ToolStripMenuItem
    Private _sortItem As System.Windows.Forms.ToolStripMenuItem
    Private _filterItem As System.Windows.Forms.ToolStripMenuItem
    Private _aboutItem As System.Windows.Forms.ToolStripMenuItem
    Private _addButton As System.Windows.Forms.Button
    Private _removeButton As System.Windows.Forms.Button
    Private _editButton As System.Windows.Forms.Button
    Private _keyLabel As System.Windows.Forms.Label
    Private _descriptionBox As System.Windows.Forms.TextBox
    Private _portNumeric As System.Windows.Forms.NumericUpDown
    Private Presenter As ControlLayoutRecorder = New ControlLayoutRecorder()
    Private Shadows IsDisposed As Boolean = False
    Private _isClosing As Boolean = False
    Private _currentPath As String
    Private _activeSheet As SpreadsheetGear.IWorksheet
    Private _activeSheet2 As SpreadsheetGear.IWorksheet
    Private _selectedIndex As Short
    Private _copyNumber As Long
    Private FRastrdr, FRmeek, FRpagtble, FRpagin, FRproject, FRformat, FRcolOUTLEVELS, FRcolOUTLEVELS2, FRcomplete As String
    Private FRdetailedcost, FRdetailedtime, FRfldeyrlycost, FRfldeyrlytime, FRcheatsheetcost, FRcheatsheettime As String
    Private FRofficeml, FRofficemlcode, FRofficemltype, FRofficemlIDorcccid, FRdocreplace, FRqualityreviewinclu As String
    Private finalignoreidsuggestions, finalidstoignore, gbcCodeTemplateIds, gStrPDFPrinterName As String
    Private FRstrtslide, FRstopslide, FRpagSep, FRpagBrk, FRoscarlvls, FRinitiaload As Integer
    Private FRstopsinclu As Single
    Private FRtotalcost As Double
    Private CopyComplete, CopyInProgress, CopyMode, errnum, keyv, WSI_n, heynow, WorkbookPassword As Integer

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MdiParent = AppHost.GetInstance()
        If _activeInstance Is Nothing OrElse _activeInstance.IsDisposed Then
            If _creatingInstance Then
                _activeInstance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        _activeInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        If Not Me.DesignMode Then
            Me.RefreshFormState(Nothing, Nothing)
        End If
    End Sub

    Public Shared Function GetInstance() As ExportForm2
        If _activeInstance Is Nothing OrElse DirectCast(_activeInstance, System.Windows.Forms.Form).IsDisposed Then
            _creatingInstance = True
            _activeInstance = New ExportForm2()
            _creatingInstance = False
        End If
        GetInstance = _activeInstance
    End Function

    Public Shared Sub SetInstance(ByVal instance As ExportForm2)
        _activeInstance = instance
    End Sub
End Class
