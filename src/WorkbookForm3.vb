' MDI child form that lays out a per-item report on a SpreadsheetGear grid, recalculates it after
' edits, and saves, opens, exports or prints it. LoadReport runs from the constructor. It picks
' and loads the file, writes one row per item from row 7 with the item index in column 1, then
' formats, locks and shades the input columns before calling BuildReport. BuildReport reads the
' edited inputs back into bw arrays, recalculates each row and rewrites the result, status,
' breakdown and total columns. bw.cdg blocks rebuilds until loading ends, bw.bqk blocks re-entry
' during a build, and GetInstance hands out one shared default form.
Partial Public NotInheritable Class WorkbookForm3
    ''' <summary>
    ''' Shared form handed out by GetInstance. Disposal or SetInstance(Nothing) makes the next
    ''' GetInstance construct a new form, which runs LoadReport again.
    ''' </summary>
    Private Shared defaultInstance As WorkbookForm3
    ''' <summary>
    ''' True only while GetInstance runs New. It tells the constructor to register itself as the
    ''' default instance without the entry-point check.
    ''' </summary>
    Private Shared initializingDefault As Boolean
    ''' <summary>
    ''' Receives this form on every Resize through ReportFormName.
    ''' </summary>
    Private layoutRecorder As ControlLayoutRecorder = New ControlLayoutRecorder()

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' BuildReport writes its caption into MdiParent.Text, so the parent is attached before
        ' LoadReport can run.
        MdiParent = AppHost.GetInstance()
        ' defaultInstance is set here, before LoadReport runs. GetInstance calls made during loading
        ' therefore return this form and do not construct another one.
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            If initializingDefault Then
                defaultInstance = Me
            Else
                ' Outside GetInstance, a form constructed directly registers itself as the default
                ' only when this class is the declaring type of the program's entry point.
                Try
                    ' EntryPoint is Nothing when no executable entry assembly exists. The
                    ' resulting exception is swallowed and defaultInstance stays unset.
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        defaultInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        ' LoadReport runs inside the constructor, so every new instance reads its file, may show
        ' dialogs and builds the grid before the caller receives the form. That includes one made
        ' by GetInstance after SetInstance(Nothing). The designer skips this step.
        If Not Me.DesignMode Then
            LoadReport(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Builds a new default instance when none exists, or when the current one was disposed or
    ''' cleared by SetInstance(Nothing). initializingDefault is true only around the New call, so the
    ''' constructor takes the branch that registers itself.
    ''' </summary>
    Public Shared Function GetInstance() As WorkbookForm3
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            'this is the first time the default instance has been accessed so set it
            initializingDefault = True
            defaultInstance = New WorkbookForm3
            initializingDefault = False
        End If
        Return defaultInstance
    End Function

    ''' <summary>
    ''' Callers pass Nothing after closing the form, so the next GetInstance builds and loads a
    ''' fresh form.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal instance As WorkbookForm3)
        defaultInstance = instance
    End Sub

    ''' <summary>
    ''' Recalculates every item row from the values now in the grid and rewrites the derived cells.
    ''' LoadReport calls it once at the end, and the cell-change, menu and column-toggle handlers
    ''' call it again. Rows run from 7 to the row before the totals row, and each row's column 1
    ''' gives the item index used for every bw array. Column positions are rebuilt here with the
    ''' same rules LoadReport uses, so a layout change must be made in both methods.
    ''' </summary>
    Public Sub BuildReport()
        Dim columnSum As Double
        Dim col As Integer
        Dim totals(,) As Double
        Dim rowIndex, headerCol, statusCol, totalRow, unitsRow, labelRow, nextCol As Integer
        Dim colIndex As Integer = 0
        Dim sumAmount As Double
        Dim itemRows, finalCol, titleRow, isCarried, lastItemRow As Integer
        Dim excess As Double
        Dim headerOffset, totalCol, zeroCol, firstRow As Integer
        Dim sumTotals, sumFinalRatio, sumRatio, turnover As Double
        Dim lastCol As Long
        Dim unitCost As Double
        Dim factorCol, combinedCol As Integer
        Dim sumTotal, sumAccrual, sumSurplus, sumFactors As Double
        Dim firstCell As SpreadsheetGear.IRange
        Dim lastRow As Long
        Dim hideColumns As String
        Dim pagesTall As Integer = 0
        Dim rowsPerPage As Integer = 0
        headerCol = 0
        zeroCol = 0
        Dim hasShortfall As Integer
        Dim adjustedProceeds As Double = 0
        unitCost = 0
        excess = 0
        col = 0
        isCarried = 0
        rowIndex = 0
        hasShortfall = 0
        lastItemRow = 0
        totalRow = 0
        itemRows = 0
        firstRow = 0
        labelRow = 0
        unitsRow = 0
        titleRow = 0
        headerOffset = 0
        statusCol = 0
        Dim amountCol As Integer = 0
        totalCol = 0
        factorCol = 0
        finalCol = 0
        nextCol = 0
        combinedCol = 0
        sumTotal = 0
        sumAccrual = 0
        sumSurplus = 0
        sumTotals = 0
        sumFactors = 0
        sumFinalRatio = 0
        sumRatio = 0
        sumAmount = 0
        turnover = 0
        ' Every runtime error jumps to L0, which sets ErrorFlag, beeps and resumes at the next
        ' statement. The method therefore keeps going to its end, and the bqk reset at the bottom
        ' still happens even when a row fails.
        On Error GoTo L0
        ' While bqk is 1 the RangeChanged handler does not start another build, so the many cell
        ' writes below do not re-enter this method.
        bw.bqk = 1
        MdiParent.Text = StringTable.drh(1771287895) & bw.ReportName
        GetInstance().Text = String.Empty
        WorkbookView.ActiveWorksheet.ProtectContents = False
        WorkbookView.SetFormattedCell(1, 2, bw.ReportName)
        ' Row 1, column 7 shows the current time shifted by DayOffset, in a DateAdd interval taken
        ' from StringTable.
        WorkbookView.SetFormattedCell(1, 7, Convert.ToString(DateAdd(StringTable.drh(1771143652), bw.DayOffset, Now)))
        WorkbookView.SetFormattedCell(2, 2, StringTable.drh(1771288254) & bw.InputLines(bw.CurrentIndex + 1) & StringTable.drh(1771288196))
        ' The prefix plus the file name is measured against 120 characters. Both branches write
        ' the same text; a long caption outside Mode 5 is only reduced to font size 9.
        If Len(StringTable.drh(1771288267) & bw.FileName) > 120 And Not (bw.Mode = 5) Then
            WorkbookView.SetFormattedCell(3, 2, StringTable.drh(1771288267) & bw.FileName)
            WorkbookView.SelectRange(3, 2, 3, 2)
            WorkbookView.SetFontSize(9)
        Else
            WorkbookView.SetFormattedCell(3, 2, StringTable.drh(1771288267) & bw.FileName)
        End If
        If bw.Precision = -3 Then
            WorkbookView.SetFormattedCell(4, 2, StringTable.drh(1771143676))
        End If
        ' Row 0 of totals accumulates sheet-wide sums for each component. Rows 1 to ItemCount hold
        ' one item's components 0 to 6, indexed by the item number from column 1, not by grid row.
        totals = New Double(bw.ItemCount, 6) {}
        sumAmount = 0
        sumRatio = 0
        sumFinalRatio = 0
        sumFactors = 0
        sumTotals = 0
        sumSurplus = 0
        sumAccrual = 0
        sumTotal = 0
        ' Column layout: inputs start at 7. Mode above 4 adds two columns, Basis 1 adds five (a
        ' factor pair, a total pair and an amount), Category 5 or more adds two, and status sits
        ' three past the end. With Mode 5, Basis 1 and Category below 5: finalCol 8, factorCol 10,
        ' totalCol 12, amountCol 13, nextCol 14, statusCol 17. With none of these options
        ' statusCol is 10, leaving columns 7 to 9 for the three results.
        nextCol = 7
        If bw.Mode > 4 Then
            finalCol = nextCol + 2 - 1
            nextCol = nextCol + 2
        End If
        If bw.Basis = 1 Then
            factorCol = nextCol + 2 - 1
            nextCol = nextCol + 2
            totalCol = nextCol + 2 - 1
            nextCol = nextCol + 2
            amountCol = nextCol + 1 - 1
            nextCol = nextCol + 1
        End If
        If bw.Category >= 5 Then
            nextCol = nextCol + 2
        End If
        statusCol = nextCol + 3
        WorkbookView.SetColumnWidthPixels(statusCol, statusCol, 800, False)
        headerOffset = 3
        If bw.Basis = 1 Or bw.Mode > 4 Or bw.Category >= 5 Then
            titleRow = 1 + headerOffset
            unitsRow = 2 + headerOffset
            labelRow = 3 + headerOffset
        Else
            unitsRow = 1 + headerOffset
            labelRow = 2 + headerOffset
        End If
        titleRow = 4
        unitsRow = 5
        labelRow = 6
        Dim lastColumn As Long
        Dim offset As Short
        Dim workbook As SpreadsheetGear.IWorkbook = WorkbookView.ActiveWorkbook
        Dim sheets As SpreadsheetGear.IWorksheets = workbook.Worksheets
        Dim windowInfo As SpreadsheetGear.IWorksheetWindowInfo = WorkbookView.ActiveWorksheetWindowInfo
        ' firstCell is the worksheet range at zero-based row 7, column 2. It is indexed again at
        ' the end of the method to lock the input ranges.
        firstCell = WorkbookView.ActiveWorksheet.Cells(7, 2, 7, 2)
        firstCell(7, 2, 7, 2).Columns.AutoFit()
        firstRow = 7
        Dim hideRows As String
        ' Counts the item rows LoadReport wrote. An item counts only when its text is not blank
        ' and InStr of a StringTable marker plus bw.ceu is not 2. ConfigFileLoader.Index is a
        ' shared variable and is reassigned from column 1 inside the row loop.
        For ConfigFileLoader.Index = 1 To bw.ItemCount
            If Len(Trim(bw.ItemTexts(ConfigFileLoader.Index))) And Not (InStr(1, bw.ItemTexts(ConfigFileLoader.Index), StringTable.drh(1771174617)) + bw.ceu = 2) Then
                itemRows = itemRows + 1
            End If
        Next
        ' Example: 3 counted items give item rows 7, 8 and 9, totalRow 10 and lastItemRow 9. This
        ' count must match the rows LoadReport wrote, because rows are read back by position.
        totalRow = firstRow + itemRows
        lastItemRow = totalRow - 1
        ' The two menu checks mirror ValidFlag; the Enable and Disable handlers flip the checks
        ' and the flag together.
        If bw.ValidFlag = 1 Then
            EnableOptionMenuItem.Checked = True
            DisableOptionMenuItem.Checked = False
        Else
            EnableOptionMenuItem.Checked = False
            DisableOptionMenuItem.Checked = True
        End If
        hasShortfall = 0
        ' Rows whose column 1 is not positive are skipped, so text or blank rows inside the range
        ' are ignored.
        For rowIndex = firstRow To lastItemRow
            If WorkbookView(rowIndex, 1) > 0 Then
                ConfigFileLoader.Index = CInt(WorkbookView(rowIndex, 1))
                bw.ActiveIndex = ConfigFileLoader.Index
                ' An item whose group equals CurrentIndex + 1 is carried. It skips LoadRecords and
                ' Calculate, and its total and surplus come from the simple formulas further down.
                If bw.ItemGroups(ConfigFileLoader.Index) = bw.CurrentIndex + 1 Then
                    isCarried = 1
                Else
                    isCarried = 0
                End If
                If isCarried = 0 Then
                    bw.LoadRecords()
                End If
                ' Column 4 is the editable amount. It is stored back before anything is derived
                ' from it.
                bw.BaseAmounts(ConfigFileLoader.Index) = WorkbookView(rowIndex, 4)
                ' A negative value in column 6 is shifted up by 2, so -0.1 becomes 1.9.
                If WorkbookView(rowIndex, 6) < 0 Then
                    WorkbookView(rowIndex, 6) = WorkbookView(rowIndex, 6) + 2
                End If
                ' When the cell text contains a StringTable marker, the cell is reformatted and
                ' set to 1 plus the parsed number divided by 100, so a parsed 5 is stored as 1.05.
                If InStr(1, WorkbookView.GetCellValueText(rowIndex, 6), StringTable.drh(1771150234)) > 0 Then
                    WorkbookView.SelectRange(rowIndex, 6, rowIndex, 6)
                    WorkbookView.NumberFormat = StringTable.drh(1771091224)
                    WorkbookView(rowIndex, 6) = 1 + bw.ParseNumber(WorkbookView.GetCellValueText(rowIndex, 6)) / 100
                End If
                bw.Averages(ConfigFileLoader.Index) = WorkbookView(rowIndex, 6)
                col = 7
                ' Mode above 4 reads the final-value column at 8 with the same negative shift and
                ' marker rule as column 6, then steps past its pair.
                If bw.Mode > 4 Then
                    col = col + 1
                    If WorkbookView(rowIndex, col) < 0 Then
                        WorkbookView(rowIndex, col) = WorkbookView(rowIndex, col) + 2
                    End If
                    If InStr(1, WorkbookView.GetCellValueText(rowIndex, col), StringTable.drh(1771150234)) > 0 Then
                        WorkbookView(rowIndex, col) = 1 + bw.ParseNumber(WorkbookView.GetCellValueText(rowIndex, col)) / 100
                    End If
                    bw.FinalAmounts(ConfigFileLoader.Index) = WorkbookView(rowIndex, col)
                    col = col + 1
                End If
                ' Basis 1 block. The factor at factorCol defaults to 0.5 when it is zero or
                ' negative while the amount is positive. The total pair follows, with the total at
                ' totalCol and amount times total at totalCol + 1.
                If bw.Basis = 1 Then
                    col = col + 1
                    If WorkbookView(rowIndex, col) <= 0 And WorkbookView(rowIndex, 4) > 0 Then
                        WorkbookView(rowIndex, col) = 0.5
                    End If
                    bw.BaseFactors(ConfigFileLoader.Index) = WorkbookView(rowIndex, col)
                    col = col + 1
                    col = col + 1
                    ' bql(2), filled from the active cell by RangeChanged, plus 1 is compared with
                    ' column numbers. At 4 the direction follows ValidFlag. At totalCol the total
                    ' drives the weighted cell, and at totalCol + 1 the weighted cell drives the
                    ' total. Any other value leaves BaseTotals as it was.
                    If bw.bql(2) + 1 = 4 Then
                        ' With ValidFlag 0 the weighted cell becomes total times amount, so 0.25
                        ' and 200 give 50. With ValidFlag 1 the total becomes weighted divided by
                        ' amount, so 50 and 200 give 0.25. A zero amount leaves the total cell
                        ' unchanged.
                        If bw.ValidFlag = 0 Then
                            bw.BaseTotals(ConfigFileLoader.Index) = WorkbookView(rowIndex, col)
                            WorkbookView(rowIndex, col + 1) = bw.BaseTotals(ConfigFileLoader.Index) * bw.BaseAmounts(ConfigFileLoader.Index)
                        Else
                            If bw.BaseAmounts(ConfigFileLoader.Index) <> 0 Then
                                WorkbookView(rowIndex, col) = WorkbookView(rowIndex, col + 1) / bw.BaseAmounts(ConfigFileLoader.Index)
                            End If
                            bw.BaseTotals(ConfigFileLoader.Index) = WorkbookView(rowIndex, col)
                        End If
                    ElseIf bw.bql(2) + 1 = totalCol Then
                        bw.BaseTotals(ConfigFileLoader.Index) = WorkbookView(rowIndex, col)
                        WorkbookView(rowIndex, col + 1) = bw.BaseTotals(ConfigFileLoader.Index) * bw.BaseAmounts(ConfigFileLoader.Index)
                    ElseIf bw.bql(2) + 1 = totalCol + 1 Then
                        If bw.BaseAmounts(ConfigFileLoader.Index) <> 0 Then
                            WorkbookView(rowIndex, col) = WorkbookView(rowIndex, col + 1) / bw.BaseAmounts(ConfigFileLoader.Index)
                        End If
                        bw.BaseTotals(ConfigFileLoader.Index) = WorkbookView(rowIndex, col)
                    End If
                    col = col + 2
                End If
                ' The per-item inputs are copied into bw's current fields before Calculate.
                ' CarryValue starts at 0 for each row, and carried rows, which skip Calculate,
                ' keep that 0.
                bw.Amount = bw.BaseAmounts(ConfigFileLoader.Index)
                bw.CurrentRate = bw.Averages(ConfigFileLoader.Index)
                If bw.Mode > 4 Then
                    bw.FinalValue = bw.FinalAmounts(ConfigFileLoader.Index)
                End If
                bw.CurrentFactor = bw.BaseFactors(ConfigFileLoader.Index)
                bw.CurrentTotal = bw.BaseTotals(ConfigFileLoader.Index)
                bw.CarryValue = 0
                If isCarried = 0 Then
                    bw.Calculate()
                End If
                ' Carried rows with Basis 1 get Total = amount × factor and Surplus = amount ×
                ' total − Total. Amount 100, factor 0.5 and total 0.8 give Total 50 and Surplus
                ' 30. For other bases Total and Accrual equal the amount and Surplus is 0.
                If isCarried <> 0 Then
                    If bw.Basis = 1 Then
                        bw.Total = bw.Amount * bw.CurrentFactor
                        bw.Surplus = bw.Amount * bw.CurrentTotal - bw.Total
                    Else
                        bw.Total = bw.Amount
                        bw.Accrual = bw.Amount
                        bw.Surplus = 0
                    End If
                End If
                ' The three result cells sit right after the input block. They line up with
                ' statusCol − 3 to statusCol − 1, where the totals row places sumSurplus,
                ' sumAccrual and sumTotal.
                WorkbookView(rowIndex, col) = bw.Surplus
                col = col + 1
                WorkbookView(rowIndex, col) = bw.Accrual - bw.Total
                col = col + 1
                WorkbookView(rowIndex, col) = bw.Total
                col = col + 1
                sumSurplus += bw.Surplus
                sumTotal += bw.Total
                sumAccrual = sumAccrual + bw.Accrual - bw.Total
                sumAmount += bw.BaseAmounts(ConfigFileLoader.Index)
                ' sumRatio collects amount ÷ average, so the totals row can show sumAmount ÷
                ' sumRatio in column 6. Amounts 100 and 200 with averages 2 and 4 give 300 ÷ 100 =
                ' 3. Rows with a non-positive average are left out.
                If bw.Averages(ConfigFileLoader.Index) > 0 Then
                    sumRatio += bw.BaseAmounts(ConfigFileLoader.Index) / bw.Averages(ConfigFileLoader.Index)
                End If
                If bw.Mode > 4 Then
                    If bw.FinalAmounts(ConfigFileLoader.Index) > 0 Then
                        sumFinalRatio += bw.BaseAmounts(ConfigFileLoader.Index) / bw.FinalAmounts(ConfigFileLoader.Index)
                    End If
                End If
                If bw.Basis = 1 Then
                    sumFactors += bw.BaseFactors(ConfigFileLoader.Index) * bw.BaseAmounts(ConfigFileLoader.Index)
                    sumTotals += bw.BaseTotals(ConfigFileLoader.Index) * bw.BaseAmounts(ConfigFileLoader.Index)
                End If
                ' A non-carried row is in shortfall when its amount is below column 3 times its
                ' average, for example 90 < 50 × 2. The row gets one status text, and hasShortfall
                ' adds a note under the totals.
                If bw.BaseAmounts(ConfigFileLoader.Index) < WorkbookView(rowIndex, 3) * bw.Averages(ConfigFileLoader.Index) And isCarried = 0 Then
                    hasShortfall = 1
                    WorkbookView.SetFormattedCell(rowIndex, statusCol, StringTable.drh(1771086411))
                Else
                    WorkbookView.SetFormattedCell(rowIndex, statusCol, StringTable.drh(1771173413))
                End If
                col = col + 1
                If isCarried = 0 Then
                    ' Component 6 applies only when CarryValue is below
                    ' Denominators(CurrentIndex). Calculate runs again with IsProcessing set to 1.
                    ' The gap is then priced at FallbackPrices × CurrentRate, Income is
                    ' subtracted, and the result is scaled by Proceeds ÷ Income.
                    If bw.CarryValue - bw.Denominators(bw.CurrentIndex) < 0 Then
                        bw.IsProcessing = 1
                        bw.Calculate()
                        bw.IsProcessing = 0
                        totals(ConfigFileLoader.Index, 6) = ((bw.CarryValue - bw.Denominators(bw.CurrentIndex)) * bw.FallbackPrices(bw.CurrentIndex) * bw.CurrentRate - bw.Income) * (bw.Proceeds / bw.Income)
                    Else
                        totals(ConfigFileLoader.Index, 6) = 0
                    End If
                    ' turnover = (Amount ÷ CarryValue) ÷ (Balances ÷ Denominators) − 1. Amount
                    ' 120, CarryValue 100, Balances 50 and Denominators 50 give 0.2. If any
                    ' divisor is zero the ratio stays 0, so turnover ends at −1.
                    turnover = 0
                    If Not (bw.CarryValue = 0) And Not (bw.Denominators(bw.CurrentIndex) = 0) And Not (bw.Balances(bw.CurrentIndex) = 0) Then
                        turnover = bw.Amount / bw.CarryValue / (bw.Balances(bw.CurrentIndex) / bw.Denominators(bw.CurrentIndex))
                    End If
                    turnover = turnover - 1
                    ' Component 2 is EndingBalances × turnover, so 0.2 on 500 gives 100. It is
                    ' forced to 0 when turnover is exactly 0 or EndingBalances is not positive.
                    totals(ConfigFileLoader.Index, 2) = bw.EndingBalances(bw.CurrentIndex) * turnover
                    If turnover = 0 Or bw.EndingBalances(bw.CurrentIndex) <= 0 Then
                        totals(ConfigFileLoader.Index, 2) = 0
                    End If
                    ' excess compares the amount with balance × rate. unitCost is ending ÷
                    ' balance, or 0 when the balance is not positive.
                    excess = bw.Amount - bw.Balances(bw.CurrentIndex) * bw.CurrentRate
                    If bw.Balances(bw.CurrentIndex) > 0 Then
                        unitCost = bw.EndingBalances(bw.CurrentIndex) / bw.Balances(bw.CurrentIndex)
                    Else
                        unitCost = 0
                    End If
                    If excess >= 0 Then
                        totals(ConfigFileLoader.Index, 1) = excess * (unitCost - bw.Ratios(bw.CurrentIndex))
                    Else
                        totals(ConfigFileLoader.Index, 1) = excess * unitCost - (bw.Total - bw.Balances2(bw.CurrentIndex))
                    End If
                    ' Components 4 and 3 are computed only for a non-negative excess. A negative
                    ' excess sets component 4 to 0, and also component 3 when Mode is above 1.
                    If excess >= 0 Then
                        If bw.Basis = 1 Then
                            ' Component 4 is (Ratios − CurrentFactor) × excess, so ratio 0.7,
                            ' factor 0.5 and excess 40 give 8.
                            totals(ConfigFileLoader.Index, 4) = (bw.Ratios(bw.CurrentIndex) - bw.CurrentFactor) * excess
                        End If
                        ' Mode 2 fixes FinalValue at 1. Mode 3 sets it to the mean of price × rate
                        ' and price, divided by price. Mode 4 and above keep the FinalValue
                        ' already present, which for Mode above 4 came from FinalAmounts.
                        If bw.Mode > 1 Then
                            If bw.Mode = 2 Then
                                bw.FinalValue = 1
                            End If
                            If bw.Mode = 3 Then
                                bw.Value = (bw.FallbackPrices(bw.CurrentIndex) * bw.CurrentRate + bw.FallbackPrices(bw.CurrentIndex)) / 2
                                If bw.FallbackPrices(bw.CurrentIndex) > 0 Then
                                    bw.FinalValue = bw.Value / bw.FallbackPrices(bw.CurrentIndex)
                                End If
                            End If
                            ' Component 3 = Proceeds ÷ (price × FinalValue) × (price × rate) −
                            ' Proceeds. Mode 2 with rate 1.2 and Proceeds 1000 gives 200. Mode 3
                            ' with price 10 and rate 1.2 gives FinalValue 1.1 and about 90.9.
                            adjustedProceeds = 0
                            If bw.FallbackPrices(bw.CurrentIndex) * bw.CurrentRate > 0 Then
                                adjustedProceeds = bw.Proceeds / (bw.FallbackPrices(bw.CurrentIndex) * bw.FinalValue) * (bw.FallbackPrices(bw.CurrentIndex) * bw.CurrentRate)
                            End If
                            totals(ConfigFileLoader.Index, 3) = adjustedProceeds - bw.Proceeds
                        End If
                    Else
                        totals(ConfigFileLoader.Index, 4) = 0
                        If bw.Mode > 1 Then
                            totals(ConfigFileLoader.Index, 3) = 0
                        End If
                    End If
                    ' Component 5 = (CurrentTotal − ending ÷ balance) × Amount, so total 0.8,
                    ' ending 300, balance 500 and amount 100 give 20. A difference under 0.00001,
                    ' or an amount of 1 or less, gives 0.
                    If bw.Basis = 1 And bw.Balances(bw.CurrentIndex) > 0 Then
                        If Math.Abs(bw.CurrentTotal - bw.EndingBalances(bw.CurrentIndex) / bw.Balances(bw.CurrentIndex)) < 0.00001 Or bw.Amount <= 1 Then
                            totals(ConfigFileLoader.Index, 5) = 0
                        Else
                            totals(ConfigFileLoader.Index, 5) = (bw.CurrentTotal - bw.EndingBalances(bw.CurrentIndex) / bw.Balances(bw.CurrentIndex)) * bw.Amount
                        End If
                    End If
                    ' For a positive amount, component 1 becomes what is left of Surplus after
                    ' components 2 to 6. Components 1 to 6 then add up to Surplus, which column 0
                    ' holds.
                    If bw.Amount > 0 Then
                        totals(ConfigFileLoader.Index, 1) = bw.Surplus - (totals(ConfigFileLoader.Index, 3) + totals(ConfigFileLoader.Index, 2) + totals(ConfigFileLoader.Index, 4) + totals(ConfigFileLoader.Index, 5) + totals(ConfigFileLoader.Index, 6))
                    End If
                Else
                    ' Carried rows put their whole Surplus in component 5 and zero components 1 to
                    ' 4.
                    totals(ConfigFileLoader.Index, 5) = bw.Surplus
                    For zeroCol = 1 To 4
                        totals(ConfigFileLoader.Index, zeroCol) = 0
                    Next
                End If
                ' Amounts below 0.5 replace the breakdown with −Payments(CurrentIndex) in
                ' component 1 and zeros elsewhere. Column 0 is set to Surplus on the next line.
                If bw.Amount < 0.5 Then
                    totals(ConfigFileLoader.Index, 1) = -bw.Payments(bw.CurrentIndex)
                    totals(ConfigFileLoader.Index, 0) = -bw.Payments(bw.CurrentIndex)
                    totals(ConfigFileLoader.Index, 3) = 0
                    totals(ConfigFileLoader.Index, 2) = 0
                    totals(ConfigFileLoader.Index, 4) = 0
                    totals(ConfigFileLoader.Index, 5) = 0
                    totals(ConfigFileLoader.Index, 6) = 0
                End If
                totals(ConfigFileLoader.Index, 0) = bw.Surplus
                ' With Basis 2, component 6 is recalculated as Surplus minus components 2 and 3.
                If bw.Basis = 2 Then
                    totals(ConfigFileLoader.Index, 6) = totals(ConfigFileLoader.Index, 0) - totals(ConfigFileLoader.Index, 2) - totals(ConfigFileLoader.Index, 3)
                End If
                If bw.Basis = 1 Then
                    If bw.Amount < 0.5 And bw.Balances(bw.CurrentIndex) < 0.5 Then
                        totals(ConfigFileLoader.Index, 0) = bw.Surplus
                        totals(ConfigFileLoader.Index, 1) = bw.Surplus
                        For colIndex = 2 To 6
                            totals(ConfigFileLoader.Index, 0) = 0
                        Next
                    End If
                End If
                ' Row 0 accumulates each component over the rows processed so far. The totals-row
                ' cells are written from it once the last item row is reached.
                totals(0, 0) = totals(0, 0) + bw.Surplus
                totals(0, 1) = totals(0, 1) + totals(ConfigFileLoader.Index, 1)
                totals(0, 2) = totals(0, 2) + totals(ConfigFileLoader.Index, 2)
                totals(0, 3) = totals(0, 3) + totals(ConfigFileLoader.Index, 3)
                totals(0, 4) = totals(0, 4) + totals(ConfigFileLoader.Index, 4)
                totals(0, 5) = totals(0, 5) + totals(ConfigFileLoader.Index, 5)
                totals(0, 6) = totals(0, 6) + totals(ConfigFileLoader.Index, 6)
                ' Breakdown columns start right after status: component 2, then component 3 when
                ' Mode is above 1, then component 6. Basis 1 adds components 1, 4 and 5 and their
                ' sum, and the final column holds the sum of all six. With Mode 1, Basis 0 and
                ' statusCol 10 these are columns 11, 12 and 13.
                col = statusCol + 1
                WorkbookView(rowIndex, col) = totals(ConfigFileLoader.Index, 2)
                If bw.Mode > 1 Then
                    col = col + 1
                    WorkbookView(rowIndex, col) = totals(ConfigFileLoader.Index, 3)
                End If
                col = col + 1
                WorkbookView(rowIndex, col) = totals(ConfigFileLoader.Index, 6)
                If bw.Basis = 1 Then
                    col = col + 1
                    WorkbookView(rowIndex, col) = totals(ConfigFileLoader.Index, 1)
                    ' The Basis 1 header cells are rewritten with the same texts on every row
                    ' pass.
                    WorkbookView.SetFormattedCell(4, col, StringTable.drh(1771288273))
                    WorkbookView.SetFormattedCell(5, col, StringTable.drh(1771288070))
                    WorkbookView.SetFormattedCell(6, col, StringTable.drh(1771288087))
                    combinedCol = col
                    ' The totals-row value is written only on the last item row, and only when
                    ' there is more than one item row. This matches the totals-row test near the
                    ' end of the method.
                    If rowIndex = lastItemRow And itemRows > 1 Then
                        WorkbookView(totalRow, col) = totals(0, 1)
                    End If
                    col = col + 1
                    WorkbookView(rowIndex, col) = totals(ConfigFileLoader.Index, 4)
                    WorkbookView.SetFormattedCell(5, col, StringTable.drh(1771288162))
                    WorkbookView.SetFormattedCell(6, col, StringTable.drh(1771288087))
                    If rowIndex = lastItemRow And itemRows > 1 Then
                        WorkbookView(totalRow, col) = totals(0, 4)
                    End If
                    col = col + 1
                    WorkbookView(rowIndex, col) = totals(ConfigFileLoader.Index, 5)
                    WorkbookView.SetFormattedCell(5, col, StringTable.drh(1771288176))
                    WorkbookView.SetFormattedCell(6, col, StringTable.drh(1771288087))
                    If rowIndex = lastItemRow And itemRows > 1 Then
                        WorkbookView(totalRow, col) = totals(0, 5)
                    End If
                    col = col + 1
                    WorkbookView.SetFormattedCell(6, col, StringTable.drh(1771050989))
                    WorkbookView(rowIndex, col) = totals(ConfigFileLoader.Index, 5) + totals(ConfigFileLoader.Index, 4) + totals(ConfigFileLoader.Index, 1)
                    If rowIndex = lastItemRow And itemRows > 1 Then
                        WorkbookView(totalRow, col) = totals(0, 5) + totals(0, 4) + totals(0, 1)
                    End If
                End If
                col = col + 1
                WorkbookView(rowIndex, col) = totals(ConfigFileLoader.Index, 1) + totals(ConfigFileLoader.Index, 2) + totals(ConfigFileLoader.Index, 3) + totals(ConfigFileLoader.Index, 5) + totals(ConfigFileLoader.Index, 4) + totals(ConfigFileLoader.Index, 6)
                ' With Basis 2 the last column shows Balances × CurrentRate instead of the
                ' component sum, and its totals-row cell is set to 1.
                If bw.Basis = 2 Then
                    WorkbookView(rowIndex, col) = bw.Balances(bw.CurrentIndex) * bw.CurrentRate
                End If
                WorkbookView.SelectRange(rowIndex, col, rowIndex, col)
                WorkbookView.NumberFormat = StringTable.drh(1771091042)
                If rowIndex = lastItemRow And itemRows > 1 Then
                    If bw.Basis = 1 Then
                        WorkbookView(totalRow, col) = totals(0, 1) + totals(0, 2) + totals(0, 3) + totals(0, 5) + totals(0, 4) + totals(0, 6)
                    Else
                        WorkbookView(totalRow, col) = 1
                    End If
                End If
                ' ColumnLimit tracks the last column written. The print area, autofit and column
                ' widening below all use it.
                WorkbookView.ColumnLimit = col
            End If
        Next
        WorkbookView.SelectRange(firstRow, statusCol + 1, totalRow, col)
        WorkbookView.NumberFormat = StringTable.drh(1771091042)
        ' The note at totalRow + 2 is set or cleared on every build, so it disappears once no row
        ' is in shortfall.
        If hasShortfall <> 0 Then
            WorkbookView.SetFormattedCell(totalRow + 2, 2, StringTable.drh(1771288142))
        Else
            WorkbookView.SetFormattedCell(totalRow + 2, 2, String.Empty)
        End If
        ' Header rows: titleRow 4 holds group titles, unitsRow 5 unit texts, and labelRow 6 period
        ' labels from InputLines at CurrentIndex and CurrentIndex + 1 in pairs. The header column
        ' walk mirrors the input layout above.
        WorkbookView.SetFormattedCell(labelRow, 2, StringTable.drh(1771146803))
        If bw.Basis = 1 Then
            WorkbookView.SetFormattedCell(unitsRow, 3, StringTable.drh(1771288506))
            WorkbookView.SetFormattedCell(unitsRow, 4, StringTable.drh(1771288506))
            WorkbookView.SelectRange(unitsRow, 3, unitsRow, 4)
            WorkbookView.SetFontSize(9)
        Else
            WorkbookView.SetFormattedCell(unitsRow, 3, StringTable.drh(1771302084))
            WorkbookView.SetFormattedCell(unitsRow, 4, StringTable.drh(1771302084))
        End If
        WorkbookView.SetFormattedCell(unitsRow, 5, StringTable.drh(1771146779))
        WorkbookView.SetFormattedCell(unitsRow, 6, StringTable.drh(1771146779))
        WorkbookView.SetFormattedCell(labelRow, 3, bw.InputLines(bw.CurrentIndex))
        WorkbookView.SetFormattedCell(labelRow, 4, bw.InputLines(bw.CurrentIndex + 1))
        WorkbookView.SetFormattedCell(labelRow, 5, bw.InputLines(bw.CurrentIndex))
        WorkbookView.SetFormattedCell(labelRow, 6, bw.InputLines(bw.CurrentIndex + 1))
        headerCol = 7
        If bw.Mode > 4 Then
            WorkbookView.SetFormattedCell(titleRow, headerCol, StringTable.drh(1771145871))
            WorkbookView.SetFormattedCell(titleRow, headerCol + 1, StringTable.drh(1771145871))
            WorkbookView.SetFormattedCell(titleRow, headerCol - 1, StringTable.drh(1771303422))
            WorkbookView.SetFormattedCell(titleRow, headerCol - 2, StringTable.drh(1771303422))
            WorkbookView.SelectRange(titleRow, headerCol - 2, titleRow, headerCol + 1)
            WorkbookView.SetFontSize(9)
            WorkbookView.SetFormattedCell(unitsRow, headerCol, StringTable.drh(1771146779))
            WorkbookView.SetFormattedCell(unitsRow, headerCol + 1, StringTable.drh(1771146779))
            WorkbookView.SetFormattedCell(labelRow, headerCol, bw.InputLines(bw.CurrentIndex))
            WorkbookView.SetFormattedCell(labelRow, headerCol + 1, bw.InputLines(bw.CurrentIndex + 1))
            headerCol = headerCol + 2
        End If
        If bw.Basis = 1 Then
            WorkbookView.SetFormattedCell(unitsRow, headerCol, StringTable.drh(1771288162))
            WorkbookView.SetFormattedCell(unitsRow, headerCol + 1, StringTable.drh(1771288162))
            WorkbookView.SetFormattedCell(unitsRow, headerCol + 2, StringTable.drh(1771288176))
            WorkbookView.SetFormattedCell(unitsRow, headerCol + 2 + 1, StringTable.drh(1771288176))
            ' The same StringTable suffix marks the column that the column-4 rule reads as input:
            ' the total column when ValidFlag is 0, the weighted column when it is 1.
            If bw.ValidFlag = 0 Then
                WorkbookView.SetFormattedCell(unitsRow, headerCol + 2 + 1, WorkbookView.GetCellValueText(unitsRow, headerCol + 2 + 1) & StringTable.drh(1771149919))
            End If
            WorkbookView.SetFormattedCell(labelRow, headerCol, bw.InputLines(bw.CurrentIndex))
            WorkbookView.SetFormattedCell(labelRow, headerCol + 1, bw.InputLines(bw.CurrentIndex + 1))
            WorkbookView.SetFormattedCell(labelRow, headerCol + 2, bw.InputLines(bw.CurrentIndex))
            WorkbookView.SetFormattedCell(labelRow, headerCol + 3, bw.InputLines(bw.CurrentIndex + 1))
            WorkbookView.SetFormattedCell(unitsRow, headerCol + 4, StringTable.drh(1771284013))
            If bw.ValidFlag = 1 Then
                WorkbookView.SetFormattedCell(unitsRow, headerCol + 4, WorkbookView.GetCellValueText(unitsRow, headerCol + 4) & StringTable.drh(1771149919))
            End If
            WorkbookView.SetFormattedCell(labelRow, headerCol + 4, StringTable.drh(1771068296))
            headerCol = headerCol + 5
        End If
        If bw.Category >= 5 Then
            WorkbookView.SetFormattedCell(unitsRow, headerCol, StringTable.drh(1771288448))
            WorkbookView.SetFormattedCell(unitsRow, headerCol + 1, StringTable.drh(1771288448))
            WorkbookView.SetFormattedCell(labelRow, headerCol, bw.InputLines(bw.CurrentIndex))
            WorkbookView.SetFormattedCell(labelRow, headerCol + 1, bw.InputLines(bw.CurrentIndex + 1))
            headerCol = headerCol + 2
        End If
        WorkbookView.SetFormattedCell(unitsRow, headerCol, StringTable.drh(1771146851))
        WorkbookView.SetFormattedCell(labelRow, headerCol, StringTable.drh(1771046178))
        headerCol = headerCol + 1
        WorkbookView.SetFormattedCell(unitsRow, headerCol, StringTable.drh(1771146851))
        WorkbookView.SetFormattedCell(labelRow, headerCol, StringTable.drh(1771165602))
        headerCol = headerCol + 1
        WorkbookView.SetFormattedCell(unitsRow, headerCol, StringTable.drh(1771146851))
        WorkbookView.SetFormattedCell(labelRow, headerCol, StringTable.drh(1771068296))
        headerCol = headerCol + 1
        If bw.Basis = 1 Then
            ' The breakdown title goes in row 3. Its block is merged across seven columns for
            ' Basis 1 or three otherwise. Cells takes zero-based indexes, so (2, statusCol) is the
            ' one-based title cell (3, statusCol + 1).
            WorkbookView.SetFormattedCell(3, statusCol + 1, StringTable.drh(1771288465))
            WorkbookView.SetFormattedCell(4, col, StringTable.drh(1771050989))
            WorkbookView.SetFormattedCell(5, col, StringTable.drh(1771146851))
            WorkbookView.SetFormattedCell(6, col, StringTable.drh(1771288517))
            WorkbookView.ActiveWorksheet.Cells(2, statusCol + 1 - 1, 2, statusCol + 1 - 1 + 6).Merge()
            WorkbookView.ActiveWorksheet.Cells(2, statusCol + 1 - 1, 2, statusCol + 1 - 1 + 6).HorizontalAlignment = CType(2, SpreadsheetGear.HAlign)
        Else
            WorkbookView.SetFormattedCell(3, statusCol + 1, StringTable.drh(1771285449))
            WorkbookView.ActiveWorksheet.Cells(2, statusCol + 1 - 1, 2, statusCol + 1 - 1 + 2).Merge()
            WorkbookView.ActiveWorksheet.Cells(2, statusCol + 1 - 1, 2, statusCol + 1 - 1 + 2).HorizontalAlignment = CType(2, SpreadsheetGear.HAlign)
            WorkbookView.SetFormattedCell(4, col, bw.InputLines(bw.CurrentIndex + 1) & StringTable.drh(1771288531))
            WorkbookView.SetFormattedCell(5, col, StringTable.drh(1771288367))
            WorkbookView.SetFormattedCell(6, col, StringTable.drh(1771288371))
        End If
        ' Row 3, from the breakdown title to the used column count, is shaded with the colors held
        ' in ConfigFileLoader. LoadReport uses the same call for its input columns.
        GetInstance().WorkbookView.SelectRange(3, statusCol + 1, 3, WorkbookView.ActiveWorksheet.UsedRange.ColumnCount)
        ConfigFileLoader.aaa = 16777088
        ConfigFileLoader.zz = ColorTranslator.ToOle(Color.FromArgb(255, 255, 255))
        ConfigFileLoader.zy = 2
        GetInstance().WorkbookView.SetInteriorColor(ConfigFileLoader.zy, ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.zz)), ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.aaa)))
        ' Mode 1 has two leading breakdown columns and other modes have three, so the headers at
        ' statusCol + 1 onward follow the same count.
        If bw.Mode = 1 Then
            WorkbookView.SetFormattedCell(4, statusCol + 1, String.Empty)
            WorkbookView.SetFormattedCell(5, statusCol + 1, StringTable.drh(1771294394))
            WorkbookView.SetFormattedCell(6, statusCol + 1, StringTable.drh(1771288320))
            WorkbookView.SetFormattedCell(4, statusCol + 2, StringTable.drh(1771288351))
            WorkbookView.SetFormattedCell(5, statusCol + 2, StringTable.drh(1771288427))
            WorkbookView.SetFormattedCell(6, statusCol + 2, StringTable.drh(1771288320))
        Else
            WorkbookView.SetFormattedCell(4, statusCol + 1, StringTable.drh(1771288441))
            WorkbookView.SetFormattedCell(5, statusCol + 1, StringTable.drh(1771082187))
            WorkbookView.SetFormattedCell(6, statusCol + 1, StringTable.drh(1771288320))
            WorkbookView.SetFormattedCell(4, statusCol + 2, StringTable.drh(1771288392))
            WorkbookView.SetFormattedCell(5, statusCol + 2, StringTable.drh(1771082187))
            WorkbookView.SetFormattedCell(6, statusCol + 2, StringTable.drh(1771288320))
            WorkbookView.SetFormattedCell(4, statusCol + 3, StringTable.drh(1771288351))
            WorkbookView.SetFormattedCell(5, statusCol + 3, StringTable.drh(1771288427))
            WorkbookView.SetFormattedCell(6, statusCol + 3, StringTable.drh(1771288320))
        End If
        WorkbookView.SelectRange(labelRow, 3, labelRow, col + 1)
        WorkbookView.SetUnderline(True)
        ' The totals row is written only with more than one item row. Result sums go three, two
        ' and one columns left of status, and component sums from totals row 0 go after it.
        If itemRows > 1 Then
            WorkbookView(totalRow, statusCol - 3) = sumSurplus
            WorkbookView(totalRow, statusCol - 2) = sumAccrual
            WorkbookView(totalRow, statusCol - 1) = sumTotal
            WorkbookView(totalRow, statusCol + 1) = totals(0, 2)
            ' columnSum adds the column at statusCol + 3 + offset over the item rows. offset steps
            ' over the extra component-3 column that exists when Mode is above 1.
            If bw.Mode > 1 Then
                offset = 1
            Else
                offset = 0
            End If
            For rowIndex = 7 To totalRow - 1
                columnSum += WorkbookView(rowIndex, statusCol + 3 + offset)
            Next
            If bw.Mode > 1 Then
                WorkbookView(totalRow, statusCol + 2) = totals(0, 3)
                WorkbookView(totalRow, statusCol + 3) = totals(0, 6)
                WorkbookView(totalRow, statusCol + 4) = columnSum
            Else
                WorkbookView(totalRow, statusCol + 2) = totals(0, 6)
                WorkbookView(totalRow, statusCol + 3) = columnSum
            End If
            ' Weighted means. finalCol shows sumAmount ÷ Σ(amount ÷ final). factorCol and totalCol
            ' show amount-weighted averages, so factors 0.4 and 0.6 on amounts 100 and 300 give
            ' 0.55. A zero sum leaves the cell unchanged.
            If bw.Mode > 4 Then
                If sumFinalRatio <> 0 Then
                    WorkbookView(totalRow, finalCol) = sumAmount / sumFinalRatio
                End If
            End If
            If bw.Basis = 1 Then
                If sumAmount <> 0 Then
                    WorkbookView(totalRow, factorCol) = sumFactors / sumAmount
                End If
                If sumAmount <> 0 Then
                    WorkbookView(totalRow, totalCol) = sumTotals / sumAmount
                End If
                WorkbookView(totalRow, amountCol) = sumTotals
            End If
            WorkbookView(totalRow, 4) = sumAmount
            If sumRatio <> 0 Then
                ' The column 6 mean is rounded by passing it through Format with a StringTable
                ' pattern and back through CDbl.
                WorkbookView(totalRow, 6) = CDbl(Format(sumAmount / sumRatio, StringTable.drh(1771091224)))
            End If
        End If
        ' Printing allows at most 80 rows per page. totalRow 100 gives 104 rows and 104 \ 80 + 1 =
        ' 2 pages tall, with a footer. A totalRow of 46 or less prints landscape.
        rowsPerPage = 80
        If totalRow + 4 <= rowsPerPage Then
            pagesTall = 1
            WorkbookView.CenterFooter = String.Empty
        Else
            pagesTall = (totalRow + 4) \ rowsPerPage + 1
            WorkbookView.CenterFooter = StringTable.drh(1771081910)
            WorkbookView.SelectRange(5, -1, 6, -1)
            WorkbookView.ResetPrintSetup()
        End If
        If totalRow + 4 <= 50 Then
            WorkbookView.LandscapeOrientation = True
            WorkbookView.LeftMargin = 0.75
            WorkbookView.TopMargin = 1.1
        Else
            WorkbookView.LandscapeOrientation = False
            WorkbookView.LeftMargin = 1.1
            WorkbookView.TopMargin = 0.75
        End If
        ' The print area runs from row 1 to totalRow + 4 and from column 1 to ColumnLimit, fitted
        ' to pagesTall pages tall.
        WorkbookView.SelectRange(1, 1, totalRow + 4, WorkbookView.ColumnLimit)
        WorkbookView.PrintArea(WorkbookView.CellText)
        WorkbookView.SetFitToPages(400, True, pagesTall, 1)
        WorkbookView.RightMargin = 0.75
        WorkbookView.PrintScale(0.5)
        WorkbookView.CenterHorizontally = True
        WorkbookView.CenterHeader = String.Empty
        If bw.Basis = 1 Then
            WorkbookView.LeftMargin = 0.5
            WorkbookView.LeftMargin = 0.5
        End If
        WorkbookView.AutoFitRange(firstRow - 2, 2, totalRow + 3, WorkbookView.ColumnLimit, True)
        ' Widens one-based columns 3 to ColumnLimit by 10% after autofit. colIndex − 1 turns each
        ' into the zero-based index that Cells expects.
        For colIndex = 3 To WorkbookView.ColumnLimit
            WorkbookView.ActiveWorksheet.Cells(1, colIndex - 1).EntireColumn.ColumnWidth = WorkbookView.ActiveWorksheet.Cells(1, colIndex - 1).EntireColumn.ColumnWidth * 1.1
        Next
        ' The Show Row / Show Column check set by the menu handlers decides here whether columns 3
        ' and 5, and the columns just before finalCol, factorCol and totalCol, are hidden. The
        ' choice therefore survives every rebuild.
        If ShowRowMenuItem.Checked Then
            ShowColumnMenuItem.Checked = False
            WorkbookView.SetColumnHidden(3, True)
            WorkbookView.SetColumnHidden(5, True)
            If bw.Mode > 4 And finalCol > 1 Then
                WorkbookView.SetColumnHidden(finalCol - 1, True)
            End If
            If bw.Basis = 1 Then
                WorkbookView.SetColumnHidden(factorCol - 1, True)
                WorkbookView.SetColumnHidden(totalCol - 1, True)
            End If
        Else
            ShowColumnMenuItem.Checked = True
            WorkbookView.SetColumnHidden(3, False)
            WorkbookView.SetColumnHidden(5, False)
            If bw.Mode > 4 And finalCol > 1 Then
                WorkbookView.SetColumnHidden(finalCol - 1, False)
            End If
            If bw.Basis = 1 Then
                WorkbookView.SetColumnHidden(factorCol - 1, False)
                WorkbookView.SetColumnHidden(totalCol - 1, False)
            End If
        End If
        If bw.Mode < 5 And finalCol > 1 Then
            WorkbookView.SetColumnHidden(finalCol - 1, True)
            WorkbookView.SetColumnHidden(finalCol, True)
        End If
        ' Basis 2 always keeps columns 7 and 8 visible, and column 4, the amount input, is always
        ' shown.
        If bw.Basis = 2 Then
            If WorkbookView.IsColumnHidden(7) Then
                WorkbookView.SetColumnHidden(7, False)
            End If
            If WorkbookView.IsColumnHidden(8) Then
                WorkbookView.SetColumnHidden(8, False)
            End If
        End If
        If WorkbookView.IsColumnHidden(4) Then
            WorkbookView.SetColumnHidden(4, False)
        End If
        ' With a single item, row 8 follows its only row; columns 4 and 6 of row 8 are cleared.
        If bw.ItemCount = 1 Then
            WorkbookView.SetFormattedCell(8, 4, String.Empty)
            WorkbookView.SetFormattedCell(8, 6, String.Empty)
        End If
        ' Hides the columns and rows named by two range texts. hideColumns is the second field of
        ' the address of the cell just past col, split on a StringTable separator, plus a
        ' StringTable suffix. hideRows starts from lastRow + 1, and Str puts a leading space
        ' before the number.
        lastCol = col
        lastRow = totalRow + 2
        lastColumn = lastCol
        hideColumns = WorkbookView.ActiveWorksheet.Cells(1, CInt(lastColumn)).Address
        hideColumns = Split(WorkbookView.ActiveWorksheet.Cells(1, CInt(lastColumn)).Address, StringTable.drh(1771146887))(1)
        hideColumns &= StringTable.drh(1771124106)
        hideRows = Str(lastRow + 1) & StringTable.drh(1771048704)
        WorkbookView.ActiveWorksheet.Cells(hideColumns).Columns.Hidden = True
        WorkbookView.ActiveWorksheet.Cells(hideRows).Rows.Hidden = True
        WorkbookView.SetPrintReady(False)
        WorkbookView.PrintGridlines = False
        ' Borders run from one-based row 7, column 1 to lastRow and lastCol, so the note row under
        ' the totals is inside the frame.
        WorkbookView.ActiveWorksheet.Cells(6, 0, CInt(lastRow - 1), CInt(lastCol - 1)).Borders.LineStyle = CType(6, SpreadsheetGear.LineStyle)
        WorkbookView.ActiveWorksheet.Cells(6, 0, CInt(lastRow - 1), CInt(lastCol - 1)).Borders.Weight = CType(0, SpreadsheetGear.BorderWeight)
        WorkbookView.ActiveWorksheet.Cells(6, 0, CInt(lastRow - 1), CInt(lastCol - 1)).Borders.Color = SpreadsheetGear.Colors.DarkSlateGray
        WorkbookView.SelectRange(1, -1, 2, -1)
        WorkbookView.SetFontSize(13)
        WorkbookView.SelectRange(4, statusCol + 1, 6, CInt(lastCol))
        WorkbookView.ApplyAlignment(CType(2, SpreadsheetGear.HAlign), False, CType(1, SpreadsheetGear.VAlign), 0)
        WorkbookView.SetFontBold(True)
        If combinedCol > 0 Then
            WorkbookView.SelectRange(4, combinedCol, 4, combinedCol)
            WorkbookView.ApplyAlignment(CType(1, SpreadsheetGear.HAlign), False, CType(1, SpreadsheetGear.VAlign), 0)
        End If
        ' Breakdown columns get a further 20% width on top of the 10% already applied.
        For colIndex = statusCol + 1 To col
            WorkbookView.ActiveWorksheet.Cells(1, colIndex - 1).EntireColumn.ColumnWidth = WorkbookView.ActiveWorksheet.Cells(1, colIndex - 1).EntireColumn.ColumnWidth * 1.2
        Next
        ' Locked only takes effect while ProtectContents is on, and this method switched it off at
        ' its start.
        firstCell(7, 3, totalRow, 3).Range.Locked = True
        firstCell(7, 5, totalRow, 5).Range.Locked = True
        firstCell(totalRow, 3, totalRow, col).Range.Locked = True
        ' A completed build clears ErrorCode and releases the bqk guard, so the next cell change
        ' can rebuild.
        bw.ErrorCode = 0
        bw.bqk = 0
        Exit Sub
