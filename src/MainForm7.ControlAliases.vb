Partial Public NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    ' The parts of this form reach its sheet view, its dialogs, its bar and its run step under the
    ' names below; each returns the control of the designer or runs the step.

    Friend ReadOnly Property SheetView() As PrintableWorkbookView
        Get
            Return Reader
        End Get
    End Property

    Friend ReadOnly Property ThisApp() As PrintableWorkbookView
        Get
            Return Reader
        End Get
    End Property

    Friend Function GetWorkbookView() As PrintableWorkbookView
        Return Reader
    End Function

    Friend Function GetSaveDialog() As System.Windows.Forms.SaveFileDialog
        Return SaveDialog
    End Function

    Friend Function GetProgressBar() As System.Windows.Forms.ProgressBar
        Return ProgressBar
    End Function

    Friend Function GetNumericInput() As System.Windows.Forms.NumericUpDown
        Return NumericInput
    End Function

    Friend Function GetAutoCorrectCheck() As System.Windows.Forms.CheckBox
        Return AutoCorrectCheck
    End Function

    Friend ReadOnly Property _openFileDialog() As System.Windows.Forms.OpenFileDialog
        Get
            Return OpenDialog
        End Get
    End Property

    Friend ReadOnly Property GridLinesCheckBox() As System.Windows.Forms.CheckBox
        Get
            Return AutoCorrectCheck
        End Get
    End Property

    Friend ReadOnly Property Toolbar1() As System.Windows.Forms.MenuStrip
        Get
            Return _mainMenu
        End Get
    End Property

End Class
