' Saves each item's per-period values as fixed-length random-access records, writes a plain-text
' summary report, and derives period series such as prices, ratios, activity, deferred balances,
' accruals and running totals. All routines work on shared module-level arrays indexed by column:
' ActiveIndex selects the item, ItemGroups(ActiveIndex) gives its first column and CurrentIndex
' its last. RunAnalysis drives the flow: after the user confirms, it steps back one period, then
' for each eligible item it loads records, runs CalculateCashFlows with Phase set to 1, and calls
' SaveRecords. It then reloads settings, writes the report and updates the main form's captions.
' SaveRecords and WriteReport2 trap errors with On Error and set ConfigFileLoader.ErrorFlag
' instead of raising them.
Imports System.Runtime.InteropServices

Partial Module ReportBuilder

    ''' <summary>
    ''' Copies each column of the active item from the parallel arrays into CurrentRecord, appends
    ''' it to Records and writes it to a random-access file. There are two layouts. In the block
    ''' layout each item owns 150 record slots. Otherwise each item owns 50 slots in a second file,
    ''' and any columns past 50 go to a third file in 25-slot blocks.
    ''' </summary>
    Public Sub SaveRecords()
        Dim lastIndex, hasOverflow, recordNumber, fileNumber, col As Integer
        Dim text As String = String.Empty
        On Error GoTo ErrorHandler

        ' The fixed record length lets FileOpen in Random mode place record number n at a fixed
        ' position, so the block arithmetic below addresses the right slot.
        Dim recordLength As Integer = Len(New PeriodRecord())
        ConfigFileLoader.ReportPath = BasePath & StringTable.GetString(1771174287)
        ' Records is rebuilt on every call, so afterwards it holds only the active item's records
        ' from this save.
        Records = New List(Of PeriodRecord)

        ' The block layout is chosen when the first file already exists or LegacyFormatFlag is 1;
        ' otherwise the 50-slot layout is used.
        If FileOrDirectoryExists(ConfigFileLoader.ReportPath) = True Or LegacyFormatFlag = 1 Then
            fileNumber = FreeFile()
            FileOpen(fileNumber, ConfigFileLoader.ReportPath, OpenMode.Random, , , recordLength)
            ' Each item starts at the first slot of its own 150-slot block. For example,
            ' ActiveIndex 3 starts at 150*2+1 = 301. The slot number advances by one per column,
            ' so the item's first column always lands in its block's first slot.
            recordNumber = 150 * (ActiveIndex - 1) + 1
            For col = ItemGroups(ActiveIndex) To CurrentIndex
                CurrentRecord.Balance = Balances(col)
                CurrentRecord.RateFactor = RateFactors(col)
                CurrentRecord.FallbackPrice = FallbackPrices(col)
                CurrentRecord.Denominator = Denominators(col)
                CurrentRecord.Activity = Activities(col)
                CurrentRecord.Multiplier2 = Multipliers2(col)
                CurrentRecord.PrincipalBalance = PrincipalBalances(col)
                CurrentRecord.Ratio = Ratios(col)
                CurrentRecord.Amount = Amounts(col)
                CurrentRecord.Balance2 = Balances2(col)
                CurrentRecord.Payment = Payments(col)
                CurrentRecord.InterestAmount = InterestAmounts(col)
                CurrentRecord.EndingBalance = EndingBalances(col)
                CurrentRecord.DeferredBalance = DeferredBalances(col)
                CurrentRecord.Accrual = Accruals(col)
                CurrentRecord.AccruedAmount = AccruedAmounts(col)
                CurrentRecord.AccruedTotal = AccruedTotals(col)
                Records.Add(CurrentRecord)
                FilePut(fileNumber, CurrentRecord, recordNumber)
                recordNumber = recordNumber + 1
            Next
            FileClose(fileNumber)
        Else
            ConfigFileLoader.ReportPath = BasePath & StringTable.GetString(1771174335)
            fileNumber = FreeFile()
            FileOpen(fileNumber, ConfigFileLoader.ReportPath, OpenMode.Random, , , recordLength)
            Convert.ToInt32(FileLen(ConfigFileLoader.ReportPath) \ recordLength)
            ' Each item's block is 50 slots in this layout, so ActiveIndex 2 starts at slot 51.
            recordNumber = 50 * (ActiveIndex - 1) + 1
            ' At most 50 columns go to this file. For example, with CurrentIndex 62 this loop
            ' writes up to column 50, and hasOverflow sends columns 51 to 62 to the overflow file
            ' below.
            If CurrentIndex > 50 Then
                lastIndex = 50
                hasOverflow = 1
            Else
                lastIndex = CurrentIndex
            End If
            For col = ItemGroups(ActiveIndex) To lastIndex
                CurrentRecord.Balance = Balances(col)
                CurrentRecord.RateFactor = RateFactors(col)
                CurrentRecord.FallbackPrice = FallbackPrices(col)
                CurrentRecord.Denominator = Denominators(col)
                CurrentRecord.Activity = Activities(col)
                CurrentRecord.Multiplier2 = Multipliers2(col)
                CurrentRecord.PrincipalBalance = PrincipalBalances(col)
                CurrentRecord.Ratio = Ratios(col)
                CurrentRecord.Amount = Amounts(col)
                CurrentRecord.Balance2 = Balances2(col)
                CurrentRecord.Payment = Payments(col)
                CurrentRecord.InterestAmount = InterestAmounts(col)
                CurrentRecord.EndingBalance = EndingBalances(col)
                CurrentRecord.DeferredBalance = DeferredBalances(col)
                CurrentRecord.Accrual = Accruals(col)
                CurrentRecord.AccruedAmount = AccruedAmounts(col)
                CurrentRecord.AccruedTotal = AccruedTotals(col)
                text = text + CurrentRecord.ToString()
                Records.Add(CurrentRecord)
                FilePut(fileNumber, CurrentRecord, recordNumber)
                recordNumber = recordNumber + 1
            Next col
            ' The export runs after the capped loop, so it covers only columns up to 50. The
            ' overflow loop does not add to Records.
            ExportRecordList(Records, StringTable.GetString(1771159476))

            FileClose(fileNumber)

            If hasOverflow <> 0 Then
                ConfigFileLoader.ReportPath = BasePath & StringTable.GetString(1771165131)
                fileNumber = FreeFile()
                FileOpen(fileNumber, ConfigFileLoader.ReportPath, OpenMode.Random, , , Marshal.SizeOf(CurrentRecord))
                ' Overflow blocks are 25 slots per item, so ActiveIndex 2 starts at slot 26, and
                ' column 51 always maps to the first slot of the block.
                recordNumber = 25 * (ActiveIndex - 1) + 1
                For col = 51 To CurrentIndex
                    CurrentRecord.Balance = Balances(col)
                    CurrentRecord.RateFactor = RateFactors(col)
                    CurrentRecord.FallbackPrice = FallbackPrices(col)
                    CurrentRecord.Denominator = Denominators(col)
                    CurrentRecord.Activity = Activities(col)
                    CurrentRecord.Multiplier2 = Multipliers2(col)
                    CurrentRecord.PrincipalBalance = PrincipalBalances(col)
                    CurrentRecord.Ratio = Ratios(col)
                    CurrentRecord.Amount = Amounts(col)
                    CurrentRecord.Balance2 = Balances2(col)
                    CurrentRecord.Payment = Payments(col)
                    CurrentRecord.InterestAmount = InterestAmounts(col)
                    CurrentRecord.EndingBalance = EndingBalances(col)
                    CurrentRecord.DeferredBalance = DeferredBalances(col)
                    CurrentRecord.Accrual = Accruals(col)
                    CurrentRecord.AccruedAmount = AccruedAmounts(col)
                    CurrentRecord.AccruedTotal = AccruedTotals(col)
                    FilePut(fileNumber, CurrentRecord, recordNumber)
                    recordNumber = recordNumber + 1
                Next
                FileClose(fileNumber)
            End If
        End If
        ' The save indicator is cleared as soon as either record file exists after the write.
        If FileOrDirectoryExists(BasePath & StringTable.GetString(1771174287)) = True Or FileOrDirectoryExists(BasePath & StringTable.GetString(1771174335)) Then
            ConfigFileLoader.SaveIndicator = 0 'Save indicator
        End If
        Exit Sub

