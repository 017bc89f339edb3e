Partial Public NotInheritable Class WorkbookForm4

    ' Called once by the constructor at run time. The loader of this form's sheet is not in the
    ' source; WorkbookPanel starts as the designer leaves it.
    Private Sub LoadForm(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

End Class
