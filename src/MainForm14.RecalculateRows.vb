' Handles a click on the Cut menu item by rebuilding every row of the active group in the grid.
' First, rows 7 through the group's last row are walked top-down, and blank cells are filled from
' their neighbours and from the row above. Row 7 then gets a separate fix-up pass. Next, the grid
' values are copied into the ReportBuilder arrays; rows that are still incomplete are recomputed
' through ReportBuilder.Calculate, and ReportBuilder.CalculateCashFlows runs for every row.
' Finally, the arrays are written back bottom-up, totals and column styles are applied, and the
' menu state is set. All passes share ReportBuilder.Step, Mode and FinalValue, and any runtime
' error jumps to SHORC, which only sets ConfigFileLoader.ErrorFlag.
Partial Public NotInheritable Class MainForm14
    Inherits Form

    ''' <summary>
    ''' Grid rows run from 7 to 7 + CurrentIndex - ItemGroups(ActiveIndex), and row r maps to array
    ''' slot Step = r - 6 + ItemGroups(ActiveIndex) - 1. For example, with ItemGroups(ActiveIndex) =
    ''' 3 and CurrentIndex = 10, rows 7..14 map to steps 3..10, so the last row always lands on
    ''' CurrentIndex.
    ''' </summary>
    Private Sub RecalculateRows(ByVal sender As Object, ByVal e As EventArgs) Handles CutItem.Click
        Dim rowbg As Integer
        Dim dg As Integer
        Dim tr As Integer
        Dim As1 As Integer
        ' Single, not Double, so the ratios compared against 0.000001 further down carry only
        ' single precision.
        Dim cppa As Single = 0
        Dim PriceOriginal As Double = 0
        Dim yco As Integer = 0
        ' Both arrays are sized in the body and indexed by Step, so their upper bound must be at
        ' least CurrentIndex.
        Dim CostArray() As Double = Nothing
        Dim TransArray() As Double = Nothing
        ' Set to 1 during the array pass when a row after 7 lacks a key cell, and cleared after
        ' that row has gone through ReportBuilder.Calculate.
        Dim EmptyRowFlag As Integer
        Dim ValueA As Double = 0
        ' Set only inside the blank-column-5 check and reset at the end of that check, so it never
        ' carries over to the next row.
        Dim NOSalesFlag As Integer = 0
        Dim FoundFlag As Integer = 0
        Dim NewPriceDiff As Single = 0
        ' Records that Mode was switched from 1 to 5 for a Calculate call. Nothing clears it once
        ' it is set, so after the first switch every later Calculate in this run is followed by
        ' setting Mode back to 1.
        Dim ModeSwitchFlag As Integer = 0

        ' Any runtime error from here on, such as an out-of-range array index, goes straight to
        ' SHORC. Everything not yet done is then skipped, including the write-back, the styling
        ' and the menu updates.
        On Error GoTo SHORC

        ' If the active cell's text matches this string-table entry, Cut and Copy are disabled and
        ' a message is shown. The handler then leaves before any grid or ReportBuilder state has
        ' been touched.
        If GetInstance().GetLifoGrid().TextAt(GetInstance().GetLifoGrid().ActiveCellAddress) = StringTable.GetString(1771291273) Then
            GetCutItem().Enabled = False
            GetCopyItem().Enabled = False
            ' The message goes through the shared ConfigFileLoader.ErrorMessage field before it is
            ' shown, so the last error text stays readable after the handler returns.
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771291270)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771291186), MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End If
        rowbg = 0
        As1 = 0
        ' As1 is the per-row amount column that pairs with the running-total column Item(14):
        ' Item(11) when Basis is 1, otherwise Item(9).
        If ReportBuilder.Basis = 1 Then
            As1 = ReportBuilder.Item(11)
        Else
            As1 = ReportBuilder.Item(9)
        End If
        EmptyRowFlag = 0
        dg = 0
        tr = 0
        ' ReDim gives the indices 0..CurrentIndex, every element starts at 0, and a slot left at 0
        ' counts as "no value" in the later checks.
        ReDim TransArray(ReportBuilder.CurrentIndex)
        ReDim CostArray(ReportBuilder.CurrentIndex)
        ' The active cell's text is parsed into ActiveIndex, and ItemGroups(ActiveIndex) then
        ' fixes both the first grid row's step and the number of rows processed. CInt rounds a
        ' fractional parse.
        ReportBuilder.ActiveIndex = CInt(ReportBuilder.ParseNumber(GetInstance().GetLifoGrid().TextAt(GetInstance().GetLifoGrid().ActiveCellAddress)))
        ' LoadRecords runs before _savedValues is resized and before the loops below read the
        ' ReportBuilder arrays.
        ReportBuilder.LoadRecords()
        ' ReDim without Preserve clears _savedValues, so any slot the next loop skips stays 0.
        ReDim ReportBuilder._savedValues(ReportBuilder.CurrentIndex)
        ' Walks from CurrentIndex down to ItemGroups(ConfigFileLoader.Index), a bound that uses
        ' ConfigFileLoader.Index rather than ActiveIndex. A slot is filled only when its
        ' DeferredBalances value is positive, which prevents division by zero; for example, 150 /
        ' 50 stores 3.
        For yco = ReportBuilder.CurrentIndex To ReportBuilder.ItemGroups(ConfigFileLoader.Index) Step -1
            If ReportBuilder.DeferredBalances(yco) > 0 Then
                ReportBuilder._savedValues(yco) = ReportBuilder.AccruedAmounts(yco) / ReportBuilder.DeferredBalances(yco)
            End If
        Next
        ' First pass: fills blank cells row by row. Rows go top-down, so anything derived for the
        ' row above is already in place when a row reads rowbg - 1.
        For rowbg = 7 To 7 + ReportBuilder.CurrentIndex - ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex)
            ReportBuilder.Step = rowbg - 6 + ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1
            ' A negative value in column 3 is lowered by another 2; for example, -0.5 becomes
            ' -2.5. Column 4 gets the same treatment just below.
            If GetInstance().GetLifoGrid()(rowbg, 3) < 0 Then
                GetInstance().GetLifoGrid()(rowbg, 3) = GetInstance().GetLifoGrid()(rowbg, 3) - 2
            End If
            ' When the cell text contains this string-table marker, the number parsed from it is
            ' turned into a factor of 1 + n / 100; a parsed 5 becomes 1.05. Column 4 is handled
            ' the same way below.
            If InStr(1, GetInstance().GetLifoGrid().CellText(rowbg, 3), StringTable.GetString(1771150234)) > 0 Then
                GetInstance().GetLifoGrid()(rowbg, 3) = 1 + ReportBuilder.ParseNumber(GetInstance().GetLifoGrid().CellText(rowbg, 3)) / 100
            End If
            If GetInstance().GetLifoGrid()(rowbg, 4) < 0 Then
                GetInstance().GetLifoGrid()(rowbg, 4) = GetInstance().GetLifoGrid()(rowbg, 4) - 2
            End If
            If InStr(1, GetInstance().GetLifoGrid().CellText(rowbg, 4), StringTable.GetString(1771150234)) > 0 Then
                GetInstance().GetLifoGrid()(rowbg, 4) = 1 + ReportBuilder.ParseNumber(GetInstance().GetLifoGrid().CellText(rowbg, 4)) / 100
            End If

            ' A zero amount in As1 is derived from the running total in Item(14). Row 7 copies
            ' Item(14) if it is positive. Later rows take the difference from the row above, and
            ' only when both texts are non-blank; for example, 250 - 200 gives 50. The reverse
            ' step, from amount to running total, comes further down.
            If GetInstance().GetLifoGrid()(rowbg, As1) = 0 Then
                If rowbg = 7 Then
                    If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(14)) > 0 Then
                        GetInstance().GetLifoGrid()(rowbg, As1) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(14))
                    End If
                ElseIf Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(14)))) > 0 And Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg - 1, ReportBuilder.Item(14)))) > 0 Then
                    GetInstance().GetLifoGrid()(rowbg, As1) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(14)) - GetInstance().GetLifoGrid()(rowbg - 1, ReportBuilder.Item(14))
                End If
            End If

            ' On Basis 1, a marker in the Item(10) text (compared in upper case) records the
            ' parsed number in Ratios, but only when both Item(9) and Item(11) are zero or
            ' negative. This keeps the rate for a row that has no amounts.
            If ReportBuilder.Basis = 1 Then
                If InStr(1, UCase(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10))), StringTable.GetString(1771067580)) > 0 Then
                    If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) <= 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) <= 0 Then
                        If ReportBuilder.ParseNumber(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10))) > 0 Then
                            ReportBuilder.Ratios(ReportBuilder.Step) = ReportBuilder.ParseNumber(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10)))
                        End If
                    End If
                End If
            End If
            ' A row whose columns 2, 5, 6, As1 and Item(14) are all blank takes its values from
            ' Item(19), Item(20) and Item(21). Basis 1 needs all three of those cells, copies
            ' 19→6, 20→Item(9) and 21→As1, and for row 7 also seeds Item(15) when both Item(15)
            ' and Item(16) are blank. Any other Basis needs only 19 and 21.
            If Len(GetInstance().GetLifoGrid().CellText(rowbg, 2)) = 0 And Len(GetInstance().GetLifoGrid().CellText(rowbg, 5)) = 0 And Len(GetInstance().GetLifoGrid().CellText(rowbg, 6)) = 0 And Len(GetInstance().GetLifoGrid().CellText(rowbg, As1)) = 0 And Len(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(14))) = 0 Then
                If ReportBuilder.Basis = 1 Then
                    If Len(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(19))) > 0 And Len(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(20))) > 0 And Len(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(21))) > 0 Then
                        GetInstance().GetLifoGrid()(rowbg, 6) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(19))
                        GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(20))
                        GetInstance().GetLifoGrid()(rowbg, As1) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(21))
                        If rowbg = 7 And Len(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(15))) = 0 And Len(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(16))) = 0 Then
                            GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(21))
                        End If
                    End If
                Else
                    If Len(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(19))) > 0 And Len(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(21))) > 0 Then
                        GetInstance().GetLifoGrid()(rowbg, 6) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(19))
                        GetInstance().GetLifoGrid()(rowbg, As1) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(21))
                    End If
                End If
            End If

            ' Item(8) is filled only when its text is blank. It is set to Item(9) / column 6 (300
            ' / 60 gives 5), or, in Mode 1, to a positive column 4. The same block runs again
            ' after columns 4 and 6 have been derived, which gives it a second chance.
            If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(8)))) = 0 Then
                If GetInstance().GetLifoGrid()(rowbg, 6) <> 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) <> 0 Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) / GetInstance().GetLifoGrid()(rowbg, 6)
                ElseIf ReportBuilder.Mode = 1 And GetInstance().GetLifoGrid()(rowbg, 4) > 0 Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) = GetInstance().GetLifoGrid()(rowbg, 4)
                End If
            End If
            ' Column 5 is the running total of column 6: one is derived from the other using the
            ' previous row's column 5. With a previous value of 100, a column 6 of 20 gives column
            ' 5 = 120; a column 5 of 130 gives column 6 = 30.
            If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 5))) = 0 Then
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 6))) <> 0 Then
                    GetInstance().GetLifoGrid()(rowbg, 5) = GetInstance().GetLifoGrid()(rowbg, 6) + GetInstance().GetLifoGrid()(rowbg - 1, 5)
                End If
            Else
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg - 1, 5))) <> 0 Then
                    GetInstance().GetLifoGrid()(rowbg, 6) = GetInstance().GetLifoGrid()(rowbg, 5) - GetInstance().GetLifoGrid()(rowbg - 1, 5)
                End If
            End If
            ' A zero in column 4 is filled by the first rule that applies. If columns 2 and 5 are
            ' present, it becomes 2 / 5 (500 / 125 gives 4), or 0 when column 5 is zero.
            ' Otherwise, when Mode is below 5 and column 6 is positive, it copies Item(8).
            ' Otherwise row 7 copies a positive column 3. Otherwise it is the previous column 4
            ' times column 3, or simply the previous value when column 3 is not positive; for
            ' example, 4 × 1.05 gives 4.2.
            If GetInstance().GetLifoGrid()(rowbg, 4) = 0 Then
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 2))) <> 0 And Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 5))) <> 0 Then
                    If GetInstance().GetLifoGrid()(rowbg, 5) <> 0 Then
                        GetInstance().GetLifoGrid()(rowbg, 4) = GetInstance().GetLifoGrid()(rowbg, 2) / GetInstance().GetLifoGrid()(rowbg, 5)
                    Else
                        GetInstance().GetLifoGrid()(rowbg, 4) = 0
                    End If
                ElseIf ReportBuilder.Mode < 5 And GetInstance().GetLifoGrid()(rowbg, 6) > 0 Then
                    GetInstance().GetLifoGrid()(rowbg, 4) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8))
                ElseIf rowbg = 7 Then
                    If GetInstance().GetLifoGrid()(rowbg, 3) > 0 Then
                        GetInstance().GetLifoGrid()(rowbg, 4) = GetInstance().GetLifoGrid()(rowbg, 3)
                    End If
                ElseIf GetInstance().GetLifoGrid()(rowbg - 1, 4) > 0 Then
                    If GetInstance().GetLifoGrid()(rowbg, 3) > 0 Then
                        GetInstance().GetLifoGrid()(rowbg, 4) = GetInstance().GetLifoGrid()(rowbg - 1, 4) * GetInstance().GetLifoGrid()(rowbg, 3)
                    Else
                        GetInstance().GetLifoGrid()(rowbg, 4) = GetInstance().GetLifoGrid()(rowbg - 1, 4)
                    End If
                End If
            Else
                ' Column 4 already has a value here. If columns 5 and 6 are both blank, column 5
                ' becomes 2 / 4, and column 6 is set from the difference only when the previous
                ' column 5 is nonzero.
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 5))) = 0 And Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 6))) = 0 Then
                    If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 2))) <> 0 And Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 4))) <> 0 Then
                        GetInstance().GetLifoGrid()(rowbg, 5) = GetInstance().GetLifoGrid()(rowbg, 2) / GetInstance().GetLifoGrid()(rowbg, 4)
                        If GetInstance().GetLifoGrid()(rowbg - 1, 5) <> 0 Then
                            GetInstance().GetLifoGrid()(rowbg, 6) = GetInstance().GetLifoGrid()(rowbg, 5) - GetInstance().GetLifoGrid()(rowbg - 1, 5)
                        End If
                    End If
                End If
                ' A blank column 3 becomes the step factor between this row's and the previous
                ' row's column 4; for example, 4.2 / 4 gives 1.05. The nonzero check on the
                ' previous row prevents division by zero.
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 3))) = 0 And Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 4))) <> 0 Then
                    If GetInstance().GetLifoGrid()(rowbg - 1, 4) <> 0 Then
                        GetInstance().GetLifoGrid()(rowbg, 3) = GetInstance().GetLifoGrid()(rowbg, 4) / GetInstance().GetLifoGrid()(rowbg - 1, 4)
                    End If
                End If
            End If
            ' A zero column 3 on row 7 copies column 4, because there is no previous row to divide
            ' by. Later rows use the ratio, and only when both column 4 values are positive.
            If GetInstance().GetLifoGrid()(rowbg, 3) = 0 Then
                If rowbg = 7 Then
                    If GetInstance().GetLifoGrid()(rowbg, 4) <> 0 Then
                        GetInstance().GetLifoGrid()(rowbg, 3) = GetInstance().GetLifoGrid()(rowbg, 4)
                    End If
                ElseIf GetInstance().GetLifoGrid()(rowbg - 1, 4) > 0 And GetInstance().GetLifoGrid()(rowbg, 4) > 0 Then
                    GetInstance().GetLifoGrid()(rowbg, 3) = GetInstance().GetLifoGrid()(rowbg, 4) / GetInstance().GetLifoGrid()(rowbg - 1, 4)
                End If
            End If
            ' A blank column 2 is rebuilt as column 5 × column 4, for example 125 × 4 = 500.
            ' AndAlso skips the inner check when column 2 has text, but the inner And evaluates
            ' both of its operands.
            If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 2))) = 0 AndAlso (Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 5))) <> 0 And GetInstance().GetLifoGrid()(rowbg, 4) > 0) Then
                GetInstance().GetLifoGrid()(rowbg, 2) = GetInstance().GetLifoGrid()(rowbg, 5) * GetInstance().GetLifoGrid()(rowbg, 4)
            End If

            ' Second attempt at Item(8), now that columns 4 and 6 may have been filled above. It
            ' still writes only when the Item(8) text is blank.
            If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(8)))) = 0 Then
                If GetInstance().GetLifoGrid()(rowbg, 6) <> 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) <> 0 Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) / GetInstance().GetLifoGrid()(rowbg, 6)
                ElseIf ReportBuilder.Mode = 1 And GetInstance().GetLifoGrid()(rowbg, 4) > 0 Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) = GetInstance().GetLifoGrid()(rowbg, 4)
                End If
            End If

            ' Basis 1 links Item(9) = Item(8) × column 6, Item(11) = Item(10) × Item(9), and
            ' Item(10) = Item(11) / Item(9). For example, 5 × 60 gives 300, and 2 × 300 gives 600.
            ' The three steps then repeat; each writes only a cell whose text is still blank, so
            ' the repeat never overwrites a value filled in the first round.
            If ReportBuilder.Basis = 1 Then
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(9)))) = 0 AndAlso (GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) <> 0 And GetInstance().GetLifoGrid()(rowbg, 6) > 0) Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) * GetInstance().GetLifoGrid()(rowbg, 6)
                End If
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(11)))) = 0 AndAlso (GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10)) <> 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) > 0) Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10)) * GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9))
                End If
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10)))) = 0 AndAlso (GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) <> 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) <> 0) Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) / GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9))
                End If
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(9)))) = 0 AndAlso (GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) <> 0 And GetInstance().GetLifoGrid()(rowbg, 6) > 0) Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) * GetInstance().GetLifoGrid()(rowbg, 6)
                End If
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(11)))) = 0 AndAlso (GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10)) <> 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) > 0) Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10)) * GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9))
                End If
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10)))) = 0 AndAlso (GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) <> 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) <> 0) Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) / GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9))
                End If
            End If

            ' A blank column 2 copies the row above, so the same value carries down until a row
            ' supplies its own.
            If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 2))) = 0 AndAlso Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg - 1, 2))) > 0 Then
                GetInstance().GetLifoGrid()(rowbg, 2) = GetInstance().GetLifoGrid()(rowbg - 1, 2)
            End If
            ' For rows after 7 with a blank column 5: when column 2 is present together with
            ' either column 4, or column 3 plus the previous column 4, NOSalesFlag keeps column 5
            ' blank. Otherwise the previous column 5 is copied, which makes column 6 zero.
            If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 5))) = 0 And rowbg > 7 Then
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 2))) > 0 Then
                    If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 4))) > 0 Then
                        NOSalesFlag = 1
                    Else
                        If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 3))) > 0 And Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg - 1, 4))) > 0 Then
                            NOSalesFlag = 1
                        End If
                    End If
                End If
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg - 1, 5))) > 0 And NOSalesFlag = 0 Then
                    GetInstance().GetLifoGrid()(rowbg, 5) = GetInstance().GetLifoGrid()(rowbg - 1, 5)
                    GetInstance().GetLifoGrid()(rowbg, 6) = GetInstance().GetLifoGrid()(rowbg, 5) - GetInstance().GetLifoGrid()(rowbg - 1, 5)
                End If
                NOSalesFlag = 0
            End If
            ' The reverse of the earlier As1 derivation: a zero Item(14) becomes this row's amount
            ' plus the previous running total; for example, 50 + 200 gives 250.
            If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, As1))) <> 0 AndAlso GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(14)) = 0 Then
                GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(14)) = GetInstance().GetLifoGrid()(rowbg, As1) + GetInstance().GetLifoGrid()(rowbg - 1, ReportBuilder.Item(14))
            End If
            ' Basis 1 fills a zero Item(15) for rows with a nonzero column 2, using the first rule
            ' that applies. It copies column 2 when that text matches the string-table value;
            ' otherwise it uses column 2 × Item(16), for example 500 × 1.2 = 600. Failing both,
            ' the fallbacks below are tried.
            If ReportBuilder.Basis = 1 AndAlso (GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) = 0 And GetInstance().GetLifoGrid()(rowbg, 2) <> 0) Then
                If GetInstance().GetLifoGrid().CellText(rowbg, 2) = StringTable.GetString(1771162482) Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) = GetInstance().GetLifoGrid()(rowbg, 2)
                ElseIf GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(16)) <> 0 Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) = GetInstance().GetLifoGrid()(rowbg, 2) * GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(16))
                Else
                    ' When the quantity in column 2 is unchanged from the row above, a positive
                    ' Item(15) from that row is carried over.
                    If rowbg > 7 And GetInstance().GetLifoGrid()(rowbg, 2) = GetInstance().GetLifoGrid()(rowbg - 1, 2) Then
                        If GetInstance().GetLifoGrid()(rowbg - 1, ReportBuilder.Item(15)) > 0 Then
                            GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) = GetInstance().GetLifoGrid()(rowbg - 1, ReportBuilder.Item(15))
                        End If
                    End If
                    ' This condition is true only for the group's last row, which gets an extra
                    ' price search.
                    If rowbg = 7 + ReportBuilder.CurrentIndex - ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) Then
                        ' PriceOriginal is searched for in this order: Item(16), then fixed column
                        ' 9, then As1 / Item(9) when both are positive, then Item(10). Each later
                        ' source is tried only while the running result is zero or negative.
                        PriceOriginal = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(16))
                        If PriceOriginal <= 0 Then
                            PriceOriginal = GetInstance().GetLifoGrid()(rowbg, 9)
                        End If
                        If PriceOriginal <= 0 AndAlso (GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) > 0 And GetInstance().GetLifoGrid()(rowbg, As1) > 0) Then
                            PriceOriginal = GetInstance().GetLifoGrid()(rowbg, As1) / GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9))
                        End If
                        If PriceOriginal <= 0 Then
                            PriceOriginal = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10))
                        End If
                        If PriceOriginal > 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) = 0 Then
                            GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) = GetInstance().GetLifoGrid()(rowbg, 2) * PriceOriginal
                        End If
                    End If
                    ' If Item(15) is still zero, the previous row's value is copied and Item(16)
                    ' is recomputed from it as Item(15) / column 2.
                    If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) = 0 And GetInstance().GetLifoGrid()(rowbg - 1, ReportBuilder.Item(15)) <> 0 Then
                        GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) = GetInstance().GetLifoGrid()(rowbg - 1, ReportBuilder.Item(15))
                        GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(16)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) / GetInstance().GetLifoGrid()(rowbg, 2)
                    End If
                End If
            End If
            ' Rows after 7 keep a positive Item(8) in TransArray and a positive Item(7) in
            ' CostArray for the array pass. Slots not written stay 0, and an Item(7) of 0 means
            ' there is no such column.
            If rowbg > 7 Then
                If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) > 0 Then
                    TransArray(ReportBuilder.Step) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8))
                End If
                If ReportBuilder.Item(7) <> 0 Then
                    If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(7)) > 0 Then
                        CostArray(ReportBuilder.Step) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(7))
                    End If
                End If
            End If
        Next
        ' Row 7 gets its own fix-up, because the loop above could not lean on a previous row for
        ' it. Each step fills only a zero cell from column 6, column 2, Item(9), column 3 or
        ' column 4.
        rowbg = 7
        If GetInstance().GetLifoGrid()(rowbg, 5) = 0 And GetInstance().GetLifoGrid()(rowbg, 6) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, 5) = GetInstance().GetLifoGrid()(rowbg, 6)
        End If
        If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) = 0 And GetInstance().GetLifoGrid()(rowbg, 2) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) = GetInstance().GetLifoGrid()(rowbg, 2)
        End If
        If GetInstance().GetLifoGrid()(rowbg, 5) = 0 And GetInstance().GetLifoGrid()(rowbg, 2) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, 5) = GetInstance().GetLifoGrid()(rowbg, 2)
        End If
        ' Row 7 has no previous row to scale from, so a zero column 4 takes a positive column 3
        ' unchanged.
        If GetInstance().GetLifoGrid()(rowbg, 4) = 0 And GetInstance().GetLifoGrid()(rowbg, 3) > 0 Then
            GetInstance().GetLifoGrid()(rowbg, 4) = GetInstance().GetLifoGrid()(rowbg, 3)
        End If
        ' Column 5 becomes column 2 / column 4 when column 4 is positive (500 / 4 gives 125), and
        ' otherwise a plain copy of column 2.
        If GetInstance().GetLifoGrid()(rowbg, 5) = 0 And GetInstance().GetLifoGrid()(rowbg, 2) <> 0 Then
            If GetInstance().GetLifoGrid()(rowbg, 4) > 0 Then
                GetInstance().GetLifoGrid()(rowbg, 5) = GetInstance().GetLifoGrid()(rowbg, 2) / GetInstance().GetLifoGrid()(rowbg, 4)
            Else
                GetInstance().GetLifoGrid()(rowbg, 5) = GetInstance().GetLifoGrid()(rowbg, 2)
            End If
        End If
        If GetInstance().GetLifoGrid()(rowbg, 5) = 0 And GetInstance().GetLifoGrid()(rowbg, 2) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, 5) = GetInstance().GetLifoGrid()(rowbg, 2)
        End If
        ' Column 2 is rebuilt from Item(9) first, then from column 5 × column 4, then from column
        ' 5 alone.
        If GetInstance().GetLifoGrid()(rowbg, 2) = 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, 2) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9))
        End If
        If GetInstance().GetLifoGrid()(rowbg, 2) = 0 And GetInstance().GetLifoGrid()(rowbg, 4) <> 0 And GetInstance().GetLifoGrid()(rowbg, 5) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, 2) = GetInstance().GetLifoGrid()(rowbg, 5) * GetInstance().GetLifoGrid()(rowbg, 4)
        End If
        If GetInstance().GetLifoGrid()(rowbg, 2) = 0 And GetInstance().GetLifoGrid()(rowbg, 5) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, 2) = GetInstance().GetLifoGrid()(rowbg, 5)
        End If
        ' On Basis 1, a zero Item(11) on row 7 is taken from Item(14), else from column 2 ×
        ' Item(10), else from Item(9) × Item(10). After that, Item(11) and Item(15) fill each
        ' other when only one of them is zero.
        If ReportBuilder.Basis = 1 Then
            If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = 0 Then
                If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(14)) <> 0 Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(14))
                ElseIf GetInstance().GetLifoGrid()(rowbg, 2) <> 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10)) Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = GetInstance().GetLifoGrid()(rowbg, 2) * GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10))
                ElseIf GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) <> 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10)) Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) * GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10))
                End If
            End If
            If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) <> 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10)) <> 0 Then
                GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) * GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10))
            End If
            If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) <> 0 Then
                GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15))
            End If
            If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) = 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) <> 0 Then
                GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11))
            End If
        End If
        ' The same fix-up runs a second time, so values set late in the first round feed the
        ' earlier steps. For example, if columns 2 and 5 were both zero and Item(9) was 400, the
        ' first round sets column 2 to 400, and only this round can derive column 5 from it.
        If GetInstance().GetLifoGrid()(rowbg, 5) = 0 And GetInstance().GetLifoGrid()(rowbg, 6) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, 5) = GetInstance().GetLifoGrid()(rowbg, 6)
        End If
        If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) = 0 And GetInstance().GetLifoGrid()(rowbg, 2) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) = GetInstance().GetLifoGrid()(rowbg, 2)
        End If
        If GetInstance().GetLifoGrid()(rowbg, 5) = 0 And GetInstance().GetLifoGrid()(rowbg, 2) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, 5) = GetInstance().GetLifoGrid()(rowbg, 2)
        End If
        If GetInstance().GetLifoGrid()(rowbg, 4) = 0 And GetInstance().GetLifoGrid()(rowbg, 3) > 0 Then
            GetInstance().GetLifoGrid()(rowbg, 4) = GetInstance().GetLifoGrid()(rowbg, 3)
        End If
        If GetInstance().GetLifoGrid()(rowbg, 5) = 0 And GetInstance().GetLifoGrid()(rowbg, 2) <> 0 Then
            If GetInstance().GetLifoGrid()(rowbg, 4) > 0 Then
                GetInstance().GetLifoGrid()(rowbg, 5) = GetInstance().GetLifoGrid()(rowbg, 2) / GetInstance().GetLifoGrid()(rowbg, 4)
            Else
                GetInstance().GetLifoGrid()(rowbg, 5) = GetInstance().GetLifoGrid()(rowbg, 2)
            End If
        End If
        If GetInstance().GetLifoGrid()(rowbg, 5) = 0 And GetInstance().GetLifoGrid()(rowbg, 2) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, 5) = GetInstance().GetLifoGrid()(rowbg, 2)
        End If
        If GetInstance().GetLifoGrid()(rowbg, 2) = 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, 2) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9))
        End If
        If GetInstance().GetLifoGrid()(rowbg, 2) = 0 And GetInstance().GetLifoGrid()(rowbg, 4) <> 0 And GetInstance().GetLifoGrid()(rowbg, 5) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, 2) = GetInstance().GetLifoGrid()(rowbg, 5) * GetInstance().GetLifoGrid()(rowbg, 4)
        End If
        If GetInstance().GetLifoGrid()(rowbg, 2) = 0 And GetInstance().GetLifoGrid()(rowbg, 5) <> 0 Then
            GetInstance().GetLifoGrid()(rowbg, 2) = GetInstance().GetLifoGrid()(rowbg, 5)
        End If
        If ReportBuilder.Basis = 1 Then
            If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = 0 Then
                If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(14)) <> 0 Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(14))
                ElseIf GetInstance().GetLifoGrid()(rowbg, 2) <> 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10)) Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = GetInstance().GetLifoGrid()(rowbg, 2) * GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10))
                ElseIf GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) <> 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10)) Then
                    GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) * GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10))
                End If
            End If
            If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) <> 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10)) <> 0 Then
                GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) * GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10))
            End If
            If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) <> 0 Then
                GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15))
            End If
            If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) = 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11)) <> 0 Then
                GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11))
            End If
        End If

        'for building arrays
        For rowbg = 7 To 7 + ReportBuilder.CurrentIndex - ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex)
            ' Second pass: copies the completed grid row into the ReportBuilder arrays at slot
            ' Step, using the same row-to-step mapping as the first pass.
            ReportBuilder.Step = rowbg - 6 + ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1
            ReportBuilder.Balances(ReportBuilder.Step) = GetInstance().GetLifoGrid()(rowbg, 2)
            ReportBuilder.Denominators(ReportBuilder.Step) = GetInstance().GetLifoGrid()(rowbg, 5)
            ReportBuilder.PrincipalBalances(ReportBuilder.Step) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9))
            ' On Basis 1, Amounts and EndingBalances come from Item(11) and Item(15). Otherwise
            ' they mirror PrincipalBalances and Balances, so these arrays are filled on every
            ' Basis.
            If ReportBuilder.Basis = 1 Then
                ReportBuilder.Amounts(ReportBuilder.Step) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(11))
                ReportBuilder.EndingBalances(ReportBuilder.Step) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15))
                ' How Ratios is set depends on the sign of Amounts. A positive amount takes
                ' Item(10). A zero amount takes a positive Item(10), which a marker number can
                ' then override. A negative amount takes only a marker number.
                If ReportBuilder.Amounts(ReportBuilder.Step) > 0 Then
                    ReportBuilder.Ratios(ReportBuilder.Step) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10))
                ElseIf ReportBuilder.Amounts(ReportBuilder.Step) = 0 Then
                    If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10)) > 0 Then
                        ReportBuilder.Ratios(ReportBuilder.Step) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10))
                    End If
                    ' The InStr position is combined with And: a match at position p combined with
                    ' a true comparison (-1) gives p. The branch therefore runs only when the
                    ' marker is found and the parsed number is positive.
                    If InStr(1, UCase(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10))), StringTable.GetString(1771067580)) And ReportBuilder.ParseNumber(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10))) > 0 Then
                        ReportBuilder.Ratios(ReportBuilder.Step) = ReportBuilder.ParseNumber(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10)))
                    End If
                ElseIf ReportBuilder.Amounts(ReportBuilder.Step) < 0 Then
                    If InStr(1, UCase(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10))), StringTable.GetString(1771067580)) And ReportBuilder.ParseNumber(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10))) > 0 Then
                        ReportBuilder.Ratios(ReportBuilder.Step) = ReportBuilder.ParseNumber(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10)))
                    End If
                End If
            Else
                ReportBuilder.Amounts(ReportBuilder.Step) = ReportBuilder.PrincipalBalances(ReportBuilder.Step)
                ReportBuilder.EndingBalances(ReportBuilder.Step) = ReportBuilder.Balances(ReportBuilder.Step)
            End If
            ' A row after 7 that is missing column 2, column 5 or Item(9), or Item(11) on Basis 1,
            ' is recomputed through Calculate instead of being taken as typed.
            If rowbg > 7 Then
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 2))) = 0 Then
                    EmptyRowFlag = 1
                End If
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, 5))) = 0 Then
                    EmptyRowFlag = 1
                End If
                If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(9)))) = 0 Then
                    EmptyRowFlag = 1
                End If
                If ReportBuilder.Basis = 1 Then
                    If Len(Trim(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(11)))) = 0 Then
                        EmptyRowFlag = 1
                    End If
                End If
                If EmptyRowFlag <> 0 Then
                    ' These fields are the inputs Calculate reads for this row. FinalValue starts
                    ' at 0, so the Mode-specific rules below decide it.
                    ReportBuilder.Amount = GetInstance().GetLifoGrid()(rowbg, 2)
                    ReportBuilder.CurrentRate = GetInstance().GetLifoGrid()(rowbg, 3)
                    ReportBuilder.CarryValue = GetInstance().GetLifoGrid()(rowbg, 5)
                    ReportBuilder.FinalValue = 0
                    ' FinalValue is chosen only when Mode is not 4. A positive Item(8) is divided
                    ' by the previous column 4; for example, 4.2 / 4 gives 1.05. Failing that,
                    ' Item(8) is first rebuilt from Item(9) / column 6 and then used the same way.
                    If ReportBuilder.Mode <> 4 Then
                        If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) > 0 Then
                            If rowbg = 7 Then
                                ReportBuilder.FinalValue = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8))
                            ElseIf GetInstance().GetLifoGrid()(rowbg - 1, 4) > 0 Then
                                ReportBuilder.FinalValue = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) / GetInstance().GetLifoGrid()(rowbg - 1, 4)
                            End If
                        ElseIf GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) > 0 And GetInstance().GetLifoGrid()(rowbg, 6) Then
                            GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(9)) / GetInstance().GetLifoGrid()(rowbg, 6)
                            If rowbg = 7 Then
                                ReportBuilder.FinalValue = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8))
                            ElseIf GetInstance().GetLifoGrid()(rowbg - 1, 4) > 0 Then
                                ReportBuilder.FinalValue = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) / GetInstance().GetLifoGrid()(rowbg - 1, 4)
                            End If
                        ElseIf ReportBuilder.Mode > 1 Then
                            If ReportBuilder.Mode = 2 Then
                                If rowbg = 7 Then
                                    ReportBuilder.FinalValue = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8))
                                ElseIf GetInstance().GetLifoGrid()(rowbg - 1, 4) > 0 And GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) > 0 Then
                                    ReportBuilder.FinalValue = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(8)) / GetInstance().GetLifoGrid()(rowbg - 1, 4)
                                Else
                                    ReportBuilder.FinalValue = 1
                                End If
                            ElseIf ReportBuilder.Mode = 5 Then
                                If GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(7)) > 0 Then
                                    ReportBuilder.FinalValue = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(7))
                                Else
                                    ReportBuilder.FinalValue = 1
                                End If
                            ElseIf ReportBuilder.Mode = 3 And ReportBuilder.CurrentRate > 0 Then
                                ReportBuilder.FinalValue = CSng(ReportBuilder.CurrentRate - 1) / 2 + 1
                            Else
                                ReportBuilder.FinalValue = 1
                            End If
                            If ReportBuilder.FinalValue <= 0 Then
                                ReportBuilder.FinalValue = ReportBuilder.CurrentRate
                            End If
                        End If
                    End If
                    ' Mode 1 with a positive FinalValue is switched to Mode 5 for this Calculate
                    ' call only, and set back to 1 right after it.
                    If ReportBuilder.FinalValue > 0 AndAlso ReportBuilder.Mode = 1 Then
                        ModeSwitchFlag = 1
                        ReportBuilder.Mode = 5
                    End If
                    ' CurrentFactor starts as the Item(10) value, and a marker number in its text
                    ' overrides it. The group's first step also copies it into Ratios.
                    ' CurrentTotal comes from Item(16), or else from Item(15) / column 2 when
                    ' column 2 is positive; for example, 600 / 500 gives 1.2.
                    If ReportBuilder.Basis = 1 Then
                        ReportBuilder.CurrentFactor = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(10))
                        If InStr(1, UCase(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10))), StringTable.GetString(1771067580)) And ReportBuilder.ParseNumber(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10))) > 0 Then
                            ReportBuilder.CurrentFactor = ReportBuilder.ParseNumber(GetInstance().GetLifoGrid().CellText(rowbg, ReportBuilder.Item(10)))
                        End If
                        If ReportBuilder.Step = ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) Then
                            ReportBuilder.Ratios(ReportBuilder.Step) = ReportBuilder.CurrentFactor
                        End If
                        ReportBuilder.CurrentTotal = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(16))
                        If ReportBuilder.CurrentTotal = 0 AndAlso GetInstance().GetLifoGrid()(rowbg, 2) > 0 Then
                            ReportBuilder.CurrentTotal = GetInstance().GetLifoGrid()(rowbg, ReportBuilder.Item(15)) / GetInstance().GetLifoGrid()(rowbg, 2)
                        End If
                    End If
                    ' Calculate works on the fields set above. Its results are then read from
                    ' Amount, CarryValue, Income, Proceeds and Accrual and replace the row's array
                    ' slots.
                    ReportBuilder.Calculate()
                    If ModeSwitchFlag = 1 Then
                        ReportBuilder.Mode = 1
                    End If
                    ReportBuilder.Balances(ReportBuilder.Step) = ReportBuilder.Amount
                    ReportBuilder.Denominators(ReportBuilder.Step) = ReportBuilder.CarryValue
                    ReportBuilder.PrincipalBalances(ReportBuilder.Step) = ReportBuilder.Income
                    ReportBuilder.Amounts(ReportBuilder.Step) = ReportBuilder.Proceeds
                    ReportBuilder.EndingBalances(ReportBuilder.Step) = ReportBuilder.Accrual
                    ' When the recomputed amount is not positive, Ratios keeps the input factor,
                    ' because no ratio can be taken from the amount.
                    If ReportBuilder.Amounts(ReportBuilder.Step) <= 0 Then
                        ReportBuilder.Ratios(ReportBuilder.Step) = ReportBuilder.CurrentFactor
                    End If
                    EmptyRowFlag = 0
                End If
            End If
            ' From step 2 onward, ValueA is the change in Denominators from the previous step. A
            ' change of zero sets FinalValue from TransArray / the previous FallbackPrices (4.2 /
            ' 4 gives 1.05), or 1 when that price is not positive, or else from CostArray.
            If ReportBuilder.Step > 1 Then
                ValueA = ReportBuilder.Denominators(ReportBuilder.Step) - ReportBuilder.Denominators(ReportBuilder.Step - 1)
                If ValueA = 0 Then
                    If TransArray(ReportBuilder.Step) > 0 Then
                        If ReportBuilder.FallbackPrices(ReportBuilder.Step - 1) > 0 Then
                            ReportBuilder.FinalValue = TransArray(ReportBuilder.Step) / ReportBuilder.FallbackPrices(ReportBuilder.Step - 1)
                        Else
                            ReportBuilder.FinalValue = 1
                        End If
                    ElseIf CostArray(ReportBuilder.Step) > 0 Then
                        ReportBuilder.FinalValue = CostArray(ReportBuilder.Step)
                    End If
                End If
                ' A drop in Denominators prefers CostArray. Otherwise the TransArray ratio is used
                ' only when it differs from PrincipalBalances / ValueA by more than 0.000001.
                If ValueA < 0 Then
                    If CostArray(ReportBuilder.Step) > 0 Then
                        ReportBuilder.FinalValue = CostArray(ReportBuilder.Step)
                    ElseIf TransArray(ReportBuilder.Step) > 0 Then
                        cppa = TransArray(ReportBuilder.Step) / ReportBuilder.FallbackPrices(ReportBuilder.Step - 1)
                        If Math.Abs(cppa - ReportBuilder.PrincipalBalances(ReportBuilder.Step) / ValueA) > 0.000001 Then
                            ReportBuilder.FinalValue = cppa
                        End If
                    End If
                End If
            End If
            ' CalculateCashFlows runs for every row, including rows that were not recomputed. No
            ' branch above resets FinalValue for a complete row, so such a row sees whatever value
            ' the last assignment left.
            ReportBuilder.CalculateCashFlows()
        Next
        ' Step is set back to 0 once every row of the group has been processed.
        ReportBuilder.Step = 0

        'for filling arrays in pool
        ConfigFileLoader.CurrentRow = ReportBuilder.CurrentIndex - ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) + 6 + 1
        ' Write-back runs from the group's last row up to row 7. CurrentRow starts at CurrentIndex
        ' - ItemGroups(ActiveIndex) + 7, and tr maps each row to the same slot Step used; for
        ' example, with a group start of 3, row 14 maps to tr = 10.
        Do While ConfigFileLoader.CurrentRow >= 7
            tr = ConfigFileLoader.CurrentRow - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)
            dg = 1
            ' Column 1 takes the input line as text. Columns 2, 5 and 6 use one shared format
            ' string, while columns 3 and 4 get unformatted Convert.ToString output of RateFactors
            ' and FallbackPrices.
            GetInstance().GetLifoGrid().WriteText(ConfigFileLoader.CurrentRow, dg, ReportBuilder.InputLines(tr))
            dg = 2
            GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.Balances(tr), StringTable.GetString(1771292648))
            dg = 3
            GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = Convert.ToString(ReportBuilder.RateFactors(tr))
            dg = 4
            GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = Convert.ToString(ReportBuilder.FallbackPrices(tr))
            dg = 5
            GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.Denominators(tr), StringTable.GetString(1771292648))
            dg = 6
            GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.Activities(tr), StringTable.GetString(1771292648))
            ' The optional Item(7) column shows a string-table label when PrincipalBalances /
            ' Activities equals Multipliers2 within 0.000001, or when Multipliers2 is 0. Otherwise
            ' row 7 shows Multipliers2 itself, and later rows show it divided by the previous
            ' FallbackPrices; for example, 4.2 / 4 gives 1.05.
            FoundFlag = 0
            dg = ReportBuilder.Item(7)
            If dg <> 0 Then
                If Math.Abs(ReportBuilder.Activities(tr)) > 0.000001 Then
                    cppa = ReportBuilder.PrincipalBalances(tr) / ReportBuilder.Activities(tr)
                    NewPriceDiff = ReportBuilder.Multipliers2(tr)
                    If Math.Abs(cppa - NewPriceDiff) < 0.000001 Then
                        FoundFlag = 1
                    End If
                End If
                If FoundFlag = 1 Or ReportBuilder.Multipliers2(tr) = 0 Then
                    GetLifoGrid().WriteLabel(ConfigFileLoader.CurrentRow, dg, StringTable.GetString(1771123079))
                ElseIf ConfigFileLoader.CurrentRow = 7 Then
                    GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.Multipliers2(tr), StringTable.GetString(1771291300))
                Else
                    cppa = ReportBuilder.FallbackPrices(tr - 1)
                    cppa = ReportBuilder.Multipliers2(tr) / cppa
                    GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(cppa, StringTable.GetString(1771291300))
                End If
            End If
            ' Item(8) shows PrincipalBalances / Activities (300 / 60 gives 5). When Activities is
            ' within 0.0000001 of zero, it shows Multipliers2 instead. This threshold is ten times
            ' finer than the one used for Item(7).
            dg = ReportBuilder.Item(8)
            If dg <> 0 Then
                If Math.Abs(ReportBuilder.Activities(tr)) > 0.0000001 Then
                    GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.PrincipalBalances(tr) / ReportBuilder.Activities(tr), StringTable.GetString(1771291300))
                Else
                    GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.Multipliers2(tr), StringTable.GetString(1771291300))
                End If
            End If
            ' Item(9) is written without a zero check, unlike the optional columns around it.
            dg = ReportBuilder.Item(9)
            GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.PrincipalBalances(tr), StringTable.GetString(1771292648))
            ' Item(10) shows Amounts / PrincipalBalances (600 / 300 gives 2), or the stored Ratios
            ' value when PrincipalBalances is zero.
            dg = ReportBuilder.Item(10)
            If dg <> 0 Then
                If ReportBuilder.PrincipalBalances(tr) <> 0 Then
                    GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.Amounts(tr) / ReportBuilder.PrincipalBalances(tr), StringTable.GetString(1771100182))
                Else
                    GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.Ratios(tr), StringTable.GetString(1771100182))
                End If
            End If
            dg = ReportBuilder.Item(11)
            If dg <> 0 Then
                GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.Amounts(tr), StringTable.GetString(1771292648))
            End If
            ' Item(12) shows FeeBalances / Amounts only when Amounts is nonzero and Scheme matches
            ' the string-table value, and Reading10 otherwise.
            dg = ReportBuilder.Item(12)
            If dg <> 0 Then
                If ReportBuilder.Amounts(tr) <> 0 And ReportBuilder.Scheme = StringTable.GetString(1771157603) Then
                    GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.FeeBalances(tr) / ReportBuilder.Amounts(tr), StringTable.GetString(1771100182))
                Else
                    GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.Reading10(tr), StringTable.GetString(1771100182))
                End If
            End If
            dg = ReportBuilder.Item(13)
            If dg <> 0 Then
                GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.FeeBalances(tr), StringTable.GetString(1771292648))
            End If
            dg = ReportBuilder.Item(14)
            If dg <> 0 Then
                GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.Balances2(tr), StringTable.GetString(1771292648))
            End If
            dg = ReportBuilder.Item(15)
            If dg <> 0 Then
                GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.EndingBalances(tr), StringTable.GetString(1771292648))
            End If
            ' Item(16) is the per-unit ending balance, EndingBalances / Balances (600 / 500 gives
            ' 1.2), or 0 when Balances is zero.
            dg = ReportBuilder.Item(16)
            If dg <> 0 Then
                If ReportBuilder.Balances(tr) <> 0 Then
                    GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.EndingBalances(tr) / ReportBuilder.Balances(tr), StringTable.GetString(1771292551))
                Else
                    GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = 0
                End If
            End If
            dg = ReportBuilder.Item(17)
            If dg <> 0 Then
                GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.Payments(tr), StringTable.GetString(1771292648))
            End If
            dg = ReportBuilder.Item(18)
            If dg <> 0 Then
                GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.InterestAmounts(tr), StringTable.GetString(1771292648))
            End If
            dg = ReportBuilder.Item(19)
            If dg <> 0 Then
                GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.DeferredBalances(tr), StringTable.GetString(1771292648))
            End If
            ' Item(20) is AccruedAmounts divided by the Item(10) ratio; for example, 150 / (600 /
            ' 300) gives 75. Both values must be positive. This column is checked with dg > 0
            ' instead of dg <> 0.
            dg = ReportBuilder.Item(20)
            If ReportBuilder.Amounts(tr) > 0 And ReportBuilder.PrincipalBalances(tr) > 0 And dg > 0 Then
                GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.AccruedAmounts(tr) / (ReportBuilder.Amounts(tr) / ReportBuilder.PrincipalBalances(tr)), StringTable.GetString(1771292648))
            End If
            ' When DeferredBalances is positive and within 0.5 of Activities, Item(20) is
            ' overwritten with PrincipalBalances, replacing the ratio-based value above.
            If ReportBuilder.DeferredBalances(tr) > 0 And dg > 0 Then
                If Math.Abs(ReportBuilder.DeferredBalances(tr) - ReportBuilder.Activities(tr)) < 0.5 Then
                    GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.PrincipalBalances(tr), StringTable.GetString(1771292648))
                End If
            End If
            dg = ReportBuilder.Item(21)
            If dg <> 0 Then
                GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.AccruedAmounts(tr), StringTable.GetString(1771292648))
            End If
            dg = ReportBuilder.Item(22)
            If dg <> 0 Then
                GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.Reading20(tr), StringTable.GetString(1771292648))
            End If
            ' Item(23) shows the sum of AccruedAmounts and Reading20 for the slot.
            dg = ReportBuilder.Item(23)
            If dg <> 0 Then
                GetInstance().GetLifoGrid()(ConfigFileLoader.CurrentRow, dg) = FormatHelpers.FormatValue(ReportBuilder.AccruedAmounts(tr) + ReportBuilder.Reading20(tr), StringTable.GetString(1771292648))
            End If
            ' Moving up one row per iteration ends the loop after row 7 has been written.
            ConfigFileLoader.CurrentRow = ConfigFileLoader.CurrentRow - 1
        Loop

        ' Runs only after every row has been written back, so it works on the rebuilt grid.
        ApplyTotalsAndVerify()
        ' Redraws from row 4 and column 2 to the last used cell, selects column 2 of the last row,
        ' and turns recalculation off before styling starts.
        GetInstance().GetLifoGrid().RefreshRange(4, 2, GetInstance().GetLifoGrid().LastRow(), GetInstance().GetLifoGrid().LastColumn(), True)
        GetInstance().GetLifoGrid().SelectBlock(GetInstance().GetLifoGrid().LastRow(), 2, GetInstance().GetLifoGrid().LastRow(), 2)
        GetInstance().GetLifoGrid().EnableRecalc(False)
        ' The address is captured after that selection. CInt(Val(...)) passes the address's
        ' leading numeric part to ApplySheetStyle, and text that does not start with a number
        ' gives 0.
        ConfigFileLoader.LastCellAddress = GetInstance().GetLifoGrid().ActiveCellAddress
        ' Columns 1 to 6 are always styled. The optional Item columns are styled only when they
        ' exist, with Item(10) tested as > 0 rather than <> 0. Each call pairs a string-table
        ' format with a width of 2400, 2800 or 3100.
        ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), 1, String.Empty, StringTable.GetString(1771171743), 2800)
        ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), 2, String.Empty, StringTable.GetString(1771294363), 3100)
        ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), 3, String.Empty, StringTable.GetString(1771091224), 2400)
        ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), 4, String.Empty, StringTable.GetString(1771091224), 2400)
        ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), 5, String.Empty, StringTable.GetString(1771294363), 3100)
        ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), 6, String.Empty, StringTable.GetString(1771294363), 3100)
        If ReportBuilder.Item(7) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(7), String.Empty, StringTable.GetString(1771091224), 2400)
        End If
        If ReportBuilder.Item(8) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(8), String.Empty, StringTable.GetString(1771091224), 2400)
        End If
        If ReportBuilder.Item(9) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(9), String.Empty, StringTable.GetString(1771294363), 3100)
        End If
        If ReportBuilder.Item(10) > 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(10), String.Empty, StringTable.GetString(1771091224), 2400)
        End If
        If ReportBuilder.Item(11) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(11), String.Empty, StringTable.GetString(1771294363), 3100)
        End If
        If ReportBuilder.Item(12) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(12), String.Empty, StringTable.GetString(1771091224), 2400)
        End If
        If ReportBuilder.Item(13) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(13), String.Empty, StringTable.GetString(1771294363), 3100)
        End If
        If ReportBuilder.Item(14) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(14), String.Empty, StringTable.GetString(1771294363), 3100)
        End If
        If ReportBuilder.Item(15) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(15), String.Empty, StringTable.GetString(1771294363), 3100)
        End If
        If ReportBuilder.Item(16) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(16), String.Empty, StringTable.GetString(1771091224), 2400)
        End If
        If ReportBuilder.Item(17) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(17), String.Empty, StringTable.GetString(1771294363), 3100)
        End If
        If ReportBuilder.Item(18) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(18), String.Empty, StringTable.GetString(1771294363), 3100)
        End If
        If ReportBuilder.Item(19) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(19), String.Empty, StringTable.GetString(1771294363), 3100)
        End If
        If ReportBuilder.Item(20) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(20), String.Empty, StringTable.GetString(1771294363), 3100)
        End If
        If ReportBuilder.Item(21) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(21), String.Empty, StringTable.GetString(1771294363), 3100)
        End If
        If ReportBuilder.Item(22) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(22), String.Empty, StringTable.GetString(1771294363), 3100)
        End If
        If ReportBuilder.Item(23) <> 0 Then
            ConfigFileLoader.ApplySheetStyle(GetInstance().GetLifoGrid(), CInt(Val(ConfigFileLoader.LastCellAddress)), ReportBuilder.Item(23), String.Empty, StringTable.GetString(1771294363), 3100)
        End If
        ' Redraws again after styling, then selects the column block from row 7 down to the used
        ' range's row count, and finally leaves the cursor on row 7, column 2.
        GetInstance().GetLifoGrid().RefreshRange(4, 2, GetInstance().GetLifoGrid().LastRow(), GetInstance().GetLifoGrid().LastColumn(), True)
        GetInstance().GetLifoGrid().SelectBlock(7, -1, GetLifoGrid().ActiveWorksheet.UsedRange.RowCount, -1)
        GetInstance().GetLifoGrid().SelectBlock(7, 2, 7, 2)
        ' Cut is left disabled, so this handler cannot be started again from that menu item while
        ' it stays so. Copy is enabled and Paste is disabled.
        GetInstance().GetCutItem().Enabled = False
        GetInstance().GetCopyItem().Enabled = True
        GetInstance().GetPasteItem().Enabled = False
        GetInstance().GetLifoGrid().Focus()
        ' SelectedIndex is set to 1 only on the path that completes normally.
        ReportBuilder.SelectedIndex = 1
        ' Leaving here keeps a normal run from falling into SHORC and setting ErrorFlag.
        Exit Sub
' Reached only through On Error. The grid can be partly rewritten by then, and Mode can still be 5
' if the error happened between the switch and its restore.
SHORC:
        ' Sets only the shared flag; no message is shown, and the menu items keep whatever state
        ' they had.
        ConfigFileLoader.ErrorFlag = 1
    End Sub

End Class
