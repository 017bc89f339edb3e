''' <summary>
''' FormHelpers.FormatValue under the name MainForm14 and ReportBuilderAdditions call it by.
''' </summary>
Public Module FormatHelpers

    Public Function FormatValue(ByVal value As Object, ByVal formatText As String) As String
        Return FormHelpers.FormatValue(value, formatText)
    End Function
End Module
