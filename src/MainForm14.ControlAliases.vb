Partial Public NotInheritable Class MainForm14
    Inherits System.Windows.Forms.Form

    ' The parts of this form reach its one sheet view, its zoom box, its save dialog and its menu
    ' items under the names below; each returns the control of the designer.

    Friend Function GetLifoGrid() As PrintableWorkbookView
        Return store
    End Function

    Friend Function WorkbookGrid() As PrintableWorkbookView
        Return store
    End Function

    Friend ReadOnly Property ReportView() As PrintableWorkbookView
        Get
            Return store
        End Get
    End Property

    Friend ReadOnly Property SheetView() As PrintableWorkbookView
        Get
            Return store
        End Get
    End Property

    Friend ReadOnly Property grdFV() As PrintableWorkbookView
        Get
            Return store
        End Get
    End Property

    Friend ReadOnly Property MainView() As PrintableWorkbookView
        Get
            Return store
        End Get
    End Property

    Friend ReadOnly Property WorkbookView() As PrintableWorkbookView
        Get
            Return store
        End Get
    End Property

    Friend ReadOnly Property EntryField() As PrintableWorkbookView
        Get
            Return store
        End Get
    End Property

    ' The worksheet shown in the view; its cells are reached late-bound through
    ' SheetData.Workbook.ActiveSheet.
    Friend ReadOnly Property SheetData() As Object
        Get
            Return store.ActiveWorksheet
        End Get
    End Property

    Friend ReadOnly Property SaveFileDialog1() As System.Windows.Forms.SaveFileDialog
        Get
            Return saveDialog
        End Get
    End Property

    Friend ReadOnly Property ZoomUpDown() As System.Windows.Forms.NumericUpDown
        Get
            Return pageCounter
        End Get
    End Property

    Friend ReadOnly Property ZoomSelector() As System.Windows.Forms.NumericUpDown
        Get
            Return pageCounter
        End Get
    End Property

    Friend ReadOnly Property ExtraOptionItem() As System.Windows.Forms.ToolStripMenuItem
        Get
            Return ViewMenu
        End Get
    End Property

    Friend ReadOnly Property CompareItem() As System.Windows.Forms.ToolStripMenuItem
        Get
            Return ToolsMenu
        End Get
    End Property

    Friend Function GetFileMenu() As System.Windows.Forms.ToolStripMenuItem
        Return FileMenu
    End Function

    Friend Function GetNewItem() As System.Windows.Forms.ToolStripMenuItem
        Return NewItem
    End Function

    Friend Function GetEditMenu() As System.Windows.Forms.ToolStripMenuItem
        Return EditMenu
    End Function

    Friend Function GetUndoItem() As System.Windows.Forms.ToolStripMenuItem
        Return UndoItem
    End Function

    Friend Function GetCutItem() As System.Windows.Forms.ToolStripMenuItem
        Return CutItem
    End Function

    Friend Function GetCopyItem() As System.Windows.Forms.ToolStripMenuItem
        Return CopyItem
    End Function

    Friend Function GetPasteItem() As System.Windows.Forms.ToolStripMenuItem
        Return PasteItem
    End Function

End Class
