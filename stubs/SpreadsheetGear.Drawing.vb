' Stand-in for SpreadsheetGear.Drawing and SpreadsheetGear.Drawing.Printing (cannot be had here): draws the cells of a
' range (or of each printable's used range) as rows of text in a grid, onto a bitmap or onto printed pages.
Imports System.Drawing
Imports SG = SpreadsheetGear

Namespace SpreadsheetGear
    ''' <summary>Lays out the visible rows and columns of a block and draws its cells; sizes are in points.</summary>
    Friend Class CellPainter
        Public ReadOnly Sheet As SG.IWorksheet
        Public ReadOnly Rows As New List(Of Integer)
        Public ReadOnly Cols As New List(Of Integer)
        Public Sub New(ByVal rng As SG.IRange)
            Sheet = rng.Sheet
            Dim a As Rect = rng.A
            If a.WholeRows OrElse a.WholeCols Then   ' whole rows or columns: only their used part
                Dim u As Rect = Sheet.UsedRange.A
                a = New Rect(Math.Max(a.R1, u.R1), Math.Max(a.C1, u.C1), Math.Min(a.R2, u.R2), Math.Min(a.C2, u.C2))
            End If
            For r As Integer = a.R1 To Math.Min(a.R2, a.R1 + 20000)
                If Sheet.RowHeightAt(r) > 0 Then Rows.Add(r)
            Next
            For c As Integer = a.C1 To Math.Min(a.C2, a.C1 + 500)
                If Sheet.ColWidthAt(c) > 0 Then Cols.Add(c)
            Next
        End Sub
        Public Function ColPoints(ByVal c As Integer) As Single
            Return CSng(Sheet.ColWidthAt(c) * 5.25 + 3.75)
        End Function
        Public Function RowPoints(ByVal r As Integer) As Single
            Return CSng(Sheet.RowHeightAt(r))
        End Function
        Public ReadOnly Property Width As Single
            Get
                Return Cols.Sum(Function(c) ColPoints(c))
            End Get
        End Property
        ''' <summary>Draws rows(first..last) at x, y; scale turns points into the Graphics' units.</summary>
        Public Sub Draw(ByVal g As Graphics, ByVal first As Integer, ByVal last As Integer, ByVal x As Single, ByVal y As Single, ByVal scale As Single, ByVal gridlines As Boolean)
            Using gridPen As New Pen(System.Drawing.Color.LightGray), fonts As New FontCache()
                For i As Integer = first To last
                    Dim r As Integer = Rows(i)
                    Dim h As Single = RowPoints(r) * scale
                    Dim cx As Single = x
                    For Each c In Cols
                        Dim w As Single = ColPoints(c) * scale
                        Dim box As New RectangleF(cx, y, w, h)
                        Dim f As Fmt = Sheet.FmtAt(r, c)
                        If f.Interior.HasValue Then
                            Using b As New SolidBrush(f.Interior.Value.ToDrawing()) : g.FillRectangle(b, box) : End Using
                        End If
                        If gridlines Then g.DrawRectangle(gridPen, box.X, box.Y, box.Width, box.Height)
                        If f.Border <> LineStyle.None Then
                            Using p As New Pen(f.BorderColor.ToDrawing(), If(f.BorderWeight = BorderWeight.Medium, 2, 1)) : g.DrawRectangle(p, box.X, box.Y, box.Width, box.Height) : End Using
                        End If
                        Dim cell As Cell = Sheet.CellAt(r, c, False)
                        Dim text As String = IRange.CellText(cell)
                        If text <> "" Then
                            Dim numeric As Boolean = cell.Value IsNot Nothing AndAlso TypeOf cell.Value Is Double
                            Using sf As New StringFormat()
                                Select Case f.HAlign
                                    Case HAlign.Center : sf.Alignment = StringAlignment.Center
                                    Case HAlign.Right : sf.Alignment = StringAlignment.Far
                                    Case HAlign.General : sf.Alignment = If(numeric, StringAlignment.Far, StringAlignment.Near)
                                    Case Else : sf.Alignment = StringAlignment.Near
                                End Select
                                sf.LineAlignment = If(f.VAlign = VAlign.Top, StringAlignment.Near, If(f.VAlign = VAlign.Center, StringAlignment.Center, StringAlignment.Far))
                                If Not f.Wrap Then sf.FormatFlags = StringFormatFlags.NoWrap
                                Using b As New SolidBrush(f.FontColor.ToDrawing())
                                    g.DrawString(text, fonts.Get(f, scale), b, box, sf)
                                End Using
                            End Using
                        End If
                        cx += w
                    Next
                    y += h
                Next
            End Using
        End Sub
    End Class

    Friend Class FontCache
        Implements IDisposable
        Private ReadOnly made As New Dictionary(Of String, Font)
        Public Function [Get](ByVal f As Fmt, ByVal scale As Single) As Font
            Dim key As String = f.FontName & "|" & f.FontSize & "|" & f.Bold & "|" & f.Underline
            If Not made.ContainsKey(key) Then
                Dim style As FontStyle = If(f.Bold, FontStyle.Bold, FontStyle.Regular) Or If(f.Underline <> UnderlineStyle.None, FontStyle.Underline, FontStyle.Regular)
                made(key) = New Font(f.FontName, CSng(Math.Max(1, f.FontSize * scale)), style, GraphicsUnit.World)
            End If
            Return made(key)
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
            For Each f In made.Values : f.Dispose() : Next
        End Sub
    End Class
