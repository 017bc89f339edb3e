' Stand-in for SpreadsheetGear (cannot be had here): IRange, a block (or union of blocks) of zero-based cells of a
' worksheet, with values, formulas kept as text, formats, find, sort, copy, insert, delete, merge; and its font, fill and borders.
Imports System.Text

Namespace SpreadsheetGear

    Public Class IRange
        Implements IPrintable
        Friend ReadOnly Sheet As IWorksheet
        Friend ReadOnly Areas As New List(Of Rect)
        Friend Mode As Integer      ' 0 cells, 1 rows (Rows/EntireRow), 2 columns (Columns/EntireColumn)

        Friend Sub New(ByVal ws As IWorksheet, ByVal area As Rect, Optional ByVal rangeMode As Integer = 0)
            Sheet = ws
            Areas.Add(area)
            Mode = rangeMode
        End Sub
        Friend ReadOnly Property A As Rect
            Get
                Return Areas(0)
            End Get
        End Property
        Private Function Sub_(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer) As IRange
            Return New IRange(Sheet, New Rect(A.R1 + r1, A.C1 + c1, A.R1 + r2, A.C1 + c2))
        End Function

        ' ---- addressing -------------------------------------------------------------------------
        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer) As IRange
            Get
                Return Sub_(row, column, row, column)
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal row1 As Integer, ByVal column1 As Integer, ByVal row2 As Integer, ByVal column2 As Integer) As IRange
            Get
                Return Sub_(row1, column1, row2, column2)
            End Get
        End Property
        ''' <summary>An A1-style address ("B3", "$A$1:$C$9", "A:C", "2:5", several joined by commas), relative to this range's first cell.</summary>
        Default Public ReadOnly Property Item(ByVal address As String) As IRange
            Get
                Dim result As IRange = Nothing
                For Each part As String In address.Split(","c)
                    Dim rc As Rect = ParseArea(part)
                    Dim whole As Boolean = rc.WholeRows OrElse rc.WholeCols
                    Dim one As New IRange(Sheet, If(whole, rc, New Rect(A.R1 + rc.R1, A.C1 + rc.C1, A.R1 + rc.R2, A.C1 + rc.C2)))
                    If result Is Nothing Then result = one Else result.Areas.Add(one.A)
                Next
                Return result
            End Get
        End Property
        Public ReadOnly Property Range As IRange
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property Row As Integer
            Get
                Return A.R1
            End Get
        End Property
        Public ReadOnly Property Column As Integer
            Get
                Return A.C1
            End Get
        End Property
        Public ReadOnly Property RowCount As Integer
            Get
                Return A.R2 - A.R1 + 1
            End Get
        End Property
        Public ReadOnly Property ColumnCount As Integer
            Get
                Return A.C2 - A.C1 + 1
            End Get
        End Property
        ''' <summary>Rows of a Rows range, columns of a Columns range, else cells.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Return If(Mode = 1, RowCount, If(Mode = 2, ColumnCount, RowCount * ColumnCount))
            End Get
        End Property
        Public ReadOnly Property Rows As IRange
            Get
                Return New IRange(Sheet, A, 1)
            End Get
        End Property
        Public ReadOnly Property Columns As IRange
            Get
                Return New IRange(Sheet, A, 2)
            End Get
        End Property
        Public ReadOnly Property EntireRow As IRange
            Get
                Return New IRange(Sheet, New Rect(A.R1, 0, A.R2, IWorksheet.MaxCols - 1), 1)
            End Get
        End Property
        Public ReadOnly Property EntireColumn As IRange
            Get
                Return New IRange(Sheet, New Rect(0, A.C1, IWorksheet.MaxRows - 1, A.C2), 2)
            End Get
        End Property
        Public Function Union(ByVal other As IRange) As IRange
            Dim u As New IRange(Sheet, A)
            u.Areas.Clear()
            u.Areas.AddRange(Areas)
            u.Areas.AddRange(other.Areas)
            Return u
        End Function
        Public Function SpecialCells(ByVal type As SpecialCellType) As IRange
            Dim used As IRange = Sheet.UsedRange
            Return New IRange(Sheet, New Rect(used.A.R2, used.A.C2, used.A.R2, used.A.C2))
        End Function
        Public ReadOnly Property Address As String
            Get
                Dim sb As New StringBuilder()
                For Each rc In Areas
                    If sb.Length > 0 Then sb.Append(",")
                    If rc.WholeCols Then
                        sb.Append("$" & ColName(rc.C1) & ":$" & ColName(rc.C2))
                    ElseIf rc.WholeRows Then
                        sb.Append("$" & (rc.R1 + 1) & ":$" & (rc.R2 + 1))
                    Else
                        sb.Append("$" & ColName(rc.C1) & "$" & (rc.R1 + 1))
                        If rc.R2 <> rc.R1 OrElse rc.C2 <> rc.C1 Then sb.Append(":$" & ColName(rc.C2) & "$" & (rc.R2 + 1))
                    End If
                Next
                Return sb.ToString()
            End Get
        End Property
        Friend Shared Function ColName(ByVal c As Integer) As String
            Dim s As String = ""
            c += 1
            While c > 0
                s = Chr(65 + (c - 1) Mod 26) & s
                c = (c - 1) \ 26
            End While
            Return s
        End Function
        Friend Shared Function ParseArea(ByVal text As String) As Rect
            text = text.Trim().Replace("$", "")
            If text.Contains("!") Then text = text.Substring(text.LastIndexOf("!"c) + 1)
            Dim ends() As String = text.Split(":"c)
            Dim r1, c1, r2, c2 As Integer
            ParseRef(ends(0), r1, c1, True)
            ParseRef(ends(ends.Length - 1), r2, c2, False)
            Return New Rect(r1, c1, r2, c2)
        End Function
        Private Shared Sub ParseRef(ByVal s As String, ByRef r As Integer, ByRef c As Integer, ByVal first As Boolean)
            Dim i As Integer = 0, col As Integer = 0
            s = s.ToUpperInvariant()
            While i < s.Length AndAlso Char.IsLetter(s(i))
                col = col * 26 + (AscW(s(i)) - 64)
                i += 1
            End While
            Dim digits As String = s.Substring(i)
            c = If(col = 0, If(first, 0, IWorksheet.MaxCols - 1), col - 1)
            r = If(digits = "", If(first, 0, IWorksheet.MaxRows - 1), CInt(digits) - 1)
        End Sub

        ' ---- cell enumeration --------------------------------------------------------------------
        ''' <summary>Existing cells inside the range.</summary>
        Friend Iterator Function ExistingCells() As IEnumerable(Of KeyValuePair(Of Long, Cell))
            For Each kv In Sheet.Cells_.ToList()
                Dim r As Integer = CInt(kv.Key \ IWorksheet.MaxCols), c As Integer = CInt(kv.Key Mod IWorksheet.MaxCols)
                For Each rc In Areas
                    If rc.Contains(r, c) Then Yield kv : Exit For
                Next
            Next
        End Function
        ''' <summary>Applies a format change to every cell of the range; whole rows, columns or the sheet keep it for cells made later.</summary>
        Friend Sub SetFmt(ByVal change As Action(Of Fmt))
            For Each rc In Areas
                If rc.WholeRows AndAlso rc.WholeCols Then
                    Sheet.SheetFmt = If(Sheet.SheetFmt, Sheet.Workbook.DefaultFmt).Clone()
                    change(Sheet.SheetFmt)
                    For Each fm As Fmt In Sheet.RowFmt.Values.Concat(Sheet.ColFmt.Values) : change(fm) : Next
                ElseIf rc.WholeRows Then
                    For r As Integer = rc.R1 To rc.R2
                        Dim f As Fmt = Sheet.FmtAt(r, -1).Clone()
                        change(f)
                        Sheet.RowFmt(r) = f
                    Next
                ElseIf rc.WholeCols Then
                    For c As Integer = rc.C1 To rc.C2
                        Dim f As Fmt = Sheet.FmtAt(-1, c).Clone()
                        change(f)
                        Sheet.ColFmt(c) = f
                    Next
                ElseIf CLng(rc.R2 - rc.R1 + 1) * (rc.C2 - rc.C1 + 1) > 64 Then
                    Sheet.AreaFmts.Add(New KeyValuePair(Of Rect, Action(Of Fmt))(rc, change))
                Else
                    For r As Integer = rc.R1 To rc.R2
                        For c As Integer = rc.C1 To rc.C2
                            Sheet.CellAt(r, c, True)
                        Next
                    Next
                End If
            Next
            For Each kv In ExistingCells()
                change(kv.Value.F)
            Next
            Sheet.Changed()
        End Sub
        Friend ReadOnly Property F As Fmt
            Get
                Return Sheet.FmtAt(A.R1, A.C1)
            End Get
        End Property

        ' ---- values ------------------------------------------------------------------------------
        ''' <summary>One cell's value; a block reads as a 2-D array and a write fills every cell.</summary>
        Public Property Value As Object
            Get
                If RowCount = 1 AndAlso ColumnCount = 1 Then
                    Dim cell As Cell = Sheet.CellAt(A.R1, A.C1, False)
                    Return If(cell Is Nothing, Nothing, cell.Value)
                End If
                Dim arr(RowCount - 1, ColumnCount - 1) As Object
                For Each kv In ExistingCells()
                    Dim r As Integer = CInt(kv.Key \ IWorksheet.MaxCols) - A.R1, c As Integer = CInt(kv.Key Mod IWorksheet.MaxCols) - A.C1
                    If r >= 0 AndAlso c >= 0 AndAlso r < RowCount AndAlso c < ColumnCount Then arr(r, c) = kv.Value.Value
                Next
                Return arr
            End Get
            Set(ByVal v As Object)
                If TypeOf v Is String AndAlso CStr(v).StartsWith("=") AndAlso CStr(v).Length > 1 Then
                    Formula = CStr(v)
                    Return
                End If
                If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Long OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal OrElse TypeOf v Is Byte Then v = CDbl(v)
                If TypeOf v Is DBNull Then v = Nothing
                For Each rc In Areas
                    For r As Integer = rc.R1 To Math.Min(rc.R2, rc.R1 + 65535)
                        For c As Integer = rc.C1 To Math.Min(rc.C2, rc.C1 + 255)
                            Dim cell As Cell = Sheet.CellAt(r, c, True)
                            cell.Value = v
                            cell.Formula = Nothing
                        Next
                    Next
                Next
                Sheet.Changed()
            End Set
        End Property
        ''' <summary>The formula text of the first cell (or its value as text); setting "=..." keeps the formula as text, its value unknown.</summary>
        Public Property Formula As String
            Get
                Dim cell As Cell = Sheet.CellAt(A.R1, A.C1, False)
                If cell Is Nothing Then Return ""
                Return If(cell.Formula, If(cell.Value Is Nothing, "", Convert.ToString(cell.Value, Globalization.CultureInfo.InvariantCulture)))
            End Get
            Set(ByVal v As String)
                If v Is Nothing OrElse Not v.StartsWith("=") Then
                    Dim d As Double
                    If v IsNot Nothing AndAlso Double.TryParse(v, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Value = d Else Value = v
                    Return
                End If
                For Each rc In Areas
                    For r As Integer = rc.R1 To Math.Min(rc.R2, rc.R1 + 65535)
                        For c As Integer = rc.C1 To Math.Min(rc.C2, rc.C1 + 255)
                            Dim cell As Cell = Sheet.CellAt(r, c, True)
                            cell.Formula = v
                            cell.Value = Nothing
                        Next
                    Next
                Next
                Sheet.Changed()
            End Set
        End Property
        ''' <summary>The first cell's value as shown, through its number format.</summary>
        Public ReadOnly Property Text As String
            Get
                Return CellText(Sheet.CellAt(A.R1, A.C1, False))
            End Get
        End Property
        Friend Shared Function CellText(ByVal cell As Cell) As String
            If cell Is Nothing OrElse cell.Value Is Nothing Then Return If(cell Is Nothing OrElse cell.Formula Is Nothing, "", cell.Formula)
            Dim v As Object = cell.Value
            If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
            If TypeOf v Is Date Then Return CDate(v).ToString("d")
            If TypeOf v Is Double Then
                Dim nf As String = If(cell.F.NumberFormat, "General")
                If nf = "" OrElse nf.Equals("General", StringComparison.OrdinalIgnoreCase) OrElse nf = "@" Then
                    Return CDbl(v).ToString("0.##########")
                End If
                Try
                    nf = System.Text.RegularExpressions.Regex.Replace(nf, "\[[^\]]*\]|_.|\*.|\\|""", "")
                    If System.Text.RegularExpressions.Regex.IsMatch(nf, "[dy]|mmm|h:|m/") Then Return Microsoft.VisualBasic.Strings.Format(Date.FromOADate(CDbl(v)), nf.Replace("m", "M").Replace("hh:MM", "hh:mm"))
                    Return Microsoft.VisualBasic.Strings.Format(CDbl(v), nf)
                Catch
                    Return CDbl(v).ToString()
                End Try
            End If
            Return Convert.ToString(v)
        End Function

        ' ---- formats -----------------------------------------------------------------------------
        Public Property NumberFormat As String
            Get
                Return F.NumberFormat
            End Get
            Set(ByVal v As String)
                SetFmt(Sub(x) x.NumberFormat = v)
            End Set
        End Property
        Public Property HorizontalAlignment As HAlign
            Get
                Return F.HAlign
            End Get
            Set(ByVal v As HAlign)
                SetFmt(Sub(x) x.HAlign = v)
            End Set
        End Property
        Public Property VerticalAlignment As VAlign
            Get
                Return F.VAlign
            End Get
            Set(ByVal v As VAlign)
                SetFmt(Sub(x) x.VAlign = v)
            End Set
        End Property
        Public Property WrapText As Boolean
            Get
                Return F.Wrap
            End Get
            Set(ByVal v As Boolean)
                SetFmt(Sub(x) x.Wrap = v)
            End Set
        End Property
        Public Property Locked As Boolean
            Get
                Return F.Locked
            End Get
            Set(ByVal v As Boolean)
                SetFmt(Sub(x) x.Locked = v)
            End Set
        End Property
        Public ReadOnly Property Font As IFont
            Get
                Return New IFont(Me)
            End Get
        End Property
        Public ReadOnly Property Interior As IInterior
            Get
                Return New IInterior(Me)
            End Get
        End Property
        Public ReadOnly Property Borders As IBorders
            Get
                Return New IBorders(Me)
            End Get
        End Property
        ''' <summary>Hides the rows (Rows/EntireRow ranges or plain cells) or the columns (Columns/EntireColumn ranges).</summary>
        Public Property Hidden As Boolean
            Get
                Return If(Mode = 2, Sheet.ColHidden.Contains(A.C1), Sheet.RowHidden.Contains(A.R1))
            End Get
            Set(ByVal v As Boolean)
                Dim lo As Integer = If(Mode = 2, A.C1, A.R1), hi As Integer = If(Mode = 2, A.C2, A.R2)
                Dim hs As HashSet(Of Integer) = If(Mode = 2, Sheet.ColHidden, Sheet.RowHidden)
                If v Then
                    For i As Integer = lo To Math.Min(hi, lo + 100000) : hs.Add(i) : Next
                Else
                    hs.RemoveWhere(Function(i) i >= lo AndAlso i <= hi)
                End If
                Sheet.Changed()
            End Set
        End Property
        Public Property ColumnWidth As Double
            Get
                Dim w As Double
                Return If(Sheet.ColW.TryGetValue(A.C1, w), w, 8.43)
            End Get
            Set(ByVal v As Double)
                For c As Integer = A.C1 To A.C2 : Sheet.ColW(c) = v : Next
                Sheet.Changed()
            End Set
        End Property
        Public Property RowHeight As Double
            Get
                Dim h As Double
                Return If(Sheet.RowH.TryGetValue(A.R1, h), h, 15)
            End Get
            Set(ByVal v As Double)
                For r As Integer = A.R1 To Math.Min(A.R2, A.R1 + 100000) : Sheet.RowH(r) = v : Next
                Sheet.Changed()
            End Set
        End Property
        ''' <summary>Columns get the width of their longest text; rows go back to the standard height.</summary>
        Public Sub AutoFit()
            If Mode = 1 Then
                Sheet.RowH = Sheet.RowH.Where(Function(kv) kv.Key < A.R1 OrElse kv.Key > A.R2).ToDictionary(Function(kv) kv.Key, Function(kv) kv.Value)
            Else
                Dim widest As New Dictionary(Of Integer, Integer)
                For Each kv In ExistingCells()
                    Dim c As Integer = CInt(kv.Key Mod IWorksheet.MaxCols)
                    Dim n As Integer = CellText(kv.Value).Length
                    If Not widest.ContainsKey(c) OrElse widest(c) < n Then widest(c) = n
                Next
                For Each kv In widest : Sheet.ColW(kv.Key) = Math.Max(2, kv.Value * 1.1 + 1) : Next
            End If
            Sheet.Changed()
        End Sub
        Public Sub Merge()
            For Each rc In Areas : Sheet.Merged.Add(rc) : Next
            Sheet.Changed()
        End Sub

        ' ---- structure ---------------------------------------------------------------------------
        Public Sub Clear()
            For Each rc In Areas
                If rc.WholeRows AndAlso rc.WholeCols Then
                    Sheet.Cells_.Clear() : Sheet.RowFmt.Clear() : Sheet.ColFmt.Clear() : Sheet.SheetFmt = Nothing : Sheet.Merged.Clear()
                End If
                Sheet.AreaFmts.RemoveAll(Function(a) rc.Contains(a.Key.R1, a.Key.C1) AndAlso rc.Contains(a.Key.R2, a.Key.C2))
            Next
            For Each kv In ExistingCells()
                Sheet.Cells_.Remove(kv.Key)
            Next
            Sheet.Merged.RemoveAll(Function(m) Areas.Exists(Function(rc) rc.Contains(m.R1, m.C1)))
            Sheet.Changed()
        End Sub
        ''' <summary>Whole rows move up, whole columns move left; a plain block moves the cells below it up.</summary>
        Public Sub Delete()
            For Each rc In Areas.OrderByDescending(Function(x) x.R1 + x.C1)
                If Mode = 2 OrElse rc.WholeCols Then
                    Sheet.Shift(True, rc.C1, -(rc.C2 - rc.C1 + 1), 0, IWorksheet.MaxRows - 1, rc.WholeCols)
                Else
                    Sheet.Shift(False, rc.R1, -(rc.R2 - rc.R1 + 1), rc.C1, rc.C2, rc.WholeRows)
                End If
            Next
            Sheet.Changed()
        End Sub
        ''' <summary>Whole rows push rows down, whole columns push columns right; a plain block pushes the cells below it down.</summary>
        Public Sub Insert()
            For Each rc In Areas
                If Mode = 2 OrElse rc.WholeCols Then
                    Sheet.Shift(True, rc.C1, rc.C2 - rc.C1 + 1, 0, IWorksheet.MaxRows - 1, rc.WholeCols)
                Else
                    Sheet.Shift(False, rc.R1, rc.R2 - rc.R1 + 1, rc.C1, rc.C2, rc.WholeRows)
                End If
            Next
            Sheet.Changed()
        End Sub
        Public Sub Copy(ByVal destination As IRange)
            CopyTo(destination, PasteType.All, False)
        End Sub
        Friend Sub CopyTo(ByVal destination As IRange, ByVal what As PasteType, ByVal skipBlanks As Boolean)
            Dim src = ExistingCells().Select(Function(kv) New With {.R = CInt(kv.Key \ IWorksheet.MaxCols) - A.R1, .C = CInt(kv.Key Mod IWorksheet.MaxCols) - A.C1, .Cell = kv.Value.Clone()}).ToList()
            If Not skipBlanks AndAlso what = PasteType.All Then destination.Sub_(0, 0, RowCount - 1, ColumnCount - 1).Clear()
            For Each s In src
                Dim target As Cell = destination.Sheet.CellAt(destination.A.R1 + s.R, destination.A.C1 + s.C, True)
                If skipBlanks AndAlso s.Cell.IsEmpty Then Continue For
                target.Value = s.Cell.Value
                target.Formula = If(what = PasteType.Values, Nothing, s.Cell.Formula)
                If what = PasteType.Values AndAlso s.Cell.Formula IsNot Nothing AndAlso s.Cell.Value Is Nothing Then target.Value = s.Cell.Formula
                If what = PasteType.All Then target.F = s.Cell.F.Clone()
                If what = PasteType.FormulasAndNumberFormats Then target.F.NumberFormat = s.Cell.F.NumberFormat
            Next
            destination.Sheet.Changed()
        End Sub
        Public Sub [Select]()
            Sheet.Selection = Me
            Sheet.ActiveRow = A.R1 : Sheet.ActiveCol = A.C1
            Sheet.Select()
        End Sub
        Public Sub Activate()
            Sheet.ActiveRow = A.R1 : Sheet.ActiveCol = A.C1
            If Sheet.Selection Is Nothing OrElse Not Sheet.Selection.A.Contains(A.R1, A.C1) Then Sheet.Selection = Me
            Sheet.Select()
        End Sub

        ''' <summary>Searches the cells holding something, starting after the cell 'after', wrapping round; Nothing when no cell matches.</summary>
        Public Function Find(ByVal what As Object, ByVal after As IRange, ByVal lookIn As FindLookIn, ByVal lookAt As LookAt, ByVal searchOrder As SearchOrder, ByVal searchDirection As SearchDirection, ByVal matchCase As Boolean) As IRange
            Dim needle As String = Convert.ToString(what)
            Dim cmp As StringComparison = If(matchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            Dim byCols As Boolean = searchOrder = SearchOrder.ByColumns
            Dim order As Func(Of Long, Long) = Function(k) If(byCols, (k Mod IWorksheet.MaxCols) * IWorksheet.MaxRows + k \ IWorksheet.MaxCols, k)
            Dim hits = ExistingCells().Where(Function(kv)
                                                 Dim t As String = If(lookIn = FindLookIn.Formulas AndAlso kv.Value.Formula IsNot Nothing, kv.Value.Formula, If(kv.Value.Value Is Nothing, "", Convert.ToString(kv.Value.Value)))
                                                 Return If(lookAt = LookAt.Whole, String.Equals(t, needle, cmp), t.IndexOf(needle, cmp) >= 0 AndAlso t <> "")
                                             End Function).Select(Function(kv) kv.Key).OrderBy(order).ToList()
            If hits.Count = 0 Then Return Nothing
            Dim start As Long = If(after Is Nothing, -1, order(IWorksheet.Key(after.A.R1, after.A.C1)))
            Dim pick As Long
            If searchDirection = SearchDirection.Previous Then
                Dim before = hits.Where(Function(k) order(k) < start).ToList()
                pick = If(before.Count > 0, before.Last(), hits.Last())
            Else
                Dim later = hits.Where(Function(k) order(k) > start).ToList()
                pick = If(later.Count > 0, later.First(), hits.First())
            End If
            Dim rr As Integer = CInt(pick \ IWorksheet.MaxCols), cc As Integer = CInt(pick Mod IWorksheet.MaxCols)
            Return New IRange(Sheet, New Rect(rr, cc, rr, cc))
        End Function

        ''' <summary>Sorts the rows (or columns) of the range by the keys, whose numbers count from the range's first column (row).</summary>
        Public Sub Sort(ByVal orientation As SortOrientation, ByVal matchCase As Boolean, ByVal ParamArray keys As SortKey())
            Dim byCols As Boolean = orientation = SortOrientation.Columns
            Dim n As Integer = If(byCols, ColumnCount, RowCount), m As Integer = If(byCols, RowCount, ColumnCount)
            Dim lines As New List(Of Cell())
            For i As Integer = 0 To n - 1
                Dim line(m - 1) As Cell
                For j As Integer = 0 To m - 1
                    line(j) = Sheet.CellAt(A.R1 + If(byCols, j, i), A.C1 + If(byCols, i, j), False)
                Next
                lines.Add(line)
            Next
            Dim compare As Comparison(Of Cell()) =
                Function(x, y)
                    For Each k In keys
                        If k Is Nothing OrElse k.Key < 0 OrElse k.Key >= m Then Continue For
                        Dim d As Integer = CompareCells(x(k.Key), y(k.Key), k.DataOption = SortDataOption.TextAsNumbers, matchCase)
                        If d <> 0 Then Return If(k.Order = SortOrder.Descending AndAlso Not IsBlank(x(k.Key)) AndAlso Not IsBlank(y(k.Key)), -d, d)
                    Next
                    Return 0
                End Function
            Dim sorted = lines.Select(Function(l, i) New With {.L = l, .I = i}).ToList()
            sorted.Sort(Function(x, y)
                            Dim d As Integer = compare(x.L, y.L)
                            Return If(d <> 0, d, x.I.CompareTo(y.I))
                        End Function)
            For i As Integer = 0 To n - 1
                For j As Integer = 0 To m - 1
                    Dim k As Long = IWorksheet.Key(A.R1 + If(byCols, j, i), A.C1 + If(byCols, i, j))
                    If sorted(i).L(j) Is Nothing Then Sheet.Cells_.Remove(k) Else Sheet.Cells_(k) = sorted(i).L(j)
                Next
            Next
            Sheet.Changed()
        End Sub
        Private Shared Function IsBlank(ByVal c As Cell) As Boolean
            Return c Is Nothing OrElse c.IsEmpty
        End Function
        Private Shared Function CompareCells(ByVal x As Cell, ByVal y As Cell, ByVal textAsNumbers As Boolean, ByVal matchCase As Boolean) As Integer
            If IsBlank(x) OrElse IsBlank(y) Then Return If(IsBlank(x), If(IsBlank(y), 0, 1), -1)      ' blanks last
            Dim a As Object = If(x.Value, x.Formula), b As Object = If(y.Value, y.Formula)
            Dim da, db As Double
            Dim na As Boolean = TypeOf a Is Double OrElse (textAsNumbers AndAlso Double.TryParse(Convert.ToString(a), da))
            Dim nb As Boolean = TypeOf b Is Double OrElse (textAsNumbers AndAlso Double.TryParse(Convert.ToString(b), db))
            If na AndAlso nb Then
                If TypeOf a Is Double Then da = CDbl(a)
                If TypeOf b Is Double Then db = CDbl(b)
                Return da.CompareTo(db)
            End If
            If na <> nb Then Return If(na, -1, 1)       ' numbers before text
            Return String.Compare(Convert.ToString(a), Convert.ToString(b), If(matchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    ''' <summary>The font of a range's cells (or a free-standing font for chart parts).</summary>
    Public Class IFont
        Private ReadOnly rng As IRange
        Private ReadOnly own As Fmt
        Friend Sub New(ByVal r As IRange)
            rng = r
            If r Is Nothing Then own = New Fmt()
        End Sub
        Private ReadOnly Property F As Fmt
            Get
                Return If(own, rng.F)
            End Get
        End Property
        Private Sub Change(ByVal a As Action(Of Fmt))
            If own IsNot Nothing Then a(own) Else rng.SetFmt(a)
        End Sub
        Public Property Bold As Boolean
            Get
                Return F.Bold
            End Get
            Set(ByVal v As Boolean)
                Change(Sub(x) x.Bold = v)
            End Set
        End Property
        Public Property Name As String
            Get
                Return F.FontName
            End Get
            Set(ByVal v As String)
                Change(Sub(x) x.FontName = v)
            End Set
        End Property
        Public Property Size As Double
            Get
                Return F.FontSize
            End Get
            Set(ByVal v As Double)
                If v <= 0 OrElse v > 409 Then Throw New ArgumentOutOfRangeException(NameOf(Size))
                Change(Sub(x) x.FontSize = v)
            End Set
        End Property
        Public Property Underline As UnderlineStyle
            Get
                Return F.Underline
            End Get
            Set(ByVal v As UnderlineStyle)
                Change(Sub(x) x.Underline = v)
            End Set
        End Property
        Public Property Color As Color
            Get
                Return F.FontColor
            End Get
            Set(ByVal v As Color)
                Change(Sub(x) x.FontColor = v)
            End Set
        End Property
    End Class

    Public Class IInterior
        Private ReadOnly rng As IRange
        Friend Sub New(ByVal r As IRange)
            rng = r
        End Sub
        Public Property Color As Color
            Get
                Return If(rng.F.Interior, Colors.White)
            End Get
            Set(ByVal v As Color)
                rng.SetFmt(Sub(x) x.Interior = v)
            End Set
        End Property
    End Class

    ''' <summary>The borders of every cell of a range, all four sides alike.</summary>
    Public Class IBorders
        Private ReadOnly rng As IRange
        Friend Sub New(ByVal r As IRange)
            rng = r
        End Sub
        Public Property LineStyle As LineStyle
            Get
                Return rng.F.Border
            End Get
            Set(ByVal v As LineStyle)
                rng.SetFmt(Sub(x) x.Border = v)
            End Set
        End Property
        Public Property Weight As BorderWeight
            Get
                Return rng.F.BorderWeight
            End Get
            Set(ByVal v As BorderWeight)
                rng.SetFmt(Sub(x)
                               x.BorderWeight = v
                               If x.Border = LineStyle.None Then x.Border = LineStyle.Continuous
                           End Sub)
            End Set
        End Property
        Public Property Color As Color
            Get
                Return rng.F.BorderColor
            End Get
            Set(ByVal v As Color)
                rng.SetFmt(Sub(x) x.BorderColor = v)
            End Set
        End Property
    End Class
End Namespace
