' Fills the next worksheet of the grid with one row per item of the active group, reading parallel
' arrays on ReportBuilder. PopulateSheet advances ReportBuilder.shts, selects that sheet and
' computes a start row from ItemCount2 and ItemGroups(groupLine). It then walks
' ConfigFileLoader.irn down to row 7. Column 1 of each row always gets the item name, and the
' numeric columns are filled only when ReportMode is not 1 and SuppressFlags(ReportIndex) is 0.
' Most numeric column positions come from ReportBuilder.cds. ConfigFileLoader.irn and
' ConfigFileLoader.chan hold the current cell and keep their last values after the call, and any
' runtime error ends the method with ErrorFlag2 set to 1.
Partial Public NotInheritable Class MainForm14
    Inherits Form

    Public Sub PopulateSheet()
        Dim dtot As Double
        Dim ratio, currentRatio As Double
        Dim avgi, navg As Single
        Dim averageMatches, i As Integer
        Dim wb, wd As Object

        ' Any runtime error jumps to zm, so the rows already written stay on the sheet and irn and
        ' chan are left pointing at the cell being worked on when the error happened.
        On Error GoTo zm

        Dim groupLine As Integer
        ' groupLine is read once from CurrentLine and used only to size the row range. Every array
        ' lookup below is offset by ItemGroups(ActiveIndex), so the row count and the data offset
        ' can come from different entries of ItemGroups.
        groupLine = ConfigFileLoader.CurrentLine
        ' shts is incremented before GetSheet, so each call writes to the sheet after the one used
        ' by the previous call.
        ReportBuilder.shts = ReportBuilder.shts + 1
        wb = WorkbookGrid().ActiveWorkbook.Worksheets
        wd = WorkbookGrid().ActiveWorksheetWindowInfo
        CType(WorkbookGrid().GetSheet(ReportBuilder.shts), SpreadsheetGear.ISheet).Select()
        ' dtot is reset again inside the loop before each use, so this first reset only matters if
        ' the StatusText branch is never taken.
        dtot = 0
        ' Row 7 is the first data row. With ItemCount2 = 20 and ItemGroups(groupLine) = 11, irn starts
        ' at 16, so ten rows are written from 16 down to 7.
        ConfigFileLoader.irn = ReportBuilder.ItemCount2 - ReportBuilder.ItemGroups(groupLine) + 6 + 1

        ' Each row reads array index irn - 6 + (ItemGroups(ActiveIndex) - 1). With
        ' ItemGroups(ActiveIndex) = 11, row 7 reads index 11 and row 16 reads index 20, so the top
        ' data row holds the group's first item. Rows are filled from the bottom up.
        While ConfigFileLoader.irn >= 7

            ' The grid is recalculated once per row, before any of that row's cells are written.
            WorkbookGrid().Recalculate(False)
            ConfigFileLoader.chan = 1
            WorkbookGrid().SetCellValue(ConfigFileLoader.irn, ConfigFileLoader.chan, ReportBuilder.Items(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)))

            ' The three length tests are cumulative and the last one that matches sets the size. A
            ' 12-character name ends at size 9, a 14-character name at 8 and a 17-character name
            ' at 7. A name of 10 characters or fewer keeps its current size.
            If Len(WorkbookGrid().GetCellValue(ConfigFileLoader.irn, ConfigFileLoader.chan)) > 10 Then
                GetInstance().WorkbookGrid().SelectRange(ConfigFileLoader.irn, ConfigFileLoader.chan, ConfigFileLoader.irn, ConfigFileLoader.chan)
                GetInstance().WorkbookGrid().SetFontSize(9)
            End If

            If Len(WorkbookGrid().GetCellValue(ConfigFileLoader.irn, ConfigFileLoader.chan)) > 13 Then
                GetInstance().WorkbookGrid().SelectRange(ConfigFileLoader.irn, ConfigFileLoader.chan, ConfigFileLoader.irn, ConfigFileLoader.chan)
                GetInstance().WorkbookGrid().SetFontSize(8)
            End If

            If Len(WorkbookGrid().GetCellValue(ConfigFileLoader.irn, ConfigFileLoader.chan)) > 16 Then
                GetInstance().WorkbookGrid().SelectRange(ConfigFileLoader.irn, ConfigFileLoader.chan, ConfigFileLoader.irn, ConfigFileLoader.chan)
                GetInstance().WorkbookGrid().SetFontSize(7)
            End If

            ' In ReportMode 1 only the names in column 1 are written.
            If ReportBuilder.ReportMode <> 1 Then

                ' With the Exit Do at the end, this loop runs its body at most once. It acts as an
                ' If on SuppressFlags(ReportIndex). ReportIndex does not change per row, so every
                ' row gets the same choice.
                Do While ReportBuilder.SuppressFlags(ConfigFileLoader.ReportIndex) = 0

                    ConfigFileLoader.chan = 2
                    ' Columns 2, 5 and 4 are fixed positions, while the later columns are looked
                    ' up through cds.
                    WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.Balances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771290971)))
                    ConfigFileLoader.chan = 5
                    ' Column 5 is written before column 4 so that the test below can read the
                    ' denominator back from the sheet.
                    WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.Denominators(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771290971)))
                    ConfigFileLoader.chan = 4
                    WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.FallbackPrices(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292551)))

                    ' Column 4 first gets FallbackPrices and is then overwritten with Balances /
                    ' Denominators when the written column 5 value is nonzero. For example,
                    ' Balances 500 and Denominators 4 give 125. The test uses the cell value after
                    ' formatting, not the raw array value.
                    If WorkbookGrid()(ConfigFileLoader.irn, 5) <> 0 Then
                        WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.Balances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) / ReportBuilder.Denominators(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292551)))
                    End If

                    ' Column 3 compares this item's Balances/Denominators ratio with the same
                    ' ratio for the item one index earlier.
                    ConfigFileLoader.chan = 3

                    ' The gate reads FallbackPrices of the previous index. For row 7 with a group
                    ' starting at index 11, this is index 10, which lies before the group.
                    If ReportBuilder.FallbackPrices(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1) - 1) > 0 Then

                        ' currentRatio and ratio are not reset for each row. When a denominator is zero,
                        ' the value from the row processed just before (the row below) is kept.
                        If ReportBuilder.Denominators(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) <> 0 Then
                            currentRatio = ReportBuilder.Balances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) / ReportBuilder.Denominators(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1))
                        End If

                        If ReportBuilder.Denominators(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1) - 1) <> 0 Then
                            ratio = ReportBuilder.Balances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1) - 1) / ReportBuilder.Denominators(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1) - 1)
                        End If

                        ' With currentRatio 125 and a previous ratio of 100, column 3 gets 1.25.
                        ' If ratio is 0, a positive RateFactors value is written instead.
                        ' Otherwise column 3 is left as it was.
                        If ratio <> 0 Then
                            WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(currentRatio / ratio, StringTable.GetString(1771292551)))
                        Else

                            If ReportBuilder.RateFactors(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) > 0 Then
                                WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.RateFactors(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292551)))
                            End If
                        End If
                    End If

                    ConfigFileLoader.chan = 6
                    ' averageMatches is cleared for every row, unlike currentRatio and ratio.
                    WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.Activities(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771290971)))
                    ' averageMatches = 1 marks a row whose average already equals Multipliers2. Such a row
                    ' only gets a number format and no value.
                    averageMatches = 0
                    ' Every cds entry is a column number, and zero means the column is not on this
                    ' sheet, so its block is skipped. Column cds(9) is the only one written
                    ' without that test.
                    ConfigFileLoader.chan = ReportBuilder.cds(7)

                    If ConfigFileLoader.chan <> 0 Then

                        ' This test skips zero and near-zero Activities, so the division below
                        ' runs for positive and negative values alike.
                        If Math.Abs(ReportBuilder.Activities(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1))) > 0.000001 Then
                            ' avgi and navg are Single, so the quotient is rounded to single
                            ' precision before it is compared with the 0.000001 tolerance.
                            avgi = ReportBuilder.PrincipalBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) / ReportBuilder.Activities(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1))
                            navg = ReportBuilder.Multipliers2(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1))

                            If Math.Abs(avgi - navg) < 0.000001 Then
                                averageMatches = 1
                            End If
                        End If

                        If averageMatches = 1 Or ReportBuilder.Multipliers2(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) = 0 Then
                            WorkbookGrid().SetNumberFormat(ConfigFileLoader.irn, ConfigFileLoader.chan, StringTable.GetString(1771123079))
                        Else

                            ' The top row writes Multipliers2 itself. Other rows divide
                            ' Multipliers2 by the previous item's FallbackPrices. For example,
                            ' Multipliers2 6 over a previous FallbackPrices of 4 gives 1.5.
                            If ConfigFileLoader.irn = 7 Then
                                WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.Multipliers2(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292551)))
                            Else
                                avgi = ReportBuilder.FallbackPrices(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1) - 1)
                                avgi = ReportBuilder.Multipliers2(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) / avgi
                                WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(avgi, StringTable.GetString(1771292551)))
                            End If
                        End If
                    End If

                    ConfigFileLoader.chan = ReportBuilder.cds(8)

                    If ConfigFileLoader.chan <> 0 Then

                        ' This column uses a tighter near-zero threshold (0.0000001) than the one
                        ' above. When Activities is within it, the column shows Multipliers2
                        ' instead of PrincipalBalances / Activities.
                        If Math.Abs(ReportBuilder.Activities(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1))) > 0.0000001 Then
                            WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.PrincipalBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) / ReportBuilder.Activities(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771291300)))
                        Else
                            WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.Multipliers2(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292551)))
                        End If
                    End If

                    ConfigFileLoader.chan = ReportBuilder.cds(9)
                    WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.PrincipalBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292648)))
                    ConfigFileLoader.chan = ReportBuilder.cds(10)

                    If ConfigFileLoader.chan <> 0 Then

                        ' The column holds Amounts / PrincipalBalances and falls back to the
                        ' stored Ratios entry when the principal is exactly zero.
                        If ReportBuilder.PrincipalBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) <> 0 Then
                            WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.Amounts(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) / ReportBuilder.PrincipalBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292551)))
                        Else
                            WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.Ratios(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292551)))
                        End If
                    End If

                    ConfigFileLoader.chan = ReportBuilder.cds(11)

                    If ConfigFileLoader.chan <> 0 Then
                        WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.Amounts(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292648)))
                    End If

                    ConfigFileLoader.chan = ReportBuilder.cds(12)

                    If ConfigFileLoader.chan <> 0 Then

                        ' The column holds FeeBalances / Amounts and falls back to the RateMatrix
                        ' entry for ActiveIndex and this item when Amounts is zero.
                        If ReportBuilder.Amounts(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) <> 0 Then
                            WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.FeeBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) / ReportBuilder.Amounts(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292551)))
                        Else
                            WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.RateMatrix(ReportBuilder.ActiveIndex, ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292551)))
                        End If
                    End If

                    ConfigFileLoader.chan = ReportBuilder.cds(13)

                    If ConfigFileLoader.chan <> 0 Then
                        WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.FeeBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292648)))
                    End If

                    ConfigFileLoader.chan = ReportBuilder.cds(14)

                    ' In this branch, column cds(14) gets Balances2 plus a running total of
                    ' FeeBalances from the group's first index through this row's index,
                    ' inclusive. For row 9 with a group starting at index 11, indices 11 to 13 are
                    ' summed. The sum is computed even when chan is 0.
                    If ConfigFileLoader.StatusText = StringTable.GetString(1771157603) Then
                        dtot = 0

                        For i = ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) To ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)
                            dtot = dtot + ReportBuilder.FeeBalances(i)
                        Next

                        If ConfigFileLoader.chan <> 0 Then
                            WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.Balances2(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) + dtot, StringTable.GetString(1771292648)))
                        End If
                    Else

                        If ConfigFileLoader.chan <> 0 Then
                            WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.Balances2(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292648)))
                        End If
                    End If

                    ConfigFileLoader.chan = ReportBuilder.cds(15)
                    If ConfigFileLoader.chan <> 0 Then WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.EndingBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292648)))
                    ConfigFileLoader.chan = ReportBuilder.cds(16)

                    If ConfigFileLoader.chan <> 0 Then

                        ' The ratio EndingBalances / Balances is written only for a positive
                        ' Balances value. Zero or negative balances give 0.
                        If ReportBuilder.Balances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) > 0 Then
                            WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.EndingBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) / ReportBuilder.Balances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292551)))
                        Else
                            WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = 0
                        End If
                    End If

                    ConfigFileLoader.chan = ReportBuilder.cds(17)
                    If ConfigFileLoader.chan <> 0 Then WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.Payments(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292648)))
                    ConfigFileLoader.chan = ReportBuilder.cds(18)
                    If ConfigFileLoader.chan <> 0 Then WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.InterestAmounts(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292648)))
                    ConfigFileLoader.chan = ReportBuilder.cds(19)
                    If ConfigFileLoader.chan <> 0 Then WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.DeferredBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292648)))
                    ConfigFileLoader.chan = ReportBuilder.cds(20)

                    If ConfigFileLoader.chan <> 0 Then

                        ' Dividing by Amounts / PrincipalBalances equals AccruedAmounts *
                        ' PrincipalBalances / Amounts. For example, Accrued 30, Amounts 60 and
                        ' Principal 1000 give 500. A non-positive principal or zero Amounts gives
                        ' 0.
                        If (ReportBuilder.PrincipalBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) > 0 And ReportBuilder.Amounts(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) <> 0) Then
                            WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.AccruedAmounts(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) / (ReportBuilder.Amounts(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) / ReportBuilder.PrincipalBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1))), StringTable.GetString(1771292648)))
                        Else
                            WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = 0
                        End If

                        ' The value just written is replaced by PrincipalBalances when
                        ' DeferredBalances is positive and lies within 0.5 of Activities.
                        If ReportBuilder.DeferredBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) > 0 Then

                            If Math.Abs(ReportBuilder.DeferredBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) - ReportBuilder.Activities(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1))) < 0.5 Then
                                WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.PrincipalBalances(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292648)))
                            End If
                        End If
                    End If

                    ConfigFileLoader.chan = ReportBuilder.cds(21)
                    If ConfigFileLoader.chan <> 0 Then WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.AccruedAmounts(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292648)))
                    ConfigFileLoader.chan = ReportBuilder.cds(22)
                    If ConfigFileLoader.chan <> 0 Then WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.Reading20(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292648)))
                    ConfigFileLoader.chan = ReportBuilder.cds(23)

                    If ConfigFileLoader.chan <> 0 Then
                        ' This column is the sum of the two values written to cds(21) and cds(22),
                        ' taken from the arrays rather than from the cells.
                        WorkbookGrid()(ConfigFileLoader.irn, ConfigFileLoader.chan) = CDbl(FormHelpers.FormatValue(ReportBuilder.AccruedAmounts(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)) + ReportBuilder.Reading20(ConfigFileLoader.irn - 6 + (ReportBuilder.ItemGroups(ReportBuilder.ActiveIndex) - 1)), StringTable.GetString(1771292648)))
                    End If

                    ' Exit Do leaves the single-pass block so the loop never tests SuppressFlags a
                    ' second time for the same row.
                    Exit Do
                Loop
            End If

            ' Stepping irn down after each row ends the loop once row 7 has been filled. This
            ' leaves irn at 6 on a normal exit.
            ConfigFileLoader.irn = ConfigFileLoader.irn - 1
        End While

        ' ReportMode 0 keeps the filled sheet as is. Any other mode goes on to clear the block
        ' that starts at Cells(6, 1) and ends one row and one column before LastRow and
        ' LastColumn.
        If ReportBuilder.ReportMode = 0 Then Exit Sub

        WorkbookGrid().ActiveWorksheet.Cells(6, 1, WorkbookGrid().LastRow() - 1, WorkbookGrid().LastColumn() - 1).Clear()

        ' This Exit Sub keeps the normal path from falling into the error handler.
        Exit Sub
zm:
        ' Only failures set ErrorFlag2. A successful call never resets it, so a value of 1 from an
        ' earlier failure stays in place.
        ConfigFileLoader.ErrorFlag2 = 1
    End Sub

End Class
