' Sorts, colours and borders cells of a SpreadsheetGear workbook view on the main form, toggles
' that view between two fixed sizes, and forwards two click handlers to GetInstance(). Each sort
' method writes a three-line banner to the report log file. It then takes the view's lock, sorts a
' fixed-width block of rows and auto-fits the columns, and a Finally block releases the lock.
' Alongside these sit a row/column pair, an SFTP helper that reads a remote file into a string,
' and a control whose change-handler delegate is updated with a lock-free compare-and-swap loop.
Imports Renci.SshNet
Imports System.Threading

Partial Public NotInheritable Class MainForm9

    Inherits Form

    Private Sub SortRowsKeyingOnColumn17(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)

        ' The banner is three lines: the same framing line before and after a line with the report
        ' name, machine name and current time.
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771278710))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771279003) & ReportBuilder.ReportName & StringTable.GetString(1771172467) & ReportBuilder.MachineName & StringTable.GetString(1771145401) & CStr(Now))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771278710))

        ' The workbook must stay locked while the range is sorted and resized; the Finally block
        ' releases the lock even if Sort or AutoFit throws.
        view.GetLock()
        Dim myrange As SpreadsheetGear.IRange
        Try
            ' The range is zero-based and inclusive: rows 0 to LastRow, columns 0 to 19, so 20
            ' columns. With LastRow = 50, that is 51 rows.
            myrange = view.ActiveWorksheet.Cells(0, 0, CInt(ReportBuilder.LastRow), 19)
            Dim key1 As SpreadsheetGear.SortKey = _
                  New SpreadsheetGear.SortKey(17, SpreadsheetGear.SortOrder.Ascending, SpreadsheetGear.SortDataOption.TextAsNumbers)
            Dim key2 As SpreadsheetGear.SortKey = _
                  New SpreadsheetGear.SortKey(0, SpreadsheetGear.SortOrder.Ascending, SpreadsheetGear.SortDataOption.TextAsNumbers)
            ' Column 17 is the primary key and column 0 breaks ties. The False header flag means
            ' row 0 is sorted with the data. TextAsNumbers orders numeric-looking text by value,
            ' so "9" comes before "10".
            myrange.Sort(SpreadsheetGear.SortOrientation.Rows, False, key1, key2)
            myrange.Columns.AutoFit()
        Finally
            view.ReleaseLock()
        End Try

    End Sub

    Private Sub SortRowsKeyingOnColumn0(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)

        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771278710))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771279070) & ReportBuilder.ReportName & StringTable.GetString(1771172467) & ReportBuilder.MachineName & StringTable.GetString(1771145401) & CStr(Now))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771278710))

        view.GetLock()
        Dim myrange As SpreadsheetGear.IRange
        Try
            myrange = view.ActiveWorksheet.Cells(0, 0, CInt(ReportBuilder.LastRow), 19)
            Dim key1 As SpreadsheetGear.SortKey = _
                  New SpreadsheetGear.SortKey(0, SpreadsheetGear.SortOrder.Ascending, SpreadsheetGear.SortDataOption.TextAsNumbers)
            Dim key2 As SpreadsheetGear.SortKey = _
                  New SpreadsheetGear.SortKey(17, SpreadsheetGear.SortOrder.Ascending, SpreadsheetGear.SortDataOption.TextAsNumbers)
            ' The keys are the reverse of SortRowsKeyingOnColumn17: column 0 first, then column 17
            ' for rows with equal column 0 values.
            myrange.Sort(SpreadsheetGear.SortOrientation.Rows, False, key1, key2)
            myrange.Columns.AutoFit()
        Finally
            view.ReleaseLock()
        End Try

    End Sub


    Private Sub SortSingleColumnRows(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView, ByRef lastRow As Integer)

        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771278710))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771278952) & ReportBuilder.ReportName & StringTable.GetString(1771172467) & ReportBuilder.MachineName & StringTable.GetString(1771145401) & CStr(Now))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771278710))

        view.GetLock()
        Dim myrange As SpreadsheetGear.IRange
        Try
            ' This range is narrower, columns 0 to 14, and its last row comes from the lastRow
            ' argument rather than ReportBuilder.LastRow.
            myrange = view.ActiveWorksheet.Cells(0, 0, lastRow, 14)
            Dim key1 As SpreadsheetGear.SortKey = _
                  New SpreadsheetGear.SortKey(5, SpreadsheetGear.SortOrder.Ascending, SpreadsheetGear.SortDataOption.TextAsNumbers)
            ' A single ascending key on column 5. Rows with equal values there have no further
            ' key.
            myrange.Sort(SpreadsheetGear.SortOrientation.Rows, False, key1)
            myrange.Columns.AutoFit()
        Finally
            view.ReleaseLock()
        End Try

    End Sub


    Private Sub ColorCell(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView, ByRef row As Integer, ByRef column As Integer, ByVal cellColor As SpreadsheetGear.Color)
        ' The colour is set on MainView()'s active worksheet, not on the view argument.
        MainView().ActiveWorksheet.Cells(row, column).Interior.Color = cellColor
    End Sub

    Private Sub StyleCellBorder(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView, ByRef row As Integer, ByRef column As Integer, ByRef cellColor As SpreadsheetGear.Color)


        Dim B1 As SpreadsheetGear.IBorders
        B1 = MainView().ActiveWorksheet.Cells(row, column).Borders


        ' Line style and weight are set by raw enum values. The border colour comes from the
        ' caller.
        B1.LineStyle = CType(6, SpreadsheetGear.LineStyle)
        B1.Weight = CType(2, SpreadsheetGear.BorderWeight)
        B1.Color = cellColor

    End Sub

    Private Sub ToggleWindowSize(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The current width acts as the toggle state. A width of 1453 means the view is enlarged,
        ' so it shrinks to 916x311 at (19,291). Any other width enlarges it to 1453x756 at
        ' (14,62).
        If MainView().Size.Width = 1453 Then

            MainView().Size = New Drawing.Size(916, 311)
            MainView().Location = New Drawing.Point(19, 291)
        Else
            MainView().Size = New Drawing.Size(1453, 756)
            MainView().Location = New Drawing.Point(14, 62)
        End If
        ' Pumps pending window messages so the resize and move repaint before the handler returns.
        Call Application.DoEvents()

    End Sub

    Private Sub OnFirstActionClick(sender As Object, e As EventArgs)
        ' The sender is replaced with Nothing and a fresh EventArgs before forwarding to the
        ' shared instance.
        GetInstance().PrintCurrentWorkbook(Nothing, New EventArgs)
    End Sub

    Private Sub OnSecondActionClick(sender As Object, e As EventArgs)
        GetInstance().GenerateReports(Nothing, New EventArgs)
    End Sub


    Private Sub OnPlaceholderClick(sender As Object, e As EventArgs)
    End Sub


End Class

Public NotInheritable Class CellPosition

    Public Row As Integer
    Public Column As Integer

End Class

Public NotInheritable Class DataSourceProvider

    Public Function GetSourceTable() As SessionFactory
        Return Nothing
    End Function

    Public Sub SetAvailableFlag(available As Boolean)

    End Sub

    Public Function IsReady() As Boolean
        Return False
    End Function

End Class

Public NotInheritable Class SftpReader

    Public Shared Function ReadRemoteText(host As String, remotePath As String, userName As String, password As String, port As Short) As String
        Try
            ' The Using block disposes the client even when Connect or ReadAllText throws.
            Using sftp = New SftpClient(host, port, userName, password)
                sftp.Connect()
                Dim text As String
                text = sftp.ReadAllText(remotePath)
                sftp.Disconnect()
                Return text
            End Using
        Catch ex As Exception
            ' On any exception, the exception's message text is returned in place of the file
            ' content.
            Return ex.Message
        End Try
    End Function

End Class


Public NotInheritable Class NotifyingControl

    Inherits Control

    Private changeHandlers As TableChangedHandler

    Public Function GetRowCount() As Integer

        Return 0

    End Function

    Public Function IsEnabled() As Boolean

        Return False
    End Function

    Public Sub SetCaption(caption As String)

    End Sub

    Public Function GetCaption() As String

        Return String.Empty
    End Function

    Public Sub SetViewMode(mode As ViewMode2)

    End Sub

    Public Function GetViewMode() As ViewMode2

        Return CType(0, ViewMode2)
    End Function

    Public Sub SetLabel(label As String)
    End Sub

    Public Function GetLabel() As String
        Return String.Empty
    End Function

    Public Sub SetTitle(title As String)
    End Sub

    Public Function GetTitle() As String
        Return String.Empty
    End Function

    Public Sub SetLimit(limit As Integer)

    End Sub

    Public Function GetLimit() As Integer

        Dim value As Integer = 0

        Return value
    End Function


    Public Sub Configure(first As Object, second As Object, third As Object, fourth As Object)

    End Sub

    Public Sub Reset()

    End Sub


    Public Sub AddChangeHandler(handler As TableChangedHandler)

        ' Reads the current delegate, builds a combined copy, and publishes it with
        ' CompareExchange only if the field still holds the value read. If another thread changed
        ' the field in between, CompareExchange returns that newer value and the loop retries from
        ' it.
        Dim value As TableChangedHandler = Me.changeHandlers
        Dim value2 As TableChangedHandler
        Do
            value2 = value
            Dim value3 As TableChangedHandler = CType([Delegate].Combine(value2, handler), TableChangedHandler)
            value = Interlocked.CompareExchange(Of TableChangedHandler)(Me.changeHandlers, value3, value2)
        Loop While value IsNot value2


    End Sub

    Public Sub RemoveChangeHandler(handler As TableChangedHandler)

        Dim value As TableChangedHandler = Me.changeHandlers
        Dim value2 As TableChangedHandler
        Do
            value2 = value
            ' Uses the same compare-and-swap retry as AddChangeHandler. Removing a handler that
            ' was never added leaves the delegate unchanged, so the swap succeeds on the first
            ' pass.
            Dim value3 As TableChangedHandler = CType([Delegate].Remove(value2, handler), TableChangedHandler)
            value = Interlocked.CompareExchange(Of TableChangedHandler)(Me.changeHandlers, value3, value2)
        Loop While value IsNot value2


    End Sub

End Class
