Partial Public NotInheritable Class MainForm5

    ' Called once by the constructor at run time. The sheet builder of this form is not in the
    ' source; the sheets are filled by the forms that use WorkbookHost (MainForm10).
    Private Sub MainForm5_Load(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

End Class
