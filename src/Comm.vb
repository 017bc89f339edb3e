''' <summary>
''' Pairs public integer row and column counts; the second class declares no members.
''' </summary>
Public NotInheritable Class Dimensions
  Public Rows As Int32
  Public Columns As Int32
End Class

Public NotInheritable Class EmptyHelper
End Class
