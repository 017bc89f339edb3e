' Wraps a SpreadsheetGear WorkbookView in many 1-based members that forms call to fill cells,
' format them, set up pages and manage sheets and files. Almost every member goes through
' CurrentSheet and CurrentPageSetup, so it acts on whichever worksheet is active at the moment of
' the call. Row, column and sheet numbers are turned into SpreadsheetGear's 0-based indexes by
' subtracting one. Formatting calls act on SelectedRange, a stored range that the constructor sets
' to the RowLimit by ColumnLimit block and that SelectRange, SelectBlock and UnionRange replace.
' Several members only forward to others or keep a value on the view. Handler lists are changed
' with a compare-and-swap retry loop.
Imports System.Runtime.InteropServices
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

Public NotInheritable Class PrintableWorkbookView
	Inherits WorkbookView
	Public PageNumber As Integer
	Public StatusText As String
	Private lastRange As IRange
	''' <summary>
	''' Ranges collected by AddPrintable, one entry per call, in call order.
	''' </summary>
	Private printables As New List(Of IPrintable)
	''' <summary>
	''' Target of the font, alignment, fill, number-format and clear calls. It is an IRange taken
	''' from the sheet that was active when it was set, so switching sheets does not move it. The
	''' constructor, SelectRange and UnionRange replace it, and formatting calls that do not test
	''' for Nothing need it to be set.
	''' </summary>
	Public SelectedRange As IRange
	''' <summary>
	''' Each of these six fields holds a combined delegate, or Nothing when no handler is
	''' registered. Only the matching Add and Remove methods below change them, through a
	''' compare-and-swap loop.
	''' </summary>
	Private changeHandlers As CellChangedHandler
	Private actionHandlers As RowChangedHandler
	Private changedHandlers As EventHandler
	Private calculatedHandlers As EventHandler
	Private printingHandlers As EventHandler
	Private savingHandlers As EventHandler
	''' <summary>
	''' The order matters. The limits must be set before GetRange builds the default selection, and
	''' SelectedRange must exist before NumberFormat and SetFontSize write to it. With RowLimit 1000
	''' and ColumnLimit 50 the default selection is Cells(0, 0, 999, 49), so the number format and
	''' 12-point size go to that whole block.
	''' </summary>
	Sub New()
		MyBase.New()
		MyBase.ActiveWorkbookSet.BackgroundCalculation = False
		RowLimit(1000)
		ColumnLimit = 50
		BackgroundCalculation = False
		SelectedRange = GetRange(1, 1, RowLimit(), ColumnLimit())
		NumberFormat = StringTable.GetString(1771091042)
		SetFontSize(12)
	End Sub
	Private Sub InitSheet(ByVal itm As IWorksheet)
	End Sub
	''' <summary>
	''' Resolved again on every call, so every cell and page-setup member follows the worksheet that
	''' is active at the moment of the call.
	''' </summary>
	Private Function CurrentSheet() As IWorksheet
		Return MyBase.ActiveWorkbook.ActiveWorksheet
	End Function
	''' <summary>
	''' Converts inches to the points that IPageSetup margins use, at 72 points per inch, so 0.5
	''' gives 36. BottomMargin's getter divides by 72 to go back.
	''' </summary>
	Private Function ToPoints(ByVal val As Double) As Double
		Return val * 72
	End Function
	Private Function CurrentPageSetup() As IPageSetup
		Return CurrentSheet.PageSetup
	End Function
	''' <summary>
	''' Takes a 1-based sheet number, so p = 1 reads Worksheets.Item(0). eep, GetSheet and
	''' IsSheetActive rely on this numbering.
	''' </summary>
	Public Function GetSheetByIndex(ByVal p As Integer) As IWorksheet
		Dim WS As IWorksheet
		WS = MyBase.ActiveWorkbook.Worksheets.Item(p - 1)
		Return WS
	End Function
	''' <summary>
	''' Arguments are 1-based, and -1 stands for the full logical extent: rows fall back to
	''' 1..RowLimit and columns to 1..ColumnLimit. For example, GetRange(-1, 3, -1, 3) with RowLimit
	''' 1000 becomes Cells(0, 2, 999, 2), which is the whole of column C within the limit. SetBorder
	''' and HideRange pass these -1 values through.
	''' </summary>
	Private Function GetRange(ByVal StartRow As Integer, ByVal StartColumn As Integer, ByVal EndRow As Integer, ByVal EndColumn As Integer) As IRange
		If StartRow = -1 Then StartRow = 1
		If EndRow = -1 Then EndRow = RowLimit()
		If StartColumn = -1 Then StartColumn = 1
		If EndColumn = -1 Then EndColumn = ColumnLimit()
		Return CurrentSheet.Cells(StartRow - 1, StartColumn - 1, EndRow - 1, EndColumn - 1)
	End Function
	Public Function ToColumnLetters(ByVal If_ColumnNumber As Integer) As String
		Dim I1Num As Integer = Int(If_ColumnNumber / 27)
		Dim I2Num As Integer = If_ColumnNumber - I1Num * 26
		Dim IStr As String
		If I1Num > 0 Then
			IStr = Chr(I1Num + &H40)
		End If
		If I2Num > 0 Then
			IStr = IStr & Chr(I2Num + &H40)
		End If
		IStr = StringTable.GetString(1771161730)
		Return IStr
	End Function
	''' <summary>
	''' Text always reads as an empty string, and assigned values are discarded.
	''' </summary>
	Public Overrides Property Text As String
		Get
			Return String.Empty
		End Get
		Set(value As String)
		End Set
	End Property
	''' <summary>
	''' The setter scrolls back to column 0 before it sets the split, so the frozen count starts at
	''' the first column and not at the scrolled position. Reading the property returns 0, not the
	''' current split.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property FrozenColumns() As Integer
		Set(ByVal Value As Integer)
			CurrentSheet.WindowInfo.ScrollColumn = 0
			CurrentSheet.WindowInfo.SplitColumns = Value
			CurrentSheet.WindowInfo.FreezePanes = True
		End Set
		Get
			Return 0
		End Get
	End Property
	''' <summary>
	''' Same steps as FrozenColumns, for rows: scroll to row 0, split, then freeze. The getter
	''' returns 0.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property FrozenRows() As Integer
		Set(ByVal Value As Integer)
			CurrentSheet.WindowInfo.ScrollRow = 0
			CurrentSheet.WindowInfo.SplitRows = Value
			CurrentSheet.WindowInfo.FreezePanes = True
		End Set
		Get
			Return 0
		End Get
	End Property
	Dim printReady As Boolean
	Public Function IsPrintReady() As Boolean
		Return printReady
	End Function
	Public Sub SetPrintReady(ByVal ready As Boolean)
		printReady = ready
	End Sub
	''' <summary>
	''' Reads and writes the same DisplayHeadings flag as HeadingsVisible, so changing either one
	''' shows up in both.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property ShowHeadings() As Boolean
		Get
			Return CurrentSheet.WindowInfo.DisplayHeadings
		End Get
		Set(ByVal Value As Boolean)
			If Value Then
				CurrentSheet.WindowInfo.DisplayHeadings = True
			Else
				CurrentSheet.WindowInfo.DisplayHeadings = False
			End If
		End Set
	End Property
	Dim zoom As Integer
	Public Property ZoomLevel() As Integer
		Get
			Return zoom
		End Get
		Set(ByVal val As Integer)
			zoom = val
		End Set
	End Property
	''' <summary>
	''' Logical column bound used by GetRange for -1 and by the default selection. It does not
	''' resize or limit the worksheet.
	''' </summary>
	Dim maxColumns As Integer
	Public Property ColumnLimit() As Integer
		Get
			Return maxColumns
		End Get
		Set(ByVal val As Integer)
			maxColumns = val
		End Set
	End Property
	Dim maxRows As Integer
	''' <summary>
	''' Logical row bound, read and written through this function and Sub pair. DeleteRowsFrom and
	''' SetRowCount change only this number and leave the cells as they are.
	''' </summary>
	Public Function RowLimit() As Integer
		Return maxRows
	End Function
	Public Sub RowLimit(ByVal val As Integer)
		maxRows = val
	End Sub
	Public Sub UnsupportedSetting(ByVal val As Integer)
	End Sub
	Public Function UnsupportedOption() As Integer
		Return 0
	End Function
	Public Sub UnsupportedOption(ByVal Val As Integer)
	End Sub
	Public Function UnsupportedValue() As Integer
		Return 0
	End Function
	Dim pageSpacingValue As Integer
	Public Function PageSpacing() As Integer
		Return pageSpacingValue
	End Function
	Public Sub PageSpacing(ByVal val As Integer)
		pageSpacingValue = val
	End Sub
	Dim gridlineWidthValue As Integer
	Public Property GridlineWidth() As Integer
		Get
			Return gridlineWidthValue
		End Get
		Set(ByVal val As Integer)
			gridlineWidthValue = val
		End Set
	End Property
	Dim printCopiesValue As Integer
	Public Property PrintCopies() As Integer
		Get
			Return printCopiesValue
		End Get
		Set(ByVal val As Integer)
			printCopiesValue = val
		End Set
	End Property
	Public Sub SetDefaultColor(ByVal val As System.Drawing.Color)
		System.Drawing.ColorTranslator.FromOle(Convert.ToInt32(RGB(192, 192, 192)))
	End Sub
	Public Function GetDefaultColor() As System.Drawing.Color
		Return System.Drawing.ColorTranslator.FromOle(Convert.ToInt32(RGB(192, 192, 192)))
	End Function
	Public Sub UnsupportedFlagSetting(ByVal val As Boolean)
	End Sub
	Public Function UnsupportedFlag() As Boolean
		Return False
	End Function
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property PrintGridlines() As Boolean
		Get
			Return CurrentPageSetup.PrintGridlines
		End Get
		Set(ByVal Value As Boolean)
			CurrentPageSetup.PrintGridlines = IIf(Value = StringTable.GetString(1771273245), True, False)
		End Set
	End Property
	Dim fitWidth As Boolean
	Public Function FitToWidth() As Boolean
		Return fitWidth
	End Function
	Public Sub FitToWidth(ByVal val As Boolean)
		fitWidth = val
	End Sub
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property CenterHorizontally() As Boolean
		Get
			Return CurrentPageSetup.CenterHorizontally
		End Get
		Set(ByVal Value As Boolean)
			If (Value = StringTable.GetString(1771273238)) Then
				CurrentPageSetup.CenterHorizontally = True
			Else
				CurrentPageSetup.CenterHorizontally = False
			End If
		End Set
	End Property
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property CenterHeader() As String
		Set(ByVal Value As String)
			CurrentPageSetup.CenterHeader = Value
		End Set
		Get
			Return CurrentPageSetup.CenterHeader
		End Get
	End Property
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property CenterFooter() As String
		Set(ByVal Value As String)
			CurrentPageSetup.CenterFooter = Value
		End Set
		Get
			Return CurrentPageSetup.CenterFooter
		End Get
	End Property
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public WriteOnly Property LeftMargin() As Double
		Set(ByVal Value As Double)
			CurrentPageSetup.LeftMargin = ToPoints(Value)
		End Set
	End Property
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public WriteOnly Property TopMargin() As Double
		Set(ByVal Value As Double)
			CurrentPageSetup.TopMargin = ToPoints(Value)
		End Set
	End Property
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public WriteOnly Property RightMargin() As Double
		Set(ByVal Value As Double)
			CurrentPageSetup.RightMargin = ToPoints(Value)
		End Set
	End Property
	Dim printScaleValue As Double
	Public Function PrintScale() As Double
		Return printScaleValue
	End Function
	Public Sub PrintScale(ByVal val As Double)
		printScaleValue = val
	End Sub

	Public Sub PrintArea(ByVal val As String)
		CurrentPageSetup.PrintArea = val
	End Sub
	Public Function PrintArea() As String
		Return CurrentPageSetup.PrintArea
	End Function
	Public Sub UnsupportedPrintTitles(ByVal val As String)
	End Sub
	Public Function UnsupportedHeaderText() As String
		Return String.Empty
	End Function
	Public Sub UnsupportedFlagSetting2(ByVal val As Boolean)
	End Sub
	Public Function UnsupportedFlag2() As Boolean
		Return False
	End Function
	' With no cell given: the selection's address, which its callers make the print area.
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Overloads Property CellText(Optional ByVal Row As Integer = 0, Optional ByVal Col As Integer = 0) As String
		Get
			If Row > 0 Then Return CurrentSheet.Cells(Row - 1, Col - 1).Text
			Return SelectedRange.Address
		End Get
		Set(ByVal Value As String)
		End Set
	End Property
	Private sheetTitleValue As String
	Public Function SheetTitle() As String
		Return sheetTitleValue
	End Function
	Public Sub SheetTitle(ByVal newValue As String)
		sheetTitleValue = newValue
	End Sub
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Overloads Property HeadingsVisible() As Boolean
		Get
			Return CurrentSheet.WindowInfo.DisplayHeadings
		End Get
		Set(ByVal Value As Boolean)
			If Value Then
				CurrentSheet.WindowInfo.DisplayHeadings = True
			Else
				CurrentSheet.WindowInfo.DisplayHeadings = False
			End If
		End Set
	End Property
	Public Sub NoOpSetting(ByVal val As Boolean)
	End Sub
	Public Function UnsupportedState() As Boolean
		Return False
	End Function
	Public Sub UnsupportedState(ByVal val As Boolean)
	End Sub
	Public Function UnsupportedMode2() As Boolean
		Return False
	End Function
	Public Property UnsupportedMode() As Boolean
		Get
			Return False
		End Get
		Set(ByVal val As Boolean)
		End Set
	End Property
	''' <summary>
	''' Only Landscape reads as True. Writing False sets Portrait.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Overloads Property LandscapeOrientation() As Boolean
		Get
			Return IIf(CurrentPageSetup.Orientation = PageOrientation.Landscape, True, False)
		End Get
		Set(ByVal Value As Boolean)
			CurrentPageSetup.Orientation = IIf(Value, PageOrientation.Landscape, PageOrientation.Portrait)
		End Set
	End Property
	''' <summary>
	''' Only Legal reads as True. Writing False sets Letter, so it replaces any other paper size
	''' that was set before.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Overloads Property LegalPaper() As Boolean
		Get
			Return IIf(CurrentPageSetup.PaperSize = PaperSize.Legal, True, False)
		End Get
		Set(ByVal Value As Boolean)
			CurrentPageSetup.PaperSize = IIf(Value, PaperSize.Legal, PaperSize.Letter)
		End Set
	End Property
	Public Sub NoOpLevel(ByVal val As Integer)
	End Sub
	Public Function NoOpLevel() As Integer
		Return 0
	End Function
	Private repeatRows As Integer
	Public Function PrintRepeatRows() As Integer
		Return repeatRows
	End Function
	Public Sub PrintRepeatRows(ByVal val As Integer)
		repeatRows = val
	End Sub
	''' <summary>
	''' Reads and writes the number format of the whole SelectedRange. SelectionText and egb forward
	''' here.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property NumberFormat() As String
		Set(ByVal Value As String)
			SelectedRange.NumberFormat = Value
		End Set
		Get
			Return SelectedRange.NumberFormat
		End Get
	End Property
	Public Sub NoOpText(ByVal val As String)
	End Sub
	Public Function NoOpText() As String
		Return String.Empty
	End Function
	Public Property DefaultEnabled() As Boolean
		Get
			Return True
		End Get
		Set(ByVal val As Boolean)
		End Set
	End Property
	Public Sub NoOpCount(ByVal val As Integer)
	End Sub
	Public Function NoOpCount() As Integer
		Return 0
	End Function
	Public Sub NoOpCount2(ByVal val As Integer)
	End Sub
	Public Function DefaultSpacing() As Integer
		Return 30
	End Function
	Public Property NoOpIndex() As Integer
		Get
			Return 0
		End Get
		Set(ByVal val As Integer)
		End Set
	End Property
	Public Sub NoOpLabel(ByVal val As String)
	End Sub
	Public Function NoOpLabel() As String
		Return String.Empty
	End Function
	''' <summary>
	''' Sets or reads the workbook's modified flag directly. Clearing it marks the workbook as
	''' unchanged without saving it.
	''' </summary>
	Public Sub WorkbookModified(ByVal val As Boolean)
		CurrentSheet.Workbook.IsModified = val
	End Sub
	Public Function WorkbookModified() As Boolean
		Return CurrentSheet.Workbook.IsModified
	End Function
	''' <summary>
	''' The setter takes a 1-based number, and 0 is treated as 1. The getter returns
	''' SpreadsheetGear's 0-based Index, which is why SheetIndex adds 1 when it reads.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property ActiveSheetIndex() As Integer
		Set(ByVal Value As Integer)
			Dim WS As IWorksheet

			If Value = 0 Then Value = 1
			Value = Value - 1
			WS = Nothing
			' Nothing happens when the target is already active. A number past the last sheet adds
			' one new worksheet, however far past it is, and selects it. With 3 sheets, Value 5
			' becomes index 4, which is greater than 2, so one sheet is added.
			If Value <> MyBase.ActiveWorkbook.ActiveSheet.Index Then
				If Value <= MyBase.ActiveWorkbook.Sheets.Count - 1 Then
					WS = MyBase.ActiveWorkbook.Worksheets.Item(Value)
				Else
					WS = MyBase.ActiveWorkbook.Worksheets.Add
				End If
				WS.Select()
			End If
		End Set
		Get
			Return MyBase.ActiveWorkbook.ActiveSheet.Index
		End Get
	End Property
	''' <summary>
	''' 0 hides the workbook tabs, and any other value, negative ones included, shows them.
	''' </summary>
	Public Sub ShowWorkbookTabs(ByVal val As Integer)
		If val = 0 Then
			MyBase.ActiveWorkbook.WindowInfo.DisplayWorkbookTabs = False
		Else
			MyBase.ActiveWorkbook.WindowInfo.DisplayWorkbookTabs = True
		End If
	End Sub
	''' <summary>
	''' Setting the property only stores the flag. The formula bar's visibility is applied when the
	''' property is read, so the bar changes on the next read and not on the write.
	''' </summary>
	Dim formulaBarShown As Boolean
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property FormulaBarVisible() As Boolean
		Set(ByVal Value As Boolean)
			formulaBarShown = Value
		End Set
		Get
			If formulaBarShown Then
				MyBase.FormulaBar.Visible = True
			Else
				MyBase.FormulaBar.Visible = False
			End If
			Return MyBase.FormulaBar.Visible
		End Get
	End Property
	''' <summary>
	''' Does nothing when there is no selection. If the font assignment throws, the message is
	''' written after a fixed prefix to the file opened as ReportBuilder.LogFileNumber, and the
	''' exception is not raised again.
	''' </summary>
	Public Sub SetFontName(ByVal Value As String)
		If SelectedRange Is Nothing = False Then
			Try
				SelectedRange.Font.Name = Value
			Catch ex As Exception
				PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771273315) & ex.Message)
			End Try
		End If
	End Sub
	''' <summary>
	''' With no selection it returns a fixed fallback name from StringTable instead of throwing.
	''' </summary>
	Public Function GetFontName() As String
		If SelectedRange Is Nothing = False Then
			Return (SelectedRange.Font.Name)
		Else
			Return StringTable.GetString(1771175933)
		End If
	End Function

	''' <summary>
	''' Same guard and logging as SetFontName. ApplyRowStyle and ApplyFormatting forward here.
	''' </summary>
	Public Sub SetFontSize(ByVal Value As Integer)
		If SelectedRange Is Nothing = False Then

			Try
				SelectedRange.Font.Size = Value
			Catch ex As Exception
				PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771273600) & ex.Message)
			End Try
		End If
	End Sub
	''' <summary>
	''' Font.Size is a Double, and the implicit conversion to Integer rounds half to even, so 10.5
	''' is returned as 10 and 11.5 as 12. The value is 11 when there is no selection.
	''' </summary>
	Public Function GetFontSize() As Integer
		If SelectedRange Is Nothing = False Then
			Return (SelectedRange.Font.Size)
		Else
			Return 11
		End If
	End Function
	Public Sub SetFontBold(ByVal Value As Boolean)
		If SelectedRange Is Nothing = False Then
			SelectedRange.Font.Bold = Value
		End If
	End Sub
	Public Function IsFontBold() As Boolean
		If SelectedRange Is Nothing = False Then
			Return (SelectedRange.Font.Bold)
		Else
			Return False
		End If
	End Function
	Public Sub SetUnderline(ByVal Value As Boolean)
		If SelectedRange Is Nothing = False Then
			SelectedRange.Font.Underline = Value
		End If
	End Sub
	''' <summary>
	''' Any underline style other than none counts as underlined. The result is False when there is
	''' no selection.
	''' </summary>
	Public Function IsUnderlined() As Boolean
		Dim underlined As Boolean
		If SelectedRange Is Nothing = False Then
			underlined = (SelectedRange.Font.Underline <> 0)
		End If
		Return underlined
	End Function
	Public Sub UnsupportedScale(ByVal val As Double)
	End Sub
	Public Function UnsupportedScale() As Double
		Return 0
	End Function
	Public Sub UnsupportedFactor(ByVal val As Double)
	End Sub
	Public Function UnsupportedFactor() As Double
		Return 0
	End Function
	Public Sub DefaultAlignment(ByVal val As ViewMode)

	End Sub
	Public Function DefaultAlignment() As ViewMode
		Return Global.ViewMode.Normal
	End Function
	''' <summary>
	''' Default indexer with 1-based row and column. A value that IsNumeric accepts is returned as a
	''' Double, so a text cell holding "12" reads as 12. Other text reads as 0.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Default Public Property Item(ByVal Row As Integer, ByVal Col As Integer) As Double
		Set(ByVal Value As Double)
			CurrentSheet.Cells(Row - 1, Col - 1).Value = Value
		End Set
		Get
			If IsNumeric(CurrentSheet.Cells(Row - 1, Col - 1).Value) Then
				Return CurrentSheet.Cells(Row - 1, Col - 1).Value
			Else
				Return 0
			End If
		End Get
	End Property
	Public Sub UnsupportedCellText(ByVal Cwidth As Integer, ByVal s As String)
	End Sub
	Public Function UnsupportedCellText(ByVal Cwidth As Integer) As String
		Return String.Empty
	End Function


	''' <summary>
	''' Takes an A1-style address as its first argument and stores the second as a string value.
	''' </summary>
	Public Sub SetCellValue(ByVal val1 As String, ByVal val2 As String)
		CurrentSheet.Cells(val1).Value = val2
	End Sub

	Public Function GetCellValue(ByVal Location As String) As String
		Return CurrentSheet.Cells(Location).Value
	End Function
	''' <summary>
	''' Stores s after a fixed prefix taken from StringTable, at the 1-based cell.
	''' </summary>
	Public Sub SetCellText(ByVal selRow As Integer, ByVal selCol As Integer, ByVal s As String)
		CurrentSheet.Cells(selRow - 1, selCol - 1).Value = StringTable.GetString(1771145654) & s
	End Sub

	Public Function GetCellText(ByVal selRow As Integer, ByVal selCol As Integer) As String
		Return CurrentSheet.Cells(selRow - 1, selCol - 1).Value
	End Function
	Public Sub UnsupportedRowText(ByVal val1 As Integer, ByVal val2 As String)
	End Sub
	Public Function UnsupportedRowText(ByVal ColNumber As Integer) As String
		Return String.Empty
	End Function
	''' <summary>
	''' IRange.Row and IRange.Column are already 0-based, so no 1 is subtracted. Only the top-left
	''' cell of r gets the format and the value, and the format is set before the value.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Sub SetRangeTextFormatted(ByVal r As IRange, ByVal s As String)
		CurrentSheet.Cells(r.Row, r.Column).NumberFormat = StringTable.GetString(1771172251)
		CurrentSheet.Cells(r.Row, r.Column).Value = s
	End Sub
	''' <summary>
	''' Same fixed number format and order as SetRangeTextFormatted, but with 1-based coordinates.
	''' </summary>
	Public Sub SetFormattedCell(ByVal SelRow As Integer, ByVal SelColumn As Integer, ByVal N As String)
		CurrentSheet.Cells(SelRow - 1, SelColumn - 1).NumberFormat = StringTable.GetString(1771172251)
		CurrentSheet.Cells(SelRow - 1, SelColumn - 1).Value = N
	End Sub
	Public Function GetCellValueText(ByVal SelRow As Integer, ByVal SelColumn As Integer) As String
		Return CurrentSheet.Cells(SelRow - 1, SelColumn - 1).Value
	End Function
	''' <summary>
	''' Grows SelectedRange to include the 1-based block. The existing selection must not be
	''' Nothing, and it must be on the active sheet for the union to combine.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Sub UnionRange(ByVal StartRow As Integer, ByVal StartColumn As Integer, ByVal endRow As Integer, ByVal endCol As Integer)
		Dim rng As IRange
		rng = CurrentSheet.Cells(StartRow - 1, StartColumn - 1, endRow - 1, endCol - 1)
		SelectedRange = SelectedRange.Union(rng)
	End Sub
	Public Sub NoOpRangeClear(ByVal SelRow1 As Integer, ByVal SelCol1 As Integer, ByVal SelRow2 As Integer, ByVal SelCol2 As Integer, ByVal DataType As RangeClearOptions)
	End Sub
	Public Sub NoOpRangeSetting(ByVal SelRow1 As Integer, ByVal SelCol1 As Integer, ByVal SelRow2 As Integer, ByVal SelCol2 As Integer, ByVal SelRow1B As Integer, ByVal SelCol1B As Integer, ByVal SelRow2B As Integer, ByVal SelCol2B As Integer, ByVal WithBorders As Integer)
	End Sub
	''' <summary>
	''' Deletes every whole column that the block touches, so the row arguments do not matter.
	''' action is not read. DeleteColumns2 does the same.
	''' </summary>
	Public Sub DeleteColumns(ByVal SelRow1 As Integer, ByVal SelCol1 As Integer, ByVal SelRow2 As Integer, ByVal SelCol2 As Integer, ByVal action As ColumnAnchor)
		CurrentSheet.Cells(SelRow1 - 1, SelCol1 - 1, SelRow2 - 1, SelCol2 - 1).EntireColumn.Delete()
	End Sub
	''' <summary>
	''' Deletes every whole row that the block touches, so the column arguments do not matter.
	''' DeleteRows2 does the same.
	''' </summary>
	Public Sub DeleteRows(ByVal SelRow1 As Integer, ByVal SelCol1 As Integer, ByVal SelRow2 As Integer, ByVal SelCol2 As Integer, ByVal action As ColumnAnchor)
		CurrentSheet.Cells(SelRow1 - 1, SelCol1 - 1, SelRow2 - 1, SelCol2 - 1).EntireRow.Delete()
	End Sub
	''' <summary>
	''' Clears the whole active sheet. DataType is not read.
	''' </summary>
	Public Sub ClearAllCells(ByVal DataType As RangeClearOptions)
		CurrentSheet.Cells.Clear()
	End Sub
	Public Sub CopySelection()
		MyBase.Copy()
	End Sub
	Public Sub CutSelection()
		MyBase.Cut()
	End Sub
	Public Sub DeleteColumns2(ByVal SelRow1 As Integer, ByVal SelCol1 As Integer, ByVal SelRow2 As Integer, ByVal SelCol2 As Integer, ByVal action As ColumnAnchor)
		CurrentSheet.Cells(SelRow1 - 1, SelCol1 - 1, SelRow2 - 1, SelCol2 - 1).EntireColumn.Delete()
	End Sub
	Public Sub DeleteRows2(ByVal SelRow1 As Integer, ByVal SelCol1 As Integer, ByVal SelRow2 As Integer, ByVal SelCol2 As Integer, ByVal action As ColumnAnchor)
		CurrentSheet.Cells(SelRow1 - 1, SelCol1 - 1, SelRow2 - 1, SelCol2 - 1).EntireRow.Delete()
	End Sub
	''' <summary>
	''' Inserts whole columns across the block's columns. InsertColumns2, InsertRows and InsertRows2
	''' work the same way for columns or rows.
	''' </summary>
	Public Sub InsertColumns(ByVal SelRow1 As Integer, ByVal SelCol1 As Integer, ByVal SelRow2 As Integer, ByVal SelCol2 As Integer, ByVal action As ColumnAnchor)
		CurrentSheet.Cells(SelRow1 - 1, SelCol1 - 1, SelRow2 - 1, SelCol2 - 1).EntireColumn.Insert()
	End Sub
	Public Sub InsertRows(ByVal SelRow1 As Integer, ByVal SelCol1 As Integer, ByVal SelRow2 As Integer, ByVal SelCol2 As Integer, ByVal action As ColumnAnchor)
		CurrentSheet.Cells(SelRow1 - 1, SelCol1 - 1, SelRow2 - 1, SelCol2 - 1).EntireRow.Insert()
	End Sub
	Public Sub PasteSelection()
		MyBase.Paste()
	End Sub
	Public Sub NoOpAction()
	End Sub
	''' <summary>
	''' Returns ActiveCell's 0-based row and column as they are, unlike ActiveRow and ActiveColumn,
	''' which add 1.
	''' </summary>
	Public Sub GetActiveCell(<Out()> ByRef selRow As Integer, <Out()> ByRef selCol As Integer)
		selRow = MyBase.ActiveCell.Row
		selCol = MyBase.ActiveCell.Column
	End Sub
	''' <summary>
	''' Cwidth is divided by 221, and the result is rounded half to even when it is stored in an
	''' Integer. 3315 gives 15, and 3400 (15.38) also gives 15. The column is reached through
	''' 0-based row 1, and the width is applied to the entire column.
	''' </summary>
	Public Sub SetColumnWidth(ByVal selCol As Integer, ByVal Cwidth As Integer)
		Dim sheetColumnWidth As Integer
		sheetColumnWidth = Cwidth / 221
		CurrentSheet.Cells(1, selCol - 1).EntireColumn.ColumnWidth = sheetColumnWidth
	End Sub
	''' <summary>
	''' Returns the width in the sheet's units, not scaled by 221 the way SetColumnWidth's input is.
	''' een(Col) multiplies it back.
	''' </summary>
	Public Function GetColumnWidth(ByVal selCol As Integer) As Integer
		Return CurrentSheet.Cells(1, selCol - 1).ColumnWidth
	End Function
	''' <summary>
	''' Cheight is divided by 16 into the Double RowHeight with no rounding, so 320 gives 20. The
	''' 0-based column 1 only picks a cell in the target row.
	''' </summary>
	Public Sub SetRowHeight(ByVal selRow As Integer, ByVal Cheight As Integer)
		CurrentSheet.Cells(selRow - 1, 1, selRow - 1, 1).RowHeight = Cheight / 16
	End Sub
	Public Function GetRowHeight(ByVal selRow As Integer) As Integer
		Return CurrentSheet.Cells(selRow - 1, 1, selRow - 1, 1).RowHeight
	End Function
	Public Sub InsertColumns2(ByVal SelRow1 As Integer, ByVal SelCol1 As Integer, ByVal SelRow2 As Integer, ByVal SelCol2 As Integer, ByVal action As ColumnAnchor)
		CurrentSheet.Cells(SelRow1 - 1, SelCol1 - 1, SelRow2 - 1, SelCol2 - 1).EntireColumn.Insert()
	End Sub
	Public Sub InsertRows2(ByVal SelRow1 As Integer, ByVal SelCol1 As Integer, ByVal SelRow2 As Integer, ByVal SelCol2 As Integer, ByVal action As ColumnAnchor)
		CurrentSheet.Cells(SelRow1 - 1, SelCol1 - 1, SelRow2 - 1, SelCol2 - 1).EntireRow.Insert()
	End Sub
	''' <summary>
	''' Replaces the active workbook with the one loaded from fn and turns background calculation
	''' off again for the new workbook set. Res is set to 0 on every return. Load errors come from
	''' GetWorkbook as exceptions.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Sub OpenWorkbook(ByVal fn As String, <Out()> ByRef Res As Integer)
		Dim WB As IWorkbook
		WB = Factory.GetWorkbook(fn)
		MyBase.ActiveWorkbook = WB
		BackgroundCalculation = False
		MyBase.ActiveWorkbookSet.BackgroundCalculation = False
		Res = 0
	End Sub
	''' <summary>
	''' Takes 1-based coordinates. ActivateCell2 passes its arguments unchanged as 0-based ones, so
	''' the same numbers land one row and one column further on.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Sub ActivateCell(ByVal selRow As Integer, ByVal selCol As Integer)
		CurrentSheet.Range(selRow - 1, selCol - 1, selRow - 1, selCol - 1).Activate()
	End Sub
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Sub ActivateCell2(ByVal selRow As Integer, ByVal selCol As Integer)
		CurrentSheet.Range(selRow, selCol, selRow, selCol).Activate()
	End Sub
	''' <summary>
	''' Wrapping comes from wrap, and vertical alignment comes from vertical. indent is not read.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Sub ApplyAlignment(ByVal horizontalAlignment As SpreadsheetGear.HAlign, ByVal wrap As Boolean, ByVal vertical As SpreadsheetGear.VAlign, ByVal indent As Integer)

		SelectedRange.HorizontalAlignment = horizontalAlignment
		SelectedRange.VerticalAlignment = vertical
		SelectedRange.WrapText = wrap
	End Sub
	''' <summary>
	''' Puts a thin double line in dark slate gray on all borders of the 1-based block. The size and
	''' colour arguments are not read.
	''' </summary>
	Public Sub ApplyBorders(ByVal cr As Integer, ByVal cc As Integer, ByVal er As Integer, ByVal ec As Integer, ByVal sm As Integer, ByVal lg As Integer, ByVal sm_c As System.Drawing.Color, ByVal lg_c As System.Drawing.Color, ByVal ln_c As System.Drawing.Color, ByVal sm_t As System.Drawing.Color, ByVal lg_t As System.Drawing.Color)
		CurrentSheet.Cells(cr - 1, cc - 1, er - 1, ec - 1).Borders.LineStyle = SpreadsheetGear.LineStyle.Double
		CurrentSheet.Cells(cr - 1, cc - 1, er - 1, ec - 1).Borders.Weight = BorderWeight.Thin
		CurrentSheet.Cells(cr - 1, cc - 1, er - 1, ec - 1).Borders.Color = SpreadsheetGear.Colors.DarkSlateGray
	End Sub
	''' <summary>
	''' fromColumn and toColumn are the first and last 1-based columns. scaledWidth is the width,
	''' scaled as in SetColumnWidth, so 3315 gives 15.
	''' </summary>
	Public Sub SetColumnWidthPixels(ByVal fromColumn As Integer, ByVal toColumn As Integer, ByVal scaledWidth As Integer, ByVal lock As Boolean)
		CurrentSheet.Cells(1, fromColumn - 1, 1, toColumn - 1).EntireColumn.ColumnWidth = CInt(scaledWidth / 221)
	End Sub
	''' <summary>
	''' Auto-fits the widths of the block's columns, using the contents of the block's rows.
	''' CloseGap is not read.
	''' </summary>
	Public Sub AutoFitRange(ByVal TopRow As Integer, ByVal LeftCol As Integer, ByVal BottomRow As Integer, ByVal RightCol As Integer, ByVal CloseGap As Boolean)
		CurrentSheet.Range(TopRow - 1, LeftCol - 1, BottomRow - 1, RightCol - 1).Columns.AutoFit()

	End Sub
	''' <summary>
	''' Fills SelectedRange with one fixed RGB colour. SelRow and both colour arguments are not
	''' read.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Sub SetInteriorColor(ByVal SelRow As Integer, ByVal selColor As System.Drawing.Color, ByVal backColor As System.Drawing.Color)
		SelectedRange.Interior.Color = SpreadsheetGear.Color.FromArgb(253, 232, 201)
	End Sub

	''' <summary>
	''' Appends the current SelectedRange. Duplicates are kept.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Sub AddPrintable()
		printables.Add(SelectedRange)
	End Sub
	''' <summary>
	''' pagesTall sets the page count tall and pagesWide sets the count wide. Both are written
	''' whether or not FitToPage is set. MarginPixels is not read.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Sub SetFitToPages(ByVal MarginPixels As Integer, ByVal FitToPage As Boolean, ByVal pagesTall As Integer, ByVal pagesWide As Integer)
		If FitToPage Then
			CurrentPageSetup.FitToPages = True
		Else
			CurrentPageSetup.FitToPages = False
		End If
		CurrentPageSetup.FitToPagesTall = pagesTall
		CurrentPageSetup.FitToPagesWide = pagesWide
	End Sub
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Sub ResetPrintSetup()
	End Sub
	''' <summary>
	''' Sets the print title rows to one whole row given as a 1-based number. TitleRowEnd calls this
	''' when it is set.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Sub SetPrintTitleRows(ByVal Row As Integer)
		CurrentPageSetup.PrintTitleRows = CurrentSheet.Cells(Row - 1, 0).EntireRow.Address
	End Sub
	''' <summary>
	''' Locked is set on the cells of the selection, and hidden is applied to the entire columns it
	''' spans.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Sub SetLockedAndHidden(ByVal lock As Boolean, ByVal hide As Boolean)
		SelectedRange.Locked = lock
		SelectedRange.Columns.Hidden = hide
	End Sub
	Public Sub NoOpRangeFlag(ByVal c1 As Integer, ByVal c2 As Integer, ByVal TopRow As Integer, ByVal show_headings As Boolean)
	End Sub
	''' <summary>
	''' Only replaces SelectedRange, and -1 coordinates are expanded by GetRange. The on-screen
	''' selection is not changed; SelectBlock does that as well.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Sub SelectRange(ByVal startRow As Integer, ByVal startColumn As Integer, ByVal endRow As Integer, ByVal endColumn As Integer)
		SelectedRange = GetRange(startRow, startColumn, endRow, endColumn)
	End Sub
	Public Sub NoOpSelection()
	End Sub
	Public Sub NoOpSetting(ByVal ac As Integer, ByVal c1 As Integer, ByVal c2 As Integer, ByVal rf As Integer, ByVal tR As Boolean, ByVal f2 As Integer, ByVal f3 As Integer, ByVal f4 As Integer)
	End Sub
	''' <summary>
	''' Always saves in the OpenXML workbook format. EXCELFILETYPE is not read.
	''' </summary>
	Public Sub SaveWorkbookAs(ByVal FileNameSaveAs As String, ByVal EXCELFILETYPE As Integer)
		MyBase.ActiveWorkbook.SaveAs(FileNameSaveAs, FileFormat.OpenXMLWorkbook)
	End Sub
	''' <summary>
	''' Renames the active sheet whatever SheetSelection is. GetSheetName and DeleteSheet also act
	''' on the active sheet and ignore their index argument.
	''' </summary>
	Public Sub SetSheetName(ByVal SheetSelection As Integer, ByVal NewName As String)
		CurrentSheet.Name = NewName
	End Sub
	Public Function GetSheetName(ByVal val As Integer) As String
		Return CurrentSheet.Name
	End Function
	''' <summary>
	''' Appends NumberOfSheetsToInsert worksheets through Worksheets.Add, and a count of 0 or less
	''' adds none. WorksheetIndexNumber is passed to Worksheets.Item as a 0-based index.
	''' </summary>
	Public Sub AddSheets(ByVal WorksheetIndexNumber As Integer, ByVal NumberOfSheetsToInsert As Integer)
		Dim wbk As IWorkbook
		wbk = MyBase.ActiveWorkbook
		Dim i As Integer
		Dim sheet As IWorksheet = wbk.Worksheets.Item(WorksheetIndexNumber)
		For i = 1 To NumberOfSheetsToInsert
			wbk.Worksheets.Add()
		Next i
	End Sub
	Public Sub DeleteSheet(ByVal SheetSelection As Integer, ByVal val As Integer)
		CurrentSheet.Delete()
	End Sub
	Public Sub NoOpSheetAction(ByVal SheetSelection As Integer, ByVal val As Integer)
	End Sub
	Public Function UnsupportedSheetQuery(ByVal SheetSelection As Integer) As Integer
		Return 0
	End Function
	Public Function GetSheetIndex() As Integer
		Return CurrentSheet.Index
	End Function
	Public Sub NoOpLargeSetting(ByVal PIVOT_XF As Integer, ByVal PIVOT_FONT As Integer, ByVal PIVOTCELLCOUNT As Integer, ByVal PrVTr As Integer, ByVal PrVTc As Integer, ByVal PivotInfoC As Integer, ByVal PIVOTCACHE As Integer, ByVal DCONCOUNT As Integer, ByVal XctCache As Integer, ByVal XCT As Integer, ByVal CrErr As Integer)
	End Sub
	''' <summary>
	''' The single number serves as both row and column, so the column with that 1-based number is
	''' targeted. For example, 3 reaches cell C3, and column C is hidden or shown.
	''' </summary>
	Public Sub SetColumnHidden(ByVal Row As Integer, ByVal sw As Boolean)
		If sw Then
			CurrentSheet.Cells(Row - 1, Row - 1).Columns.Hidden = True
		Else
			CurrentSheet.Cells(Row - 1, Row - 1).Columns.Hidden = False
		End If
	End Sub
	Public Function IsColumnHidden(ByVal Row As Integer) As Boolean
		Return CurrentSheet.Cells(Row - 1, Row - 1).Columns.Hidden
	End Function
	''' <summary>
	''' As in SetColumnHidden, the number serves as both row and column, and only the row matters
	''' here. 3 hides or shows row 3.
	''' </summary>
	Public Sub SetRowHidden(ByVal Row As Integer, ByVal sw As Boolean)
		If sw Then
			CurrentSheet.Cells(Row - 1, Row - 1).EntireRow.Hidden = True
		Else
			CurrentSheet.Cells(Row - 1, Row - 1).EntireRow.Hidden = False
		End If
	End Sub
	Public Function IsRowHidden(ByVal Row As Integer) As Boolean
		Return CurrentSheet.Cells(Row - 1, Row - 1).EntireRow.Hidden
	End Function
	Public Sub NoOpHiddenSetting(ByVal start_row As Integer, ByVal r As Boolean)
	End Sub
	''' <summary>
	''' Compares the 1-based sheet number, resolved through GetSheetByIndex, with the active sheet.
	''' </summary>
	Public Function IsSheetActive(ByVal sheet As Integer) As Boolean
		Return IIf((GetSheetByIndex(sheet).Index = CurrentSheet.Index), True, False)
	End Function
	Dim userData As Object
	Public Function GetUserData() As Object
		Return userData
	End Function
	Public Sub SetUserData(Val As Object)
		userData = Val
	End Sub
	Public Sub NoOpFlags(ByVal val1 As Boolean, ByVal selectSheets As Boolean)
	End Sub
	Public Sub NoOpReset()
	End Sub
	Public Function GetDefaultOptions() As ModeSelector
		Return Nothing
	End Function
	Public Sub SetDefaultOptions(ByVal tab As ModeSelector)

	End Sub
	Public Sub NoOpIntSetting(ByVal Val As Integer)

	End Sub
	Public Sub NoOpSixArgs(ByVal Row0 As Integer, ByVal Col0 As Integer, ByVal Col1 As Integer, ByVal Val0 As Integer, ByVal Val1 As Integer, ByVal ValueField As Integer)
	End Sub
	Public Sub NoOpFlagSetting(ByVal AllowCharts As Boolean)
	End Sub
	Public Sub NoOpTriple(ByVal SheetIndex As Integer, ByVal ColIndex As Integer, ByVal AutoFit As Boolean)
	End Sub
	''' <summary>
	''' Lock-free add. The loop takes a snapshot of the field, builds the combined delegate, and
	''' stores it only if the field still holds that snapshot. If another thread changed the field
	''' in between, CompareExchange returns the newer value and the loop retries from it. Combining
	''' with Nothing yields the handler alone.
	''' </summary>
	Public Sub AddChangeHandler(ByVal handler As CellChangedHandler)
		Dim current As CellChangedHandler = changeHandlers
		Dim previous As CellChangedHandler
		Do
			previous = current
			Dim combined As CellChangedHandler = CType([Delegate].Combine(previous, handler), CellChangedHandler)
			current = Threading.Interlocked.CompareExchange(changeHandlers, combined, previous)
		Loop While current IsNot previous
	End Sub
	''' <summary>
	''' Same retry loop with Delegate.Remove. Removing a handler that is not in the list leaves it
	''' as it is, and removing the last one sets the field to Nothing.
	''' </summary>
	Public Sub RemoveChangeHandler(ByVal handler As CellChangedHandler)
		Dim current As CellChangedHandler = changeHandlers
		Dim previous As CellChangedHandler
		Do
			previous = current
			Dim remaining As CellChangedHandler = CType([Delegate].Remove(previous, handler), CellChangedHandler)
			current = Threading.Interlocked.CompareExchange(changeHandlers, remaining, previous)
		Loop While current IsNot previous
	End Sub
	''' <summary>
	''' Same compare-and-swap pattern as AddChangeHandler, applied to actionHandlers.
	''' RemoveActionHandler mirrors RemoveChangeHandler.
	''' </summary>
	Public Sub AddActionHandler(ByVal handler As RowChangedHandler)
		Dim current As RowChangedHandler = actionHandlers
		Dim previous As RowChangedHandler
		Do
			previous = current
			Dim combined As RowChangedHandler = CType([Delegate].Combine(previous, handler), RowChangedHandler)
			current = Threading.Interlocked.CompareExchange(actionHandlers, combined, previous)
		Loop While current IsNot previous
	End Sub
	Public Sub RemoveActionHandler(ByVal handler As RowChangedHandler)
		Dim current As RowChangedHandler = actionHandlers
		Dim previous As RowChangedHandler
		Do
			previous = current
			Dim remaining As RowChangedHandler = CType([Delegate].Remove(previous, handler), RowChangedHandler)
			current = Threading.Interlocked.CompareExchange(actionHandlers, remaining, previous)
		Loop While current IsNot previous
	End Sub
	''' <summary>
	''' Same compare-and-swap pattern for changedHandlers. The Calculated, Printing and Saving pairs
	''' below repeat it for their own fields.
	''' </summary>
	Public Sub AddChanged(ByVal handler As EventHandler)
		Dim current As EventHandler = changedHandlers
		Dim previous As EventHandler
		Do
			previous = current
			Dim combined As EventHandler = CType([Delegate].Combine(previous, handler), EventHandler)
			current = Threading.Interlocked.CompareExchange(changedHandlers, combined, previous)
		Loop While current IsNot previous
	End Sub
	Public Sub RemoveChanged(ByVal handler As EventHandler)
		Dim current As EventHandler = changedHandlers
		Dim previous As EventHandler
		Do
			previous = current
			Dim remaining As EventHandler = CType([Delegate].Remove(previous, handler), EventHandler)
			current = Threading.Interlocked.CompareExchange(changedHandlers, remaining, previous)
		Loop While current IsNot previous
	End Sub
	Public Sub AddCalculated(ByVal handler As EventHandler)
		Dim current As EventHandler = calculatedHandlers
		Dim previous As EventHandler
		Do
			previous = current
			Dim combined As EventHandler = CType([Delegate].Combine(previous, handler), EventHandler)
			current = Threading.Interlocked.CompareExchange(calculatedHandlers, combined, previous)
		Loop While current IsNot previous
	End Sub
	Public Sub RemoveCalculated(ByVal handler As EventHandler)
		Dim current As EventHandler = calculatedHandlers
		Dim previous As EventHandler
		Do
			previous = current
			Dim remaining As EventHandler = CType([Delegate].Remove(previous, handler), EventHandler)
			current = Threading.Interlocked.CompareExchange(calculatedHandlers, remaining, previous)
		Loop While current IsNot previous
	End Sub
	Public Sub AddPrinting(ByVal handler As EventHandler)
		Dim current As EventHandler = printingHandlers
		Dim previous As EventHandler
		Do
			previous = current
			Dim combined As EventHandler = CType([Delegate].Combine(previous, handler), EventHandler)
			current = Threading.Interlocked.CompareExchange(printingHandlers, combined, previous)
		Loop While current IsNot previous
	End Sub
	Public Sub RemovePrinting(ByVal handler As EventHandler)
		Dim current As EventHandler = printingHandlers
		Dim previous As EventHandler
		Do
			previous = current
			Dim remaining As EventHandler = CType([Delegate].Remove(previous, handler), EventHandler)
			current = Threading.Interlocked.CompareExchange(printingHandlers, remaining, previous)
		Loop While current IsNot previous
	End Sub
	Public Sub AddSaving(ByVal handler As EventHandler)
		Dim current As EventHandler = savingHandlers
		Dim previous As EventHandler
		Do
			previous = current
			Dim combined As EventHandler = CType([Delegate].Combine(previous, handler), EventHandler)
			current = Threading.Interlocked.CompareExchange(savingHandlers, combined, previous)
		Loop While current IsNot previous
	End Sub
	Public Sub RemoveSaving(ByVal handler As EventHandler)
		Dim current As EventHandler = savingHandlers
		Dim previous As EventHandler
		Do
			previous = current
			Dim remaining As EventHandler = CType([Delegate].Remove(previous, handler), EventHandler)
			current = Threading.Interlocked.CompareExchange(savingHandlers, remaining, previous)
		Loop While current IsNot previous
	End Sub
	' The members below are the names the forms call this view by. Rows, columns and sheet
	' numbers are 1-based, as in the methods above; the formatting calls act on SelectedRange.
	Public Sub SetCell(ByVal Row As Integer, ByVal Col As Integer, ByVal Value As Object)
		CurrentSheet.Cells(Row - 1, Col - 1).Value = Value
	End Sub
	''' <summary>
	''' With four coordinates it selects the block on screen, through SelectBlock, instead of
	''' writing a value.
	''' </summary>
	Public Sub SetCell(ByVal StartRow As Integer, ByVal StartColumn As Integer, ByVal EndRow As Integer, ByVal EndColumn As Integer)
		SelectBlock(StartRow, StartColumn, EndRow, EndColumn)
	End Sub
	Public Sub putdata(ByVal StartRow As Integer, ByVal StartColumn As Integer, ByVal EndRow As Integer, ByVal EndColumn As Integer)
		SelectBlock(StartRow, StartColumn, EndRow, EndColumn)
	End Sub
	''' <summary>
	''' Replaces the active workbook with a new blank one from Factory.
	''' </summary>
	Public Sub OpenWorkbook()
		MyBase.ActiveWorkbook = Factory.GetWorkbook()
	End Sub
	''' <summary>
	''' Setting the property calls Select on the sheet, which makes it the active sheet.
	''' </summary>
	Public Shadows Property ActiveSheet() As ISheet
		Get
			Return MyBase.ActiveSheet
		End Get
		Set(ByVal Value As ISheet)
			Value.Select()
		End Set
	End Property
	''' <summary>
	''' Returns the cell's formatted display Text, while GetCellValue returns the raw Value. For
	''' example, 0.5 formatted as a percentage reads as "50%" here and as 0.5 there.
	''' </summary>
	Public Function GetCell(ByVal Row As Integer, ByVal Col As Integer) As String
		Return CurrentSheet.Cells(Row - 1, Col - 1).Text
	End Function
	Public Sub SetCellValue(ByVal Row As Integer, ByVal Col As Integer, ByVal Value As Object)
		SetCell(Row, Col, Value)
	End Sub
	Public Function GetCellValue(ByVal Row As Integer, ByVal Col As Integer) As Object
		Return CurrentSheet.Cells(Row - 1, Col - 1).Value
	End Function
	Public Sub SetValue(ByVal Row As Integer, ByVal Col As Integer, ByVal Value As Object)
		SetCell(Row, Col, Value)
	End Sub
	Public Function GetValue(ByVal Row As Integer, ByVal Col As Integer) As Object
		Return GetCellValue(Row, Col)
	End Function
	Public Sub putdata(ByVal Row As Integer, ByVal Col As Integer, ByVal Value As Object)
		SetCell(Row, Col, Value)
	End Sub
	Public Sub WriteText(ByVal Row As Integer, ByVal Col As Integer, ByVal Value As Object)
		SetCell(Row, Col, Value)
	End Sub
	Public Sub WriteLabel(ByVal Row As Integer, ByVal Col As Integer, ByVal Value As Object)
		SetCell(Row, Col, Value)
	End Sub
	Public Function cell_text(ByVal Row As Integer, ByVal Col As Integer) As String
		Return GetCell(Row, Col)
	End Function
	Public Function Cell_value_F(ByVal Row As Integer, ByVal Col As Integer) As String
		Return GetCell(Row, Col)
	End Function
	Public Function eob(ByVal Row As Integer, ByVal Col As Integer) As String
		Return GetCell(Row, Col)
	End Function
	Public Sub eeo(ByVal Row As Integer, ByVal Col As Integer, ByVal Value As String)
		SetCell(Row, Col, Value)
	End Sub
	''' <summary>
	''' With four coordinates it only sets SelectedRange, without the on-screen Select that the
	''' four-argument SetCell and putdata perform.
	''' </summary>
	Public Sub eeo(ByVal StartRow As Integer, ByVal StartColumn As Integer, ByVal EndRow As Integer, ByVal EndColumn As Integer)
		SelectRange(StartRow, StartColumn, EndRow, EndColumn)
	End Sub
	Public Sub SetNumberFormat(ByVal Row As Integer, ByVal Col As Integer, ByVal Format As String)
		CurrentSheet.Cells(Row - 1, Col - 1).NumberFormat = Format
	End Sub
	Public Function TextAt(ByVal Address As String) As String
		Return CurrentSheet.Cells(Address).Text
	End Function
	Public ReadOnly Property ActiveCellAddress() As String
		Get
			Return ActiveCell.Address
		End Get
	End Property
	''' <summary>
	''' Adds 1 to ActiveCell's 0-based row so that the result matches the 1-based numbering used by
	''' the setters. ActiveColumn does the same for columns.
	''' </summary>
	Public Function ActiveRow() As Integer
		Return ActiveCell.Row + 1
	End Function
	Public Function ActiveColumn() As Integer
		Return ActiveCell.Column + 1
	End Function
	Public ReadOnly Property SelectedRow() As Integer
		Get
			Return ActiveRow()
		End Get
	End Property
	Public Sub SelectCell(ByVal Row As Integer, ByVal Col As Integer)
		CurrentSheet.Cells(Row - 1, Col - 1).Select()
	End Sub
	''' <summary>
	''' Sets SelectedRange first, then selects it on screen, so the view and the stored range match.
	''' </summary>
	Public Sub SelectBlock(ByVal StartRow As Integer, ByVal StartColumn As Integer, ByVal EndRow As Integer, ByVal EndColumn As Integer)
		SelectRange(StartRow, StartColumn, EndRow, EndColumn)
		SelectedRange.Select()
	End Sub
	Public Sub FormatRows(ByVal StartRow As Integer, ByVal StartColumn As Integer, ByVal EndRow As Integer, ByVal EndColumn As Integer)
		SelectRange(StartRow, StartColumn, EndRow, EndColumn)
	End Sub
	Public Sub SetRangeStyle(ByVal StartRow As Integer, ByVal StartColumn As Integer, ByVal EndRow As Integer, ByVal EndColumn As Integer, ByVal action As ColumnAnchor)
		SelectRange(StartRow, StartColumn, EndRow, EndColumn)
	End Sub
	''' <summary>
	''' Takes the column before the row in each pair, and swaps them when passing to SelectRange.
	''' FormatRange(2, 5, 4, 9) selects rows 5 to 9 and columns 2 to 4.
	''' </summary>
	Public Sub FormatRange(ByVal StartColumn As Integer, ByVal StartRow As Integer, ByVal EndColumn As Integer, ByVal EndRow As Integer, ByVal action As Integer)
		SelectRange(StartRow, StartColumn, EndRow, EndColumn)
	End Sub
	Public Sub ClearSelection()
		SelectedRange.Clear()
	End Sub
	Public Sub ClearRange(ByVal DataType As RangeClearOptions)
		SelectedRange.Clear()
	End Sub
	Public Sub ClearGrid()
		ClearAllCells(RangeClearOptions.All)
	End Sub
	''' <summary>
	''' Deletes Count whole rows starting at the 1-based Row. Row 3 with Count 2 becomes Cells(2, 0,
	''' 3, 0), which deletes rows 3 and 4.
	''' </summary>
	Public Sub DeleteCells(ByVal Row As Integer, ByVal Count As Integer)
		CurrentSheet.Cells(Row - 1, 0, Row + Count - 2, 0).EntireRow.Delete()
	End Sub
	''' <summary>
	''' Only lowers or raises the logical row limit. No cells are deleted.
	''' </summary>
	Public Sub DeleteRowsFrom(ByVal Row As Integer)
		RowLimit(Row)
	End Sub
	Public Sub PasteFormulas()
		PasteSelection()
	End Sub

	Public Function RowCount() As Integer
		Return RowLimit()
	End Function
	Public Function GetRowCount() As Integer
		Return RowLimit()
	End Function
	Public Sub SetRowCount(ByVal Rows As Integer)
		RowLimit(Rows)
	End Sub
	Public Function ColumnCount() As Integer
		Return ColumnLimit
	End Function
	Public Function ena() As Integer
		Return ColumnLimit
	End Function
	Public Sub SetColumnCount(ByVal Cols As Integer)
		ColumnLimit = Cols
	End Sub
	''' <summary>
	''' UsedRange.Row is 0-based, so adding RowCount gives the 1-based number of the last used row.
	''' A used range of B2:D5 has Row 1 and RowCount 4, giving 5. LastColumn works the same way for
	''' columns.
	''' </summary>
	Public Function LastRow() As Integer
		Return CurrentSheet.UsedRange.Row + CurrentSheet.UsedRange.RowCount
	End Function
	Public Function LastColumn() As Integer
		Return CurrentSheet.UsedRange.Column + CurrentSheet.UsedRange.ColumnCount
	End Function
	Public Function LastUsedRow() As Integer
		Return LastRow()
	End Function
	Public Function LastUsedColumn() As Integer
		Return LastColumn()
	End Function
	Public Function ColumnWidth(ByVal Col As Integer) As Integer
		Return GetColumnWidth(Col)
	End Function
	Public Sub set_column_width(ByVal Col As Integer, ByVal Cwidth As Integer)
		SetColumnWidth(Col, Cwidth)
	End Sub
	''' <summary>
	''' Multiplies the sheet width by 221 so that it matches the scale SetColumnWidth takes. A width
	''' of 15 reads as 3315.
	''' </summary>
	Public Function een(ByVal Col As Integer) As Integer
		Return GetColumnWidth(Col) * 221
	End Function
	Public Sub een(ByVal Col As Integer, ByVal Cwidth As Integer)
		SetColumnWidth(Col, Cwidth)
	End Sub
	''' <summary>
	''' Sets each column from Col1 to Col2 in turn, with the same scaled width. lock is not read,
	''' and Col1 greater than Col2 changes nothing.
	''' </summary>
	Public Sub een(ByVal Col1 As Integer, ByVal Col2 As Integer, ByVal Cwidth As Integer, ByVal lock As Boolean)
		For Col As Integer = Col1 To Col2
			SetColumnWidth(Col, Cwidth)
		Next
	End Sub
	Public Sub een(ByVal Horizontal As HAlign, ByVal Wrap As Boolean, ByVal Vertical As VAlign, ByVal Indent As Integer)
		SetAlignment(Horizontal, Wrap, Vertical, Indent)
	End Sub
	''' <summary>
	''' Auto-fits every column of the used range. Cwidth is not read.
	''' </summary>
	Public Sub FitColumns(ByVal Cwidth As Integer)
		CurrentSheet.UsedRange.Columns.AutoFit()
	End Sub
	Public Sub SetDisplayWidth(ByVal val As Integer)
		Width = val
	End Sub

	' Sheets: the count, the 1-based number of the active one, and selection by number.
	Public Property SheetCount() As Integer
		Get
			Return MyBase.ActiveWorkbook.Worksheets.Count
		End Get
		Set(ByVal Value As Integer)
			' Adds worksheets until the count reaches Value and never removes any. With 2 sheets,
			' setting 4 adds two. Setting a smaller number changes nothing.
			While MyBase.ActiveWorkbook.Worksheets.Count < Value
				MyBase.ActiveWorkbook.Worksheets.Add()
			End While
		End Set
	End Property
	Public Property nbr_of_shts() As Integer
		Get
			Return SheetCount
		End Get
		Set(ByVal Value As Integer)
			SheetCount = Value
		End Set
	End Property
	Public Property eea() As Integer
		Get
			Return SheetCount
		End Get
		Set(ByVal Value As Integer)
			SheetCount = Value
		End Set
	End Property
	''' <summary>
	''' The 0-based index of the last worksheet. Setting it asks SheetCount for one more sheet than
	''' the value.
	''' </summary>
	Public Property LastSheetIndex() As Integer
		Get
			Return SheetCount - 1
		End Get
		Set(ByVal Value As Integer)
			SheetCount = Value + 1
		End Set
	End Property
	''' <summary>
	''' Reads as 1-based by adding 1 to the 0-based Index. Writes go through ActiveSheetIndex, so
	''' writing 0 selects the first sheet and a number past the end adds a sheet.
	''' </summary>
	Public Property SheetIndex() As Integer
		Get
			Return CurrentSheet.Index + 1
		End Get
		Set(ByVal Value As Integer)
			ActiveSheetIndex = Value
		End Set
	End Property
	Public Property ActiveSheetNumber() As Integer
		Get
			Return SheetIndex
		End Get
		Set(ByVal Value As Integer)
			SheetIndex = Value
		End Set
	End Property
	Public Property ActiveSheetNo() As Integer
		Get
			Return SheetIndex
		End Get
		Set(ByVal Value As Integer)
			SheetIndex = Value
		End Set
	End Property
	Public Function SheetNumber(ByVal Index As Integer) As Integer
		Return Index
	End Function
	Public Sub SelectSheet(ByVal Index As Integer, ByVal Active As Boolean)
		SheetIndex = Index
	End Sub
	''' <summary>
	''' Switches sheets only when Selected is True. False leaves the active sheet as it is.
	''' </summary>
	Public Sub SetSheetSelected(ByVal Index As Integer, ByVal Selected As Boolean)
		If Selected Then SheetIndex = Index
	End Sub
	Public Function GetSheet(ByVal Index As Integer) As ISheet
		Return GetSheetByIndex(Index)
	End Function
	Public Function CurrentWorkbook() As IWorkbook
		Return MyBase.ActiveWorkbook
	End Function
	Public Sub eep(ByVal Index As Integer, ByVal Name As String)
		GetSheetByIndex(Index).Name = Name
	End Sub
	''' <summary>
	''' Worksheets(Index) uses SpreadsheetGear's 0-based index, while eep goes through the 1-based
	''' GetSheetByIndex. So RenameSheet(1, ...) renames the second sheet, and eep(1, ...) renames
	''' the first.
	''' </summary>
	Public Sub RenameSheet(ByVal Index As Integer, ByVal Name As String)
		MyBase.ActiveWorkbook.Worksheets(Index).Name = Name
	End Sub
	Public Sub ren_sheet(ByVal Index As Integer, ByVal Name As String)
		RenameSheet(Index, Name)
	End Sub
	''' <summary>
	''' Deletes the active sheet, because DeleteSheet ignores Index.
	''' </summary>
	Public Sub CloseSheet(ByVal Index As Integer, ByVal val As Integer)
		DeleteSheet(Index, val)
	End Sub
	Public Sub SetSheetMode(ByVal Index As Integer, ByVal Mode As Integer)
	End Sub
	Public Property ShowTabs() As Boolean
		Get
			Return MyBase.ActiveWorkbook.WindowInfo.DisplayWorkbookTabs
		End Get
		Set(ByVal Value As Boolean)
			MyBase.ActiveWorkbook.WindowInfo.DisplayWorkbookTabs = Value
		End Set
	End Property

	' Formatting of the selection.
	Public Sub SetAlignment(ByVal Horizontal As HAlign, ByVal Wrap As Boolean, ByVal Vertical As VAlign, ByVal Indent As Integer)
		' Indent is not read. Wrapping and both alignments are written to the whole SelectedRange.
		SelectedRange.HorizontalAlignment = Horizontal
		SelectedRange.WrapText = Wrap
		SelectedRange.VerticalAlignment = Vertical
	End Sub
	Public Sub SetWrapText(ByVal Wrap As Boolean)
		SelectedRange.WrapText = Wrap
	End Sub
	Public Sub SetBold(ByVal Bold As Boolean)
		SetFontBold(Bold)
	End Sub
	Public Sub ApplyRowStyle(ByVal Size As Integer)
		SetFontSize(Size)
	End Sub
	Public Sub ApplyFormatting(ByVal Size As Integer)
		SetFontSize(Size)
	End Sub
	Public Property SelectionText() As String
		Get
			Return NumberFormat
		End Get
		Set(ByVal Value As String)
			NumberFormat = Value
		End Set
	End Property
	Public Property egb() As String
		Get
			Return NumberFormat
		End Get
		Set(ByVal Value As String)
			NumberFormat = Value
		End Set
	End Property
	''' <summary>
	''' Only the red, green and blue parts are used, and the alpha of BackColor is dropped.
	''' </summary>
	Public Sub SetBackColor(ByVal BackColor As System.Drawing.Color)
		SelectedRange.Interior.Color = SpreadsheetGear.Color.FromArgb(BackColor.R, BackColor.G, BackColor.B)
	End Sub
	''' <summary>
	''' Only BackColor is applied. Pattern and ForeColor are not read.
	''' </summary>
	Public Sub SetPattern(ByVal Pattern As Integer, ByVal ForeColor As System.Drawing.Color, ByVal BackColor As System.Drawing.Color)
		SetBackColor(BackColor)
	End Sub
	''' <summary>
	''' Puts continuous lines on all borders of the block, and -1 coordinates are expanded by
	''' GetRange. action is not read. DrawLine forwards here.
	''' </summary>
	Public Sub SetBorder(ByVal StartRow As Integer, ByVal StartColumn As Integer, ByVal EndRow As Integer, ByVal EndColumn As Integer, ByVal action As ColumnAnchor)
		GetRange(StartRow, StartColumn, EndRow, EndColumn).Borders.LineStyle = LineStyle.Continuous
	End Sub
	Public Sub DrawLine(ByVal StartRow As Integer, ByVal StartColumn As Integer, ByVal EndRow As Integer, ByVal EndColumn As Integer, ByVal action As ColumnAnchor)
		SetBorder(StartRow, StartColumn, EndRow, EndColumn, action)
	End Sub
	''' <summary>
	''' When both row arguments are -1, the whole columns of the range are hidden; otherwise the
	''' whole rows are. HideRange(-1, 4, -1, 6) hides columns D to F, and HideRange(5, -1, 8, -1)
	''' hides rows 5 to 8.
	''' </summary>
	Public Sub HideRange(ByVal StartRow As Integer, ByVal StartColumn As Integer, ByVal EndRow As Integer, ByVal EndColumn As Integer)
		If StartRow = -1 And EndRow = -1 Then
			GetRange(StartRow, StartColumn, EndRow, EndColumn).EntireColumn.Hidden = True
		Else
			GetRange(StartRow, StartColumn, EndRow, EndColumn).EntireRow.Hidden = True
		End If
	End Sub

	' Page setup of the active sheet. Margins are given in inches.
	Public Sub FitToPages(ByVal Scale As Integer, ByVal Fit As Boolean, ByVal Wide As Integer, ByVal Tall As Integer)
		' Takes Wide before Tall, the opposite order from SetFitToPages. Scale is not read.
		' FormatSelection and the four-argument VLine forward here.
		CurrentPageSetup.FitToPages = Fit
		CurrentPageSetup.FitToPagesWide = Wide
		CurrentPageSetup.FitToPagesTall = Tall
	End Sub
	Public Sub FormatSelection(ByVal Scale As Integer, ByVal Fit As Boolean, ByVal Wide As Integer, ByVal Tall As Integer)
		FitToPages(Scale, Fit, Wide, Tall)
	End Sub
	Public Sub VLine(ByVal Scale As Integer, ByVal Fit As Boolean, ByVal Wide As Integer, ByVal Tall As Integer)
		FitToPages(Scale, Fit, Wide, Tall)
	End Sub
	Public Sub VLine(ByVal Gridlines As Boolean)
		CurrentPageSetup.PrintGridlines = Gridlines
	End Sub
	Public Sub SetFitToPage(ByVal Fit As Boolean)
		CurrentPageSetup.FitToPages = Fit
	End Sub
	Public Property PrintHeadings() As Boolean
		Get
			Return CurrentPageSetup.PrintHeadings
		End Get
		Set(ByVal Value As Boolean)
			CurrentPageSetup.PrintHeadings = Value
		End Set
	End Property
	Public Property PrintLandscape() As Boolean
		Get
			Return CurrentPageSetup.Orientation = PageOrientation.Landscape
		End Get
		Set(ByVal Value As Boolean)
			CurrentPageSetup.Orientation = IIf(Value, PageOrientation.Landscape, PageOrientation.Portrait)
		End Set
	End Property
	Public Property PrintHeader() As String
		Get
			Return CurrentPageSetup.CenterHeader
		End Get
		Set(ByVal Value As String)
			CurrentPageSetup.CenterHeader = Value
		End Set
	End Property
	Public Property PrintFooter() As String
		Get
			Return CurrentPageSetup.CenterFooter
		End Get
		Set(ByVal Value As String)
			CurrentPageSetup.CenterFooter = Value
		End Set
	End Property
	Public Property LeftHeader() As String
		Get
			Return CurrentPageSetup.CenterHeader
		End Get
		Set(ByVal Value As String)
			CurrentPageSetup.CenterHeader = Value
		End Set
	End Property
	Public Property LeftFooter() As String
		Get
			Return CurrentPageSetup.LeftFooter
		End Get
		Set(ByVal Value As String)
			CurrentPageSetup.LeftFooter = Value
		End Set
	End Property
	Public Sub SetRightHeader(ByVal Value As String)
		CurrentPageSetup.CenterHeader = Value
	End Sub
	Public Property CenterVertically() As Boolean
	Public Property TitleRowStart() As Integer
	''' <summary>
	''' Setting the property stores the value and makes that single row the print title row.
	''' </summary>
	Public Property TitleRowEnd() As Integer
		Get
			Return titleRowEndValue
		End Get
		Set(ByVal Value As Integer)
			titleRowEndValue = Value
			SetPrintTitleRows(Value)
		End Set
	End Property
	Private titleRowEndValue As Integer
	Public Sub SetLeftMargin(ByVal Inches As Double)
		CurrentPageSetup.LeftMargin = ToPoints(Inches)
	End Sub
	Public Sub SetRightMargin(ByVal Inches As Double)
		CurrentPageSetup.RightMargin = ToPoints(Inches)
	End Sub
	Public Sub SetFooterMargin(ByVal Inches As Double)
		CurrentPageSetup.FooterMargin = ToPoints(Inches)
	End Sub
	''' <summary>
	''' Exchanged in inches: 0.5 is stored as 36 points, and 36 points reads as 0.5.
	''' </summary>
	Public Property BottomMargin() As Double
		Get
			Return CurrentPageSetup.BottomMargin / 72
		End Get
		Set(ByVal Value As Double)
			CurrentPageSetup.BottomMargin = ToPoints(Value)
		End Set
	End Property
	Public Property HeaderMargin() As Double
	Public Sub SetPrintArea(ByVal Area As String)
		PrintArea(Area)
	End Sub
	''' <summary>
	''' Sets gridline and heading printing for the active sheet in one call.
	''' </summary>
	Public Sub SetPrintOptions(ByVal Gridlines As Boolean, ByVal Headings As Boolean)
		CurrentPageSetup.PrintGridlines = Gridlines
		CurrentPageSetup.PrintHeadings = Headings
	End Sub
	Public Sub SetPrintQuality(ByVal val As Integer)
	End Sub
	Public Property TitleText() As String
		Get
			Return SheetTitle()
		End Get
		Set(ByVal Value As String)
			SheetTitle(Value)
		End Set
	End Property

	' Workbook files, refresh and recalculation.
	Public Sub SaveWorkbook()
		MyBase.ActiveWorkbook.Save()
	End Sub
	Public Sub OpenFile(ByVal FileName As String, ByVal OpenOption As Integer)
		MyBase.ActiveWorkbook = Factory.GetWorkbook(FileName)
	End Sub
	''' <summary>
	''' Loads the workbook again from its FullName and replaces the active one. Edits that were not
	''' saved do not appear in the reloaded workbook.
	''' </summary>
	Public Sub ReloadWorkbook()
		MyBase.ActiveWorkbook = Factory.GetWorkbook(MyBase.ActiveWorkbook.FullName)
	End Sub
	Public Sub Unlock(ByVal FileName As String, ByVal val As Object)
		OpenFile(FileName, 0)
	End Sub
	''' <summary>
	''' Repaints the control through Refresh, and the argument is not read. RefreshSheet,
	''' RefreshView and RefreshRange do the same.
	''' </summary>
	Public Sub Recalculate(Optional ByVal val As Boolean = True)
		Refresh()
	End Sub
	Public Sub RefreshSheet(Optional ByVal val As Boolean = True)
		Refresh()
	End Sub
	Public Sub RefreshView()
		Refresh()
	End Sub
	Public Sub RefreshRange(ByVal StartRow As Integer, ByVal StartColumn As Integer, ByVal EndRow As Integer, ByVal EndColumn As Integer, ByVal val As Boolean)
		Refresh()
	End Sub
	''' <summary>
	''' Blocks the calling thread for the given number of milliseconds. On the UI thread the view
	''' does not repaint during that time.
	''' </summary>
	Public Sub Pause(ByVal Milliseconds As Integer)
		Threading.Thread.Sleep(Milliseconds)
	End Sub

	' Settings the forms keep on the view; the view itself does not act on them.
	Public Property IsRefreshing() As Boolean
	Public Property IsStarting() As Boolean
	Public Property IsReady() As Boolean
	Public Property NeedsRefresh() As Boolean
	Public Property ActionHours() As Boolean
	Public Property HoursToSeconds() As Boolean
	Public Property FG_print() As Boolean
	Public Property FG_header() As Boolean
	Public Property SelectionMode() As Integer
	Public Property ViewMode() As Integer
	Public Property CurrentStep() As Integer
	Public Property egc() As Integer
	Public Property efo() As Integer
	Public Property egd() As Boolean
	Public Property efy() As Boolean
	Public Property efp() As Boolean
	''' <summary>
	''' Stores the enum value in the Integer ViewMode property.
	''' </summary>
	Public Sub SetViewMode(ByVal Mode As ViewMode)
		Me.ViewMode = Mode
	End Sub
	Public Sub GoToStep(ByVal StepNumber As Integer, ByVal val As Integer)
		CurrentStep = StepNumber
	End Sub
	Public Sub SetUpdating(ByVal val As Boolean)
	End Sub
	Public Sub UpdateToolbar(ByVal val As Boolean)
	End Sub
	Public Sub EnableRecalc(ByVal val As Boolean)
	End Sub
	Public Sub enable_sheet_changed(ByVal val As Boolean)
	End Sub
	Public Sub Clear_Condition_AF(ByVal val As Boolean)
	End Sub
	Public Sub CommitEdit(ByVal val As Integer)
	End Sub
	Public Sub ApplyEdits()
	End Sub
	Public Sub LoadStatus(ByVal FileName As String, ByVal val As Object)
	End Sub
	Public Sub OpenFormat(ByVal Area As Object, ByVal FileNumber As Integer)
	End Sub
	Public Sub SetSortDescending(ByVal val As Boolean)
	End Sub
	Public Sub SetSortOrderChanged(ByVal val As Boolean)
	End Sub
	Public Sub SetCheckColumn(ByVal Col As Integer)
	End Sub
	Public Sub SetCommandColumn(ByVal Col As Integer)
	End Sub
	Public Sub SetTypeColumn(ByVal Col As Integer)
	End Sub
	Public Sub SetDescriptionColumn(ByVal Col As Integer)
	End Sub
	Public Sub efd(ByVal val As Boolean)
	End Sub
	Public Sub efe(ByVal val As Integer)
	End Sub
	Public Sub eey(ByVal val As Integer)
	End Sub
	Public Sub [end](ByVal val As Integer)
	End Sub
End Class
