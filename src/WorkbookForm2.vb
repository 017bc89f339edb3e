' Builds, edits, saves and prints a SpreadsheetGear grid inside an MDI child form, using data held
' in ReportBuilder. The constructor calls the load routine directly. That routine either reopens a
' workbook saved under ReportBuilder.BasePath or seeds column 2 from ReportBuilder.Multipliers,
' then writes headings and input lines, and for category 2 rebuilds per-worksheet columns through
' ReportBuilder.RateMatrix. Many handlers act on a shared default instance, which GetInstance
' returns and SetInstance(Nothing) clears after each Close. The export handler saves the workbook
' and toggles MainForm4's report buttons; the format handler computes a print area and page setup,
' then calls PrintWorkBook. Handlers that trap errors with On Error set ConfigFileLoader.ErrorFlag
' to 1.
Imports SpreadsheetGear

Partial Public NotInheritable Class WorkbookForm2

#Region "Instance Variables"
    ' Declare a new ControlLayoutRecorder object to help resize the form
    Private sizer As ControlLayoutRecorder = New ControlLayoutRecorder()
    Private m_Disposed As Boolean = False

#End Region

#Region "Initialization"

#Region "Construction"
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        MdiParent = AppHost.GetInstance()

        ' A new form becomes the shared default only when no live default exists and either
        ' GetInstance is building it or this form's type declares the assembly entry point. Any
        ' other construction leaves the existing default in place.
        If m_DefaultInstance Is Nothing OrElse m_DefaultInstance.IsDisposed Then
            If m_InitializingInstance Then
                m_DefaultInstance = Me
            Else
                ' The Try discards any failure of the entry-point check, for example when
                ' EntryPoint is Nothing because the executing assembly has none, and the default
                ' is left unchanged.
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType() Then
                        m_DefaultInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        ' The load routine runs from the constructor rather than from a Load event, so every
        ' construction outside the designer fills the sheet. If this form is built directly while
        ' another live default exists, the GetInstance calls inside the load routine act on that
        ' other form.
        If Not (Me.DesignMode) Then
            Me.WorkbookForm2_Load(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Shared form returned by GetInstance. When it is Nothing or disposed, the next GetInstance
    ''' constructs and loads a new form.
    ''' </summary>
    Private Shared m_DefaultInstance As WorkbookForm2
    ''' <summary>
    ''' True only while GetInstance runs New, so the constructor knows to adopt the form under
    ''' construction as the default.
    ''' </summary>
    Private Shared m_InitializingInstance As Boolean
#End Region

#Region "Singleton"

    Public Shared Function GetInstance() As WorkbookForm2
        If m_DefaultInstance Is Nothing OrElse m_DefaultInstance.IsDisposed Then
            m_InitializingInstance = True
            m_DefaultInstance = New WorkbookForm2
            m_InitializingInstance = False
        End If
        Return m_DefaultInstance
    End Function

    ''' <summary>
    ''' Replaces the default outright. Passing Nothing, as the close paths do, makes the next
    ''' GetInstance build and load a fresh form.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal Instance As WorkbookForm2)
        m_DefaultInstance = Instance
    End Sub

#End Region


#End Region

    ''' <summary>
    ''' Handles the export button. It sums the grid and asks before closing when the sum is zero.
    ''' Otherwise it backs up and saves the workbook, then shows or hides MainForm4's six report
    ''' buttons depending on which files exist.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click

        Dim priorFileExists As Integer = 0
        Dim savedWorkbookPath As String = String.Empty
        Dim GrandTotal As Double = 0
        Dim idxC As Integer = 0
        Dim idxR As Integer = 0

        ' Any runtime error jumps to ErrorHandler, which only sets ConfigFileLoader.ErrorFlag to 1
        ' and leaves the form open.
        On Error GoTo ErrorHandler

        ' Column 1 holds the part names written by the load routine, so the sum starts at column
        ' 2. Because only the total is tested, cells of 10.5 and -10.5 add to 0 and still raise
        ' the prompt.
        For idxR = 1 To GetInstance().SheetView.RowLimit
            For idxC = 2 To GetInstance().SheetView.ColumnLimit
                GrandTotal = GrandTotal + SheetView(idxR, idxC)
            Next
        Next

        If GrandTotal = 0 Then
            ConfigFileLoader.ErrorMessage = "MISSING DATA, DO YOU WANT TO CLOSE WITHOUT SAVING?"
            ' The default button is No. Answering Yes closes the window without saving. No
            ' continues with the save below.
            If MessageBox.Show(ConfigFileLoader.ErrorMessage, "CLOSE", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                Me.Close()
                SetInstance(Nothing)
                Exit Sub
            End If
        End If

        ' This same path expression is used by the load routine and the Save menu, so the file
        ' saved here is what the next load reopens.
        savedWorkbookPath = ReportBuilder.BasePath & StringTable.drh(1771174314)

        ' An existing saved workbook is first copied to a second name, so the previous save
        ' survives the overwrite below.
        If ReportBuilder.FileOrDirectoryExists(savedWorkbookPath) Then
            FileCopy(savedWorkbookPath, ReportBuilder.BasePath & StringTable.drh(1771100306))
        End If

        Dim sheets As IWorksheets = SheetView.ActiveWorkbook.Worksheets
        Dim windowInfo As IWorksheetWindowInfo = SheetView.ActiveWorksheetWindowInfo

        SheetView.SetPrintReady(False)

        ' Cells takes zero-based indexes, hence the -1 on the used-range counts. The whole used
        ' range of the first worksheet is bottom-aligned, then selected so the font name and size
        ' apply to it.
        SheetView.ActiveWorksheet.Cells(0, 0, sheets(0).UsedRange.RowCount() - 1, (sheets(0).UsedRange.ColumnCount() - 1)).VerticalAlignment = VAlign.Bottom
        SheetView.SelectRange(1, 1, sheets(0).UsedRange.RowCount(), sheets(0).UsedRange.ColumnCount())
        SheetView.SetFontName("Arial")
        SheetView.SetFontSize(12)
        ' Saving comes after the formatting steps, so the written file carries the Arial 12 and
        ' bottom alignment.
        SheetView.SaveWorkbookAs(savedWorkbookPath, ReportBuilder.ceg)

        Dim oldstring As String = ReportBuilder.brf & StringTable.drh(1771100413)

        ' priorFileExists becomes 1 when either of two other files under BasePath exists. Or
        ' evaluates both checks.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.drh(1771174335)) Or ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.drh(1771174287)) Then
            priorFileExists = 1
        End If

        ' The six report buttons are shown only when the save left a file on disk and a prior file
        ' was found; otherwise all six are hidden.
        If ReportBuilder.FileOrDirectoryExists(savedWorkbookPath) And priorFileExists = 1 Then
            MainForm4.GetInstance().ReportButton1.Visible = True
            MainForm4.GetInstance().ReportButton2.Visible = True
            MainForm4.GetInstance().ReportButton3.Visible = True
            MainForm4.GetInstance().ReportButton4.Visible = True
            MainForm4.GetInstance().ReportButton5.Visible = True
            MainForm4.GetInstance().ReportButton6.Visible = True
        Else
            MainForm4.GetInstance().ReportButton1.Visible = False
            MainForm4.GetInstance().ReportButton2.Visible = False
            MainForm4.GetInstance().ReportButton3.Visible = False
            MainForm4.GetInstance().ReportButton4.Visible = False
            MainForm4.GetInstance().ReportButton5.Visible = False
            MainForm4.GetInstance().ReportButton6.Visible = False
        End If

        ' Closing, clearing the default instance and refreshing the host's menus happen only after
        ' a successful export. An error skips all three.
        Me.Close()
        SetInstance(Nothing)
        AppHost.GetInstance().RefreshMenus()
        Exit Sub
ErrorHandler:
        ConfigFileLoader.ErrorFlag = 1

    End Sub

    ''' <summary>
    ''' Closes without saving. Because the shared instance is cleared, the next GetInstance rebuilds
    ''' the sheet from the saved file or from the multipliers.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
        SetInstance(Nothing)
    End Sub

    ''' <summary>
    ''' Handles the format button. It works out how many columns and rows hold report data, sets
    ''' margins, scale, footer, orientation and paper size, selects that range as the printable
    ''' area, then prints through PrintWorkBook.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatButton.Click
        Dim Row, Col, printColumns As Integer
        Dim lastDataRow As Integer = 0
        Dim itemIndex As Integer
        Dim printRows As Integer = 0
        Dim nonBlankItems As Integer
        Dim lastHeaderColumn As Integer = 0
        Dim dateRowOffset As Integer = 0
        Dim ErrNum As Integer
        Dim ErrFlag As Boolean
        Dim ps As IPageSetup

        Row = 0
        printColumns = 0
        Col = 0
        itemIndex = 0
        nonBlankItems = 0

        On Error GoTo ErrorHandler
        nonBlankItems = 0
        ' In category 2 the load routine gives each non-blank item its own column after column 1.
        ' That is why this count plus one becomes the printed width below.
        For itemIndex = 1 To ReportBuilder.ItemCount
            If Len(Trim(ReportBuilder.ItemTexts(itemIndex))) > 0 Then
                nonBlankItems = nonBlankItems + 1
            End If
        Next

        ' When row 3, column 1 contains DATE in any case, the header rows are treated as one row
        ' lower, so the scan below reads rows 4 and 5 instead of 3 and 4.
        If InStr(1, UCase(SheetView.GetCellValueText(3, 1)), "DATE") > 0 Then
            dateRowOffset = 1
        End If

        ' printColumns holds the number of columns to print and printRows the number of rows.
        If ReportBuilder.Category = 2 Then
            printColumns = 1 + nonBlankItems
        Else
            ' For other categories, a sheet narrower than 10 columns prints all of them; a wider
            ' one starts at 6 and may widen below. Example: ColumnLimit 8 gives 8, and ColumnLimit
            ' 12 gives 6.
            If SheetView.ColumnLimit < 10 Then
                printColumns = SheetView.ColumnLimit
            Else
                printColumns = 6
            End If

            ' The row of the last pass that found text sets lastHeaderColumn, so row 4 overrides
            ' row 3. lastHeaderColumn is used only when it is past column 6.
            If printColumns = 6 Then
                For Row = (3 + dateRowOffset) To (4 + dateRowOffset)
                    For Col = SheetView.ColumnLimit To 2 Step -1

                        If Len(Trim(SheetView.GetCellValueText(Row, Col))) <> 0 Then
                            lastHeaderColumn = Col
                            Exit For
                        End If
                    Next Col
                Next Row

                ' Example: if row 3's headers end at column 9 and row 4's end at column 4,
                ' lastHeaderColumn finishes at 4 and printColumns stays 6. If row 4 is empty, it
                ' stays 9 and printColumns becomes 9.
                If lastHeaderColumn > 6 Then
                    printColumns = lastHeaderColumn
                End If
            End If
        End If

        ' Whatever path was taken, at least five columns print, matching the five-column minimum
        ' the load routine sets.
        If printColumns < 5 Then printColumns = 5
        ' Rows cover the four header rows plus one row per input line, capped at the row limit.
        ' Example: InputLines with an upper bound of 20 gives 24.
        printRows = UBound(ReportBuilder.InputLines) + 4
        If printRows > SheetView.RowLimit Then
            printRows = SheetView.RowLimit
        End If

        ' Each column is scanned upward to row 5 for its lowest positive value. lastDataRow keeps
        ' the greatest such row across columns, and zero or negative values are ignored.
        For Col = 2 To printColumns
            ' Example: if column 2's lowest positive value is in row 12 and column 3's is in row
            ' 9, lastDataRow stays 12.
            For Row = printRows To 5 Step -1
                If SheetView(Row, Col) > 0 Then
                    If Row <= lastDataRow Then
                        Exit For
                    Else
                        lastDataRow = Row
                        Exit For
                    End If
                End If
            Next Row
        Next Col

        ' Two spare rows are added below the last data row. If no positive value was found, 0
        ' becomes 2, which is under 5, so the whole row limit prints instead. Example: last data
        ' in row 12 gives 14.
        lastDataRow = lastDataRow + 2
        If lastDataRow < 5 Then
            lastDataRow = SheetView.RowLimit
        End If

        SheetView.FitToWidth(False)
        SheetView.NoOpSetting(False)
        SheetView.LeftMargin = 0.5
        SheetView.RightMargin = 0.5
        SheetView.TopMargin = 0.5
        SheetView.PrintScale(0.5)
        SheetView.UnsupportedFactor(0.3)

        SheetView.CenterFooter = ""
        SheetView.CenterFooter = ""
        ' The footer shows BasePath in 8-point text only when ReportKind is 1; otherwise it stays
        ' blank.
        If ReportBuilder.ReportKind = 1 Then
            SheetView.CenterFooter = "&8" & ReportBuilder.BasePath
        End If
        SheetView.CenterHeader = ""

        ' Landscape is chosen only when more than 15 columns print and that count also exceeds
        ' ReportBuilder.CurrentIndex. Example: 20 columns with CurrentIndex 3 gives landscape, and
        ' 12 columns gives portrait.
        If printColumns > 15 And printColumns > ReportBuilder.CurrentIndex Then
            SheetView.LandscapeOrientation = True
        Else
            SheetView.LandscapeOrientation = False
        End If

        ' The printable range is rows 1 to lastDataRow and columns 1 to printColumns. AddPrintable
        ' and SetFitToPages follow while that range is selected.
        SheetView.SelectRange(1, 1, lastDataRow, printColumns)
        SheetView.AddPrintable()
        SheetView.SetFitToPages(400, True, 1, 1)
        ' The selection and active cell then return to column 2 of row 5 + CurrentIndex, the same
        ' cell the load routine leaves active. Example: CurrentIndex 3 selects row 8.
        SheetView.SelectRange(5 + ReportBuilder.CurrentIndex, 2, 5 + ReportBuilder.CurrentIndex, 2)
        SheetView.ActivateCell(5 + ReportBuilder.CurrentIndex, 2)
        SheetView.NoOpSelection()

        ps = SheetView.ActiveWorksheet.PageSetup
        ' A nonzero ExtendedFlag chooses legal paper and zero chooses letter. This is set on the
        ' worksheet's own page setup rather than through SheetView.
        If ReportBuilder.ExtendedFlag <> 0 Then ' Page Size
            ps.PaperSize = PaperSize.Legal
        Else
            ps.PaperSize = PaperSize.Letter
        End If

        ' The same title expression becomes the print document's name in PrintWorkBook.
        SheetView.SheetTitle(ReportBuilder.Entry87 & StringTable.drh(1771123984))
        Me.PrintWorkBook(SheetView)
        GetInstance().SheetView.Focus()
        Exit Sub
ErrorHandler:
        ' On any error, Err.Description is shown and ErrorFlag is set to 1. Print settings already
        ' applied before the failure stay applied.
        ErrNum = ConfigFileLoader.zj
        ErrFlag = ConfigFileLoader.zk
        ConfigFileLoader.ErrorFlag = 1
        MessageBox.Show(Me, Err.Description, "Print Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click
        ' Copy and cut act on the shared default form's grid, which differs from this form's grid
        ' when this form is not the default.
        GetInstance().SheetView.CopySelection()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutMenuItem.Click
        GetInstance().SheetView.CutSelection()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteColumnMenuItem.Click
        Dim columnNumber As Long
        ' ActiveCell.Column is zero-based. One is added and then removed again, so the active
        ' cell's own column is deleted entirely.
        columnNumber = SheetView.ActiveCell.Column + 1
        SheetView.ActiveWorksheet.Cells(0, CInt(columnNumber - 1), 0, CInt(columnNumber - 1)).EntireColumn.Delete()
    End Sub

    Private Sub DeleteRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowMenuItem.Click
        Dim rowNumber As Long
        ' Same pattern for rows: the active cell's zero-based row is shifted up and back, and that
        ' whole row is deleted.
        rowNumber = SheetView.ActiveCell.Row + 1
        SheetView.ActiveWorksheet.Cells(CInt(rowNumber - 1), 0, CInt(rowNumber - 1), 0).EntireRow.Delete()
    End Sub

    Private Sub RunToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunMenuItem.Click
        ' The Run menu repeats the export handler, including the zero-total prompt and closing the
        ' form.
        Me.btnCancel_Click(Nothing, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Fills the sheet. It reopens the saved workbook or seeds multipliers, writes title and
    ''' headings, sizes the grid to the input lines, and lists part names in column 1 from row 5. It
    ''' rebuilds category 2 columns by worksheet number, hides columns past the used range, and
    ''' leaves the cursor on the current item's row.
    ''' </summary>
    Private Sub WorkbookForm2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim Row, Col As Integer
        ' This is never changed after this point, so every "+ rowOffset" offset below is zero.
        Dim rowOffset As Integer = 0
        Dim itemColumn As Integer = 0
        Dim lineIndex As Integer
        Dim worksheetNumber As Integer = 0
        Dim lastHeaderColumn As Integer = 0
        Dim nonBlankItems As Integer = 0
        Dim sheets As IWorksheets
        Dim hiddenColumns As String
        Dim savedWorkbookPath As String = String.Empty
        Dim usedColumnCount As Long

        lineIndex = 0
        Col = 0
        Row = 0

        Me.MdiParent = AppHost.GetInstance()

        On Error GoTo ErrorHandler

        ' Ensures all controls are initially sized and positioned appropriately
        sizer.RecordControlLayout(Me)
        MdiParent.Text = StringTable.drh(1771100381)
        GetInstance().Text = ""
        savedWorkbookPath = ReportBuilder.BasePath & StringTable.drh(1771174314)

        ' A saved workbook takes priority. Only when none exists are positive multipliers written
        ' to column 2 at row index + 4, so multiplier 1 lands in row 5, the first row below the
        ' frozen headers. Zero and negative values are skipped.
        If ReportBuilder.FileOrDirectoryExists(savedWorkbookPath) Then
            SheetView.OpenWorkbook(savedWorkbookPath, ReportBuilder.Counter109)
        Else
            For Row = LBound(ReportBuilder.Multipliers) To UBound(ReportBuilder.Multipliers)
                If ReportBuilder.Multipliers(Row) > 0 Then
                    SheetView(Row + 4 + rowOffset, 2) = CDbl(ReportBuilder.Multipliers(Row))
                End If
            Next Row
        End If

        GetInstance().Text = "LIFO-PRO - Newsletter - - " & ReportBuilder.ReportName

        ' Rows 1 and 2 carry the report name and a job-path label, and rows 1 to 4 are then bolded
        ' as header rows.
        SheetView.SetFormattedCell(1, 1, ReportBuilder.ReportName)
        SheetView.SetFormattedCell(2, 1, "JOB PATH: ")

        SheetView.SelectRange(1, 1, 4, SheetView.ColumnLimit)
        SheetView.SetFontBold(True)
        SheetView.HeadingsVisible = False
        SheetView.ShowHeadings = False

        ' ConfigFileLoader.Index is a shared field used as the loop counter, so other code reading
        ' it afterwards sees the value these loops leave.
        For ConfigFileLoader.Index = 1 To ReportBuilder.ItemCount
            If Len(Trim(ReportBuilder.ItemTexts(ConfigFileLoader.Index))) <> 0 Then
                nonBlankItems = nonBlankItems + 1
            End If
        Next

        ' The row limit is four header rows plus one per input line; the format handler derives
        ' its row count the same way.
        SheetView.RowLimit(UBound(ReportBuilder.InputLines) + 4 + rowOffset)

        ' Category 2 starts with 101 columns so that headers up to column 101 can be scanned. It
        ' is cut back to the item count once the columns are rebuilt.
        If ReportBuilder.Category = 2 Then
            SheetView.ColumnLimit = 101
        Else
            SheetView.ColumnLimit = 5
        End If

        SheetView.FrozenRows = 4 + rowOffset
        SheetView.ShowWorkbookTabs(0)
        SheetView.HeadingsVisible = True
        SheetView.ShowHeadings = True

        ' Data cells from row 5, column 2 onward get two-decimal thousands formatting, so 1234.5
        ' shows as 1,234.50.
        SheetView.SelectRange(5, 2, SheetView.RowLimit, SheetView.ColumnLimit)
        SheetView.NumberFormat = "#,##0.00"

        For Col = 1 To SheetView.ColumnLimit
            SheetView.GetCellText(Col, 3500)
        Next
        SheetView.GetCellText(1, 2800)

        For lineIndex = 1 To UBound(ReportBuilder.InputLines)
            Row = lineIndex + 4 + rowOffset
            SheetView.SetCellText(Row, 1, ReportBuilder.InputLines(lineIndex))
        Next

        ' Category 1 empties every non-blank cell from row 3 down in columns 3 onward. Only column
        ' 2 keeps values, under its DOLLARS heading.
        If ReportBuilder.Category = 1 Then

            For Col = 3 To SheetView.ColumnLimit
                For Row = 3 + rowOffset To SheetView.RowLimit

                    If Len(Trim(SheetView.GetCellValueText(Row, Col))) <> 0 Then
                        SheetView.SetCellText(Row, Col, "")
                    End If
                Next Row
            Next Col

            SheetView.SetCellText(3, 2, "")
            SheetView.SetCellText(4, 2, "DOLLARS")
        End If
        SheetView.SetCellText(4, 1, "PART NAME")

        If ReportBuilder.Category <> 2 Then
            SheetView.SelectRange(3, 1, 4, SheetView.ColumnLimit)
            SheetView.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0)
        End If

        ' Numbers are right-aligned and part names in column 1 left-aligned, both from row 5 to
        ' the row limit.
        SheetView.SelectRange(5, 2, SheetView.RowLimit, SheetView.ColumnLimit)
        SheetView.ApplyAlignment(HAlign.Right, False, VAlign.Bottom, 0)

        SheetView.SelectRange(5, 1, SheetView.RowLimit, 1)
        SheetView.ApplyAlignment(HAlign.Left, False, VAlign.Bottom, 0)


        ' Category 2 copies each existing column's values into RateMatrix by the worksheet number
        ' in its row-4 header, then rewrites one column per non-blank item in item order. A saved
        ' value thereby follows its worksheet number to the item's new column.
        If ReportBuilder.Category = 2 Then
            ' Scanning right to left finds the last non-blank header in row 4. If row 4 is empty,
            ' lastHeaderColumn stays 0 and no values are copied or rewritten.
            For Col = SheetView.ColumnLimit To 2 Step -1
                If Len(Trim(SheetView.GetCellValueText(4 + rowOffset, Col))) <> 0 Then
                    lastHeaderColumn = Col
                    Exit For
                End If
            Next Col
            ' ReDim without Preserve gives a fresh matrix of zeros, indexed 0 to 150 by 0 to 100.
            ReDim ReportBuilder.RateMatrix(150, 100)

            If lastHeaderColumn > 0 Then
                For Col = 2 To lastHeaderColumn
                    ' The header text passes through ReportBuilder.ParseNumber, and only results
                    ' from 1 to ItemCount are used. Example: a column whose header parses to 3
                    ' fills RateMatrix(3, 1) from row 5, RateMatrix(3, 2) from row 6, and so on.
                    worksheetNumber = CInt(ReportBuilder.ParseNumber(SheetView.GetCellValueText(4 + rowOffset, Col)))
                    If worksheetNumber > 0 And worksheetNumber <= ReportBuilder.ItemCount Then
                        For Row = 5 + rowOffset To SheetView.RowLimit
                            ' A slot is written only while it is still zero, so the first nonzero
                            ' value found for a worksheet and row wins over later columns with the
                            ' same number.
                            If ReportBuilder.RateMatrix(worksheetNumber, Row - (4 + rowOffset)) = 0 Then
                                ReportBuilder.RateMatrix(worksheetNumber, Row - (4 + rowOffset)) = SheetView(Row, Col)
                            End If
                        Next
                    End If
                Next
            End If
            ' itemColumn is incremented before use, so the first non-blank item goes to column 2,
            ' and blank items get no column. Example: items 1 and 3 non-blank and item 2 blank
            ' puts WORKSHEET NO. 1 in column 2 and WORKSHEET NO. 3 in column 3.
            itemColumn = 1
            For ConfigFileLoader.Index = 1 To ReportBuilder.ItemCount
                If Len(Trim(ReportBuilder.ItemTexts(ConfigFileLoader.Index))) <> 0 Then
                    itemColumn = itemColumn + 1
                    SheetView.SetFormattedCell((4 + rowOffset), itemColumn, "WORKSHEET NO. " & Trim(Str(ConfigFileLoader.Index)))
                    SheetView.SetFormattedCell((3 + rowOffset), itemColumn, Trim(ReportBuilder.ItemTexts(ConfigFileLoader.Index)))
                    If lastHeaderColumn > 0 Then
                        For Row = 5 + rowOffset To SheetView.RowLimit
                            ' A zero slot writes an empty cell rather than 0, so rows with no
                            ' saved value show blank.
                            If ReportBuilder.RateMatrix(ConfigFileLoader.Index, Row - (4 + rowOffset)) <> 0 Then
                                SheetView(Row, itemColumn) = ReportBuilder.RateMatrix(ConfigFileLoader.Index, Row - (4 + rowOffset))
                            Else
                                SheetView.SetCellText(Row, itemColumn, "")
                            End If
                        Next
                    End If
                End If
            Next
        End If

        ' The width then shrinks to the non-blank items plus the name column, with a floor of
        ' five. Example: 7 items gives 8 columns, and 2 items gives 5.
        If ReportBuilder.Category = 2 Then
            SheetView.ColumnLimit = nonBlankItems + 1
            If nonBlankItems < 5 Then
                SheetView.ColumnLimit = 5
            End If
        End If

        sheets = SheetView.ActiveWorkbook.Worksheets
        Dim windowInfo As IWorksheetWindowInfo = SheetView.ActiveWorksheetWindowInfo

        SheetView.SetPrintReady(False)

        ' The same bottom alignment and Arial 12 that export applies before saving are applied
        ' here to the freshly built sheet.
        SheetView.ActiveWorksheet.Cells(0, 0, sheets(0).UsedRange.RowCount() - 1, (sheets(0).UsedRange.ColumnCount() - 1)).VerticalAlignment = VAlign.Bottom
        SheetView.SelectRange(1, 1, sheets(0).UsedRange.RowCount(), sheets(0).UsedRange.ColumnCount())
        SheetView.SetFontName("Arial")
        SheetView.SetFontSize(12)

        ' The column at the used column count is taken through its address. With a count of 5, the
        ' zero-based Cells(1, 5) has address $F$2, and splitting on $ yields F. The text F1:65536
        ' then selects the columns that are hidden.
        usedColumnCount = SheetView.ActiveWorksheet.UsedRange.ColumnCount
        hiddenColumns = SheetView.ActiveWorksheet.Cells(1, CInt(usedColumnCount)).Address
        hiddenColumns = Split(SheetView.ActiveWorksheet.Cells(1, CInt(usedColumnCount)).Address, "$")(1)
        hiddenColumns = hiddenColumns & "1:65536"
        SheetView.ActiveWorksheet.Cells(hiddenColumns).Columns.Hidden = True

        For Row = 1 To 4

            SheetView.SetRowHeight(Row, 254)

        Next

        SheetView.SetPrintReady(False)
        ' The cursor lands on column 2 of row 5 + CurrentIndex, the same cell the format handler
        ' returns to.
        SheetView.SelectRange(5 + rowOffset + ReportBuilder.CurrentIndex, 2, 5 + rowOffset + ReportBuilder.CurrentIndex, 2)
        SheetView.ActivateCell(5 + rowOffset + ReportBuilder.CurrentIndex, 2)
        SheetView.NoOpSelection()

        Exit Sub
' An error stops the build part-way, leaving whatever was already written, and only sets ErrorFlag
' to 1.
ErrorHandler:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    Private Sub WorkbookForm2_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Pairs with the RecordControlLayout call made during load, passing this form on each
        ' resize.
        sizer.ReportFormName(Me)
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenuItem.Click
        ' Starts excel.exe with normal focus and does not wait for it to exit.
        Shell("excel.exe", AppWinStyle.NormalFocus, False, -1)
    End Sub

    Private Sub RibbonToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RibbonMenuItem.Click
        SheetView.NoOpReset()
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshMenuItem.Click
        SheetView.NoOpAction()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteMenuItem.Click
        ' Pastes formulas and number formats only, with no arithmetic operation against the
        ' existing cells.
        SheetView.PasteSpecial(PasteType.FormulasAndNumberFormats, PasteOperation.None, True, False)
    End Sub

    Private Sub LayoutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayoutMenuItem.Click
        ' The Layout menu runs the format-and-print handler.
        Me.btnSave_Click(Nothing, New System.EventArgs())
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveMenuItem.Click

        Dim savedWorkbookPath As String = String.Empty

        ' Uses the same fixed path as the export handler and load routine. The default form is
        ' then hidden rather than closed, so it is not disposed and GetInstance keeps returning
        ' it.
        savedWorkbookPath = ReportBuilder.BasePath & StringTable.drh(1771174314)

        SheetView.SaveWorkbookAs(savedWorkbookPath, ReportBuilder.ceg)
        GetInstance().Visible = False

    End Sub

    Private Sub RestoreCurrentDirectory()

        Dim lastColumn As Integer = 0
        Dim startDirectory As String = String.Empty

        'Error trapping
        On Error GoTo ChdirError

        ' The current directory is read first, so ChangeDir restores exactly this directory.
        ' ChDrive takes the drive from the first letter of the path.
        startDirectory = CurDir()

        ' Scans row 3 from the right, stopping at the last non-blank cell; if none is found down
        ' to column 3, lastColumn ends at 2.
        For lastColumn = SheetView.ColumnLimit To 3 Step -1
            If Len(SheetView.GetCellValueText(3, lastColumn)) <> 0 Then
                Exit For
            End If
        Next

        ReportBuilder.chc = ReportBuilder.Entry87 & StringTable.drh(1771124103)
ChangeDir: ChDrive(startDirectory) : ChDir(startDirectory)

        Exit Sub
ChdirError:
        ' On an error, control returns to ChangeDir only when ConfigFileLoader.zj equals
        ' CInt(ConfigFileLoader.zk); otherwise the sub simply ends.
        If ConfigFileLoader.zj = CInt(ConfigFileLoader.zk) Then GoTo ChangeDir

    End Sub

    Private Sub btnSave_SaveAs(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsMenuItem.Click
        SaveDialog.Title = "SAVE AS"
        SaveDialog.InitialDirectory = ReportBuilder.BasePath
        SaveDialog.FileName = "LIFO-PRO.CFT"
        SaveDialog.Filter = "Audit Trails (*.CFT)|*.CFT"

        If SaveDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Writes the workbook in Excel8 format under the chosen name, defaulting to BasePath.
            ' Cancelling saves nothing. The fixed path that the load routine reopens is not
            ' touched.
            SheetView.ActiveWorkbook.SaveAs(SaveDialog.FileName, FileFormat.Excel8)
        End If

    End Sub

    ''' <summary>
    ''' Prints an active worksheet
    ''' </summary>
    Private Sub PrintWorkBook(ByRef OpenView As SpreadsheetGear.Windows.Forms.WorkbookView)

        ' Create a PrintDocument uSing a GetPrintDocument method and print it with the standard PrintDialog.
        OpenView.GetLock()
        ' The lock taken just before this Try is released in Finally, so the view is unlocked
        ' whether printing succeeds, is cancelled or throws. Exceptions become a message box
        ' rather than propagating.
        Try
            ' Only the active worksheet is printed, and the Using block disposes the print
            ' document once the dialog has closed.
            Using document As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = Me.GetPrintDocument(OpenView.ActiveWorkbook)
                Dim dialog As New PrintDialog()
                dialog.Document = document

                ' In .NET 1.1 64 bit the following call to ShowDialog hangs.  In .NET 2.0 64bit or greater it is
                ' necessary to set dialog.UseEXDialog  = True.  However, setting UseEXDialog to true in 32 bit
                ' paints a empty control in the upper corner and gives a security warning about using an unsafe control.
                ' Therefore we guard against this scenario and set UseEXDialog = True only when necessary.
                If IntPtr.Size > 4 Then
                    dialog.UseEXDialog = True
                End If
                ' The document name matches the title the format handler passes to SheetTitle.
                document.DocumentName = ReportBuilder.Entry87 & StringTable.drh(1771123984)
                ' Printing happens only on OK. Cancelling just falls through to releasing the
                ' lock.
                If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    document.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Print Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            OpenView.ReleaseLock()
        End Try

    End Sub

    ''' <summary>
    ''' Prints a WorkbookView.
    ''' </summary>
    Public Sub PrintWorkbookFromView(ByRef OpenView As SpreadsheetGear.Windows.Forms.WorkbookView)

        ' Same flow as PrintWorkBook, but the whole active workbook is printed through
        ' GetWorkbookPrintDocument. The lock is taken on the view passed in, not on this form's
        ' grid.
        OpenView.GetLock()
        Try
            'Create a PrintDocument uSing a GetWorkbookPrintDocument method and print it with the standard PrintDialog.
            Using document As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = GetWorkbookPrintDocument(OpenView.ActiveWorkbook)
                Dim dialog As New PrintDialog()
                dialog.Document = document
                If IntPtr.Size > 4 Then
                    dialog.UseEXDialog = True
                End If

                document.DocumentName = ReportBuilder.Entry87 & StringTable.drh(1771123984)
                If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    document.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Print Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            OpenView.ReleaseLock()
        End Try

    End Sub


    ' Use WorkbookPrintDocument to print an active worksheet
    Private Function GetPrintDocument(ByVal Book As SpreadsheetGear.IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        ' Build a list of things to print.  Each IPrintable corresponds to 
        ' one page.  IPrintable may also be an entire worksheet with automatic                     
        ' page breaks.                                                                             
        Dim printables As New List(Of SpreadsheetGear.IPrintable)
        ' The active sheet is cast to IWorksheet, so an active sheet of another kind throws
        ' InvalidCastException, which PrintWorkBook reports in its message box.
        Dim sheet As IWorksheet = CType(Book.ActiveSheet, IWorksheet)
        printables.Add(CType(sheet, SpreadsheetGear.IPrintable))
        ' Create the new WorkbookPrintDocument object from the list of Printables.
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(printables)

    End Function

    ' Use WorkbookPrintDocument to print an active workbook
    Private Function GetWorkbookPrintDocument(ByVal Book As SpreadsheetGear.IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        ' Build a list of things to print.  Each IPrintable corresponds to 
        ' one page.  IPrintable may also be an entire worksheet with automatic                     
        ' page breaks.                                                                             
        Dim printables As New List(Of SpreadsheetGear.IPrintable)

        ' The workbook as a whole is the single printable, rather than one sheet as in
        ' GetPrintDocument.
        printables.Add(CType(Book, SpreadsheetGear.IPrintable))
        ' Create the new WorkbookPrintDocument object from the list of Printables.
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(printables)

    End Function


End Class
