' Loads a settings file from the base folder into the shared ReportBuilder state and sizes the
' working arrays that later steps fill. It writes the environment to the log, resets flags that
' only a keyword can set, clears the read-only bit on seven candidate files, and then reads the
' first candidate line by line. Each line goes to the first keyword branch whose test matches. A
' line that matches no keyword can open an item section, and that section can lead into a grouping
' section. After the file is closed it fills undated year entries, derives CurrentIndex when the
' file gave none, and re-dimensions the arrays.
Partial Public Module ConfigFileLoader
    ''' <summary>
    ''' BasePath and LogFileNumber must be set before this runs, because every candidate path is
    ''' built from BasePath and every log line goes to LogFileNumber. Any runtime error jumps to L1,
    ''' which sets ErrorFlag to 1 and skips everything still ahead, including LoadedFlag and the
    ''' array sizing.
    ''' </summary>
    Public Sub LoadDataFile()

        Dim nextYear As Integer = 0
        Dim rangeYear As Integer = 0
        Dim rangeMonth As Integer = 0
        Dim rangeDay As Integer = 0
        Dim lastDated As Integer = 0
        Dim secondPart As Integer = 0
        Dim firstPart As Integer = 0
        Dim separator As String = ""
        Dim dateText As String = ""
        Dim buildYears As Integer = 0
        Dim filledCount As Integer = 0
        Dim spanLength As Integer = 0
        Dim attributes As Integer = 0
        Dim candidateFile As String = ""
        Dim candidateFiles() As String = Nothing
        Dim reportValue As Object = Nothing
        On Error GoTo L1
        ' These lines record the shared values as they stand before loading, so the log can be
        ' compared with the matching block written after loading.
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771164903) & ReportBuilder.ReportName & StringTable.GetText(1771164883) & ReportBuilder.CurrentStatus)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771164724) & ReportBuilder.ReportName)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771164698) & DefaultFolder)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771164772) & ReferenceFile)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771164750) & CurDir())
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771164753) & ReportBuilder.WorkingFolder)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771165112) & ReportBuilder.Tally)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771165059) & ReportBuilder.BasePath)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771165164) & Convert.ToString(reportValue))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771166221))
        Dim lineText As String = ""
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim valueText As String = ""
        Dim listText As String = ""
        Dim position As Integer = 0
        Dim groupText As String = ""
        Dim span As Integer = 0
        Dim token As String = ""
        Dim savedIndex As Integer = 0
        Dim savedCounter As Integer = 0
        ' These fields change only when their keyword appears, so they are reset here to keep
        ' values from an earlier load from carrying over. GroupCounter, Mode, Category, Basis,
        ' LayoutCode and the tertiary and quaternary contacts are not reset and keep their
        ' previous values if the file leaves them out.
        ReportBuilder.SkipFlag = 0
        ReportBuilder.ExtendedFlag = 0
        ReportBuilder.Annotation = ""
        ReportBuilder.PrimaryContactFlag = 0
        ReportBuilder.SecondaryContactFlag = 0
        ReportBuilder.PrimaryContact = ""
        ReportBuilder.SecondaryContact = ""
        SectionFound = 0
        ' CurrentIndex is zeroed so that the derivation after loading can tell whether the file
        ' supplied a value.
        ReportBuilder.CurrentIndex = 0
        ReportBuilder.ItemCount = 0
        ' Index is shared state that the item section and the blank-slot scan both overwrite, so
        ' its value is saved here and restored near the end.
        If Index > 0 Then savedIndex = Index
        If j > 0 Then savedCounter = j
        If ReportBuilder.ItemCount > 0 Then position = ReportBuilder.ItemCount
        ' ReDim(7) gives indices 0 to 7. Slot 0 is left unused so that the candidates match the
        ' loop counter 1 to 7.
        ReDim candidateFiles(7)
        candidateFiles(1) = ReportBuilder.BasePath & StringTable.GetText(1771166345)
        candidateFiles(2) = ReportBuilder.BasePath & StringTable.GetText(1771174335)
        candidateFiles(3) = ReportBuilder.BasePath & StringTable.GetText(1771165131)
        candidateFiles(4) = ReportBuilder.BasePath & StringTable.GetText(1771165146)
        candidateFiles(5) = ReportBuilder.BasePath & StringTable.GetText(1771174314)
        candidateFiles(6) = ReportBuilder.BasePath & StringTable.GetText(1771174287)
        candidateFiles(7) = ReportBuilder.BasePath & StringTable.GetText(1771164975)
        For j = 1 To 7
            candidateFile = candidateFiles(j)
            If ReportBuilder.FileOrDirectoryExists(candidateFile) Then
                ' The And mask isolates the read-only bit. SetAttr with vbNormal then clears every
                ' attribute of that file, not only read-only.
                attributes = GetAttr(candidateFile) And vbReadOnly
                If attributes = vbReadOnly Then
                    SetAttr(candidateFile, vbNormal)
                End If
            End If
        Next j
        ' Only the first candidate is parsed. The other six only have their read-only bit cleared.
        ReportBuilder.CurrentFileName = ReportBuilder.BasePath & StringTable.GetText(1771166345)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771164990) & ReportBuilder.CurrentFileName)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771166221))
        ' When the file is missing, all parsing is skipped, but LoadedFlag, the CurrentIndex
        ' derivation and the array sizing below still run using the reset and carried-over values.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.CurrentFileName) Then
            ' The handle is kept in shared state so that the L1 error path can close it.
            ReportBuilder.FileHandle = FreeFile()
            ReportBuilder.FileName = ""
            ' Item numbers read from the file index ItemTexts directly. A number outside the
            ' array's bounds raises an error, which goes to L1.
            For j = 1 To 150
                ReportBuilder.ItemTexts(j) = ""
            Next j
            ' The lookup arrays are cleared so that an entry the file never mentions reads as
            ' blank or 0 instead of a value left from an earlier load.
            For i = LBound(ReportBuilder.InputLines) To UBound(ReportBuilder.InputLines)
                ReportBuilder.InputLines(i) = ""
            Next i
            For i = LBound(ReportBuilder.ItemGroups) To UBound(ReportBuilder.ItemGroups)
                ReportBuilder.ItemGroups(i) = 0
            Next i
            For i = LBound(ReportBuilder.YearSlots) To UBound(ReportBuilder.YearSlots)
                ReportBuilder.YearSlots(i) = 0
            Next i
            For i = LBound(ReportBuilder.SlotYears) To UBound(ReportBuilder.SlotYears)
                ReportBuilder.SlotYears(i) = 0
            Next i
            ReportBuilder.CompactFlag = 0
            FileOpen(ReportBuilder.FileHandle, ReportBuilder.CurrentFileName, OpenMode.Input)
            ' The first line is read and thrown away, so a keyword on it is never matched.
            If Not EOF(ReportBuilder.FileHandle) Then lineText = LineInput(ReportBuilder.FileHandle)
            ' Branches are tested in order and only the first match runs. A line holding two
            ' keywords is handled by the earlier branch, so reordering the branches changes the
            ' results.
            Do Until EOF(ReportBuilder.FileHandle)
                lineText = LineInput(ReportBuilder.FileHandle)
                ' The keyword is searched for in the upper-cased line, but the value is cut from
                ' the original line, so the value keeps its case.
                If InStr(1, UCase(lineText), StringTable.GetText(1771164930)) > 0 Then
                    ' The value is everything after the first separator. With the separator at
                    ' position 5 of an 8-character line and a one-character separator, Mid returns characters 6 to 8.
                    ' If there is no separator, InStr gives 0 and the line from the separator length on is returned.
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    ReportBuilder.ReportName = LTrim(RTrim(valueText))
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771164951)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    ' Val reads the leading number and ignores the rest; for example a value of
                    ' 2015 gives 2015. Text that does not start with a digit gives 0.
                    ReportBuilder.GroupCounter = Val(valueText)
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165052)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    ReportBuilder.CurrentIndex = Val(valueText)
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165019)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    ReportBuilder.Mode = Val(valueText)
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165359)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    ReportBuilder.Category = Val(valueText)
                    ' The tests run in order: 3 becomes 1, any value of 5 or more becomes 2, and 4
                    ' becomes 0. For example 6 becomes 2. The values 0, 1 and 2 and negative
                    ' numbers pass through unchanged.
                    If ReportBuilder.Category = 3 Then ReportBuilder.Category = 1
                    If ReportBuilder.Category >= 5 Then ReportBuilder.Category = 2
                    If ReportBuilder.Category = 4 Then ReportBuilder.Category = 0
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165361)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    ' Once this key is present, Basis is always 1 or 2. Any value that lacks the
                    ' tested text, an empty one included, gives 2.
                    If InStr(1, valueText, StringTable.GetText(1771174292)) > 0 Then
                        ReportBuilder.Basis = 1
                    Else
                        ReportBuilder.Basis = 2
                    End If
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165316)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    ReportBuilder.Annotation = Trim(valueText)
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165420)) > 0 Then
                    ' This key needs no value: its presence alone sets LayoutCode to 4. LayoutCode
                    ' is not reset at the start, so it stays at 4 in later loads.
                    ReportBuilder.LayoutCode = 4
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165403)) > 0 Then
                    ReportBuilder.ExtendedFlag = 1
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165241)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    If InStr(1, valueText, StringTable.GetText(1771174005)) > 0 Then
                        ReportBuilder.CompactFlag = 1
                    Else
                        ReportBuilder.CompactFlag = 0
                    End If
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165208)) > 0 Then
                    ReportBuilder.SkipFlag = 1
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165299)) > 0 And InStr(1, UCase(lineText), StringTable.GetText(1771165263)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    If InStr(1, valueText, StringTable.GetText(1771174005)) > 0 Then
                        ReportBuilder.Precision = -3
                    Else
                        ReportBuilder.Precision = 0
                    End If
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165299)) > 0 And InStr(1, UCase(lineText), StringTable.GetText(1771165272)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    ' RoundingDecimals takes the leading number of the value, or 0 if the value is
                    ' not numeric.
                    ReportBuilder.RoundingDecimals = Val(valueText)
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165269)) > 0 And InStr(1, UCase(lineText), StringTable.GetText(1771165602)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    If InStr(1, valueText, StringTable.GetText(1771174005)) > 0 Then
                        ReportBuilder.AlternateFlag = 1
                    Else
                        ReportBuilder.AlternateFlag = 0
                    End If
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165616)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    If InStr(1, valueText, StringTable.GetText(1771174005)) > 0 Then
                        Continue Do
                    End If
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165693)) > 0 And InStr(1, lineText, StringTable.GetText(1771160615)) > 0 Then
                    valueText = LTrim(Mid(lineText, InStr(1, UCase(lineText), StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, UCase(lineText), StringTable.GetText(1771160615))))
                    valueText = Trim(valueText)
                    If Len(valueText) <> 0 Then
                        ReportBuilder.FileName = valueText
                        ' Only the text after the last occurrence of the path separator text is
                        ' kept. For example, with the separator at position 4 of a 12-character
                        ' value, Right returns the last 8 characters.
                        If InStrRev(ReportBuilder.FileName, StringTable.GetText(1771165662)) <> 0 Then
                            Dim slashPos As Int16 = InStrRev(ReportBuilder.FileName, StringTable.GetText(1771165662))
                            ReportBuilder.FileName = Right(ReportBuilder.FileName, Len(ReportBuilder.FileName) - slashPos)
                        End If
                        ' A name is kept only if that file exists directly under BasePath.
                        ' Otherwise FileName stays blank, as it was set before reading.
                        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & ReportBuilder.FileName) Then ReportBuilder.FileName = ""
                    Else
                        ReportBuilder.FileName = ""
                    End If
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165654)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    ReportBuilder.PrimaryContact = Trim(valueText)
                    ' The flag records that the key was present even when its value is empty.
                    ReportBuilder.PrimaryContactFlag = 1
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165488)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    ReportBuilder.SecondaryContact = Trim(valueText)
                    ReportBuilder.SecondaryContactFlag = 1
                ElseIf InStr(1, UCase(lineText), UCase(StringTable.GetText(1771165443))) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    ReportBuilder.TertiaryContact = Trim(valueText)
                ElseIf InStr(1, UCase(lineText), UCase(StringTable.GetText(1771165549))) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    ReportBuilder.QuaternaryContact = Trim(valueText)
                ElseIf InStr(1, UCase(lineText), StringTable.GetText(1771165556)) > 0 Then
                    valueText = Mid(lineText, InStr(1, lineText, StringTable.GetText(1771160615)) + Len(StringTable.GetText(1771160615)), Len(lineText) - InStr(1, lineText, StringTable.GetText(1771160615)))
                    If InStr(1, valueText, StringTable.GetText(1771162994)) > 0 Then
                        ReportBuilder.Option01 = 1
                    Else
                        ReportBuilder.Option01 = 0
                    End If
                Else
                    ' A line that matches none of the keywords is checked for the header that
                    ' opens the item section.
                    If InStr(1, UCase(lineText), StringTable.GetText(1771165508)) > 0 And InStr(1, UCase(lineText), StringTable.GetText(1771165520)) > 0 Then
                        ' 2200 is a starting value above every accepted year, so the first item
                        ' dated between 1938 and 2199 lowers it. For example, items dated 1995 and
                        ' then 1990 leave StartYear at 1990. If no item qualifies, it stays at
                        ' 2200.
                        StartYear = 2200
                        If Not EOF(ReportBuilder.FileHandle) Then lineText = LineInput(ReportBuilder.FileHandle)
                        Do
                            lineText = UCase(lineText)
                            ' One marker ends the item list and sets SectionFound, so the grouping
                            ' section is parsed next. The other pair of markers ends the list
                            ' without grouping.
                            If InStr(1, lineText, StringTable.GetText(1771163821)) > 0 Then
                                SectionFound = 1
                                Exit Do
                            ElseIf InStr(1, lineText, StringTable.GetText(1771163829)) > 0 And InStr(1, lineText, StringTable.GetText(1771163776)) > 0 Then
                                Exit Do
                            End If
                            ' The marker test above checks the line read before, and the line read
                            ' here is the one parsed. So the first line after the header is only
                            ' tested for markers and never stored as an item.
                            If Not EOF(ReportBuilder.FileHandle) Then lineText = LineInput(ReportBuilder.FileHandle)
                            ' The first four characters hold the item number. For example, "  12"
                            ' followed by text gives 12. Lines that do not start with a number
                            ' give 0 and are skipped.
                            Index = Val(Left(lineText, 4))
                            If Index > 0 Then
                                ReportBuilder.ItemTexts(Index) = Mid(lineText, 5, Len(lineText) - 4)
                                ' The item's date sits in columns 45 to 54. Its first four
                                ' characters are read as the year.
                                ReportBuilder.ItemDates(Index) = UCase(Trim(Mid(lineText, 45, 10)))
                                If Val(Left(ReportBuilder.ItemDates(Index), 4)) < StartYear And Val(Left(ReportBuilder.ItemDates(Index), 4)) > 1937 Then
                                    StartYear = Val(Left(ReportBuilder.ItemDates(Index), 4))
                                End If
                                ' ItemCount is the highest item number seen so far, not the number
                                ' of items. Numbers skipped in the file stay blank and are
                                ' gathered after the file is closed.
                                ReportBuilder.ItemCount = Index
                            End If
                        Loop Until EOF(ReportBuilder.FileHandle)
                    End If
                    If SectionFound <> 0 Then
                        Do
                            If Not EOF(ReportBuilder.FileHandle) Then lineText = LineInput(ReportBuilder.FileHandle)
                            ' Leading blanks are removed, so the fixed columns below count from
                            ' the first non-blank character.
                            lineText = LTrim(lineText)
                            ' A grouping record is recognised by its six-character prefix and by
                            ' the four characters in columns 31 to 34.
                            If Left(UCase(lineText), 6) = StringTable.GetText(1771163804) And Mid(UCase(lineText), 31, 4) = StringTable.GetText(1771163883) Then
                                ' The three characters in columns 8 to 10 are converted to a
                                ' number for this comparison. Text that is not numeric raises an
                                ' error, which goes to L1.
                                If Mid(lineText, 8, 3) > 0 Then
                                    GroupIndex = Val(Mid(lineText, 8, 3))
                                    ' The group's label is taken from columns 11 to 30 and
                                    ' trimmed.
                                    ReportBuilder.InputLines(GroupIndex) = Trim(Mid(lineText, 11, 20))
                                    If Len(lineText) > 30 Then
                                        ' The tail starts at column 30 and is capped at 50
                                        ' characters. For example, a 60-character line gives 36.
                                        spanLength = Len(lineText) - 24
                                        If spanLength > 50 Then spanLength = 50
                                        If ReportBuilder.ParseNumber(Mid(lineText, 30, spanLength)) > 0 Then
                                            groupText = Mid(lineText, 30, Len(lineText) - 24)
                                            If InStr(1, groupText, StringTable.GetText(1771160615)) > 0 Then
                                                ' groupText keeps only what follows the first
                                                ' separator. That remainder is a list of item
                                                ' numbers split by a delimiter.
                                                groupText = Mid(groupText, InStr(1, groupText, StringTable.GetText(1771160615)) + 1, Len(lineText) - InStr(1, groupText, StringTable.GetText(1771160615)) + 1)
                                                token = ""
                                                listText = groupText
                                                position = 0
                                                ' position runs from 1 to one past the end of
                                                ' groupText, and the step past the end flushes the
                                                ' last token. For example, the list 3, delimiter, 7
                                                ' sets ItemGroups(3) and ItemGroups(7) to
                                                ' GroupIndex. An empty token, as between two
                                                ' delimiters, gives Val 0 and writes ItemGroups(0).
                                                Do
                                                    position = position + 1
                                                    If Mid(listText, position, 1) = StringTable.GetText(1771163876) Or position = Len(groupText) + 1 Then
                                                        ReportBuilder.ItemGroups(Val(token)) = GroupIndex
                                                        token = ""
                                                    Else
                                                        token = token & Mid(listText, position, 1)
                                                    End If
                                                Loop Until position >= Len(groupText) + 1
                                            End If
                                        End If
                                    End If
                                End If
                            ElseIf Left(UCase(lineText), 6) = StringTable.GetText(1771163804) And Left(UCase(lineText), 10) <> StringTable.GetText(1771163900) Then
                                GroupIndex = Val(Mid(lineText, 8, 3))
                                ReportBuilder.InputLines(GroupIndex) = Trim(Mid(lineText, 11, 20))
                            End If
                        Loop Until EOF(ReportBuilder.FileHandle)
                    End If
                    ' The sections consume lines up to the end of the file, so the outer loop is
                    ' left here at once.
                    If EOF(ReportBuilder.FileHandle) Then Exit Do
                End If
            Loop
            FileClose(ReportBuilder.FileHandle)
            position = 0
            ' Every blank item number up to ItemCount is listed in SelectedIndexes. For example,
            ' with ItemCount 5 and items 1, 2 and 4 filled, SelectedIndexes holds 3 and 5 and
            ' SelectedCount is 2.
            For Index = 1 To ReportBuilder.ItemCount
                If Len(Trim(ReportBuilder.ItemTexts(Index))) = 0 Then
                    position = position + 1
                    ReportBuilder.SelectedIndexes(position) = Index
                Else
                    filledCount = filledCount + 1
                End If
            Next Index
            ReportBuilder.SelectedCount = position
            ReportBuilder.GridCounts = Nothing
            ' The year-to-slot tables are built only when StartYear and GroupCounter both lie
            ' between 1941 and 2049 and buildYears equals 1.
            If StartYear > 1940 And StartYear < 2050 And ReportBuilder.GroupCounter > 1940 And ReportBuilder.GroupCounter < 2050 And buildYears = 1 Then
                Dim yearValue As Integer = 0
                yearValue = StartYear
                If yearValue = 2200 Then yearValue = 1980
                ' span is the inclusive number of years. For example, StartYear 1990 and
                ' GroupCounter 1995 give 6.
                span = ReportBuilder.GroupCounter - StartYear + 1
                If span <= 0 Then span = ReportBuilder.CurrentIndex
                ' YearSlots maps a slot to its year and SlotYears maps a year back to its slot.
                ' For example, 1990 goes to slot 1 and slot 1 goes to 1990. j continues from
                ' whatever value it holds at this point.
                Do While j < span
                    j = j + 1
                    ReportBuilder.YearSlots(j) = yearValue
                    ReportBuilder.SlotYears(yearValue) = j
                    yearValue = yearValue + 1
                Loop
                ' One extra slot past the range gets the next year, and that year gets the next
                ' slot number.
                ReportBuilder.YearSlots(span + 1) = ReportBuilder.YearSlots(span) + 1
                ReportBuilder.SlotYears(ReportBuilder.YearSlots(span + 1)) = ReportBuilder.SlotYears(ReportBuilder.YearSlots(span)) + 1
                ' Zero entries get numbers that count upward from the last non-zero entry before
                ' them. The second pass continues from where the first pass ended.
                For j = LBound(ReportBuilder.YearSlots) To UBound(ReportBuilder.YearSlots)
                    If ReportBuilder.YearSlots(j) = 0 Then
                        If span > 0 Then
                            ReportBuilder.YearSlots(j) = span + 1
                            span = span + 1
                        End If
                    Else
                        span = ReportBuilder.YearSlots(j)
                    End If
                Next j
                For j = LBound(ReportBuilder.SlotYears) To UBound(ReportBuilder.SlotYears)
                    If ReportBuilder.SlotYears(j) = 0 Then
                        If span > 0 Then
                            ReportBuilder.SlotYears(j) = span + 1
                            span = span + 1
                        End If
                    Else
                        span = ReportBuilder.SlotYears(j)
                    End If
                Next j
            End If
        End If
        ' LoadedFlag is set even when the file was missing, because this step is outside the
        ' existence check.
        LoadedFlag = 1
        ' When no index was given, it is derived from the year range. For example, GroupCounter
        ' 2010 and StartYear 2001 give 10. StartYear left at 2200 gives a negative value, which is
        ' raised to 1 further down.
        If ReportBuilder.CurrentIndex <= 0 And ReportBuilder.GroupCounter > 1940 Then ReportBuilder.CurrentIndex = ReportBuilder.GroupCounter - StartYear + 1
        ' The entries are scanned from the end for the last one that ParseRange accepts with
        ' either of the two separators. Its position and parts seed the filling of later blank
        ' entries.
        For i = UBound(ReportBuilder.InputLines) To 1 Step -1
            If Len(Trim(ReportBuilder.InputLines(i))) <> 0 Then
                dateText = Trim(ReportBuilder.InputLines(i))
                separator = StringTable.GetText(1771173437)
                ParseRange(dateText, separator, firstPart, secondPart, rangeMonth, rangeYear, rangeDay)
                If firstPart > 0 And secondPart > 0 Then
                    lastDated = i
                    Exit For
                End If
                separator = StringTable.GetText(1771161778)
                ParseRange(dateText, separator, firstPart, secondPart, rangeMonth, rangeYear, rangeDay)
                If firstPart > 0 And secondPart > 0 Then
                    lastDated = i
                    Exit For
                End If
            End If
        Next i
        ' Filling runs only when a day was parsed and at least one entry follows the last dated
        ' one.
        If rangeDay > 0 And lastDated < UBound(ReportBuilder.InputLines) Then
            ' A day below 10 steps back one month, wrapping January to December of the previous
            ' year. The day then becomes that month's last day, with February always 28. For
            ' example, month 1, day 5, year 2020 becomes month 12, day 31, year 2019.
            If rangeDay < 10 Then
                If rangeMonth = 1 Then
                    rangeYear = rangeYear - 1
                    rangeMonth = 12
                Else
                    rangeMonth = rangeMonth - 1
                End If
            End If
            Select Case rangeMonth
                Case 1, 3, 5, 7, 8, 10, 12
                    rangeDay = 31
                Case 2
                    rangeDay = 28
                Case 4, 6, 9, 11
                    rangeDay = 30
            End Select
            ' Two-digit years below 40 become 20xx and the others become 19xx; for example 15
            ' gives 2015 and 85 gives 1985. Any year still below 1940 is moved forward by 100.
            If rangeYear < 100 Then
                If rangeYear < 40 Then
                    rangeYear = rangeYear + 2000
                Else
                    rangeYear = rangeYear + 1900
                End If
            End If
            If rangeYear < 1940 Then rangeYear = rangeYear + 100
            nextYear = rangeYear
            ' nextYear goes up for every position, filled or not, so each year follows the entry's
            ' position. For example, a last dated entry at 4 with year 2019 gives entries 5 and 6
            ' years 2020 and 2021, if they are blank.
            For i = lastDated + 1 To UBound(ReportBuilder.InputLines)
                nextYear = nextYear + 1
                If Len(Trim(ReportBuilder.InputLines(i))) = 0 Then
                    ' Str puts a leading space before positive numbers, which Trim removes. The
                    ' separator used is the one that was in force when the backward scan ended.
                    ReportBuilder.InputLines(i) = Trim(Str(rangeMonth)) & separator & Trim(Str(rangeDay)) & separator & Trim(Str(nextYear))
                End If
            Next i
        End If
        ' AndAlso keeps the bounds checks ahead of the read at CurrentIndex + 1. The warning
        ' appears when the year in the last four characters of the next entry is lower than the
        ' year in the entry at CurrentIndex, for example 12/31/2020 followed by 12/31/2019.
        If ReportBuilder.CurrentIndex >= LBound(ReportBuilder.InputLines) AndAlso ReportBuilder.CurrentIndex < UBound(ReportBuilder.InputLines) AndAlso Val(Right(ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1), 4)) < Val(Right(ReportBuilder.InputLines(ReportBuilder.CurrentIndex), 4)) Then
            ReportBuilder.LineBreak = StringTable.GetText(1771174187)
            Dim warningResult As Int16 = 0
            Dim warningTitle As String = StringTable.GetText(1771163855)
            ErrorMessage = ""
            warningResult = 0
            ErrorMessage = ReportBuilder.InputLines(ReportBuilder.CurrentIndex) & StringTable.GetText(1771163661) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1) & StringTable.GetText(1771163745)
            ErrorMessage = ErrorMessage & ReportBuilder.LineBreak & ReportBuilder.LineBreak & StringTable.GetText(1771164042) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
            ' The box only informs the user. Its result is stored and nothing acts on it.
            warningResult = MessageBox.Show(ErrorMessage, warningTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End If
        ' CurrentIndex is raised to at least 1, so every per-period array below has at least 12
        ' elements.
        If ReportBuilder.CurrentIndex <= 0 Then ReportBuilder.CurrentIndex = 1
        ' ReDim without Preserve throws away the old contents. Each per-period array gets upper
        ' bound CurrentIndex + 10; for example, CurrentIndex 10 gives indices 0 to 20.
        ReDim ReportBuilder.Balances(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.RateFactors(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.FallbackPrices(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.Denominators(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.Activities(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.Multipliers2(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.PrincipalBalances(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.Ratios(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.Amounts(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.Reading10(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.FeeBalances(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.Balances2(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.Payments(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.InterestAmounts(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.EndingBalances(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.DeferredBalances(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.Accruals(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.AccruedAmounts(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.AccruedTotals(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.Reading20(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.Credits(ReportBuilder.CurrentIndex + 10)
        ReDim ReportBuilder.RateMatrix(150, 100)
        ReDim ReportBuilder.Multipliers(100)
        ' The per-item arrays are re-dimensioned only when items were read. Otherwise they keep
        ' their earlier size and contents.
        If ReportBuilder.ItemCount > 0 Then
            ReDim ReportBuilder.BaseAmounts(ReportBuilder.ItemCount)
            ReDim ReportBuilder.BaseAmounts2(ReportBuilder.ItemCount)
            ReDim ReportBuilder.BaseAmounts3(ReportBuilder.ItemCount)
            ReDim ReportBuilder.BaseAmounts4(ReportBuilder.ItemCount)
            ReDim ReportBuilder.Averages(ReportBuilder.ItemCount)
            ReDim ReportBuilder.Averages2(ReportBuilder.ItemCount)
            ReDim ReportBuilder.Averages3(ReportBuilder.ItemCount)
            ReDim ReportBuilder.Averages4(ReportBuilder.ItemCount)
            ReDim ReportBuilder.BaseFactors(ReportBuilder.ItemCount)
            ReDim ReportBuilder.BaseTotals(ReportBuilder.ItemCount)
            ReDim ReportBuilder.BaseTotals2(ReportBuilder.ItemCount)
            ReDim ReportBuilder.FinalAmounts(ReportBuilder.ItemCount)
        End If
        ' Index is restored only when it held a positive value on entry. A value of 0 on entry
        ' leaves the last value set here in place.
        If savedIndex <> Index And savedIndex > 0 Then Index = savedIndex
        If savedCounter <> j And savedCounter > 0 Then j = savedCounter
        ' A Mode that is missing or not numeric reads as 0 and is raised to 1.
        If ReportBuilder.Mode = 0 Then ReportBuilder.Mode = 1
        ReportBuilder.Flags(5) = 0
        ' The same fields are logged again after loading, together with the file that was parsed,
        ' so the log shows what the load changed.
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771163994) & ReportBuilder.ReportName & StringTable.GetText(1771164883) & ReportBuilder.CurrentStatus)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771164724) & ReportBuilder.ReportName)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771164772) & ReferenceFile)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771164750) & CurDir())
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771164753) & ReportBuilder.WorkingFolder)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771165112) & ReportBuilder.Tally)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771165059) & ReportBuilder.BasePath)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771166221))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771164990) & ReportBuilder.CurrentFileName)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771166221))
        Exit Sub
        ErrorMessage = StringTable.GetText(1771164343) & ErrorToString(0)
        MessageBox.Show(ErrorMessage, "", MessageBoxButtons.OK)
' The error path closes the handle that was opened, sets ErrorFlag to 1 and leaves at once.
' LoadedFlag, the filled entries and the sizing of the arrays stay as they were at the moment of
' the error.
L1:
        FileClose(ReportBuilder.FileHandle)
        ErrorFlag = 1
        Exit Sub
        Resume Next
    End Sub
End Module
