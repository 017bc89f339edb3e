' Writes one spreadsheet row per report item onto the active SpreadsheetGear sheet, then builds a
' totals row under those items and checks it against the last running value. FillReportRows reads
' ReportBuilder's per-item arrays. It puts fixed fields in columns 1 to 6 and optional fields in
' the columns given by ReportBuilder.ColumnMap, where a mapped column of 0 means the field is
' skipped. ApplyTotalsAndVerify reads back only what is already on the sheet, so it depends on the
' rows FillReportRows wrote. It sums them, recomputes the ratio columns from the sums and posts a
' message row when the running value and the total disagree. Both methods move ConfigFileLoader's
' shared row and column cursor or read the same row layout, and on any runtime error they set
' ConfigFileLoader.ErrorFlag to 1 instead of raising it.
Option Explicit On
Option Strict Off

Imports SpreadsheetGear

Partial Public NotInheritable Class MainForm14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Item rows start at sheet row 7, so item i lands on row 6 + i. After the loop CurrentRow is 7
    ''' + CurrentIndex, which is the row ApplyTotalsAndVerify uses for totals when no group is
    ''' chosen. When CurrentIndex is 0, no row is written.
    ''' </summary>
    Sub FillReportRows()

        ' Any runtime error jumps to err_, which only sets ErrorFlag. Rows written before the
        ' error stay on the sheet, and the warning after the loop is skipped.
        On Error GoTo err_

        Dim i As Integer
        ' totalval adds up ItemValues only under the Scheme tested below. It feeds the running
        ' column and the zero-total warning.
        Dim totalval As Double

        totalval = 0#

        ConfigFileLoader.CurrentRow = 7
        For i = 1 To ReportBuilder.CurrentIndex

            ConfigFileLoader.CurrentColumn = 1
            SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = ReportBuilder.InputLines(i)

            ' The three length checks run in order and each later one overwrites the earlier one.
            ' A label of 12 characters gets 9, one of 15 gets 8 and one of 20 gets 7, while 10 or
            ' fewer leaves the cell's alignment as it was.
            If Len(ReportBuilder.InputLines(i)) > 10 Then
                SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn, ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).HorizontalAlignment = 9
            End If
            If Len(ReportBuilder.InputLines(i)) > 13 Then
                SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn, ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).HorizontalAlignment = 8
            End If
            If Len(ReportBuilder.InputLines(i)) > 16 Then
                SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn, ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).HorizontalAlignment = 7
            End If

            ConfigFileLoader.CurrentColumn = 2
            SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(Convert.ToString(ReportBuilder.BalanceTotals(i)))

            ConfigFileLoader.CurrentColumn = 4
            If ReportBuilder.BalanceTotals(i) <> 0 Then
                ' A ratio is written only when the two amounts agree within two parts per million
                ' of BalanceTotals. For example, 1,000,000 allows a gap under 2. A negative
                ' BalanceTotals makes the bound negative, so column 4 is never written for it.
                ' Otherwise the cell keeps whatever it held.
                If Math.Abs(ReportBuilder.BalanceTotals(i) - ReportBuilder.DenominatorTotals(i)) < 0.000002 * ReportBuilder.BalanceTotals(i) And ReportBuilder.DenominatorTotals(i) <> 0 Then
                    SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(Convert.ToString(ReportBuilder.BalanceTotals(i) / ReportBuilder.DenominatorTotals(i)))
                End If
            End If

            ConfigFileLoader.CurrentColumn = 3
            ' Row 7 holds the first item, so this column is never written for it. Later rows get
            ' BalanceTotals/RateTotals only when RateTotals is positive, rounded through the
            ' format string and parsed back with CDbl.
            If ConfigFileLoader.CurrentRow <> 7 Then
                If ReportBuilder.RateTotals(i) > 0 Then
                    SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(Format(ReportBuilder.BalanceTotals(i) / ReportBuilder.RateTotals(i), StringTable.GetString(1771091224)))
                End If
            End If

            ConfigFileLoader.CurrentColumn = 5
            SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(Convert.ToString(ReportBuilder.DenominatorTotals(i)))

            ConfigFileLoader.CurrentColumn = 6
            SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(Convert.ToString(ReportBuilder.ActivityTotals(i)))

            ' Here the cell gets PrincipalTotals/ActivityTotals, and 0 is written instead of
            ' dividing by a zero ActivityTotals. ApplyTotalsAndVerify rebuilds the same ratio for
            ' the totals row from the summed column 6 and ColumnMap(9) column.
            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(8)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                If ReportBuilder.ActivityTotals(i) <> 0 Then
                    SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(Convert.ToString(ReportBuilder.PrincipalTotals(i) / ReportBuilder.ActivityTotals(i)))
                Else
                    SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = 0
                End If
            End If

            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(9)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(Convert.ToString(ReportBuilder.PrincipalTotals(i)))
            End If

            ' Only Basis 1 gives AmountTotals/PrincipalTotals. Any other Basis writes 0, as it
            ' also does for ColumnMap(11) and ColumnMap(15) below.
            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(10)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                If ReportBuilder.Basis = 1 Then
                    If ReportBuilder.PrincipalTotals(i) <> 0 Then
                        SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(Convert.ToString(ReportBuilder.AmountTotals(i) / ReportBuilder.PrincipalTotals(i)))
                    Else
                        SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = 0
                    End If
                Else
                    SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = 0
                End If
            End If

            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(7)
            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(11)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                If ReportBuilder.Basis = 1 Then
                    SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(Convert.ToString(ReportBuilder.AmountTotals(i)))
                Else
                    SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = 0
                End If
            End If

            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(12)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                ' AmountTotals must be nonzero even for the GroupValues branch. Without it, 0
                ' is written.
                If ReportBuilder.AmountTotals(i) <> 0 Then
                    ' A positive AverageValues picks GroupValues(i, 0)/AverageValues, and
                    ' otherwise ItemValues/AmountTotals is used. Both results are rounded through
                    ' FormatValue with the same format string and parsed back with CDbl.
                    If ReportBuilder.AverageValues(i) > 0 Then
                        SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(FormHelpers.FormatValue(ReportBuilder.GroupValues(i, 0) / ReportBuilder.AverageValues(i), StringTable.GetString(1771292551)))
                    Else
                        SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(FormHelpers.FormatValue(ReportBuilder.ItemValues(i) / ReportBuilder.AmountTotals(i), StringTable.GetString(1771292551)))
                    End If
                Else
                    SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = 0
                End If
            End If

            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(13)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(Convert.ToString(ReportBuilder.ItemValues(i)))
            End If

            ' Under the tested Scheme the cell gets RunningValues(i) plus every ItemValues up to
            ' and including item i. For example, ItemValues 10 and 5 with RunningValues 100 on
            ' both rows give 110 and then 115. The last item row's value here is what
            ' ApplyTotalsAndVerify compares with the totals row.
            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(14)
            'running total
            If ReportBuilder.Scheme = StringTable.GetString(1771157603) Then
                totalval = totalval + ReportBuilder.ItemValues(i)
                If ConfigFileLoader.CurrentColumn <> 0 Then
                    SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(Convert.ToString(ReportBuilder.RunningValues(i) + totalval))
                End If
            Else
                If ConfigFileLoader.CurrentColumn <> 0 Then
                    SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(Convert.ToString(ReportBuilder.RunningValues(i)))
                End If
            End If

            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(15)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                If ReportBuilder.Basis = 1 Then
                    SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(Convert.ToString(ReportBuilder.ExtendedValues(i)))
                Else
                    SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = 0
                End If
            End If

            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(16)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                ' When BalanceTotals is zero or negative the cell is not written and keeps
                ' whatever it held.
                If ReportBuilder.BalanceTotals(i) > 0 Then
                    SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(FormHelpers.FormatValue(ReportBuilder.ExtendedValues(i) / ReportBuilder.BalanceTotals(i), StringTable.GetString(1771292551)))
                End If
            End If

            ' ColumnMap(17) to ColumnMap(23) each receive one value rounded through a second
            ' shared format string. ApplyTotalsAndVerify later sums ColumnMap(18) to ColumnMap(23)
            ' into the totals row.
            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(17)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).Value = CDbl(FormHelpers.FormatValue(ReportBuilder.ValuesA(i), StringTable.GetString(1771292648)))
            End If

            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(18)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).value = CDbl(FormHelpers.FormatValue(ReportBuilder.ValuesB(i), StringTable.GetString(1771292648)))
            End If

            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(19)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).value = CDbl(FormHelpers.FormatValue(ReportBuilder.ValuesC(i), StringTable.GetString(1771292648)))
            End If

            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(20)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).value = CDbl(FormHelpers.FormatValue(ReportBuilder.ValuesD(i), StringTable.GetString(1771292648)))
            End If

            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(21)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).value = CDbl(FormHelpers.FormatValue(ReportBuilder.AverageValues(i), StringTable.GetString(1771292648)))
            End If

            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(22)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).value = CDbl(FormHelpers.FormatValue(ReportBuilder.GroupValues(i, 0), StringTable.GetString(1771292648)))
            End If

            ConfigFileLoader.CurrentColumn = ReportBuilder.ColumnMap(23)
            If ConfigFileLoader.CurrentColumn <> 0 Then
                SheetData.Workbook.ActiveSheet.Cells(ConfigFileLoader.CurrentRow, ConfigFileLoader.CurrentColumn).value = CDbl(FormHelpers.FormatValue(ReportBuilder.GroupTotals(i, 0), StringTable.GetString(1771292648)))
            End If

            ConfigFileLoader.CurrentRow = ConfigFileLoader.CurrentRow + 1
        Next 'I

        ' Warns once after all rows when the tested Scheme is in use and the item values sum to
        ' exactly 0, which includes the case of no items at all.
        If ReportBuilder.Scheme = StringTable.GetString(1771157603) And totalval = 0 Then
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771292656)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771290859), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Exit Sub

err_:
        ConfigFileLoader.ErrorFlag = 1

    End Sub

    ''' <summary>
    ''' Builds the totals row on the active sheet from the item rows written from row 7 down, then
    ''' checks the running value on the row just above it. The active cell's value selects a group,
    ''' and that group's item count decides how many rows are summed. The check result goes in
    ''' column 1 of the row below the totals.
    ''' </summary>
    Sub ApplyTotalsAndVerify()

        On Error GoTo err_
        Dim sn As Integer
        Dim i As Integer
        Dim totalDifference As Double
        Dim selectedGroup As Integer = 0
        Dim allowedDifference As Single
        sn = 0
        ' Val reads the leading number of the active cell's content and gives 0 for text or an
        ' empty cell. Option Strict Off lets the resulting Double be converted implicitly to
        ' Integer.
        selectedGroup = Val(SheetData.Workbook.ActiveSheet.Cells(SheetData.Workbook.ActiveCell.Row, SheetData.Workbook.ActiveCell.Column).value)

        If selectedGroup <> 0 Then
            ' Example: CurrentIndex 20 with no group gives row 27, just below item rows 7 to 26.
            ' With ItemGroups(selectedGroup) = 5 it gives 20 - 4 + 7 = 23. Every row read or written below
            ' depends on this.
            sn = ReportBuilder.CurrentIndex - (ReportBuilder.ItemGroups(selectedGroup) - 1) + 6 + 1
        Else
            sn = ReportBuilder.CurrentIndex + 6 + 1
        End If

        Dim lastUsedColumn As Integer
        lastUsedColumn = SheetData.Workbook.ActiveSheet.UsedRange.ColumnCount

        ' Zeroing row sn from column 6 up to the used range's column count means each total starts
        ' from 0, so running this again does not add onto an earlier total.
        For i = 6 To lastUsedColumn
            If SheetData.Workbook.ActiveSheet.Cells(sn, i).value <> 0 Then _
                SheetData.Workbook.ActiveSheet.Cells(sn, i).value = 0
        Next 'lastUsedColumn

        'Start at 7th row, sum item rows to last row
        For i = 7 To sn - 1

            ' Cell values are late bound, so the + here and the comparisons below work on whatever
            ' the cells hold. Only column 6 and the mapped columns 9, 11, 13 and 18 to 23 are
            ' summed. The ratio columns are recomputed from these sums afterwards instead of being
            ' summed.
            SheetData.Workbook.ActiveSheet.Cells(sn, 6).value = SheetData.Workbook.ActiveSheet.Cells(sn, 6).value + SheetData.Workbook.ActiveSheet.Cells(i, 6).value

            If ReportBuilder.ColumnMap(9) <> 0 Then _
                SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(9)).value = SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(9)).value + SheetData.Workbook.ActiveSheet.Cells(i, ReportBuilder.ColumnMap(9)).value

            If ReportBuilder.ColumnMap(11) <> 0 Then _
                SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(11)).value = SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(11)).value + SheetData.Workbook.ActiveSheet.Cells(i, ReportBuilder.ColumnMap(11)).value

            If ReportBuilder.ColumnMap(13) <> 0 Then _
                SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(13)).value = SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(13)).value + SheetData.Workbook.ActiveSheet.Cells(i, ReportBuilder.ColumnMap(13)).value

            If ReportBuilder.ColumnMap(18) <> 0 Then _
                SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(18)).value = SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(18)).value + SheetData.Workbook.ActiveSheet.Cells(i, ReportBuilder.ColumnMap(18)).value

            If ReportBuilder.ColumnMap(19) <> 0 Then _
                SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(19)).value = SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(19)).value + SheetData.Workbook.ActiveSheet.Cells(i, ReportBuilder.ColumnMap(19)).value

            If ReportBuilder.ColumnMap(20) <> 0 Then _
                SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(20)).value = SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(20)).value + SheetData.Workbook.ActiveSheet.Cells(i, ReportBuilder.ColumnMap(20)).value

            If ReportBuilder.ColumnMap(21) <> 0 Then _
                SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(21)).value = SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(21)).value + SheetData.Workbook.ActiveSheet.Cells(i, ReportBuilder.ColumnMap(21)).value

            If ReportBuilder.ColumnMap(22) <> 0 Then _
                SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(22)).value = SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(22)).value + SheetData.Workbook.ActiveSheet.Cells(i, ReportBuilder.ColumnMap(22)).value

            If ReportBuilder.ColumnMap(23) <> 0 Then
                SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(23)).value = SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(23)).value + SheetData.Workbook.ActiveSheet.Cells(i, ReportBuilder.ColumnMap(23)).value
            End If

        Next 'i

        'If cell value < 0.5, set its value to 0
        If Math.Abs(SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(9)).value) < 0.5 Then SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(9)).value = 0
        ' Totals smaller than 0.5 in size are snapped to 0 before they are tested as divisors. A
        ' leftover such as 0.3 therefore yields a ratio of 0 instead of a large quotient.
        If Math.Abs(SheetData.Workbook.ActiveSheet.Cells(sn, 6).value) < 0.5 Then SheetData.Workbook.ActiveSheet.Cells(sn, 6).value = 0

        If SheetData.Workbook.ActiveSheet.Cells(sn, 6).value > 0 Then
            ' For example, a ColumnMap(9) total of 500 and a column 6 total of 200 give 2.5,
            ' rounded with the same format string as the item rows' column 3.
            SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(8)).value = CDbl(Format(SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(9)).value / SheetData.Workbook.ActiveSheet.Cells(sn, 6).value, StringTable.GetString(1771091224)))
        Else
            SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(8)).value = 0
        End If

        ' Under Basis 1 the totals row's ColumnMap(10) becomes the summed ColumnMap(11) over the
        ' summed ColumnMap(9). This matches the item rows' AmountTotals/PrincipalTotals.
        If ReportBuilder.Basis = 1 Then
            If Math.Abs(SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(11)).value) < 0.5 Then SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(11)).value = 0
            If SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(9)).value > 0 Then
                SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(10)).value = SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(11)).value / SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(9)).value
            Else
                SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(10)).value = 0
            End If
        End If

        ' ColumnMap(12) is rebuilt only under the tested Scheme, by dividing the summed
        ' ColumnMap(13) by the ColumnMap(11) total for Basis 1 or by the ColumnMap(9) total
        ' otherwise. When the divisor is not positive, the cell keeps what the clearing step left.
        If ReportBuilder.Scheme = StringTable.GetString(1771157603) Then
            If ReportBuilder.Basis = 1 Then
                If SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(11)).value > 0 Then
                    SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(12)).value = SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(13)).value / SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(11)).value
                End If
            Else
                If SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(9)).value > 0 Then
                    SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(12)).value = SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(13)).value / SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(9)).value
                End If
            End If
        End If

        totalDifference = 0.0#
        allowedDifference = 0.0!

        ' The difference is the last item row's running value minus the totals row's ColumnMap(23)
        ' sum under the tested Scheme, or minus its ColumnMap(21) sum otherwise.
        If ReportBuilder.Scheme = StringTable.GetString(1771157603) Then
            totalDifference = SheetData.Workbook.ActiveSheet.Cells(sn - 1, ReportBuilder.ColumnMap(14)).Value - SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(23)).Value
        Else
            totalDifference = SheetData.Workbook.ActiveSheet.Cells(sn - 1, ReportBuilder.ColumnMap(14)).Value - SheetData.Workbook.ActiveSheet.Cells(sn, ReportBuilder.ColumnMap(21)).Value
        End If

        ' A Precision of -3 tightens the tolerance to 1.5, and any other Precision allows 5. For
        ' example, a difference of 3 is reported only when Precision is -3.
        If ReportBuilder.Precision = -3 Then
            allowedDifference = 1.5!
        Else
            allowedDifference = 5!
        End If

        ' A difference is reported only when it is beyond the tolerance and under 15,000,000,000
        ' in size; differences at or above that size are not reported.
        If Math.Abs(totalDifference) > allowedDifference And Math.Abs(totalDifference) < 15000000000.0# Then
            ' The sign of the difference picks the message prefix. The inner test compares the
            ' used range's row count plus 1 with the row index of the sheet's last cell. When they
            ' match and more than one row is used, the amount is shown alone; otherwise the
            ' separator and ActiveIndex are appended.
            If totalDifference > 0 Then
                If SheetData.Workbook.ActiveSheet.UsedRange.RowCount + 1 = SheetData.Workbook.ActiveSheet.Cells.SpecialCells(SpreadsheetGear.SpecialCellType.LastCell).RowIndex And SheetData.Workbook.ActiveSheet.UsedRange.RowCount > 1 Then
                    SheetData.Workbook.ActiveSheet.Cells(sn + 1, 1).Value = StringTable.GetString(1771290828) + FormHelpers.FormatValue(Math.Abs(totalDifference), StringTable.GetString(1771290722))
                    MessageBox.Show(SheetData.Workbook.ActiveSheet.Cells(sn + 1, 1).Text, "", MessageBoxButtons.OK)
                Else
                    SheetData.Workbook.ActiveSheet.Cells(sn + 1, 1).Value = StringTable.GetString(1771290739) + FormHelpers.FormatValue(Math.Abs(totalDifference), StringTable.GetString(1771290722)) & StringTable.GetString(1771291008) & ReportBuilder.ActiveIndex
                    MessageBox.Show(SheetData.Workbook.ActiveSheet.Cells(sn + 1, 1).Text, "", MessageBoxButtons.OK)
                End If
            Else
                If SheetData.Workbook.ActiveSheet.UsedRange.RowCount + 1 = SheetData.Workbook.ActiveSheet.Cells.SpecialCells(SpreadsheetGear.SpecialCellType.LastCell).RowIndex And SheetData.Workbook.ActiveSheet.UsedRange.RowCount > 1 Then
                    SheetData.Workbook.ActiveSheet.Cells(sn + 1, 1).Value = StringTable.GetString(1771291112) + FormHelpers.FormatValue(Math.Abs(totalDifference), StringTable.GetString(1771290722))
                    MessageBox.Show(SheetData.Workbook.ActiveSheet.Cells(sn + 1, 1).Text, "", MessageBoxButtons.OK)
                Else
                    SheetData.Workbook.ActiveSheet.Cells(sn + 1, 1).Value = StringTable.GetString(1771290892) + FormHelpers.FormatValue(Math.Abs(totalDifference), StringTable.GetString(1771290722)) & StringTable.GetString(1771291008) & ReportBuilder.ActiveIndex
                    MessageBox.Show(SheetData.Workbook.ActiveSheet.Cells(sn + 1, 1).Text, "", MessageBoxButtons.OK)
                End If
            End If
            ' The message row is unhidden and aligned. The jump to pxl then skips unhiding the
            ' totals row and clearing the message.
            SheetData.Workbook.ActiveSheet.Rows(sn + 1).Hidden = False
            SheetData.Workbook.ActiveSheet.Cells(sn + 1, 1, sn + 1, 1).HorizontalAlignment = 1
            SheetData.Workbook.ActiveSheet.Cells(sn + 1, 1, sn + 1, 1).VerticalAlignment = 2
            GoTo pxl
        End If

        ' With no reportable difference, the totals row is shown and any message left in the row
        ' below from an earlier run is cleared.
        SheetData.Workbook.ActiveSheet.Rows(sn).Hidden = False
        If Len(SheetData.Workbook.ActiveSheet.Cells(sn + 1, 1).Text) > 0 Then SheetData.Workbook.ActiveSheet.Cells(sn + 1, 1).Clear()

pxl:

        Exit Sub

err_:
        ' As in FillReportRows, an error leaves the sheet partly updated, and ErrorFlag is the
        ' only sign of the failure to callers.
        ConfigFileLoader.ErrorFlag = 1

    End Sub

End Class
