Partial Public NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    ' The restrictions workbook is loaded into the designer's DetailView.
    Friend ReadOnly Property RestrictionsView() As PrintableWorkbookView
        Get
            Return DetailView
        End Get
    End Property

End Class