L0:
        ConfigFileLoader.ErrorFlag = 1
        Beep()
        Resume Next
    End Sub

    ''' <summary>
    ''' Offers to save pending changes, then lets the user pick a file. If the chosen name passes
    ''' the marker test, the report is written and this form is closed and replaced by a new default
    ''' form that loads the file in its constructor. With no Exit Sub, control falls into L0 on
    ''' success as well as on error.
    ''' </summary>
    Private Sub OpenButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenButton.Click
        Dim separatorPos As Integer
        Dim currentDir As String
        Dim charPos As Integer = 0
        separatorPos = 0
        currentDir = String.Empty
        On Error GoTo L0
        ' cdh is set by RangeChanged after loading and by the next-period and save-as handlers,
        ' and cleared after a save. The prompt therefore appears only with pending changes, and
        ' any answer except No saves.
        If bw.cdh <> 0 Then
            ConfigFileLoader.ErrorMessage = StringTable.drh(1771288409)
            If MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.drh(1771062775), MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1) <> DialogResult.No Then
                currentDir = CurDir()
                ' Only the part after the last StringTable separator is kept. With the separator
                ' at position 10 of a 15-character name, Right keeps the last 5 characters.
                If InStrRev(bw.FileName, StringTable.drh(1771165662)) <> 0 Then
                    Dim firstSep As Short = CShort(InStrRev(bw.FileName, StringTable.drh(1771165662)))
                    bw.FileName = Strings.Right(bw.FileName, Len(bw.FileName) - firstSep)
                End If
                SaveDialog.InitialDirectory = bw.BasePath
                SaveDialog.Title = StringTable.drh(1771286661)
                SaveDialog.Filter = StringTable.drh(1771286759)
                SaveDialog.FileName = bw.FileName
                SaveDialog.ShowDialog()
                bw.FileName = SaveDialog.FileName
                If InStrRev(bw.FileName, StringTable.drh(1771165662)) <> 0 Then
                    Dim savedSep As Short = CShort(InStrRev(bw.FileName, StringTable.drh(1771165662)))
                    bw.FileName = Strings.Right(bw.FileName, Len(bw.FileName) - savedSep)
                End If
                ' A StringTable extension is appended when the name does not already end in those
                ' four characters.
                If Strings.Right(bw.FileName, 4) <> StringTable.drh(1771152605) Then
                    bw.FileName &= StringTable.drh(1771152605)
                End If
                ConfigFileLoader.LoadSettingsFile()
                bw.WriteReport()
                bw.WriteReport2()
                bw.cdh = 0
                ' The dialogs may change the working directory, so the drive and directory saved
                ' beforehand are restored.
                ChDrive(currentDir)
                ChDir(currentDir)
            End If
        End If
        currentDir = CurDir()
        ImportDialog.Title = StringTable.drh(1771286569)
        If Len(bw.FileName) <> 0 Then
            ImportDialog.FileName = bw.FileName
        Else
            ImportDialog.FileName = StringTable.drh(1771152598)
        End If
        ' Walks backwards from the end of FileName to the last separator. With one at position 5
        ' in a 12-character name, the dialog default becomes the last 7 characters.
        If Len(ImportDialog.FileName) > 0 And InStr(1, ImportDialog.FileName, StringTable.drh(1771165662)) > 0 Then
            separatorPos = 0
            charPos = Len(bw.FileName)
            Do
                If Mid(bw.FileName, charPos, 1) = StringTable.drh(1771165662) Then
                    separatorPos = charPos
                Else
                    charPos = charPos - 1
                End If
            Loop While separatorPos <= 0
        End If
        If separatorPos > 0 Then
            ImportDialog.FileName = Mid(bw.FileName, separatorPos + 1, Len(bw.FileName) - separatorPos)
        End If
        ImportDialog.InitialDirectory = bw.BasePath
        ImportDialog.Filter = StringTable.drh(1771286759)
        GetInstance().ImportDialog.ShowDialog()
        bw.FileName = ImportDialog.FileName
        If InStrRev(bw.FileName, StringTable.drh(1771165662)) <> 0 Then
            Dim openedSep As Short = CShort(InStrRev(bw.FileName, StringTable.drh(1771165662)))
            bw.FileName = Strings.Right(bw.FileName, Len(bw.FileName) - openedSep)
        End If
        ChDrive(currentDir)
        ChDir(currentDir)
        ' Names containing the StringTable marker are not opened. Otherwise the state is written,
        ' this form is closed and the default instance cleared. GetInstance().Show() then
        ' constructs a new form whose constructor runs LoadReport with the new FileName.
        If InStr(1, bw.FileName, StringTable.drh(1771141957)) = 0 Then
            ConfigFileLoader.LoadSettingsFile()
            bw.WriteReport()
            Close()
            SetInstance(Nothing)
            bw.bqn = 0
            GetInstance().Show()
        End If
        WorkbookView.Focus()
        WorkbookView.ActivateCell(9, 9)
        WorkbookView.WorkbookModified(False)
