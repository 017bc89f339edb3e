' Writes a plain-text report of the current settings, items and input lines to a file under
' BasePath, and writes a few progress lines to the file numbered by LogFileNumber. WriteReport
' first fills blank entries of the shared InputLines array in place, so the report and any later
' code see the filled values. It fills them from the last date-like line, by counting on from a
' four-digit year, or with a numbered label. ParseSpan is its helper that pulls month, day and
' year out of text split by a separator. WriteReport also rewrites Category, FileName, the four
' contact fields, ItemTexts, ItemGroups, ActiveIndex and ConfigFileLoader.Index, so calling it
' changes state beyond the file.
Partial Module ReportBuilder


    ''' <summary>
    ''' Finds the first and last occurrence of sepText and reads the two digits before the first as
    ''' month, the text between as day and the text after the last as year, all through Val. For
    ''' text 12S5S2023 with S as the separator: firstPos 3 and lastPos 5 give month 12, day 5 and
    ''' year 2023. When sepText is absent, all ByRef outputs keep the caller's values. When it
    ''' occurs once, only firstPos and lastPos are set, and both are equal.
    ''' </summary>
    Sub ParseSpan(ByVal text As String, ByVal sepText As String, ByRef firstPos As Integer, ByRef lastPos As Integer, ByRef monthValue As Integer, ByRef yearValue As Integer, ByRef dayValue As Integer)
        Dim position As Integer
        If InStr(1, text, sepText) > 0 Then
            firstPos = InStr(1, text, sepText)
            lastPos = 0
            position = Len(text)
            ' The backward scan compares one character at a time, so it stops at the last
            ' occurrence of a one-character separator.
            Do
                If Mid(text, position, 1) = sepText Then
                    lastPos = position
                Else
                    position = position - 1
                End If
            Loop While lastPos <= 0
            If firstPos > 0 And lastPos > 0 And Not (firstPos = lastPos) Then
                ' Only one digit is read when the separator is at position 2, and month is left
                ' unset when the separator is at position 1.
                If firstPos >= 3 Then
                    monthValue = CInt(Val(Mid(text, firstPos - 2, 2)))
                ElseIf firstPos >= 2 Then
                    monthValue = CInt(Val(Mid(text, firstPos - 1, 1)))
                End If
                yearValue = CInt(Val(Mid(text, lastPos + 1, Len(text) - lastPos)))
                dayValue = CInt(Val(Mid(text, firstPos + 1, lastPos - (firstPos + 1))))
            End If
        End If
    End Sub

    Sub WriteReport()

        Dim groupText As String
        Dim singleIndex As Integer
        Dim matchCount As Integer
        Dim lineIndex As Integer
        Dim alternateText As String
        Dim precisionText As String
        Dim basisText As String
        Dim yearValue As Integer
        Dim parsedYear As Integer
        Dim parsedMonth As Integer
        Dim parsedDay As Integer
        Dim lastDateIndex As Integer
        Dim lastSepPos As Integer
        Dim firstSepPos As Integer
        Dim dateSeparator As String
        Dim lineText As String
        Dim i As Integer

        ' ReportPath is stored on ConfigFileLoader, so other code sees where the report went.
        ConfigFileLoader.ReportPath = BasePath & StringTable.GetString(1771166345)
        ' FreeFile returns an unused file number, and it is kept in the shared FileHandle for
        ' every write below.
        FileHandle = FreeFile()
        ' OpenMode.Output replaces any existing file at this path. A file that cannot be opened
        ' raises to the caller; after that every runtime error is skipped and the next statement
        ' runs.
        FileOpen(FileHandle, ConfigFileLoader.ReportPath, OpenMode.Output)
        On Error Resume Next
        PrintLine(FileHandle, StringTable.GetString(1771160320), ConfigFileLoader.ReportPath, StringTable.GetString(1771152418), ReportName)
        PrintLine(FileHandle)
        PrintLine(FileHandle, StringTable.GetString(1771152487), ReportName)
        ' Str puts a leading space before non-negative numbers, which is why each numeric value
        ' here is passed through LTrim or Trim.
        PrintLine(FileHandle, StringTable.GetString(1771152459), LTrim(Str(CurrentIndex)))
        If Len(Trim(InputLines(1))) = 0 Then InputLines(1) = StringTable.GetString(1771152814)
        ' Scans backward, but both branches end the loop at the first non-empty line, so only the
        ' last non-empty line is tested for a date.
        For i = UBound(InputLines) To 1 Step -1
            If Len(Trim(InputLines(i))) = 0 Then Continue For
            lineText = Trim(InputLines(i))
            dateSeparator = StringTable.GetString(1771173437)
            ' The first separator is tried first. When it matches, the loop exits before
            ' dateSeparator is reassigned, so dateSeparator keeps whichever separator matched for
            ' the lines built below.
            Call ParseSpan(lineText, dateSeparator, firstSepPos, lastSepPos, parsedMonth, parsedYear, parsedDay)
            If firstSepPos > 0 And lastSepPos > 0 Then
                lastDateIndex = i : Exit For
            End If
            dateSeparator = StringTable.GetString(1771161778)
            Call ParseSpan(lineText, dateSeparator, firstSepPos, lastSepPos, parsedMonth, parsedYear, parsedDay)
            If firstSepPos > 0 And lastSepPos > 0 Then
                lastDateIndex = i : Exit For
            Else
                Exit For
            End If
        Next i
        ' lastDateIndex stays 0 and parsedDay stays 0 when no date is found, so this block runs
        ' only after a date was parsed and only when lines follow it.
        If (parsedDay > 0 And lastDateIndex < UBound(InputLines)) Then
            ' A day of 1 to 9 moves the date back one month, with January wrapping to December of
            ' the year before. The day then becomes the last day of that month, for example
            ' 3S5S2020 becomes month 2, day 28.
            If parsedDay <= 9 Then
                If parsedMonth = 1 Then
                    parsedYear = parsedYear - 1 : parsedMonth = 12
                Else : parsedMonth = parsedMonth - 1
                End If
            End If
            ' February is always given 28 days. A month outside 1 to 12 leaves the parsed day
            ' unchanged.
            Select Case parsedMonth
                Case 1, 3, 5, 7, 8, 10, 12
                    parsedDay = 31
                Case 2
                    parsedDay = 28
                Case 4, 6, 9, 11
                    parsedDay = 30
            End Select
            ' Two-digit years pivot at 40, so 39 becomes 2039 and 45 becomes 1945. Any year still
            ' below 1940 gains a century, so 1935 becomes 2035.
            If parsedYear < 100 Then
                If parsedYear < 40 Then parsedYear = parsedYear + 2000 Else parsedYear = parsedYear + 1900
            End If
            If parsedYear < 1940 Then parsedYear = parsedYear + 100
            yearValue = parsedYear
            For i = lastDateIndex + 1 To UBound(InputLines)
                yearValue = yearValue + 1
                If Len(Trim(InputLines(i))) = 0 Then InputLines(i) = Trim(Str(parsedMonth)) & dateSeparator & Trim(Str(parsedDay)) & dateSeparator & Trim(Str(yearValue))
            Next i
        End If

        ' Runs upward, so a run of blanks after a four-character year counts on. For example, 2020
        ' followed by two blanks becomes 2021 and 2022. Only values between 1941 and 2098 by
        ' ParseNumber qualify.
        For i = 2 To UBound(InputLines)
            If Len(Trim(InputLines(i))) = 0 Then
                If Len(Trim(InputLines(i - 1))) = 4 And ParseNumber(InputLines(i - 1)) > 1940 And ParseNumber(InputLines(i - 1)) < 2099 Then
                    InputLines(i) = Trim(Str(ParseNumber(InputLines(i - 1)))) + 1
                End If
            End If
        Next i

        ' Any entry still blank gets a fixed label followed by its own index, the same label the
        ' mapping section prints before each line.
        For i = UBound(InputLines) To 1 Step -1
            If Len(Trim(InputLines(i))) = 0 Then InputLines(i) = StringTable.GetString(1771152817) & Trim(Str(i))
        Next i
        ' Len is used as a truth value, so any non-zero length passes.
        If CurrentIndex > 0 And Len(Trim(InputLines(CurrentIndex))) Then
            PrintLine(FileHandle, StringTable.GetString(1771152783), InputLines(CurrentIndex))
        End If

        PrintLine(FileHandle, StringTable.GetString(1771152889), LTrim(Str(Mode)))
        ' The remap is written back to the shared Category. Original values 3, 4 and 5-or-more
        ' become 1, 0 and 2, and other values pass unchanged. Because 5-or-more is mapped to 2
        ' before the test for 4, that test only sees an original 4.
        If Category = 3 Then Category = 1
        If Category >= 5 Then Category = 2
        If Category = 4 Then Category = 0
        PrintLine(FileHandle, StringTable.GetString(1771152837), LTrim(Str(Category)))
        ' Only a Basis of exactly 1 selects the first text, and any other value selects the
        ' second.
        If Basis = 1 Then basisText = StringTable.GetString(1771174292) Else basisText = StringTable.GetString(1771152854)
        PrintLine(FileHandle, StringTable.GetString(1771152686), basisText)
        ' Only a Precision of exactly -3 selects the first text.
        If Precision = -3 Then precisionText = StringTable.GetString(1771174005) Else precisionText = StringTable.GetString(1771152692)
        PrintLine(FileHandle, StringTable.GetString(1771152652), precisionText)
        ' Print leaves the line open, and the next statement ends it with RoundingDecimals, or with
        ' nothing when it is 0 or less.
        Print(FileHandle, StringTable.GetString(1771152745))
        If RoundingDecimals > 0 Then PrintLine(FileHandle, LTrim(Str(RoundingDecimals))) Else PrintLine(FileHandle)
        If AlternateFlag = 1 Then alternateText = StringTable.GetString(1771174005) Else alternateText = StringTable.GetString(1771152692)
        PrintLine(FileHandle, StringTable.GetString(1771152728), alternateText)
        If CompactFlag = 1 Then PrintLine(FileHandle, StringTable.GetString(1771153072))
        If ExtendedFlag = 1 Then PrintLine(FileHandle, StringTable.GetString(1771153147))
        ' SkipFlag is tested for truth, not compared with 1 like the other flags.
        If SkipFlag Then PrintLine(FileHandle, StringTable.GetString(1771153115)) Else PrintLine(FileHandle, StringTable.GetString(1771152946))
        If Len(Annotation) Then PrintLine(FileHandle, StringTable.GetString(1771153002), Annotation)
        ' The stored FileName is cut down in place to the text after the last occurrence of a
        ' string-table separator. For example, aSbSname becomes name, where S is the separator.
        If Len(FileName) Then
            Dim slashPos As Short
            If InStrRev(FileName, StringTable.GetString(1771165662)) Then
                slashPos = InStrRev(FileName, StringTable.GetString(1771165662))
                FileName = Right(FileName, Len(FileName) - slashPos)
            End If
            PrintLine(FileHandle, StringTable.GetString(1771152975), SPC(5), FileName)
        End If
        ' Comparing with vbNullString is true for both Nothing and an empty string. The default
        ' text is written back into each contact field, not just printed.
        If PrimaryContact = vbNullString Then PrimaryContact = StringTable.GetString(1771168654)
        If SecondaryContact = vbNullString Then SecondaryContact = StringTable.GetString(1771168654)
        If TertiaryContact = vbNullString Then TertiaryContact = StringTable.GetString(1771168654)
        If QuaternaryContact = vbNullString Then QuaternaryContact = StringTable.GetString(1771168654)
        PrintLine(FileHandle, StringTable.GetString(1771175093), PrimaryContact)
        PrintLine(FileHandle, StringTable.GetString(1771153315), SecondaryContact)
        PrintLine(FileHandle, StringTable.GetString(1771153333), TertiaryContact)
        PrintLine(FileHandle, StringTable.GetString(1771153310), QuaternaryContact)
        PrintLine(FileHandle)
        PrintLine(FileHandle, StringTable.GetString(1771153400))
        ' The header's second text starts at column 5, the same column the item loop below uses,
        ' and the next PrintLine ends the row.
        Print(FileHandle, StringTable.GetString(1771153354), TAB(5), StringTable.GetString(1771153348))
        PrintLine(FileHandle)
        ' The shared ConfigFileLoader.Index serves as the loop counter, so its value is changed
        ' for any code that reads it afterward.
        For ConfigFileLoader.Index = 1 To ItemCount
            If Len(Trim(ItemTexts(ConfigFileLoader.Index))) = 0 Then Continue For
            ' Each non-blank item text is trimmed in place. ActiveIndex ends as the index of the
            ' last non-blank item, or keeps its old value when all items are blank.
            ItemTexts(ConfigFileLoader.Index) = Trim(ItemTexts(ConfigFileLoader.Index)) : ActiveIndex = ConfigFileLoader.Index
            Print(FileHandle, LTrim(Str(ConfigFileLoader.Index)))
            Print(FileHandle, TAB(5), ItemTexts(ConfigFileLoader.Index))
            PrintLine(FileHandle)
        Next
        If Len(Trim(InputLines(1))) > 0 Then
            PrintLine(FileHandle)
            PrintLine(FileHandle, StringTable.GetString(1771153361))
            For lineIndex = 1 To UBound(InputLines)
                If Len(Trim(InputLines(lineIndex))) > 0 Then
                    matchCount = 0
                    For ConfigFileLoader.Index = 1 To ItemCount
                        If Len(Trim(ItemTexts(ConfigFileLoader.Index))) = 0 Then Continue For
                        If ItemGroups(ConfigFileLoader.Index) <= 0 Or ItemGroups(ConfigFileLoader.Index) > 100 Then ItemGroups(ConfigFileLoader.Index) = 1
                        If ItemGroups(ConfigFileLoader.Index) = lineIndex Then matchCount = matchCount + 1 : singleIndex = ConfigFileLoader.Index
                    Next
                    If matchCount = 0 Then
                        groupText = ""
                    ElseIf matchCount = 1 Then
                        groupText = StringTable.GetString(1771153208) & Trim(Str(singleIndex))           ' A DATA INPUT TO ONLY ONE SPOT
                    Else
                        groupText = StringTable.GetString(1771153208)
                        For ConfigFileLoader.Index = 1 To ItemCount
                            If Len(Trim(ItemTexts(ConfigFileLoader.Index))) = 0 Then Continue For
                            If ItemGroups(ConfigFileLoader.Index) = lineIndex Then
                                ' ParseNumber of the text built so far decides whether an index
                                ' has already been added. When it is above zero, the separator
                                ' string goes before the next index.
                                If ParseNumber(groupText) > 0 Then
                                    groupText = groupText & StringTable.GetString(1771163876) & Trim(Str(ConfigFileLoader.Index))
                                Else : groupText = groupText & Trim(Str(ConfigFileLoader.Index))
                                End If
                            End If
                        Next
                    End If
                End If
                ' This runs for blank lines too, where groupText keeps the value from the previous
                ' line. Columns 11 and 31 line up the label, the input text and the item list.
                PrintLine(FileHandle, StringTable.GetString(1771152817) & Trim(Str(lineIndex)), TAB(11), InputLines(lineIndex), TAB(31), groupText)
                InputLines(lineIndex) = Trim(InputLines(lineIndex))
            Next lineIndex
        End If
        ' Marks in the log file that the item and mapping sections are written.
        PrintLine(LogFileNumber, StringTable.GetString(1771153159) & ConfigFileLoader.LogSuffix)
        PrintLine(FileHandle)
        PrintLine(FileHandle, StringTable.GetString(1771151547))
        PrintLine(FileHandle)
        ' Each flag prints one of two fixed lines, so every option adds exactly one line whatever
        ' its value. Only a value of exactly 1 selects the first text.
        If Option01 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151493)) Else PrintLine(FileHandle, StringTable.GetString(1771151510))
        If Option02 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151611)) Else PrintLine(FileHandle, StringTable.GetString(1771151567))
        If Option03 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151571)) Else PrintLine(FileHandle, StringTable.GetString(1771151399))
        If Option04 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151371)) Else PrintLine(FileHandle, StringTable.GetString(1771151390))
        If Option05 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151461)) Else PrintLine(FileHandle, StringTable.GetString(1771151433))
        If Option06 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151453)) Else PrintLine(FileHandle, StringTable.GetString(1771151777))
        If Option07 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151797)) Else PrintLine(FileHandle, StringTable.GetString(1771151768))
        If Option08 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151855)) Else PrintLine(FileHandle, StringTable.GetString(1771151860))
        If Option09 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151837)) Else PrintLine(FileHandle, StringTable.GetString(1771151649))
        If Option10 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151669)) Else PrintLine(FileHandle, StringTable.GetString(1771151641))
        If Option11 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151725)) Else PrintLine(FileHandle, StringTable.GetString(1771151730))
        If Option12 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151707)) Else PrintLine(FileHandle, StringTable.GetString(1771152032))
        If Option13 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771152009)) Else PrintLine(FileHandle, StringTable.GetString(1771152028))
        If Option14 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771152096)) Else PrintLine(FileHandle, StringTable.GetString(1771152119))
        If Option15 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771152091)) Else PrintLine(FileHandle, StringTable.GetString(1771151918))
        If ObjectFlag1 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151922)) Else PrintLine(FileHandle, StringTable.GetString(1771151893))
        If ObjectFlag2 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771151988)) Else PrintLine(FileHandle, StringTable.GetString(1771152296))
        If ObjectFlag3 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771152268)) Else PrintLine(FileHandle, StringTable.GetString(1771152366))
        If Option15 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771152091)) Else PrintLine(FileHandle, StringTable.GetString(1771151918))
        If Option16 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771152320)) Else PrintLine(FileHandle, StringTable.GetString(1771152171))
        If Option17 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771152178)) Else PrintLine(FileHandle, StringTable.GetString(1771152157))
        If Option18 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771152228)) Else PrintLine(FileHandle, StringTable.GetString(1771152202))
        If Option19 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771152208)) Else PrintLine(FileHandle, StringTable.GetString(1771158716))
        If Option20 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771158680)) Else PrintLine(FileHandle, StringTable.GetString(1771158752))
        If Option21 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771158728)) Else PrintLine(FileHandle, StringTable.GetString(1771158737))
        If Option22 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771158585)) Else PrintLine(FileHandle, StringTable.GetString(1771158529))
        If Option23 = 1 Then PrintLine(FileHandle, StringTable.GetString(1771158633)) Else PrintLine(FileHandle, StringTable.GetString(1771158652))
        PrintLine(FileHandle)
        PrintLine(FileHandle, StringTable.GetString(1771158606))
        PrintLine(FileHandle)
        ' Marks in the log file that the text fields are next.
        PrintLine(LogFileNumber, StringTable.GetString(1771158608) & ConfigFileLoader.LogSuffix)
        ' Text0 through Text19 are joined to their captions as they stand, with no trimming or
        ' default for empty values.
        PrintLine(FileHandle, StringTable.GetString(1771159036) & Text0)
        PrintLine(FileHandle, StringTable.GetString(1771158986) & Text1)
        PrintLine(FileHandle, StringTable.GetString(1771159000) & Text2)
        PrintLine(FileHandle, StringTable.GetString(1771158998) & Text3)
        PrintLine(FileHandle, StringTable.GetString(1771158820) & Text4)
        PrintLine(FileHandle, StringTable.GetString(1771158834) & Text5)
        PrintLine(FileHandle, StringTable.GetString(1771158784) & Text6)
        PrintLine(FileHandle, StringTable.GetString(1771158801) & Text7)
        PrintLine(FileHandle, StringTable.GetString(1771158894) & Text8)
        PrintLine(FileHandle, StringTable.GetString(1771158911) & Text9)
        PrintLine(FileHandle, StringTable.GetString(1771158860) & Text10)
        PrintLine(FileHandle, StringTable.GetString(1771158877) & Text11)
        PrintLine(FileHandle, StringTable.GetString(1771159213) & Text12)
        PrintLine(FileHandle, StringTable.GetString(1771159226) & Text13)
        PrintLine(FileHandle, StringTable.GetString(1771159179) & Text14)
        PrintLine(FileHandle, StringTable.GetString(1771159192) & Text15)
        PrintLine(FileHandle, StringTable.GetString(1771159273) & Text16)
        PrintLine(FileHandle, StringTable.GetString(1771159270) & Text17)
        PrintLine(FileHandle, StringTable.GetString(1771159287) & Text18)
        PrintLine(FileHandle, StringTable.GetString(1771159236) & Text19)
        ' Text12, Text13 and Text14 are also echoed to the log file, each with ReportName and its
        ' own caption.
        PrintLine(LogFileNumber, StringTable.GetString(1771159253) & ReportName & StringTable.GetString(1771159042) & Text12)
        PrintLine(LogFileNumber, StringTable.GetString(1771159253) & ReportName & StringTable.GetString(1771159147) & Text13)
        PrintLine(LogFileNumber, StringTable.GetString(1771159253) & ReportName & StringTable.GetString(1771159152) & Text14)
        PrintLine(FileHandle, StringTable.GetString(1771159129) & IsEnabled)
        PrintLine(FileHandle, StringTable.GetString(1771159466) & ExtraNote)
        ' Closing releases FileHandle. A later report takes a new number from FreeFile, and
        ' OpenMode.Output replaces the file.
        FileClose(FileHandle)
    End Sub

End Module
