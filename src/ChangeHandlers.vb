''' <summary>
''' Handler lists kept by PrintableWorkbookView (CellChangedHandler, RowChangedHandler) and
''' NotifyingControl (TableChangedHandler).
''' </summary>
Public Delegate Sub CellChangedHandler(ByVal sender As Object, ByVal e As EventArgs)

Public Delegate Sub RowChangedHandler(ByVal sender As Object, ByVal e As EventArgs)

Public Delegate Sub TableChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
