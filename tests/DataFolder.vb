Imports System.IO

''' <summary>
''' Test fixture: a LIFO data folder in a temp directory, made the current directory while it lives
''' (the start takes its default folder and, with no list file, its data folder from CurDir).
''' Each company folder holds the control file the scan looks for (SumDirectorySizes, 1771166345)
''' and, beside it, the title file ReadFileTitles opens (folder name joined with 1771156827).
''' </summary>
Public NotInheritable Class DataFolder
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "lifodata" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _previousDirectory As String = CurDir()

    Public Sub New(ParamArray companies() As String)
        Directory.CreateDirectory(Root)
        For Each company As String In companies
            AddCompany(company)
        Next
        ChDir(Root)
    End Sub

    ''' <summary>Makes a company folder under Root (name may hold a sub folder) and returns its path.</summary>
    Public Function AddCompany(ByVal name As String) As String
        Dim folder As String = Path.Combine(Root, name)
        Directory.CreateDirectory(folder)
        Dim company As String = Path.GetFileName(folder)
        File.WriteAllText(Path.Combine(folder, StringTable.GetString(1771166345)), String.Empty)
        ' First line, caption, title and description lines, keyed by their tokens.
        File.WriteAllLines(folder & StringTable.GetString(1771156827), {
            StringTable.GetString(1771171190),
            StringTable.GetString(1771165316) & StringTable.GetString(1771160615) & company & "CAPTION",
            StringTable.GetString(1771164930) & StringTable.GetString(1771160615) & company & "TITLE",
            StringTable.GetString(1771157440) & StringTable.GetString(1771160615) & company & "DESCRIPTION"})
        Return folder
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ChDir(_previousDirectory)
        Try
            Directory.Delete(Root, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
