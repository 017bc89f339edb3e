Partial Public NotInheritable Class WorkbookForm

    ' Called once by the constructor at run time. The builder of this form's sheet is not in the
    ' source; WorkbookHost starts as the designer leaves it.
    Private Sub InitializeView(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

End Class
