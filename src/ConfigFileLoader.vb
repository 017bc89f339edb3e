' Loads and saves a flat KEY=value settings file named applist.INI in ReportBuilder.BasePath, and
' ReportBuilder's shared fields are the only place the values are kept. LoadSettings reads the
' file line by line and tests each line against every key text from StringTable, writing matching
' values into ReportBuilder fields. After closing the file it derives dependent fields: the
' default last level, the layout pair, and the numeric and flag forms of the column texts.
' SaveSettings writes the same fields back under the same key texts, choosing value texts that
' LoadSettings maps back to the same state. Both subs use ReportBuilder.FileHandle and the
' module's ReportPath, so one call must finish before the other starts.
Option Strict Off
Option Explicit On
Imports SpreadsheetGear
Imports SpreadsheetGear.Advanced.Cells
Imports VB = Microsoft.VisualBasic

Partial Module ConfigFileLoader


    ''' <summary>
    ''' Fills ReportBuilder from applist.INI when the file exists, and leaves every field as it was
    ''' when it does not. Keys missing from the file also leave their fields unchanged, so the
    ''' result is the earlier state overlaid with whatever the file holds. Lines are handled in file
    ''' order, so when two lines set the same field the later one wins.
    ''' </summary>
    Public Sub LoadSettings()
        ' _apprun starts empty, so a file without the layout key leaves LayoutKind and
        ' LayoutVariant unchanged after the loop.
        Dim _apprun As String
        Dim linex As String
        ' y is reused as the trimmed value for each key in turn. Every branch recomputes it before
        ' use, so a value never carries over from one key to the next.
        Dim y As String
        Dim equalsPosition As Integer
        Dim overrideValue As String
        ' overrideValue only records the raw value of the override key so that, after the loop, its presence
        ' can force the layout.
        overrideValue = String.Empty
        ' linex must start empty because the loop body runs at least once. On an empty file EOF is
        ' already true, nothing is read, and the empty text makes the blank-line test skip every
        ' key.
        linex = String.Empty
        _apprun = String.Empty
        y = String.Empty

        ' The file name is appended directly to BasePath, so BasePath must already end with a
        ' directory separator.
        ReportPath = ReportBuilder.BasePath & "applist.INI"
        If ReportBuilder.FileOrDirectoryExists(ReportPath) Then
            ' FreeFile picks an unused file number. It is kept in the shared
            ' ReportBuilder.FileHandle, which SaveSettings also overwrites, so the number is only
            ' meaningful until the FileClose below.
            ReportBuilder.FileHandle = FreeFile()
            FileOpen(ReportBuilder.FileHandle, ReportPath, OpenMode.Input)
            ' The Try has no Catch. An exception while reading or converting, such as CInt
            ' overflowing on a level beyond the Integer range, still closes the file in Finally
            ' and then propagates. The fields set by earlier lines stay set, and all the
            ' derivation after the loop is skipped.
            Try
            Do
                ' Loop Until checks EOF only after the body, so this guard keeps LineInput from
                ' being called on an empty file.
                If Not EOF(ReportBuilder.FileHandle) Then
                    linex = LineInput(ReportBuilder.FileHandle)
                End If
                ' Blank and whitespace-only lines are skipped. Every If below runs for each line,
                ' not just the first that matches, so one line sets several fields when its text
                ' contains more than one key text.
                If Len(Trim(linex)) > 0 Then
                    ' Keys are found with a binary, case-sensitive InStr over the uppercased line.
                    ' A key text must therefore be upper case to match, and it counts wherever it
                    ' sits on the line, even after the "=". A line without "=" is ignored for
                    ' every key.
                    If InStr(1, UCase(linex), StringTable.GetString(1771160794), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        ' The value is everything after the first "=", trimmed, so later "=" signs
                        ' stay in it. For "K=  5 ", equalsPosition is 2, Mid returns "  5 " and y becomes
                        ' "5".
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        ' The value is also tested by substring. Any value containing this text
                        ' selects the first mode, and every other value, including an empty one,
                        ' selects the second.
                        If InStr(1, UCase(y), StringTable.GetString(1771161738), CompareMethod.Binary) > 0 Then
                            ReportBuilder.PrimaryMode = StringTable.GetString(1771160639)
                        Else
                            ReportBuilder.PrimaryMode = StringTable.GetString(1771160630)
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771160577), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        ' The three texts are tried in order and the first one found in the value
                        ' wins. A value containing none of them leaves PrintChoice at its earlier
                        ' value.
                        If InStr(1, UCase(y), StringTable.GetString(1771160684), CompareMethod.Binary) > 0 Then
                            ReportBuilder.PrintChoice = StringTable.GetString(1771160684)
                        ElseIf InStr(1, UCase(y), StringTable.GetString(1771160698), CompareMethod.Binary) > 0 Then
                            ReportBuilder.PrintChoice = StringTable.GetString(1771160698)
                        ElseIf InStr(1, UCase(y), StringTable.GetString(1771160648), CompareMethod.Binary) > 0 Then
                            ReportBuilder.PrintChoice = StringTable.GetString(1771160648)
                        End If
                    End If
                    ' This key needs both texts on the same line; a line carrying only one of them
                    ' does not set OptionA.
                    If InStr(1, UCase(linex), StringTable.GetString(1771160646), CompareMethod.Binary) > 0 And InStr(1, UCase(linex), StringTable.GetString(1771161000), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        ' OptionA becomes 1 only when the value contains the marker text, and 0
                        ' for anything else, including an empty value, so the key always sets the
                        ' flag when present. OptionB and OptionC below follow the same rule.
                        If InStr(1, UCase(y), StringTable.GetString(1771174005), CompareMethod.Binary) > 0 Then
                            ReportBuilder.OptionA = 1
                        Else
                            ReportBuilder.OptionA = 0
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771160966), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If InStr(1, UCase(y), StringTable.GetString(1771174005), CompareMethod.Binary) > 0 Then
                            ReportBuilder.OptionB = 1
                        Else
                            ReportBuilder.OptionB = 0
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771161066), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If InStr(1, UCase(y), StringTable.GetString(1771174005), CompareMethod.Binary) > 0 Then
                            ReportBuilder.OptionC = 1
                        Else
                            ReportBuilder.OptionC = 0
                        End If
                    End If
                    ' SwitchA takes the matched text when the value contains it and otherwise
                    ' falls back to the second text, so it always ends as one of two values.
                    ' SwitchB and SwitchC follow the same two-value rule with their own texts.
                    If InStr(1, UCase(linex), StringTable.GetString(1771161027), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If InStr(1, UCase(y), StringTable.GetString(1771160648), CompareMethod.Binary) > 0 Then
                            ReportBuilder.SwitchA = StringTable.GetString(1771160648)
                        Else
                            ReportBuilder.SwitchA = StringTable.GetString(1771160698)
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771160889), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If InStr(1, UCase(y), StringTable.GetString(1771172869), CompareMethod.Binary) > 0 Then
                            ReportBuilder.SwitchB = StringTable.GetString(1771172869)
                        Else
                            ReportBuilder.SwitchB = StringTable.GetString(1771172895)
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771160845), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If InStr(1, UCase(y), StringTable.GetString(1771172869), CompareMethod.Binary) > 0 Then
                            ReportBuilder.SwitchC = StringTable.GetString(1771172869)
                        Else
                            ReportBuilder.SwitchC = StringTable.GetString(1771172895)
                        End If
                    End If
                    ' Val reads the leading number and stops at the first character it cannot use;
                    ' CInt then rounds half to even. So "12 pages" gives 12, "abc" gives 0, "2.5"
                    ' gives 2 and "3.5" gives 4. An empty value sets 0.
                    If InStr(1, UCase(linex), StringTable.GetString(1771160854), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.FirstLevel = CInt(Val(y))
                        Else
                            ReportBuilder.FirstLevel = 0
                        End If
                    End If
                    ' LastLevel is parsed the same way. A 0 here, whether from the file or left
                    ' over, is replaced by FirstLevel after the loop.
                    If InStr(1, UCase(linex), StringTable.GetString(1771160906), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.LastLevel = CInt(Val(y))
                        Else
                            ReportBuilder.LastLevel = 0
                        End If
                    End If
                    ' overrideValue is overwritten by every override line, so only the last one
                    ' counts. An empty value ("KEY=") still sets OverrideMode, to the second text,
                    ' but leaves overrideValue empty and does not force the layout.
                    If InStr(1, UCase(linex), StringTable.GetString(1771161262), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        ' The value is kept in overrideValue as well as being used for OverrideMode, because
                        ' a non-empty overrideValue later forces the layout to 0/0.
                        overrideValue = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If InStr(1, UCase(overrideValue), StringTable.GetString(1771160648), CompareMethod.Binary) > 0 Then
                            ReportBuilder.OverrideMode = StringTable.GetString(1771160648)
                        Else
                            ReportBuilder.OverrideMode = StringTable.GetString(1771160698)
                        End If
                    End If
                    ' Only the raw text is kept here. Mapping it to a layout waits until after the
                    ' loop, so the override key can still force layout 0/0 wherever it appears in
                    ' the file.
                    If InStr(1, UCase(linex), StringTable.GetString(1771161245), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        _apprun = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                    End If
                    ' Column texts 1, 2, 3, 6 and 7 are stored even when empty, so "KEY=" clears
                    ' them. Texts 4, 5 and 8 further down keep their earlier value on an empty
                    ' entry.
                    If InStr(1, UCase(linex), StringTable.GetString(1771161336), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        ReportBuilder.ColumnText1 = y
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771161291), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        ReportBuilder.ColumnText6 = y
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771161298), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        ReportBuilder.ColumnText7 = y
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771161136), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        ReportBuilder.ColumnText2 = y
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771161114), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        ReportBuilder.ColumnText3 = y
                    End If
                    ' This key also writes ColumnText2, like the key above, so whichever of the
                    ' two lines comes later in the file decides the value. The next key pairs with
                    ' ColumnText3 the same way. SaveSettings writes only the first key of each
                    ' pair.
                    If InStr(1, UCase(linex), StringTable.GetString(1771161188), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        ReportBuilder.ColumnText2 = y
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771161166), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        ReportBuilder.ColumnText3 = y
                    End If
                    ' From here on most values are stored only when non-empty, so an entry with
                    ' nothing after "=" keeps the field's earlier value rather than clearing it.
                    If InStr(1, UCase(linex), StringTable.GetString(1771161512), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.ColumnText4 = y
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771161523), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.ColumnText5 = y
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771161489), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.ExtraText1 = y
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771161597), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.ColumnText8 = y
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771161563), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.ExtraText2 = y
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771161405), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.ExtraText3 = y
                        End If
                    End If
                    ' Unlike the other numeric keys, this value goes through
                    ' ReportBuilder.ParseNumber instead of Val, and the result is converted with
                    ' CLng.
                    If InStr(1, UCase(linex), StringTable.GetString(1771161362), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.NumericLimit = CLng(ReportBuilder.ParseNumber(y))
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771161459), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.ExtraText4 = y
                        End If
                    End If
                    ' NumberSetting is parsed with Val and CInt like the levels. It is set only
                    ' when the value is non-empty, so "KEY=" keeps the earlier number instead of
                    ' setting 0.
                    If InStr(1, UCase(linex), StringTable.GetString(1771161427), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.NumberSetting = CInt(Val(y))
                        End If
                    End If
                    ' Val accepts only a point as decimal separator, whatever the culture: "0.75"
                    ' gives 0.75 and "1,5" gives 1. CSng then narrows the Double to Single
                    ' precision.
                    If InStr(1, UCase(linex), StringTable.GetString(1771159738), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.ScaleFactor = CSng(Val(y))
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771159682), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.TextSettingA = y
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771159791), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.TextSettingB = y
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771159759), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.TextSettingC = y
                        End If
                    End If
                    ' Only a non-empty value matters; its content is never examined. Nothing in
                    ' this sub sets FeatureEnabled back to False, so once on it stays on for later
                    ' loads. Here the key text is uppercased before the search, unlike the other
                    ' keys.
                    If InStr(1, UCase(linex), StringTable.GetString(1771159611).ToUpper(), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.FeatureEnabled = True
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771159572), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.TextSettingD = y
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771159631), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.TextSettingE = y
                        End If
                    End If
                    If InStr(1, UCase(linex), StringTable.GetString(1771159995), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If Len(y) > 0 Then
                            ReportBuilder.TextSettingF = y
                        End If
                    End If
                    ' This key can only clear OptionB, and only when the whole uppercased value
                    ' equals the text exactly; any other value leaves OptionB alone. An OptionB
                    ' line later in the file sets the flag again.
                    If InStr(1, UCase(linex), StringTable.GetString(1771159963), CompareMethod.Binary) > 0 And InStr(1, linex, "=", CompareMethod.Binary) > 0 Then
                        equalsPosition = InStr(1, UCase(linex), "=", CompareMethod.Binary)
                        y = Trim(Mid(linex, equalsPosition + 1, Len(linex) - equalsPosition))
                        If UCase(y) = StringTable.GetString(1771172895) Then
                            ReportBuilder.OptionB = 0
                        End If
                    End If
                End If
            Loop Until EOF(ReportBuilder.FileHandle)
            Finally
                ' This runs on both normal exit and exception, freeing the shared file number
                ' before the derived values are computed.
                FileClose(ReportBuilder.FileHandle)
            End Try
            ' A LastLevel of 0 with a positive FirstLevel is read as a single level, so FirstLevel
            ' 5 with LastLevel 0 ends as 5 and 5. A FirstLevel of 0 or less leaves LastLevel as it
            ' is.
            If ReportBuilder.FirstLevel > 0 AndAlso ReportBuilder.LastLevel = 0 Then
                ReportBuilder.LastLevel = ReportBuilder.FirstLevel
            End If
            ' An OverrideMode still empty here, because neither the file nor earlier state set it,
            ' takes the first override text. This runs before the layout mapping so that one
            ' layout name can still replace it.
            If Len(ReportBuilder.OverrideMode) = 0 Then
                ReportBuilder.OverrideMode = StringTable.GetString(1771160648)
            End If

            ' The layout name is matched against whole texts with Select Case, unlike the
            ' substring tests in the loop. A name matching no case leaves LayoutKind and
            ' LayoutVariant unchanged. Several layouts have two accepted names, and SaveSettings
            ' writes only the first of each.
            If Len(_apprun) <> 0 Then
                Select Case _apprun
                    Case StringTable.GetString(1771160052)
                        ReportBuilder.LayoutKind = 0
                        ReportBuilder.LayoutVariant = 0
                    ' This name also sets OverrideMode. Because it runs after the default above,
                    ' it overrides both the file's override value and that default.
                    Case StringTable.GetString(1771160002)
                        ReportBuilder.OverrideMode = StringTable.GetString(1771160698)
                        ReportBuilder.LayoutKind = 0
                        ReportBuilder.LayoutVariant = 0
                    Case StringTable.GetString(1771160016)
                        ReportBuilder.LayoutKind = 1
                        ReportBuilder.LayoutVariant = 0
                    Case StringTable.GetString(1771159929)
                        ReportBuilder.LayoutKind = 1
                        ReportBuilder.LayoutVariant = 0
                    Case StringTable.GetString(1771160202)
                        ReportBuilder.LayoutKind = 1
                        ReportBuilder.LayoutVariant = 1
                    Case StringTable.GetString(1771160274)
                        ReportBuilder.LayoutKind = 1
                        ReportBuilder.LayoutVariant = 1
                    Case StringTable.GetString(1771160166)
                        ReportBuilder.LayoutKind = 1
                        ReportBuilder.LayoutVariant = 2
                    Case StringTable.GetString(1771160463)
                        ReportBuilder.LayoutKind = 1
                        ReportBuilder.LayoutVariant = 2
                    Case StringTable.GetString(1771160528)
                        ReportBuilder.LayoutKind = 2
                        ReportBuilder.LayoutVariant = 0
                End Select
            End If
            ' This test comes after the Select so that a non-empty override value wins. For
            ' example, a layout name mapping to 1/2 together with a non-empty override line ends
            ' as 0/0.
            If Len(overrideValue) <> 0 Then
                ReportBuilder.LayoutKind = 0
                ReportBuilder.LayoutVariant = 0
            End If

            ' Each column value is updated only when its text parses to a positive number. "40"
            ' sets 40, while "0", "-3", "abc" or an empty text leave the earlier ColumnValue in
            ' place. This also applies to texts kept from before the load.
            If Val(ReportBuilder.ColumnText1) > 0 Then
                ReportBuilder.ColumnValue1 = CInt(Val(ReportBuilder.ColumnText1))
            End If
            If Val(ReportBuilder.ColumnText2) > 0 Then
                ReportBuilder.ColumnValue2 = CInt(Val(ReportBuilder.ColumnText2))
            End If
            If Val(ReportBuilder.ColumnText3) > 0 Then
                ReportBuilder.ColumnValue3 = CInt(Val(ReportBuilder.ColumnText3))
            End If
            If Val(ReportBuilder.ColumnText4) > 0 Then
                ReportBuilder.ColumnValue4 = CInt(Val(ReportBuilder.ColumnText4))
            End If
            If Val(ReportBuilder.ColumnText5) > 0 Then
                ReportBuilder.ColumnValue5 = CInt(Val(ReportBuilder.ColumnText5))
            End If
            If Val(ReportBuilder.ColumnText6) > 0 Then
                ReportBuilder.ColumnValue6 = CInt(Val(ReportBuilder.ColumnText6))
            End If
            If Val(ReportBuilder.ColumnText7) > 0 Then
                ReportBuilder.ColumnValue7 = CInt(Val(ReportBuilder.ColumnText7))
            End If
            If Val(ReportBuilder.ColumnText8) > 0 Then
                ReportBuilder.ColumnValue8 = CInt(Val(ReportBuilder.ColumnText8))
            End If

            ' A ColumnSet flag marks its column text as non-empty, numeric or not. Flags are only
            ' ever set to 1 here, never reset to 0, so a text cleared by the file leaves its flag
            ' as it was.
            If Len(ReportBuilder.ColumnText1) <> 0 Then
                ReportBuilder.ColumnSet1 = 1
            End If
            If Len(ReportBuilder.ColumnText2) <> 0 Then
                ReportBuilder.ColumnSet2 = 1
            End If
            If Len(ReportBuilder.ColumnText3) <> 0 Then
                ReportBuilder.ColumnSet3 = 1
            End If
            If Len(ReportBuilder.ColumnText4) <> 0 Then
                ReportBuilder.ColumnSet4 = 1
            End If
            If Len(ReportBuilder.ColumnText5) <> 0 Then
                ReportBuilder.ColumnSet5 = 1
            End If
            If Len(ReportBuilder.ColumnText6) <> 0 Then
                ReportBuilder.ColumnSet6 = 1
            End If
            If Len(ReportBuilder.ColumnText7) <> 0 Then
                ReportBuilder.ColumnSet7 = 1
            End If
            If Len(ReportBuilder.ColumnText8) <> 0 Then
                ReportBuilder.ColumnSet8 = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes applist.INI in ReportBuilder.BasePath, one KEY=value line for each setting that
    ''' LoadSettings reads back, so a save followed by a load gives the same values.
    ''' </summary>
    Public Sub SaveSettings()
        ' y holds the layout name to write. It stays empty for any LayoutKind and LayoutVariant
        ' pair that has no name, and then no layout line is written, so a later load leaves the
        ' layout unchanged.
        Dim y As String
        ' Any runtime error jumps to the handler at the end, which reports failure through
        ' ErrorFlag rather than raising an exception.
        On Error GoTo SaveSettings_Error
        ReportPath = ReportBuilder.BasePath & "applist.INI"
        ReportBuilder.FileHandle = FreeFile()
        ' OpenMode.Output creates the file or replaces its content. Keys SaveSettings does not
        ' write, such as the alternate column keys, are gone after a save.
        FileOpen(ReportBuilder.FileHandle, ReportPath, OpenMode.Output)
        ' LoadSettings tests the value for this text rather than comparing the whole value.
        If ReportBuilder.PrimaryMode = StringTable.GetString(1771160639) Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771160794) & "=" & StringTable.GetString(1771161738))
        Else
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771160794) & "=" & ReportBuilder.PrimaryMode)
        End If
        ' PrintChoice is written as stored. On load it is set only when the value contains one of
        ' its three recognised texts, so any other stored text, including an empty one, is not
        ' restored.
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771160577) & "=" & ReportBuilder.PrintChoice)
        ' This key is only recognised when both of its texts are on the line.
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771160646) & StringTable.GetString(1771161000) & "=" & IIf(ReportBuilder.OptionA = 1, StringTable.GetString(1771174005), StringTable.GetString(1771152692)))
        ' An option is written as the marker text when it is 1 and as a second text otherwise. On
        ' load only the marker matters, so a stored value other than 1, such as 2, comes back as
        ' 0.
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771160966) & "=" & IIf(ReportBuilder.OptionB = 1, StringTable.GetString(1771174005), StringTable.GetString(1771152692)))
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161066) & "=" & IIf(ReportBuilder.OptionC = 1, StringTable.GetString(1771174005), StringTable.GetString(1771152692)))
        ' Switches are written as stored. On load a value lacking the first text comes back as the
        ' fallback text, so only those two values survive a save and load.
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161027) & "=" & ReportBuilder.SwitchA)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771160889) & "=" & ReportBuilder.SwitchB)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771160845) & "=" & ReportBuilder.SwitchC)
        ' Levels are written as plain integers, which Val reads back exactly. A LastLevel of 0 is
        ' written too, and on load it becomes FirstLevel when FirstLevel is positive.
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771160854) & "=" & Trim(CStr(ReportBuilder.FirstLevel)))
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771160906) & "=" & Trim(CStr(ReportBuilder.LastLevel)))
        ' Any override line forces layout 0/0 when read, so it is written only with that layout.
        If ReportBuilder.LayoutKind = 0 And ReportBuilder.LayoutVariant = 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161262) & "=" & ReportBuilder.OverrideMode)
        End If
        ' The layout is written under the first name that LoadSettings maps to it.
        y = ""
        ' The 0/0 layout has two names. The name written matches OverrideMode, because loading the
        ' second name sets OverrideMode to that same text and so restores the mode.
        If ReportBuilder.LayoutKind = 0 And ReportBuilder.LayoutVariant = 0 Then
            If ReportBuilder.OverrideMode = StringTable.GetString(1771160698) Then
                y = StringTable.GetString(1771160002)
            Else
                y = StringTable.GetString(1771160052)
            End If
        ElseIf ReportBuilder.LayoutKind = 1 And ReportBuilder.LayoutVariant = 0 Then
            y = StringTable.GetString(1771160016)
        ElseIf ReportBuilder.LayoutKind = 1 And ReportBuilder.LayoutVariant = 1 Then
            y = StringTable.GetString(1771160202)
        ElseIf ReportBuilder.LayoutKind = 1 And ReportBuilder.LayoutVariant = 2 Then
            y = StringTable.GetString(1771160166)
        ElseIf ReportBuilder.LayoutKind = 2 And ReportBuilder.LayoutVariant = 0 Then
            y = StringTable.GetString(1771160528)
        End If
        If Len(y) <> 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161245) & "=" & y)
        End If
        ' Column and extra texts are written as stored, even when empty, giving lines such as
        ' "KEY=". On load those empty entries clear column texts 1, 2, 3, 6 and 7 but leave the
        ' others unchanged.
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161336) & "=" & ReportBuilder.ColumnText1)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161136) & "=" & ReportBuilder.ColumnText2)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161114) & "=" & ReportBuilder.ColumnText3)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161512) & "=" & ReportBuilder.ColumnText4)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161523) & "=" & ReportBuilder.ColumnText5)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161291) & "=" & ReportBuilder.ColumnText6)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161298) & "=" & ReportBuilder.ColumnText7)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161597) & "=" & ReportBuilder.ColumnText8)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161489) & "=" & ReportBuilder.ExtraText1)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161563) & "=" & ReportBuilder.ExtraText2)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161405) & "=" & ReportBuilder.ExtraText3)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161459) & "=" & ReportBuilder.ExtraText4)
        ' Both numbers are written as plain integers. A value of 0 still gives the non-empty text
        ' "0", so on load it is stored rather than skipped.
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161362) & "=" & Trim(CStr(ReportBuilder.NumericLimit)))
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771161427) & "=" & Trim(CStr(ReportBuilder.NumberSetting)))
        ' Str writes a point as the decimal separator, which is what Val reads.
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771159738) & "=" & Trim(Str(ReportBuilder.ScaleFactor)))
        ' Text settings are written as stored, but LoadSettings ignores empty values for them. An
        ' empty text is therefore not restored as empty; the field keeps whatever it holds when
        ' LoadSettings runs.
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771159682) & "=" & ReportBuilder.TextSettingA)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771159791) & "=" & ReportBuilder.TextSettingB)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771159759) & "=" & ReportBuilder.TextSettingC)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771159572) & "=" & ReportBuilder.TextSettingD)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771159631) & "=" & ReportBuilder.TextSettingE)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771159995) & "=" & ReportBuilder.TextSettingF)
        ' Any value turns the feature on when read, so the key is written only while it is on.
        If ReportBuilder.FeatureEnabled Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771159611) & "=" & StringTable.GetString(1771174005))
        End If
        FileClose(ReportBuilder.FileHandle)
        Exit Sub
SaveSettings_Error:
        ' The sub returns normally after setting the flag, so a caller sees the failure only by
        ' reading ErrorFlag.
        ErrorFlag = 1
    End Sub
End Module
