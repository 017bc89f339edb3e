' Stand-in for SpreadsheetGear (cannot be had here): an in-memory workbook model (workbook sets, workbooks, worksheets, cells with values, formulas kept as text, formats), with only the members the program calls.
Imports System.Threading

Namespace SpreadsheetGear

    ' Enum values are chosen from the program's call sites: CType(2, FileFormat) follows an .xlsx name,
    ' HAlign 1/2/3 = left/center/right (labels/merged headers/figures), VAlign 1/2 = center/bottom, PasteType 8 = values.
    Public Enum FileFormat
        CSV = 0
        Excel8 = 1
        OpenXMLWorkbook = 2
    End Enum
    Public Enum HAlign
        General = 0
        Left = 1
        Center = 2
        Right = 3
        Fill = 7
        Justify = 8
        Distributed = 9
    End Enum
    Public Enum VAlign
        Top = 0
        Center = 1
        Bottom = 2
        Distributed = 4
    End Enum
    Public Enum LineStyle
        None = 0
        [Double] = 5
        Continuous = 6
    End Enum
    Public Enum BorderWeight
        Hairline = 0
        Thin = 1
        Medium = 2
    End Enum
    Public Enum UnderlineStyle
        None = 0
        [Single] = 1
    End Enum
    Public Enum Calculation
        Automatic = 0
        Manual = 1
    End Enum
    Public Enum FindLookIn
        Formulas = 0
        Values = 1
    End Enum
    Public Enum LookAt
        Part = 0
        Whole = 1
    End Enum
    Public Enum SearchOrder
        ByRows = 0
        ByColumns = 1
    End Enum
    Public Enum SearchDirection
        [Next] = 0
        Previous = 1
    End Enum
    Public Enum SortDataOption
        Normal = 0
        TextAsNumbers = 1
    End Enum
    Public Enum SortOrder
        Ascending = 0
        Descending = 1
    End Enum
    Public Enum SortOrientation
        Rows = 0
        Columns = 1
    End Enum
    Public Enum SpecialCellType
        LastCell = 1
    End Enum
    Public Enum PageOrientation
        Portrait = 0
        Landscape = 1
    End Enum
    Public Enum PaperSize      ' the numbers of System.Drawing.Printing.PaperKind
        Letter = 1
        Legal = 5
    End Enum
    Public Enum PasteOperation
        None = 0
    End Enum
    Public Enum PasteType
        All = 0
        FormulasAndNumberFormats = 1
        Values = 8
    End Enum

    Public Structure Color
        Private argb As Integer
        Public Shared Function FromArgb(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer) As Color
            Return New Color With {.argb = &HFF000000 Or (r << 16) Or (g << 8) Or b}
        End Function
        Public Function ToArgb() As Integer
            Return argb
        End Function
        Public ReadOnly Property R As Byte
            Get
                Return CByte((argb >> 16) And 255)
            End Get
        End Property
        Public ReadOnly Property G As Byte
            Get
                Return CByte((argb >> 8) And 255)
            End Get
        End Property
        Public ReadOnly Property B As Byte
            Get
                Return CByte(argb And 255)
            End Get
        End Property
        Friend Shared Function FromName(ByVal c As System.Drawing.Color) As Color
            Return FromArgb(c.R, c.G, c.B)
        End Function
        Friend Function ToDrawing() As System.Drawing.Color
            Return System.Drawing.Color.FromArgb(255, R, G, B)
        End Function
    End Structure

    Public NotInheritable Class Colors
        Private Sub New()
        End Sub
        Public Shared ReadOnly Property AntiqueWhite As Color = Color.FromName(System.Drawing.Color.AntiqueWhite)
        Public Shared ReadOnly Property Bisque As Color = Color.FromName(System.Drawing.Color.Bisque)
        Public Shared ReadOnly Property BlanchedAlmond As Color = Color.FromName(System.Drawing.Color.BlanchedAlmond)
        Public Shared ReadOnly Property Blue As Color = Color.FromName(System.Drawing.Color.Blue)
        Public Shared ReadOnly Property CadetBlue As Color = Color.FromName(System.Drawing.Color.CadetBlue)
        Public Shared ReadOnly Property DarkSlateGray As Color = Color.FromName(System.Drawing.Color.DarkSlateGray)
        Public Shared ReadOnly Property DarkTurquoise As Color = Color.FromName(System.Drawing.Color.DarkTurquoise)
        Public Shared ReadOnly Property Gray As Color = Color.FromName(System.Drawing.Color.Gray)
        Public Shared ReadOnly Property Green As Color = Color.FromName(System.Drawing.Color.Green)
        Public Shared ReadOnly Property LightGray As Color = Color.FromName(System.Drawing.Color.LightGray)
        Public Shared ReadOnly Property LightSteelBlue As Color = Color.FromName(System.Drawing.Color.LightSteelBlue)
        Public Shared ReadOnly Property LightYellow As Color = Color.FromName(System.Drawing.Color.LightYellow)
        Public Shared ReadOnly Property LimeGreen As Color = Color.FromName(System.Drawing.Color.LimeGreen)
        Public Shared ReadOnly Property Red As Color = Color.FromName(System.Drawing.Color.Red)
        Public Shared ReadOnly Property Tomato As Color = Color.FromName(System.Drawing.Color.Tomato)
        Public Shared ReadOnly Property White As Color = Color.FromName(System.Drawing.Color.White)
    End Class

    ''' <summary>Something a WorkbookPrintDocument can print: a workbook, a worksheet or a range.</summary>
    Public Interface IPrintable
    End Interface

    Public NotInheritable Class Factory
        Private Sub New()
        End Sub
        Public Shared Function GetWorkbookSet() As IWorkbookSet
            Return New IWorkbookSet()
        End Function
        Public Shared Function GetWorkbook() As IWorkbook
            Dim wb As New IWorkbook(New IWorkbookSet())
            wb.Worksheets.Add()
            wb.IsModified = False
            Return wb
        End Function
        Public Shared Function GetWorkbook(ByVal fileName As String) As IWorkbook
            Dim wb As New IWorkbook(New IWorkbookSet())
            WorkbookFiles.Load(wb, fileName)
            If wb.Sheets_.Count = 0 Then wb.Worksheets.Add()
            wb.FullName = fileName
            wb.IsModified = False
            Return wb
        End Function
    End Class

    Public Class IWorkbookSet
        Friend ReadOnly Books As New List(Of IWorkbook)
        Friend Version As Long
        Private ReadOnly lockObject As New Object()
        Public Property Calculation As Calculation = Calculation.Automatic
        Public Property BackgroundCalculation As Boolean
        Public Sub GetLock()
            Monitor.Enter(lockObject)
        End Sub
        Public Sub ReleaseLock()
            If Monitor.IsEntered(lockObject) Then Monitor.Exit(lockObject)
            Version += 1
        End Sub
    End Class

    Public Class IWindowInfo
        Public Property DisplayWorkbookTabs As Boolean = True
    End Class

    Public Class IWorkbook
        Implements IPrintable
        Friend ReadOnly Sheets_ As New List(Of IWorksheet)
        Friend ActiveIndex As Integer
        Friend ReadOnly DefaultFmt As New Fmt()
        Private ReadOnly setOf As IWorkbookSet
        Private modified As Boolean
        Public Property FullName As String = ""
        Public ReadOnly Property WindowInfo As New IWindowInfo()
        Friend Sub New(ByVal workbookSet As IWorkbookSet)
            setOf = workbookSet
            workbookSet.Books.Add(Me)
        End Sub
        Public ReadOnly Property WorkbookSet As IWorkbookSet
            Get
                Return setOf
            End Get
        End Property
        Public ReadOnly Property Worksheets As IWorksheets
            Get
                Return New IWorksheets(Me)
            End Get
        End Property
        Public ReadOnly Property Sheets As ISheets
            Get
                Return New ISheets(Me)
            End Get
        End Property
        Public ReadOnly Property ActiveSheet As ISheet
            Get
                Return ActiveWorksheet
            End Get
        End Property
        Public ReadOnly Property ActiveWorksheet As IWorksheet
            Get
                If Sheets_.Count = 0 Then Return Nothing
                Return Sheets_(Math.Max(0, Math.Min(ActiveIndex, Sheets_.Count - 1)))
            End Get
        End Property
        Public Property IsModified As Boolean
            Get
                Return modified
            End Get
            Set(ByVal value As Boolean)
                modified = value
                setOf.Version += 1
            End Set
        End Property
        ''' <summary>Writes .xls (Excel8) or .xlsx (OpenXMLWorkbook) through NPOI, or the active sheet as CSV text. The third argument some callers pass is not used.</summary>
        Public Sub SaveAs(ByVal fileName As String, ByVal fileFormat As FileFormat, Optional ByVal unused As Object = Nothing)
            WorkbookFiles.Save(Me, fileName, fileFormat)
            FullName = fileName
            IsModified = False
        End Sub
        Public Sub Save()
            Dim ext As String = IO.Path.GetExtension(FullName).ToLowerInvariant()
            SaveAs(FullName, If(ext = ".xls", FileFormat.Excel8, If(ext = ".csv", FileFormat.CSV, FileFormat.OpenXMLWorkbook)))
        End Sub
        Friend Function UniqueName(ByVal baseName As String) As String
            Dim n As Integer = Sheets_.Count + 1
            Dim name As String = baseName
            If name = "" Then name = "Sheet" & n
            While Sheets_.Exists(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
                n += 1
                name = If(baseName = "", "Sheet" & n, baseName & " (" & n & ")")
            End While
            Return name
        End Function
    End Class

    Public Class ISheets
        Protected ReadOnly Book As IWorkbook
        Friend Sub New(ByVal wb As IWorkbook)
            Book = wb
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Book.Sheets_.Count
            End Get
        End Property
    End Class

    Public Class IWorksheets
        Inherits ISheets
        Implements IEnumerable(Of IWorksheet)
        Friend Sub New(ByVal wb As IWorkbook)
            MyBase.New(wb)
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As IWorksheet
            Get
                Return Book.Sheets_(index)
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal name As String) As IWorksheet
            Get
                Return Book.Sheets_.Find(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Private Function Insert(ByVal at As Integer) As IWorksheet
            Dim ws As New IWorksheet(Book, Book.UniqueName(""))
            Book.Sheets_.Insert(at, ws)
            Book.ActiveIndex = at
            Book.IsModified = True
            Return ws
        End Function
        Public Function Add() As IWorksheet
            Return Insert(Book.Sheets_.Count)
        End Function
        Public Function AddAfter(ByVal sheet As ISheet) As IWorksheet
            Return Insert(sheet.Index + 1)
        End Function
        Public Function AddBefore(ByVal sheet As ISheet) As IWorksheet
            Return Insert(sheet.Index)
        End Function
        Public Function GetEnumerator() As IEnumerator(Of IWorksheet) Implements IEnumerable(Of IWorksheet).GetEnumerator
            Return Book.Sheets_.ToList().GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class ISheet
        Protected ReadOnly Book As IWorkbook
        Private sheetName As String
        Friend Sub New(ByVal wb As IWorkbook, ByVal name As String)
            Book = wb
            sheetName = name
        End Sub
        Public Property Name As String
            Get
                Return sheetName
            End Get
            Set(ByVal value As String)
                sheetName = value
                Book.IsModified = True
            End Set
        End Property
        Public ReadOnly Property Index As Integer
            Get
                Return Book.Sheets_.IndexOf(CType(Me, IWorksheet))
            End Get
        End Property
        Public ReadOnly Property Workbook As IWorkbook
            Get
                Return Book
            End Get
        End Property
        Public ReadOnly Property WorkbookSet As IWorkbookSet
            Get
                Return Book.WorkbookSet
            End Get
        End Property
        Public Sub Delete()
            Book.Sheets_.Remove(CType(Me, IWorksheet))
            Book.ActiveIndex = Math.Min(Book.ActiveIndex, Book.Sheets_.Count - 1)
            Book.IsModified = True
        End Sub
        Public Sub [Select]()
            Book.ActiveIndex = Index
            Book.WorkbookSet.Version += 1
        End Sub
    End Class

    Public Class IWorksheetWindowInfo : Inherits IWindowInfo
        Private ReadOnly sheet As IWorksheet
        Friend Sub New(ByVal ws As IWorksheet)
            sheet = ws
        End Sub
        Public Property DisplayHeadings As Boolean = True
        ''' <summary>Per cent; the view scales its grid's font by it.</summary>
        Public Property Zoom As Integer = 100
        Public Property FreezePanes As Boolean
        Public Property ScrollColumn As Integer
        Public Property ScrollRow As Integer
        Public Property SplitColumns As Integer
        Public Property SplitRows As Integer
        ''' <summary>Points from the sheet's left edge to the left edge of the (zero-based) column.</summary>
        Public Function ColumnToPoints(ByVal column As Double) As Double
            Dim p As Double = 0
            For c As Integer = 0 To CInt(Math.Floor(column)) - 1
                p += sheet.ColWidthAt(c) * 7.5 * 0.75 + 3.75
            Next
            Return p
        End Function
        Public Function RowToPoints(ByVal row As Double) As Double
            Dim p As Double = 0
            For r As Integer = 0 To CInt(Math.Floor(row)) - 1
                p += sheet.RowHeightAt(r)
            Next
            Return p
        End Function
    End Class

    Public Class IPageSetup
        Public Property BottomMargin As Double = 54
        Public Property TopMargin As Double = 54
        Public Property LeftMargin As Double = 50.4
        Public Property RightMargin As Double = 50.4
        Public Property FooterMargin As Double = 21.6
        Public Property CenterFooter As String = ""
        Public Property CenterHeader As String = ""
        Public Property LeftFooter As String = ""
        Public Property CenterHorizontally As Boolean
        Public Property FitToPages As Boolean
        Public Property FitToPagesTall As Integer = 1
        Public Property FitToPagesWide As Integer = 1
        Public Property Orientation As PageOrientation = PageOrientation.Portrait
        Public Property PaperSize As PaperSize = PaperSize.Letter
        Public Property PrintArea As String = ""
        Public Property PrintGridlines As Boolean
        Public Property PrintHeadings As Boolean
        Public Property PrintTitleRows As String = ""
    End Class

    Public Class IWorksheet
        Inherits ISheet
        Implements IPrintable
        Friend Const MaxRows As Integer = 1048576
        Friend Const MaxCols As Integer = 16384
        Friend Cells_ As New Dictionary(Of Long, Cell)
        Friend RowFmt As New Dictionary(Of Integer, Fmt)
        Friend ColFmt As New Dictionary(Of Integer, Fmt)
        Friend RowH As New Dictionary(Of Integer, Double)
        Friend ColW As New Dictionary(Of Integer, Double)
        Friend RowHidden As New HashSet(Of Integer)
        Friend ColHidden As New HashSet(Of Integer)
        Friend ReadOnly Merged As New List(Of Rect)
        ''' <summary>Format changes made to large blocks, applied to their cells not yet made.</summary>
        Friend ReadOnly AreaFmts As New List(Of KeyValuePair(Of Rect, Action(Of Fmt)))
        Friend SheetFmt As Fmt
        Friend ActiveRow, ActiveCol As Integer
        Friend Selection As IRange
        Public ReadOnly Property PageSetup As New IPageSetup()
        Public ReadOnly Property WindowInfo As IWorksheetWindowInfo
        Public ReadOnly Property Shapes As SpreadsheetGear.Shapes.IShapes
        Public Property ProtectContents As Boolean
        Friend Sub New(ByVal wb As IWorkbook, ByVal name As String)
            MyBase.New(wb, name)
            WindowInfo = New IWorksheetWindowInfo(Me)
            Shapes = New SpreadsheetGear.Shapes.IShapes(Me)
        End Sub
        Friend Shared Function Key(ByVal r As Integer, ByVal c As Integer) As Long
            Return CLng(r) * MaxCols + c
        End Function
        Friend Sub Changed()
            Book.IsModified = True
        End Sub
        Friend Function FmtAt(ByVal r As Integer, ByVal c As Integer) As Fmt
            Dim cell As Cell = Nothing
            If Cells_.TryGetValue(Key(r, c), cell) Then Return cell.F
            Dim f As Fmt = Nothing
            If Not RowFmt.TryGetValue(r, f) AndAlso Not ColFmt.TryGetValue(c, f) Then f = If(SheetFmt, Book.DefaultFmt)
            Dim own As Fmt = Nothing
            For Each a In AreaFmts
                If a.Key.Contains(r, c) Then
                    If own Is Nothing Then own = f.Clone()
                    a.Value.Invoke(own)
                End If
            Next
            Return If(own, f)
        End Function
        Friend Function CellAt(ByVal r As Integer, ByVal c As Integer, ByVal create As Boolean) As Cell
            Dim cell As Cell = Nothing
            If Not Cells_.TryGetValue(Key(r, c), cell) AndAlso create Then
                cell = New Cell With {.F = FmtAt(r, c).Clone()}
                Cells_(Key(r, c)) = cell
            End If
            Return cell
        End Function
        Friend Function ColWidthAt(ByVal c As Integer) As Double
            Dim w As Double
            If ColHidden.Contains(c) Then Return 0
            Return If(ColW.TryGetValue(c, w), w, 8.43)
        End Function
        Friend Function RowHeightAt(ByVal r As Integer) As Double
            Dim h As Double
            If RowHidden.Contains(r) Then Return 0
            Return If(RowH.TryGetValue(r, h), h, 15)
        End Function
        Public ReadOnly Property Cells As IRange
            Get
                Return New IRange(Me, New Rect(0, 0, MaxRows - 1, MaxCols - 1))
            End Get
        End Property
        Public ReadOnly Property Range As IRange
            Get
                Return Cells
            End Get
        End Property
        ''' <summary>The block from the first to the last cell holding a value, a formula or formatting (A1 when the sheet is empty).</summary>
        Public ReadOnly Property UsedRange As IRange
            Get
                Dim r1 As Integer = Integer.MaxValue, c1 As Integer = Integer.MaxValue, r2 As Integer = -1, c2 As Integer = -1
                For Each kv In Cells_
                    If kv.Value.IsEmpty AndAlso kv.Value.F.SameAs(Book.DefaultFmt) Then Continue For
                    Dim r As Integer = CInt(kv.Key \ MaxCols), c As Integer = CInt(kv.Key Mod MaxCols)
                    r1 = Math.Min(r1, r) : r2 = Math.Max(r2, r) : c1 = Math.Min(c1, c) : c2 = Math.Max(c2, c)
                Next
                For Each a In AreaFmts
                    r1 = Math.Min(r1, a.Key.R1) : r2 = Math.Max(r2, a.Key.R2) : c1 = Math.Min(c1, a.Key.C1) : c2 = Math.Max(c2, a.Key.C2)
                Next
                If r2 < 0 Then Return New IRange(Me, New Rect(0, 0, 0, 0))
                Return New IRange(Me, New Rect(r1, c1, r2, c2))
            End Get
        End Property
        Public Sub Unprotect(ByVal password As String)
            ProtectContents = False
        End Sub
        Public Function CopyAfter(ByVal sheet As ISheet) As ISheet
            Dim target As IWorkbook = sheet.Workbook
            Dim ws As New IWorksheet(target, target.UniqueName(Name))
            For Each kv In Cells_
                ws.Cells_(kv.Key) = kv.Value.Clone()
            Next
            For Each kv In RowFmt : ws.RowFmt(kv.Key) = kv.Value.Clone() : Next
            For Each kv In ColFmt : ws.ColFmt(kv.Key) = kv.Value.Clone() : Next
            ws.RowH = New Dictionary(Of Integer, Double)(RowH)
            ws.ColW = New Dictionary(Of Integer, Double)(ColW)
            ws.RowHidden = New HashSet(Of Integer)(RowHidden)
            ws.ColHidden = New HashSet(Of Integer)(ColHidden)
            ws.Merged.AddRange(Merged)
            ws.AreaFmts.AddRange(AreaFmts)
            ws.SheetFmt = SheetFmt
            target.Sheets_.Insert(sheet.Index + 1, ws)
            target.IsModified = True
            Return ws
        End Function

        ''' <summary>Inserts n rows (n &gt; 0) or deletes -n rows (n &lt; 0) at index at, within the columns lo..hi; byCols swaps rows and columns.
        ''' Whole rows (or columns) also move their heights, formats and hidden flags.</summary>
        Friend Sub Shift(ByVal byCols As Boolean, ByVal at As Integer, ByVal n As Integer, ByVal lo As Integer, ByVal hi As Integer, ByVal whole As Boolean)
            Dim nd As New Dictionary(Of Long, Cell)
            Dim limit As Integer = If(byCols, MaxCols, MaxRows)
            For Each kv In Cells_
                Dim r As Integer = CInt(kv.Key \ MaxCols), c As Integer = CInt(kv.Key Mod MaxCols)
                Dim major As Integer = If(byCols, c, r), minor As Integer = If(byCols, r, c)
                If minor >= lo AndAlso minor <= hi AndAlso major >= at Then
                    If n < 0 AndAlso major < at - n Then Continue For
                    major += n
                    If major >= limit Then Continue For
                End If
                nd(If(byCols, Key(minor, major), Key(major, minor))) = kv.Value
            Next
            Cells_ = nd
            If Not whole Then Return
            If byCols Then
                ColFmt = ShiftKeys(ColFmt, at, n) : ColW = ShiftKeys(ColW, at, n) : ColHidden = ShiftSet(ColHidden, at, n)
            Else
                RowFmt = ShiftKeys(RowFmt, at, n) : RowH = ShiftKeys(RowH, at, n) : RowHidden = ShiftSet(RowHidden, at, n)
            End If
        End Sub
        Private Shared Function ShiftKeys(Of T)(ByVal d As Dictionary(Of Integer, T), ByVal at As Integer, ByVal n As Integer) As Dictionary(Of Integer, T)
            Dim nd As New Dictionary(Of Integer, T)
            For Each kv In d
                If kv.Key < at Then
                    nd(kv.Key) = kv.Value
                ElseIf n > 0 OrElse kv.Key >= at - n Then
                    nd(kv.Key + n) = kv.Value
                End If
            Next
            Return nd
        End Function
        Private Shared Function ShiftSet(ByVal s As HashSet(Of Integer), ByVal at As Integer, ByVal n As Integer) As HashSet(Of Integer)
            Dim d As New Dictionary(Of Integer, Boolean)
            For Each k In s : d(k) = True : Next
            Return New HashSet(Of Integer)(ShiftKeys(d, at, n).Keys)
        End Function
    End Class

    Public Class SortKey
        Friend ReadOnly Key As Integer
        Friend ReadOnly Order As SortOrder
        Friend ReadOnly DataOption As SortDataOption
        Public Sub New(ByVal key As Integer, ByVal order As SortOrder, ByVal dataOption As SortDataOption)
            Me.Key = key
            Me.Order = order
            Me.DataOption = dataOption
        End Sub
    End Class

    ''' <summary>Cell format. Every cell owns one; whole rows, whole columns and the sheet keep one for cells not yet made.</summary>
    Friend Class Fmt
        Public NumberFormat As String = "General"
        Public FontName As String = "Arial"
        Public FontSize As Double = 10
        Public Bold As Boolean
        Public Underline As UnderlineStyle
        Public FontColor As Color = Color.FromArgb(0, 0, 0)
        Public HAlign As HAlign = HAlign.General
        Public VAlign As VAlign = VAlign.Bottom
        Public Wrap As Boolean
        Public Locked As Boolean = True
        Public Interior As Color?
        Public Border As LineStyle = LineStyle.None
        Public BorderWeight As BorderWeight = BorderWeight.Thin
        Public BorderColor As Color = Color.FromArgb(0, 0, 0)
        Public Function Clone() As Fmt
            Return DirectCast(MemberwiseClone(), Fmt)
        End Function
        Public Function SameAs(ByVal other As Fmt) As Boolean
            Return GetType(Fmt).GetFields().All(Function(x) Equals(x.GetValue(Me), x.GetValue(other)))
        End Function
    End Class

    Friend Class Cell
        Public Value As Object
        Public Formula As String
        Public F As Fmt
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Formula Is Nothing AndAlso (Value Is Nothing OrElse (TypeOf Value Is String AndAlso CStr(Value) = ""))
            End Get
        End Property
        Public Function Clone() As Cell
            Return New Cell With {.Value = Value, .Formula = Formula, .F = F.Clone()}
        End Function
    End Class

    Friend Structure Rect
        Public R1, C1, R2, C2 As Integer
        Public Sub New(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
            Me.R1 = Math.Min(r1, r2) : Me.R2 = Math.Max(r1, r2) : Me.C1 = Math.Min(c1, c2) : Me.C2 = Math.Max(c1, c2)
        End Sub
        Public ReadOnly Property WholeRows As Boolean
            Get
                Return C1 = 0 AndAlso C2 = IWorksheet.MaxCols - 1
            End Get
        End Property
        Public ReadOnly Property WholeCols As Boolean
            Get
                Return R1 = 0 AndAlso R2 = IWorksheet.MaxRows - 1
            End Get
        End Property
        Public Function Contains(ByVal r As Integer, ByVal c As Integer) As Boolean
            Return r >= R1 AndAlso r <= R2 AndAlso c >= C1 AndAlso c <= C2
        End Function
    End Structure
End Namespace
