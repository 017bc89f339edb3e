''' <summary>
''' The program's string store. Its texts stay hidden: each id looks up as its own decimal digits.
''' </summary>
Public Module StringTable

    Public Function GetString(ByVal id As Integer) As String
        Return id.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function drh(ByVal id As Integer) As String
        Return GetString(id)
    End Function

    Public Function GetText(ByVal id As Integer) As String
        Return GetString(id)
    End Function
End Module
