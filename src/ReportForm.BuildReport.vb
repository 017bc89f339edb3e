' Fills a three-sheet workbook view with a summary report when ReportBuilder.ErrorCode is set. It
' first decides whether an index view and recalculated columns apply. It then copies up to 40 rows
' of ReportBuilder.SummaryCells into the view and can recompute each row through
' ReportBuilder.LoadRecords and Calculate. Those calls share ReportBuilder fields (ActiveIndex,
' Amount, CurrentRate, CurrentFactor, CurrentTotal, CarryValue, Total, Surplus), so each row sets
' them before the call and reads Total and Surplus straight after. The index pass rewrites columns
' 4 to 13, puts weighted column totals on the first row whose column 1 drops to 0, and passes the
' result to WriteReportSheet.
Imports SpreadsheetGear

Partial Public NotInheritable Class ReportForm
	Inherits System.Windows.Forms.Form

	Public Sub BuildReport(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim replacedMarker, lastRow As Short
		Dim defaultFileName As String = String.Empty
		Dim savedDirectory As String = String.Empty
		Dim skipSave As Integer = 0
		Dim copyIndex As Integer = 0
		Dim readOnlyAttr As Integer = 0
		Dim existingFile As String = String.Empty
		Dim reportFile As String = String.Empty
		Dim compareRow As Integer = 0
		Dim lastSheet As Integer = 0
		Dim notMatched As Integer = 0
		Dim priceIndex As Integer = 0
		Dim priceCount As Integer = 0
		Dim itemRowCount As Integer = 0
		Dim largestAmount As Double = 0
		Dim smallAmounts As Double = 0
		Dim rank As Integer = 0
		Dim categoryTotal As Double = 0
		Dim categoryNames() As String = Nothing
		Dim catRow As Integer = 0
		Dim expectedCount As Integer = 0
		Dim itemPrices() As Double = Nothing
		Dim firstItemRow As Integer = 0
		Dim showCategories As Integer = 0
		Dim configLine As String = String.Empty
		Dim fileNum As Integer = 0
		Dim filterLastRow As Integer = 0
		Dim yearLabel As String = String.Empty
		Dim subIndex As Integer = 0
		Dim headerWritten As Integer = 0
		Dim anyWritten As Integer = 0
		Dim filterSheet As Integer = 0
		Dim excludedCount As Integer = 0
		Dim modeCount As Integer = 0
		Dim idx As Integer = 0
		Dim sectionEnd() As Integer = Nothing
		Dim sectionStart() As Integer = Nothing
		Dim resetFlag As Integer = 0
		Dim fullSuffix As String = String.Empty
		Dim spacer As String = String.Empty
		Dim yearSuffix As String = String.Empty
		Dim sepPos As Integer = 0
		Dim groupList As String = String.Empty
		Dim groupFlag As Integer = 0
		Dim groupNote As String = String.Empty
		Dim methodNote As String = String.Empty
		Dim transitionRule As Integer = 0
		Dim newRules As Integer = 0
		Dim yearText As String = String.Empty
		Dim resizeSheet2 As Integer = 0
		Dim markColumn As Integer = 0
		Dim resizeSheet3 As Integer = 0
		Dim selCol As Integer = 0
		Dim excludedTotal As Double = 0
		Dim priceTotal As Double = 0
		Dim priceRow As Integer = 0
		Dim lastCol As Integer = 0
		Dim totalRowIndex As Integer = 0
		Dim tmpValue As Double = 0
		Dim columnTotals() As Double = Nothing
		Dim formatText As String = String.Empty
		Dim skippedTotal As Double = 0
		Dim totalRow As Integer = 0
		Dim sumDiff As Double = 0
		Dim sumTotal As Double = 0
		Dim sumSurplus As Double = 0
		Dim row As Integer = 0
		Dim col As Integer = 0
		Dim showCalc As Integer = 0
		Dim hideColumns As Integer = 0
		Dim adjusted As Integer = 0
		Dim hasPrior As Integer = 0
		Dim priorFile As String = String.Empty
		Dim showIndex As Integer = 0
		Dim retryFlag As Integer = 0
		Dim saveFile As String = String.Empty
		Dim errorText As String = String.Empty
		Dim monthText As String = String.Empty
		' The form is attached to the application host first, so the MdiParent.Text writes below
		' go to that host.
		MdiParent = AppHost.GetInstance()
		Dim entryCount As Short = 0
		' Any runtime error from here on jumps to L10, so the method returns with whatever part of
		' the view was already written.
		On Error GoTo L10
		_printController.RecordControlLayout(Me)
		PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771046086))
		Dim pageRows As Integer = 0
		WorkbookView.Height = 641
		WorkbookView.Width = 1156
		MdiParent.Text = StringTable.drh(1771045915)
		GetInstance().Text = String.Empty