' Reached both by falling through and on errors. When zj equals zk the working folder goes back to
' DefaultFolder.
L0:
        WorkbookView.Focus()
        If ConfigFileLoader.zj = ConfigFileLoader.zk Then
            ChDrive(ConfigFileLoader.DefaultFolder)
            ChDir(ConfigFileLoader.DefaultFolder)
        End If
    End Sub

    ''' <summary>
    ''' Legal paper when ExtendedFlag is set, otherwise letter. Gridlines are switched on for
    ''' printing, and errors end the handler with the error message.
    ''' </summary>
    Private Sub PrintButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintButton.Click
        On Error GoTo L0
        Dim pageSetup As SpreadsheetGear.IPageSetup = WorkbookView.ActiveWorksheet.PageSetup
        If bw.ExtendedFlag <> 0 Then
            pageSetup.PaperSize = SpreadsheetGear.PaperSize.Legal
        Else
            pageSetup.PaperSize = SpreadsheetGear.PaperSize.Letter
        End If
        WorkbookView.UnsupportedFlagSetting2(True)
        WorkbookView.PrintGridlines = True
        WorkbookView.SheetTitle(bw.Entry87 & StringTable.drh(1771286579))
        ' PrintActiveSheet prints only the active sheet and holds the view's lock while its dialog
        ' is open.
        PrintActiveSheet(WorkbookView)
        WorkbookView.Focus()
        Exit Sub
