' Reads a fixed-column text report into per-item value arrays, then groups items into report
' categories and copies their figures into per-group rows of shared tables. ReadRecords fills
' values, LabelValues and LevelMatrix flags from the file open on FileHandle, and it stores
' CurrentColumn, which ComputeGroups later uses to index the levels table. ComputeGroups relies on
' MapCategory to turn an item number, or its code text, into a category, and MapCategory may defer
' to ClassifyCode's label search. KeywordFlags links categories to group numbers and can be
' rebuilt through FlagKeywords, while NormalizeLabel canonicalises group names. ApplyCrossLinks
' separately walks upward through level values to mark LinkTable entries, and nearly all state
' lives in module-level arrays, so call order matters.
Option Strict Off
Option Explicit On
Partial Module ReportBuilder




    ''' <summary>
    ''' Reads the report only when mode is nonzero or markMissing and extraFlag share a set bit;
    ''' otherwise it goes straight to the missing-value pass. Items firstItem..lastItem are matched
    ''' by the first LabelWidth characters of each line against itemNames, and a six-character
    ''' number at valueColumn becomes values(item). Any runtime error jumps to ErrorHandler, which
    ''' only sets ConfigFileLoader.ErrorFlag, so callers must check that flag rather than expect an
    ''' exception.
    ''' </summary>
    Public Sub ReadRecords(ByVal settings() As Integer, ByVal column As Integer, ByVal mode As Integer, ByVal markMissing As Integer, ByVal extraFlag As Integer, ByVal firstItem As Integer, ByVal lastItem As Integer, ByVal grid As Single(,), ByVal values() As Single, ByVal itemNames() As String, ByVal reservedA() As Integer, ByVal reservedB() As Integer)
        Dim nextColumn As Integer
        Dim itemIndex As Integer
        Dim labelIndex As Integer
        Dim labelValue As Single
        Dim headerText As String
        Dim skipLine As Integer
        Dim inSection As Integer
        Dim foundFlags() As Integer
        Dim fileKind As Integer
        Dim valueColumn As Integer
        Dim yearText As String
        Dim lineYear As Integer
        Dim lineText As String
        Dim scanIndex As Integer
        Dim labelCount As Integer
        Dim readFile As Integer

        nextColumn = 0
        itemIndex = 0
        labelIndex = 0
        labelValue = 0
        headerText = ""
        skipLine = 0
        inSection = 0
        fileKind = 0
        valueColumn = 0
        yearText = ""
        lineYear = 0
        lineText = ""
        scanIndex = 0
        labelCount = 0
        readFile = 0
        On Error GoTo ErrorHandler

        ' ComputeGroups indexes the levels table with CurrentColumn and CurrentColumn - 1, so this
        ' must be set before grouping runs.
        CurrentColumn = column
        Dim columnBuffer() As Single
        ReDim columnBuffer(CurrentColumn + 20)

        Dim offsetIndex As Integer

        If mode <> 0 Then
            readFile = 1
        End If

        ' Bitwise And: markMissing 1 with extraFlag 3 gives 1 and triggers a read, while 1 with 2
        ' gives 0.
        If (markMissing And extraFlag) <> 0 Then
            readFile = 1
        End If

        If readFile <> 0 Then
            If labelCount = 0 Then
                ' labelCount becomes the highest index in Labels holding a nonblank label, so
                ' trailing empty slots are never compared and index 0 is never used; if all are
                ' blank it stays 0 and label capture is skipped.
                scanIndex = UBound(Labels)

                Do While scanIndex >= 1
                    If Len(Labels(scanIndex)) Then
                        labelCount = scanIndex
                        Exit Do
                    End If
                    scanIndex = scanIndex - 1
                Loop
            End If

            ' The first line is discarded because the second read overwrites lineText, so the
            ' header examined is the file's second line; at end of file lineText keeps its
            ' previous value.
            If Not EOF(FileHandle) Then
                lineText = LineInput(FileHandle)
            End If

            If Not EOF(FileHandle) Then
                lineText = LineInput(FileHandle)
            End If

            ' A header mentioning LENDER means a 12-character label field, otherwise 8; numbers
            ' are read starting two columns after the label field.
            If InStr(1, UCase(lineText), "LENDER", CompareMethod.Binary) > 0 Then
                LabelWidth = 12
            Else
                LabelWidth = 8
            End If

            lineText = UCase(Trim(lineText))
            ' With LabelWidth 8 this parses columns 10 to 15 of the header.
            lineYear = CInt(ParseNumber(Mid(lineText, LabelWidth + 2, 6)))

            ' In a COMPLETED header the value column is found by searching for COMPLETED followed
            ' by the last two digits of settings(12); for 2024 that is COMPLETED24.
            If InStr(1, lineText, "COMPLETED", CompareMethod.Binary) > 0 Then
                yearText = LTrim(RTrim(Str(settings(12))))
                yearText = Right(yearText, 2)
                yearText = "COMPLETED" & yearText
                valueColumn = InStr(1, lineText, yearText, CompareMethod.Binary)

                ' If that heading is absent, the year printed in the header decides where values
                ' sit: a later year puts them right after the label field (one column further if
                ' that column holds a leading 0), otherwise in the last six characters of the
                ' line. The number found there is stored in settings(13) and widened below.
                If valueColumn = 0 Then
                    If lineYear > ParseNumber(yearText) Then
                        valueColumn = LabelWidth + 2
                        If Mid(lineText, LabelWidth + 2, 1) = "0" Then
                            valueColumn = LabelWidth + 3
                        End If

                        settings(13) = CInt(ParseNumber(Mid(lineText, valueColumn, 6)))
                    Else
                        valueColumn = Len(lineText) - 5
                        settings(13) = CInt(ParseNumber(Right(lineText, 6)))
                    End If

                    ' Two-digit values are widened: 25 becomes 2025 and 95 becomes 1995; values
                    ' from 1940 up pass through, and exactly 40 matches neither test and stays 40.
                    If settings(13) < 40 Then
                        settings(13) = settings(13) + 2000
                    End If

                    If settings(13) > 40 And settings(13) < 1940 Then
                        settings(13) = settings(13) + 1900
                    End If
                End If
            Else
                ' Outside COMPLETED headers the full trimmed text of settings(12), such as 2024,
                ' is searched for instead.
                yearText = LTrim(RTrim(Str(settings(12))))

                ' In the alternate format the value line is not the header: lines are skipped up
                ' to the marker line and the line after it is used (the marker itself if it ends
                ' the file, or the last line if no marker appears). The file is then closed, and
                ' OpenDataFile is called with kind 5 before the main loop reads FileHandle again.
                If AlternateFormat Then
                    Do
                        If Not EOF(FileHandle) Then
                            lineText = LineInput(FileHandle)
                        End If

                        If InStr(UCase(lineText), UCase("MORTGAGE 25 DOUBLE ENACTMENT TRANSACTION"), CompareMethod.Binary) Then
                            If EOF(FileHandle) Then
                                Exit Do
                            End If

                            lineText = LineInput(FileHandle)
                            Exit Do
                        End If
                    Loop While EOF(FileHandle) = False
                    FileClose(FileHandle)
                End If

                valueColumn = InStr(1, lineText, yearText, CompareMethod.Binary)

                ' Same fallback as the COMPLETED case, but the number stored in settings(13) here
                ' is not widened.
                If valueColumn = 0 Then
                    If lineYear > ParseNumber(yearText) Then
                        valueColumn = LabelWidth + 2

                        If Mid(lineText, LabelWidth + 2, 1) = "0" Then
                            valueColumn = LabelWidth + 3
                        End If

                        settings(13) = CInt(ParseNumber(Mid(lineText, valueColumn, 6)))
                    Else
                        valueColumn = Len(lineText) - 5
                        settings(13) = CInt(ParseNumber(Right(lineText, 6)))
                    End If
                End If

                If AlternateFormat Then
                    fileKind = 5
                    OpenDataFile(ConfigValues, fileKind, mode, markMissing, extraFlag)
                End If
            End If

            ' foundFlags records which items were matched in the file, so the final pass can tell
            ' a zero that was read from an item that never appeared.
            If markMissing Then
                ReDim foundFlags(lastItem)
            End If

            If AlternateFormat Then
                inSection = 0
                skipLine = 1
            End If

            ' Each line is uppercased and trimmed, tested against the skip rules, then used to
            ' fill LabelValues and values; DoEvents keeps the UI responsive during long files, and
            ' the loop ends at end of file or at a stop line below.
            Do
                Application.DoEvents()

                If Not EOF(FileHandle) Then
                    lineText = LineInput(FileHandle)
                End If

                lineText = RTrim(LTrim(UCase(lineText)))
                headerText = lineText
                ' Reset for every line, so each line is judged only by the rules that follow.
                skipLine = 0

                If markMissing Then
                    ' With markMissing set, a totals line ends the scan and nothing after it is
                    ' read.
                    If InStr(1, UCase(headerText), "TOTAL FROM OFFERS", CompareMethod.Binary) > 0 Or InStr(1, UCase(headerText), "TOTAL FROM SCHEDULE", CompareMethod.Binary) > 0 Then
                        skipLine = 1
                        Exit Do
                    End If

                    ' The first two characters select an entry of SkipFlags and a zero entry skips
                    ' the line; lines not starting with digits give Val 0 and are governed by
                    ' SkipFlags(0).
                    If SkipFlags(CInt(Val(Left(lineText, 2)))) = 0 Then
                        skipLine = 1
                    End If
                End If

                ' Once the marker line is seen in the alternate format, inSection stays 1, so that
                ' line and every later one are processed even when SkipFlags would skip them.
                If AlternateFormat Then
                    If InStr(1, UCase(lineText), "MORTGAGE 25 DOUBLE ENACTMENT TRANSACTION", CompareMethod.Binary) > 0 Then
                        inSection = 1
                    End If

                    If inSection = 1 Then
                        skipLine = 0
                    End If
                End If

                ' In the standard format with mode 1 the marker line ends the scan instead, so
                ' sections after it are ignored.
                If AlternateFormat = 0 And mode = 1 AndAlso InStr(1, UCase(lineText), "MORTGAGE 25 DOUBLE ENACTMENT TRANSACTION", CompareMethod.Binary) > 0 Then
                    skipLine = 1
                    Exit Do
                End If

                If valueColumn > 0 And skipLine = 0 Then
                    ' A label row updates LabelValues only with a nonzero value, so a later zero
                    ' cannot erase an earlier figure, and only the first matching label index is
                    ' updated.
                    If labelCount > 0 And Len(Trim(Mid(lineText, valueColumn, 6))) > 0 Then
                        labelValue = Val(Mid(lineText, valueColumn, 6))

                        For labelIndex = 1 To labelCount
                            If RTrim(Left(lineText, LabelWidth)) = Labels(labelIndex) Then
                                If labelValue = 0 Then
                                    Exit For
                                End If

                                LabelValues(labelIndex) = labelValue
                                Exit For
                            End If
                        Next
                    End If

                    ' Only items active in ActiveFlags row 0 are compared, and the search stops at
                    ' the first item whose trimmed name equals the label field, so later items
                    ' with the same name are never filled from this line.
                    For itemIndex = firstItem To lastItem
                        If ActiveFlags(0, itemIndex) Then
                            Application.DoEvents()

                            If RTrim(itemNames(itemIndex)) = RTrim(Left(lineText, LabelWidth)) Then
                                If Len(Trim(Mid(lineText, valueColumn, 6))) Then
                                    values(itemIndex) = Val(Mid(lineText, valueColumn, 6))

                                Else
                                    ' A blank value field means the figure is read eight columns
                                    ' further right, only if the line is long enough; valueColumn
                                    ' 10 reads columns 18 to 23 and needs at least 23 characters.
                                    ' LevelMatrix(5, item) = 1 marks this shifted read.
                                    nextColumn = valueColumn + 8

                                    If Len(lineText) >= nextColumn + 5 Then
                                        values(itemIndex) = Val(Mid(lineText, valueColumn + 8, 6))
                                        LevelMatrix(5, itemIndex) = 1
                                    End If
                                End If
                                If itemIndex - 30 >= firstItem Then
                                    offsetIndex = itemIndex - 30
                                End If

                                ' Set even when the value read is zero, which the final pass
                                ' relies on.
                                If markMissing Then
                                    foundFlags(itemIndex) = 1
                                End If

                                Exit For
                            End If
                        End If
                    Next
                End If
            Loop While Not EOF(FileHandle)
        End If

        ' Without markMissing the arrays are left as read.
        If markMissing = 0 Then
            Exit Sub
        End If

        ' foundFlags is still unallocated when no file was read, so every item then counts as not
        ' found.
        If foundFlags Is Nothing Then
            ReDim foundFlags(lastItem)
        End If

        For itemIndex = firstItem To lastItem
            ' An item still at zero takes the LabelValues entry whose CategoryNames entry, at the
            ' same index, equals its trimmed name; zero label values are not copied, and nothing
            ' is copied when no labels were read.
            If labelCount > 0 Then
                For labelIndex = 1 To labelCount
                    If RTrim(itemNames(itemIndex)) = CategoryNames(labelIndex) And values(itemIndex) = 0 Then
                        If LabelValues(labelIndex) = 0 Then
                            Exit For
                        End If

                        values(itemIndex) = LabelValues(labelIndex)
                        Exit For
                    End If
                Next
            End If

            ' Active items left at zero are marked in LevelMatrix row 2: 1 when the item was
            ' matched in the file but stayed zero, 2 when it never appeared.
            If ActiveFlags(0, itemIndex) Then
                If values(itemIndex) = 0 Then
                    If foundFlags(itemIndex) Then
                        LevelMatrix(2, itemIndex) = 1

                    Else
                        LevelMatrix(2, itemIndex) = 2
                    End If
                End If
            End If
        Next
        foundFlags = Nothing
        Exit Sub