L0:
		If ReportBuilder.ExtendedFlag Then
			pageRows = 90
		Else
			pageRows = 65
		End If
		MdiParent.Text = StringTable.drh(1771045996) & ReportBuilder.ReportName
		WorkbookView.egd = True
		WorkbookView.eey(300)
		If ReportBuilder.cgj = 0 Then
			WorkbookView.efy = False
			WorkbookView.efp = False
		End If
		PrintButton.Text = StringTable.drh(1771174477) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1)
		' showIndex starts on if Flags(15) is set or ConfigValues(8) contains the marker string;
		' every later check here can only turn it off.
		showIndex = 0
		If ReportBuilder.Flags(15) Then
			showIndex = 1
		End If
		If InStr(1, ReportBuilder.ConfigValues(8), StringTable.drh(1771148758)) > 0 Then
			showIndex = 1
		End If
		priorFile = ReportBuilder.BasePath & StringTable.drh(1771174335)
		' hasPrior is set when either of the two files under BasePath exists; priorFile keeps only
		' the first path, and that is the one tested again for showCalc.
		If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.drh(1771174335)) Or ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.drh(1771174287)) Then
			hasPrior = 1
		End If
		' Without either file, both buttons are hidden and the index view is dropped.
		If hasPrior = 0 Then
			PrintButton.Visible = False
			CloseButton.Visible = False
			showIndex = 0
		End If

		' When Counter107 is past the next period, Flags(15) is set to -1 here, but the next block
		' clears it to 0 for that same condition, so it leaves this section as 0.
		If ReportBuilder.Flags(15) Then
			If ReportBuilder.ErrorCode Then
				If ReportBuilder.Counter107 > (ReportBuilder.CurrentIndex + 1) Then
					ReportBuilder.Flags(15) = -1
					showIndex = 0
				End If
			End If
		End If
		' The index view is only kept when Counter107 is exactly the period after CurrentIndex.
		If ReportBuilder.ErrorCode Then
			If ReportBuilder.Counter107 <> (ReportBuilder.CurrentIndex + 1) Then
				ReportBuilder.Flags(15) = 0
				showIndex = 0
			End If
		End If
		' Flags(5) overrides the checks above and always turns the index view off.
		If ReportBuilder.Flags(5) Then
			ReportBuilder.Flags(15) = 0
			showIndex = 0
		End If

		If showIndex = 1 And InStr(1, ReportBuilder.ConfigValues(8), StringTable.drh(1771148758)) And adjusted = 0 Then
			hideColumns = 1
		End If

		Dim workbook As IWorkbook
		Dim sheets As IWorksheets
		Dim windowInfo As IWorksheetWindowInfo
		Dim sheetNo As Integer
		Dim maxLen As Integer
		Dim smallFontRow As Short
		Dim wideText As Boolean
		Dim baseSum As Double
		Dim sumCol10, sumCol11, sumCol12 As Double
		Dim activeBook As IWorkbook
		Dim usedCols, lastUsedCol As Long
		Dim hideCols, hideRows, colLetter, printArea As String
		Dim book2 As IWorkbook
		Dim sheets2 As IWorksheets
		Dim widen As Boolean
		Dim itemText As String
		Dim yearNumber As Integer
		Dim usedCols2, lastUsedCol2 As Long
		Dim hideCols2, hideRows2, colLetter2, printArea2 As String
		' All workbook filling happens only when ErrorCode is nonzero; otherwise the method ends
		' after the flag checks.
		If ReportBuilder.ErrorCode Then
			ReportBuilder.BuildReport2()
			WorkbookView.eea = 3
			workbook = WorkbookView.ActiveWorkbook
			sheets = workbook.Worksheets
			windowInfo = WorkbookView.ActiveWorksheetWindowInfo
			' The loop bound comes from eea, set to 3 just above; sheet 1 reuses the existing
			' worksheet, while sheets 2 and 3 are added before eep receives their own name
			' strings.
			For sheetNo = 1 To WorkbookView.eea
				If sheetNo > 1 Then
					workbook.Worksheets.Add()
					If sheetNo = 2 Then
						WorkbookView.eep(sheetNo, StringTable.drh(1771045953))
					Else
						WorkbookView.eep(sheetNo, StringTable.drh(1771136723))
					End If
				Else
					WorkbookView.eep(sheetNo, StringTable.drh(1771045969))
				End If
			Next

			showCalc = 0
			' Recalculated columns appear only when a prior file exists and Counter107 is the next
			' period. Basis 2 always qualifies. Basis 1 also needs Override with Flags(21) clear,
			' or the basis file present.
			If ReportBuilder.FileOrDirectoryExists(priorFile) And ReportBuilder.Counter107 = (ReportBuilder.CurrentIndex + 1) Then
				If ReportBuilder.Basis = 2 Then
					showCalc = 1
				End If
				If ReportBuilder.Basis = 1 Then
					If ReportBuilder.Override And ReportBuilder.Flags(21) = 0 Then
						showCalc = 1
					ElseIf ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & ReportBuilder.FileName) Then
						showCalc = 1
					End If
				End If
			End If
			WorkbookView.egc = 1
			WorkbookView.ActiveWorksheet = sheets(0)
			' Cells takes zero-based bounds here, so these deletes remove columns 1 to 254 and
			' rows 1 to 65535 of the first sheet, leaving only row 0 and column 0 before new data
			' is written.
			sheets(0).Cells(0, 1, 0, 254).EntireColumn.Delete()
			sheets(0).Cells(1, 0, 65535, 0).EntireRow.Delete()

			' For each column from 3 to ena(), een gets a floor of 2800 when row 8 of that column
			' holds 3 or more, else 2600; a larger current value is left as it is.
			For col = 3 To WorkbookView.ena()
				If WorkbookView(8, col) >= 3 Then
					If WorkbookView.een(col) < 2800 Then
						WorkbookView.een(col, 2800)
					End If
				ElseIf WorkbookView.een(col) < 2600 Then
					WorkbookView.een(col, 2600)
				End If
			Next
			' Columns 7 and 11 are raised to at least column 5's een value, and column 8 to at
			' least 7000.
			If WorkbookView.een(7) < WorkbookView.een(5) Then
				WorkbookView.een(7, WorkbookView.een(5))
			End If
			If WorkbookView.een(11) < WorkbookView.een(5) Then
				WorkbookView.een(11, WorkbookView.een(5))
			End If
			If WorkbookView.een(8) < 7000 Then
				WorkbookView.een(8, 7000)
			End If
			WorkbookView.eeo(8, 3, 8, 3)
			WorkbookView.egc = 1
			WorkbookView.ActiveWorksheet = sheets(0)
			WorkbookView.[end](10)
			WorkbookView.een(3, 1000)
			WorkbookView.een(1, 1, 850, False)
			If ReportBuilder.Flags(9) <> 0 Or showIndex = 1 Then
				WorkbookView.een(2, 2, 7500, False)
			Else
				WorkbookView.een(2, 2, 7500, False)
			End If
			' When ConfigValues(8) has the marker, this 8500 call follows the 7500 one just above.
			If InStr(1, ReportBuilder.ConfigValues(8), StringTable.drh(1771148758)) > 0 Then
				WorkbookView.een(2, 2, 8500, False)
			End If
			WorkbookView.eeo(1, 1, 4, 1)
			WorkbookView.efd(True)
			WorkbookView.eeo(2, 7, 6, 13)
			WorkbookView.een(HAlign.Center, False, VAlign.Bottom, 0)
			WorkbookView.efo = 7
			' Only rows up to 40 of SummaryCells are copied, even when the array is larger.
			For row = 1 To UBound(ReportBuilder.SummaryCells)
				If row > 40 Then
					Exit For
				End If
				For col = 1 To UBound(ReportBuilder.SummaryCells, 2)
					If Len(ReportBuilder.SummaryCells(row, col)) Then
						WorkbookView.eeo(row, col, ReportBuilder.SummaryCells(row, col))
						' For row 1, column 7, the cell is written first and the stored text is
						' reformatted afterwards, so only the later checks in this iteration see
						' the new text.
						If row = 1 And col = 7 Then
							formatText = StringTable.drh(1771046304)
							ReportBuilder.SummaryCells(row, col) = FormHelpers.FormatValue(ReportBuilder.SummaryCells(row, col), String.Empty)
						End If
						' From row 8 and column 3 on, text that parses to a nonzero number is
						' written again as a number; text parsing to 0 stays as text unless it
						' equals the string tested below.
						If ReportBuilder.ParseNumber(ReportBuilder.SummaryCells(row, col)) <> 0 And row >= 8 And col > 2 Then
							WorkbookView(row, col) = ReportBuilder.ParseNumber(ReportBuilder.SummaryCells(row, col))
							WorkbookView.eeo(row, col, row, col)
							If InStr(1, ReportBuilder.SummaryCells(row, col), StringTable.drh(1771158524)) And col > 3 Then
								WorkbookView.egb = StringTable.drh(1771091224)
							Else
								WorkbookView.egb = StringTable.drh(1771091042)
							End If
						End If
					End If
					If ReportBuilder.SummaryCells(row, col) = StringTable.drh(1771162482) Then
						WorkbookView(row, col) = ReportBuilder.ParseNumber(ReportBuilder.SummaryCells(row, col))
						WorkbookView.egb = StringTable.drh(1771091042)
					End If
				Next
				' Per-row recalculation for rows after 7: the item index comes from column 1, and
				' a row whose column 1 is 0 jumps to L1.
				If showCalc And row > 7 Then
					WorkbookView.eeo(row, 6, row, 8)
					WorkbookView.egb = StringTable.drh(1771091042)
					ReportBuilder.ActiveIndex = CInt(Val(WorkbookView.eob(row, 1)))
					If ReportBuilder.ActiveIndex = 0 Then
						GoTo L1
					End If
					ReportBuilder.Amount = WorkbookView(row, 3)
					' Averages falls back to column 5 when it is not positive, then to 1, so the
					' CurrentRate handed to Calculate is always above 0.
					If ReportBuilder.Averages(ReportBuilder.ActiveIndex) <= 0 And WorkbookView(row, 5) > 0 Then
						ReportBuilder.Averages(ReportBuilder.ActiveIndex) = WorkbookView(row, 5)
					End If
					If ReportBuilder.Averages(ReportBuilder.ActiveIndex) <= 0 Then
						ReportBuilder.Averages(ReportBuilder.ActiveIndex) = 1
					End If
					ReportBuilder.CurrentRate = ReportBuilder.Averages(ReportBuilder.ActiveIndex)
					If ReportBuilder.Basis = 1 Then
						ReportBuilder.CurrentFactor = ReportBuilder.BaseFactors(ReportBuilder.ActiveIndex)
						ReportBuilder.CurrentTotal = ReportBuilder.BaseTotals(ReportBuilder.ActiveIndex)
					End If
					ReportBuilder.CarryValue = 0
					' Total and Surplus are zeroed before LoadRecords and Calculate, whose results
					' are read back from these same shared fields straight after.
					If showCalc > 0 And Len(ReportBuilder.ItemTexts(ReportBuilder.ActiveIndex)) > 0 Then
						ReportBuilder.Total = 0
						ReportBuilder.Surplus = 0
						ReportBuilder.LoadRecords()
						ReportBuilder.Calculate()
						WorkbookView(row, 6) = ReportBuilder.Surplus
						WorkbookView(row, 7) = ReportBuilder.Total
						' Column 8 is a target minus Total. With Override 0 and Basis 1, the
						' target is Amount scaled by EndingBalances/Balances; for example Amount
						' 1000 with balances 1100 and 1000 gives 1100 minus Total. For other bases
						' it is Amount, and with Override set it is the item's Prices entry.
						If ReportBuilder.Override = 0 Then
							If ReportBuilder.Basis = 1 Then
								WorkbookView(row, 8) = ReportBuilder.Amount * (ReportBuilder.EndingBalances(ReportBuilder.CurrentIndex) / ReportBuilder.Balances(ReportBuilder.CurrentIndex)) - ReportBuilder.Total
							Else
								WorkbookView(row, 8) = ReportBuilder.Amount - ReportBuilder.Total
							End If
						Else
							WorkbookView(row, 8) = ReportBuilder.Prices(ReportBuilder.ActiveIndex) - ReportBuilder.Total
						End If
						' These running sums cover every recalculated row above the total row and
						' are written on it.
						sumSurplus += ReportBuilder.Surplus
						sumTotal += ReportBuilder.Total
						sumDiff += WorkbookView(row, 8)
					End If
				End If
				If row > 7 Then
					' The total row is the first row after 7 whose column 1 is 0 while the row
					' above is not.
					If WorkbookView(row, 1) = 0 And WorkbookView(row - 1, 1) <> 0 Then
						WorkbookView.eeo(row, 2, StringTable.drh(1771046323))
						totalRow = row
						If showCalc Then
							WorkbookView.eeo(row, 6, row, 8)
							WorkbookView.egb = StringTable.drh(1771091042)
							WorkbookView(row, 6) = sumSurplus
							WorkbookView(row, 7) = sumTotal
							WorkbookView(row, 8) = sumDiff
						End If
						WorkbookView.eeo(row, 3, row, 3)
						WorkbookView.egb = StringTable.drh(1771091042)
					End If
				End If
				WorkbookView.eeo(5, 3, 20, 3)
				WorkbookView.egb = StringTable.drh(1771091042)
