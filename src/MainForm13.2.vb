Partial Public NotInheritable Class MainForm13

    ' State of the company report kept by this form: the rebuild flags (bKSel(0) asks UpdateZoom
    ' to rebuild, 1 to 4 belong to the four range boxes), the load/reload guards, the preset company
    ' and the names used for titles and file names.
    Private bKSel(4) As Integer
    Private pnuFMasterLoad As Integer
    Private pnuFMasterReload As Integer
    Private pnuMainBegin As Integer
    Private pdbCompany As Integer
    Private pamMainASPSettings As String = String.Empty
    Private PAMCALLLINGCHARGEFILE As String = String.Empty

    ' The folder of the last save starts empty, so the first save starts in BasePath.
    Private pamCallingEXCELFOLDER As String = String.Empty

    ' Printing to a file goes through the PDF printer named in the settings.
    Private ReadOnly Property pamPDFPrinter() As String
        Get
            Return ReportBuilder.PrinterName
        End Get
    End Property

    Private ReadOnly Property ErrorText() As String
        Get
            Return Err.Description
        End Get
    End Property

    ' Rebuilds the report of company ActiveIndex. The builder of this report is not in the
    ' source, so the view keeps what it shows.
    Public Sub Bal()
    End Sub

    ' The batch save (ExportForm3) refreshes the sheet before each company's save.
    Public Sub RefreshSheet()
        Bal()
    End Sub

End Class