End Namespace

Namespace SpreadsheetGear.Drawing
    ''' <summary>A picture of a range's cells.</summary>
    Public Class Image
        Private ReadOnly rng As SG.IRange
        Public Sub New(ByVal range As SG.IRange)
            rng = range
        End Sub
        Public Function GetBitmap() As System.Drawing.Bitmap
            Dim p As New CellPainter(rng)
            Dim scale As Single = 96.0F / 72.0F
            Dim h As Single = p.Rows.Sum(Function(r) p.RowPoints(r)) * scale
            Dim bmp As New Bitmap(Math.Max(1, CInt(Math.Ceiling(p.Width * scale)) + 1), Math.Max(1, CInt(Math.Ceiling(h)) + 1))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(System.Drawing.Color.White)
                If p.Rows.Count > 0 Then p.Draw(g, 0, p.Rows.Count - 1, 0, 0, scale, True)
            End Using
            Return bmp
        End Function
    End Class
End Namespace

Namespace SpreadsheetGear.Drawing.Printing
    ''' <summary>Prints the used cells (or the print area) of each printable: a workbook's every sheet, a worksheet, or a range;
    ''' each one starts a new page, shrunk to the page width when wider, with the page setup's centre header and footer.</summary>
    Public Class WorkbookPrintDocument
        Inherits System.Drawing.Printing.PrintDocument
        Private ReadOnly printables As IList(Of SG.IPrintable)
        Private ReadOnly pending As New Queue(Of CellPainter)
        Private current As CellPainter
        Private nextRow As Integer
        Public Sub New(ByVal printables As IList(Of SG.IPrintable))
            Me.printables = printables
        End Sub
        Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
            MyBase.OnBeginPrint(e)
            pending.Clear()
            current = Nothing
            For Each item In printables
                If TypeOf item Is SG.IWorkbook Then
                    For Each ws In DirectCast(item, SG.IWorkbook).Sheets_ : pending.Enqueue(ForSheet(ws)) : Next
                ElseIf TypeOf item Is SG.IWorksheet Then
                    pending.Enqueue(ForSheet(DirectCast(item, SG.IWorksheet)))
                ElseIf TypeOf item Is SG.IRange Then
                    pending.Enqueue(New CellPainter(DirectCast(item, SG.IRange)))
                End If
            Next
        End Sub
        Private Shared Function ForSheet(ByVal ws As SG.IWorksheet) As CellPainter
            Dim area As String = ws.PageSetup.PrintArea
            Return New CellPainter(If(String.IsNullOrEmpty(area), ws.UsedRange, ws.Cells(area)))
        End Function
        Protected Overrides Sub OnPrintPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            While current Is Nothing OrElse nextRow >= current.Rows.Count
                If pending.Count = 0 Then e.HasMorePages = False : Return
                current = pending.Dequeue()
                nextRow = 0
            End While
            Dim g As Graphics = e.Graphics
            g.PageUnit = GraphicsUnit.Point            ' under Mono, text drawn in GraphicsUnit.Display lands off its cell
            Dim m As Rectangle = e.MarginBounds        ' 1/100 inch
            Dim bounds As New RectangleF(m.X * 0.72F, m.Y * 0.72F, m.Width * 0.72F, m.Height * 0.72F)
            Dim setup As SG.IPageSetup = current.Sheet.PageSetup
            Dim scale As Single = 1.0F
            If current.Width * scale > bounds.Width Then scale = bounds.Width / current.Width
            Using f As New Font("Arial", 9)
                If setup.CenterHeader <> "" Then g.DrawString(setup.CenterHeader, f, Brushes.Black, bounds.Left + bounds.Width / 2 - g.MeasureString(setup.CenterHeader, f).Width / 2, bounds.Top - 40)
                If setup.CenterFooter <> "" Then g.DrawString(setup.CenterFooter, f, Brushes.Black, bounds.Left + bounds.Width / 2 - g.MeasureString(setup.CenterFooter, f).Width / 2, bounds.Bottom + 10)
            End Using
            Dim x As Single = bounds.Left
            If setup.CenterHorizontally Then x += Math.Max(0, (bounds.Width - current.Width * scale) / 2)
            Dim used As Single = 0, last As Integer = nextRow
            While last < current.Rows.Count AndAlso (last = nextRow OrElse used + current.RowPoints(current.Rows(last)) * scale <= bounds.Height)
                used += current.RowPoints(current.Rows(last)) * scale
                last += 1
            End While
            current.Draw(g, nextRow, last - 1, x, bounds.Top, scale, setup.PrintGridlines)
            nextRow = last
            e.HasMorePages = nextRow < current.Rows.Count OrElse pending.Count > 0
        End Sub
    End Class
End Namespace
