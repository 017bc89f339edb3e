''' <summary>
''' The program's form registry: the screens that are reached by their role.
''' </summary>
Public Module AppModule

    Public NotInheritable Class Forms

        ''' <summary>The home screen, rebuilt when it was closed.</summary>
        Public Shared Function ejc() As MainForm12
            Return MainForm12.GetInstance()
        End Function

        ''' <summary>The per-company sheet report that the batch run refreshes item by item.</summary>
        Public Shared Function GetSheetForm() As MainForm13
            Return MainForm13.GetInstance()
        End Function
    End Class
End Module
