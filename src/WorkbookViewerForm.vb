' Loads two workbooks, from the paths shown in two labels, into two SpreadsheetGear viewer
' controls, then copies a band of rows from the right sheet into the left one. Extract works on
' the left active sheet. It finds the last cell containing "#", clears the three-row block that
' ends on that cell's row, and stores in the shared ultima_riga the reference row that Run later
' pastes to. Select range keeps a trimmed band of the right active sheet in range_INPUT. Run needs
' both of these steps first and pastes range_INPUT at column A of the stored row. Save writes the
' left sheet to DB.xlsx in a new workbook.
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

Public Class WorkbookViewerForm
    ''' <summary>
    ''' wb1 and wb2 are replaced each time their open button is clicked; ws1 and ws2 are only set by
    ''' Extract and Select range.
    ''' </summary>
    Dim wb1 As IWorkbook
    Dim wb2 As IWorkbook
    Dim ws1 As IWorksheet
    Dim ws2 As IWorksheet
    Dim range_INPUT As IRange
    ''' <summary>
    ''' Shared, so it is written by the shared GetRangeAndStoreOffset and read by Run; it stays 0
    ''' until Extract has run.
    ''' </summary>
    Private Shared ultima_riga As Long

    ''' <summary>
    ''' The label text is taken as a file path; a bad path throws here, outside any Try.
    ''' </summary>
    Private Sub LeftOpenButton_Click(sender As Object, e As EventArgs) Handles LeftOpenButton.Click
        'recupero riferimento al worbook
        wb1 = Factory.GetWorkbook(LeftLabel.Text)
        LeftView.ActiveWorkbook = wb1


    End Sub

    Private Sub RightOpenButton_Click(sender As Object, e As EventArgs) Handles RightOpenButton.Click
        wb2 = Factory.GetWorkbook(RightLabel.Text)
        RightView.ActiveWorkbook = wb2
    End Sub

    Private Sub ExtractButton_Click(sender As Object, e As EventArgs) Handles ExtractButton.Click
        Try
            'Blocco la finestra per evitare problemi da parte dell'utente
            wb1.WorkbookSet.GetLock()
            'Identifico il foglio da utilizzare
            ws1 = wb1.ActiveWorksheet
            'calcolo ultima riga
            WorkbookViewerForm.FindDataStartRow(ws1)
            'trovo prima cella
            ws1 = wb1.ActiveWorksheet
            ' Passing True both narrows the range and stores ultima_riga, which RunButton_Click
            ' later uses as the paste row.
            Dim prima_cella As IRange = WorkbookViewerForm.GetRangeAndStoreOffset(ws1, True)
            prima_cella.Select()
            ' Empties the block that the Run paste is later placed on.
            prima_cella.Clear()

        Catch ex As Exception
            ' This includes a click before a workbook is opened: wb1 is then Nothing, the first
            ' line throws, and the Finally check skips the release.
            MessageBox.Show(ex.Message)
        Finally
            'sblocco finestra
            If wb1 IsNot Nothing Then wb1.WorkbookSet.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' With True, returns the block from the used range's top-left cell to the last row and last
    ''' column of any cell whose formula or text contains "#". The Previous search starts at the
    ''' first cell and wraps to the last match. When nothing matches, row and column fall back to 0.
    ''' </summary>
    Public Shared Function GetFirstMatchRange(ByVal CurrentWorksheet As IWorksheet, ByVal BoundOnlyUsedRange As Boolean) As IRange
        Dim Result As IRange
        Dim used_range As IRange = CurrentWorksheet.UsedRange
        If Not BoundOnlyUsedRange Then
            Result = used_range
        Else
            Dim found As IRange = used_range.Find("#", used_range(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByRows, SearchDirection.Previous, False)
            Dim last_row As Integer = If(found IsNot Nothing, found.Row, 0)
            found = used_range.Find("#", used_range(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByColumns, SearchDirection.Previous, False)
            Dim last_column As Integer = If(found IsNot Nothing, found.Column, 0)
            Result = CurrentWorksheet.Cells(CurrentWorksheet.UsedRange.Row, CurrentWorksheet.UsedRange.Column, last_row, last_column)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Like GetFirstMatchRange, but the band starts five rows below the used range's top row and
    ''' ends three rows above the last "#" row. For example, a used range starting at row 0 with the
    ''' last match at row 20 gives rows 5 to 17.
    ''' </summary>
    Public Shared Function GetOffsetRange(ByVal CurrentWorksheet As IWorksheet, ByVal BoundOnlyUsedRange As Boolean) As IRange
        Dim Result As IRange
        Dim used_range As IRange = CurrentWorksheet.UsedRange
        If Not BoundOnlyUsedRange Then
            Result = used_range
        Else
            Dim found As IRange = used_range.Find("#", used_range(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByRows, SearchDirection.Previous, False)
            Dim last_row As Integer = If(found IsNot Nothing, found.Row, 0)
            found = used_range.Find("#", used_range(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByColumns, SearchDirection.Previous, False)
            Dim last_column As Integer = If(found IsNot Nothing, found.Column, 0)
            Result = CurrentWorksheet.Cells(CurrentWorksheet.UsedRange.Row + 5, CurrentWorksheet.UsedRange.Column, last_row - 3, last_column)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Rows are zero-based. For a last match at row 10, ultima_riga becomes 9 and the block covers
    ''' rows 8 to 10. The one-based reference $A$9 that Run builds points to row 8, the top of this
    ''' cleared block.
    ''' </summary>
    Public Shared Function GetRangeAndStoreOffset(ByVal CurrentWorksheet As IWorksheet, ByVal BoundOnlyUsedRange As Boolean) As IRange
        Dim Result As IRange
        Dim used_range As IRange = CurrentWorksheet.UsedRange
        If Not BoundOnlyUsedRange Then
            Result = used_range
        Else
            Dim found As IRange = used_range.Find("#", used_range(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByRows, SearchDirection.Previous, False)
            Dim last_row As Integer = If(found IsNot Nothing, found.Row, 0)
            found = used_range.Find("#", used_range(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByColumns, SearchDirection.Previous, False)
            Dim last_column As Integer = If(found IsNot Nothing, found.Column, 0)
            ultima_riga = last_row - 1
            Result = CurrentWorksheet.Cells(last_row - 2, CurrentWorksheet.UsedRange.Column, last_row, last_column)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Computes the same +5/-3 band as GetOffsetRange. This is the variant Select range uses.
    ''' </summary>
    Public Shared Function GetOffsetRangeCopy(ByVal CurrentWorksheet As IWorksheet, ByVal BoundOnlyUsedRange As Boolean) As IRange
        Dim Result As IRange
        Dim used_range As IRange = CurrentWorksheet.UsedRange
        If Not BoundOnlyUsedRange Then
            Result = used_range
        Else
            Dim found As IRange = used_range.Find("#", used_range(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByRows, SearchDirection.Previous, False)
            Dim last_row As Integer = If(found IsNot Nothing, found.Row, 0)
            found = used_range.Find("#", used_range(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByColumns, SearchDirection.Previous, False)
            Dim last_column As Integer = If(found IsNot Nothing, found.Column, 0)
            Result = CurrentWorksheet.Cells(CurrentWorksheet.UsedRange.Row + 5, CurrentWorksheet.UsedRange.Column, last_row - 3, last_column)
        End If
        Return Result
    End Function

    Private Sub SelectRangeButton_Click(sender As Object, e As EventArgs) Handles SelectRangeButton.Click
        Try
            wb2.WorkbookSet.GetLock()
            ws2 = wb2.ActiveWorksheet
            ' Kept in a field so that Run can paste it after the lock here is released.
            range_INPUT = WorkbookViewerForm.GetOffsetRangeCopy(ws2, True)
            range_INPUT.Select()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If wb2 IsNot Nothing Then wb2.WorkbookSet.ReleaseLock()
        End Try
    End Sub

    Private Sub Main()
        ' Builds a preview workbook: a header row in O1:T1, a formula in O2, then copies of O3
        ' into O4 and into O5 of a second sheet.
        Dim my_wb As IWorkbook = Factory.GetWorkbook()
        Dim myCells As IRange = my_wb.Worksheets(0).Cells

        myCells("O1").Value = "AZIONE"
        myCells("P1").Value = "RIFERIMENTO"
        myCells("Q1").Value = "CODART"
        myCells("R1").Value = "LIVELLO"
        myCells("S1").Value = "NUM DOC"
        myCells("T1").Value = "DATA"

        ' Gives 1 when P2 has more than two characters, so "ABC" gives 1 and "AB" gives 2.
        myCells("O2").Formula = "=IF(LEN(P2)>2,1,2)"

        myCells("O3").Copy(myCells("O4"))

        Dim my_ws As IWorksheet = my_wb.Worksheets.Add()
        myCells("O3").Copy(my_ws.Cells("O5"))

        PreviewView.ActiveWorkbook = my_wb
    End Sub

    Private Sub RunButton_Click(sender As Object, e As EventArgs) Handles RunButton.Click
        ' Passes the fields set by Extract and Select range. If either step has not run, the
        ' Nothing arguments throw inside StampaDati and are shown in its message box.
        StampaDati(range_INPUT, ultima_riga, ws1, ws2)
    End Sub

    ''' <summary>
    ''' Copies the given sheet into a fresh workbook, under the name PROVA, and saves it.
    ''' </summary>
    Private Sub StampaDati(ByVal ws_output As IWorksheet)
        Try
            wb1.WorkbookSet.GetLock()
            Dim my_wb As IWorkbook = Factory.GetWorkbook()
            ' The new workbook's first sheet takes the name the lines below look it up by (an Italian
            ' Excel's default name), whatever the library names it.
            my_wb.Worksheets(0).Name = "FOGLIO1"
            ' Places the copy after the placeholder sheet, so that the placeholder can be deleted
            ' on the next line and the saved file keeps only PROVA.
            ws_output.CopyAfter(my_wb.Worksheets("FOGLIO1")).Name = "PROVA"
            my_wb.Worksheets("FOGLIO1").Delete()

            ' A relative path, so the file lands in the process's current directory.
            my_wb.SaveAs("DB.xlsx", FileFormat.OpenXMLWorkbook)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If wb1 IsNot Nothing Then wb1.WorkbookSet.ReleaseLock()
        End Try
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        ' ws1 is only set by Extract; before that the copy throws and the message box shows the
        ' error.
        StampaDati(ws1)
    End Sub

    Private Sub WorkbookViewerForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Returns the row before the last row of data in the Used Range.
    ''' </summary>
    Public Shared Function FindDataStartRow(ByVal sht As IWorksheet) As Long
        ' Row numbers are zero-based, so a last "#" match at row 10 returns 9, and no match
        ' returns -1.
        Dim used_range As IRange = sht.UsedRange
        Dim found As IRange = used_range.Find("#", used_range(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByRows, SearchDirection.Previous, False)
        Dim last_row As Integer = If(found IsNot Nothing, found.Row, 0)
        found = used_range.Find("#", used_range(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByColumns, SearchDirection.Previous, False)
        Dim last_column As Integer = If(found IsNot Nothing, found.Column, 0)
        Return last_row - 1
    End Function

    ''' <summary>
    ''' Gives the same band as GetOffsetRange, with the five-row offset and the three-row trim held
    ''' in locals.
    ''' </summary>
    Public Shared Function GetDataRange(ByVal CurrentWorksheet As IWorksheet) As IRange
        Dim used_range As IRange = CurrentWorksheet.UsedRange
        Dim row_offset As Short = 5
        Dim row_trim As Short = 3
        Dim found As IRange = used_range.Find("#", used_range(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByRows, SearchDirection.Previous, False)
        Dim last_row As Integer = If(found IsNot Nothing, found.Row, 0)
        found = used_range.Find("#", used_range(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByColumns, SearchDirection.Previous, False)
        Dim last_column As Integer = If(found IsNot Nothing, found.Column, 0)
        Return CurrentWorksheet.Cells(CurrentWorksheet.UsedRange.Row + row_offset, CurrentWorksheet.UsedRange.Column, last_row - row_trim, last_column)
    End Function

    Private Sub StampaDati(ByVal sec_table As IRange, ByVal ultima_riga As Long, ByVal ws_input As IWorksheet, ByVal ws_output As IWorksheet)
        Try

            ' Turns the stored row into an A1-style reference, for example 9 into "$A$9".
            Dim final_row As String = "$A$" + Convert.ToString(ultima_riga)
            ' Both workbook sets are locked because the source range belongs to the right workbook
            ' and the destination to the left.
            ws_input.WorkbookSet.GetLock()
            ws_output.WorkbookSet.GetLock()
            ' Copying to a single cell pastes the whole source block with its top-left corner on
            ' that cell.
            sec_table.Copy(ws_input.Cells(final_row))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Each lock taken above is released here, even when the copy throws.
            If ws_input IsNot Nothing Then ws_input.WorkbookSet.ReleaseLock()
            If ws_input IsNot Nothing AndAlso ws_output IsNot Nothing Then ws_output.WorkbookSet.ReleaseLock()
        End Try
    End Sub
End Class