L0:
        MessageBox.Show(Me, Err.Description, StringTable.drh(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Sub

    ''' <summary>
    ''' Confirms moving to the next period, then reuses SaveButton_Click. cdh 1 forces the save
    ''' dialog even when the file exists, and cby 1 makes the save also call ProcessBlocks and close
    ''' the default form.
    ''' </summary>
    Private Sub NextPeriodButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NextPeriodButton.Click
        Dim caption As String
        Dim result As MsgBoxResult
        caption = String.Empty
        caption = StringTable.drh(1771174477) & bw.InputLines(bw.CurrentIndex + 1) & StringTable.drh(1771286529)
        ConfigFileLoader.ErrorMessage = StringTable.drh(1771286547) & caption & StringTable.drh(1771286643)
        result = CType(MessageBox.Show(ConfigFileLoader.ErrorMessage, caption, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1), MsgBoxResult)
        If result = MsgBoxResult.No Then
            Exit Sub
        End If
        On Error Resume Next
        bw.cby = 1
        bw.cdh = 1
        SaveButton_Click(Nothing, New EventArgs())
    End Sub

    ''' <summary>
    ''' Pending changes (cdh 1) prompt with No as the default button. Leaving closes the form,
    ''' clears the default instance so the next GetInstance builds a fresh one, clears bqn and
    ''' refreshes the host menus.
    ''' </summary>
    Private Sub ExitButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitButton.Click
        If bw.cdh = 1 Then
            ConfigFileLoader.ErrorMessage = StringTable.drh(1771111713)
            If MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.drh(1771111784), MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Exit Sub
            End If
        End If
        Close()
        SetInstance(Nothing)
        bw.bqn = 0
        AppHost.GetInstance().RefreshMenus()
        WorkbookView.Focus()
    End Sub

    ''' <summary>
    ''' Shows the save dialog when changes are pending or the file is missing at BasePath, then
    ''' writes the report and closes the form. When neither holds, the form closes without writing.
    ''' Cancelling the dialog clears cby and jumps to L0, leaving the form open.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
        Dim separatorPos As Integer
        Dim charPos As Integer = 0
        separatorPos = 0
        Dim currentDir As String = String.Empty
        On Error GoTo L0
        If bw.cdh <> 0 Or Not bw.FileOrDirectoryExists(bw.BasePath & bw.FileName) Then
            currentDir = CurDir()
            ' Same backwards scan as OpenButton_Click, so the dialog is seeded with only the part
            ' after the last separator.
            If Len(bw.FileName) > 0 And InStr(1, bw.FileName, StringTable.drh(1771165662)) > 0 Then
                separatorPos = 0
                charPos = Len(bw.FileName)
                Do
                    If Mid(bw.FileName, charPos, 1) = StringTable.drh(1771165662) Then
                        separatorPos = charPos
                    Else
                        charPos = charPos - 1
                    End If
                Loop While separatorPos <= 0
            End If
            SaveDialog.InitialDirectory = bw.BasePath
            SaveDialog.Title = StringTable.drh(1771286661)
            SaveDialog.Filter = StringTable.drh(1771286759)
            If separatorPos > 0 Then
                SaveDialog.FileName = Mid(bw.FileName, separatorPos + 1, Len(bw.FileName) - separatorPos)
            Else
                SaveDialog.FileName = bw.FileName
            End If
            If SaveDialog.ShowDialog() <> DialogResult.OK Then
                bw.cby = 0
                ChDrive(currentDir)
                ChDir(currentDir)
                GoTo L0
            End If
            bw.FileName = SaveDialog.FileName
            If InStrRev(bw.FileName, StringTable.drh(1771165662)) <> 0 Then
                Dim lastSep As Short = CShort(InStrRev(bw.FileName, StringTable.drh(1771165662)))
                bw.FileName = Strings.Right(bw.FileName, Len(bw.FileName) - lastSep)
            End If
            If Strings.Right(bw.FileName, 4) <> StringTable.drh(1771152605) Then
                bw.FileName &= StringTable.drh(1771152605)
            End If
            WorkbookView.ActiveWorksheet.ProtectContents = False
            ' Row 3, column 2 is updated with the new name; BuildReport fills that cell from
            ' FileName.
            GetInstance().WorkbookView.SetFormattedCell(3, 2, StringTable.drh(1771288267) & bw.FileName)
            ConfigFileLoader.LoadSettingsFile()
            bw.WriteReport()
            bw.WriteReport2()
            bw.cdh = 0
            ChDrive(currentDir)
            ChDir(currentDir)
            ' cby is set by NextPeriodButton_Click. The period blocks are processed and the
            ' default form closed before cby is cleared.
            If bw.cby <> 0 Then
                bw.ProcessBlocks()
                GetInstance().Close()
                bw.cby = 0
            End If
        End If
        bw.bqn = 0
        Close()
        SetInstance(Nothing)
        Calculator.dxc(Nothing)
        AppHost.GetInstance().RefreshMenus()
' Reached by the cancel path and on errors, as well as after a normal close.
L0:
        If ConfigFileLoader.zj = ConfigFileLoader.zk Then
            ChDrive(ConfigFileLoader.DefaultFolder)
            ChDir(ConfigFileLoader.DefaultFolder)
        End If
    End Sub

    Private Sub CopyMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyMenuItem.Click
        GetInstance().WorkbookView.CopySelection()
        WorkbookView.Focus()
    End Sub

    ''' <summary>
    ''' Copies the value at row bql(0), column bql(2), the cell recorded by RangeChanged, into the
    ''' same column of each row up to DefaultSpacing(). Only rows whose column 1 holds an item index
    ''' from 1 to ItemCount are written.
    ''' </summary>
    Private Sub FillDownMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FillDownMenuItem.Click
        Dim rowIndex As Integer = 0
        Dim cellValue As Double = 0
        cellValue = WorkbookView(bw.bql(0), bw.bql(2))
        For rowIndex = bw.bql(0) To WorkbookView.DefaultSpacing()
            If WorkbookView(rowIndex, 1) > 0 And WorkbookView(rowIndex, 1) <= bw.ItemCount Then
                WorkbookView(rowIndex, bw.bql(2)) = cellValue
            End If
        Next
        WorkbookView.Focus()
    End Sub

    ''' <summary>
    ''' Sets ValidFlag to 1, so the column-4 rule in BuildReport derives the total from the weighted
    ''' cell, and clears cell (4,1). No rebuild runs here; the grid follows on the next BuildReport.
    ''' </summary>
    Public Sub SetCalcModeOn(ByVal sender As Object, ByVal e As EventArgs) Handles EnableOptionMenuItem.Click
        EnableOptionMenuItem.Checked = True
        DisableOptionMenuItem.Checked = False
        bw.ValidFlag = 1
        GetInstance().WorkbookView.SetFormattedCell(4, 1, String.Empty)
    End Sub

    Private Sub CutMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CutMenuItem.Click
        GetInstance().WorkbookView.CutSelection()
        WorkbookView.Focus()
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitMenuItem.Click
        Close()
    End Sub

    ''' <summary>
    ''' Rebuilds only after LoadReport has set cdg, then marks the workbook unmodified.
    ''' </summary>
    Public Sub OnSheetChanged(ByVal sender As Object, ByVal e As EventArgs)
        WorkbookView.ActiveWorksheet.ProtectContents = False
        If bw.cdg <> 0 Then
            BuildReport()
            WorkbookView.WorkbookModified(False)
            WorkbookView.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Skipped while bzm is 1 and bzl is 0. Otherwise it records the active cell into bql(1) and
    ''' bql(2) and copies the row to bql(0) before bql(1) may be raised by 2. Once loading has
    ''' finished (cdg 1) and no build is running (bqk 0), it sets cdh to 1 and rebuilds.
    ''' </summary>
    Private Sub WorkbookView_RangeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles WorkbookView.RangeChanged
        If Not (bw.bzm = 1 And bw.bzl = 0) Then
            WorkbookView.GetActiveCell(bw.bql(1), bw.bql(2))
            bw.bql(0) = bw.bql(1)
            If WorkbookView.DefaultEnabled Then
                bw.bql(1) = bw.bql(1) + 2
            End If
            WorkbookView.ActiveWorksheet.ProtectContents = False
            If bw.cdg = 1 And bw.bqk = 0 Then
                bw.cdh = 1
                BuildReport()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets ValidFlag to 0, so the column-4 rule takes the total as input and derives the weighted
    ''' cell; takes effect on the next build.
    ''' </summary>
    Public Sub SetCalcModeOff(ByVal sender As Object, ByVal e As EventArgs) Handles DisableOptionMenuItem.Click
        EnableOptionMenuItem.Checked = False
        DisableOptionMenuItem.Checked = True
        bw.ValidFlag = 0
        GetInstance().WorkbookView.SetFormattedCell(4, 1, String.Empty)
    End Sub

    Private Sub WorkbookForm3_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        GetInstance().WorkbookView.Focus()
        GetInstance().WorkbookView.UnsupportedState(True)
    End Sub

    ''' <summary>
    ''' Builds the grid from scratch. It resolves and loads the data file and writes one row per
    ''' eligible item from row 7, with its index in column 1. It then fills input and result
    ''' columns, writes the totals row, formats, locks and shades the editable columns, and calls
    ''' BuildReport. Finally it derives a next-period file name from the next period's label. The
    ''' early exits set ErrorCode to −1, and cdg then stays 0.
    ''' </summary>
    Public Sub LoadReport(ByVal sender As Object, ByVal e As EventArgs)
        Dim col, row, isCarried, totalRow As Integer
        Dim yearText As String
        Dim nextCol, firstRow As Integer
        Dim sumBalances As Double
        Dim statusCol, lastItemRow As Integer
        Dim sumRateDen As Double
        Dim period As Integer
        Dim caption As String
        Dim skipItem, labelRow, headerOffset As Integer
        Dim monthText As String
        Dim selIndex, categoryCol, totalCol, factorCol, finalCol As Integer
        Dim sumFinal, sumAverage, sumAmounts As Double
        Dim itemRows As Integer
        Dim savedFileName As String
        Dim separatorPos As Integer
        Dim sumTotal, sumSurplus, sumEnding, sumRatios, sumAccrual As Double
        Dim isCurrent, lastEmpty, noBalance, titleRow, columnWidth, quarter As Integer
        Dim remainder As String
        Dim suffixLength As Short
        Dim sumTotals, sumFactors, sumFinalRatio As Double
        Dim warned As Integer
        Dim categorySum As Double = 0
        sumTotal = 0
        sumSurplus = 0
        sumTotals = 0
        sumEnding = 0
        sumFactors = 0
        sumRatios = 0
        sumFinalRatio = 0
        sumFinal = 0
        sumAverage = 0
        sumRateDen = 0
        sumAmounts = 0
        sumBalances = 0
        sumAccrual = 0
        Dim warningLevel As Integer = 0
        period = 0
        isCurrent = 0
        lastEmpty = 0
        noBalance = 0
        caption = String.Empty
        warned = 0
        isCarried = 0
        skipItem = 0
        selIndex = 0
        row = 0
        col = 0
        statusCol = 0
        categoryCol = 0
        totalCol = 0
        factorCol = 0
        finalCol = 0
        nextCol = 0
        lastItemRow = 0
        totalRow = 0
        itemRows = 0
        firstRow = 0
        labelRow = 0
        titleRow = 0
        headerOffset = 0
        columnWidth = 0
        savedFileName = String.Empty
        MdiParent = AppHost.GetInstance()
        On Error GoTo L0
        WorkbookView.Height = 589
        WorkbookView.Width = 1204
        ' cdg 0 keeps RangeChanged and the sheet handlers from rebuilding while cells are filled.
        ' It is set to 1 only after the first BuildReport below.
        bw.cdg = 0
        bw.cdh = 0
        ' Without a report name, the status is set and the data file is loaded first.
        If Len(bw.ReportName) = 0 Then
            bw.CurrentStatus = StringTable.drh(1771286603)
            ConfigFileLoader.LoadDataFile()
        End If
        ' FileName is saved around ParseSlotLabel and restored afterwards. It is not restored when
        ' blank or when it contains the StringTable name the dialogs use as their default file
        ' name.
        savedFileName = bw.FileName
        If bw.bzc = 0 Then
            bw.ParseSlotLabel()
        End If
        If Len(Trim(savedFileName)) > 0 And InStr(savedFileName, StringTable.drh(1771152598)) = 0 Then
            bw.FileName = savedFileName
        End If
        ' The caption combines the next period's label with the report name; BuildReport later
        ' clears it.
        GetInstance().Text = bw.InputLines(bw.CurrentIndex + 1) & StringTable.drh(1771286620) & bw.ReportName
        bw.LineBreak = StringTable.drh(1771173447)
        NextPeriodButton.Text = StringTable.drh(1771174477) & bw.InputLines(bw.CurrentIndex + 1)
        Dim workbook As SpreadsheetGear.IWorkbook = WorkbookView.ActiveWorkbook
        Dim sheets As SpreadsheetGear.IWorksheets = workbook.Worksheets
        Dim windowInfo As SpreadsheetGear.IWorksheetWindowInfo = WorkbookView.ActiveWorksheetWindowInfo
        workbook.WindowInfo.DisplayWorkbookTabs = False
        ' Header rows 4 to 6 across the used columns are shaded before any data is written.
        GetInstance().WorkbookView.SelectRange(4, 1, 6, WorkbookView.ActiveWorksheet.UsedRange.ColumnCount)
        ConfigFileLoader.aaa = 16777088
        ConfigFileLoader.zz = ColorTranslator.ToOle(Color.FromArgb(255, 255, 255))
        ConfigFileLoader.zy = 2
        GetInstance().WorkbookView.SetInteriorColor(ConfigFileLoader.zy, ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.zz)), ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.aaa)))
        Dim currentDir As String = CurDir()
        WorkbookView.SetFormattedCell(1, 2, bw.ReportName)
        Dim lastSep As Short
        ' With no file name, or no file at BasePath & FileName, the open dialog is shown. The
        ' chosen path is cut to the part after its last separator.
        If Len(bw.FileName) = 0 Or Not bw.FileOrDirectoryExists(bw.BasePath & bw.FileName) Then
            WorkbookView.HeadingsVisible = False
            WorkbookView.ShowHeadings = False
            GetInstance().OpenDialog.Title = StringTable.drh(1771286569)
            If Len(bw.FileName) And bw.FileOrDirectoryExists(bw.BasePath & bw.FileName) Then
                GetInstance().OpenDialog.FileName = bw.FileName
            Else
                GetInstance().OpenDialog.FileName = StringTable.drh(1771152598)
            End If
            GetInstance().OpenDialog.InitialDirectory = bw.BasePath
            GetInstance().OpenDialog.Filter = StringTable.drh(1771286759)
            GetInstance().OpenDialog.ShowDialog()
            bw.FileName = GetInstance().OpenDialog.FileName
            If InStrRev(bw.FileName, StringTable.drh(1771165662)) <> 0 Then
                lastSep = CShort(InStrRev(bw.FileName, StringTable.drh(1771165662)))
                bw.FileName = Strings.Right(bw.FileName, Len(bw.FileName) - lastSep)
            End If
        ElseIf InStr(bw.FileName, StringTable.drh(1771165662)) > 0 AndAlso InStr(bw.FileName, bw.BasePath) = 0 AndAlso InStr(bw.LastKey, bw.BasePath) = 0 Then
            bw.FileName = bw.LastKey
        End If
        ' The same marker test used when opening decides whether LoadFile runs.
        If InStr(1, bw.FileName, StringTable.drh(1771141957)) = 0 Then
            bw.LoadFile()
        End If
        ChDrive(currentDir)
        ChDir(currentDir)
        ' Column 1 gets 1000 pixels once there are more than 99 items, otherwise 600.
        If bw.ItemCount > 99 Then
            columnWidth = 1000
        Else
            columnWidth = 600
        End If
        WorkbookView.SetColumnWidthPixels(1, 1, columnWidth, False)
        If bw.Basis = 1 Then
            WorkbookView.SetColumnWidthPixels(2, 2, 6000, False)
        Else
            WorkbookView.SetColumnWidthPixels(2, 2, 7000, False)
        End If
        ' One frozen column and six frozen rows keep the index column and header rows 1 to 6 in
        ' view; item rows start at 7.
        WorkbookView.FrozenColumns = 1
        WorkbookView.FrozenRows = 6
        headerOffset = 3
        If bw.Basis = 1 Or bw.Mode > 4 Or bw.Category >= 5 Then
            titleRow = 1 + headerOffset
            labelRow = 3 + headerOffset
        Else
            labelRow = 2 + headerOffset
        End If
        titleRow = 4
        labelRow = 6
        firstRow = 7
        For ConfigFileLoader.Index = 1 To bw.ItemCount
            If Len(Trim(bw.ItemTexts(ConfigFileLoader.Index))) And Not (InStr(1, bw.ItemTexts(ConfigFileLoader.Index), StringTable.drh(1771174617)) + bw.ceu = 2) Then
                itemRows = itemRows + 1
            End If
        Next
        totalRow = firstRow + itemRows
        lastItemRow = totalRow - 1
        ' RowLimit keeps eight spare rows past the totals once totalRow exceeds 30, so totalRow 40
        ' gives 48. It never drops below 38.
        If totalRow > 30 Then
            WorkbookView.RowLimit(totalRow + 8)
        Else
            WorkbookView.RowLimit(38)
        End If
        ' Same column rules as BuildReport; here Category 5 or more also records categoryCol, two
        ' past the Basis block. Both methods must agree, because BuildReport reads these columns
        ' by position.
        nextCol = 7
        If bw.Mode > 4 Then
            finalCol = nextCol + 2 - 1
            nextCol = nextCol + 2
        End If
        If bw.Basis = 1 Then
            factorCol = nextCol + 2 - 1
            nextCol = nextCol + 2
            totalCol = nextCol + 2 - 1
            nextCol = nextCol + 2
            nextCol = nextCol + 1
        End If
        If bw.Category >= 5 Then
            categoryCol = nextCol + 2
            nextCol = nextCol + 2
        End If
        statusCol = nextCol + 3
        ' StringTable number formats are applied per column block, in the same left-to-right order
        ' as the data written below.
        WorkbookView.SelectRange(firstRow, 3, totalRow, 4)
        WorkbookView.NumberFormat = StringTable.drh(1771091042)
        WorkbookView.SelectRange(firstRow, 5, totalRow, 6)
        WorkbookView.NumberFormat = StringTable.drh(1771091224)
        col = 7
        If bw.Mode > 4 Then
            WorkbookView.SelectRange(firstRow, col, totalRow, col + 1)
            WorkbookView.NumberFormat = StringTable.drh(1771091224)
            col = col + 2
        End If
        If bw.Basis = 1 Then
            WorkbookView.SelectRange(firstRow, col, totalRow, col + 3)
            WorkbookView.NumberFormat = StringTable.drh(1771091224)
            col = col + 4
            WorkbookView.SelectRange(firstRow, col, totalRow, col)
            WorkbookView.NumberFormat = StringTable.drh(1771091042)
            col = col + 1
        End If
        If bw.Category >= 5 Then
            WorkbookView.SelectRange(firstRow, col, totalRow, col + 1)
            WorkbookView.NumberFormat = StringTable.drh(1771286970)
            col = col + 2
        End If
        WorkbookView.SelectRange(firstRow, col, totalRow, col + 1)
        WorkbookView.NumberFormat = StringTable.drh(1771091042)
        col = col + 2
        ' Row totalRow + 2, from column 4 to statusCol − 2, gets the same format as the result
        ' columns.
        WorkbookView.SelectRange(totalRow + 2, 4, totalRow + 2, statusCol - 2)
        WorkbookView.NumberFormat = StringTable.drh(1771091042)
        bw.LineBreak = StringTable.drh(1771173447)
        bw.LineBreak &= bw.LineBreak
        row = 6
        ' Each item is reset, then kept only if its text is not blank, the marker test fails and
        ' its group is not beyond CurrentIndex + 1.
        For ConfigFileLoader.Index = 1 To bw.ItemCount
            bw.Amount = 0
            bw.Total = 0
            bw.ActiveIndex = ConfigFileLoader.Index
            For selIndex = 1 To bw.SelectedCount
                If ConfigFileLoader.Index = bw.SelectedIndexes(selIndex) Then
                    skipItem = 1
                    Exit For
                End If
            Next
            If Len(Trim(bw.ItemTexts(ConfigFileLoader.Index))) = 0 Or InStr(1, bw.ItemTexts(ConfigFileLoader.Index), StringTable.drh(1771174617)) + bw.ceu = 2 Then
                skipItem = 1
            Else
                skipItem = 0
            End If
            If bw.ItemGroups(ConfigFileLoader.Index) > bw.CurrentIndex + 1 Then
                skipItem = 1
            End If
            If skipItem <> 1 Then
                ' The first carried item asks once for confirmation. No sets ErrorCode to −1 and
                ' leaves before any BuildReport, so cdg stays 0.
                If bw.ItemGroups(ConfigFileLoader.Index) = bw.CurrentIndex + 1 Then
                    isCarried = 1
                Else
                    isCarried = 0
                End If
                If isCarried And warned = 0 Then
                    caption = StringTable.drh(1771286922)
                    ConfigFileLoader.ErrorMessage = bw.InputLines(bw.CurrentIndex + 1) & StringTable.drh(1771286929) & Trim(Str(ConfigFileLoader.Index)) & StringTable.drh(1771158524)
                    ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & bw.LineBreak & StringTable.drh(1771287029)
                    ConfigFileLoader.ErrorMessage &= StringTable.drh(1771286808)
                    ConfigFileLoader.ErrorMessage &= StringTable.drh(1771287183)
                    ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & bw.LineBreak & StringTable.drh(1771171850)
                    If MessageBox.Show(ConfigFileLoader.ErrorMessage, caption, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                        bw.ErrorCode = -1
                        Exit Sub
                    End If
                    warned = 1
                End If
                ' For non-carried items, noBalance stays 1 only if every period from the item's
                ' group to CurrentIndex has a zero balance. lastEmpty keeps the latest zero
                ' period, and isCurrent notes a group equal to CurrentIndex.
                If isCarried = 0 Then
                    bw.LoadRecords()
                    noBalance = 1
                    lastEmpty = 0
                    isCurrent = 0
                    For period = bw.ItemGroups(ConfigFileLoader.Index) To bw.CurrentIndex
                        If bw.Balances(period) = 0 Then
                            lastEmpty = period
                            If bw.ItemGroups(ConfigFileLoader.Index) = bw.CurrentIndex Then
                                isCurrent = 1
                            End If
                        Else
                            noBalance = 0
                        End If
                    Next
                End If
                ' An item with no balance in any period stops the load with a message and
                ' ErrorCode −1.
                If noBalance <> 0 Then
                    caption = StringTable.drh(1771287115)
                    ConfigFileLoader.ErrorMessage = StringTable.drh(1771158106) & Trim(Str(ConfigFileLoader.Index)) & StringTable.drh(1771158102) & Trim(bw.ItemTexts(ConfigFileLoader.Index)) & StringTable.drh(1771287486) & bw.InputLines(bw.ItemGroups(ConfigFileLoader.Index)) & StringTable.drh(1771158524)
                    ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & bw.LineBreak & StringTable.drh(1771287503) & bw.InputLines(bw.CurrentIndex + 1) & StringTable.drh(1771158524)
                    If isCurrent <> 0 Then
                        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & bw.LineBreak & StringTable.drh(1771287303) & bw.InputLines(bw.CurrentIndex) & StringTable.drh(1771158524)
                    Else
                        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & bw.LineBreak & StringTable.drh(1771287303) & bw.InputLines(bw.ItemGroups(ConfigFileLoader.Index)) & StringTable.drh(1771158357) & bw.InputLines(bw.CurrentIndex) & StringTable.drh(1771158524)
                    End If
                    ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & bw.LineBreak & StringTable.drh(1771277489)
                    MessageBox.Show(ConfigFileLoader.ErrorMessage, caption, MessageBoxButtons.OK, MessageBoxIcon.None)
                    bw.ErrorCode = -1
                    Exit Sub
                End If
                If warningLevel = 99 And lastEmpty > bw.ItemGroups(ConfigFileLoader.Index) Then
                    caption = StringTable.drh(1771277421)
                    ConfigFileLoader.ErrorMessage = bw.InputLines(bw.CurrentIndex + 1) & StringTable.drh(1771286929) & Trim(Str(ConfigFileLoader.Index)) & StringTable.drh(1771158524)
                    ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & bw.LineBreak & StringTable.drh(1771287029)
                    ConfigFileLoader.ErrorMessage &= StringTable.drh(1771286808)
                    ConfigFileLoader.ErrorMessage &= StringTable.drh(1771287183)
                    ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & bw.LineBreak & StringTable.drh(1771171850)
                    MessageBox.Show(ConfigFileLoader.ErrorMessage, caption, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                End If
                ' Rows are written from 7 downward in item order. Column 1 holds the item index
                ' that BuildReport uses to map each row back to the arrays.
                row = row + 1
                WorkbookView(row, 1) = ConfigFileLoader.Index
                WorkbookView.SetFormattedCell(row, 2, Trim(bw.ItemTexts(ConfigFileLoader.Index)))
                If isCarried = 0 Then
                    ' Carried rows show a StringTable placeholder in columns 3 and 5 and 1 as
                    ' their average. BuildReport's shortfall test reads column 3 as the balance.
                    WorkbookView(row, 3) = bw.Balances(bw.CurrentIndex)
                Else
                    WorkbookView.SetFormattedCell(row, 3, StringTable.drh(1771277739))
                End If
                WorkbookView(row, 4) = bw.BaseAmounts(ConfigFileLoader.Index)
                If isCarried = 0 Then
                    WorkbookView(row, 5) = CDbl(Convert.ToString(bw.RateFactors(bw.CurrentIndex)))
                Else
                    WorkbookView.SetFormattedCell(row, 5, StringTable.drh(1771277739))
                End If
                If isCarried = 0 Then
                    WorkbookView(row, 6) = bw.Averages(ConfigFileLoader.Index)
                Else
                    WorkbookView(row, 6) = 1
                End If
                col = 7
                If bw.Mode > 4 Then
                    If isCarried = 0 Then
                        ' With Mode above 4, column 7 is 1 in the first period. Otherwise it is
                        ' Multipliers2(CurrentIndex) ÷ the previous period's FallbackPrices, so 12
                        ' ÷ 10 = 1.2. It falls back to 1 when that price is 0.
                        If bw.CurrentIndex = 1 Then
                            WorkbookView(row, col) = 1
                        ElseIf bw.FallbackPrices(bw.CurrentIndex - 1) <> 0 Then
                            WorkbookView(row, col) = bw.Multipliers2(bw.CurrentIndex) / bw.FallbackPrices(bw.CurrentIndex - 1)
                        Else
                            WorkbookView(row, col) = 1
                        End If
                    Else
                        WorkbookView.SetFormattedCell(row, col, StringTable.drh(1771277739))
                    End If
                    col = col + 1
                    If isCarried = 0 Then
                        WorkbookView(row, col) = bw.FinalAmounts(ConfigFileLoader.Index)
                    Else
                        WorkbookView(row, col) = 1
                    End If
                    col = col + 1
                End If
                ' Basis 1 writes five columns: ratio, factor (factorCol), ending ÷ balance, total
                ' (totalCol), and amount × total. BuildReport walks this same order when reading
                ' them back.
                If bw.Basis = 1 Then
                    If isCarried = 0 Then
                        WorkbookView(row, col) = bw.Ratios(bw.CurrentIndex)
                    Else
                        WorkbookView.SetFormattedCell(row, col, StringTable.drh(1771277739))
                    End If
                    col = col + 1
                    WorkbookView(row, col) = bw.BaseFactors(ConfigFileLoader.Index)
                    col = col + 1
                    If isCarried = 0 Then
                        If bw.Balances(bw.CurrentIndex) <> 0 Then
                            WorkbookView(row, col) = bw.EndingBalances(bw.CurrentIndex) / bw.Balances(bw.CurrentIndex)
                        End If
                    Else
                        WorkbookView.SetFormattedCell(row, col, StringTable.drh(1771277739))
                    End If
                    col = col + 1
                    WorkbookView(row, col) = bw.BaseTotals(ConfigFileLoader.Index)
                    col = col + 1
                    If bw.BaseTotals(ConfigFileLoader.Index) <> 0 Then
                        WorkbookView(row, col) = bw.BaseAmounts(ConfigFileLoader.Index) * bw.BaseTotals(ConfigFileLoader.Index)
                    Else
                        WorkbookView(row, col) = 0
                    End If
                    col = col + 1
                End If
                bw.Amount = bw.BaseAmounts(ConfigFileLoader.Index)
                bw.CurrentRate = bw.Averages(ConfigFileLoader.Index)
                If bw.Mode > 4 Then
                    bw.FinalValue = bw.FinalAmounts(ConfigFileLoader.Index)
                End If
                bw.CurrentFactor = bw.BaseFactors(ConfigFileLoader.Index)
                bw.CurrentTotal = bw.BaseTotals(ConfigFileLoader.Index)
                bw.CarryValue = 0
                ' Carried rows skip Calculate and use the same simple formulas as BuildReport.
                If isCarried = 0 Then
                    bw.Calculate()
                End If
                col = col + 1
                If isCarried <> 0 Then
                    If bw.Basis = 1 Then
                        bw.Total = bw.Amount * bw.CurrentFactor
                        bw.Surplus = bw.Amount * bw.CurrentTotal - bw.Total
                    Else
                        bw.Total = bw.Amount
                        bw.Surplus = 0
                    End If
                End If
                ' col was advanced first, so Surplus lands at col − 1. Accrual minus total and
                ' total follow, then the status text.
                WorkbookView(row, col - 1) = bw.Surplus
                WorkbookView(row, col) = bw.Accrual - bw.Total
                col = col + 1
                WorkbookView(row, col) = bw.Total
                col = col + 1
                WorkbookView.ColumnLimit = col
                ' Same shortfall rule as BuildReport; the balance is Balances(CurrentIndex), the
                ' value column 3 just received.
                If bw.BaseAmounts(ConfigFileLoader.Index) < bw.Balances(bw.CurrentIndex) * bw.Averages(ConfigFileLoader.Index) And isCarried = 0 Then
                    WorkbookView.SetFormattedCell(row, col, StringTable.drh(1771086411))
                Else
                    WorkbookView.SetFormattedCell(row, col, StringTable.drh(1771173413))
                End If
                col = col + 1
                If isCarried = 0 Then
                    sumBalances += bw.Balances(bw.CurrentIndex)
                End If
                ' Running sums feed the totals row. sumBalances ÷ sumRateDen weights the rate
                ' factors by balance, so balances 100 and 300 with factors 2 and 3 give 400 ÷ 150
                ' ≈ 2.67.
                sumAmounts += bw.BaseAmounts(ConfigFileLoader.Index)
                If isCarried = 0 And Not (bw.RateFactors(bw.CurrentIndex) = 0) Then
                    sumRateDen += bw.Balances(bw.CurrentIndex) / bw.RateFactors(bw.CurrentIndex)
                End If
                sumAverage += bw.BaseAmounts(ConfigFileLoader.Index) / bw.Averages(ConfigFileLoader.Index)
                If bw.Mode > 4 Then
                    If bw.CurrentIndex = 1 Then
                        sumFinal = bw.Balances(bw.CurrentIndex) / (sumFinal + 1)
                    ElseIf Not (bw.FallbackPrices(bw.CurrentIndex - 1) = 0) And isCarried = 0 Then
                        sumFinal += bw.Balances(bw.CurrentIndex) / (bw.Multipliers2(bw.CurrentIndex) / bw.FallbackPrices(bw.CurrentIndex - 1))
                    End If
                    sumFinalRatio += bw.BaseAmounts(ConfigFileLoader.Index) / bw.FinalAmounts(ConfigFileLoader.Index)
                End If
                If bw.Basis = 1 Then
                    If isCarried = 0 Then
                        sumRatios += bw.Ratios(bw.CurrentIndex) * bw.Balances(bw.CurrentIndex)
                    End If
                    sumFactors += bw.BaseFactors(ConfigFileLoader.Index) * bw.BaseAmounts(ConfigFileLoader.Index)
                    If isCarried = 0 Then
                        sumEnding += bw.EndingBalances(bw.CurrentIndex)
                    End If
                    sumTotals += bw.BaseTotals(ConfigFileLoader.Index) * bw.BaseAmounts(ConfigFileLoader.Index)
                End If
                sumSurplus += bw.Surplus
                sumTotal += bw.Total
                sumAccrual = sumAccrual + bw.Accrual - bw.Total
            End If
            skipItem = 0
        Next
        ' The totals row is written only with more than one item row. isCarried still holds the
        ' last item's value here and decides whether the balance-based cells are filled.
        If itemRows > 1 Then
            row = row + 1
            WorkbookView.SetFormattedCell(row, 2, StringTable.drh(1771277753))
            WorkbookView.SetFormattedCell(row, 1, String.Empty)
            If isCarried = 0 Then
                WorkbookView(row, 3) = sumBalances
                WorkbookView(row, 4) = sumAmounts
            End If
            If isCarried = 0 Then
                If sumRateDen <> 0 Then
                    WorkbookView(row, 5) = CDbl(FormHelpers.FormatValue(sumBalances / sumRateDen, StringTable.drh(1771091224)))
                End If
                If sumAverage <> 0 Then
                    WorkbookView(row, 6) = CDbl(FormHelpers.FormatValue(sumAmounts / sumAverage, StringTable.drh(1771091224)))
                End If
            End If
            col = 7
            If bw.Mode > 4 Then
                If isCarried = 0 And Not (sumRateDen = 0) Then
                    WorkbookView(row, col) = sumBalances / sumRateDen
                End If
                col = col + 1
                col = col + 1
            End If
            ' Basis 1 totals are balance-weighted: sumRatios ÷ sumBalances and sumEnding ÷
            ' sumBalances.
            If bw.Basis = 1 And Not (sumBalances = 0) Then
                If isCarried = 0 Then
                    WorkbookView(row, col) = sumRatios / sumBalances
                End If
                col = col + 1
                col = col + 1
                If isCarried = 0 Then
                    WorkbookView(row, col) = sumEnding / sumBalances
                End If
                col = col + 1
                col = col + 1
                col = col + 1
            End If
            If bw.Category >= 5 Then
                If sumBalances <> 0 Then
                    WorkbookView(row, col) = categorySum / sumBalances
                End If
                col = col + 1
                col = col + 1
            End If
            WorkbookView(row, col) = sumSurplus
            col = col + 1
            WorkbookView(row, col) = sumAccrual
            col = col + 1
            WorkbookView(row, col) = sumTotal
            col = col + 1
        End If
        WorkbookView.SelectRange(titleRow, 3, labelRow, statusCol)
        WorkbookView.ApplyAlignment(CType(2, SpreadsheetGear.HAlign), False, CType(1, SpreadsheetGear.VAlign), 0)
        WorkbookView.SelectRange(row - 1, 3, row - 1, statusCol - 1)
        WorkbookView.SetUnderline(True)
        WorkbookView.SelectRange(1, 1, labelRow, col + 1)
        WorkbookView.SetFontBold(True)
        WorkbookView.AutoFitRange(firstRow - 1, 3, totalRow + 3, col - 1, True)
        If WorkbookView.GetColumnWidth(2) < 5000 Then
            WorkbookView.SetColumnWidth(2, 5000)
        End If
        ' Locking: the block up to statusCol is unlocked first. Then the headers, columns 1 to 3,
        ' column 5, the column before each of finalCol, factorCol, totalCol and categoryCol, and
        ' the result columns through status are locked. Columns 4 and 6 and the remaining input
        ' columns stay editable.
        WorkbookView.SelectRange(1, 1, totalRow, statusCol)
        WorkbookView.SetLockedAndHidden(False, False)
        WorkbookView.SelectRange(1, 1, labelRow, col + 1)
        WorkbookView.SetLockedAndHidden(True, False)
        WorkbookView.SelectRange(1, 1, totalRow, 3)
        WorkbookView.SetLockedAndHidden(True, False)
        WorkbookView.SelectRange(7, 5, totalRow, 5)
        WorkbookView.SetLockedAndHidden(True, False)
        If bw.Mode > 4 Then
            WorkbookView.SelectRange(7, finalCol - 1, totalRow, finalCol - 1)
            WorkbookView.SetLockedAndHidden(True, False)
        End If
        If bw.Basis = 1 Then
            WorkbookView.SelectRange(7, factorCol - 1, totalRow, factorCol - 1)
            WorkbookView.SetLockedAndHidden(True, False)
            WorkbookView.SelectRange(7, totalCol - 1, totalRow, totalCol - 1)
            WorkbookView.SetLockedAndHidden(True, False)
        End If
        If bw.Category >= 5 Then
            WorkbookView.SelectRange(7, categoryCol - 1, totalRow, categoryCol - 1)
            WorkbookView.SetLockedAndHidden(True, False)
        End If
        WorkbookView.SelectRange(7, statusCol - 2, totalRow, statusCol)
        WorkbookView.SetLockedAndHidden(True, False)
        WorkbookView.HeadingsVisible = False
        WorkbookView.ShowHeadings = False
        ' The columns left unlocked above are shaded with the ConfigFileLoader colors: 4, 6,
        ' finalCol, factorCol, totalCol with totalCol + 1, and categoryCol.
        WorkbookView.SelectRange(firstRow, 4, lastItemRow, 4)
        ConfigFileLoader.aaa = 16777088
        ConfigFileLoader.zz = ColorTranslator.ToOle(Color.FromArgb(255, 255, 255))
        ConfigFileLoader.zy = 2
        GetInstance().WorkbookView.SetInteriorColor(ConfigFileLoader.zy, ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.zz)), ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.aaa)))
        WorkbookView.SelectRange(firstRow, 6, lastItemRow, 6)
        GetInstance().WorkbookView.SetInteriorColor(ConfigFileLoader.zy, ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.zz)), ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.aaa)))
        If bw.Mode > 4 Then
            WorkbookView.SelectRange(firstRow, finalCol, lastItemRow, finalCol)
            GetInstance().WorkbookView.SetInteriorColor(ConfigFileLoader.zy, ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.zz)), ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.aaa)))
        End If
        If bw.Basis = 1 Then
            WorkbookView.SelectRange(firstRow, factorCol, lastItemRow, factorCol)
            GetInstance().WorkbookView.SetInteriorColor(ConfigFileLoader.zy, ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.zz)), ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.aaa)))
            WorkbookView.SelectRange(firstRow, totalCol, lastItemRow, totalCol + 1)
            GetInstance().WorkbookView.SetInteriorColor(ConfigFileLoader.zy, ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.zz)), ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.aaa)))
        End If
        If bw.Category >= 5 Then
            WorkbookView.SelectRange(firstRow, categoryCol, lastItemRow, categoryCol)
            GetInstance().WorkbookView.SetInteriorColor(ConfigFileLoader.zy, ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.zz)), ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.aaa)))
        End If
        ' Reapplies the same colors to whatever range the previous SelectRange left selected.
        ConfigFileLoader.aaa = 16777088
        ConfigFileLoader.zz = ColorTranslator.ToOle(Color.FromArgb(255, 255, 255))
        ConfigFileLoader.zy = 2
        GetInstance().WorkbookView.SetInteriorColor(ConfigFileLoader.zy, ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.zz)), ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.aaa)))
        GetInstance().WorkbookView.SetFormattedCell(4, 1, String.Empty)
        ' bqn is set to 1 and the recorded active position to row 7, column 4, the first amount
        ' cell, before the first build.
        bw.bqn = 1
        bw.bql(1) = 7
        bw.bql(2) = 4
        ' Basis 2 hides the Tools menu and starts with columns shown. Other bases start with Show
        ' Row checked, which BuildReport reads to hide columns.
        If bw.Basis = 2 Then
            GetInstance().ToolsMenuItem.Visible = False
        End If
        If bw.Basis = 2 Then
            ShowRowMenuItem.Checked = False
            ShowColumnMenuItem.Checked = True
        Else
            ShowRowMenuItem.Checked = True
            ShowColumnMenuItem.Checked = False
        End If
        ' The first build runs with cdg still 0. Only afterwards is the sheet marked unmodified
        ' and cdg set to 1, which enables rebuilds on later edits.
        BuildReport()
        WorkbookView.SelectRange(7, 4, 7, 4)
        WorkbookView.WorkbookModified(False)
        bw.cdg = 1
        bw.ErrorCode = 0
        ' The rest derives the next file name; when bzx already equals FileName, nothing more is
        ' done.
        If bw.bzx = bw.FileName Then
            Exit Sub
        End If
        quarter = 0
        remainder = String.Empty
        yearText = String.Empty
        monthText = String.Empty
        separatorPos = 0
        ' When the next period's label contains the StringTable marker, monthText is its first two
        ' characters parsed. yearText is its last 4 characters, or its last 2 when the marker
        ' occurs within those 4. Without the marker, only the last 4 characters are used.
        If InStr(1, bw.InputLines(bw.CurrentIndex + 1), StringTable.drh(1771173437)) > 0 Then
            separatorPos = InStr(1, bw.InputLines(bw.CurrentIndex + 1), StringTable.drh(1771173437))
            monthText = Trim(Str(bw.ParseNumber(Strings.Left(bw.InputLines(bw.CurrentIndex + 1), 2))))
            yearText = Strings.Right(bw.InputLines(bw.CurrentIndex + 1), 4)
            If InStr(yearText, StringTable.drh(1771173437)) <> 0 Then
                suffixLength = 2
            Else
                suffixLength = 4
            End If
            yearText = Strings.Right(bw.InputLines(bw.CurrentIndex + 1), suffixLength)
            If Len(bw.InputLines(bw.CurrentIndex + 1)) > separatorPos Then
                remainder = Mid(bw.InputLines(bw.CurrentIndex + 1), separatorPos + 1, Len(bw.InputLines(bw.CurrentIndex + 1)) - separatorPos)
                ' The month is stepped back one, for example 5 to 4, when the text after the first
                ' marker contains the marker again and its first two characters parse to 1 to 4.
                ' One StringTable month value is instead replaced by another and the year
                ' decremented, with StringTable padding when the year text gets short.
                If InStr(1, remainder, StringTable.drh(1771173437)) > 0 Then
                    quarter = CInt(bw.ParseNumber(Strings.Left(remainder, 2)))
                    If quarter >= 1 And quarter <= 4 Then
                        If monthText = StringTable.drh(1771162994) Then
                            monthText = StringTable.drh(1771152618)
                            yearText = Trim(Str(bw.ParseNumber(yearText) - 1))
                            If suffixLength = 2 And Len(yearText) = 1 Then
                                yearText = StringTable.drh(1771162482) & yearText
                            End If
                            If yearText = StringTable.drh(1771152613) Then
                                yearText = StringTable.drh(1771152636)
                            End If
                            If bw.ParseNumber(yearText) < 9 AndAlso (yearText = StringTable.drh(1771162482) Or Strings.Left(yearText, 1) <> StringTable.drh(1771162482)) Then
                                yearText = StringTable.drh(1771162482) & yearText
                            End If
                        Else
                            monthText = Trim(Str(bw.ParseNumber(monthText) - 1))
                        End If
                    End If
                End If
            End If
            ' bzx is a StringTable prefix plus month, separator, year and extension, and becomes
            ' FileName unless it is empty.
            bw.bzx = StringTable.drh(1771277698) & monthText & StringTable.drh(1771152581) & yearText & StringTable.drh(1771152605)
        Else
            yearText = Strings.Right(Trim(bw.InputLines(bw.CurrentIndex + 1)), 4)
            bw.bzx = StringTable.drh(1771277698) & yearText & StringTable.drh(1771152605)
        End If
        If Len(bw.bzx) = 0 Then
            Exit Sub
        End If
        bw.FileName = bw.bzx
        Exit Sub
