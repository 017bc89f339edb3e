' Stand-in for SpreadsheetGear.Windows.Forms (cannot be had here): WorkbookView shows the active worksheet of its workbook
' in a DataGridView (typing sets cell values and raises RangeChanged, selecting raises RangeSelectionChanged), FormulaBar
' shows the active cell.
Imports System.Drawing
Imports System.Windows.Forms
Imports SG = SpreadsheetGear

Namespace SpreadsheetGear.Windows.Forms

    Public Class RangeChangedEventArgs
        Inherits EventArgs
        Private ReadOnly changed As SG.IRange
        Public Sub New(ByVal range As SG.IRange)
            changed = range
        End Sub
        Public ReadOnly Property Range As SG.IRange
            Get
                Return changed
            End Get
        End Property
    End Class

    Public Class RangeSelectionChangedEventArgs
        Inherits EventArgs
        Private ReadOnly selected As SG.IRange
        Public Sub New(ByVal rangeSelection As SG.IRange)
            selected = rangeSelection
        End Sub
        Public ReadOnly Property RangeSelection As SG.IRange
            Get
                Return selected
            End Get
        End Property
    End Class

    Public Class WorkbookView
        Inherits UserControl
        Private WithEvents grid As New DataGridView()
        Private WithEvents tabs As New ToolStrip()
        Private WithEvents refreshTimer As New Timer() With {.Interval = 300}
        Private book As SG.IWorkbook
        Private bookSet As SG.IWorkbookSet
        Private seenVersion As Long = -1
        Private shownSheet As SG.IWorksheet
        Private bar As FormulaBar
        Private filling As Boolean
        Private Shared clipSource As SG.IRange
        Private Shared clipCut As Boolean
        Public Event RangeChanged As EventHandler(Of RangeChangedEventArgs)
        Public Event RangeSelectionChanged As EventHandler(Of RangeSelectionChangedEventArgs)
        ''' <summary>Kept as given; this stand-in has nothing to restore from it.</summary>
        Public Property WorkbookSetState As String
        Public Property BackgroundCalculation As Boolean

        Public Sub New()
            grid.Dock = DockStyle.Fill
            grid.VirtualMode = True
            grid.AllowUserToAddRows = False
            grid.AllowUserToDeleteRows = False
            grid.AllowUserToResizeRows = False
            grid.RowHeadersWidth = 50
            grid.SelectionMode = DataGridViewSelectionMode.CellSelect
            grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            grid.BackgroundColor = System.Drawing.Color.White
            tabs.Dock = DockStyle.Bottom
            tabs.GripStyle = ToolStripGripStyle.Hidden
            Controls.Add(grid)
            Controls.Add(tabs)
            ActiveWorkbook = SG.Factory.GetWorkbook()
            refreshTimer.Start()
        End Sub

        Public Property ActiveWorkbook As SG.IWorkbook
            Get
                Return book
            End Get
            Set(ByVal value As SG.IWorkbook)
                book = value
                If value IsNot Nothing Then bookSet = value.WorkbookSet
                RefreshView(True)
            End Set
        End Property
        Public Property ActiveWorkbookSet As SG.IWorkbookSet
            Get
                Return bookSet
            End Get
            Set(ByVal value As SG.IWorkbookSet)
                bookSet = value
                If value.Books.Count > 0 Then ActiveWorkbook = value.Books(0)
            End Set
        End Property
        Public Property ActiveWorksheet As SG.IWorksheet
            Get
                Return If(book Is Nothing, Nothing, book.ActiveWorksheet)
            End Get
            Set(ByVal value As SG.IWorksheet)
                If value Is Nothing Then Return
                If value.Workbook IsNot book Then ActiveWorkbook = value.Workbook
                value.Select()
                RefreshView(True)
            End Set
        End Property
        Public ReadOnly Property ActiveWorksheetWindowInfo As SG.IWorksheetWindowInfo
            Get
                Return ActiveWorksheet.WindowInfo
            End Get
        End Property
        Public ReadOnly Property ActiveSheet As SG.ISheet
            Get
                Return ActiveWorksheet
            End Get
        End Property
        Public ReadOnly Property ActiveCell As SG.IRange
            Get
                Dim ws As SG.IWorksheet = ActiveWorksheet
                Return ws.Cells(ws.ActiveRow, ws.ActiveCol)
            End Get
        End Property
        Public Property RangeSelection As SG.IRange
            Get
                Dim ws As SG.IWorksheet = ActiveWorksheet
                Return If(ws.Selection, ActiveCell)
            End Get
            Set(ByVal value As SG.IRange)
                If value.Sheet IsNot ActiveWorksheet Then ActiveWorksheet = value.Sheet
                value.Select()
                ShowSelection()
            End Set
        End Property
        Public Property FormulaBar As FormulaBar
            Get
                Return bar
            End Get
            Set(ByVal value As FormulaBar)
                If bar IsNot Nothing Then bar.View = Nothing
                bar = value
                If bar IsNot Nothing Then bar.View = Me : bar.ShowCell()
            End Set
        End Property

        Public Sub GetLock()
            bookSet.GetLock()
        End Sub
        Public Sub ReleaseLock()
            bookSet.ReleaseLock()
            RefreshView(False)
        End Sub

        ' ---- clipboard ---------------------------------------------------------------------------
        Public Sub Copy()
            clipSource = RangeSelection
            clipCut = False
            Dim sb As New System.Text.StringBuilder()
            For r As Integer = 0 To clipSource.RowCount - 1
                For c As Integer = 0 To clipSource.ColumnCount - 1
                    If c > 0 Then sb.Append(vbTab)
                    sb.Append(clipSource(r, c).Text)
                Next
                sb.AppendLine()
            Next
            Try
                Clipboard.SetText(sb.ToString())
            Catch
            End Try
        End Sub
        Public Sub Cut()
            Copy()
            clipCut = True
        End Sub
        Public Sub Paste()
            PasteSpecial(SG.PasteType.All, SG.PasteOperation.None, False, False)
        End Sub
        ''' <summary>Pastes what Copy/Cut took (values, values with formulas and number formats, or everything) at the active cell.</summary>
        Public Sub PasteSpecial(ByVal paste As SG.PasteType, ByVal operation As SG.PasteOperation, ByVal skipBlanks As Boolean, ByVal transpose As Boolean)
            If clipSource Is Nothing Then Return
            Dim target As SG.IRange = ActiveCell
            clipSource.CopyTo(target, paste, skipBlanks)
            If clipCut Then clipSource.Clear() : clipCut = False : clipSource = Nothing
            RefreshView(False)
            RaiseEvent RangeChanged(Me, New RangeChangedEventArgs(target))
        End Sub

        ' ---- showing the sheet -------------------------------------------------------------------
        Private Sub refreshTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles refreshTimer.Tick
            If bookSet IsNot Nothing AndAlso bookSet.Version <> seenVersion Then RefreshView(False)
        End Sub
        ''' <summary>Sizes the grid to the sheet's used cells (plus a margin), with the sheet's widths, heights and hidden rows and columns.</summary>
        Friend Sub RefreshView(ByVal sheetChanged As Boolean)
            If book Is Nothing OrElse grid.IsCurrentCellInEditMode Then Return
            seenVersion = bookSet.Version
            Dim ws As SG.IWorksheet = book.ActiveWorksheet
            If ws Is Nothing Then Return
            filling = True
            Try
                Dim used As SG.Rect = ws.UsedRange.A
                Dim nCols As Integer = Math.Max(used.C2 + 6, 26)
                Dim nRows As Integer = Math.Max(used.R2 + 21, 100)
                If ws.Selection IsNot Nothing Then nRows = Math.Max(nRows, Math.Min(ws.Selection.A.R2 + 2, 5000)) : nCols = Math.Max(nCols, Math.Min(ws.Selection.A.C2 + 2, 500))
                If grid.ColumnCount <> nCols Then
                    grid.RowCount = 0
                    grid.Columns.Clear()
                    Dim cols(nCols - 1) As DataGridViewColumn
                    For c As Integer = 0 To nCols - 1
                        cols(c) = New DataGridViewTextBoxColumn() With {.HeaderText = SG.IRange.ColName(c), .SortMode = DataGridViewColumnSortMode.NotSortable, .FillWeight = 1}
                    Next
                    grid.Columns.AddRange(cols)
                End If
                For c As Integer = 0 To nCols - 1
                    grid.Columns(c).Width = Math.Max(2, CInt(ws.ColWidthAt(c) * 7 + 5))
                    grid.Columns(c).Visible = Not ws.ColHidden.Contains(c)
                Next
                If grid.RowCount <> nRows Then grid.RowCount = nRows
                For Each r In ws.RowH.Keys.Concat(ws.RowHidden).Distinct().Where(Function(x) x < nRows).ToList()
                    grid.Rows(r).Height = Math.Max(3, CInt(ws.RowHeightAt(r) * 96 / 72))
                    grid.Rows(r).Visible = Not ws.RowHidden.Contains(r)
                Next
                grid.RowHeadersVisible = ws.WindowInfo.DisplayHeadings
                grid.ColumnHeadersVisible = ws.WindowInfo.DisplayHeadings
                grid.ReadOnly = ws.ProtectContents
                Dim zoomed As Single = Font.Size * Math.Max(10, Math.Min(400, ws.WindowInfo.Zoom)) / 100.0F
                If Math.Abs(grid.Font.Size - zoomed) > 0.01 Then grid.Font = New Font(Font.FontFamily, zoomed)
                If sheetChanged OrElse ws IsNot shownSheet Then shownSheet = ws : ShowSelection()
                ShowTabs()
                grid.Invalidate()
            Finally
                filling = False
            End Try
            If bar IsNot Nothing Then bar.ShowCell()
        End Sub
        Private Sub ShowTabs()
            tabs.Visible = book.WindowInfo.DisplayWorkbookTabs
            Dim names As String() = book.Sheets_.Select(Function(s) s.Name).ToArray()
            If tabs.Items.Count <> names.Length OrElse Enumerable.Range(0, names.Length).Any(Function(i) tabs.Items(i).Text <> names(i)) Then
                tabs.Items.Clear()
                For Each n In names : tabs.Items.Add(New ToolStripButton(n)) : Next
            End If
            For i As Integer = 0 To tabs.Items.Count - 1
                DirectCast(tabs.Items(i), ToolStripButton).Checked = (i = book.ActiveWorksheet.Index)
            Next
        End Sub
        Private Sub tabs_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles tabs.ItemClicked
            ActiveWorksheet = book.Sheets_(tabs.Items.IndexOf(e.ClickedItem))
        End Sub
        Private Sub ShowSelection()
            Dim ws As SG.IWorksheet = ActiveWorksheet
            If ws.ActiveRow >= grid.RowCount OrElse ws.ActiveCol >= grid.ColumnCount Then RefreshView(False) : Return
            filling = True
            Try
                If grid.Columns(ws.ActiveCol).Visible AndAlso grid.Rows(ws.ActiveRow).Visible Then grid.CurrentCell = grid(ws.ActiveCol, ws.ActiveRow)
                grid.ClearSelection()
                Dim s As SG.Rect = If(ws.Selection, ActiveCell).A
                For r As Integer = s.R1 To Math.Min(s.R2, Math.Min(s.R1 + 500, grid.RowCount - 1))
                    For c As Integer = s.C1 To Math.Min(s.C2, Math.Min(s.C1 + 100, grid.ColumnCount - 1))
                        grid(c, r).Selected = True
                    Next
                Next
            Catch ex As InvalidOperationException
            Finally
                filling = False
            End Try
        End Sub

        Private Sub grid_CellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs) Handles grid.CellValueNeeded
            Dim ws As SG.IWorksheet = ActiveWorksheet
            If ws IsNot Nothing Then e.Value = SG.IRange.CellText(ws.CellAt(e.RowIndex, e.ColumnIndex, False))
        End Sub
        Private Sub grid_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles grid.CellBeginEdit
            Dim ws As SG.IWorksheet = ActiveWorksheet
            If ws.ProtectContents AndAlso ws.FmtAt(e.RowIndex, e.ColumnIndex).Locked Then e.Cancel = True
        End Sub
        Private Sub grid_CellValuePushed(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs) Handles grid.CellValuePushed
            SetCellFromText(ActiveWorksheet.Cells(e.RowIndex, e.ColumnIndex), If(e.Value Is Nothing, "", e.Value.ToString()))
        End Sub
        ''' <summary>What the user typed: "=..." a formula, a number, TRUE/FALSE, or text; nothing clears the cell.</summary>
        Friend Sub SetCellFromText(ByVal cell As SG.IRange, ByVal text As String)
            Dim d As Double
            If text = "" Then
                cell.Clear()
            ElseIf text.StartsWith("=") Then
                cell.Formula = text
            ElseIf Double.TryParse(text, d) Then
                cell.Value = d
            ElseIf text.Equals("TRUE", StringComparison.OrdinalIgnoreCase) OrElse text.Equals("FALSE", StringComparison.OrdinalIgnoreCase) Then
                cell.Value = text.Equals("TRUE", StringComparison.OrdinalIgnoreCase)
            Else
                cell.Value = text
            End If
            seenVersion = bookSet.Version
            RaiseEvent RangeChanged(Me, New RangeChangedEventArgs(cell))
            If bar IsNot Nothing Then bar.ShowCell()
        End Sub
        Private Sub grid_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles grid.CellFormatting
            Dim ws As SG.IWorksheet = ActiveWorksheet
            If ws Is Nothing Then Return
            Dim f As SG.Fmt = ws.FmtAt(e.RowIndex, e.ColumnIndex)
            Dim cell As SG.Cell = ws.CellAt(e.RowIndex, e.ColumnIndex, False)
            Dim numeric As Boolean = cell IsNot Nothing AndAlso TypeOf cell.Value Is Double
            Dim h As Integer = If(f.HAlign = SG.HAlign.Center, 1, If(f.HAlign = SG.HAlign.Right OrElse (f.HAlign = SG.HAlign.General AndAlso numeric), 2, 0))
            Dim v As Integer = If(f.VAlign = SG.VAlign.Top, 0, If(f.VAlign = SG.VAlign.Center, 1, 2))
            e.CellStyle.Alignment = CType(CInt(Math.Pow(2, h)) * CInt(Math.Pow(16, v)), DataGridViewContentAlignment)
            e.CellStyle.WrapMode = If(f.Wrap, DataGridViewTriState.True, DataGridViewTriState.False)
            e.CellStyle.ForeColor = f.FontColor.ToDrawing()
            If f.Interior.HasValue Then e.CellStyle.BackColor = f.Interior.Value.ToDrawing()
            If f.Bold OrElse f.Underline <> SG.UnderlineStyle.None Then
                e.CellStyle.Font = New Font(grid.Font, If(f.Bold, FontStyle.Bold, FontStyle.Regular) Or If(f.Underline <> SG.UnderlineStyle.None, FontStyle.Underline, FontStyle.Regular))
            End If
        End Sub
        Private Sub grid_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles grid.RowPostPaint
            If Not grid.RowHeadersVisible Then Return
            Dim box As New Rectangle(e.RowBounds.Left, e.RowBounds.Top, grid.RowHeadersWidth - 4, e.RowBounds.Height)
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), grid.Font, box, SystemColors.ControlText, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
        End Sub
        Private Sub grid_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grid.SelectionChanged
            If filling OrElse grid.CurrentCell Is Nothing Then Return
            Dim ws As SG.IWorksheet = ActiveWorksheet
            Dim before As String = ActiveCell.Address & RangeSelection.Address
            ws.ActiveRow = grid.CurrentCell.RowIndex
            ws.ActiveCol = grid.CurrentCell.ColumnIndex
            Dim cells = grid.SelectedCells.Cast(Of DataGridViewCell)().ToList()
            If cells.Count = 0 Then
                ws.Selection = ActiveCell
            Else
                ws.Selection = ws.Cells(cells.Min(Function(c) c.RowIndex), cells.Min(Function(c) c.ColumnIndex), cells.Max(Function(c) c.RowIndex), cells.Max(Function(c) c.ColumnIndex))
            End If
            If bar IsNot Nothing Then bar.ShowCell()
            If ActiveCell.Address & RangeSelection.Address <> before Then RaiseEvent RangeSelectionChanged(Me, New RangeSelectionChangedEventArgs(ws.Selection))
        End Sub
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then refreshTimer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>The address and the formula (or value) of the active cell of the WorkbookView it is given to; Enter writes the text back.</summary>
    Public Class FormulaBar
        Inherits UserControl
        Private ReadOnly address As New Label() With {.Dock = DockStyle.Left, .Width = 70, .TextAlign = ContentAlignment.MiddleLeft}
        Private WithEvents box As New TextBox() With {.Dock = DockStyle.Fill}
        Friend View As WorkbookView
        Public Sub New()
            Height = 22
            Controls.Add(box)
            Controls.Add(address)
        End Sub
        Friend Sub ShowCell()
            If View Is Nothing OrElse View.ActiveWorkbook Is Nothing Then Return
            Dim cell As SG.IRange = View.ActiveCell
            address.Text = cell.Address.Replace("$", "")
            box.Text = cell.Formula
        End Sub
        Private Sub box_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles box.KeyDown
            If e.KeyCode <> Keys.Enter OrElse View Is Nothing Then Return
            View.SetCellFromText(View.ActiveCell, box.Text)
            e.SuppressKeyPress = True
        End Sub
    End Class
End Namespace
