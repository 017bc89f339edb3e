' Builds the text grids for one report from module-level state, and provides small file and path
' helpers. BuildReport4 is the main path. It writes title lines, calls BuildColumnRows to fill the
' column header rows and return the next row, then adds one block per enabled group of items, then
' appends footnote lines chosen by counters and flags set during the item pass. BuildHeaderSection
' fills a separate HeaderCells grid in the same way. RefreshEntryList reloads a list file into the
' directory picker form and logs the outcome. All of these read and write shared arrays such as
' ReportCells, Flags and ConfigValues rather than taking parameters.
Imports System.Math
Imports SpreadsheetGear.Shapes
Imports System.Drawing.Printing
Imports System.IO
Imports SpreadsheetGear

Partial Module ReportBuilder

    ''' <summary>
    ''' Indexed as (group, item) in BuildReport4, with the group taken from ConfigFileLoader.Index.
    ''' A nonzero entry makes that item's row carry a note, and when the item's first level is above
    ''' zero it also picks the note text. It must be allocated to cover every group and item before
    ''' BuildReport4 runs; otherwise the access raises and the error handler ends the build.
    ''' </summary>
    Public OverrideMatrix(,) As Integer


    ''' <summary>
    ''' Writes fixed header labels into HeaderCells rows 4 to 7, with row advanced by one per header
    ''' line. Column 10 is written last: if GroupCounts(0) is above zero, only rows 6 and 7 are
    ''' replaced, and otherwise rows 4 through 7 all get new text. The year shown is Flags(13) when
    ''' it is positive, else Flags(12).
    ''' </summary>
    Public Sub BuildHeaderSection()
        Dim found As Integer
        Dim index As Integer
        Dim yearValue As Integer
        Dim row As Integer
        row = 4
        HeaderCells(row, 4) = StringTable.GetString(1771136474)
        HeaderCells(row, 8) = StringTable.GetString(1771146779)
        If Flags(17) <> 0 Then
            HeaderCells(row, 11) = StringTable.GetString(1771145747)
        Else
            HeaderCells(row, 11) = StringTable.GetString(1771136298)
        End If
        If Flags(13) > 0 Then
            yearValue = Flags(13)
        Else
            yearValue = Flags(12)
        End If
        row += 1
        ' Str puts a leading space before non-negative numbers, so Trim removes it. For example, 7
        ' becomes "7", not " 7".
        HeaderCells(row, 3) = Trim(Str(yearValue))
        HeaderCells(row, 4) = StringTable.GetString(1771136316)
        HeaderCells(row, 5) = StringTable.GetString(1771136268)
        HeaderCells(row, 6) = StringTable.GetString(1771136285)
        HeaderCells(row, 7) = StringTable.GetString(1771146779)
        HeaderCells(row, 8) = StringTable.GetString(1771136278)
        HeaderCells(row, 9) = StringTable.GetString(1771145331)
        HeaderCells(row, 11) = StringTable.GetString(1771136278)
        If Options(10) <> 0 Then
            HeaderCells(row, 7) = StringTable.GetString(1771136359)
        End If
        HeaderCells(row, 11) = StringTable.GetString(1771136371)
        row += 1
        If IsExtended <> 0 Then
            HeaderCells(row, 1) = StringTable.GetString(1771136321)
        ElseIf HasGroups <> 0 Then
            HeaderCells(row, 1) = StringTable.GetString(1771136649)
        End If
        HeaderCells(row, 3) = StringTable.GetString(1771145331)
        HeaderCells(row, 2) = StringTable.GetString(1771136753)
        HeaderCells(row, 4) = StringTable.GetString(1771136704)
        HeaderCells(row + 1, 4) = StringTable.GetString(1771136723)
        HeaderCells(row, 5) = StringTable.GetString(1771136547)
        HeaderCells(row, 6) = StringTable.GetString(1771136521)
        HeaderCells(row, 7) = StringTable.GetString(1771136278)
        HeaderCells(row, 8) = StringTable.GetString(1771136517)
        If Flags(2) <> 0 Then
            HeaderCells(row, 6) = StringTable.GetString(1771136542)
        End If
        HeaderCells(row, 9) = StringTable.GetString(1771136621)
        HeaderCells(row, 10) = StringTable.GetString(1771136278)
        HeaderCells(row, 11) = StringTable.GetString(1771136621)
        row += 1
        HeaderCells(row, 1) = StringTable.GetString(1771136634)
        HeaderCells(row, 2) = StringTable.GetString(1771136943)
        HeaderCells(row, 3) = StringTable.GetString(1771136954)
        HeaderCells(row, 5) = StringTable.GetString(1771136905)
        HeaderCells(row, 6) = StringTable.GetString(1771136903)
        HeaderCells(row, 7) = StringTable.GetString(1771136521)
        HeaderCells(row, 8) = StringTable.GetString(1771136943)
        HeaderCells(row, 9) = StringTable.GetString(1771136912)
        HeaderCells(row, 10) = StringTable.GetString(1771146779)
        HeaderCells(row, 11) = StringTable.GetString(1771136992)
        ' This runs after the row loop on purpose, so the column 10 text chosen here replaces
        ' whatever the earlier rows put there.
        If GroupCounts(0) > 0 Then
            HeaderCells(6, 10) = StringTable.GetString(1771136278)
            HeaderCells(7, 10) = StringTable.GetString(1771146779)
        Else
            HeaderCells(4, 10) = StringTable.GetString(1771136278)
            HeaderCells(5, 10) = StringTable.GetString(1771146779)
            HeaderCells(6, 10) = StringTable.GetString(1771137009)
            HeaderCells(7, 10) = StringTable.GetString(1771136970)
        End If
        ' found starts at 0 and becomes 1 at the first non-empty exclusion name. The extra label
        ' goes into the last header row only when exclusions are switched on by Flags(18) and at
        ' least one name is set.
        If Flags(18) <> 0 Then
            For index = LBound(ExcludeNames, 1) To UBound(ExcludeNames, 1)
                If Len(ExcludeNames(index)) <> 0 Then
                    found = 1
                    Exit For
                End If
            Next
            If found <> 0 Then
                HeaderCells(row, 1) = StringTable.GetString(1771136986)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the ReportCells column header rows, starting at row 4. row is ByRef, so on return it
    ''' holds 7, the last header row, and the caller adds item rows after it. yearValue is also
    ''' returned, and found is set to 1, never cleared, when exclusions are on and a name exists.
    ''' The index argument is ByVal and used only as a loop counter.
    ''' </summary>
    Public Sub BuildColumnRows(ByRef row As Integer, ByRef yearValue As Integer, ByVal index As Integer, ByRef found As Integer)
        row = 4
        If Flags(13) > 0 Then
            yearValue = Flags(13)
        Else
            yearValue = Flags(12)
        End If
        ' The two group suffix cells copy one of two table strings. The choice is made by
        ' comparing ConfigValues(14) and (15) with the first string, in the same way BuildReport4
        ' later builds its summary suffixes.
        If HasGroups <> 0 Then
            If ConfigValues(14) = StringTable.GetString(1771150472) Then
                ReportCells(row, 4) = StringTable.GetString(1771150472)
            Else
                ReportCells(row, 4) = StringTable.GetString(1771150468)
            End If
            If ConfigValues(15) = StringTable.GetString(1771150472) Then
                ReportCells(row, 5) = StringTable.GetString(1771150472)
            Else
                ReportCells(row, 5) = StringTable.GetString(1771150468)
            End If
        End If
        row += 1
        ReportCells(row, 3) = Trim(Str(yearValue))
        ' row - 1 and the fixed row 7 address cells relative to and away from the current row. For
        ' example, after the increment row is 5, so this writes row 4 column 6.
        ReportCells(row - 1, 6) = StringTable.GetString(1771136783)
        ReportCells(7, 6) = StringTable.GetString(1771136796)
        row += 1
        If IsExtended <> 0 Then
            ReportCells(row, 1) = StringTable.GetString(1771136321)
        ElseIf HasGroups <> 0 Then
            ReportCells(row, 1) = StringTable.GetString(1771136649)
        End If
        ReportCells(row, 3) = StringTable.GetString(1771145331)
        ReportCells(row + 1, 3) = StringTable.GetString(1771136954)
        ReportCells(row, 2) = StringTable.GetString(1771136753)
        ' Only the first three characters of ConfigValues(6) and (7) are shown as column captions.
        ' The counts under them are written two lines below.
        ReportCells(row, 4) = Left(ConfigValues(6), 3)
        ReportCells(row, 5) = Left(ConfigValues(7), 3)
        ReportCells(row - 1, 6) = StringTable.GetString(1771136316)
        ReportCells(row, 7) = StringTable.GetString(1771136865)
        row += 1
        ReportCells(row, 1) = StringTable.GetString(1771136891)
        ReportCells(row, 2) = StringTable.GetString(1771136943)
        If Flags(18) <> 0 Then
            For index = LBound(ExcludeNames, 1) To UBound(ExcludeNames, 1)
                If Len(ExcludeNames(index)) <> 0 Then
                    found = 1
                    Exit For
                End If
            Next
            If found <> 0 Then
                ReportCells(row, 1) = StringTable.GetString(1771135141)
            End If
        End If
        ReportCells(row, 4) = Trim(Str(FirstCount))
        ReportCells(row, 5) = Trim(Str(SecondCount))
        ReportCells(row - 1, 6) = StringTable.GetString(1771146779)
        ReportCells(row, 7) = StringTable.GetString(1771135215)
        ' This writes a fixed cell, row 5 column 4, no matter where row ended up.
        ReportCells(5, 4) = StringTable.GetString(1771135229)
    End Sub

    ''' <summary>
    ''' Produces the full report in ReportCells: title lines, column headers, per-group item rows
    ''' with values, ratio columns and notes, and then a run of conditional footnotes. row only
    ''' grows as lines are written, so every block lands below the one before it. Counters such as
    ''' excludedCount, includedCount, hasLinked and needsFootnote are set during the item pass and
    ''' read only in the footnote section.
    ''' </summary>
    Public Sub BuildReport4()
        Dim groupSuffix1 As String
        Dim groupSuffix2 As String
        Dim row As Integer
        Dim index As Integer
        Dim note As String = ""
        Dim filterIndex As Integer
        Dim checkRow As Integer
        Dim adjustedRatio As Single
        Dim clearColumn As Integer
        Dim column As Integer
        Dim clearFirst As Integer
        Dim hasNote As Integer
        Dim label As String = ""
        Dim skipItem As Integer
        Dim yearValue As Integer
        Dim inFiltered As Integer
        Dim maxLabelLength As Integer
        Dim nextYearText As String = ""
        Dim ratio As Single
        Dim categoryFilteredCount As Integer
        Dim inCategory As Integer
        Dim includedCount As Integer
        Dim inIncluded As Integer
        Dim excludedCount As Integer
        Dim modeText As String
        Dim yearText As String = ""
        Dim periodText As String = ""
        Dim anyExcluded As Integer
        Dim exclusionLine3 As String = ""
        Dim exclusionLine2 As String = ""
        Dim exclusionLine1 As String = ""
        Dim hasMarker As Integer
        Dim hasValue As Integer
        Dim needsFootnote As Integer
        Dim tail As String = ""
        Dim hasFlaggedValue As Integer
        Dim categoryCount As Integer
        Dim hasLinked As Integer
        Dim currentText As String
        Dim previousText As String
        Dim showLevels As Integer

        ' Any runtime error in the body jumps to L0. Rows written before the error stay in
        ' ReportCells.
        On Error GoTo L0
        ' Item labels longer than this are cut to 39 characters, or to 38 when they contain a
        ' certain table string.
        maxLabelLength = 39
        row = 0
        ReportCells(1, 1) = ReportName
        ' Now is shifted by DayOffset units of the interval named by the table string, and the
        ' result is shown as text.
        ReportCells(1, 5) = Convert.ToString(DateAdd(StringTable.GetString(1771143652), DayOffset, Now))
        ReportCells(2, 1) = StringTable.GetString(1771135195)
        ReportCells(3, 1) = StringTable.GetString(1771143520) & BaseName
        ' anyExcluded is passed as found, so it can already be 1 on return. The exclusion check
        ' near the end repeats the scan anyway.
        BuildColumnRows(row, yearValue, index, anyExcluded)
        ' The loop counter is the shared field ConfigFileLoader.Index, not a local. Other modules
        ' see it change, and it holds ItemTotal + 1 after the loop.
        For ConfigFileLoader.Index = 1 To ItemTotal
            ' A group is skipped when it is disabled or its weight is zero. For example, a group
            ' that is enabled but has weight 0 gets skipped = 1 and writes no rows.
            If ItemEnabled(ConfigFileLoader.Index) = 0 Then
                skipItem = 1
            Else
                skipItem = 0
            End If
            If ItemWeights(ConfigFileLoader.Index) = 0 Then
                skipItem = 1
            End If
            If skipItem <> 1 Then
                row += 1
                ' Writes the group heading line: a prefix, the group number, a separator and the
                ' group name.
                ReportCells(row, 1) = StringTable.GetString(1771149860) & ConfigFileLoader.Index & StringTable.GetString(1771173413) & ItemNames(ConfigFileLoader.Index)
                For index = FirstItem To LastItem
                    ' Lets the UI message loop run so the window stays responsive while a long
                    ' item list is processed.
                    Application.DoEvents()
                    ' An item belongs to this group only when its GridCounts entry equals the
                    ' group number, its key is non-empty and its active flag is set.
                    If (GridCounts(ConfigFileLoader.Index, index) = ConfigFileLoader.Index And ItemKeys(index) <> "") And ActiveFlags(ConfigFileLoader.Index, index) Then
                        row += 1
                        label = ItemLabels(index)
                        ' For example, a 45-character label becomes its first 39 characters, or 38
                        ' if it contains the table string.
                        If Len(label) > maxLabelLength Then
                            If InStr(1, label, StringTable.GetString(1771160615)) > 0 Then
                                label = Left(label, maxLabelLength - 1)
                            Else
                                label = Left(label, maxLabelLength)
                            End If
                        End If
                        ReportCells(row, 1) = label
                        ' A linked item gets a suffix on its key. hasLinked then adds two
                        ' explanatory lines at the end of the report.
                        If LinkedMatrix(ConfigFileLoader.Index, index) <> 0 Then
                            ReportCells(row, 2) = ItemKeys(index) & StringTable.GetString(1771149833)
                            hasLinked = 1
                        Else
                            ReportCells(row, 2) = ItemKeys(index)
                        End If
                        ' Each loop resets its flag on every pass, so the flag is 1 after the loop
                        ' only when the loop left through Exit For on a match. The second loop
                        ' takes its upper bound from FilteredNames but indexes IncludeNames, so
                        ' IncludeNames must reach at least that bound.
                        If FilterCount > 0 Then
                            For filterIndex = 1 To UBound(FilteredNames, 1)
                                inFiltered = 0
                                If FilteredNames(filterIndex) = ItemKeys(index) And FilterModes(filterIndex) = 0 Then
                                    inFiltered = 1
                                    excludedCount += 1
                                    Exit For
                                End If
                            Next
                            For filterIndex = 1 To UBound(FilteredNames, 1)
                                inIncluded = 0
                                If IncludeNames(filterIndex) = ItemKeys(index) And FilterModes(filterIndex) > 0 Then
                                    inIncluded = 1
                                    includedCount += 1
                                    Exit For
                                End If
                            Next
                            For filterIndex = 1 To UBound(CategoryNames, 1)
                                inCategory = 0
                                If CategoryNames(filterIndex) = ItemKeys(index) Then
                                    inCategory = 1
                                    categoryCount += 1
                                    Exit For
                                End If
                            Next
                            ' For an item in a category, only a filtered match gets a marker, and
                            ' categoryFilteredCount counts it. For other items, the include suffix
                            ' is written after the filter suffix and replaces it when both apply.
                            If inCategory <> 0 Then
                                If inFiltered > 0 Then
                                    ReportCells(row, 2) = ItemKeys(index) & StringTable.GetString(1771146991)
                                    categoryFilteredCount += 1
                                End If
                            Else
                                If inFiltered > 0 Then
                                    ReportCells(row, 2) = ItemKeys(index) & StringTable.GetString(1771172251)
                                End If
                                If inIncluded > 0 Then
                                    ReportCells(row, 2) = ItemKeys(index) & StringTable.GetString(1771147204)
                                End If
                            End If
                        End If
                        ' Values are shown only for groups with a positive count. Positive and
                        ' non-positive values use different format strings, and LevelMatrix(5,
                        ' item) = 1 adds a marker that later triggers the year footnote.
                        If GroupCounts(ConfigFileLoader.Index) > 0 Then
                            If ItemValues(index) > 0 Then
                                ReportCells(row, 3) = FormHelpers.FormatValue(ItemValues(index), StringTable.GetString(1771150243))
                                If LevelMatrix(5, index) = 1 Then
                                    ReportCells(row, 3) = ReportCells(row, 3) & StringTable.GetString(1771150081)
                                    hasFlaggedValue = 1
                                End If
                            Else
                                ReportCells(row, 3) = FormHelpers.FormatValue(ItemValues(index), StringTable.GetString(1771162482))
                            End If
                        End If
                        ' note and hasNote are reset per row, so a note never carries over from
                        ' the previous item.
                        note = ""
                        hasNote = 0
                        ' A note is needed when the item's label cell lacks a marker string and at
                        ' least one of these holds: the override is nonzero, the label text is
                        ' non-empty, or the sign entry is negative. Or on these values gives
                        ' nonzero if any part is nonzero.
                        If InStr(1, LabelMatrix(ConfigFileLoader.Index, index), StringTable.GetString(1771146887)) = 0 AndAlso (OverrideMatrix(ConfigFileLoader.Index, index) Or Len(LabelMatrix(ConfigFileLoader.Index, index)) Or SignMatrix(ConfigFileLoader.Index, index) < 0) Then
                            hasNote = 1
                        End If
                        ' The first level choice leaves note empty when only the first level is at
                        ' least 10. A later override with a first level above zero replaces that
                        ' choice. A non-empty exclusion name replaces the whole note, units
                        ' included.
                        If hasNote <> 0 Then
                            If LevelMatrix(1, index) >= 10 Or LevelMatrix(2, index) >= 10 Then
                                If LevelMatrix(2, index) >= 10 Then
                                    note = StringTable.GetString(1771134980)
                                End If
                            Else
                                note = StringTable.GetString(1771135083)
                            End If
                            If OverrideMatrix(ConfigFileLoader.Index, index) <> 0 AndAlso LevelMatrix(1, index) > 0 Then
                                note = StringTable.GetString(1771134980)
                            End If
                            ' Units are appended in every display setting except DisplayMode 1
                            ' with IsCompact 0, and only when UseUnits is set.
                            If Not (DisplayMode = 1 And IsCompact = 0) AndAlso UseUnits <> 0 Then
                                note = note & StringTable.GetString(1771166221) & ItemUnits(index)
                            End If
                            If Flags(18) <> 0 AndAlso Len(ExcludeNames(index)) > 0 Then
                                note = StringTable.GetString(1771135098) & ExcludeNames(index) & StringTable.GetString(1771135052) & ItemUnits(index)
                            End If
                        Else
                            ' Rows without a note still get their units in note. That text is used
                            ' by the clearing checks below but is not written to the last column.
                            note = ItemUnits(index)
                        End If
                        ' Ratio columns are filled only when both the current and the previous
                        ' column values are positive. For example, 110 and 100 give ratio 1.1, and
                        ' with Scale 2 the adjusted ratio is (1.1 - 1) * 2 + 1 = 1.2.
                        If RatioMatrix(CurrentColumn, index) > 0 And RatioMatrix(CurrentColumn - 1, index) > 0 Then
                            ReportCells(row, 4) = Convert.ToString(RatioMatrix(CurrentColumn, index))
                            ReportCells(row, 5) = Convert.ToString(RatioMatrix(CurrentColumn - 1, index))
                            If RatioMatrix(CurrentColumn - 1, index) > 0 Then
                                currentText = CStr(RatioMatrix(CurrentColumn, index))
                                previousText = CStr(RatioMatrix(CurrentColumn - 1, index))
                                If Val(currentText) > 0 Then
                                    ' The quotient is rounded to six decimals through FormatNumber
                                    ' before being stored as Single.
                                    ratio = CSng(FormatNumber(CDbl(currentText) / CDbl(previousText), 6))
                                End If
                            End If
                            ReportCells(row, 6) = Convert.ToString(ratio)
                            adjustedRatio = ratio - 1
                            adjustedRatio *= Scale
                            adjustedRatio += 1
                            ReportCells(row, 7) = Convert.ToString(adjustedRatio)
                        End If
                        If ItemValues(index) = 0 And LevelMatrix(2, index) And showLevels Then
                            If LevelMatrix(2, index) = 1 Then
                                note &= StringTable.GetString(1771135047)
                            End If
                            If LevelMatrix(2, index) = 2 Then
                                note &= StringTable.GetString(1771135070)
                            End If
                            If LevelMatrix(1, index) >= 10 Then
                                note &= StringTable.GetString(1771162482)
                            End If
                        End If
                        ' The note goes into the last column of the grid, which is UBound of
                        ' dimension 2.
                        If hasNote <> 0 Then
                            ReportCells(row, UBound(ReportCells, 2)) = note
                        End If
                        ' Len(note) And a Boolean gives nonzero only when the note is non-empty
                        ' and lacks the first marker string. Only such notes can blank the value
                        ' and ratio columns.
                        If Len(note) And InStr(1, note, StringTable.GetString(1771135083)) = 0 Then
                            clearFirst = 0
                            ' Column 4 is cleared when the note contains string A, unless it also
                            ' contains string B and its last three characters do not contain A. A
                            ' note shorter than three characters that contains both strings is
                            ' always cleared.
                            If InStr(1, note, StringTable.GetString(1771157603)) > 0 Then
                                note = Trim(note)
                                If InStr(1, note, StringTable.GetString(1771135401)) > 0 Then
                                    If Len(note) >= 3 Then
                                        tail = Right(note, 3)
                                        If InStr(1, tail, StringTable.GetString(1771157603)) > 0 Then
                                            clearFirst = 1
                                        End If
                                    Else
                                        clearFirst = 1
                                    End If
                                Else
                                    clearFirst = 1
                                End If
                                If clearFirst <> 0 Then
                                    ReportCells(row, 4) = ""
                                End If
                            End If
                            If InStr(1, note, StringTable.GetString(1771163002)) > 0 Then
                                ReportCells(row, 5) = ""
                            End If
                            ' If either value column ended up empty, the ratio columns from 6 to
                            ' the one before last are blanked. A row with a note then gets
                            ' replacement text in its last column.
                            If Len(ReportCells(row, 4)) = 0 Or Len(ReportCells(row, 5)) = 0 Then
                                For column = 6 To UBound(ReportCells, 2) - 1
                                    ReportCells(row, column) = ""
                                Next
                                If hasNote <> 0 Then
                                    ReportCells(row, UBound(ReportCells, 2)) = StringTable.GetString(1771135395)
                                End If
                            End If
                        End If
                        ' In extended mode, a last-column text that is longer than 11 characters,
                        ' or that starts with one of three two-letter prefixes after uppercasing,
                        ' is handled here. It either marks the report for a footnote, if it
                        ' contains the marker, or has columns 4 through the last blanked.
                        If IsExtended <> 0 AndAlso (Len(ReportCells(row, UBound(ReportCells, 2))) > 11 Or Left(UCase(ReportCells(row, UBound(ReportCells, 2))), 2) = StringTable.GetString(1771135415) Or Left(UCase(ReportCells(row, UBound(ReportCells, 2))), 2) = StringTable.GetString(1771135374) Or Left(UCase(ReportCells(row, UBound(ReportCells, 2))), 2) = StringTable.GetString(1771147007)) Then
                            If InStr(1, ReportCells(row, UBound(ReportCells, 2)), StringTable.GetString(1771135083)) > 0 Then
                                needsFootnote = 1
                            Else
                                For clearColumn = 4 To UBound(ReportCells, 2)
                                    ReportCells(row, clearColumn) = ""
                                Next
                            End If
                        End If
                    End If
                Next
                ' Leaves one empty row between group blocks.
                row += 2
            End If
            skipItem = 0
        Next
        If IsExtended <> 0 Then
            modeText = StringTable.GetString(1771150498)
        Else
            modeText = StringTable.GetString(1771150527)
        End If
        ' Each suffix takes one of two table strings depending on whether ConfigValues(14) or (15)
        ' matches the first one. When HasGroups is zero, both suffixes stay unassigned and add
        ' nothing to the summary line.
        If HasGroups <> 0 Then
            If ConfigValues(14) = StringTable.GetString(1771150472) Then
                groupSuffix1 = StringTable.GetString(1771150472)
            Else
                groupSuffix1 = StringTable.GetString(1771150468)
            End If
            If ConfigValues(15) = StringTable.GetString(1771150472) Then
                groupSuffix2 = StringTable.GetString(1771150472)
            Else
                groupSuffix2 = StringTable.GetString(1771150468)
            End If
        End If
        row += 1
        ' The summary line names both periods by their first three characters and counts. The
        ' non-extended form adds separators around the mode text and the suffixes that the
        ' extended form omits.
        If IsExtended <> 0 Then
            ReportCells(row, 1) = StringTable.GetString(1771150483) & Left(ConfigValues(6), 3) & StringTable.GetString(1771173413) & Trim(Str(FirstCount)) & modeText & groupSuffix1 & StringTable.GetString(1771150588) & Left(ConfigValues(7), 3) & StringTable.GetString(1771173413) & Trim(Str(SecondCount)) & groupSuffix2 & StringTable.GetString(1771148975)
        Else
            ReportCells(row, 1) = StringTable.GetString(1771150483) & Left(ConfigValues(6), 3) & StringTable.GetString(1771173413) & Trim(Str(FirstCount)) & modeText & StringTable.GetString(1771173413) & groupSuffix1 & StringTable.GetString(1771150588) & Left(ConfigValues(7), 3) & StringTable.GetString(1771173413) & Trim(Str(SecondCount)) & StringTable.GetString(1771173413) & groupSuffix2 & StringTable.GetString(1771148975)
        End If
        If HasGroups <> 0 Then
            row += 2
            ReportCells(row, 1) = StringTable.GetString(1771135385)
            row += 1
            ' Str without Trim keeps the leading space of a non-negative count, which separates it
            ' from the text before it.
            ReportCells(row, 1) = StringTable.GetString(1771156552) & ConfigValues(6) & Str(FirstCount) & StringTable.GetString(1771135355) & ConfigValues(6) & Str(FirstCount) & StringTable.GetString(1771135646)
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771156552) & ConfigValues(7) & Str(SecondCount) & StringTable.GetString(1771135738) & ConfigValues(7) & Str(SecondCount) & StringTable.GetString(1771135646)
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771135519)
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771135986)
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771135831)
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771142155)
            row += 2
        End If
        ' This line is written at the current row without advancing it, so the appended
        ' ConfigValues(11) text attaches to it whenever the cell is non-empty. Each later block
        ' advances row before writing.
        If ReportKind = 1 Then
            ReportCells(row, 1) = StringTable.GetString(1771142228) & ConfigValues(9)
        End If
        If Len(ConfigValues(11)) > 0 And Len(ReportCells(row, 1)) > 0 Then
            ReportCells(row, 1) = ReportCells(row, 1) & StringTable.GetString(1771161778) & ConfigValues(11)
        End If
        ' Scans the last column from row 9 down. hasValue is set at the first cell that parses to
        ' nonzero, and the scan stops early at the first such cell that also contains the marker.
        For checkRow = 9 To UBound(ReportCells, 1)
            If ParseNumber(ReportCells(checkRow, UBound(ReportCells, 2))) <> 0 Then
                hasValue = 1
                If InStr(1, ReportCells(checkRow, UBound(ReportCells, 2)), StringTable.GetString(1771135401)) > 0 Then
                    hasMarker = 1
                    Exit For
                End If
            End If
        Next
        If hasValue And HasGroups And Flags(18) = 0 Then
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771142528)
            ' When no row carries the marker, the first summary row from 10 onward whose
            ' uppercased text contains the keyword is blanked. The search stops after one match.
            If hasMarker = 0 Then
                For index = 10 To UBound(SummaryCells, 1)
                    If InStr(1, UCase(SummaryCells(index, 1)), StringTable.GetString(1771142600)) > 0 Then
                        SummaryCells(index, 1) = ""
                        Exit For
                    End If
                Next
            End If
        End If
        ' The three exclusion lines are added only when exclusions are on and at least one
        ' exclusion name is non-empty.
        If Flags(18) <> 0 Then
            exclusionLine1 = StringTable.GetString(1771142598)
            exclusionLine2 = StringTable.GetString(1771142464)
            exclusionLine3 = StringTable.GetString(1771142860)
            For index = LBound(ExcludeNames, 1) To UBound(ExcludeNames, 1)
                If Len(ExcludeNames(index)) <> 0 Then
                    anyExcluded = 1
                    Exit For
                End If
            Next
            If anyExcluded <> 0 Then
                row += 1
                ReportCells(row, 1) = exclusionLine1
                row += 1
                ReportCells(row, 1) = exclusionLine2
                row += 1
                ReportCells(row, 1) = exclusionLine3
            End If
        End If
        ' needsFootnote comes from the extended-mode check in the item loop. AlternateFormat picks
        ' between two opening lines, and the second line quotes both counts.
        If needsFootnote <> 0 Then
            row += 1
            If AlternateFormat <> 0 Then
                ReportCells(row, 1) = StringTable.GetString(1771142730)
            Else
                ReportCells(row, 1) = StringTable.GetString(1771143112)
            End If
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771142987) & Trim(Str(FirstCount)) & StringTable.GetString(1771150370) & Trim(Str(SecondCount)) & StringTable.GetString(1771141291)
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771141325)
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771141184)
        End If
        ' The counters from the filter loops each add their own explanation lines. A count of zero
        ' adds nothing.
        If excludedCount <> 0 Then
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771137480)
        End If
        If includedCount > 0 Then
            row += 1
            periodText = ConfigValues(7) & StringTable.GetString(1771173413) & Trim(Str(SecondCount))
            ReportCells(row, 1) = StringTable.GetString(1771137363) & periodText & StringTable.GetString(1771137668)
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771137576)
        End If
        If categoryFilteredCount > 0 Then
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771137633)
        End If
        ' yearValue is worked out again from Flags(13) or Flags(12). The footnote mentions both it
        ' and the year after, so 5 gives "5" and "6".
        If hasFlaggedValue <> 0 Then
            If Flags(13) > 0 Then
                yearValue = Flags(13)
            Else
                yearValue = Flags(12)
            End If
            yearText = Trim(Str(yearValue))
            nextYearText = Trim(Str(yearValue + 1))
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771138037) & nextYearText & StringTable.GetString(1771137846) & nextYearText & StringTable.GetString(1771137798) & yearText & StringTable.GetString(1771137907)
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771137861)
        End If
        ' Explains the suffix added to linked keys in the item rows.
        If hasLinked <> 0 Then
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771136141)
            row += 1
            ReportCells(row, 1) = StringTable.GetString(1771136009)
        End If
        Exit Sub
' Outside quiet mode, a dialog is shown and ErrorCode is set to -3. In quiet mode the error is
' dropped and ErrorCode is left as it was.
L0:
        If ConfigFileLoader.ErrorMode <> ConfigFileLoader.QuietMode Then
            LineBreak = StringTable.GetString(1771173447)
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771141620)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771141409), MessageBoxButtons.OK, MessageBoxIcon.None)
            ErrorCode = -3
        End If
    End Sub

    ''' <summary>
    ''' Reloads the picker form from the list file at CurrentFileName, but only when that path
    ''' exists. ReadListFile has to run before DefaultFolder, ProductName and SourceLines are read.
    ''' The combo box is cleared and then refilled from SourceLines starting at index 2, skipping
    ''' blank lines. The log line prefix shows whether the file existed.
    ''' </summary>
    Public Sub RefreshEntryList()
        Dim index As Integer
        If FileOrDirectoryExists(CurrentFileName) Then
            ConfigFileLoader.ReadListFile()
            DirectoryPickerForm.GetInstance().ChooseButton.Text = ConfigFileLoader.DefaultFolder
            DirectoryPickerForm.GetInstance().PathInput.Text = ConfigFileLoader.ProductName
            DirectoryPickerForm.GetInstance().PathComboBox.Items.Clear()
            For index = 2 To UBound(SourceLines, 1)
                If Len(Trim(SourceLines(index))) <> 0 Then
                    DirectoryPickerForm.GetInstance().PathComboBox.Items.Add(SourceLines(index))
                End If
            Next
        End If
        ' If the file was missing, this uses whatever ProductName was already loaded, and a blank
        ' value empties the group caption.
        If Len(Trim(ConfigFileLoader.ProductName)) <> 0 Then
            DirectoryPickerForm.GetInstance().DirectoryGroup.Text = ConfigFileLoader.ProductName
        Else
            DirectoryPickerForm.GetInstance().DirectoryGroup.Text = ""
        End If
        If FileOrDirectoryExists(CurrentFileName) Then
            PrintLine(LogFileNumber, StringTable.GetString(1771141431) & ConfigFileLoader.ProductName & StringTable.GetString(1771141397) & CurrentFileName)
        Else
            PrintLine(LogFileNumber, StringTable.GetString(1771141497) & ConfigFileLoader.ProductName & StringTable.GetString(1771141397) & CurrentFileName)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the path names either an existing file or an existing directory.
    ''' </summary>
    Public Function FileOrDirectoryExists(ByVal target As String) As Boolean
        Dim exists As Boolean = False
        If File.Exists(target) Then
            exists = True
        ElseIf Directory.Exists(target) Then
            exists = True
        End If
        Return exists
    End Function

    ''' <summary>
    ''' GetAttr raises an error for a path it cannot read. The error handler turns that into False,
    ''' so only a path whose attributes could be read returns True.
    ''' </summary>
    Public Function IsAccessible(ByVal target As String) As Boolean
        IsAccessible = False
        On Error GoTo L0
        GetAttr(target)
        IsAccessible = True
        Exit Function
L0:
        IsAccessible = False
    End Function

    ''' <summary>
    ''' Sets position to the index of the last character of the last separator in ProjectPath by
    ''' scanning backward from the end. For example, "ab\cd" with a one-character separator gives 3.
    ''' When ProjectPath is empty or has no separator, position is left unchanged.
    ''' </summary>
    Public Sub FindLastSeparator(ByRef position As Integer)
        Dim index As Integer
        If Len(ProjectPath) And InStr(1, ProjectPath, StringTable.GetString(1771165662)) > 0 Then
            position = 0
            index = Len(ProjectPath)
            ' The loop ends as soon as a match sets position above zero. It always finds one,
            ' because InStr has already confirmed the separator is present.
            Do
                If Mid(ProjectPath, index, Len(StringTable.GetString(1771165662))) = StringTable.GetString(1771165662) Then
                    position = index + Len(StringTable.GetString(1771165662)) - 1
                Else
                    index -= 1
                End If
            Loop While position <= 0
        End If
    End Sub

End Module