' Errors end the load; only when zj equals zk is the folder reset and ErrorCode set to −1.
L0:
        If ConfigFileLoader.zj = ConfigFileLoader.zk Then
            ChDrive(ConfigFileLoader.DefaultFolder)
            ChDir(ConfigFileLoader.DefaultFolder)
            bw.ErrorCode = -1
        End If
    End Sub

    Private Sub WorkbookForm3_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        layoutRecorder.ReportFormName(Me)
    End Sub

    ''' <summary>
    ''' Starts the StringTable command with normal focus and does not wait for it to finish.
    ''' </summary>
    Private Sub LaunchMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LaunchMenuItem.Click
        Shell(StringTable.drh(1771171977), AppWinStyle.NormalFocus, False, -1)
    End Sub

    ''' <summary>
    ''' Hides the columns just before finalCol, factorCol, totalCol and categoryCol using the layout
    ''' rules, sets the Show Row check, and rebuilds. BuildReport then applies the check state,
    ''' which hides columns 3 and 5 as well. Errors only set ErrorFlag.
    ''' </summary>
    Private Sub ShowRowMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowRowMenuItem.Click
        Dim col As Integer
        Dim categoryCol As Integer = 0
        Dim totalCol As Integer = 0
        Dim factorCol As Integer = 0
        Dim finalCol As Integer = 0
        col = 0
        On Error GoTo L0
        col = 7
        If bw.Mode > 4 Then
            finalCol = col + 2 - 1
            WorkbookView.SetColumnHidden(finalCol - 1, True)
            col = col + 2
        End If
        If bw.Basis = 1 Then
            factorCol = col + 2 - 1
            WorkbookView.SetColumnHidden(factorCol - 1, True)
            col = col + 2
            totalCol = col + 2 - 1
            WorkbookView.SetColumnHidden(totalCol - 1, True)
            col = col + 2
            col = col + 1
        End If
        If bw.Category >= 5 Then
            categoryCol = col + 2
            WorkbookView.SetColumnHidden(categoryCol - 1, True)
        End If
        ShowRowMenuItem.Checked = True
        ShowColumnMenuItem.Checked = False
        WorkbookView.Focus()
        BuildReport()
        Exit Sub
