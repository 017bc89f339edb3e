' Fills the shared HeaderCells grid with a tabular report, writing cell text by row and by
' numbered column 1 to 11. The work runs in a fixed order. Up to three passes adjust ActiveFlags
' from NumberGrid1 amounts. Header rows 1 to 3 are then set and BuildHeaderSection is called. Each
' enabled item with a nonzero weight gets a title row, one row per column assigned to it, an
' optional NumberList10 row, a subtotal row and an index row, followed by a footer of totals and
' notes switched on by flags gathered during the item loop. The routine also rewrites shared state
' such as ActiveFlags, ItemKeys, Options(15), ConfigValues(5) to (7) and cgg, and closes the file
' numbered FileHandle; any runtime error ends it early with ConfigFileLoader.ErrorFlag2 set to 1.
Partial Module ReportBuilder
    Public Sub BuildReport3()
        ' Quotient of the current over the previous RatioMatrix entry for a column; it is set only
        ' where the previous entry is positive and feeds column 11.
        Dim ratio As Double
        Dim nextLevelText As String = String.Empty
        Dim levelText As String = String.Empty
        Dim levelNumber As Integer = 0
        Dim periodText As String = String.Empty
        Dim basisText As String = String.Empty
        Dim methodText As String = String.Empty
        Dim hasExclusions As Integer = 0
        Dim noteLine2 As String = String.Empty
        Dim noteLine1 As String = String.Empty
        Dim secondSuffix As String = String.Empty
        Dim firstSuffix As String = String.Empty
        Dim periodSuffix As String = String.Empty
        ' Rescaled index written to column 10 of the row beneath each subtotal.
        Dim indexValue As Single = 0
        Dim skipIndex As Integer = 0
        ' Running sums of columns 11 and 7 over one item's rows, set back to 0 after each subtotal
        ' row.
        Dim sumColumn11 As Double = 0
        Dim sumColumn7 As Double = 0
        ' Share shown in column 6 of the subtotal row and of the Figure6 line.
        Dim percentTotal As Double = 0
        ' Raised by any column whose LevelMatrix(5, col) is 1 and never cleared during the call;
        ' it adds the level note to the footer.
        Dim flagLevelNote As Integer = 0
        Dim hasLevel As Integer = 0
        Dim hasChild As Integer = 0
        ' Raised by any row tagged for a -1 CodeTable entry, on itself or an ancestor key; it adds
        ' one footer note.
        Dim flagNegative As Integer = 0
        Dim hasNonZeroChild As Integer = 0
        ' Raised by the CodeTable 2 and 1 tags in the near-zero branch; each adds one footer note.
        Dim flagTwo As Integer = 0
        Dim flagOne As Integer = 0
        Dim warningText As String = String.Empty
        ' excludedNameCount, includedCount and categoryExcludedCount add up across every item and
        ' column of the call, and each nonzero one adds a footer note.
        Dim categoryExcludedCount As Integer = 0
        Dim categoryCount As Integer = 0
        Dim inCategory As Integer = 0
        Dim includedCount As Integer = 0
        Dim isIncluded As Integer = 0
        Dim excludedNameCount As Integer = 0
        Dim isExcluded As Integer = 0
        Dim hasLinked As Integer = 0
        Dim itemLabel As String = String.Empty
        Dim ratioValue As Single = 0
        ' Row of the first line after the item's title; the subtotal sums columns 7 and 11 from
        ' here up to the row before it.
        Dim firstRow As Integer = 0
        ' Denominator for column-6 percentages: Figure5 when Flags(2) is 0, else the item's own
        ' weight.
        Dim baseTotal As Double = 0
        ' Set when a column of the current item has a cel entry and a label containing the table
        ' text; reset per item and used on the NumberList10 row.
        Dim hasMarked As Integer = 0
        ' Amount accumulated for the current item's subtotal from its detail rows and its
        ' NumberList10 row.
        Dim groupTotal As Double = 0
        Dim skipItem As Integer = 0
        ' Each new row is taken by advancing this counter first, so after a write it points at the
        ' row just filled.
        Dim rowIndex As Integer = 0
        Dim maxLabelLength As Integer = 0
        Dim j As Integer = 0
        Dim excludeName As String = String.Empty
        Dim col As Integer = 0
        ' Any runtime error, such as CDbl on text that is not a number, jumps to L0; rows already
        ' written stay in HeaderCells.
        On Error GoTo L0
        ' With AlternateFormat set, matching columns get their flag rebuilt from the amount before
        ' the passes below, which only reconsider flags that are already on.
        If AlternateFormat <> 0 Then
            ' The loop counter is the shared ConfigFileLoader.Index, so after each of these loops
            ' it holds one past ItemTotal rather than an item number.
            For ConfigFileLoader.Index = 1 To ItemTotal
                For col = FirstItem To LastItem
                    ' Only columns whose key equals the table key, or starts with the
                    ' two-character table prefix, get their active flag recomputed from NumberGrid1.
                    If GridCounts(ConfigFileLoader.Index, col) > 0 AndAlso (ItemKeys(col) = StringTable.drh(1771150058) Or Left(ItemKeys(col), 2) = StringTable.drh(1771147007)) Then
                        ' 1.0E-05 serves as the zero tolerance throughout: amounts at or below it
                        ' in magnitude count as zero.
                        If Math.Abs(NumberGrid1(ConfigFileLoader.Index, col)) > 1.0E-05 Then
                            ActiveFlags(ConfigFileLoader.Index, col) = 1
                        Else
                            ActiveFlags(ConfigFileLoader.Index, col) = 0
                        End If
                    End If
                Next col
            Next
        End If

        For ConfigFileLoader.Index = 1 To ItemTotal
            ' A group with no GroupCounts entry under these flags keeps only columns whose NumberGrid1 is
            ' away from zero (above 1.0E-05).
            If HasGroups And GroupCounts(ConfigFileLoader.Index) = 0 And Flags(19) = 0 And Flags(18) > 0 Then
                ' Only flags already on are reconsidered: each is cleared and switched back on
                ' only for a nonzero amount, so this pass turns columns off, apart from the
                ' earlier column restored through ExcludeNames.
                For col = FirstItem To LastItem
                    If GridCounts(ConfigFileLoader.Index, col) > 0 And ActiveFlags(ConfigFileLoader.Index, col) > 0 Then
                        ActiveFlags(ConfigFileLoader.Index, col) = 0
                        If Math.Abs(NumberGrid1(ConfigFileLoader.Index, col)) > 1.0E-05 Then
                            ActiveFlags(ConfigFileLoader.Index, col) = 1
                            ' A kept column with an ExcludeNames entry also switches on the
                            ' nearest earlier column whose key equals that name, so the named
                            ' column is shown even when its own amount is zero.
                            If Len(ExcludeNames(col)) <> 0 Then
                                excludeName = ExcludeNames(col)
                                ' The backward scan starts at the column just before col and stops
                                ' at the first key match.
                                For j = col - 1 To FirstItem Step -1
                                    If j >= FirstItem AndAlso GridCounts(ConfigFileLoader.Index, col) > 0 Then
                                        If excludeName = ItemKeys(j) Then
                                            ActiveFlags(ConfigFileLoader.Index, j) = 1
                                            Exit For
                                        End If
                                    Else
                                        Exit For
                                    End If
                                Next j
                            End If
                        End If
                    End If
                Next col
            End If
        Next
        ' Same keep-only-nonzero rule as above, applied to every item when extended mode has no
        ' group-0 count and cev is set, but without the ExcludeNames follow-up.
        If IsExtended And GroupCounts(0) = 0 And Flags(19) = 0 And cev Then
            For ConfigFileLoader.Index = 1 To ItemTotal
                For col = FirstItem To LastItem
                    If GridCounts(ConfigFileLoader.Index, col) > 0 And ActiveFlags(ConfigFileLoader.Index, col) > 0 Then
                        ActiveFlags(ConfigFileLoader.Index, col) = 0
                        If Math.Abs(NumberGrid1(ConfigFileLoader.Index, col)) > 1.0E-05 Then
                            ActiveFlags(ConfigFileLoader.Index, col) = 1
                        End If
                    End If
                Next col
            Next
        End If

        ' Width limit for column-1 labels: 50 characters with groups, 34 without.
        If HasGroups = 1 Then
            maxLabelLength = 50
        Else
            maxLabelLength = 34
        End If
        ' Header rows 1 to 3 are filled before BuildHeaderSection runs; detail rows start at row
        ' 8.
        HeaderCells(1, 1) = ReportName
        ' The date shown is Now shifted by DayOffset units of the interval named by the table
        ' string, turned into text by Convert.ToString under current-culture rules.
        HeaderCells(1, 5) = Convert.ToString(DateAdd(StringTable.drh(1771143652), DayOffset, Now))
        If Precision = -3 And Flags(14) = 0 Then
            HeaderCells(3, 6) = StringTable.drh(1771143676)
        End If
        HeaderCells(2, 1) = StringTable.drh(1771150052)
        If Len(cep) = 0 And ParseNumber(cep) <= 0 Then cep = BaseName
        HeaderCells(3, 1) = StringTable.drh(1771143520) & BaseName
        BuildHeaderSection()

        ' Starts at 7 so that the first advance lands on row 8, leaving rows 1 to 7 for the
        ' header.
        rowIndex = 7
        ' Main pass: one section per item, built only for items that are enabled and have a
        ' nonzero weight.
        For ConfigFileLoader.Index = 1 To ItemTotal
            If ItemEnabled(ConfigFileLoader.Index) = 0 Then
                skipItem = 1
            Else
                skipItem = 0
            End If
            ' A zero weight skips the item even when it is enabled, so every subtotal row below
            ' belongs to an item with a nonzero weight.
            If ItemWeights(ConfigFileLoader.Index) = 0 Then skipItem = 1
            If skipItem <> 1 Then
                groupTotal = 0
                hasMarked = 0
                ' Percentages in column 6 use Figure5 when Flags(2) is 0 and the item weight
                ' otherwise. For example, NumberGrid2 30 gives 2.5 against a Figure5 of 1200 and
                ' 50 against a weight of 60.
                If Flags(2) = 0 Then
                    baseTotal = Figure5
                Else
                    baseTotal = ItemWeights(ConfigFileLoader.Index)
                End If

                rowIndex = rowIndex + 1
                ' Title row for the item; its detail rows follow directly beneath it.
                HeaderCells(rowIndex, 1) = StringTable.drh(1771149860) & ConfigFileLoader.Index & StringTable.drh(1771173413) & ItemNames(ConfigFileLoader.Index)
                firstRow = rowIndex + 1
                For col = FirstItem To LastItem
                    ' Lets the window process pending messages on each column, so the interface
                    ' keeps responding during long reports.
                    System.Windows.Forms.Application.DoEvents()
                    ratioValue = 0
                    ' A column appears only under the item whose number equals its GridCounts
                    ' entry, and only with a nonblank key and a nonzero active flag; ratioValue
                    ' was reset just above, so rows that never compute it show 0.
                    If GridCounts(ConfigFileLoader.Index, col) = ConfigFileLoader.Index And Len(Trim(ItemKeys(col))) > 0 And ActiveFlags(ConfigFileLoader.Index, col) Then
                        rowIndex = rowIndex + 1
                        itemLabel = ItemLabels(col)

                        ' Labels longer than the limit are cut, and a label containing the marker
                        ' text is cut one character shorter and gets the marker re-appended at the
                        ' end. For example, a 40-character label without the marker keeps its
                        ' first 34 characters when there are no groups.
                        If Len(itemLabel) > maxLabelLength Then
                            If InStr(1, itemLabel, StringTable.drh(1771160615)) > 0 Then
                                itemLabel = (Left(itemLabel, maxLabelLength - 1) & StringTable.drh(1771160615))
                            Else
                                itemLabel = Left(itemLabel, maxLabelLength)
                            End If
                            HeaderCells(rowIndex, 1) = itemLabel
                        Else
                            HeaderCells(rowIndex, 1) = ItemLabels(col)
                        End If

                        ' When cho and chp are positive, the key is rewritten in ItemKeys itself
                        ' through the chn-to-chm pairs. The scan does not stop at a match, so a
                        ' key can be remapped twice when one pair's target is a later pair's
                        ' source.
                        If cho > 0 And chp > 0 Then
                            For j = 1 To UBound(chm)
                                If ItemKeys(col) = chn(j) Then
                                    ItemKeys(col) = chm(j)
                                End If
                            Next j
                        End If

                        ' Linked columns get a suffix in column 2, and hasLinked adds the
                        ' linked-item note to the footer; the suffix is tested again when column 8
                        ' is filled for negative-sign rows.
                        If LinkedMatrix(ConfigFileLoader.Index, col) <> 0 Then
                            HeaderCells(rowIndex, 2) = ItemKeys(col) & StringTable.drh(1771149833)
                            hasLinked = 1
                        Else
                            HeaderCells(rowIndex, 2) = ItemKeys(col)
                        End If

                        ' Each lookup resets its flag on every iteration and stops at the first
                        ' match, so after the loop the flag tells whether this key matched.
                        If FilterCount > 0 Then
                            For j = 1 To UBound(FilteredNames)
                                isExcluded = 0
                                If FilteredNames(j) = ItemKeys(col) And FilterModes(j) = 0 Then
                                    isExcluded = 1
                                    excludedNameCount = excludedNameCount + 1
                                    Exit For
                                End If
                            Next j

                            For j = 1 To UBound(FilteredNames)
                                isIncluded = 0
                                If IncludeNames(j) = ItemKeys(col) And FilterModes(j) > 0 Then
                                    isIncluded = 1
                                    includedCount = includedCount + 1
                                    Exit For
                                End If
                            Next j

                            For j = 1 To UBound(CategoryNames)
                                inCategory = 0
                                If CategoryNames(j) = ItemKeys(col) Then
                                    inCategory = 1
                                    categoryCount = categoryCount + 1
                                    Exit For
                                End If
                            Next j

                            ' Keys found in CategoryNames only show the exclusion suffix and count
                            ' toward categoryExcludedCount. Other keys show the exclusion suffix,
                            ' then the inclusion suffix, which overwrites it when both matched.
                            If inCategory <> 0 Then
                                If isExcluded > 0 Then
                                    HeaderCells(rowIndex, 2) = ItemKeys(col) & StringTable.drh(1771146991)
                                    categoryExcludedCount = categoryExcludedCount + 1
                                End If
                            Else
                                If isExcluded > 0 Then
                                    HeaderCells(rowIndex, 2) = ItemKeys(col) & StringTable.drh(1771172251)
                                End If
                                If isIncluded > 0 Then HeaderCells(rowIndex, 2) = ItemKeys(col) & StringTable.drh(1771147204)
                            End If
                        End If

                        warningText = String.Empty
                        ' Near-empty column: no box or sign entry, an amount within the tolerance,
                        ' no label and a NumberGrid2 of zero. Only such rows get the column-3
                        ' notes below.
                        If box(ConfigFileLoader.Index, col) = 0 And SignMatrix(ConfigFileLoader.Index, col) = 0 And Math.Abs(NumberGrid1(ConfigFileLoader.Index, col)) <= 1.0E-05 And Len(LabelMatrix(ConfigFileLoader.Index, col)) = 0 And NumberGrid2(ConfigFileLoader.Index, col) = 0 Then
                            If bpj(col) <> 0 And GroupCounts(GridCounts(ConfigFileLoader.Index, col)) > 0 Then
                                ' An amount exactly equal to 1.0E-05 still passes the tolerance
                                ' test above, so it is singled out here; CodeTable 1 and 2 append
                                ' suffixes and raise flagOne or flagTwo for the footer.
                                If NumberGrid1(ConfigFileLoader.Index, col) = 1.0E-05 Then
                                    HeaderCells(rowIndex, 3) = StringTable.drh(1771149825)
                                    If CodeTable(ConfigFileLoader.Index, col) = 1 Then
                                        HeaderCells(rowIndex, 3) = HeaderCells(rowIndex, 3) & StringTable.drh(1771147204)
                                        flagOne = 1
                                    End If
                                    If CodeTable(ConfigFileLoader.Index, col) = 2 Then
                                        HeaderCells(rowIndex, 3) = HeaderCells(rowIndex, 3) & StringTable.drh(1771149920)
                                        flagTwo = 1
                                    End If
                                Else
                                    hasNonZeroChild = 0
                                    ' Following columns whose key contains this key count as its
                                    ' children, and the scan stops at the first column that does
                                    ' not, so only a contiguous run is checked. The note is
                                    ' written when no child has a nonzero amount.
                                    For j = col + 1 To LastItem
                                        If InStr(1, ItemKeys(j), ItemKeys(col)) > 0 Then
                                            If Math.Abs(NumberGrid1(ConfigFileLoader.Index, j)) > 1.0E-05 Then
                                                hasNonZeroChild = 1
                                                Exit For
                                            End If
                                        Else
                                            Exit For
                                        End If
                                    Next j
                                    If hasNonZeroChild = 0 Then
                                        HeaderCells(rowIndex, 3) = StringTable.drh(1771149944)
                                    End If

                                    ' A -1 code on the column itself, or on the nearest earlier
                                    ' column whose key appears inside this one, appends the
                                    ' negative suffix and raises flagNegative.
                                    If CodeTable(ConfigFileLoader.Index, col) = -1 Then
                                        HeaderCells(rowIndex, 3) = HeaderCells(rowIndex, 3) & StringTable.drh(1771149919)
                                        flagNegative = 1
                                    Else
                                        For j = col - 1 To FirstItem Step -1
                                            If InStr(1, ItemKeys(col), ItemKeys(j)) And Len(Trim(ItemKeys(j))) > 0 Then
                                                If CodeTable(ConfigFileLoader.Index, j) = -1 Then
                                                    HeaderCells(rowIndex, 3) = HeaderCells(rowIndex, 3) & StringTable.drh(1771149919)
                                                    flagNegative = 1
                                                    Exit For
                                                End If
                                            End If
                                        Next j
                                    End If
                                End If
                            Else
                                ' Other near-empty rows with bpj zero and an amount of exactly
                                ' zero are checked by level. Children are the following columns up
                                ' to one with a nonblank key and a bpd no greater than this
                                ' column's. For example, with bpd 2 here and 3, 3, 2 after it,
                                ' only the two level-3 columns are checked for an active flag.
                                If bpj(col) = 0 And NumberGrid1(ConfigFileLoader.Index, col) = 0 Then
                                    hasChild = 0
                                    For j = col + 1 To LastItem
                                        If (bpd(j) <= bpd(col) And ItemKeys(j) <> "") Then
                                            Exit For
                                        Else
                                            If ActiveFlags(ConfigFileLoader.Index, j) <> 0 Then
                                                hasChild = 1
                                            End If
                                        End If
                                    Next j
                                    ' With no active child the row gets the note, plus the
                                    ' negative suffix under the same own-or-ancestor -1 rule as
                                    ' above.
                                    If hasChild = 0 Then
                                        HeaderCells(rowIndex, 3) = StringTable.drh(1771149944)
                                        If CodeTable(ConfigFileLoader.Index, col) = -1 Then
                                            HeaderCells(rowIndex, 3) = HeaderCells(rowIndex, 3) & StringTable.drh(1771149919)
                                            flagNegative = 1
                                        Else
                                            For j = col - 1 To FirstItem Step -1
                                                If InStr(1, ItemKeys(col), ItemKeys(j)) > 0 Then
                                                    If CodeTable(ConfigFileLoader.Index, j) = -1 Then
                                                        HeaderCells(rowIndex, 3) = HeaderCells(rowIndex, 3) & StringTable.drh(1771149919)
                                                        flagNegative = 1
                                                        Exit For
                                                    End If
                                                End If
                                            Next j
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        ' Rows with a sign entry take one of two layouts by sign; when NumberGrid5
                        ' and NumberGrid2 are both nonzero, the row is filled only inside the
                        ' ratio range checked below.
                        If SignMatrix(ConfigFileLoader.Index, col) <> 0 Then
                            If NumberGrid5(ConfigFileLoader.Index, col) <> 0 And NumberGrid2(ConfigFileLoader.Index, col) <> 0 Then
                                ' The row is filled only when NumberGrid2/NumberGrid5 lies between 0.01 and 100.
                                ' For example, 50/1000 = 0.05 passes and 5/1000 = 0.005 does not.
                                If NumberGrid5(ConfigFileLoader.Index, col) = 0 OrElse Not (Math.Abs(NumberGrid2(ConfigFileLoader.Index, col) / NumberGrid5(ConfigFileLoader.Index, col)) > 100.0# Or Math.Abs(NumberGrid2(ConfigFileLoader.Index, col) / NumberGrid5(ConfigFileLoader.Index, col)) < 0.01) Then
                                    ' Negative sign: column 4 shows the current over the previous
                                    ' RatioMatrix entry, rounded to 6 decimals, so 125 over 100
                                    ' gives 1.25; it stays 0 when the previous entry is not
                                    ' positive.
                                    If SignMatrix(ConfigFileLoader.Index, col) < 0 Then
                                        If RatioMatrix(CurrentColumn - 1, col) > 0 Then
                                            ratioValue = CSng(FormatNumber(CDbl(Convert.ToString(RatioMatrix(CurrentColumn, col))) / CDbl(Convert.ToString(RatioMatrix(CurrentColumn - 1, col))), 6))
                                        End If
                                        HeaderCells(rowIndex, 4) = Convert.ToString(ratioValue)
                                        ' For a linked row, column 8 receives the key unless it
                                        ' already holds text.
                                        If InStr(1, HeaderCells(rowIndex, 2), StringTable.drh(1771149833)) And HeaderCells(rowIndex, 8) = "" Then
                                            HeaderCells(rowIndex, 8) = ItemKeys(col)
                                        End If
                                    Else
                                        ' Positive sign: column 3 shows NumberGrid3 with a suffix,
                                        ' or fixed text when bpm is set and Val reads the key's
                                        ' first two characters as 16 to 39, as for a key starting
                                        ' with 25.
                                        If GroupCounts(GridCounts(ConfigFileLoader.Index, col)) > 0 Then
                                            If bpm And Val(Left(ItemKeys(col), 2)) > 15 And Val(Left(ItemKeys(col), 2)) < 40 Then
                                                HeaderCells(rowIndex, 3) = StringTable.drh(1771149911)
                                            Else
                                                HeaderCells(rowIndex, 3) = FormHelpers.FormatValue(NumberGrid3(ConfigFileLoader.Index, col), StringTable.drh(1771150243)) & StringTable.drh(1771150270)
                                            End If
                                        End If
                                        ' ratioValue becomes bpo over NumberGrid3, rounded to 6
                                        ' decimals; when NumberGrid3 is zero or less it stays 0.
                                        If NumberGrid3(ConfigFileLoader.Index, col) > 0 Then ratioValue = CSng(FormatNumber(CDbl(Convert.ToString(bpo(ConfigFileLoader.Index, col))) / CDbl(Convert.ToString(NumberGrid3(ConfigFileLoader.Index, col))), 6))
                                    End If
                                    ' Column 5 shows the amount only when it is nonzero and the
                                    ' column is not linked; a linked column gets its amount on the
                                    ' second row below.
                                    If Math.Abs(NumberGrid1(ConfigFileLoader.Index, col)) > 1.0E-05 And LinkTable(ConfigFileLoader.Index, col) = 0 Then HeaderCells(rowIndex, 5) = Convert.ToString(NumberGrid1(ConfigFileLoader.Index, col))
                                    ' Column 6 is NumberGrid2 as a share of baseTotal, so 30 of
                                    ' 1200 gives 2.5; column 7 and the subtotal also use
                                    ' NumberGrid2.
                                    HeaderCells(rowIndex, 6) = FormHelpers.FormatValue(NumberGrid2(ConfigFileLoader.Index, col) / baseTotal * 100, StringTable.drh(1771150223)) & StringTable.drh(1771150234)
                                    ' A positive linked column under 10 percent of baseTotal, such
                                    ' as 100 of 1200, sets Options(15) for the footer note and
                                    ' appends a suffix to ItemKeys itself, so later reads of the
                                    ' key see it.
                                    If SignMatrix(ConfigFileLoader.Index, col) > 0 And LinkTable(ConfigFileLoader.Index, col) > 0 AndAlso NumberGrid2(ConfigFileLoader.Index, col) / baseTotal < 0.1 Then
                                        Options(15) = 1
                                        ItemKeys(col) = ItemKeys(col) & StringTable.drh(1771150226)
                                    End If
                                    HeaderCells(rowIndex, 7) = Convert.ToString(NumberGrid2(ConfigFileLoader.Index, col))
                                    groupTotal = groupTotal + NumberGrid2(ConfigFileLoader.Index, col)
                                    If cel(ConfigFileLoader.Index, col) <> 0 Then HeaderCells(rowIndex, 8) = StringTable.drh(1771172251)
                                    ' Column 9 depends on column 3 already being written for this
                                    ' row, so this step must follow the column-3 step.
                                    If ParseNumber(HeaderCells(rowIndex, 3)) > 0 Then HeaderCells(rowIndex, 9) = FormHelpers.FormatValue(bpo(ConfigFileLoader.Index, col), StringTable.drh(1771150314))
                                    HeaderCells(rowIndex, 10) = Convert.ToString(ratioValue)
                                    HeaderCells(rowIndex, 11) = Convert.ToString(NumberGrid5(ConfigFileLoader.Index, col))
                                End If
                            End If
                            ' A linked column with GroupCounts(0) > 0 gets a second row that
                            ' copies the label and carries the NumberGrid1 amount. That amount is added to
                            ' groupTotal on top of the NumberGrid2 amount already added.
                            If LinkTable(ConfigFileLoader.Index, col) And GroupCounts(0) > 0 Then
                                rowIndex = rowIndex + 1
                                HeaderCells(rowIndex, 1) = HeaderCells(rowIndex - 1, 1)
                                ' The second row copies the label, extends column 2 with its own
                                ' suffix, and carries the NumberGrid1 amount with its own ratio.
                                HeaderCells(rowIndex, 2) = HeaderCells(rowIndex - 1, 2) & StringTable.drh(1771150331)
                                ' The small-share mark here goes on the first row's column 2, not
                                ' on ItemKeys.
                                If SignMatrix(ConfigFileLoader.Index, col) > 0 And LinkTable(ConfigFileLoader.Index, col) > 0 AndAlso NumberGrid2(ConfigFileLoader.Index, col) / baseTotal < 0.1 Then
                                    Options(15) = 1
                                    HeaderCells(rowIndex - 1, 2) = HeaderCells(rowIndex - 1, 2) & StringTable.drh(1771150226)
                                End If
                                ' Unlike the first row, the ratio is set back to 0 when the
                                ' previous RatioMatrix entry is not positive.
                                If RatioMatrix(CurrentColumn - 1, col) > 0 Then ratioValue = CSng(FormatNumber(CDbl(Convert.ToString(RatioMatrix(CurrentColumn, col))) / CDbl(Convert.ToString(RatioMatrix(CurrentColumn - 1, col))), 6)) Else ratioValue = 0
                                HeaderCells(rowIndex, 4) = Convert.ToString(ratioValue)
                                HeaderCells(rowIndex, 10) = Convert.ToString(ratioValue)
                                HeaderCells(rowIndex, 5) = Convert.ToString(NumberGrid1(ConfigFileLoader.Index, col))
                                groupTotal = groupTotal + NumberGrid1(ConfigFileLoader.Index, col)
                                HeaderCells(rowIndex, 6) = FormHelpers.FormatValue(NumberGrid1(ConfigFileLoader.Index, col) / baseTotal * 100, StringTable.drh(1771150223)) & StringTable.drh(1771150234)
                                HeaderCells(rowIndex, 7) = Convert.ToString(NumberGrid1(ConfigFileLoader.Index, col))
                                HeaderCells(rowIndex, 8) = LabelMatrix(ConfigFileLoader.Index, col)
                                If Flags(17) <> 0 Then
                                    ' With Flags(17) set the amount is divided by the ratio,
                                    ' otherwise multiplied. For example, NumberGrid1 200 with ratio 1.25
                                    ' gives 160 or 250.
                                    HeaderCells(rowIndex, 11) = Convert.ToString(NumberGrid1(ConfigFileLoader.Index, col) / CDbl(Convert.ToString(RatioMatrix(CurrentColumn, col) / CDbl(Convert.ToString(RatioMatrix(CurrentColumn - 1, col))))))
                                Else
                                    HeaderCells(rowIndex, 11) = Convert.ToString(CDbl(Convert.ToString(RatioMatrix(CurrentColumn, col))) / CDbl(Convert.ToString(RatioMatrix(CurrentColumn - 1, col))) * NumberGrid1(ConfigFileLoader.Index, col))
                                End If
                            End If
                        Else
                            ' Boxed column: columns 5 and 6 show NumberGrid1 while the subtotal
                            ' adds NumberGrid2; column 6 is skipped when baseTotal is 0.
                            If box(ConfigFileLoader.Index, col) <> 0 Then
                                If RatioMatrix(CurrentColumn - 1, col) > 0 Then
                                    ratioValue = CSng(FormatNumber(CDbl(Convert.ToString(RatioMatrix(CurrentColumn, col))) / CDbl(Convert.ToString(RatioMatrix(CurrentColumn - 1, col))), 6))
                                End If
                                HeaderCells(rowIndex, 5) = Convert.ToString(NumberGrid1(ConfigFileLoader.Index, col))
                                groupTotal = groupTotal + NumberGrid2(ConfigFileLoader.Index, col)
                                If baseTotal <> 0 Then
                                    HeaderCells(rowIndex, 6) = FormHelpers.FormatValue(NumberGrid1(ConfigFileLoader.Index, col) / baseTotal * 100, StringTable.drh(1771150223)) & StringTable.drh(1771150234)
                                End If
                                hasLevel = 0
                                ' With units set and Flags(18) off, a positive LevelMatrix(1, col)
                                ' puts fixed text in column 7 and skips the normal fill below, so
                                ' columns 4, 10 and 11 are not written for this row.
                                If Len(Trim(ItemUnits(col))) And Flags(18) = 0 Then
                                    If LevelMatrix(1, col) > 0 Then
                                        HeaderCells(rowIndex, 7) = StringTable.drh(1771150323)
                                        hasLevel = 1
                                    Else
                                        If Len(HeaderCells(rowIndex, 4)) <> 0 Then HeaderCells(rowIndex, 8) = StringTable.drh(1771146808)
                                    End If
                                End If
                                ' Normal fill: the ratio goes in columns 4 and 10, the amount in
                                ' 7, and the label in 8, with a suffix when Flags(18) is on and
                                ' the column has an ExcludeNames entry.
                                If hasLevel = 0 Then
                                    HeaderCells(rowIndex, 4) = Convert.ToString(ratioValue)
                                    HeaderCells(rowIndex, 7) = Convert.ToString(NumberGrid1(ConfigFileLoader.Index, col))
                                    HeaderCells(rowIndex, 8) = LabelMatrix(ConfigFileLoader.Index, col)
                                    If Flags(18) <> 0 AndAlso Len(ExcludeNames(col)) > 0 AndAlso Len(HeaderCells(rowIndex, 4)) <> 0 Then HeaderCells(rowIndex, 8) = LabelMatrix(ConfigFileLoader.Index, col) & StringTable.drh(1771150138)
                                    If RatioMatrix(CurrentColumn - 1, col) > 0 Then HeaderCells(rowIndex, 10) = FormatNumber(CDbl(Convert.ToString(RatioMatrix(CurrentColumn, col))) / CDbl(Convert.ToString(RatioMatrix(CurrentColumn - 1, col))), 6)
                                    ' Column 11 follows the same divide-or-multiply rule as the
                                    ' linked second row, and is written only when the previous
                                    ' RatioMatrix entry is positive.
                                    If Flags(17) <> 0 Then
                                        If RatioMatrix(CurrentColumn - 1, col) > 0 Then
                                            If RatioMatrix(CurrentColumn - 1, col) > 0 Then
                                                ratio = CDbl(Convert.ToString(RatioMatrix(CurrentColumn, col))) / CDbl(Convert.ToString(RatioMatrix(CurrentColumn - 1, col)))
                                            End If
                                            HeaderCells(rowIndex, 11) = Convert.ToString(NumberGrid1(ConfigFileLoader.Index, col) / ratio)
                                        End If
                                        If NumberGrid1(ConfigFileLoader.Index, col) < 1 AndAlso RatioMatrix(CurrentColumn - 1, col) > 0 Then
                                            If RatioMatrix(CurrentColumn - 1, col) > 0 Then
                                                ratio = CDbl(Convert.ToString(RatioMatrix(CurrentColumn, col))) / CDbl(Convert.ToString(RatioMatrix(CurrentColumn - 1, col)))
                                            End If
                                            HeaderCells(rowIndex, 11) = Convert.ToString(NumberGrid1(ConfigFileLoader.Index, col) / ratio)
                                        End If
                                    Else
                                        If RatioMatrix(CurrentColumn - 1, col) > 0 Then
                                            If RatioMatrix(CurrentColumn - 1, col) > 0 Then
                                                ratio = CDbl(Convert.ToString(RatioMatrix(CurrentColumn, col))) / CDbl(Convert.ToString(RatioMatrix(CurrentColumn - 1, col)))
                                            End If
                                            HeaderCells(rowIndex, 11) = Convert.ToString(ratio * NumberGrid1(ConfigFileLoader.Index, col))
                                        End If
                                    End If
                                End If
                            Else
                                ' Plain column: a label without the marker text brings the value
                                ' into column 3 (or fixed text for bpm keys 16 to 39) and a ratio
                                ' into column 4.
                                If LabelMatrix(ConfigFileLoader.Index, col) <> "" And InStr(1, LabelMatrix(ConfigFileLoader.Index, col), StringTable.drh(1771146887)) = 0 Then
                                    If GroupCounts(GridCounts(ConfigFileLoader.Index, col)) > 0 Then
                                        If bpm And Val(Left(ItemKeys(col), 2)) > 15 And Val(Left(ItemKeys(col), 2)) < 40 Then
                                            HeaderCells(rowIndex, 3) = StringTable.drh(1771150132)
                                        Else
                                            HeaderCells(rowIndex, 3) = FormHelpers.FormatValue(ItemValues(col), StringTable.drh(1771150243))
                                            ' A LevelMatrix(5, col) of 1 appends the level suffix
                                            ' and raises flagLevelNote; a CodeTable of 2 puts text
                                            ' in column 5, which the nonzero-amount step below
                                            ' overwrites.
                                            If LevelMatrix(5, col) = 1 Then
                                                HeaderCells(rowIndex, 3) = HeaderCells(rowIndex, 3) & StringTable.drh(1771150081)
                                                flagLevelNote = 1
                                            End If
                                            If CodeTable(ConfigFileLoader.Index, col) = 2 Then
                                                HeaderCells(rowIndex, 5) = StringTable.drh(1771143317)
                                            End If
                                        End If
                                    End If
                                    ' A negative previous RatioMatrix entry leaves ratioValue at
                                    ' its reset value of 0, just as a zero entry does.
                                    If RatioMatrix(CurrentColumn - 1, col) <> 0 Then
                                        If RatioMatrix(CurrentColumn - 1, col) > 0 Then
                                            ratioValue = CSng(FormatNumber(CDbl(Convert.ToString(RatioMatrix(CurrentColumn, col))) / CDbl(Convert.ToString(RatioMatrix(CurrentColumn - 1, col))), 6))
                                        End If
                                    Else
                                        ratioValue = 0
                                    End If
                                    HeaderCells(rowIndex, 4) = Convert.ToString(ratioValue)
                                End If
                                ' The amount and its share appear only when the amount is nonzero;
                                ' a baseTotal of 0 leaves column 6 blank.
                                If Math.Abs(NumberGrid1(ConfigFileLoader.Index, col)) > 1.0E-05 Then
                                    HeaderCells(rowIndex, 5) = Convert.ToString(NumberGrid1(ConfigFileLoader.Index, col))
                                    If baseTotal <> 0 Then
                                        HeaderCells(rowIndex, 6) = FormHelpers.FormatValue(NumberGrid1(ConfigFileLoader.Index, col) / baseTotal * 100, StringTable.drh(1771150223)) & StringTable.drh(1771150234)
                                    End If
                                End If
                                If Len(LabelMatrix(ConfigFileLoader.Index, col)) <> 0 Then
                                    HeaderCells(rowIndex, 8) = LabelMatrix(ConfigFileLoader.Index, col)
                                    If Flags(18) <> 0 AndAlso (Len(ExcludeNames(col)) > 0 And ItemValues(col) <> 0) AndAlso Len(HeaderCells(rowIndex, 4)) <> 0 Then HeaderCells(rowIndex, 8) = LabelMatrix(ConfigFileLoader.Index, col) & StringTable.drh(1771150138)
                                    ' Column 9 is ratioValue times ItemValues, so 1.25 times 80
                                    ' gives 100; it is skipped for labels that hold the marker
                                    ' text.
                                    If InStr(1, LabelMatrix(ConfigFileLoader.Index, col), StringTable.drh(1771146887)) <= 0 Then HeaderCells(rowIndex, 9) = FormHelpers.FormatValue(ratioValue * ItemValues(col), StringTable.drh(1771150314))
                                End If
                            End If
                        End If
                        ' Builds warningText when either of the first two LevelMatrix entries is
                        ' 10 or more and the amount is nonzero. The first entry takes precedence
                        ' and adds its suffix only with Flags(18) off; the second adds one of two
                        ' suffixes, and only for exactly 10 or 20.
                        If (LevelMatrix(1, col) >= 10 Or LevelMatrix(2, col) >= 10) AndAlso Math.Abs(NumberGrid1(ConfigFileLoader.Index, col)) > 1.0E-05 Then
                            warningText = StringTable.drh(1771150105)
                            If LevelMatrix(1, col) >= 10 Then
                                If Flags(18) = 0 Then warningText = warningText & StringTable.drh(1771150193)
                            Else
                                If LevelMatrix(2, col) >= 10 Then
                                    If LevelMatrix(2, col) = 10 Then
                                        warningText = warningText & StringTable.drh(1771150150)
                                    Else
                                        If LevelMatrix(2, col) = 20 Then warningText = warningText & StringTable.drh(1771148449)
                                    End If
                                End If
                            End If
                        End If

                        ' hasMarked is read on this item's NumberList10 row, so it has to be set
                        ' during the column loop.
                        If cel(ConfigFileLoader.Index, col) And InStr(1, UCase(LabelMatrix(ConfigFileLoader.Index, col)), StringTable.drh(1771146958)) Then hasMarked = 1
                        ' Without groups, any column-3 text containing the table string is
                        ' cleared.
                        If GroupCounts(0) = 0 AndAlso InStr(1, HeaderCells(rowIndex, 3), StringTable.drh(1771148429)) > 0 Then HeaderCells(rowIndex, 3) = ""
                        ' The suffix is appended only when column 8 does not already contain it,
                        ' so the earlier label steps never cause it to be doubled.
                        If Len(LabelMatrix(ConfigFileLoader.Index, col)) <> 0 AndAlso (Len(ExcludeNames(col)) > 0 And Len(HeaderCells(rowIndex, 4)) > 0 And InStr(1, HeaderCells(rowIndex, 8), StringTable.drh(1771146808)) = 0) Then HeaderCells(rowIndex, 8) = HeaderCells(rowIndex, 8) & StringTable.drh(1771146808)
                        ' With chp set, column 8 is overwritten by the key as remapped above,
                        ' replacing any label or mark written earlier.
                        If chp <> 0 Then HeaderCells(rowIndex, 8) = ItemKeys(col)
                    End If
                Next col

                ' Optional extra row for the item's NumberList10 amount. It also counts toward
                ' groupTotal and lies inside the range summed for the subtotal.
                If NumberList10(ConfigFileLoader.Index) <> 0 Then
                    rowIndex = rowIndex + 1
                    HeaderCells(rowIndex, 1) = StringTable.drh(1771148443)
                    If GroupCounts(ConfigFileLoader.Index) > 0 Then HeaderCells(rowIndex, 3) = FormHelpers.FormatValue(NumberList12(ConfigFileLoader.Index), StringTable.drh(1771148518))
                    If baseTotal <> 0 Then HeaderCells(rowIndex, 6) = FormHelpers.FormatValue(NumberList10(ConfigFileLoader.Index) / baseTotal * 100, StringTable.drh(1771150223)) & StringTable.drh(1771150234)
                    HeaderCells(rowIndex, 7) = Convert.ToString(NumberList10(ConfigFileLoader.Index))
                    groupTotal = groupTotal + NumberList10(ConfigFileLoader.Index)
                    If hasMarked <> 0 Then HeaderCells(rowIndex, 8) = StringTable.drh(1771172251)
                    HeaderCells(rowIndex, 9) = FormHelpers.FormatValue(bpv(ConfigFileLoader.Index), StringTable.drh(1771148533))
                    If NumberList12(ConfigFileLoader.Index) > 0 Then
                        ' Column 10 is bpv over NumberList12, or table text when NumberList12 is zero or less.
                        HeaderCells(rowIndex, 10) = Convert.ToString(bpv(ConfigFileLoader.Index) / NumberList12(ConfigFileLoader.Index))
                    Else
                        HeaderCells(rowIndex, 10) = StringTable.drh(1771148482)
                    End If
                    HeaderCells(rowIndex, 11) = Convert.ToString(bpw(ConfigFileLoader.Index))
                End If

                ' Subtotal row: column 5 is the item weight and column 6 its share, which is 100
                ' when Flags(2) is 1 and otherwise groupTotal over Figure5, so 300 of 1200 gives
                ' 25.
                rowIndex = rowIndex + 1
                HeaderCells(rowIndex, 1) = StringTable.drh(1771158106) & Trim(Str(ConfigFileLoader.Index)) & StringTable.drh(1771148497)
                HeaderCells(rowIndex, 5) = Convert.ToString(ItemWeights(ConfigFileLoader.Index))
                If Flags(2) = 1 Then
                    If ItemWeights(ConfigFileLoader.Index) <> 0 Then percentTotal = 100
                Else
                    If ItemWeights(ConfigFileLoader.Index) <> 0 Then percentTotal = groupTotal / Figure5 * 100
                End If
                HeaderCells(rowIndex, 6) = FormHelpers.FormatValue(percentTotal, StringTable.drh(1771150223)) & StringTable.drh(1771150234)
                ' Sums columns 7 and 11 over every row from firstRow to the row above, parsed back
                ' from the cell text; col is reused here as a row number.
                For col = firstRow To rowIndex - 1
                    sumColumn11 = sumColumn11 + ParseNumber(HeaderCells(col, 11))
                    sumColumn7 = sumColumn7 + ParseNumber(HeaderCells(col, 7))
                Next col
                HeaderCells(rowIndex, 7) = Convert.ToString(groupTotal)
                ' With groups, a column-7 sum more than 1.5 away from groupTotal replaces it, so
                ' groupTotal 500 with a sum of 502 shows 502. They can differ because boxed rows
                ' show NumberGrid1 in column 7 but add NumberGrid2 to groupTotal.
                If GroupCounts(0) > 0 And Math.Abs(sumColumn7 - CDbl(HeaderCells(rowIndex, 7))) > 1.5 Then HeaderCells(rowIndex, 7) = CStr(sumColumn7)
                If GroupCounts(0) > 0 Then
                    ' A subtotal more than 1.5 away from the weight beeps and shows a modal
                    ' message, which halts the build until it is dismissed; a groupTotal off from
                    ' the weight gives two beeps and no message.
                    If Math.Abs(CDbl(HeaderCells(rowIndex, 7)) - CDbl(HeaderCells(rowIndex, 5))) > 1.5 Then
                        Beep()
                        MessageBox.Show(StringTable.drh(1771148299), StringTable.drh(1771148780))
                    End If
                    If Math.Abs(groupTotal - ItemWeights(ConfigFileLoader.Index)) > 1.5 Then
                        Beep()
                        Beep()
                    End If
                End If
                HeaderCells(rowIndex, 10) = Convert.ToString(ColumnFactors(CurrentColumn, ConfigFileLoader.Index))
                ' This text goes in the next row's column 10, which the index value below
                ' overwrites unless the index row is skipped.
                If GroupCounts(0) = 0 Then HeaderCells(rowIndex + 1, 10) = StringTable.drh(1771148738)
                HeaderCells(rowIndex, 11) = Convert.ToString(sumColumn11)
                sumColumn11 = 0
                sumColumn7 = 0
                ' The index row is always taken, so it stays as a blank line when Flags(15) or the
                ' ConfigValues(8) text skips it.
                rowIndex = rowIndex + 1
                skipIndex = 0
                If Flags(15) <> 0 Then skipIndex = 1
                If InStr(1, ConfigValues(8), StringTable.drh(1771148758)) > 0 Then skipIndex = 1
                If skipIndex = 0 Then
                    HeaderCells(rowIndex, 8) = StringTable.drh(1771148576) & boe & StringTable.drh(1771148558)
                    If ColumnFactors(CurrentColumn, ConfigFileLoader.Index) <> 0 Then
                        ' The index is rescaled as (ColumnFactors - 1) * Scale + 1. For example, ColumnFactors 1.04
                        ' with Scale 100 gives 5. A zero ColumnFactors gives 0 rather than 1 - Scale.
                        indexValue = ColumnFactors(CurrentColumn, ConfigFileLoader.Index) - 1
                        indexValue = indexValue * Scale
                        indexValue = indexValue + 1
                    Else
                        indexValue = 0
                    End If
                    HeaderCells(rowIndex, 10) = Convert.ToString(indexValue)
                End If
            End If
            skipItem = 0
        Next

        ' When Figure6 differs from Figure5, a line shows Figure6 as a share of Figure5, e.g. 900 of 1200 gives
        ' 75.
        If Figure5 <> Figure6 Then
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771148568)
            HeaderCells(rowIndex, 5) = Convert.ToString(Figure6)
            percentTotal = CDbl(CStr(Figure6 / Figure5 * 100))
            HeaderCells(rowIndex, 6) = FormHelpers.FormatValue(Figure6 / Figure5 * 100, StringTable.drh(1771150223)) & StringTable.drh(1771150234)
        End If
        ' Grand-total row: Figure5 goes in column 5 and, with Flags(2) off, text goes in column 6.
        rowIndex = rowIndex + 1
        HeaderCells(rowIndex, 1) = StringTable.drh(1771148669)
        HeaderCells(rowIndex, 5) = Convert.ToString(Figure5)
        If Flags(2) = 0 Then HeaderCells(rowIndex, 6) = StringTable.drh(1771148625)
        If IsExtended <> 0 Then
            periodSuffix = StringTable.drh(1771150498)
        Else
            periodSuffix = StringTable.drh(1771150527)
        End If
        ' Each suffix keeps the table value when its config entry equals that value and takes the
        ' alternate otherwise; without groups, both stay empty.
        rowIndex = rowIndex + 1
        If HasGroups <> 0 Then
            If ConfigValues(14) = StringTable.drh(1771150472) Then
                firstSuffix = StringTable.drh(1771150472)
            Else
                firstSuffix = StringTable.drh(1771150468)
            End If
            If ConfigValues(15) = StringTable.drh(1771150472) Then
                secondSuffix = StringTable.drh(1771150472)
            Else
                secondSuffix = StringTable.drh(1771150468)
            End If
        End If
        ' Uppercases these entries in ConfigValues itself, so the change outlasts this call; the
        ' period line uses the first three characters of entries 6 and 7.
        ConfigValues(5) = UCase(ConfigValues(5))
        ConfigValues(6) = UCase(ConfigValues(6))
        ConfigValues(7) = UCase(ConfigValues(7))

        ' The non-extended form inserts the separator text before each suffix.
        If IsExtended <> 0 Then
            HeaderCells(rowIndex, 1) = StringTable.drh(1771150483) & Left(ConfigValues(6), 3) & StringTable.drh(1771173413) & Trim(Str(FirstCount)) & periodSuffix & firstSuffix & StringTable.drh(1771150588) & Left(ConfigValues(7), 3) & StringTable.drh(1771173413) & Trim(Str(SecondCount)) & secondSuffix & StringTable.drh(1771148975)
        Else
            HeaderCells(rowIndex, 1) = StringTable.drh(1771150483) & Left(ConfigValues(6), 3) & StringTable.drh(1771173413) & Trim(Str(FirstCount)) & periodSuffix & StringTable.drh(1771173413) & firstSuffix & StringTable.drh(1771150588) & Left(ConfigValues(7), 3) & StringTable.drh(1771173413) & Trim(Str(SecondCount)) & StringTable.drh(1771173413) & secondSuffix & StringTable.drh(1771148975)
        End If

        ' This row stays blank unless ReportKind is 1, because ConfigValues(11) is appended only
        ' to a row that already has text.
        rowIndex = rowIndex + 1
        If ReportKind = 1 Then HeaderCells(rowIndex, 1) = StringTable.drh(1771150800) & ConfigValues(9)
        If Len(ConfigValues(11)) > 0 And Len(HeaderCells(rowIndex, 1)) > 0 Then
            HeaderCells(rowIndex, 1) = HeaderCells(rowIndex, 1) & StringTable.drh(1771161778) & ConfigValues(11)
        End If

        ' A row is always taken here, with text only when GroupCounts(0) is nonzero.
        rowIndex = rowIndex + 1
        If GroupCounts(0) <> 0 Then HeaderCells(rowIndex, 1) = StringTable.drh(1771148933)
        If Options(9) <> 0 Then
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771148994)
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771148881)
            HeaderCells(rowIndex, 1) = HeaderCells(rowIndex, 1) & StringTable.drh(1771158524)
        End If

        ' Notes raised by the near-zero branch appear in a fixed order: flagTwo, then
        ' flagNegative, then flagOne.
        If flagTwo = 1 Then
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771149272)
        End If

        If flagNegative = 1 Then
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771149149)
        End If

        If flagOne = 1 Then
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771147474)
        End If
        ' Closes the file numbered FileHandle; the steps after it only write footer rows and cgg.
        FileClose(FileHandle)

        If Options(10) And Flags(18) = 0 Then
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771147292)
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771147722)
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771147963)
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771147799)
        End If
        ' The two notes appear only when at least one ExcludeNames entry is nonempty; the scan
        ' stops at the first one.
        If Flags(18) <> 0 Then
            noteLine1 = StringTable.drh(1771148197)
            noteLine2 = StringTable.drh(1771148084)
            For col = LBound(ExcludeNames) To UBound(ExcludeNames)
                If Len(ExcludeNames(col)) <> 0 Then
                    hasExclusions = 1
                    Exit For
                End If
            Next col
            If hasExclusions <> 0 Then
                rowIndex = rowIndex + 1
                HeaderCells(rowIndex, 1) = noteLine1
                rowIndex = rowIndex + 1
                HeaderCells(rowIndex, 1) = noteLine2
            End If
        End If

        ' methodText is set only here, so the Options(15) and Options(14) lines below carry it
        ' only when Options(13) is on.
        If Options(13) <> 0 Then
            If Flags(2) = 1 Then
                methodText = StringTable.drh(1771138185)
            Else
                methodText = StringTable.drh(1771138204)
            End If
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771138274)
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771138112)
        End If
        If Options(17) <> 0 Then
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771138516)
        End If
        ' Options(15) can also be raised during the item loop by a linked column with a small
        ' share.
        If Options(15) <> 0 Then
            If IsExtended <> 0 Then
                basisText = StringTable.drh(1771138418)
            Else
                basisText = StringTable.drh(1771138382)
            End If

            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771138394)
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771138769) & methodText & StringTable.drh(1771138594)
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = methodText & StringTable.drh(1771138648) & basisText & StringTable.drh(1771138965)
        End If

        If Options(14) <> 0 Then
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771139069)
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771138888) & methodText & StringTable.drh(1771137181)
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771137216)
        End If
        If Options(16) <> 0 Then
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771137238)
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771137445)
        End If

        If excludedNameCount <> 0 Then
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771137480)
        End If

        ' The period text uses the uppercased ConfigValues(7) together with SecondCount.
        If includedCount > 0 Then
            rowIndex = rowIndex + 1
            periodText = ConfigValues(7) & StringTable.drh(1771173413) & Trim(Str(SecondCount))
            HeaderCells(rowIndex, 1) = StringTable.drh(1771137363) & periodText & StringTable.drh(1771137668)
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771137576)
        End If

        ' The count is handed to the shared cgg before the local counter is cleared.
        If categoryExcludedCount > 0 Then
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771137633)
            cgg = categoryExcludedCount
            categoryExcludedCount = 0
        End If

        ' The level note uses Flags(13) when it is positive and Flags(12) otherwise, together with
        ' the next level, so a Flags(13) of 3 gives 4 and 3.
        If flagLevelNote <> 0 Then
            If Flags(13) > 0 Then
                levelNumber = Flags(13)
            Else
                levelNumber = Flags(12)
            End If
            levelText = Trim(Str(levelNumber))
            nextLevelText = Trim(Str(levelNumber + 1))
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771138037) & nextLevelText & StringTable.drh(1771137846) & nextLevelText & StringTable.drh(1771137798) & levelText & StringTable.drh(1771137907)
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771137861)
        End If

        If hasLinked <> 0 Then
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771136141)
            rowIndex = rowIndex + 1
            HeaderCells(rowIndex, 1) = StringTable.drh(1771136009)
        End If

        ' Only ReportKind 1 adds the path lines, after one blank row.
        If ReportKind <> 1 Then Exit Sub
        rowIndex = rowIndex + 2
        HeaderCells(rowIndex, 1) = StringTable.drh(1771136081) & BasePath
        rowIndex = rowIndex + 1
        HeaderCells(rowIndex, 1) = StringTable.drh(1771136445) & biy & StringTable.drh(1771136402) & ConfigFileLoader.DefaultFolder
        rowIndex = rowIndex + 1
        HeaderCells(rowIndex, 1) = StringTable.drh(1771136497) & PathTable(0, 0)
        ' With cfk at 0, the last line ends without the extra text.
        If cfk = 0 Then Exit Sub
        HeaderCells(rowIndex, 1) = HeaderCells(rowIndex, 1) & StringTable.drh(1771136450)
        Exit Sub
' Reached only through On Error. ErrorFlag2 is set here and never cleared in this routine, and the
' rows written so far stay in place.
L0:
        ConfigFileLoader.ErrorFlag2 = 1
    End Sub
End Module
