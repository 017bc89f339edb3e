Partial Public NotInheritable Class MainForm15

    ' The constructor runs the resize handling once before the first real resize.
    Private Sub MainForm15_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        RecordLayout(sender, e)
    End Sub

End Class
