Partial Public NotInheritable Class ReportForm
    Inherits System.Windows.Forms.Form

    ' Receives the row count WriteReportSheet hands back at the end of BuildReport.
    Private returnedInputRows(0) As Integer

End Class
