''' <summary>
''' Border and line placement of PrintableWorkbookView's range methods.
''' </summary>
Public Enum ColumnAnchor
    Vertical
    Grid
End Enum

Public Enum RangeClearOptions
    All
End Enum

''' <summary>
''' PrintableWorkbookView.DefaultAlignment; every designer sets Normal.
''' </summary>
Public Enum ViewMode
    Normal
    Busy
End Enum

''' <summary>
''' NotifyingControl.SetViewMode/GetViewMode.
''' </summary>
Public Enum ViewMode2
    Normal
End Enum

''' <summary>
''' NodeIndexTreeView.GetNodeStyle/SetNodeStyle. Being a type of the global namespace, it is found
''' before the Integer ReportBuilder.DisplayMode outside ReportBuilder.
''' </summary>
Public Enum DisplayMode
    Normal
End Enum