L0:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    ''' <summary>
    ''' Sets each item row's column 4 to row 7's column 4 times that row's column 3. With 0.5 at
    ''' (7,4), a row whose column 3 is 200 gets 100, and row 7 itself gets 0.5 × its own column 3.
    ''' bql(0) and bql(2) are pointed at (7,4) first, and the grid is rebuilt afterwards.
    ''' </summary>
    Public Sub ApplyRatioToRows(ByVal sender As Object, ByVal e As EventArgs) Handles RecalcMenuItem.Click
        Dim rowIndex As Integer = 0
        Dim ratio As Double = 0
        bw.bql(0) = 7
        bw.bql(2) = 4
        ratio = WorkbookView(7, 4)
        For rowIndex = 7 To WorkbookView.DefaultSpacing()
            If WorkbookView(rowIndex, 1) > 0 And WorkbookView(rowIndex, 1) <= bw.ItemCount Then
                WorkbookView(rowIndex, 4) = ratio * WorkbookView(rowIndex, 3)
            End If
        Next
        BuildReport()
        WorkbookView.Focus()
    End Sub

    ''' <summary>
    ''' After the open flow the default folder is restored again when zj equals zk.
    ''' </summary>
    Private Sub OpenMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenMenuItem.Click
        OpenButton_Click(Nothing, New EventArgs())
        If ConfigFileLoader.zj = ConfigFileLoader.zk Then
            ChDrive(ConfigFileLoader.DefaultFolder)
            ChDir(ConfigFileLoader.DefaultFolder)
        End If
    End Sub

    Private Sub PrintSetupMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintSetupMenuItem.Click
        WorkbookView.NoOpAction()
    End Sub

    ''' <summary>
    ''' Pastes with the paste type and operation given as numeric enum values.
    ''' </summary>
    Private Sub PasteMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteMenuItem.Click
        GetInstance().WorkbookView.PasteSpecial(CType(8, SpreadsheetGear.PasteType), CType(0, SpreadsheetGear.PasteOperation), True, False)
    End Sub

    ''' <summary>
    ''' Clears UnsupportedMode before pasting through the default instance's view.
    ''' </summary>
    Private Sub SelectAllMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectAllMenuItem.Click
        WorkbookView.UnsupportedMode = False
        GetInstance().WorkbookView.PasteSelection()
        WorkbookView.Focus()
    End Sub

    Private Sub PrintCurrentView()
        PrintButton_Click(Nothing, New EventArgs())
    End Sub

    Private Sub SaveAsMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAsMenuItem.Click
        bw.cdh = 1
        SaveButton_Click(Nothing, New EventArgs())
    End Sub

    ''' <summary>
    ''' Runs only the second report write, and only when the workbook is marked modified; no dialog
    ''' is shown and the form stays open.
    ''' </summary>
    Private Sub SaveMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveMenuItem.Click
        If WorkbookView.WorkbookModified Then
            bw.WriteReport2()
        End If
    End Sub

    ''' <summary>
    ''' Exports the workbook as an Open XML file. It renames the last sheet, activates the first,
    ''' unhides the ranges named by StringTable, and shows headings and tabs for the save. The tabs
    ''' are hidden again afterwards.
    ''' </summary>
    Private Sub ExportMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportMenuItem.Click
        Dim workbook As SpreadsheetGear.IWorkbook
        Dim sheets As SpreadsheetGear.IWorksheets
        Dim currentDir As String = String.Empty
        On Error GoTo L1
        workbook = WorkbookView.ActiveWorkbook
        sheets = workbook.Worksheets
        Dim windowInfo As SpreadsheetGear.IWorksheetWindowInfo = WorkbookView.ActiveWorksheetWindowInfo
        WorkbookView.PageNumber = sheets.Count
        Dim sheetIndex As Integer = WorkbookView.ActiveWorksheet.Index
        WorkbookView.SetSheetName(sheets.Count - 1, StringTable.drh(1771277712))
        WorkbookView.ActiveWorksheet = sheets(0)
        WorkbookView.ActiveWorksheet.ProtectContents = False
        workbook.WindowInfo.DisplayWorkbookTabs = True
        WorkbookView.ActiveWorksheet.Cells(StringTable.drh(1771077337)).Columns.Hidden = False
        WorkbookView.ActiveWorksheet.Cells(StringTable.drh(1771077333)).Rows.Hidden = False
        WorkbookView.HeadingsVisible = True
        WorkbookView.ShowHeadings = True
        SaveDialog.Title = StringTable.drh(1771277793)
        SaveDialog.InitialDirectory = bw.BasePath
        SaveDialog.FileName = bw.Entry87 & StringTable.drh(1771173413) & bw.ReportName
        SaveDialog.FileName = SaveDialog.FileName.Replace(StringTable.drh(1771302899), String.Empty)
        SaveDialog.FileName = LTrim(SaveDialog.FileName & StringTable.drh(1771277786))
        SaveDialog.FileName = LTrim(SaveDialog.FileName)
        SaveDialog.Filter = StringTable.drh(1771124008)
        ' Cancelling skips the save, but the tab setting is still restored and cgj cleared.
        If SaveDialog.ShowDialog() = DialogResult.OK Then
            Dim exportBook As SpreadsheetGear.IWorkbook = WorkbookView.ActiveWorkbook
            exportBook.SaveAs(SaveDialog.FileName, SpreadsheetGear.FileFormat.OpenXMLWorkbook)
        End If
        workbook.WindowInfo.DisplayWorkbookTabs = False
        bw.cgj = 1
L0:
        bw.cgj = 0
        ChDrive(currentDir)
        Exit Sub
' Errors show their message, then resume at the next statement unless zj equals zk; in that
' case control jumps to the common exit.
L1:
        MessageBox.Show(Me, Err.Description, StringTable.drh(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        If ConfigFileLoader.zj = ConfigFileLoader.zk Then
            GoTo L0
        End If
        Resume Next
    End Sub

    ''' <summary>
    ''' Unhides a StringTable range and the columns found by the layout rules, sets the Show Column
    ''' check and rebuilds. BuildReport then also shows columns 3 and 5 and the columns it hides for
    ''' Show Row.
    ''' </summary>
    Private Sub ShowColumnMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowColumnMenuItem.Click
        Dim col As Integer
        Dim categoryCol As Integer = 0
        Dim totalCol As Integer = 0
        Dim factorCol As Integer = 0
        Dim finalCol As Integer = 0
        col = 0
        On Error GoTo L0
        WorkbookView.ActiveWorksheet.Cells(StringTable.drh(1771277605)).Columns.Hidden = False
        col = 7
        If bw.Mode > 4 Then
            finalCol = col + 2
            WorkbookView.SetColumnHidden(finalCol - 1, False)
            col = col + 2
        End If
        If bw.Basis = 1 Then
            factorCol = col + 2 - 1 - 1
            WorkbookView.SetColumnHidden(factorCol - 1, False)
            col = col + 2
            totalCol = col + 2 - 1
            WorkbookView.SetColumnHidden(totalCol - 1, False)
            col = col + 2
            col = col + 1
        End If
        If bw.Category >= 5 Then
            categoryCol = col + 2
            WorkbookView.SetColumnHidden(categoryCol - 1, False)
        End If
        ShowRowMenuItem.Checked = False
        ShowColumnMenuItem.Checked = True
        WorkbookView.Focus()
        BuildReport()
        Exit Sub