' The routine returns normally with only ErrorFlag set, leaving the arrays partly filled.
ErrorHandler:
        ConfigFileLoader.ErrorFlag = 1

    End Sub

    ''' <summary>
    ''' Rewrites a label to a canonical name when it contains one of several phrases, compared in
    ''' uppercase, then stores it at targets(positions(position)). Checks run in order on the
    ''' already replaced text, so DEATH GRANT becomes DEATH CERTIFICATE and then matches DEATH CERT
    ''' without further change. A label matching none is stored unchanged in its original case;
    ''' ComputeGroups passes groupNames, groupOf and a category, so the result replaces the name
    ''' just given to that category's group.
    ''' </summary>
    Public Sub NormalizeLabel(ByRef label As String, ByVal targets As String(), ByVal positions() As Integer, ByVal position As Integer)
        If InStr(1, UCase(label), "DEATH OF SPOUSE", CompareMethod.Binary) > 0 Then
            label = "DEATH OF JOINT TENANT"
        End If

        If InStr(1, UCase(label), "DEATH GRANT", CompareMethod.Binary) > 0 Then
            label = "DEATH CERTIFICATE"
        End If

        If InStr(1, UCase(label), "DEATH CERT", CompareMethod.Binary) > 0 Then
            label = "DEATH CERTIFICATE"
        End If

        If InStr(1, UCase(label), "MORTGAGE DEED", CompareMethod.Binary) > 0 Then
            label = "MORTGAGE"
        End If

        If InStr(1, UCase(label), "DISCHARGE OF JOINT ACCOUNTS", CompareMethod.Binary) > 0 Then
            label = "MORTGAGE"
        End If

        targets(positions(position)) = label
    End Sub

    ''' <summary>
    ''' Writes group number index into each KeywordFlags slot of the given row whose keyword occurs
    ''' in names(index); one name can fill several slots, e.g. MORTGAGE sets slots 10, 11 and 12.
    ''' ComputeGroups calls this for groups in ascending order, so the highest-numbered matching
    ''' group ends up in each slot, and slots whose keyword no name contains keep what the caller
    ''' put there.
    ''' </summary>
    Public Sub FlagKeywords(ByVal names() As String, ByVal index As Integer, ByVal row As Integer)
        If InStr(1, UCase(names(index)), "TENANCY", CompareMethod.Binary) > 0 Then
            KeywordFlags(row, 1) = index
        End If

        If InStr(1, UCase(names(index)), "DEATH OF SPOUSE", CompareMethod.Binary) > 0 Then
            KeywordFlags(row, 2) = index
            KeywordFlags(row, 3) = index
        End If

        If InStr(1, UCase(names(index)), "DEATH OF JOINT TENANT", CompareMethod.Binary) > 0 Then
            KeywordFlags(row, 3) = index
            KeywordFlags(row, 2) = index
        End If

        If InStr(1, UCase(names(index)), "PROBATE ADMON", CompareMethod.Binary) > 0 Then
            KeywordFlags(row, 4) = index
        End If

        If InStr(1, UCase(names(index)), "CERTIFICATE OF", CompareMethod.Binary) > 0 Then
            KeywordFlags(row, 5) = index
        End If

        If InStr(1, UCase(names(index)), "COVENANT", CompareMethod.Binary) > 0 Then
            KeywordFlags(row, 6) = index
        End If

        If InStr(1, UCase(names(index)), "SEVERANCE", CompareMethod.Binary) > 0 Then
            KeywordFlags(row, 7) = index
        End If

        If InStr(1, UCase(names(index)), "DEATH GRANT", CompareMethod.Binary) > 0 Then
            KeywordFlags(row, 8) = index
            KeywordFlags(row, 9) = index
        End If

        If InStr(1, UCase(names(index)), "MORTGAGE", CompareMethod.Binary) > 0 Then
            KeywordFlags(row, 10) = index
            KeywordFlags(row, 11) = index
            KeywordFlags(row, 12) = index
        End If
    End Sub

    ''' <summary>
    ''' Runs in two stages selected by options(5). With 0, each item's category is mapped straight
    ''' to a group through KeywordFlags or ForcedValue in row ConfigFileLoader.Index of groupMap,
    ''' and the routine returns. With any other value, category totals decide a fresh set of groups,
    ''' row-0 data of several tables is copied into each item's group row, and groupCount and
    ''' surplusGroup are returned; mode leaves as 2 whenever it arrives nonzero and no early exit
    ''' occurs first.
    ''' </summary>
    Public Sub ComputeGroups(ByVal options() As Integer, ByVal status() As Integer, ByRef mode As Integer, ByVal markActive As Integer, ByVal reservedA As Integer, ByVal reservedB As Integer, ByVal reservedC As Integer, ByVal firstItem As Integer, ByVal lastItem As Integer, ByVal groupMap(,) As Integer, ByVal amounts(,) As Double, ByVal levels(,,) As Single, ByRef groupCount As Integer, ByRef surplusGroup As Integer, ByVal reservedD As Integer, ByVal reservedTotals() As Double, ByVal reservedGrid(,) As Single, ByVal groupNames() As String, ByVal reservedFlags() As Integer, ByVal itemNames() As String, ByVal itemCodes() As String)
        Dim itemIndex As Integer, category As Integer, groupOf() As Integer, nameText As String, groupNumber As Integer, categoryCount As Integer, itemNumber As Integer, flagRow As Integer, largestGroup As Integer, categoryTotals() As Integer, amount As Double, smallTotal As Double, threshold As Double, grandTotal As Double

        Dim instalmentGroup As Integer
        instalmentGroup = 0
        nameText = ""

        Dim largestCategory As Integer

        smallTotal = 0
        largestCategory = 0
        largestGroup = 0
        Dim largestTotal As Double
        largestTotal = 0
        groupNumber = 0

        threshold = 0
        grandTotal = 0
        amount = 0
        categoryCount = 0

        category = 0
        itemNumber = 0
        itemIndex = 0

        flagRow = 0

        On Error GoTo ErrorHandler


        ' flagRow picks the KeywordFlags row: 1 for nonzero mode, 2 for zero, and 0 in the
        ' alternate format regardless of mode.
        If mode Then
            flagRow = 1

        Else
            flagRow = 2

        End If

        If AlternateFormat Then
            flagRow = 0
        End If

        If options(5) = 1 Then
            status(7) = 1
        ElseIf options(5) = 0 Then

            ' category is not reset between items, so an item number that MapCategory leaves
            ' unassigned keeps the previous item's category.
            For itemIndex = firstItem To lastItem
                Application.DoEvents()
                itemNumber = itemIndex

                MapCategory(mode, markActive, itemNumber, category, itemCodes)

                If category <> 0 Then

                    If ForcedValue Then
                        groupMap(ConfigFileLoader.Index, itemIndex) = ForcedValue
                    Else
                        groupMap(ConfigFileLoader.Index, itemIndex) = KeywordFlags(flagRow, category)
                    End If

                    ' An item with a nonzero amount whose category leads to group 0 stops the
                    ' routine: the user is told, ErrorCode becomes -2 and mode is left unpromoted.
                    If (groupMap(ConfigFileLoader.Index, itemIndex) = 0) And Math.Abs(amounts(0, itemIndex)) > 0.00001 Then
                        LineBreak = Chr(39)
                        ConfigFileLoader.ErrorMessage = "Installment Column is not numeric." & LineBreak & LineBreak & " type in installment column header for the program to determine the column number."
                        MessageBox.Show(ConfigFileLoader.ErrorMessage, "INCORRECT Installment COLUMN", MessageBoxButtons.OK, MessageBoxIcon.None)
                        ErrorCode = -2
                        Exit Sub
                    End If
                End If
            Next
        End If

        ' From here MapCategory sees mode 2, so grouping uses the mode 2 table and ClassifyCode
        ' even when the caller passed another nonzero mode.
        If mode Then
            mode = 2
        End If

        If options(5) = 0 Then
            Exit Sub
        End If

        ' categoryCount starts at 0, so this always sets a default: 11 for nonzero mode, 15
        ' otherwise, 12 in the alternate format.
        If categoryCount <= 0 Then

            If mode Then
                categoryCount = 11

            Else
                categoryCount = 15
            End If

            If AlternateFormat Then
                categoryCount = 12
            End If
        End If

        ' Sized to at least 15 so code-derived categories up to 15 can be summed even when the
        ' default count is smaller.
        ReDim categoryTotals(Math.Max(categoryCount, 15))
        Dim highestCategory As Integer
        highestCategory = 0

        ' Amounts within 0.00001 of zero are left out of both grandTotal and the category totals.
        For itemIndex = firstItem To lastItem
            If Math.Abs(amounts(0, itemIndex)) > 0.00001 Then
                amount = amounts(0, itemIndex)
                grandTotal = grandTotal + amounts(0, itemIndex)

            Else
                amount = 0
            End If

            If amount <> 0 Then
                itemNumber = itemIndex

                MapCategory(mode, markActive, itemNumber, category, itemCodes)
                categoryTotals(category) += amount

                If category > highestCategory Then
                    highestCategory = category
                End If
            End If
        Next

        ' categoryCount becomes the highest category seen among items with a nonzero amount.
        If highestCategory > 0 Then
            categoryCount = highestCategory
        End If

        ' A category becomes its own group when its total reaches 5% of grandTotal, and groups are
        ' numbered in category order. Example: totals 6000, 3500, 300 and 200 give grandTotal
        ' 10000 and threshold 500, so categories 1 and 2 become groups 1 and 2 and the other two
        ' add up to 500.
        threshold = grandTotal / 20
        ReDim groupOf(15)
        For itemIndex = 1 To categoryCount
            If categoryTotals(itemIndex) >= threshold Then
                groupNumber = groupNumber + 1
                groupOf(itemIndex) = groupNumber

                ' Ties keep the earliest category as the largest.
                If categoryTotals(itemIndex) > largestTotal Then
                    largestTotal = categoryTotals(itemIndex)
                    largestGroup = groupNumber
                    largestCategory = itemIndex
                End If
            Else
                smallTotal = smallTotal + categoryTotals(itemIndex)
            End If
        Next

        ' Small categories get their own surplus group only when their sum exceeds the threshold;
        ' in the example 500 is not above 500, so categories 3 and 4 join group 1. If grandTotal
        ' is zero or negative, every category meets the threshold and gets its own group.
        If smallTotal > threshold Then
            groupNumber = groupNumber + 1
            surplusGroup = groupNumber

        Else
            surplusGroup = largestGroup
        End If

        For itemIndex = 1 To categoryCount
            If groupOf(itemIndex) = 0 Then
                groupOf(itemIndex) = surplusGroup
            End If
        Next

        ' groupCount includes the surplus group only when one was created.
        groupCount = groupNumber

        For itemIndex = firstItem To lastItem
            itemNumber = itemIndex
            MapCategory(mode, markActive, itemNumber, category, itemCodes)

            ' Each item's row-0 data is copied into its group's row; zero or nonpositive source
            ' entries are skipped, so they never overwrite values already in the group row.
            If category > 0 And groupOf(category) > 0 Then
                groupMap(groupOf(category), itemIndex) = groupOf(category)

                ' Filled only where no positive group is recorded yet, so earlier mappings are
                ' kept.
                If KeywordFlags(flagRow, category) <= 0 Then

                    KeywordFlags(flagRow, category) = groupOf(category)
                End If

                ' A group is named after the first item, in item order, that falls into it, with
                ' one trailing space removed.
                If Len(Trim(groupNames(groupOf(category)))) = 0 Then
                    nameText = itemNames(itemIndex)

                    If nameText.EndsWith(" ") Then nameText = Left(nameText, Len(nameText) - 1)

                    groupNames(groupOf(category)) = nameText

                    ' In mode 2 NormalizeLabel overwrites the name just stored with its canonical
                    ' form.
                    If mode = 2 Then
                        NormalizeLabel(nameText, groupNames, groupOf, category)
                    End If

                    ' groupMap(g, item) was just set to g, so this asks whether the group is the
                    ' surplus group; if that is the largest group it gains a TOTAL suffix,
                    ' otherwise it becomes SURPLUS/(DEFICIT).
                    If groupMap(groupOf(category), itemIndex) = surplusGroup Then
                        If surplusGroup = largestGroup Then
                            groupNames(groupOf(category)) = groupNames(groupOf(category)) & " TOTAL"
                        Else
                            groupNames(groupOf(category)) = "SURPLUS/(DEFICIT)"
                        End If
                    End If
                End If

                If amounts(0, itemIndex) Then
                    amounts(groupOf(category), itemIndex) = amounts(0, itemIndex)
                End If

                If Override Then
                    If ScoreTable(0, itemIndex) Then
                        ScoreTable(groupOf(category), itemIndex) = ScoreTable(0, itemIndex)
                    End If
                End If

                If CodeTable(0, itemIndex) Then
                    CodeTable(groupOf(category), itemIndex) = CodeTable(0, itemIndex)
                End If

                If levels(0, CurrentColumn - 1, itemIndex) > 0 Then
                    levels(groupOf(category), CurrentColumn - 1, itemIndex) = levels(0, CurrentColumn - 1, itemIndex)
                End If

                If levels(0, CurrentColumn, itemIndex) > 0 Then
                    levels(groupOf(category), CurrentColumn, itemIndex) = levels(0, CurrentColumn, itemIndex)
                End If

                If markActive Then
                    ActiveFlags(groupOf(category), itemIndex) = 1
                End If
            End If
        Next

        ' When small categories were folded into the largest group, its name is rebuilt from the
        ' first item of the largest category, because the group's first item may come from a small
        ' category placed earlier.
        If surplusGroup = largestGroup Then
            For itemIndex = firstItem To lastItem
                itemNumber = itemIndex
                MapCategory(mode, markActive, itemNumber, category, itemCodes)

                If largestCategory = category Then
                    nameText = itemNames(itemIndex)

                    If nameText.EndsWith(" ") Then nameText = Left(nameText, Len(nameText) - 1)
                    groupNames(largestGroup) = nameText
                    groupNames(largestGroup) = groupNames(largestGroup) & " TOTAL"
                    Exit For
                End If
            Next

            ' In the alternate format with mode 2, KeywordFlags row 0 is rebuilt: all twelve slots
            ' first point at the group named with INSTALMENT AMOUNT B (0 if none), then
            ' FlagKeywords overrides slots whose keyword appears in a group name.
            If AlternateFormat = 1 And mode = 2 Then
                For itemIndex = 1 To groupNumber
                    If InStr(1, UCase(groupNames(itemIndex)), "INSTALMENT AMOUNT B", CompareMethod.Binary) > 0 Then
                        instalmentGroup = itemIndex
                        Exit For
                    End If
                Next

                For itemIndex = 1 To 12
                    KeywordFlags(flagRow, itemIndex) = instalmentGroup
                Next

                For itemIndex = 1 To groupNumber
                    FlagKeywords(groupNames, itemIndex, flagRow)
                Next
            End If
        End If

        status(7) = 1

        ' The shared per-category arrays only grow: they are resized, keeping contents, when
        ' categoryCount exceeds ItemCount.
        If ItemCount >= categoryCount Then
            Exit Sub
        End If

        ItemCount = categoryCount
        ReDim Preserve BaseAmounts(ItemCount), Averages(ItemCount), FinalAmounts(ItemCount), BaseFactors(ItemCount), BaseTotals(ItemCount)

        Exit Sub
' Errors end the routine with ErrorFlag set, and status(7) is then left as it was.
ErrorHandler:
        ConfigFileLoader.ErrorFlag = 1

    End Sub

    ''' <summary>
    ''' Starting at ItemLabels(code) and moving down to index 101, the first label containing one of
    ''' the listed phrases sets kind and ends the search, with phrases tested in the order shown. If
    ''' code is below 101 or no label matches, kind keeps its incoming value, and code 297 always
    ''' ends as kind 6. Example: if label 250 has none of the phrases but label 248 contains DEED
    ''' POLL, code 250 gets kind 5.
    ''' </summary>
    Public Sub ClassifyCode(ByVal code As Integer, ByRef kind As Integer)
        Dim index As Integer

        index = code

        Do While index >= 101
            If InStr(1, ItemLabels(index), "ESTATE CONTRACT", CompareMethod.Binary) > 0 Then
                kind = 1
                Exit Do
            End If

            If InStr(1, ItemLabels(index), "MORTGAGE ESTATE", CompareMethod.Binary) > 0 Then
                kind = 3
                Exit Do
            End If

            If InStr(1, ItemLabels(index), "MORTGAGE 25", CompareMethod.Binary) > 0 Then
                kind = 3
                Exit Do
            End If

            If InStr(1, ItemLabels(index), "PROBATE ADMON", CompareMethod.Binary) > 0 Then
                kind = 4
                Exit Do
            End If

            If InStr(1, ItemLabels(index), "DEED POLL", CompareMethod.Binary) > 0 Then
                kind = 5
                Exit Do
            End If

            If InStr(1, ItemLabels(index), "ASSENT TO", CompareMethod.Binary) > 0 Then
                kind = 6
                Exit Do
            End If


            If InStr(1, ItemLabels(index), "SEVERANCE", CompareMethod.Binary) > 0 Then
                kind = 7
                Exit Do
            End If


            If InStr(1, ItemLabels(index), "TRUST DEED", CompareMethod.Binary) > 0 Then
                kind = 8
                Exit Do
            End If


            If InStr(1, ItemLabels(index), "SHARE CERT", CompareMethod.Binary) > 0 Then
                kind = 9
                Exit Do
            End If

            If InStr(1, ItemLabels(index), "MORTGAGE BOND", CompareMethod.Binary) > 0 Then
                kind = 10
                Exit Do
            End If

            If InStr(1, ItemLabels(index), "MEMORANDUM OF LOAN", CompareMethod.Binary) > 0 Then
                kind = 11
                Exit Do
            End If

            If InStr(1, ItemLabels(index), "DEED OF TRUST", CompareMethod.Binary) > 0 Then
                kind = 12
                Exit Do
            End If
            index += -1
        Loop

        If code = 297 Then
            kind = 6
        End If
    End Sub

    ''' <summary>
    ''' Assigns a category by item-number range tables chosen by mode and the alternate format, or,
    ''' with mode 0, from the item's code text. Numbers in no range leave category as passed in, and
    ''' within each table later tests override earlier ones, so the order of the If blocks matters.
    ''' </summary>
    Public Sub MapCategory(ByVal mode As Integer, ByVal useCodes As Integer, ByVal itemNumber As Integer, ByRef category As Integer, ByVal codes() As String)

        ' Mode 2 table: the broad 285-and-above rule is overridden afterwards, giving 299 category
        ' 0, 297 and 298 category 5, and 300 to 355 smaller categories; item 300 is first set to
        ' 8, then to 1.
        If mode Then
            If mode = 2 Then
                If itemNumber <= 188 Then
                    category = 1
                End If

                If itemNumber >= 190 And itemNumber <= 218 Then
                    category = 2
                End If
                If itemNumber >= 220 And itemNumber <= 242 Then
                    category = 3
                End If

                If itemNumber >= 245 And itemNumber <= 251 Then
                    category = 4
                End If

                If itemNumber >= 255 And itemNumber <= 259 Then
                    category = 5
                End If

                If itemNumber >= 260 And itemNumber <= 278 Then
                    category = 6
                End If

                If itemNumber >= 280 And itemNumber <= 284 Then
                    category = 7
                End If

                If itemNumber >= 285 Then
                    category = 8
                End If

                If itemNumber = 299 Then
                    category = 0
                End If

                If itemNumber = 297 Or itemNumber = 298 Then
                    category = 5
                End If

                If itemNumber >= 300 And itemNumber <= 335 Then
                    category = 1
                End If
                If itemNumber = 336 Then
                    category = 2
                End If
                If itemNumber >= 337 And itemNumber <= 344 Then
                    category = 4
                End If
                If itemNumber >= 345 And itemNumber <= 351 Then
                    category = 6
                End If
                If itemNumber >= 352 And itemNumber <= 354 Then
                    category = 7
                End If
                If itemNumber = 355 Then
                    category = 8
                End If

                ' Runs last, so a phrase found in the labels at or below this item replaces the
                ' range result, including the 0 given to 299.
                ClassifyCode(itemNumber, category)

                Exit Sub
            End If

            ' Alternate table, for nonzero modes other than 2: categories 1 to 12, with gaps such
            ' as 193 to 194 and 288 to 289, and numbers above 355 left unassigned before
            ' ClassifyCode runs.
            If AlternateFormat Then
                If itemNumber <= 188 Then
                    category = 1
                End If

                If itemNumber >= 190 And itemNumber <= 192 Then
                    category = 2
                End If
                If itemNumber >= 195 And itemNumber <= 218 Then
                    category = 3
                End If
                If itemNumber >= 220 And itemNumber <= 242 Then
                    category = 4
                End If
                If itemNumber >= 244 And itemNumber <= 251 Then
                    category = 5
                End If
                If itemNumber >= 255 And itemNumber <= 259 Then
                    category = 6
                End If
                If itemNumber >= 260 And itemNumber <= 278 Then
                    category = 7
                End If
                If itemNumber = 280 Then
                    category = 8
                End If
                If itemNumber >= 281 And itemNumber <= 284 Then
                    category = 9
                End If
                If itemNumber >= 285 And itemNumber <= 287 Then
                    category = 10
                End If
                If itemNumber >= 290 And itemNumber <= 292 Then
                    category = 11
                End If
                If itemNumber = 295 Then
                    category = 12
                End If
                If itemNumber = 296 Then
                    category = 10
                End If
                If itemNumber = 297 Then
                    category = 6
                End If
                If itemNumber = 299 Then
                    category = 0
                End If
                If itemNumber >= 300 And itemNumber <= 335 Then
                    category = 1
                End If
                If itemNumber = 336 Then
                    category = 3
                End If
                If itemNumber >= 337 And itemNumber <= 344 Then
                    category = 5
                End If
                If itemNumber >= 345 And itemNumber <= 351 Then
                    category = 7
                End If
                If itemNumber = 352 Then
                    category = 8
                End If
                If itemNumber >= 353 And itemNumber <= 354 Then
                    category = 9
                End If
                If itemNumber = 355 Then
                    category = 12
                End If

                ClassifyCode(itemNumber, category)
                Exit Sub
            End If

            ' Standard table for other nonzero modes: categories 1 to 11 and no ClassifyCode step;
            ' 299 gives 0, and 297, 298 and numbers from 300 up are left unassigned.
            If itemNumber <= 189 Then
                category = 1
            End If

            If itemNumber >= 190 And itemNumber <= 192 Then
                category = 2
            End If
            If itemNumber >= 195 And itemNumber <= 197 Then
                category = 3
            End If
            If itemNumber >= 200 And itemNumber <= 228 Then
                category = 4
            End If
            If itemNumber >= 230 And itemNumber <= 256 Then
                category = 5
            End If
            If itemNumber >= 260 And itemNumber <= 269 Then
                category = 6
            End If
            If itemNumber >= 270 And itemNumber <= 274 Then
                category = 7
            End If
            If itemNumber >= 280 And itemNumber <= 290 Then
                category = 8
            End If
            If itemNumber = 291 Then
                category = 9
            End If
            If itemNumber >= 293 And itemNumber <= 295 Then
                category = 10
            End If
            If itemNumber = 296 Then
                category = 11
            End If
            If itemNumber = 299 Then
                category = 0
                Exit Sub
            End If
        Else
            ' Mode 0 takes the category from the first two characters of the code, so 07 gives 7
            ' and 3A gives 3, and an empty code gives 15; with useCodes 0 the category is left
            ' unchanged.
            If useCodes Then
                If Len(codes(itemNumber)) Then
                    category = CInt(Val(Left(codes(itemNumber), 2)))
                Else
                    category = 15
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Walks upward from row towards firstRow through rows of group groupIndex and sets
    ''' LinkTable(groupIndex, index) = groupIndex for qualifying rows whose name is contained in
    ''' names(row). currentLevel is ByRef and ends at the level reached, linkState is reset to 0 on
    ''' each step, and the incoming index value is ignored because index is the loop variable.
    ''' </summary>
    Public Sub ApplyCrossLinks(ByVal groupIndex As Integer, ByVal levels() As Integer, ByVal row As Integer, ByRef currentLevel As Integer, ByVal index As Integer, ByVal firstRow As Integer, ByRef linkState As Integer, ByVal groupOf(,) As Integer, ByVal amounts(,) As Double, ByVal excluded(,) As Integer, ByVal locked(,) As Integer, ByVal minimum As Double, ByVal names() As String)
        ' Groups with no members are skipped.
        If GroupCounts(groupIndex) <= 0 Then
            Exit Sub
        End If

        currentLevel = levels(row)

        For index = row - 1 To firstRow Step -1
            linkState = 0

            Application.DoEvents()

            ' Only rows in this group with a level below currentLevel are considered, and each
            ' lowers currentLevel by exactly 1, not to its own level. Example: row 10 at level 3;
            ' row 9 at level 2 is considered and currentLevel becomes 2, row 8 at level 2 is
            ' passed over, row 7 at level 1 makes it 1, and a level-0 row 6 ends the walk.
            If groupOf(groupIndex, index) = groupIndex And levels(index) < currentLevel Then
                currentLevel = currentLevel - 1

                ' A level-0 row ends the walk before any link check on it.
                If levels(index) = 0 Then
                    Exit Sub
                End If

                ' Only positive, non-excluded, unlocked amounts can link. Below minimum, name
                ' containment alone suffices; otherwise row must also be deeper than both this row
                ' and row + 1, so levels must have an entry at row + 1.
                If amounts(groupIndex, index) > 0.00001 And excluded(groupIndex, index) = 0 And locked(groupIndex, index) = 0 Then
                    If amounts(groupIndex, index) < minimum Then
                        If InStr(1, names(row), names(index), CompareMethod.Binary) > 0 Then
                            LinkTable(groupIndex, index) = groupIndex
                        End If
                    ElseIf (levels(index) < levels(row) And levels(row + 1) < levels(row)) And InStr(1, names(row), names(index), CompareMethod.Binary) Then
                        LinkTable(groupIndex, index) = groupIndex
                    End If
                End If
            End If
        Next
    End Sub

End Module
