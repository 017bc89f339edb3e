Partial Public NotInheritable Class MainForm11

    ' The constructor sets up the preview once at run time: the report is built into Workbook.
    Private Sub PrintPreview(ByVal sender As Object, ByVal e As System.EventArgs)
        BuildReport()
    End Sub

End Class