L1:
				' Column 1 text is written for every row, including rows that jumped here.
				WorkbookView.eeo(row, 1, ReportBuilder.SummaryCells(row, 1))
				If InStr(1, ReportBuilder.SummaryCells(row, 1), StringTable.drh(1771046296)) > 0 Then
					WorkbookView.eeo(row, 1, row, 1)
					WorkbookView.efd(True)
				End If
				' efe(8) is applied to column 1 when its uppercased text contains one marker and
				' is longer than 120 characters, or contains another marker while the index view
				' is off.
				If InStr(1, UCase(WorkbookView.eob(row, 1)), StringTable.drh(1771046372)) And Len(WorkbookView.eob(row, 1)) > 120 Then
					WorkbookView.eeo(row, 1, row, 1)
					WorkbookView.efe(8)
				End If
				If InStr(1, UCase(WorkbookView.eob(row, 1)), StringTable.drh(1771046338)) And showIndex = 0 Then
					WorkbookView.eeo(row, 1, row, 1)
					WorkbookView.efe(8)
				End If
			Next

			' Rows 6 and 7 of columns 6 to 8 get header strings, and columns 7 and 8 are set
			' through een after the earlier floors.
			If showCalc Then
				WorkbookView.eeo(6, 6, StringTable.drh(1771146851))
				WorkbookView.eeo(7, 6, StringTable.drh(1771046178))
				WorkbookView.eeo(6, 7, StringTable.drh(1771146851))
				WorkbookView.eeo(7, 7, StringTable.drh(1771068296))
				WorkbookView.een(7, 3200)
				WorkbookView.eeo(6, 8, StringTable.drh(1771146851))
				WorkbookView.eeo(7, 8, StringTable.drh(1771165602))
				WorkbookView.een(8, 3000)
			End If
			' The index pass starts at row 8 and runs to the full UBound of SummaryCells, with no
			' 40-row cap.
			If showIndex Then
				skippedTotal = 0
				formatText = StringTable.drh(1771144083)
				' columnTotals is indexed by column number and uses slots 3 to 13.
				columnTotals = New Double(13) {}
				For row = 8 To UBound(ReportBuilder.SummaryCells)
					If WorkbookView(row, 1) > 0 Then
						' The original column 4 and 5 values are saved in columns 8 and 9 before
						' columns 4 and 5 are overwritten.
						WorkbookView(row, 8) = WorkbookView(row, 4)
						WorkbookView(row, 9) = WorkbookView(row, 5)
						ReportBuilder.ActiveIndex = CInt(WorkbookView(row, 1))
						If Len(ReportBuilder.ItemTexts(ReportBuilder.ActiveIndex)) Then
							ReportBuilder.LoadRecords()
							If ReportBuilder.Counter107 - 1 > 0 Then
								' With Counter107 above 1, column 5 takes the previous period's
								' FallbackPrices entry.
								WorkbookView(row, 5) = CDbl(FormHelpers.FormatValue(ReportBuilder.FallbackPrices(ReportBuilder.Counter107 - 1), formatText))
							End If
							' Column 4 rescales column 5 around 1 by Scale, and column 7 maps
							' back. With column 5 at 1.2, Scale 2 and column 8 at 1.5: column 4 is
							' 0.2/2+1 = 1.1, column 6 is 1.1*1.5 = 1.65, and column 7 is 0.65*2+1
							' = 2.3, each before FormatValue.
							WorkbookView(row, 4) = ((WorkbookView(row, 5) - 1) / ReportBuilder.Scale) + 1
							WorkbookView(row, 4) = ((WorkbookView(row, 5) - 1) / ReportBuilder.Scale) + 1
							WorkbookView(row, 4) = CDbl(FormHelpers.FormatValue(WorkbookView(row, 4), formatText))
							WorkbookView(row, 6) = WorkbookView(row, 4) * WorkbookView(row, 8)
							WorkbookView(row, 6) = CDbl(FormHelpers.FormatValue(WorkbookView(row, 6), formatText))
							WorkbookView(row, 7) = CDbl(FormHelpers.FormatValue(((WorkbookView(row, 6) - 1) * ReportBuilder.Scale) + 1, formatText))
							If ReportBuilder.RoundingDecimals > 0 Then
								tmpValue = WorkbookView(row, 7)
								WorkbookView(row, 7) = Val(ReportBuilder.FormatNumber(tmpValue, ReportBuilder.RoundingDecimals))
							End If

							' Column 10 is column 7 over column 5 (2.3/1.2 ≈ 1.917 in that
							' example) and becomes the item's Averages entry, which then feeds
							' CurrentRate.
							If WorkbookView(row, 5) > 0 Then
								WorkbookView(row, 10) = WorkbookView(row, 7) / WorkbookView(row, 5)
								WorkbookView(row, 10) = CDbl(FormHelpers.FormatValue(WorkbookView(row, 10), formatText))
								ReportBuilder.Averages(ReportBuilder.ActiveIndex) = WorkbookView(row, 10)
							End If

							' Recalculation here runs only for the next period; Amount passes
							' through FormatNumber with 0 and CurrentRate with 6, and CurrentRate
							' falls back to 1 when not positive.
							If ReportBuilder.Counter107 = (ReportBuilder.CurrentIndex + 1) Then
								tmpValue = ReportBuilder.BaseAmounts(ReportBuilder.ActiveIndex)
								ReportBuilder.Amount = 0
								If tmpValue = 0 Then
									ReportBuilder.Amount = 0
								Else
									ReportBuilder.Amount = Val(ReportBuilder.FormatNumber(tmpValue, 0))
								End If
								ReportBuilder.CurrentRate = ReportBuilder.Averages(ReportBuilder.ActiveIndex)
								tmpValue = ReportBuilder.CurrentRate
								If tmpValue = 0 Then
									ReportBuilder.CurrentRate = 0
								Else
									ReportBuilder.CurrentRate = Val(ReportBuilder.FormatNumber(tmpValue, 6))
								End If
								If ReportBuilder.CurrentRate <= 0 Then ReportBuilder.CurrentRate = 1
								If ReportBuilder.Basis = 1 Then
									ReportBuilder.CurrentFactor = ReportBuilder.BaseFactors(ReportBuilder.ActiveIndex)
									ReportBuilder.CurrentTotal = ReportBuilder.BaseTotals(ReportBuilder.ActiveIndex)
								End If
								ReportBuilder.CarryValue = 0
								If showCalc > 0 And Len(ReportBuilder.ItemTexts(ReportBuilder.ActiveIndex)) > 0 Then
									' LoadRecords already ran for this row above, so only
									' Calculate is called.
									ReportBuilder.Calculate()
									WorkbookView(row, 11) = ReportBuilder.Surplus
									WorkbookView(row, 12) = ReportBuilder.Total
									' Column 11 keeps Surplus unless Override is 0 and Basis is 1,
									' where it becomes column 13 minus Payments for CurrentIndex.
									If ReportBuilder.Override = 0 Then
										If ReportBuilder.Basis = 1 Then
											WorkbookView(row, 13) = (ReportBuilder.Amount * (ReportBuilder.EndingBalances(ReportBuilder.CurrentIndex) / ReportBuilder.Balances(ReportBuilder.CurrentIndex))) - ReportBuilder.Total
											WorkbookView(row, 11) = WorkbookView(row, 13) - ReportBuilder.Payments(ReportBuilder.CurrentIndex)
										Else
											WorkbookView(row, 13) = ReportBuilder.Amount - ReportBuilder.Total
											WorkbookView(row, 11) = ReportBuilder.Surplus
										End If
									Else
										WorkbookView(row, 13) = ReportBuilder.Prices(ReportBuilder.ActiveIndex) - ReportBuilder.Total
									End If

									WorkbookView.eeo(row, 13, row, 13)
									WorkbookView.egb = StringTable.drh(1771091042)
									columnTotals(11) = columnTotals(11) + WorkbookView(row, 11)
									columnTotals(12) = columnTotals(12) + WorkbookView(row, 12)
									columnTotals(13) = columnTotals(13) + WorkbookView(row, 13)
								End If
							End If
						Else
							' Rows without item text copy the saved column 5 value into column 10
							' and blank columns 4, 5, 8 and 9; their column 3 goes into
							' skippedTotal unless Flags(5) is set.
							If WorkbookView(row, 5) > 0 Then
								WorkbookView(row, 10) = WorkbookView(row, 9)
								WorkbookView.eeo(row, 8, String.Empty)
								WorkbookView.eeo(row, 9, String.Empty)
								WorkbookView.eeo(row, 4, String.Empty)
								WorkbookView.eeo(row, 5, String.Empty)
							End If
							If ReportBuilder.Flags(5) = 0 Then
								skippedTotal += WorkbookView(row, 3)
							End If
						End If
						' Column 3 is the weight. With Flags(17), each column gathers column 3
						' divided by its value, skipping zero values; otherwise it gathers column
						' 3 times its value.
						columnTotals(3) = columnTotals(3) + WorkbookView(row, 3)
						For col = 4 To 10
							If ReportBuilder.Flags(17) Then
								If WorkbookView(row, col) <> 0 Then
									columnTotals(col) = columnTotals(col) + WorkbookView(row, 3) / WorkbookView(row, col)
								End If
							Else
								columnTotals(col) = columnTotals(col) + (WorkbookView(row, col) * WorkbookView(row, 3))
							End If
						Next
					End If
					' The same total-row rule as the copy loop places the sums and sets
					' totalRowIndex for WriteReportSheet.
					If WorkbookView(row, 1) = 0 And WorkbookView(row - 1, 1) <> 0 Then
						totalRowIndex = row
						WorkbookView.eeo(row, 2, StringTable.drh(1771046323))
						totalRow = row
						WorkbookView(row, 3) = columnTotals(3)
						' When Figure20 is 2 and the total falls on row 9, bua points one row above it.
						If ReportBuilder.Figure20 = 2 And row = 9 Then
							ReportBuilder.bua = row - 1
						Else
							ReportBuilder.bua = row
						End If
						' A nonzero skippedTotal adds a row below the total holding the total
						' minus the skipped rows' column 3.
						If skippedTotal <> 0 Then
							WorkbookView(row + 1, 3) = columnTotals(3) - skippedTotal
							WorkbookView.eeo(row + 1, 2, StringTable.drh(1771144027))
							WorkbookView.eeo(row + 1, 3, row + 1, 3)
							WorkbookView.egb = StringTable.drh(1771091042)
						End If
						If showCalc Then
							WorkbookView(row, 11) = columnTotals(11)
							WorkbookView(row, 12) = columnTotals(12)
							WorkbookView(row, 13) = columnTotals(13)
							WorkbookView.eeo(row, 13, row, 13)
							WorkbookView.egb = StringTable.drh(1771091042)
							' Row 5 of columns 4 and 5 is rewritten here before the header test
							' below reads it.
							WorkbookView.eeo(5, 4, StringTable.drh(1771046192))
							WorkbookView.eeo(5, 5, StringTable.drh(1771046192))
						End If
						' Totals become weighted means unless row 5's uppercased header has the
						' marker, in which case the cell is blanked. With weights 100 and 300 and
						' values 1.0 and 2.0, the plain form gives (100+600)/400 = 1.75 and the
						' Flags(17) form gives 400/(100+150) = 1.6; Flags(17) results below 2 are
						' re-rendered through Format.
						For col = 4 To 10
							If InStr(1, UCase(WorkbookView.eob(5, col)), StringTable.drh(1771055619)) = 0 Then
								If ReportBuilder.Flags(17) Then
									If columnTotals(col) <> 0 Then
										WorkbookView(row, col) = columnTotals(3) / columnTotals(col)
										If WorkbookView(row, col) < 2 Then
											WorkbookView(row, col) = CDbl(Format((columnTotals(3) / columnTotals(col)), StringTable.drh(1771091224)))
										End If
									End If
								ElseIf columnTotals(3) <> 0 Then
									WorkbookView(row, col) = columnTotals(col) / columnTotals(3)
								End If
							Else
								WorkbookView.eeo(row, col, String.Empty)
							End If
						Next
					End If
				Next
				' After the loop, row is one past its last value and col holds what the last
				' column loop left; both are passed as they stand.
				WriteReportSheet(totalRowIndex, row, col, showCalc, returnedInputRows(0), 0)
			End If
		End If
' Both the normal path and any error caught by On Error end here.
L10:
	End Sub
End Class
