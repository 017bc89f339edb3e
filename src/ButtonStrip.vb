Public Enum AnchorStyle
    None
End Enum

''' <summary>
''' A strip control placed by the designers of MainForm16 and WorkbookForm.
''' </summary>
Public NotInheritable Class ButtonStrip
    Inherits Control

    Private anchorStyleValue As AnchorStyle

    Public Sub SetAnchorStyle(ByVal style As AnchorStyle)
        anchorStyleValue = style
    End Sub
End Class
