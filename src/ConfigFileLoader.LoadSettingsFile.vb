' Reads a settings file found under ReportBuilder.BasePath and copies its contents into
' ReportBuilder's shared fields. Option01 to Option36 and ObjectFlag1 to ObjectFlag3 become 1 or
' 0. Text0 to Text19 and ExtraNote receive trimmed strings, and IsEnabled receives a Boolean. The
' file name, every key, the separator and the marker that means 1 all come from StringTable, so
' this routine only handles matching and cutting. Each line passes once through a single If/ElseIf
' chain, so one line changes at most one field. Option Compare Text makes operator comparisons in
' this module case-insensitive, but every InStr call passes its own compare method, so the option
' does not govern them.
Option Compare Text

Partial Module ConfigFileLoader


    ''' <summary>
    ''' Takes no arguments and returns nothing. Its results are the ReportBuilder fields it assigns,
    ''' plus ErrorFlag. A field whose key is absent from the file keeps the value it held before the
    ''' call, because nothing here resets it. When the file does not exist, no setting field
    ''' changes. BasePath must be set before calling, because the path is built from it.
    ''' </summary>
    Public Sub LoadSettingsFile()
        ' In1 holds the current line after LTrim. Key tests run on an upper-cased copy of it, but
        ' values are cut from In1 itself, so a stored value keeps its original letter case.
        Dim In1 As String = String.Empty
        ' Holds the part of the current line after the separator. It is reused for every line and
        ' only read inside the branch that just assigned it.
        Dim settingValue As String = String.Empty
        ' Starts False. If opening fails and the handler resumes past the FileAttr check, the loop
        ' below then does not run against a file that was never opened.
        Dim settingsFileOpened As Boolean = False
        ' Any runtime error from here on jumps to LOADFILE_Error. The handler records the error
        ' and resumes at the statement after the one that failed. A bad line or a failed
        ' conversion therefore skips only that one statement, and reading continues.
        On Error GoTo LOADFILE_Error

        ' The StringTable entry is appended straight to BasePath with nothing added between them,
        ' so BasePath must already end the way the entry expects. The full path is stored on
        ' ReportBuilder rather than in a local, so it stays set after the call.
        ReportBuilder.CurrentFileName = ReportBuilder.BasePath & StringTable.GetString(1771166345)

        ' A missing file is not treated as an error. The whole read is skipped, every setting
        ' keeps its previous value, and this test does not touch ErrorFlag.
        If (ReportBuilder.FileOrDirectoryExists(ReportBuilder.CurrentFileName)) Then
            ' FreeFile returns the next unused file number. It is kept on ReportBuilder because
            ' FileClose below reads it from there, on both the found and the not-found paths.
            ReportBuilder.FileNumber = FreeFile()
            ' Input mode opens the file for sequential text reading, which LineInput and EOF in
            ' the loop rely on.
            FileOpen(ReportBuilder.FileNumber, ReportBuilder.CurrentFileName, OpenMode.Input)
            ' FileAttr returns the mode the number was opened with, so this is True only when the
            ' open above succeeded in Input mode. If FileOpen raised an error, the handler resumes
            ' at this statement. If FileAttr then fails as well, the assignment never happens and
            ' the flag keeps its initial False.
            settingsFileOpened = (FileAttr(ReportBuilder.FileNumber) = OpenMode.Input)
            ' EOF is checked before each read. An empty file therefore runs zero iterations, and
            ' LineInput is never called past the last line.
            Do Until (Not settingsFileOpened) OrElse EOF(ReportBuilder.FileNumber)
                ' LineInput returns one line without its line terminator.
                In1 = LineInput(ReportBuilder.FileNumber)
                ' Only leading blanks are removed. Trailing blanks stay on the line and are
                ' trimmed later, where a text value is stored.
                In1 = LTrim(In1)
                ' A key matches if it occurs anywhere in the line, not only at its start. The
                ' tests run in the order written and the first hit wins. A line whose value
                ' happens to contain an earlier key's text is taken by that earlier branch. If one
                ' key's text contains another key's text, the longer key must be tested first, or
                ' it can never be reached. With CompareMethod.Text the upper-casing does not
                ' change the outcome.
                If InStr(1, UCase(In1), StringTable.GetString(1771164293), CompareMethod.Text) > 0 Then
                    ' The value is everything after the first separator found: Mid$ starts one
                    ' past its position p and takes Len - p characters. For a 12-character line
                    ' with the separator at position 5, Mid$ starts at 6 and takes 7 characters,
                    ' exactly the rest of the line. If the separator is missing, InStr gives 0, so
                    ' Mid$ starts at 1 and the whole line becomes the value. A later separator
                    ' inside the value is kept as text.
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    ' The flag becomes 1 when the value contains the StringTable marker anywhere,
                    ' compared case-insensitively. Any other value sets 0, including an empty
                    ' value or an unrecognised word. A line that has the key but a blank value
                    ' therefore switches the option off rather than leaving it alone.
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option01 = 1
                    Else
                        ReportBuilder.Option01 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164308), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option02 = 1
                    Else
                        ReportBuilder.Option02 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164390), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option03 = 1
                    Else
                        ReportBuilder.Option03 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164360), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option04 = 1
                    Else
                        ReportBuilder.Option04 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164381), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option05 = 1
                    Else
                        ReportBuilder.Option05 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164207), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option06 = 1
                    Else
                        ReportBuilder.Option06 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164209), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option07 = 1
                    Else
                        ReportBuilder.Option07 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164162), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option08 = 1
                    Else
                        ReportBuilder.Option08 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164265), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option09 = 1
                    Else
                        ReportBuilder.Option09 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164283), CompareMethod.Text) > 0 Then
                    ' A key that appears on several lines of the file is assigned on each one. The
                    ' last occurrence in the file therefore decides the final value.
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option10 = 1
                    Else
                        ReportBuilder.Option10 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164237), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option11 = 1
                    Else
                        ReportBuilder.Option11 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164240), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option12 = 1
                    Else
                        ReportBuilder.Option12 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164583), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option13 = 1
                    Else
                        ReportBuilder.Option13 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164553), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option14 = 1
                    Else
                        ReportBuilder.Option14 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164571), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option15 = 1
                    Else
                        ReportBuilder.Option15 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164653), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.ObjectFlag1 = 1
                    Else
                        ReportBuilder.ObjectFlag1 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164618), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.ObjectFlag2 = 1
                    Else
                        ReportBuilder.ObjectFlag2 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164460), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.ObjectFlag3 = 1
                    Else
                        ReportBuilder.ObjectFlag3 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164428), CompareMethod.Text) > 0 Then
                    ' Option16 continues the numbering after the object flags. Because each line
                    ' is matched independently, the order of distinct keys in the file does not
                    ' matter; only the order of these tests does.
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option16 = 1
                    Else
                        ReportBuilder.Option16 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164437), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option17 = 1
                    Else
                        ReportBuilder.Option17 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164538), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option18 = 1
                    Else
                        ReportBuilder.Option18 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771164494), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option19 = 1
                    Else
                        ReportBuilder.Option19 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154600), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option20 = 1
                    Else
                        ReportBuilder.Option20 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154622), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option21 = 1
                    Else
                        ReportBuilder.Option21 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154565), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option22 = 1
                    Else
                        ReportBuilder.Option22 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154667), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option23 = 1
                    Else
                        ReportBuilder.Option23 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154684), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option24 = 1
                    Else
                        ReportBuilder.Option24 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154638), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option25 = 1
                    Else
                        ReportBuilder.Option25 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154643), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option26 = 1
                    Else
                        ReportBuilder.Option26 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154468), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option27 = 1
                    Else
                        ReportBuilder.Option27 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154440), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option28 = 1
                    Else
                        ReportBuilder.Option28 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154461), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option29 = 1
                    Else
                        ReportBuilder.Option29 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154542), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option30 = 1
                    Else
                        ReportBuilder.Option30 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154546), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option31 = 1
                    Else
                        ReportBuilder.Option31 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154503), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option32 = 1
                    Else
                        ReportBuilder.Option32 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154856), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option33 = 1
                    Else
                        ReportBuilder.Option33 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154877), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option34 = 1
                    Else
                        ReportBuilder.Option34 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154830), CompareMethod.Text) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option35 = 1
                    Else
                        ReportBuilder.Option35 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154835), CompareMethod.Text) > 0 Then
                    ' Option36 is the last flag. A line that matches none of the flag keys goes on
                    ' to the text and Boolean tests below.
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Text))
                    If InStr(1, settingValue, StringTable.GetString(1771162994), CompareMethod.Text) > 0 Then
                        ReportBuilder.Option36 = 1
                    Else
                        ReportBuilder.Option36 = 0
                    End If
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154918), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ' Text values are trimmed at both ends and stored as written, keeping their
                    ' case and any inner spaces. If the separator is missing, the whole trimmed
                    ' line is stored, key included.
                    ReportBuilder.Text0 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154933), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text1 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154880), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text2 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154911), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text3 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154730), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ' An empty value after the separator stores an empty string, which overwrites
                    ' any text the field held before.
                    ReportBuilder.Text4 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154745), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text5 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154740), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text6 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154690), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text7 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154704), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text8 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154798), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text9 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154812), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text10 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154762), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text11 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771154779), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text12 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771155113), CompareMethod.Binary) > 0 Then
                    ' Text13 onward use keys from a further id range. The branch shape is the same
                    ' as for Text0.
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text13 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771155111), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text14 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771155125), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text15 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771155075), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text16 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771155089), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text17 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771155183), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text18 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771155197), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ReportBuilder.Text19 = LTrim(RTrim(settingValue))
                ElseIf InStr(1, UCase(In1), StringTable.GetString(1771155147), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ' IsEnabled is the only setting converted with CBool. CBool accepts True or
                    ' False in any letter case, and numeric text, where nonzero means True. Any
                    ' other text raises a conversion error. The handler then sets ErrorFlag and
                    ' resumes after this assignment, so IsEnabled keeps its old value and reading
                    ' continues.
                    ReportBuilder.IsEnabled = CBool(LTrim(RTrim(settingValue)))
                ElseIf InStr(1, UCase(In1), UCase(StringTable.GetString(1771155165)), CompareMethod.Binary) > 0 Then
                    settingValue = Mid$(In1, InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary) + 1, Len(In1) - InStr(1, In1, StringTable.GetString(1771160615), CompareMethod.Binary))
                    ' ExtraNote is the last test. A line that matches no key at all, such as a
                    ' blank line, falls through the whole chain and changes nothing.
                    ReportBuilder.ExtraNote = LTrim(RTrim(settingValue))
                End If
            Loop
        End If
        ' Runs on both paths. When the file was not found, FileNumber still holds whatever number
        ' it had before this call. On the normal path this releases the number obtained from
        ' FreeFile, so a later FreeFile can hand it out again.
        FileClose(ReportBuilder.FileNumber)
        ' Keeps normal flow from falling into the handler below, which would otherwise set
        ' ErrorFlag on every call.
        Exit Sub

LOADFILE_Error:
        ' ErrorFlag is only ever set to 1 here and is never cleared. A caller that wants to know
        ' whether this particular call failed must reset it to 0 first. It records that some
        ' statement failed, not which one.
        ErrorFlag = 1
        ' Resume Next returns to the statement after the one that raised the error. A failure
        ' inside the loop therefore continues with the next file line, and a failure in FileClose
        ' continues at Exit Sub.
        Resume Next
    End Sub

End Module