L0:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    Private Sub ApplyZoom(ByVal sender As Object, ByVal e As EventArgs)
        WorkbookView.ActiveWorksheetWindowInfo.Zoom = Convert.ToInt32(ZoomPicker.Value)
    End Sub

    ''' <summary>
    ''' Holds the view's lock while building and printing a one-sheet document. Finally releases it,
    ''' so a failed print or a cancelled dialog does not leave the workbook locked. A 64-bit process
    ''' (pointer size above 4) asks for the extended print dialog.
    ''' </summary>
    Private Sub PrintActiveSheet(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)
        view.GetLock()
        Try
            Using document As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = CreateActiveSheetDocument(view.ActiveWorkbook)
                Dim dialog As New PrintDialog()
                dialog.Document = document
                If IntPtr.Size > 4 Then
                    dialog.UseEXDialog = True
                End If
                document.DocumentName = bw.Entry87 & StringTable.drh(1771286579)
                If dialog.ShowDialog(Me) = DialogResult.OK Then
                    document.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.drh(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as PrintActiveSheet, but the document covers the whole workbook.
    ''' </summary>
    Public Sub PrintAllSheets(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)
        view.GetLock()
        Try
            Using document As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = CreateWorkbookDocument(view.ActiveWorkbook)
                Dim dialog As New PrintDialog()
                dialog.Document = document
                If IntPtr.Size > 4 Then
                    dialog.UseEXDialog = True
                End If
                document.DocumentName = bw.Entry87 & StringTable.drh(1771286579)
                If dialog.ShowDialog(Me) = DialogResult.OK Then
                    document.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.drh(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' The document contains only the active sheet, as its single printable.
    ''' </summary>
    Private Function CreateActiveSheetDocument(ByVal workbook As SpreadsheetGear.IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        Dim printables As New List(Of SpreadsheetGear.IPrintable)()
        Dim sheet As SpreadsheetGear.IWorksheet = workbook.ActiveSheet
        printables.Add(sheet)
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(printables)
    End Function

    ''' <summary>
    ''' The workbook itself is added as one printable, so every sheet prints.
    ''' </summary>
    Private Function CreateWorkbookDocument(ByVal workbook As SpreadsheetGear.IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        Dim printables As New List(Of SpreadsheetGear.IPrintable)()
        Dim book As SpreadsheetGear.IWorkbook = workbook
        printables.Add(book)
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(printables)
    End Function

    ''' <summary>
    ''' Rebuilds on selection changes once loading has finished, then marks the workbook unmodified.
    ''' </summary>
    Private Sub OnRangeSelectionChanged(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.RangeSelectionChangedEventArgs)
        If bw.cdg <> 0 Then
            BuildReport()
            WorkbookView.WorkbookModified(False)
            WorkbookView.Focus()
        End If
    End Sub

    Private Sub ZoomPicker_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ZoomPicker.ValueChanged
        WorkbookView.ActiveWorksheetWindowInfo.Zoom = Convert.ToInt32(ZoomPicker.Value)
    End Sub

    Private Sub ViewMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ViewMenuItem.Click
    End Sub

    Private Sub WorkbookView_RangeChanged_1(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.RangeChangedEventArgs) Handles WorkbookView.RangeChanged
    End Sub

    Private Sub RefreshMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshMenuItem.Click
        WorkbookView.PasteSelection()
    End Sub

    ''' <summary>
    ''' Prints through the default instance, which is this form while it is registered.
    ''' </summary>
    Private Sub PrintMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintMenuItem.Click
        GetInstance().PrintButton_Click(Nothing, New EventArgs())
    End Sub

    Private Sub EditMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EditMenuItem.Click
    End Sub

    Private Sub FileMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FileMenuItem.Click
    End Sub
End Class