ErrorHandler:
        ' Any runtime error in the file work lands here. The failure is reported only through
        ' ErrorFlag, so callers must check it.
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    ''' <summary>
    ''' Writes a text report to BasePath under the bare file name. It contains a header line, a
    ''' heading built from Basis, Mode and Category, and one tab-aligned row per item that has a
    ''' name or text.
    ''' </summary>
    Public Sub WriteReport2()
        Dim column, hasEntry As Integer
        Dim heading, checkPath, outputName As String
        Dim separatorPosition As Short
        On Error GoTo ErrorHandler
        heading = String.Empty : checkPath = String.Empty : outputName = String.Empty

        ' InStrRev returns 0 when the separator is absent, and 0 counts as False here. Otherwise
        ' FileName itself is overwritten with only the part after the last separator.
        If InStrRev(FileName, StringTable.GetString(1771165662)) Then
            separatorPosition = InStrRev(FileName, StringTable.GetString(1771165662))
            FileName = Right(FileName, Len(FileName) - separatorPosition)
        End If
        outputName = FileName
        checkPath = BasePath & outputName

        If FileOrDirectoryExists(checkPath) Then
            ' The read-only attribute is cleared first, because opening for Output must overwrite
            ' the existing file.
            If (GetAttr(checkPath) And vbReadOnly) = vbReadOnly Then
                SetAttr(checkPath, vbNormal)
            End If
        End If

        FileHandle = FreeFile()  'Writes output into a text file

        ' OpenMode.Output truncates any existing content, so each call writes the report from
        ' scratch.
        FileOpen(FileHandle, BasePath & outputName, OpenMode.Output)

        PrintLine(FileHandle, StringTable.GetString(1771160320), BasePath & outputName, StringTable.GetString(1771159542), ReportName)
        PrintLine(FileHandle, String.Empty)
        ' Heading parts are appended in the same order as the row columns printed below. The Mode
        ' 5 and Basis 1 parts match the optional FinalAmounts and BaseFactors columns.
        heading = StringTable.GetString(1771159350) 'Heading for book values
        If Basis = 1 Then
            heading = heading & StringTable.GetString(1771159399)
        Else
            heading = heading & StringTable.GetString(1771159368)
        End If
        heading = heading & StringTable.GetString(1771159364)
        If Mode = 5 Then
            heading = heading & StringTable.GetString(1771157675)
        End If
        If Basis = 1 Then
            heading = heading & StringTable.GetString(1771157644)
        End If

        If Category > 4 Then
            heading = heading & StringTable.GetString(1771157730)
        End If
        PrintLine(FileHandle, heading)
        PrintLine(FileHandle, String.Empty)
        '*************************************************************************************
        If Flags(5) <> 0 Then
            ' ItemNames is resized to the bound of ItemTexts, with Preserve, so the per-item
            ' lookup below stays in range when Flags(5) is set.
            ReDim Preserve ItemNames(UBound(ItemTexts))
        End If

        For ConfigFileLoader.Index = 1 To ItemCount
            ActiveIndex = ConfigFileLoader.Index
            hasEntry = 0
            If Flags(5) <> 0 Then
                ' A nonzero Len counts as True, so an item gets a row when either its name or its
                ' text is non-blank after trimming.
                If Len(Trim(ItemNames(ConfigFileLoader.Index))) Then
                    hasEntry = 1
                End If
            End If

            If Len(Trim(ItemTexts(ConfigFileLoader.Index))) Then  'Name
                hasEntry = 1                              'Check if there is an entry
            End If
            If hasEntry = 1 Then
                ' The columns step as follows: the row number goes at the line start, BaseAmounts
                ' at tab 5, and Averages at tab 24. With Mode 5, FinalAmounts goes at 38 and later
                ' fields shift by 14. With Basis 1, BaseFactors goes at 38 (or 52) and the product
                ' at 52 (or 66).
                column = 5
                Print(FileHandle, Trim(Str(ConfigFileLoader.Index))) 'Row Number
                Print(FileHandle, TAB(column), FormHelpers.FormatValue(BaseAmounts(ConfigFileLoader.Index), StringTable.GetString(1771157751)))
                column = column + 16 + 3
                Print(FileHandle, TAB(column), FormHelpers.FormatValue(Averages(ConfigFileLoader.Index), StringTable.GetString(1771157703)))

                column = column + 9 + 3 + 2
                If Mode = 5 Then
                    Print(FileHandle, TAB(column), FormHelpers.FormatValue(FinalAmounts(ConfigFileLoader.Index), StringTable.GetString(1771157544)))
                    column = column + 9 + 3 + 2
                End If

                If Basis = 1 Then
                    Print(FileHandle, TAB(column), FormHelpers.FormatValue(BaseFactors(ConfigFileLoader.Index), StringTable.GetString(1771157562)))
                    column = column + 9 + 3 + 2

                    ' The printed value is the product of BaseTotals and BaseAmounts for the item,
                    ' not a stored field.
                    Print(FileHandle, TAB(column), FormHelpers.FormatValue(BaseTotals(ConfigFileLoader.Index) * BaseAmounts(ConfigFileLoader.Index), StringTable.GetString(1771157517)))

                    column = column + 15 + 2

                End If
                ' Moving to the final column and ending the line closes the row. Without this, the
                ' next item's row number would continue on the same line.
                PrintLine(FileHandle, TAB(column), String.Empty)
            End If
        Next
        ' The footer note is printed only for Basis 1 when ValidFlag is 0.
        If ValidFlag = 0 And Basis = 1 Then
            PrintLine(FileHandle, String.Empty)
            PrintLine(FileHandle, StringTable.GetString(1771157530))
        End If

        FileClose(FileHandle)
        Exit Sub
ErrorHandler:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    ''' <summary>
    ''' Recomputes the derived series for the active item over its columns, from
    ''' ItemGroups(ActiveIndex) to CurrentIndex. When Step is nonzero, CurrentIndex is replaced by
    ''' Step for the duration and restored before the final fill pass or in the error handler. With
    ''' Phase 1, only the deferral, accrual, running-total and fill passes run.
    ''' </summary>
    Public Sub CalculateCashFlows()
        'Uses the info from file to calculate and set up the layout so that
        'the info can be imported directly into the sheet as an array
        '*********************************************************************************************
        Dim col, period, prior, startCol, k, found, savedIndex As Integer
        Dim carry, totalReading, totalFee, principalSum, amountSum As Double
        Dim unitCosts() As Double
        Dim savedCategory As Integer = 0
        unitCosts = Nothing : carry = 0 : k = 0 : amountSum = 0 : principalSum = 0 : totalFee = 0 : totalReading = 0
        period = 0 : prior = 0 : startCol = 0 : found = 0 : col = 0 : savedIndex = 0
        On Error GoTo ErrorHandler
        ConfigFileLoader.Index = ActiveIndex
        If [Step] Then
            savedIndex = CurrentIndex
            CurrentIndex = [Step]
        End If
        ' These four series are zeroed in the slot before the item's first column, so a lookback
        ' to the preceding period reads zero for them.
        Denominators(ItemGroups(ConfigFileLoader.Index) - 1) = 0
        Activities(ItemGroups(ConfigFileLoader.Index) - 1) = 0
        Balances2(ItemGroups(ConfigFileLoader.Index) - 1) = 0
        Payments(ItemGroups(ConfigFileLoader.Index) - 1) = 0

        ' Under this scheme, FeeBalances and Reading20 are cleared from column 1 to CurrentIndex
        ' before the fee block rebuilds them.
        If Scheme = StringTable.GetString(1771157603) Then
            For col = 1 To CurrentIndex
                FeeBalances(col) = 0
                Reading20(col) = 0
            Next
        End If

        If Phase <> 1 Then
            ' When processing, columns are recomputed from the first column only if some running
            ' total in the range is zero or negative. Otherwise only the last column is
            ' recomputed.
            If IsProcessing = 1 Then
                found = 0
                For col = ItemGroups(ConfigFileLoader.Index) To CurrentIndex
                    If Balances2(col) <= 0 Then
                        found = 1
                        Exit For
                    End If
                Next col
                If found = 1 Then
                    startCol = ItemGroups(ConfigFileLoader.Index)
                Else
                    startCol = CurrentIndex
                End If
            Else
                startCol = ItemGroups(ConfigFileLoader.Index)
            End If
            ' A nonzero Step limits the per-column pass to the last column, which is then Step
            ' itself.
            If [Step] Then
                startCol = CurrentIndex
            End If
            For col = startCol To CurrentIndex
                ' The price is Balances divided by Denominators when both are positive; for
                ' example, 500 / 20 gives 25. For the last column without data, the price is
                ' projected from the previous price times CurrentRate, so 25 * 1.02 gives 25.5.
                If Balances(col) > 0 And Denominators(col) > 0 Then
                    FallbackPrices(col) = Balances(col) / Denominators(col)
                ElseIf col = CurrentIndex Then

                    If CurrentRate > 0 Then
                        FallbackPrices((CurrentIndex)) = CurrentRate * FallbackPrices(CurrentIndex - 1)
                        ' For the projected last column, Mode 1 takes the projected price. Other
                        ' modes except 4 take the previous price times FinalValue, but only when
                        ' FinalValue is positive.
                        If Mode = 1 Then
                            Multipliers2((CurrentIndex)) = FallbackPrices(CurrentIndex)
                        ElseIf Mode <> 4 AndAlso FinalValue > 0 Then
                            Multipliers2(CurrentIndex) = FallbackPrices(CurrentIndex - 1) * FinalValue
                        End If
                    End If

                    If CurrentFactor > 0 Then
                        Ratios(CurrentIndex) = CurrentFactor
                    End If
                End If

                ' RateFactors is the ratio of the price to the previous price; for example, 25.5 /
                ' 25 gives 1.02. The item's first column stores the price itself. If the previous
                ' price is zero, the search goes back to the nearest earlier positive price within
                ' the item; if none is found, the value is left as it was.
                If FallbackPrices(col) > 0 And FallbackPrices(col - 1) > 0 Then
                    If col = ItemGroups(ConfigFileLoader.Index) Then
                        RateFactors(col) = FallbackPrices(col)
                    Else
                        RateFactors(col) = FallbackPrices(col) / FallbackPrices(col - 1)
                    End If
                ElseIf FallbackPrices(col) > 0 And FallbackPrices(col - 1) = 0 Then
                    For prior = col - 2 To ItemGroups(ConfigFileLoader.Index) Step -1
                        If FallbackPrices(prior) > 0 Then
                            RateFactors(col) = FallbackPrices(col) / FallbackPrices(prior)
                            Exit For
                        End If
                    Next prior
                End If

                ' A zero price always forces a zero rate factor, overriding the branches above.
                If FallbackPrices(col) = 0 Then
                    RateFactors(col) = 0
                End If

                ' Activity is the change in Denominators from the previous column; for example, 20
                ' then 26 gives 6. The first column uses its level directly.
                If col = ItemGroups(ConfigFileLoader.Index) Then
                    Activities(col) = Denominators(col)
                Else
                    Activities(col) = Denominators(col) - Denominators(col - 1)
                End If
                ' For non-positive activity, Multipliers2 depends on Mode. Mode 1 uses the current
                ' price, Mode 2 the previous price, Mode 3 their average, and Mode 5 the previous
                ' price times FinalValue. Mode 4 leaves it unchanged.
                If Activities(col) <= 0 Then
                    If Mode = 1 Then
                        Multipliers2(col) = FallbackPrices(col)
                    ElseIf Mode = 2 Then
                        If col = ItemGroups(ConfigFileLoader.Index) Then
                            Multipliers2(col) = FallbackPrices(col)
                        Else
                            Multipliers2(col) = FallbackPrices(col - 1)
                        End If

                    ElseIf Mode = 3 Then
                        Multipliers2(col) = (FallbackPrices(col - 1) + FallbackPrices(col)) / 2
                    ElseIf Mode = 5 Then
                        If col = ItemGroups(ConfigFileLoader.Index) Then
                            Multipliers2(col) = FallbackPrices(col)
                        Else
                            If FinalValue <> 0 Then
                                Multipliers2(col) = FinalValue * FallbackPrices(col - 1)
                            End If
                        End If
                        ' In Mode 5 while processing, a later column with no balance and no
                        ' denominator takes the previous price times FinalValue. If FinalValue is
                        ' not positive, it repeats the previous column's multiplier.
                        If (IsProcessing = 1) And Balances(col) = 0 And Denominators(col) = 0 And col > ItemGroups(ConfigFileLoader.Index) Then

                            If FinalValue > 0 Then
                                If col = ItemGroups(ConfigFileLoader.Index) Then
                                    Multipliers2(col) = FallbackPrices(col)
                                Else
                                    Multipliers2(col) = (FallbackPrices(col - 1) * FinalValue)
                                End If
                            Else
                                If col = ItemGroups(ConfigFileLoader.Index) Then
                                    Multipliers2(col) = FallbackPrices(col)
                                Else
                                    Multipliers2(col) = Multipliers2(col - 1)
                                End If
                            End If
                        End If
                    End If
                Else
                    ' For positive activity, the multiplier is principal per unit of activity; for
                    ' example, 150 / 6 gives 25.
                    If Mode <> 4 Then
                        Multipliers2(col) = PrincipalBalances(col) / Activities(col)
                    End If
                End If
                ' Ratios is Amounts over PrincipalBalances, so 30 / 150 gives 0.2. It is set only
                ' when activity, principal and amount are all positive.
                If Activities(col) > 0 And PrincipalBalances(col) > 0 And Amounts(col) > 0 Then

                    Ratios(col) = Amounts(col) / PrincipalBalances(col)

                End If

                If Basis = 2 Then
                    EndingBalances(col) = Balances(col)
                End If
            Next col
        End If
        ' The fee block runs only under this scheme with a positive Category, outside Phase 1 and
        ' when not processing.
        If Scheme = StringTable.GetString(1771157603) And Category > 0 And Phase <> 1 And IsProcessing <> 1 Then

            ' For each period, the loop walks back to the first column and nets negative activity
            ' against earlier positive activity. Carry collects the negatives, and
            ' DeferredBalances keeps what is left of each positive activity. For example,
            ' activities 10 then -4 give deferred values 6 and 0. An exact cancel, such as 4
            ' against a carry of -4, resets carry to 0.
            For period = ItemGroups(ConfigFileLoader.Index) To CurrentIndex
                carry = 0
                For col = period To ItemGroups(ConfigFileLoader.Index) Step -1
                    If Activities(col) < 0 Then
                        carry = Activities(col) + carry
                    End If
                    If Activities(col) <= 0 Then
                        DeferredBalances(col) = 0
                    End If

                    If Activities(col) > 0 Then
                        DeferredBalances(col) = Activities(col) + carry
                    End If
                    If DeferredBalances(col) < 0 Then
                        carry = DeferredBalances(col)
                    End If

                    If DeferredBalances(col) > 0 Then
                        carry = 0
                    End If
                    If -Activities(col) = carry Then
                        carry = 0
                    End If
                    'Note: This functions by taking the cost basis chosen by the
                    'user if there is an increase in inventory as the increase needs to
                    'be carried as a 1 + month accumulation in inventory.
                    'The prior data as stored is by year basis.

                    If carry < 0 Then
                        DeferredBalances(col) = 0
                    End If
                Next col

                ' The formula reduces to deferred times Amounts over Activities when principal is
                ' positive; for example, 6 * 30 / 10 gives 18. Reading20 then scales that by the
                ' item's RateMatrix entry for the column.
                For col = period To ItemGroups(ConfigFileLoader.Index) Step -1
                    If DeferredBalances(col) > 0 Then
                        If PrincipalBalances(col) > 0 Then
                            AccruedAmounts(col) = (DeferredBalances(col) * (PrincipalBalances(col) / Activities(col)) * Amounts(col)) / PrincipalBalances(col)
                        End If
                        Reading20(col) = AccruedAmounts(col) * RateMatrix(ActiveIndex, col)
                    Else
                        AccruedAmounts(col) = 0
                        Reading20(col) = 0
                    End If
                Next col

                totalReading = 0
                totalFee = 0
                ' With non-negative activity and a positive balance, the fee is Amounts times the
                ' rate. Otherwise it is the cumulative Reading20 up to the period minus the
                ' cumulative FeeBalances of the preceding columns. The readings count as zero when
                ' the balance is not positive.
                If Activities(period) >= 0 And Balances(period) > 0 Then
                    FeeBalances(period) = Amounts(period) * RateMatrix(ActiveIndex, period)
                Else
                    For prior = ItemGroups(ConfigFileLoader.Index) To period
                        totalReading = totalReading + Reading20(prior)
                        totalFee = totalFee + FeeBalances(prior - 1)
                    Next prior
                    If Balances(period) <= 0 Then
                        totalReading = 0
                    End If
                    FeeBalances(period) = totalReading - totalFee
                End If
            Next period
        End If
        If Phase <> 1 Then
            ' Under Step, startCol goes back to the first column, so the running totals are
            ' rebuilt from the start of the item.
            If [Step] Then
                startCol = ItemGroups(ConfigFileLoader.Index)
            End If
            ' Balances2 is a running sum of Amounts, Payments is EndingBalances minus that sum,
            ' and InterestAmounts is the change in Payments. For example, amounts 30 and 20 with
            ' ending balances 40 and 60 give sums 30 and 50, payments 10 and 10, and interest 10
            ' and 0.
            For col = startCol To CurrentIndex
                If col = ItemGroups(ConfigFileLoader.Index) Then
                    Balances2(col) = Amounts(col)
                    Payments(col) = EndingBalances(col) - Balances2(col)
                    InterestAmounts(col) = Payments(col)
                ElseIf ((Balances(col) * (1000) / (10 ^ (Precision + 4) / 10)) < 0) Then
                    Balances2(col) = 0
                    Payments(col) = 0
                    Payments(col) = EndingBalances(col) - Balances2(col)
                    InterestAmounts(col) = Payments(col) - Payments(col - 1)
                    principalSum = 0
                    amountSum = 0
                    For k = ItemGroups(ConfigFileLoader.Index) To col - 1
                        principalSum = principalSum + PrincipalBalances(k)
                        amountSum = amountSum + Amounts(k)
                    Next
                    PrincipalBalances(col) = -principalSum
                    Amounts(col) = -amountSum
                Else
                    Balances2(col) = Balances2(col - 1) + Amounts(col)
                    Payments(col) = EndingBalances(col) - Balances2(col)
                    InterestAmounts(col) = Payments(col) - Payments(col - 1)
                End If
                ' The first column's rate factor is reset to its price, matching the rule in the
                ' per-column pass.
                If col = ItemGroups(ConfigFileLoader.Index) Then
                    RateFactors(col) = FallbackPrices(col)
                End If
            Next col
        End If
        carry = 0
        unitCosts = New Double(CurrentIndex) {}

        ' Preserve keeps earlier saved values while sizing the array to CurrentIndex, so the Step
        ' branch below can index any column in range.
        ReDim Preserve _savedValues(CurrentIndex)

        ' This deferral pass runs whatever the Phase is. It walks once from CurrentIndex back to
        ' the first column and nets activity the same way as the fee block. The per-column unit
        ' cost is taken before DeferredBalances is recomputed.
        For col = CurrentIndex To ItemGroups(ConfigFileLoader.Index) Step -1
            If [Step] = 0 And DeferredBalances(col) > 0 Then
                unitCosts(col) = AccruedAmounts(col) / DeferredBalances(col)
            End If
            If [Step] > 0 And DeferredBalances(col) > 0 Then
                unitCosts(col) = _savedValues(col)
            End If
            If Activities(col) < 0 Then
                carry = Activities(col) + carry
            End If
            If Activities(col) <= 0 Then
                DeferredBalances(col) = 0
            End If

            If Activities(col) > 0 Then
                DeferredBalances(col) = Activities(col) + carry
            End If
            If DeferredBalances(col) < 0 Then
                carry = DeferredBalances(col)
            End If
            If DeferredBalances(col) > 0 Then
                carry = 0
            End If
            If -Activities(col) = carry Then
                carry = 0
            End If
            If carry < 0 Then
                DeferredBalances(col) = 0
            End If
        Next col
        For col = CurrentIndex To ItemGroups(ConfigFileLoader.Index) Step -1

            If DeferredBalances(col) > 0 And PrincipalBalances(col) > 0 And Amounts(col) > 0 Then
                If PrincipalBalances(col) > 0 Then
                    AccruedAmounts(col) = (DeferredBalances(col) * (PrincipalBalances(col) / Activities(col)) * Amounts(col) / PrincipalBalances(col))
                End If
                ' With Step 0, the last column accrues its full amount instead of the proportional
                ' share.
                If col = CurrentIndex And [Step] = 0 Then
                    AccruedAmounts(col) = Amounts(col)
                ElseIf PrincipalBalances(col) > 0 Then
                    AccruedAmounts(col) = (DeferredBalances(col) * (PrincipalBalances(col) / Activities(col)) * Amounts(col) / PrincipalBalances(col))
                End If

                If System.Math.Abs(DeferredBalances(col) - Activities(col)) < 0 Then
                    AccruedAmounts(col) = Amounts(col)
                End If

                Reading20(col) = AccruedAmounts(col) * RateMatrix(ActiveIndex, col)
            Else
                AccruedAmounts(col) = 0
                Reading20(col) = 0
            End If
        Next
        ' A negative final balance (same sign test as above) clears all deferred, accrued and
        ' reading values for the item. A negative final running total does the same below.
        If (Balances(CurrentIndex) * (1000) / (10 ^ (Precision + 4) / 10)) < 0 Then
            For col = ItemGroups(ConfigFileLoader.Index) To CurrentIndex
                DeferredBalances(col) = 0
                AccruedAmounts(col) = 0
                Reading20(col) = 0
            Next col
        End If

        If (Balances2(CurrentIndex) * (1000) / (10 ^ (Precision + 4) / 10)) < 0 Then
            For col = ItemGroups(ConfigFileLoader.Index) To CurrentIndex
                DeferredBalances(col) = 0
                AccruedAmounts(col) = 0
                Reading20(col) = 0
            Next col
        End If
        ' The slot after the last column is zeroed as the start of reverse cumulative sums. Each
        ' column then holds its own value plus all later ones; for example, deferred values 6, 0,
        ' 4 give accruals 10, 4, 4.
        Accruals((CurrentIndex) + 1) = 0
        AccruedTotals((CurrentIndex) + 1) = 0
        Credits((CurrentIndex) + 1) = 0
        For col = CurrentIndex To ItemGroups(ConfigFileLoader.Index) Step -1
            Accruals(col) = Accruals(col + 1) + DeferredBalances(col)
            AccruedTotals(col) = AccruedTotals(col + 1) + AccruedAmounts(col)
            Credits(col) = Credits(col + 1) + Reading20(col)
        Next
        ' A zero balance in the previous column zeroes its running total and recomputes its
        ' payment. The interest uses Payments(CurrentIndex - 2), so it is guarded for CurrentIndex
        ' above 1.
        If Balances(CurrentIndex - 1) = 0 Then
            Balances2(CurrentIndex - 1) = 0
            Payments(CurrentIndex - 1) = EndingBalances(CurrentIndex - 1) - Balances2(CurrentIndex - 1)
            If CurrentIndex > 1 Then
                InterestAmounts(CurrentIndex - 1) = Payments(CurrentIndex - 1) - Payments(CurrentIndex - 2)
            End If
        End If

        ' When the previous running total is zero, the last column's total restarts from its own
        ' amount. A zero balance in the last column then forces the total to zero.
        If Balances2(CurrentIndex - 1) = 0 Then
            Balances2(CurrentIndex) = Amounts(CurrentIndex)
            Payments(CurrentIndex) = EndingBalances(CurrentIndex) - Balances2(CurrentIndex)
            InterestAmounts(CurrentIndex) = Payments(CurrentIndex) - Payments(CurrentIndex - 1)
        End If

        If Balances(CurrentIndex) = 0 Then
            Balances2(CurrentIndex) = 0
            Payments(CurrentIndex) = EndingBalances(CurrentIndex) - Balances2(CurrentIndex)
            InterestAmounts(CurrentIndex) = Payments(CurrentIndex) - Payments(CurrentIndex - 1)
        End If

        ' CurrentIndex is restored here so the fill pass below covers the original range, not the
        ' Step range.
        If [Step] Then
            CurrentIndex = savedIndex
        End If

        ' Columns with no balance and no denominator are filled in. The price carries forward from
        ' the previous column, the rate factor defaults to 1, and a missing multiplier takes the
        ' previous price under Mode 2, or the column's own price otherwise.
        For col = ItemGroups(ConfigFileLoader.Index) To CurrentIndex
            If Balances(col) = 0 And Denominators(col) = 0 Then
                If FallbackPrices(col) = 0 AndAlso (col > 1 And FallbackPrices(col - 1) > 0) Then
                    FallbackPrices(col) = FallbackPrices(col - 1)
                End If

                If RateFactors(col) = 0 Then
                    RateFactors(col) = 1
                End If

                If Mode = 2 Then
                    If Multipliers2(col) = 0 Then
                        If col > 1 Then
                            Multipliers2(col) = FallbackPrices(col - 1)
                        End If
                    End If
                ElseIf Multipliers2(col) = 0 Then 'if no value for current & previous, show both as zero
                    Multipliers2(col) = FallbackPrices(col)
                End If
            End If
        Next col

        If savedCategory > 0 Then
            Category = savedCategory
        End If

        Exit Sub
ErrorHandler:
        ' On error, only CurrentIndex is restored; partial array updates stay as they are.
        If [Step] Then
            CurrentIndex = savedIndex
        End If

    End Sub

    Public Sub RunAnalysis()
        'Writes the data to be printed
        '******************************************************************************************
        Dim label As String
        Dim answer As String
        Dim skip, col, j, allZero, found, hasData As Integer
        skip = 0 : j = 0 : found = 0 : label = String.Empty
        ' At least two periods are needed. Otherwise a message naming the first input line is
        ' shown and nothing runs.
        If CurrentIndex - 1 <= 0 Then
            ConfigFileLoader.ErrorMessage = Trim(InputLines(1)) & StringTable.GetString(1771157627)
            answer = MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771157927), MessageBoxButtons.OK, MessageBoxIcon.None)

            Exit Sub
        End If
        If ReportMode = 0 Then

            Dim caption As String = String.Empty : caption = StringTable.GetString(1771157892)
            LineBreak = StringTable.GetString(1771174187)

            ' The label is shortened from the right until its last character parses as a positive
            ' number or it ends with the configured suffix. It is then shown in the confirmation
            ' prompt.
            label = RTrim(InputLines(CurrentIndex))
            If ParseNumber(Right(label, 1)) > 0 Or label.EndsWith(StringTable.GetString(1771162482)) Then
                found = 1
            End If

            Do Until found <> 0
                If ParseNumber(Right(label, 1)) > 0 Or label.EndsWith(StringTable.GetString(1771162482)) Then
                    found = 1
                Else
                    label = Left(label, (Len(label) - 1))
                End If
            Loop

            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771157999) & label & StringTable.GetString(1771157979)
            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + LineBreak + LineBreak + StringTable.GetString(1771157794)
            ' The default button is the second one (No), so accepting the prompt takes an explicit
            ' Yes.
            answer = MessageBox.Show(ConfigFileLoader.ErrorMessage, caption, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2)
            If answer = vbNo Then
                Exit Sub
            End If

        End If

        ' The run proceeds only when at least one of the two record files exists.
        If FileOrDirectoryExists(BasePath & StringTable.GetString(1771174335)) = True Or FileOrDirectoryExists(BasePath & StringTable.GetString(1771174287)) = True Then
            hasData = 1
        End If
        If hasData = 1 Then
            ParseSlotLabel()
            StepDone = 1

            ' Stepping CurrentIndex (and a positive GroupCounter) back one period makes every item
            ' recompute and save up to the previous period.
            CurrentIndex = CurrentIndex - 1

            If GroupCounter > 0 Then
                GroupCounter = GroupCounter - 1
            End If

            For ConfigFileLoader.Index = 1 To ItemCount
                ActiveIndex = ConfigFileLoader.Index
                ' An item is skipped when it is among SelectedIndexes, has blank text, or starts
                ' after CurrentIndex. The skip flag is reset at the end of each item.
                For j = 1 To SelectedCount
                    If ConfigFileLoader.Index = SelectedIndexes(j) Then
                        skip = 1
                        Exit For
                    End If
                Next

                If Len(Trim(ItemTexts(ConfigFileLoader.Index))) = 0 Then
                    skip = 1
                End If
                If ItemGroups(ConfigFileLoader.Index) > CurrentIndex Then
                    skip = 1
                Else
                    If skip <> 1 Then
                        ' Records are loaded only for items not already skipped, but the all-zero
                        ' check still reads whatever the arrays hold.
                        LoadRecords()
                    End If
                    allZero = 1
                    For col = ItemGroups(ConfigFileLoader.Index) To (CurrentIndex + 1)

                        ' A balance counts as data when its magnitude is between 1e-8 and 2e10.
                        ' The range runs to CurrentIndex + 1, so it includes the period just
                        ' stepped back from.
                        If Math.Abs(Balances(col)) >= 0.00000001 And Math.Abs(Balances(col)) < 20000000000 Then
                            allZero = 0
                            Exit For
                        End If
                    Next
                    If allZero = 1 Then
                        skip = 1
                    End If
                End If
                If skip <> 1 Then
                    ' Phase 1 makes CalculateCashFlows skip its per-column derivation and fee
                    ' block. Phase returns to 0 after all items are done.
                    Phase = 1
                    CalculateCashFlows()
                    SaveRecords()
                End If
                skip = 0

            Next
            ' After all items, settings are reloaded, the report written and data reloaded. The
            ' captions are then built from InputLines at CurrentIndex and CurrentIndex + 1.
            ConfigFileLoader.LoadSettingsFile()
            WriteReport()
            CurrentStatus = StringTable.GetString(1771157776)
            ConfigFileLoader.LoadDataFile()

            MainForm4.GetInstance().ExitMenuItem.Text = StringTable.GetString(1771157856) & InputLines(CurrentIndex)
            MainForm4.GetInstance().SettingsMenuItem.Text = StringTable.GetString(1771174459) & InputLines(1) & StringTable.GetString(1771174400) & InputLines(CurrentIndex) & StringTable.GetString(1771174429)
            MainForm4.GetInstance().StatusLabel.Text = StringTable.GetString(1771174421) & InputLines(CurrentIndex + 1) & StringTable.GetString(1771174523)
            MainForm4.GetInstance().NextPeriodButton.Text = StringTable.GetString(1771174477) & InputLines(CurrentIndex + 1)
            MainForm4.GetInstance().RecordsMenuItem.Text = StringTable.GetString(1771174488) & InputLines(CurrentIndex)
            MainForm4.GetInstance().HelpMenuItem.Text = StringTable.GetString(1771157836) & InputLines(CurrentIndex) & StringTable.GetString(1771158190)

            Phase = 0
        End If
    End Sub

End Module
