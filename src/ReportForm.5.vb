Partial Public NotInheritable Class ReportForm
    Inherits System.Windows.Forms.Form

    ' The batch runners (PrintForm, ExportForm3, ReportForm3, MainForm10) drive this form under the
    ' names below.

    ' Receives the row count WriteReportSheet hands back at the end of BuildReport.
    Private resetFlagPlaceholder(0) As Integer

    Public Sub CreateReport(ByVal sender As Object, ByVal e As System.EventArgs)
        BuildReport(sender, e)
    End Sub

    Public Sub aey(ByVal sender As Object, ByVal e As System.EventArgs)
        BuildReport(sender, e)
    End Sub

    Public Sub SaveReport(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveWorkbookClick(sender, e)
    End Sub

    Public Sub SaveReportAs(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveWorkbookClick(sender, e)
    End Sub

    Public Sub PrintReport(ByVal sender As Object, ByVal e As System.EventArgs)
        PrintEachSheet(sender, e)
    End Sub

    Public Sub CloseReport(ByVal sender As Object, ByVal e As System.EventArgs)
        Close()
    End Sub

End Class
