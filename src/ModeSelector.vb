Public Enum ConnectionMode
    Custom_Settings
End Enum

''' <summary>
''' Holds a connection mode (ReportBuilder.ResetSession, PrintableWorkbookView options).
''' </summary>
Public Structure ModeSelector
    Private modeValue As ConnectionMode

    Public Sub SetMode(ByVal mode As ConnectionMode)
        modeValue = mode
    End Sub
End Structure
