' Builds a multi-sheet SpreadsheetGear report in ReportView from the item list and period data
' held in ReportBuilder. It makes one worksheet for each qualifying item, plus a summary sheet
' when more than one item qualifies. GenerateReport first narrows ReportBuilder.CurrentIndex to
' the selected period and resizes the shared total arrays. It then computes ColumnMap, which drops
' optional column groups and slides the later columns left. Each sheet pass writes titles, header
' rows 4 to 6 and column styles, hands the data rows to PopulateSheet or FillReportRows, then adds
' borders, hides trailing columns and rows, and sets up printing. CurrentIndex is restored from
' its saved value both at the normal end and in the error handler.
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

Partial Public NotInheritable Class MainForm14
    Inherits Form

    ''' <summary>
    ''' Runs as an event handler but ignores sender and e. Its input is the shared state in
    ''' ReportBuilder and ConfigFileLoader. A full run leaves ReportReady and PendingAction at 1 and
    ''' CurrentIndex back at its value on entry.
    ''' </summary>
    Private Sub GenerateReport(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim insertColumn As Integer = 0
        Dim cutColumn As Integer = 0
        Dim lastRow As Integer = 0
        Dim col As Integer
        Dim sheetNumber As Integer
        Dim shift As Integer
        Dim lineNumber As Integer
        Dim row As Integer
        Dim colIndex As Integer = 0
        Dim rowIndex As Integer = 0
        Dim scanRow As Integer
        Dim mapIndex As Integer = 0
        Dim extraOffset As Integer = 0
        Dim lastColumn As Integer
        Dim totalRows As Integer
        Dim firstLine As Integer
        Dim cellColumn As Integer
        Dim savedCount As Integer = 0
        Dim columnAddress As String
        Dim checkedFlag As Integer = 0
        Dim savedMap As Integer() = Nothing
        Dim lows As Double() = Nothing
        Dim hiddenRows As String
        Dim lastDataRow As Integer = 0
        Dim highs As Double() = Nothing
        Dim averages As Double() = Nothing
        Dim totals As Double() = Nothing
        Dim pageSetup As SpreadsheetGear.IPageSetup
        Dim addressColumn As Long

        ' The control layout is recorded before the width and height assignments below change the
        ' form and its ReportView. The form is then made an MDI child of the host window.
        _navigator.RecordControlLayout(Me)
        Me.MdiParent = AppHost.GetInstance()
        ReportBuilder.StatusFlag = 0
        ' Any runtime error from here on jumps to L0. L0 restores CurrentIndex from savedCount and
        ' raises ConfigFileLoader.ErrorFlag, leaving any sheets built so far as they are.
        On Error GoTo L0

        GetInstance().Width = 1190
        GetInstance().ReportView.Height = 620
        GetInstance().ReportView.Width = 1175
        Me.MdiParent.Text = StringTable.GetString(1771292583)
        GetInstance().Text = String.Empty
        ' savedCount keeps the caller's CurrentIndex. CurrentIndex is narrowed to the selected
        ' period only for the duration of the build and is put back at the end and at L0.
        savedCount = ReportBuilder.CurrentIndex
        ' Clamps the selection to a usable period. With CurrentIndex 36, a SelectedIndex of 0 or
        ' 40 becomes 36, while a SelectedIndex of 12 is kept and the report runs through period 12
        ' only.
        If (ReportBuilder.SelectedIndex <= 0 Or ReportBuilder.SelectedIndex > ReportBuilder.CurrentIndex) Then
            ReportBuilder.SelectedIndex = ReportBuilder.CurrentIndex
        End If
        ReportBuilder.CurrentIndex = ReportBuilder.SelectedIndex
        ReportBuilder.StaticMode = 0

        col = 0
        lineNumber = 0
        shift = 0
        ReportBuilder.LineBreak = StringTable.GetString(1771174187)
        sheetNumber = 0
        firstLine = 0
        ' Each per-period array is reallocated after the narrowing, with upper bound CurrentIndex,
        ' so indexes 1 to CurrentIndex are valid and earlier contents are discarded.
        ' DisposalTotals and CombinedTotals get a second dimension of 0 to 1.
        ReDim ReportBuilder.BalanceTotals(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.RateTotals(ReportBuilder.CurrentIndex)
        ReDim totals(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.DenominatorTotals(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.ActivityTotals(ReportBuilder.CurrentIndex)
        ReDim averages(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.PrincipalTotals(ReportBuilder.CurrentIndex)
        ReDim highs(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.AmountTotals(ReportBuilder.CurrentIndex)
        ReDim lows(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.FeeTotals(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.Balance2Totals(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.PaymentTotals(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.InterestTotals(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.EndingTotals(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.DeferredTotals(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.Approved(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.ResultTotals(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.DisposalTotals(ReportBuilder.CurrentIndex, 1)
        ReDim ReportBuilder.CombinedTotals(ReportBuilder.CurrentIndex, 1)
        ReDim ReportBuilder.ActivitySubTotals(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.PrincipalSubTotals(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.AmountSubTotals(ReportBuilder.CurrentIndex)
        ReDim ReportBuilder.FeeTotals(ReportBuilder.CurrentIndex)
        ReDim lows(ReportBuilder.CurrentIndex)
        ' With a single item the File menu is hidden and the new-item entry gets a different
        ' caption.
        If ReportBuilder.ItemCount = 1 Then
            GetFileMenu.Visible = False
            GetNewItem.Text = StringTable.GetString(1771125664)
        End If

        ' ColumnMap translates each of 23 logical columns to its physical sheet column. A value of
        ' 0 means the column is not shown. It starts as the identity map and is then shifted left
        ' once per dropped group.
        shift = 0
        col = 1
        Do While col <= 23
            ReportBuilder.ColumnMap(col) = col
            col = col + 1
        Loop
        ' When Basis is not 1 the shift grows by 2 at column 10, by 2 more at column 15 and by 1
        ' more at column 20. For example, with only this condition true, column 14 maps to 12,
        ' column 21 to 16 and column 23 to 18, which matches the 18 columns left after
        ' SetColumnCount subtracts 5.
        If ReportBuilder.Basis <> 1 Then
            shift = shift + 2
            col = 10
            Do While col <= 23
                ReportBuilder.ColumnMap(col) = col - shift
                col = col + 1
            Loop
        End If

        ' A Scheme other than the table value adds 2 to the running shift from column 12 onward.
        ' With Basis not 1 as well, the shift reaches 4 here and ends at 7 for columns 20 to 23.
        If ReportBuilder.Scheme <> StringTable.GetString(1771157603) Then
            shift = shift + 2
            col = 12
            Do While col <= 23
                ReportBuilder.ColumnMap(col) = col - shift
                col = col + 1
            Loop
        End If
        If ReportBuilder.Basis <> 1 Then
            shift = shift + 2
            col = 15
            Do While col <= 23
                ReportBuilder.ColumnMap(col) = col - shift
                col = col + 1
            Loop
        End If
        If ReportBuilder.Basis <> 1 Then
            shift = shift + 1
            col = 20
            Do While col <= 23
                ReportBuilder.ColumnMap(col) = col - shift
                col = col + 1
            Loop
        End If

        ' Below Mode 5 every mapped position from column 7 onward moves one more place left. The
        ' new values are read from a snapshot of the map, so logical column 7, formerly at 7,
        ' becomes 6 before it is zeroed further down.
        If ReportBuilder.Mode < 5 Then
            ReDim savedMap(23)
            col = 1
            Do While col <= 23
                savedMap(col) = ReportBuilder.ColumnMap(col)
                col = col + 1
            Loop
            col = 7
            Do While col <= 23
                ReportBuilder.ColumnMap(col) = savedMap(col) - 1
                col = col + 1
            Loop
        End If
        ' The columns a group removes are zeroed only after all the shifting is done, so their
        ' neighbours keep their shifted positions. extraOffset stays 0 in this method, so these
        ' are the fixed logical indexes.
        If ReportBuilder.Basis <> 1 Then
            ReportBuilder.ColumnMap(10) = 0
            ReportBuilder.ColumnMap(11) = 0
            ReportBuilder.ColumnMap(15 + extraOffset) = 0
            ReportBuilder.ColumnMap(16 + extraOffset) = 0
            ReportBuilder.ColumnMap(20 + extraOffset) = 0
        End If
        If ReportBuilder.Scheme <> StringTable.GetString(1771157603) Then
            ReportBuilder.ColumnMap(12 + extraOffset) = 0
            ReportBuilder.ColumnMap(13 + extraOffset) = 0
            ReportBuilder.ColumnMap(22 + extraOffset) = 0
            ReportBuilder.ColumnMap(23 + extraOffset) = 0
        End If
        If ReportBuilder.Mode < 5 Then
            ReportBuilder.ColumnMap(7) = 0
        End If

        ' Finds the items that get a sheet. An item counts when its text is not blank and the
        ' marker test fails. firstLine ends as the index of the last such item, whatever its
        ' group. sheetNumber counts only those whose group lies within the narrowed CurrentIndex.
        firstLine = 1
        For ConfigFileLoader.Index = 1 To ReportBuilder.ItemCount
            ' Skips an item when the marker's position plus MarkerOffset equals 2. With
            ' MarkerOffset 1, that means text beginning with the marker string.
            If Len(Trim(ReportBuilder.ItemTexts(ConfigFileLoader.Index))) And Not (InStr(1, ReportBuilder.ItemTexts(ConfigFileLoader.Index), StringTable.GetString(1771174617), CompareMethod.Binary) + ReportBuilder.MarkerOffset = 2) Then
                firstLine = ConfigFileLoader.Index
                If ReportBuilder.ItemGroups(ConfigFileLoader.Index) <= ReportBuilder.CurrentIndex Then
                    sheetNumber = sheetNumber + 1
                End If
            End If
        Next
        ' Several qualifying items add one summary sheet, so 3 items give SheetCount 4. A single
        ' item gives exactly one sheet and no summary.
        If sheetNumber > 1 Then
            sheetNumber = sheetNumber + 1
        End If
        ReportView.SheetCount = sheetNumber
        ' sheetNumber is reset so the main loop below can reuse it as the index of the sheet being
        ' built.
        sheetNumber = 0
        ' PopulateSheet advances shts before selecting its sheet, so every build starts again at the first sheet.
        ReportBuilder.shts = 0
        row = 0
        cellColumn = 0
        ' The per-sheet flags and row counts are sized by the new sheet count, so they can be
        ' indexed by sheetNumber from 1 upward.
        ReDim ReportBuilder.SheetEmpty(GetInstance().ReportView.SheetCount)
        ReDim ReportBuilder.SheetRowCounts(GetInstance().ReportView.SheetCount)
        ReDim ReportBuilder.ChangedFlags(GetInstance().ReportView.SheetCount)

        ReportBuilder.ErrorCode = 1
        ' With several sheets the loop runs one pass past the last item. That final pass,
        ' lineNumber = ItemCount + 1, builds the summary sheet.
        If GetInstance().ReportView.SheetCount > 1 Then
            shift = ReportBuilder.ItemCount + 1
        Else
            shift = ReportBuilder.ItemCount
        End If
        For lineNumber = 1 To shift
            ' Under the matching Scheme the summary or last pass is zoomed to 90 percent and every
            ' other sheet to 95. ZoomUpDown carries the value into the sheet window below.
            If ReportBuilder.Scheme = StringTable.GetString(1771157603) Then
                If lineNumber = shift Then
                    ZoomUpDown.Value = 90
                Else
                    ZoomUpDown.Value = 95
                End If
            End If
            ' Uses the same qualifying test as the count above, plus the extra summary pass, so
            ' each pass that starts a sheet lines up with one counted sheet.
            If Len(Trim(ReportBuilder.ItemTexts(lineNumber))) And Not (InStr(1, ReportBuilder.ItemTexts(lineNumber), StringTable.GetString(1771174617), CompareMethod.Binary) + ReportBuilder.MarkerOffset = 2) Or lineNumber = ReportBuilder.ItemCount + 1 Then
                ' The summary pass always starts a sheet, even when its group lies beyond
                ' CurrentIndex.
                If ReportBuilder.ItemGroups(lineNumber) <= ReportBuilder.CurrentIndex Or lineNumber = ReportBuilder.ItemCount + 1 Then
                    sheetNumber = sheetNumber + 1
                    ReportView.ActiveSheetIndex = sheetNumber
                    If ReportBuilder.Scheme = StringTable.GetString(1771157603) Then
                        ReportView.ActiveWorksheetWindowInfo.Zoom = CInt(ZoomUpDown.Value)
                    End If
                    ReportView.SetWrapText(False)
                    ' Gives the sheet six title and header rows plus one row per period and one
                    ' more, e.g. 31 rows for CurrentIndex 24. The column count follows the same
                    ' drops as ColumnMap: 23 less 5 for Basis, 4 for Scheme and 1 for Mode, so all
                    ' three give 13.
                    ReportView.SetRowCount(ReportBuilder.CurrentIndex + 6 + 1)
                    ReportView.SetColumnCount(23)
                    If ReportBuilder.Basis <> 1 Then
                        ReportView.SetColumnCount(ReportView.ColumnCount() - 5)
                    End If
                    If ReportBuilder.Scheme <> StringTable.GetString(1771157603) Then
                        ReportView.SetColumnCount(ReportView.ColumnCount() - 4)
                    End If
                    If ReportBuilder.Mode < 5 Then
                        ReportView.SetColumnCount(ReportView.ColumnCount() - 1)
                    End If

                    ReportView.ShowTabs = True
                    ReportView.PrintGridlines = False
                    ReportView.PrintHeadings = False
                    ' The whole sheet is selected, cleared and given the base format before
                    ' anything is written. This keeps content from an earlier build from surviving
                    ' on a reused sheet.
                    ReportView.SelectRange(1, 1, ReportView.RowCount(), ReportView.ColumnCount())
                    ReportView.ClearSelection()
                    ReportView.FormatSelection(400, True, 1, 1)
                    ConfigFileLoader.CurrentBook = GetInstance().ReportView.CurrentWorkbook()
                    MainForm4.GetInstance().FileMenuItem.Visible = True
                    ' While sheets build, the File menu item shows a progress caption of the
                    ' current line out of ItemCount. The caption is not updated on the summary
                    ' pass or when lineNumber equals ItemCount - SelectedCount + 1.
                    If lineNumber <> ReportBuilder.ItemCount - ReportBuilder.SelectedCount + 1 Then
                        If lineNumber <= ReportBuilder.ItemCount Then
                            MainForm4.GetInstance().FileMenuItem.Text = StringTable.GetString(1771297842) & Str(lineNumber) & StringTable.GetString(1771093426) & ReportBuilder.ItemCount & StringTable.GetString(1771297798)
                        End If
                    End If
                    MainForm4.GetInstance().FileMenuItem.Invalidate()

                    ' ConfigFileLoader keeps the sheet bounds, with RowLimit one below the row
                    ' count set above, for the helpers called later in this pass.
                    ConfigFileLoader.ColumnLimit = ReportView.ColumnCount()
                    ConfigFileLoader.RowLimit = ReportBuilder.CurrentIndex + 6

                    ' Because firstLine is the last qualifying item, lineNumber exceeds it only on
                    ' the summary pass. That sheet gets a fixed name and caption, while item
                    ' sheets are named by their line number and show ActiveIndex in row 3.
                    If lineNumber > firstLine And ReportView.SheetCount > 1 Then
                        ReportBuilder.ActiveIndex = lineNumber
                        ReportView.SetSheetName(sheetNumber, StringTable.GetString(1771291273))
                        ReportView.SetCell(3, 1, StringTable.GetString(1771078331))
                    Else
                        ReportBuilder.ActiveIndex = lineNumber
                        ReportView.SetSheetName(sheetNumber, System.Convert.ToString(lineNumber))
                        ReportView.SetCell(3, 1, StringTable.GetString(1771079160) & LTrim(Str(ReportBuilder.ActiveIndex)))
                    End If

                    ReportView.PrintHeader = String.Empty
                    ReportView.PrintFooter = String.Empty
                    ' Reports with more than 40 periods get a 0.25 top margin instead of 0.8,
                    ' leaving room for the longer table when it is fitted to the page.
                    If ReportBuilder.CurrentIndex > 40 Then
                        ReportView.TopMargin = 0.25
                    Else
                        ReportView.TopMargin = 0.8
                    End If
                    ReportView.LeftMargin = 0.25
                    ReportView.RightMargin = 0.25
                    ReportView.SetFitToPage(True)
                    ReportView.CenterHorizontally = True
                    ReportView.CenterVertically = True
                    ReportView.FormatSelection(400, True, 1, 1)
                    ReportView.ActiveWorksheet.PageSetup.FitToPages = True
                    ' Rows 1 to 6 become bold and are marked as the title rows, so they repeat on
                    ' each printed page.
                    ReportView.SelectRange(1, -1, 6, -1)
                    ReportView.SetBold(True)
                    ReportView.TitleRowStart = 1
                    ReportView.TitleRowEnd = 6

                    ReportView.SetCell(1, 1, ReportBuilder.ReportName)
                    ' Row 2 names the period range from the InputLines entry of the item's group
                    ' to that of CurrentIndex. The matching Scheme replaces only the leading
                    ' label. The summary sheet below starts the range at InputLines(1) instead.
                    ReportView.SetCell(2, 1, StringTable.GetString(1771297890) & ReportBuilder.InputLines(ReportBuilder.ItemGroups(lineNumber)) & StringTable.GetString(1771297862) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex) & StringTable.GetString(1771298208))
                    If ReportBuilder.Scheme = StringTable.GetString(1771157603) Then
                        ReportView.SetCell(2, 1, StringTable.GetString(1771298231) & ReportBuilder.InputLines(ReportBuilder.ItemGroups(lineNumber)) & StringTable.GetString(1771297862) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex) & StringTable.GetString(1771298208))
                    End If
                    ' The report date goes in row 1 at the mapped position of logical column 14.
                    ' It is the current time moved by DayOffset units of the interval named by the
                    ' table string.
                    ReportView.SetCell(1, ReportBuilder.ColumnMap(14), System.Convert.ToString(DateAdd(StringTable.GetString(1771143652), ReportBuilder.DayOffset, Now)))
                    ' Only the final sheet of a multi-sheet report is the summary. On every other
                    ' sheet, row 3 column 2 carries the trimmed item text.
                    If sheetNumber = ReportView.SheetCount And ReportView.SheetCount > 1 Then
                        ReportView.SetCell(2, 1, StringTable.GetString(1771297890) & ReportBuilder.InputLines(1) & StringTable.GetString(1771297862) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex) & StringTable.GetString(1771298208))
                        If ReportBuilder.Scheme = StringTable.GetString(1771157603) Then
                            ReportView.SetCell(2, 1, StringTable.GetString(1771298231) & ReportBuilder.InputLines(1) & StringTable.GetString(1771297862) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex) & StringTable.GetString(1771298208))
                        End If
                    Else
                        ReportView.SetCell(3, 2, Trim(ReportBuilder.ItemTexts(lineNumber)))
                    End If
                    ' Data rows from 7 down to the second-to-last row get one alignment, and
                    ' header rows 4 to 6 get another.
                    ReportView.SelectRange(7, -1, ReportView.RowCount() - 1, -1)

                    ReportView.SetAlignment(CType(3, SpreadsheetGear.HAlign), False, CType(1, SpreadsheetGear.VAlign), 0)
                    ReportView.SelectRange(4, -1, 6, -1)
                    ReportView.SetAlignment(CType(2, SpreadsheetGear.HAlign), False, CType(2, SpreadsheetGear.VAlign), 0)
                    ' In GridMode 0 the header rows are shaded, and the pattern colours and index
                    ' are kept in ConfigFileLoader along with being applied.
                    If ReportBuilder.GridMode = 0 Then
                        ReportView.SetBackColor(ColorTranslator.FromOle(System.Convert.ToInt32(12632256)))
                        ConfigFileLoader.PatternBackColor = 16777088
                        ConfigFileLoader.PatternForeColor = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.FromArgb(255, 255, 255))
                        ConfigFileLoader.PatternIndex = 2
                        ReportView.SetPattern(ConfigFileLoader.PatternIndex, ColorTranslator.FromOle(System.Convert.ToInt32(ConfigFileLoader.PatternForeColor)), ColorTranslator.FromOle(System.Convert.ToInt32(ConfigFileLoader.PatternBackColor)))
                    End If
                    ReportView.SelectRange(7, 2, 7, 2)
                    ConfigFileLoader.SheetIndex = sheetNumber
                    ' Columns 1 to 6 always receive a style and width. Each later logical column
                    ' is styled at its mapped position only when its ColumnMap entry is nonzero,
                    ' so dropped columns are never touched.
                    ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(ConfigFileLoader.SheetIndex)), 1, String.Empty, StringTable.GetString(1771171743), 2400)
                    ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), 2, String.Empty, StringTable.GetString(1771294363), 3100)
                    ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), 3, String.Empty, StringTable.GetString(1771091224), 2400)
                    ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), 4, String.Empty, StringTable.GetString(1771091224), 2400)
                    ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), 5, String.Empty, StringTable.GetString(1771294363), 3100)
                    ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), 6, String.Empty, StringTable.GetString(1771294363), 3100)
                    If ReportBuilder.ColumnMap(7) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(7), String.Empty, StringTable.GetString(1771091224), 2400)
                    End If
                    If ReportBuilder.ColumnMap(8) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(8), String.Empty, StringTable.GetString(1771091224), 2400)
                    End If
                    If ReportBuilder.ColumnMap(9) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(9), String.Empty, StringTable.GetString(1771294363), 3100)
                    End If
                    If ReportBuilder.ColumnMap(10) > 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(10), String.Empty, StringTable.GetString(1771091224), 2400)
                    End If
                    If ReportBuilder.ColumnMap(11) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(11), String.Empty, StringTable.GetString(1771294363), 3100)
                    End If
                    If ReportBuilder.ColumnMap(12) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(12), String.Empty, StringTable.GetString(1771091224), 2400)
                    End If
                    If ReportBuilder.ColumnMap(13) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(13), String.Empty, StringTable.GetString(1771294363), 3100)
                    End If
                    If ReportBuilder.ColumnMap(14) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(14), String.Empty, StringTable.GetString(1771294363), 3100)
                    End If
                    If ReportBuilder.ColumnMap(15) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(15), String.Empty, StringTable.GetString(1771294363), 3100)
                    End If
                    If ReportBuilder.ColumnMap(16) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(16), String.Empty, StringTable.GetString(1771091224), 2400)
                    End If
                    If ReportBuilder.ColumnMap(17) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(17), String.Empty, StringTable.GetString(1771294363), 3100)
                    End If
                    If ReportBuilder.ColumnMap(18) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(18), String.Empty, StringTable.GetString(1771294363), 3100)
                    End If
                    If ReportBuilder.ColumnMap(19) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(19), String.Empty, StringTable.GetString(1771294363), 3100)
                    End If
                    If ReportBuilder.ColumnMap(20) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(20), String.Empty, StringTable.GetString(1771294363), 3100)
                    End If
                    If ReportBuilder.ColumnMap(21) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(21), String.Empty, StringTable.GetString(1771294363), 3100)
                    End If
                    If ReportBuilder.ColumnMap(22) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(22), String.Empty, StringTable.GetString(1771294363), 3100)
                    End If
                    If ReportBuilder.ColumnMap(23) <> 0 Then
                        ConfigFileLoader.ApplySheetStyle(GetInstance().ReportView, CInt(Val(sheetNumber)), ReportBuilder.ColumnMap(23), String.Empty, StringTable.GetString(1771294363), 3100)
                    End If
                    ' The built sheet is made active before writing the header captions. Column 1
                    ' of rows 4 to 6 gets its labels, and the used rows are set to 12 points.
                    ReportView.ActiveSheet = ReportView.GetSheet(sheetNumber)
                    GetInstance().ReportView.SetCell(4, 1, StringTable.GetString(1771173413))
                    GetInstance().ReportView.SetCell(5, 1, StringTable.GetString(1771173413))
                    GetInstance().ReportView.SetCell(6, 1, StringTable.GetString(1771163804))
                    GetInstance().ReportView.SelectRange(1, -1, ReportView.ActiveWorksheet.UsedRange.RowCount, -1)
                    GetInstance().ReportView.SetFontSize(12)
                    ' Only a Precision of -3 adds the extra note in row 2, column 7.
                    If ReportBuilder.Precision = -3 Then
                        ReportView.SetCell(2, 7, StringTable.GetString(1771298301))
                    End If
                    ' Columns 3 to 6 are never remapped, so their three-row captions are written
                    ' at fixed positions. Optional columns below use ColumnMap and are skipped
                    ' when zero.
                    ReportView.SetCell(4, 3, StringTable.GetString(1771298257))
                    ReportView.SetCell(5, 3, StringTable.GetString(1771303422))
                    ReportView.SetCell(6, 3, StringTable.GetString(1771146779))
                    ReportView.SetCell(4, 4, StringTable.GetString(1771298094))
                    ReportView.SetCell(5, 4, StringTable.GetString(1771303422))
                    ReportView.SetCell(6, 4, StringTable.GetString(1771146779))
                    ReportView.SetCell(4, 5, StringTable.GetString(1771068296))
                    ReportView.SetCell(5, 5, StringTable.GetString(1771298108))
                    ReportView.SetCell(6, 5, StringTable.GetString(1771298058))
                    ReportView.SetCell(4, 6, StringTable.GetString(1771298073))
                    ReportView.SetCell(5, 6, StringTable.GetString(1771298108))
                    ReportView.SetCell(6, 6, StringTable.GetString(1771298058))
                    If ReportBuilder.ColumnMap(7) <> 0 Then
                        ReportView.SetCell(4, ReportBuilder.ColumnMap(7), StringTable.GetString(1771298257))
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(7), StringTable.GetString(1771298156))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(7), StringTable.GetString(1771146779))
                    End If
                    If ReportBuilder.ColumnMap(8) <> 0 Then
                        ReportView.SetCell(4, ReportBuilder.ColumnMap(8), StringTable.GetString(1771298094))
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(8), StringTable.GetString(1771298156))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(8), StringTable.GetString(1771146779))
                    End If
                    If ReportBuilder.ColumnMap(9) <> 0 Then
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(9), StringTable.GetString(1771298172))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(9), StringTable.GetString(1771298123))
                    End If
                    If ReportBuilder.ColumnMap(10) <> 0 Then
                        ReportView.SetCell(4, ReportBuilder.ColumnMap(10), StringTable.GetString(1771146851))
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(10), StringTable.GetString(1771146825))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(10), StringTable.GetString(1771146876))
                    End If
                    If ReportBuilder.ColumnMap(11) <> 0 Then
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(11), StringTable.GetString(1771298136))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(11), StringTable.GetString(1771298134))
                    End If
                    If ReportBuilder.ColumnMap(12) <> 0 Then
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(12), StringTable.GetString(1771163829))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(12), StringTable.GetString(1771298468))
                    End If
                    If ReportBuilder.ColumnMap(13) <> 0 Then
                        ReportView.SetCell(4, ReportBuilder.ColumnMap(13), StringTable.GetString(1771298481))
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(13), StringTable.GetString(1771298447))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(13), StringTable.GetString(1771298459))
                    End If
                    ' Logical columns 14 and 17 get a three-line caption under the matching Scheme
                    ' and a two-line one otherwise.
                    If ReportBuilder.ColumnMap(14) <> 0 Then
                        If ReportBuilder.Scheme = StringTable.GetString(1771157603) Then
                            ReportView.SetCell(4, ReportBuilder.ColumnMap(14), StringTable.GetString(1771146851))
                            ReportView.SetCell(5, ReportBuilder.ColumnMap(14), StringTable.GetString(1771068296))
                            ReportView.SetCell(6, ReportBuilder.ColumnMap(14), StringTable.GetString(1771298537))
                        Else
                            ReportView.SetCell(5, ReportBuilder.ColumnMap(14), StringTable.GetString(1771146851))
                            ReportView.SetCell(6, ReportBuilder.ColumnMap(14), StringTable.GetString(1771298555))
                        End If
                    End If
                    If ReportBuilder.ColumnMap(15) <> 0 Then
                        ReportView.SetCell(4, ReportBuilder.ColumnMap(15), StringTable.GetString(1771146825))
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(15), StringTable.GetString(1771175070))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(15), StringTable.GetString(1771068296))
                    End If
                    If ReportBuilder.ColumnMap(16) <> 0 Then
                        ReportView.SetCell(4, ReportBuilder.ColumnMap(16), StringTable.GetString(1771175070))
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(16), StringTable.GetString(1771146825))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(16), StringTable.GetString(1771146876))
                    End If
                    If ReportBuilder.ColumnMap(17) <> 0 Then
                        If ReportBuilder.Scheme = StringTable.GetString(1771157603) Then
                            ReportView.SetCell(4, ReportBuilder.ColumnMap(17), StringTable.GetString(1771146851))
                            ReportView.SetCell(5, ReportBuilder.ColumnMap(17), StringTable.GetString(1771298506))
                            ReportView.SetCell(6, ReportBuilder.ColumnMap(17), StringTable.GetString(1771298522))
                        Else
                            ReportView.SetCell(5, ReportBuilder.ColumnMap(17), StringTable.GetString(1771146851))
                            ReportView.SetCell(6, ReportBuilder.ColumnMap(17), StringTable.GetString(1771165602))
                        End If
                    End If
                    If ReportBuilder.ColumnMap(18) <> 0 Then
                        ' This test compares Scheme with a different table string than the other
                        ' header branches use.
                        If ReportBuilder.Scheme = StringTable.GetString(1771298349) Then
                            ReportView.SetCell(4, ReportBuilder.ColumnMap(18), StringTable.GetString(1771146851))
                            ReportView.SetCell(5, ReportBuilder.ColumnMap(18), StringTable.GetString(1771165602))
                            ReportView.SetCell(6, ReportBuilder.ColumnMap(18), StringTable.GetString(1771298342))
                        Else
                            ReportView.SetCell(5, ReportBuilder.ColumnMap(18), StringTable.GetString(1771146851))
                            ReportView.SetCell(6, ReportBuilder.ColumnMap(18), StringTable.GetString(1771298312))
                        End If
                    End If
                    If ReportBuilder.ColumnMap(19) <> 0 Then
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(19), StringTable.GetString(1771146775))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(19), StringTable.GetString(1771298108))
                    End If
                    If ReportBuilder.ColumnMap(20) <> 0 Then
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(20), StringTable.GetString(1771146775))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(20), StringTable.GetString(1771298328))
                    End If
                    If ReportBuilder.ColumnMap(21) <> 0 Then
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(21), StringTable.GetString(1771298411))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(21), StringTable.GetString(1771146825))
                    End If
                    If ReportBuilder.ColumnMap(22) <> 0 Then
                        ReportView.SetCell(4, ReportBuilder.ColumnMap(22), ReportBuilder.InputLines(ReportBuilder.CurrentIndex))
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(22), StringTable.GetString(1771303224))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(22), StringTable.GetString(1771298424))
                    End If
                    If ReportBuilder.ColumnMap(23) <> 0 Then
                        ReportView.SetCell(4, ReportBuilder.ColumnMap(23), StringTable.GetString(1771146775))
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(23), StringTable.GetString(1771298377))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(23), StringTable.GetString(1771163829))
                    End If
                    ReportView.SetCell(5, 2, StringTable.GetString(1771293704))
                    ReportView.SetCell(6, 2, StringTable.GetString(1771144067))
                    ' With Basis 1, column 2 gets its row-4 caption, and the captions at
                    ' ColumnMap(9) are rewritten. Logical column 9 is never zeroed, so its mapped
                    ' position is always valid here.
                    If ReportBuilder.Basis = 1 Then
                        ReportView.SetCell(4, 2, StringTable.GetString(1771146764))
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(9), StringTable.GetString(1771298123))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(9), StringTable.GetString(1771298393))
                    End If
                    ' Logical column 21's caption is rewritten after the general header pass. The
                    ' matching Scheme replaces all three rows, and any other Scheme replaces only
                    ' row 6.
                    If ReportBuilder.Scheme = StringTable.GetString(1771157603) Then
                        If ReportBuilder.ColumnMap(21) <> 0 Then
                            ReportView.SetCell(4, ReportBuilder.ColumnMap(21), StringTable.GetString(1771298411))
                            ReportView.SetCell(5, ReportBuilder.ColumnMap(21), StringTable.GetString(1771298729))
                            ReportView.SetCell(6, ReportBuilder.ColumnMap(21), StringTable.GetString(1771163829))
                        End If
                    Else
                        If ReportBuilder.ColumnMap(21) <> 0 Then
                            ReportView.SetCell(6, ReportBuilder.ColumnMap(21), StringTable.GetString(1771146825))
                        End If
                    End If

                    ' The summary pass fills its rows through FillReportRows with ActiveIndex 1.
                    ' Item passes reload the records, recompute cash flows where needed, test for
                    ' emptiness and fill the rows through PopulateSheet.
                    If lineNumber > firstLine And ReportView.SheetCount > 1 Then
                        ReportBuilder.ActiveIndex = 1
                        ReportView.ActiveSheetIndex = sheetNumber
                        FillReportRows()
                    Else
                        ReportBuilder.BasePath = ReportBuilder.CurrentFolder
                        If lineNumber <= firstLine Or lineNumber = 1 Then
                            ReportBuilder.LoadRecords()
                            checkedFlag = 0
                            ' checkedFlag keeps CalculateCashFlows to at most one call per pass.
                            ' It runs when the period count was narrowed, or otherwise under the
                            ' matching Scheme, and in both cases only for a real item, not the
                            ' summary.
                            If savedCount <> ReportBuilder.CurrentIndex And ReportBuilder.ActiveIndex <= ReportBuilder.ItemCount Then
                                ReportBuilder.CalculateCashFlows()
                                checkedFlag = 1
                            End If
                            If checkedFlag = 0 AndAlso (ReportBuilder.Scheme = StringTable.GetString(1771157603) And ReportBuilder.ActiveIndex <= ReportBuilder.ItemCount) Then
                                ReportBuilder.CalculateCashFlows()
                            End If
                        End If
                        ' The sheet starts out marked empty. It is cleared as soon as any period's
                        ' Balances2 or Balances value counts as significant.
                        ReportBuilder.SheetEmpty(sheetNumber) = 1
                        For row = 1 To ReportBuilder.CurrentIndex
                            ' A value counts when it is nonzero, above 0.0001 (tested as value + 1
                            ' > 1.0001) and below 1.5e10. So 0.00005 and any negative value leave
                            ' the sheet empty, while 0.5 does not.
                            If ReportBuilder.Balances2(row) <> 0 And ReportBuilder.Balances2(row) + 1 > 1.0001 And ReportBuilder.Balances2(row) < 15000000000.0# Then
                                ReportBuilder.SheetEmpty(sheetNumber) = 0
                            End If
                            If ReportBuilder.SheetEmpty(sheetNumber) = 1 Then
                                If ReportBuilder.Balances(row) <> 0 And ReportBuilder.Balances(row) + 1 > 1.0001 And ReportBuilder.Balances(row) < 15000000000.0# Then
                                    ReportBuilder.SheetEmpty(sheetNumber) = 0
                                End If
                            End If
                        Next row
                        ' Only sheets with significant data add to the running totals, averages,
                        ' highs and lows. Empty sheets would otherwise skew them.
                        If ReportBuilder.SheetEmpty(sheetNumber) = 0 Then
                            Me.AccumulateStatistics(col, lineNumber, totals, averages, highs, lows)
                        End If
                        ' PopulateSheet reads the current line from ConfigFileLoader.CurrentLine,
                        ' so it has to be set before the call.
                        ConfigFileLoader.CurrentLine = lineNumber
                        PopulateSheet()
                    End If
                    ' The row count is trimmed to the data actually shown. The summary keeps all
                    ' periods, while an item sheet starts at its group, e.g. CurrentIndex 24 and
                    ' group 5 give 24 - 5 + 9 = 28 rows.
                    If lineNumber > firstLine And GetInstance().ReportView.SheetCount > 1 Then
                        GetInstance().ReportView.SetRowCount(ReportBuilder.CurrentIndex - 1 + 2 + 6 + 1)
                    Else
                        GetInstance().ReportView.SetRowCount(ReportBuilder.CurrentIndex - ReportBuilder.ItemGroups(lineNumber) + 2 + 6 + 1)
                    End If
                    ' The final row count of each sheet is kept in SheetRowCounts for later use by
                    ' sheet number.
                    ReportBuilder.SheetRowCounts(sheetNumber) = GetInstance().ReportView.RowCount()
                    ' A sheet without significant data has its body cleared from row 7 to the
                    ' second-to-last row, columns 2 onward. A single notice then goes in column 1
                    ' of the last row, set smaller when Basis is not 1.
                    If ReportBuilder.SheetEmpty(sheetNumber) <> 0 Then
                        For row = 7 To GetInstance().ReportView.RowCount() - 1
                            For cellColumn = 2 To GetInstance().ReportView.ColumnCount()
                                GetInstance().ReportView.SetCell(row, cellColumn, String.Empty)
                            Next cellColumn
                        Next row
                        GetInstance().ReportView.SetCell(GetInstance().ReportView.RowCount(), 1, StringTable.GetString(1771298747))
                        GetInstance().ReportView.SelectRange(GetInstance().ReportView.RowCount(), 1, GetInstance().ReportView.RowCount(), 1)
                        GetInstance().ReportView.SetAlignment(CType(1, SpreadsheetGear.HAlign), False, CType(2, SpreadsheetGear.VAlign), 0)
                        If ReportBuilder.Basis <> 1 Then
                            GetInstance().ReportView.SelectRange(GetInstance().ReportView.RowCount(), 1, GetInstance().ReportView.RowCount(), 1)
                            GetInstance().ReportView.SetFontSize(9)
                        End If
                    End If
                    ' Totals are written and checked only on sheets that hold data.
                    If ReportBuilder.SheetEmpty(sheetNumber) = 0 Then
                        Me.ApplyTotalsAndVerify()
                    End If
                    ' ExtendedFlag chooses Legal paper over Letter. GridMode 1 also turns on
                    ' printed gridlines and headings at 300 quality.
                    pageSetup = ReportView.ActiveWorksheet.PageSetup
                    If ReportBuilder.ExtendedFlag <> 0 Then
                        pageSetup.PaperSize = SpreadsheetGear.PaperSize.Legal
                    Else
                        pageSetup.PaperSize = SpreadsheetGear.PaperSize.Letter
                    End If
                    If ReportBuilder.GridMode = 1 Then
                        GetInstance().ReportView.PrintGridlines = True
                        GetInstance().ReportView.PrintHeadings = True
                        GetInstance().ReportView.SetPrintQuality(300)
                    End If
                    ' The matching Scheme adds one column at logical column 12's mapped position,
                    ' draws a vertical line down it and gives it a three-row caption.
                    If ReportBuilder.Scheme = StringTable.GetString(1771157603) Then
                        mapIndex = 12
                        ReportView.SetColumnCount(ReportView.ColumnCount() + 1)
                        ReportView.DrawLine(4, ReportBuilder.ColumnMap(mapIndex), ReportView.RowCount(), ReportBuilder.ColumnMap(mapIndex), ColumnAnchor.Vertical)
                        ReportView.SetCell(4, ReportBuilder.ColumnMap(mapIndex), StringTable.GetString(1771298670))
                        ReportView.SetCell(5, ReportBuilder.ColumnMap(mapIndex), StringTable.GetString(1771298674))
                        ReportView.SetCell(6, ReportBuilder.ColumnMap(mapIndex), StringTable.GetString(1771298522))

                        ' lastDataRow is reset for each sheet before the upward scan for the last
                        ' row with text in column 2. If no row from 7 down has text, it stays 0
                        ' and the fill loop below does nothing.
                        rowIndex = ReportView.RowCount()
                        lastDataRow = 0
                        ' The scan runs up from the bottom for the last row with text in column 2.
                        ' lastDataRow is declared outside the loop and is reset for each
                        ' sheet.
                        Do While rowIndex >= 7
                            If Len(ReportView.GetCellText(rowIndex, 2)) <> 0 Then
                                lastDataRow = rowIndex
                                Exit Do
                            End If
                            rowIndex = rowIndex - 1
                        Loop
                        ' Each cell becomes the cell above plus the cell to its left, so the
                        ' column holds a running sum of its left neighbour. If row 7 holds 10 and
                        ' the left cells of rows 8 and 9 hold 20 and 5, the rows read 10, 30 and
                        ' 35.
                        For rowIndex = 7 To lastDataRow
                            ReportView(rowIndex, ReportBuilder.ColumnMap(mapIndex)) = ReportView(rowIndex - 1, ReportBuilder.ColumnMap(mapIndex)) + ReportView(rowIndex, ReportBuilder.ColumnMap(mapIndex) - 1)
                        Next rowIndex
                    End If
                    ' The three title rows are set to 13 points. Text in row 3 column 2 longer
                    ' than 33 characters drops to 10 points to fit.
                    GetInstance().ReportView.SelectRange(1, -1, 3, -1)
                    GetInstance().ReportView.SetFontSize(13)
                    If Len(ReportView.GetCellText(3, 2)) > 33 Then
                        GetInstance().ReportView.SelectRange(3, 2, 3, 2)
                        GetInstance().ReportView.SetFontSize(10)
                    End If
                    ' Starting at the used range's width, the scan moves left to the last column
                    ' with text in header row 6. Columns beyond it count as outside the table for
                    ' borders and hiding.
                    lastColumn = ReportView.ActiveWorksheet.UsedRange.ColumnCount
                    colIndex = lastColumn
                    Do While colIndex >= 2
                        If Len(ReportView.GetCellText(6, colIndex)) > 0 Then
                            lastColumn = colIndex
                            Exit Do
                        End If
                        colIndex = colIndex - 1
                    Loop

                    totalRows = ReportView.RowCount()
                    ReportView.SetWrapText(False)
                    ReportView.CenterHorizontally = False

                    ' The Cells ranges are zero-based, so (6, 0) to (totalRows - 1, lastColumn -
                    ' 1) covers sheet rows 7 to totalRows and columns 1 to lastColumn.
                    ReportView.ActiveWorksheet.Cells(6, 0, totalRows - 1, lastColumn - 1).Borders.LineStyle = CType(6, SpreadsheetGear.LineStyle)
                    ReportView.ActiveWorksheet.Cells(6, 0, totalRows - 1, lastColumn - 1).Borders.Weight = CType(0, SpreadsheetGear.BorderWeight)
                    ReportView.ActiveWorksheet.Cells(6, 0, totalRows - 1, lastColumn - 1).Borders.Color = SpreadsheetGear.Colors.DarkSlateGray

                    addressColumn = lastColumn
                    ' The zero-based cell (1, lastColumn) lies one column right of the table. Its
                    ' address is split on a table string, element 1 is kept and another table
                    ' string is appended. Every column in the resulting address is hidden.
                    columnAddress = ReportView.ActiveWorksheet.Cells(1, CInt(addressColumn)).Address
                    columnAddress = Split(ReportView.ActiveWorksheet.Cells(1, CInt(addressColumn)).Address, StringTable.GetString(1771146887), -1, CompareMethod.Binary)(1)
                    columnAddress = columnAddress & StringTable.GetString(1771124106)
                    ReportView.ActiveWorksheet.Cells(columnAddress).Columns.Hidden = True
                    hiddenRows = String.Empty
                    ' Rows are hidden from totalRows + 1 onward when the last row's column 1
                    ' contains the table text, and from totalRows + 2 onward otherwise.
                    If InStr(1, ReportView.GetCellText(totalRows, 1), StringTable.GetString(1771298628), CompareMethod.Binary) > 0 Then
                        hiddenRows = Trim(Str(totalRows + 1) & StringTable.GetString(1771048704))
                    Else
                        hiddenRows = Trim(Str(totalRows + 2) & StringTable.GetString(1771048704))
                    End If
                    ReportView.ActiveWorksheet.Cells(hiddenRows).Rows.Hidden = True
                    ' Tall tables print portrait and wide ones landscape. For example, 40 rows
                    ' over 10 columns gives 4.0 and portrait, while 30 rows over 10 columns gives
                    ' 3.0 and landscape.
                    If (CDbl(totalRows) / CDbl(lastColumn)) > 3.5 Then
                        ReportView.PrintLandscape = False
                    Else
                        ReportView.PrintLandscape = True
                    End If
                    GetInstance().ReportView.SelectRange(7, 2, 7, 2)
                End If

                ' ReportKind 1 shows BasePath in row 3, column 5, shrinking the font as the text
                ' grows: over 70 characters 11 points, over 100 characters 8, over 115 characters
                ' 7. BasePath is set only on item passes, so the summary shows the last item's
                ' value.
                If ReportBuilder.ReportKind = 1 Then
                    ReportView.SetCell(3, 5, StringTable.GetString(1771090843) & ReportBuilder.BasePath)
                    If Len(ReportBuilder.BasePath) > 70 Then
                        ReportView.SelectRange(3, 5, 3, 5)
                        ReportView.SetFontSize(11)
                        If Len(ReportBuilder.BasePath) > 100 Then
                            ReportView.SetFontSize(8)
                        End If
                        If Len(ReportBuilder.BasePath) > 115 Then
                            ReportView.SetFontSize(7)
                        End If
                    End If
                End If
                ' In compact mode under the matching Scheme, a difference column is inserted on
                ' each sheet that was built. lastRow is found by the same upward scan for text in
                ' column 2.
                If ReportBuilder.CompactFlag And ReportBuilder.Scheme = StringTable.GetString(1771157603) And (ReportBuilder.ItemGroups(lineNumber) <= ReportBuilder.CurrentIndex Or lineNumber = ReportBuilder.ItemCount + 1) Then
                    scanRow = ReportView.ActiveWorksheet.UsedRange.RowCount
                    Do While scanRow >= 7
                        If Len(ReportView.GetCellText(scanRow, 2)) <> 0 Then
                            lastRow = scanRow
                            Exit Do
                        End If
                        scanRow = scanRow - 1
                    Loop

                    ' The search stops at the column whose row-5 caption matches, and cutColumn is
                    ' only recorded before that stop. This keeps cutColumn left of the insertion
                    ' point, so its index still holds after the insert.
                    For colIndex = 1 To ReportView.ActiveWorksheet.UsedRange.ColumnCount
                        If ReportView.GetCellText(6, colIndex) = StringTable.GetString(1771298537) Then
                            cutColumn = colIndex
                        End If
                        If Trim(ReportView.GetCellText(5, colIndex)) = StringTable.GetString(1771165602) Then
                            insertColumn = colIndex + 1
                            Exit For
                        End If
                    Next colIndex

                    ' The zero-based column insertColumn - 1 is sheet column insertColumn.
                    ' Inserting there pushes the existing columns right, and the new column and
                    ' its neighbour get fresh captions.
                    ReportView.ActiveWorksheet.Cells(0, insertColumn - 1, 0, insertColumn - 1).EntireColumn.Insert()
                    ReportView.SetCell(4, insertColumn, StringTable.GetString(1771146851))
                    ReportView.SetCell(5, insertColumn, StringTable.GetString(1771165602))
                    ReportView.SetCell(6, insertColumn, StringTable.GetString(1771298342))
                    ReportView.SetCell(4, insertColumn + 1, StringTable.GetString(1771146851))
                    ReportView.SetCell(5, insertColumn + 1, StringTable.GetString(1771046178))
                    ReportView.SetCell(6, insertColumn + 1, StringTable.GetString(1771296931))

                    ' Each data row of the new column holds column 2 minus the cutColumn value.
                    ' For example, 500 and 120 give 380.
                    For scanRow = 7 To lastRow
                        ReportView(scanRow, insertColumn) = ReportView(scanRow, 2) - ReportView(scanRow, cutColumn)
                    Next scanRow
                End If

                ' Column widths are refitted from row 4 down, so the final header and data text on
                ' every sheet fit.
                GetInstance().ReportView.AutoFitRange(4, 2, GetInstance().ReportView.RowCount() + 1, GetInstance().ReportView.ColumnCount(), True)
                GetInstance().ReportView.SelectCell(7, 2)
            End If
        Next lineNumber

        ' Both reformatting blocks run only when the loop bound left in shift equals 100, that is
        ' when the last pass was number 100. Each then walks every sheet and reuses shift as the
        ' sheet index.
        If shift = 100 Then
            For shift = 1 To GetInstance().ReportView.SheetCount
                GetInstance().ReportView.ActiveSheetIndex = shift
                col = 0
                If ReportBuilder.Basis <> 1 Then
                    GetInstance().ReportView.SetBorder(-1, 9, -1, 10, ColumnAnchor.Grid)
                    col = 2
                End If
                If ReportBuilder.Basis <> 1 Then
                    GetInstance().ReportView.SetBorder(-1, 14 - col, -1, 15 - col, ColumnAnchor.Grid)
                    col = col + 3
                End If
            Next shift
        End If

        If shift = 100 Then
            For shift = 1 To GetInstance().ReportView.SheetCount
                GetInstance().ReportView.ActiveSheetIndex = shift
                If ReportBuilder.Basis <> 1 Then
                    GetInstance().ReportView.HideRange(-1, 9, -1, 10)
                    GetInstance().ReportView.HideRange(-1, 14, -1, 15)
                    GetInstance().ReportView.HideRange(-1, 19, -1, 19)
                End If
                If ReportBuilder.Scheme <> StringTable.GetString(1771157603) Then
                    GetInstance().ReportView.HideRange(-1, 11, -1, 12)
                    GetInstance().ReportView.HideRange(-1, 20, -1, 21)
                End If
                GetInstance().ReportView.SetRangeStyle(7, 8, 7, 9, CType(Me.Left, ColumnAnchor))
                If ReportBuilder.Basis <> 1 Then
                    GetInstance().ReportView.SetColumnCount(GetInstance().ReportView.ColumnCount() - 5)
                End If
                If ReportBuilder.Scheme <> StringTable.GetString(1771157603) Then
                    GetInstance().ReportView.SetColumnCount(GetInstance().ReportView.ColumnCount() - 4)
                End If
            Next shift
        End If

        ' When the report covers fewer periods than were loaded, or the matching Scheme is in use,
        ' the copy, cut and paste items are hidden.
        If ReportBuilder.SelectedIndex > 0 AndAlso (ReportBuilder.SelectedIndex < savedCount Or ReportBuilder.Scheme = StringTable.GetString(1771157603)) Then
            GetCopyItem.Visible = False
            GetCutItem.Visible = False
            PasteItem.Visible = False
        End If

        ' Recalculates and marks the report ready, then returns to sheet 1 and hides the progress
        ' menu item. Cut stays disabled after every build.
        ReportView.Recalculate(False)
        ReportBuilder.ReportReady = 1
        GetInstance().ReportView.ActiveSheetIndex = 1
        ReportBuilder.PendingAction = 1
        MainForm4.GetInstance().FileMenuItem.Visible = False
        ReportView.ShowTabs = True
        MainForm4.GetInstance().FileMenuItem.Visible = False
        ' Puts back the period count saved on entry, undoing the narrowing to SelectedIndex. The
        ' second recalculation runs after this restore.
        ReportBuilder.CurrentIndex = savedCount
        ReportView.Recalculate(False)
        GetCutItem.Enabled = False
        ' The extra option item's visibility follows ExtraOptionFlag, and only the value 1 shows
        ' it.
        If ReportBuilder.ExtraOptionFlag = 1 Then
            ExtraOptionItem.Visible = True
        Else
            ExtraOptionItem.Visible = False
        End If
        Return
' Error exit: restores CurrentIndex like the normal path and sets ErrorFlag so other code can see
' that the build failed.
L0:
        ReportBuilder.CurrentIndex = savedCount
        ConfigFileLoader.ErrorFlag = 1
    End Sub

End Class
