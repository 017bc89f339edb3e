Partial Public NotInheritable Class WorkbookForm3

    ' Other forms reach the form's one sheet view under these names.
    Public Function Spreadsheet() As PrintableWorkbookView
        Return WorkbookView
    End Function

    Public Function GetGrid() As PrintableWorkbookView
        Return WorkbookView
    End Function

    Public Function gotvals() As PrintableWorkbookView
        Return WorkbookView
    End Function

    Public ReadOnly Property InputView As PrintableWorkbookView
        Get
            Return WorkbookView
        End Get
    End Property

End Class
