''' <summary>
''' What DataSourceProvider.GetSourceTable returns; no member of it is used.
''' </summary>
Public NotInheritable Class SessionFactory
End Class
