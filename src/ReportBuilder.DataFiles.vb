' Rolls each item's figures forward from the current index to the next one and manages the data
' files around that step. ProcessBlocks first checks for required files under BasePath and warns
' about items whose balances are all zero. It then reloads each item at CurrentIndex, runs
' Calculate and CalculateCashFlows, writes the results one slot later and saves them, and finally
' rewrites the report and relabels the main form. ReadFileTitles walks FileNames and fills
' Captions, Titles and Descriptions from marker lines in each file. OpenDataFile opens the first
' existing candidate path on FileHandle, calling ReportMissingFile to set LabelWidth from a file's
' second line; all of them share module state such as FileHandle, LineBreak and
' ConfigFileLoader.ErrorMessage.
Partial Module ReportBuilder

    ''' <summary>
    ''' The main work runs only when one of two entries under BasePath exists and BasePath &amp;
    ''' FileName exists; otherwise only ReportMode is cleared. A No on the first confirmation ends
    ''' through ErrorHandler with ConfigFileLoader.ErrorFlag set, while a No on the zero-balance
    ''' warning returns at once, leaving IsProcessing at 1 and ReportMode unchanged.
    ''' </summary>
    Public Sub ProcessBlocks()
        Dim j As Integer, sDTRO As String
        Dim PeUserMadeChange As Integer, iOverWrite As Integer, iStartBuild As Integer, Check1 As Integer, FirstBuildFound As Integer
        Dim fTotalLineA As Double = 0
        Dim fTotalLineB As Double = 0
        Dim iLastBuild As Integer, iCharFound As Integer
        Dim Message As String = String.Empty
        Dim DatesExist As Integer = 0
        Dim Fleft As Integer = 0
        Dim sTitle As String
        Dim k As Short
        Dim rv As Integer
        Dim x As String
        PeUserMadeChange = 0
        iOverWrite = 0
        j = 0
        FirstBuildFound = 0
        Check1 = 0
        iLastBuild = 0
        iStartBuild = 0
        iCharFound = 0
        sDTRO = String.Empty

        ' From here any runtime error jumps to ErrorHandler, which only sets the error flag and
        ' leaves the sub without resuming.
        On Error GoTo ErrorHandler
        sTitle = String.Empty
        sTitle = StringTable.GetString(1771158146)
        LineBreak = StringTable.GetString(1771174187)
        ' Keeps only the part of FileName after the last occurrence of the separator, e.g. with a
        ' one-character separator at position 4 of a 10-character name, Right takes the last 6
        ' characters.
        If InStrRev(FileName, StringTable.GetString(1771165662), -1, CompareMethod.Binary) Then
            k = InStrRev(FileName, StringTable.GetString(1771165662), -1, CompareMethod.Binary)
            FileName = Right(FileName, Len(FileName) - k)
        End If
        DialogShown = 0
        If ReportMode = 0 Then
            ' The next period's label is trimmed one trailing character at a time until its last
            ' character parses as a positive number or it ends with the table suffix; the check
            ' before the loop lets a label that already ends correctly skip it.
            sDTRO = RTrim(InputLines(CurrentIndex + 1))
            If ParseNumber(Right(sDTRO, 1)) > 0 Or sDTRO.EndsWith(StringTable.GetString(1771162482)) Then iCharFound = 1
            Do Until iCharFound = 1
                If ParseNumber(Right(sDTRO, 1)) > 0 Or sDTRO.EndsWith(StringTable.GetString(1771162482)) Then
                    iCharFound = 1
                Else
                    sDTRO = Left(sDTRO, Len(sDTRO) - 1)
                End If
            Loop
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771158251) & sDTRO & StringTable.GetString(1771158216)
            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & LineBreak & FileName & StringTable.GetString(1771158048)
            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & LineBreak & LineBreak & StringTable.GetString(1771158027)
            ' Button2 makes No the default, and a No is routed to ErrorHandler, so declining is
            ' reported through ErrorFlag rather than by a plain return.
            If CStr(MessageBox.Show(ConfigFileLoader.ErrorMessage, sTitle, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2)) = MsgBoxResult.No Then GoTo ErrorHandler
        End If
        ' Fleft is one of the three conditions that gate the main branch below.
        If FileOrDirectoryExists(BasePath & StringTable.GetString(1771174335)) = True Or FileOrDirectoryExists(BasePath & StringTable.GetString(1771174287)) = True Then
            Fleft = 1
        End If
        If Fleft = 1 And Len(FileName) > 0 And FileOrDirectoryExists(BasePath & FileName) = True Then
            ' iStartBuild is the slot being read and iLastBuild the slot being written;
            ' CurrentIndex is moved between them for every item, so both are fixed here first.
            iStartBuild = CurrentIndex
            iLastBuild = CurrentIndex + 1
            ' GroupCounter only advances once it has been started; a zero stays zero.
            If GroupCounter > 0 Then GroupCounter = GroupCounter + 1
            IsProcessing = 1
            Phase = 0
            ' First pass, which only warns: for each non-blank item whose group starts at or
            ' before CurrentIndex, LoadRecords fills Balances and the inner scan checks whether
            ' every balance from the group start to CurrentIndex is zero.
            For ConfigFileLoader.Index = 1 To ItemCount
                ActiveIndex = ConfigFileLoader.Index
                If Len(Trim(ItemTexts(ConfigFileLoader.Index))) > 0 And ItemGroups(ConfigFileLoader.Index) <= CurrentIndex Then
                    LoadRecords()
                    Check1 = 1
                    FirstBuildFound = 0
                    ' Check1 survives only if all scanned slots are zero; FirstBuildFound marks a
                    ' group starting exactly at CurrentIndex, which changes the wording of the
                    ' warning.
                    For j = ItemGroups(ConfigFileLoader.Index) To CurrentIndex
                        If Balances(j) = 0 Then
                            If ItemGroups(ConfigFileLoader.Index) = CurrentIndex Then FirstBuildFound = 1
                            rv = ConfigFileLoader.Index
                        Else
                            Check1 = 0
                        End If
                    Next
                    ' DatesExist limits the warning to the first all-zero item; later ones pass
                    ' without a prompt.
                    If Check1 = 1 And DatesExist = 0 Then
                        DatesExist = 1
                        ' LineBreak is replaced by a doubled table string, and that value stays in
                        ' effect for the rest of this sub.
                        LineBreak = StringTable.GetString(1771173447)
                        LineBreak = LineBreak & LineBreak
                        Message = StringTable.GetString(1771158119)
                        ConfigFileLoader.ErrorMessage = StringTable.GetString(1771158106) & Trim(Str(ConfigFileLoader.Index)) & StringTable.GetString(1771158102) & Trim(ItemTexts(ConfigFileLoader.Index)) & StringTable.GetString(1771158433) & InputLines(ItemGroups(ConfigFileLoader.Index)) & StringTable.GetString(1771158524)
                        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & LineBreak & StringTable.GetString(1771158516) & InputLines(CurrentIndex + 1) & StringTable.GetString(1771158320)
                        If FirstBuildFound <> 0 Then
                            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & LineBreak & StringTable.GetString(1771158299) & InputLines(CurrentIndex) & StringTable.GetString(1771163876)
                        Else
                            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & LineBreak & StringTable.GetString(1771158299) & InputLines(ItemGroups(ConfigFileLoader.Index)) & StringTable.GetString(1771158357) & InputLines(CurrentIndex) & StringTable.GetString(1771163876)
                        End If
                        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & LineBreak & StringTable.GetString(1771156645)
                        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & LineBreak & StringTable.GetString(1771156527)
                        If CStr(MessageBox.Show(ConfigFileLoader.ErrorMessage, Message, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2)) = MsgBoxResult.No Then Exit Sub
                    End If
                End If
            Next
            ' LoadFile runs between the two passes, only after the warning, if any, has been
            ' accepted.
            LoadFile()
            ' Second pass: rolls each non-blank item forward from iStartBuild to iLastBuild.
            For ConfigFileLoader.Index = 1 To ItemCount
                ActiveIndex = ConfigFileLoader.Index
                iOverWrite = 0
                If Len(Trim(ItemTexts(ConfigFileLoader.Index))) <> 0 Then
                    ' A group starting beyond the next slot is skipped and one starting exactly at
                    ' the next slot is seeded rather than calculated, so LoadRecords is called
                    ' only for groups that already started.
                    If ItemGroups(ConfigFileLoader.Index) > iStartBuild + 1 Then
                        PeUserMadeChange = 1
                    ElseIf ItemGroups(ConfigFileLoader.Index) = iStartBuild + 1 Then
                        iOverWrite = 1
                    End If
                    ' Reset for every item because the write step of the previous item left
                    ' CurrentIndex at iLastBuild.
                    CurrentIndex = iStartBuild
                    If PeUserMadeChange <> 1 And iOverWrite <> 1 Then
                        LoadRecords()
                    End If
                    ' This scan decides the skip flag afresh. For a group starting after
                    ' iStartBuild the For loop runs zero times, e.g. start iStartBuild+3 gives For
                    ' j = iStartBuild+3 To iStartBuild, so Check1 stays 1 and the item is skipped;
                    ' a start of iStartBuild+1 also stays at 1, but the iOverWrite reset below
                    ' lets it proceed.
                    Check1 = 1
                    FirstBuildFound = 0
                    For j = ItemGroups(ConfigFileLoader.Index) To CurrentIndex
                        If Balances(j) = 0 Then
                            If ItemGroups(ConfigFileLoader.Index) = CurrentIndex Then FirstBuildFound = 1
                            rv = ConfigFileLoader.Index
                        Else
                            Check1 = 0
                        End If
                    Next
                    If Check1 = 1 Then
                        PeUserMadeChange = 1
                    Else
                        PeUserMadeChange = 0
                    End If
                    If iOverWrite = 1 Then PeUserMadeChange = 0
                    If iOverWrite = 0 Then
                        ' Magnitudes at or below 1e-8 count as zero and those above 2e10 as out of
                        ' range; every nested condition must hold before the item is marked
                        ' skipped.
                        If Math.Abs(Balances(ItemGroups(ConfigFileLoader.Index))) <= 0.00000001 Or Math.Abs(Balances(ItemGroups(ConfigFileLoader.Index))) > 20000000000.0# Then
                            If Math.Abs(Balances(iStartBuild)) <= 0.00000001 Or Math.Abs(Balances(iStartBuild)) > 20000000000.0# Then
                                If Len(Trim(ItemTexts(ConfigFileLoader.Index))) = 0 Then
                                    If Math.Abs(Balances(ItemGroups(ConfigFileLoader.Index))) > 20000000000.0# Or Math.Abs(Balances(iStartBuild)) > 20000000000.0# Then
                                        PeUserMadeChange = 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If PeUserMadeChange <> 1 Then
                        ' fTotalLineB sums Payments at iStartBuild before any calculation, to be
                        ' compared with fTotalLineA after saving.
                        fTotalLineB = fTotalLineB + Payments(CurrentIndex)
                        ' Calculate works on these module-level values, so they are loaded from
                        ' the item's arrays first; FinalValue is only taken when Mode is 5.
                        Amount = BaseAmounts(ConfigFileLoader.Index)
                        CurrentRate = Averages(ConfigFileLoader.Index)
                        CurrentFactor = BaseFactors(ConfigFileLoader.Index)
                        CurrentTotal = BaseTotals(ConfigFileLoader.Index)
                        If Mode = 5 Then FinalValue = FinalAmounts(ConfigFileLoader.Index)
                        ' CarryValue is zeroed so a value left by the previous item cannot feed
                        ' into Calculate.
                        CarryValue = 0.0#
                        If iOverWrite = 0 Then Calculate()
                        ' From here the results go into the next slot.
                        CurrentIndex = iLastBuild
                        Balances(CurrentIndex) = Amount
                        Denominators(CurrentIndex) = CarryValue
                        PrincipalBalances(CurrentIndex) = Income
                        Amounts(CurrentIndex) = Proceeds
                        EndingBalances(CurrentIndex) = Accrual
                        Ratios(CurrentIndex) = BaseFactors(ConfigFileLoader.Index)
                        FeeBalances(CurrentIndex) = Adjustment
                        ' CalculateCashFlows runs after the new slot is filled, and only for
                        ' calculated items.
                        If iOverWrite = 0 Then CalculateCashFlows()
                        ' Cleared so the next item does not start with this item's leftovers.
                        Income = 0.0#
                        CarryValue = 0.0#
                        Adjustment = 0.0#
                        ' A zero rate clears three entries at ConfigFileLoader.StartIndex, not at
                        ' CurrentIndex.
                        If CurrentRate = 0.0# Then
                            RateFactors(ConfigFileLoader.StartIndex) = 0.0!
                            FallbackPrices(ConfigFileLoader.StartIndex) = 0.0!
                            Multipliers2(ConfigFileLoader.StartIndex) = 0.0!
                        End If
                        ' A group starting at the next slot has nothing to roll forward, so its
                        ' first slot is seeded from Amount with multipliers of 1. With Basis 1,
                        ' Amount 100, factor 1.2 and total 1.5 give Balances2 120, InterestAmounts
                        ' 150 - 120 = 30, EndingBalances 150 and Payments 30; with any other basis
                        ' Balances2 is 100 and interest 0.
                        If iOverWrite <> 0 Then
                            Balances(CurrentIndex) = Amount
                            RateFactors(CurrentIndex) = 1
                            FallbackPrices(CurrentIndex) = 1
                            Multipliers2(CurrentIndex) = 1
                            Denominators(CurrentIndex) = Balances(CurrentIndex)
                            Activities(CurrentIndex) = Balances(CurrentIndex)
                            DeferredBalances(CurrentIndex) = Balances(CurrentIndex)
                            PrincipalBalances(CurrentIndex) = Balances(CurrentIndex)
                            If Basis = 1 Then
                                Balances2(CurrentIndex) = Amount * CurrentFactor
                                InterestAmounts(CurrentIndex) = Amount * CurrentTotal - Balances2(CurrentIndex)
                                EndingBalances(CurrentIndex) = Amount * CurrentTotal
                                Ratios(CurrentIndex) = CurrentFactor
                            Else
                                Balances2(CurrentIndex) = Amount
                                InterestAmounts(CurrentIndex) = 0.0#
                                EndingBalances(CurrentIndex) = Amount
                                Ratios(CurrentIndex) = 1.0!
                            End If
                            Payments(CurrentIndex) = InterestAmounts(CurrentIndex)
                            Amounts(CurrentIndex) = Balances2(CurrentIndex)
                            AccruedAmounts(CurrentIndex) = Balances2(CurrentIndex)
                            AccruedTotals(CurrentIndex) = AccruedAmounts(CurrentIndex)
                            Accruals(CurrentIndex) = DeferredBalances(CurrentIndex)
                        End If
                        SaveRecords()
                        ' With CurrentIndex at iLastBuild, this reads Payments at iStartBuild
                        ' after Calculate and SaveRecords have run.
                        fTotalLineA = fTotalLineA + Payments(CurrentIndex - 1)
                    End If
                End If
                ' Cleared so the next item begins unflagged; the scan above recomputes it in any
                ' case.
                PeUserMadeChange = 0
            Next
            ' Set again so CurrentIndex points at the new slot even if no item reached the write
            ' step.
            CurrentIndex = iLastBuild
            ' A difference above 1.5 shows an OK-only warning and processing continues, e.g.
            ' 1000.00 before and 998.00 after differ by 2 and warn, while 999.00 would not.
            If Math.Abs(fTotalLineB - fTotalLineA) > 1.5 Then
                ConfigFileLoader.ErrorMessage = StringTable.GetString(1771156552) & InputLines(CurrentIndex - 1) & StringTable.GetString(1771156549) & FormHelpers.FormatValue(fTotalLineB, StringTable.GetString(1771156864)) & StringTable.GetString(1771156895) & FormHelpers.FormatValue(fTotalLineA, StringTable.GetString(1771156864))
                x = MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771156991), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Multipliers is carried one slot further, into the slot after the new one.
            Multipliers(CurrentIndex + 1) = Multipliers(CurrentIndex)
            ' Settings are reloaded before WriteReport and the data file after it; the form
            ' captions then show the labels around the new CurrentIndex.
            ConfigFileLoader.LoadSettingsFile()
            WriteReport()
            CurrentStatus = StringTable.GetString(1771156783)
            ConfigFileLoader.LoadDataFile()
            MainForm4.GetInstance().ExitMenuItem.Text = StringTable.GetString(1771157856) & InputLines(CurrentIndex)
            MainForm4.GetInstance().SettingsMenuItem.Text = StringTable.GetString(1771174459) & InputLines(1) & StringTable.GetString(1771174400) & InputLines(CurrentIndex) & StringTable.GetString(1771174429)
            MainForm4.GetInstance().StatusLabel.Text = StringTable.GetString(1771174421) & InputLines(CurrentIndex + 1) & StringTable.GetString(1771174523)
            MainForm4.GetInstance().NextPeriodButton.Text = StringTable.GetString(1771174477) & InputLines(CurrentIndex + 1)
            MainForm4.GetInstance().RecordsMenuItem.Text = StringTable.GetString(1771174488) & InputLines(CurrentIndex)
            MainForm4.GetInstance().HelpMenuItem.Text = StringTable.GetString(1771157836) & InputLines(CurrentIndex) & StringTable.GetString(1771158190)
            ' IsProcessing returns to 0 only on this path; StepDone is set before ParseSlotLabel
            ' runs.
            IsProcessing = 0
            StepDone = 1
            ParseSlotLabel()
        End If
        ' Cleared on both normal exits, so a later call asks for confirmation again unless
        ' ReportMode is set first.
        ReportMode = 0
        Exit Sub
ErrorHandler:
        ' Reached by runtime errors and by a declined confirmation alike; the sub then ends
        ' without Resume.
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    ''' <summary>
    ''' Fills Captions, Titles and Descriptions for each entry of FileNames and logs each title
    ''' found to LogFileNumber. Each file is read twice: once to check the first line's prefix and
    ''' find the caption, then again to collect titles and descriptions.
    ''' </summary>
    Public Sub ReadFileTitles()
        Dim lsTotalLine As String, sBook As String
        Dim sModuleDescription As String = String.Empty
        Dim i1 As Integer = 0
        Dim j1 As Integer = 0
        Dim k As Integer = 0
        ' These lines are written before On Error is set, so a failure here goes to the caller.
        PrintLine(LogFileNumber, StringTable.GetString(1771166221))
        PrintLine(LogFileNumber, StringTable.GetString(1771156799))
        PrintLine(LogFileNumber, StringTable.GetString(1771166221))

        On Error GoTo ErrorHandler
        Dim I As Integer = 0
        Dim j As Integer = 0
        Dim sDescription As String = String.Empty
        Dim iTest2 As Short = 0
        Dim iTest As Short = 0
        Annotation = String.Empty
        I = 0
        ' The scan stops at the first empty FileNames entry; each exit from the body advances I,
        ' so the loop moves on to the next entry.
        Do While Len(FileNames(I)) > 0
            CurrentFileName = FileNames(I) & StringTable.GetString(1771156827)
            FileHandle = FreeFile()
            FileOpen(FileHandle, CurrentFileName, OpenMode.Input)
            j = 0
            iTest2 = 0
            iTest = 0
            Do
                ' iTest2 makes the prefix check run only for the first line; later rounds go
                ' straight to Skip8.
                If iTest2 = 0 Then
                    If Not EOF(FileHandle) Then sDescription = LineInput(FileHandle)
                    iTest2 += 1
                    ' A blank first line, or one whose upper-cased start differs from the table
                    ' prefix, sets iTest and ends the first pass.
                    If Len(sDescription) Then
                        If Not UCase(Left(sDescription, Len(StringTable.GetString(1771171190)))) = StringTable.GetString(1771171190) Then
                            iTest = 1 : Exit Do
                        Else
                            GoTo Skip8
                        End If
                    Else
                        iTest = 1 : Exit Do
                    End If
                End If
Skip8:
                If Not EOF(FileHandle) Then sDescription = LineInput(FileHandle)
                sDescription = UCase(sDescription)
                ' Mid starts just past the separator and asks for Len minus its position, which
                ' reaches the end of the line, e.g. a one-character separator at position 5 of a
                ' 9-character line gives start 6, length 4. If the separator is absent, InStr
                ' returns 0 and the text starts at position Len(separator).
                If InStr(1, UCase(sDescription), StringTable.GetString(1771165316), CompareMethod.Binary) > 0 Then
                    Captions(I + 1) = Mid(sDescription, InStr(1, sDescription, StringTable.GetString(1771160615), CompareMethod.Binary) + Len(StringTable.GetString(1771160615)), Len(sDescription) - InStr(1, sDescription, StringTable.GetString(1771160615), CompareMethod.Binary))
                    Captions(I + 1) = Trim(Captions(I + 1))
                    Exit Do
                End If
                j += 1
            Loop Until EOF(FileHandle)
            FileClose(FileHandle)

            If iTest = 1 Then
                I += 1
                Titles(I) = StringTable.GetString(1771157164)
            Else
                ' The file is reopened on the same handle to scan again from the top.
                FileOpen(FileHandle, CurrentFileName, OpenMode.Input)
                k = 0
                j1 = 0
                i1 = 0
                Do
                    If Not EOF(FileHandle) Then sDescription = LineInput(FileHandle)
                    sDescription = UCase(sDescription)
                    If InStr(1, UCase(sDescription), StringTable.GetString(1771165616), CompareMethod.Binary) > 0 Then
                        sModuleDescription = Mid(sDescription, InStr(1, sDescription, StringTable.GetString(1771160615), CompareMethod.Binary) + Len(StringTable.GetString(1771160615)), Len(sDescription) - InStr(1, sDescription, StringTable.GetString(1771160615), CompareMethod.Binary))
                    End If
                    If InStr(1, sDescription, StringTable.GetString(1771164930), CompareMethod.Binary) > 0 Then
                        k = 1 : Titles(I) = Mid(sDescription, InStr(1, sDescription, StringTable.GetString(1771160615), CompareMethod.Binary) + Len(StringTable.GetString(1771160615)), Len(sDescription) - InStr(1, sDescription, StringTable.GetString(1771160615), CompareMethod.Binary))
                        PrintLine(LogFileNumber, StringTable.GetString(1771166221))
                        PrintLine(LogFileNumber, StringTable.GetString(1771157206), StringTable.GetString(1771171357), CurrentFileName, StringTable.GetString(1771171357), Titles(I), StringTable.GetString(1771157089), I)
                        PrintLine(LogFileNumber, StringTable.GetString(1771166221))
                        If Titles(I) = lsTotalLine And sBook = CurrentFileName Then
                            PrintLine(LogFileNumber, StringTable.GetString(1771157116), StringTable.GetString(1771171357), CurrentFileName, StringTable.GetString(1771171357), Titles(I), StringTable.GetString(1771157089), I)
                            Descriptions(I) = StringTable.GetString(1771157399)
                            I = I + 1
                        End If
                        sBook = CurrentFileName
                        lsTotalLine = Titles(I)
                    End If

                    If InStr(1, sDescription, StringTable.GetString(1771157440), CompareMethod.Binary) > 0 Or InStr(1, UCase(sDescription), StringTable.GetString(1771157307), CompareMethod.Binary) > 0 Then
                        sModuleDescription = Mid(sDescription, InStr(1, sDescription, StringTable.GetString(1771160615), CompareMethod.Binary) + Len(StringTable.GetString(1771160615)), Len(sDescription) - InStr(1, sDescription, StringTable.GetString(1771160615), CompareMethod.Binary))
                        Descriptions(I) = Trim(sModuleDescription)
                        I = I + 1
                        i1 = 1
                        Exit Do
                    End If
                    If InStr(1, sDescription, StringTable.GetString(1771157274), CompareMethod.Binary) > 0 And k = 1 Then
                        If i1 = 0 And j1 > 0 Then
                            Descriptions(I) = Trim(Str(j1))
                        End If
                        If Len(Descriptions(I)) = 0 Then
                            FileNames(I) = String.Empty
                            GetBuffer()(I) = StringTable.GetString(1771157357)
                        End If
                        I = I + 1
                        Exit Do
                    End If
                    ' Reaching end of file without either marker still advances I.
                    If EOF(FileHandle) Then I = I + 1
                Loop Until EOF(FileHandle)
            End If

            If iTest = 1 Then
                Titles(I - 1) = StringTable.GetString(1771157349)
            End If
            FileClose(FileHandle)
        Loop
        Exit Sub
ErrorHandler:
        ConfigFileLoader.ErrorFlag = 1
        ' Resume Next continues after the failing statement, so an error only sets ErrorFlag and
        ' the scan goes on.
        Resume Next
    End Sub

    ''' <summary>
    ''' Reads the second line of sSource, discarding the first, and sets LabelWidth to 12 when it
    ''' contains the table marker, otherwise 8. Only the width-8 case shows an OK message and
    ''' assigns response; with 12, response keeps the caller's value. It takes FileHandle from
    ''' FreeFile and closes it before returning, so that number is free again for the caller.
    ''' </summary>
    Public Sub ReportMissingFile(ByVal sSource As String, ByRef response As MsgBoxResult)
        Dim secondLine As String = String.Empty
        FileHandle = FreeFile()
        FileOpen(FileHandle, sSource, OpenMode.Input)
        If Not EOF(FileHandle) Then
            secondLine = LineInput(FileHandle)
            If Not EOF(FileHandle) Then secondLine = LineInput(FileHandle) Else secondLine = String.Empty
        End If
        If InStr(1, UCase(secondLine), StringTable.GetString(1771155682), CompareMethod.Binary) > 0 Then
            LabelWidth = 12
        Else
            LabelWidth = 8
        End If
        FileClose(FileHandle)

        If LabelWidth = 8 Then
            ' LineBreak is shared module state that ProcessBlocks also changes, so it is reset
            ' from the table before building the message.
            LineBreak = StringTable.GetString(1771173447)
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771155703) & LineBreak & LineBreak & sSource & LineBreak & LineBreak & StringTable.GetString(1771155474)
            response = CType(MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771155892), MessageBoxButtons.OK, MessageBoxIcon.None), MsgBoxResult)
        End If

    End Sub

    ''' <summary>
    ''' Builds up to five candidate paths from inpl and the two flags, then opens the first that
    ''' exists for Input on FileHandle and leaves it open for the caller. The probing order is FV1,
    ''' sOutFile, FV6, FV3, FV2; FV5 is only the name shown when none exists.
    ''' </summary>
    Public Sub OpenDataFile(ByVal sSourceFileNames() As String, ByVal inpl As Integer, ByVal lsOutputDirectoryIndex As Integer, ByVal InputFileName As Integer, ByVal lnTempIndex As Integer)
        Dim messageAnswer As MsgBoxResult, trimmedInput As String, inspectFile As Integer
        Dim FV1 As String, FV2 As String, FV3 As String, FV5 As String, FV6 As String, sOutFile As String
        trimmedInput = String.Empty
        inspectFile = 0
        FV2 = String.Empty
        FV3 = String.Empty
        FV1 = String.Empty
        FV5 = String.Empty
        FV6 = String.Empty
        sOutFile = String.Empty
        ' inpl 1 uses entry 9 of sSourceFileNames for both sOutFile and FV6.
        If inpl = 1 Then sOutFile = sSourceFileNames(9) : FV6 = sOutFile
        If inpl = 2 Then
            If lsOutputDirectoryIndex <> 0 Then
                FV5 = StringTable.GetString(1771155944)
                FV1 = BasePath & StringTable.GetString(1771155944)
                sOutFile = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771155962)
                FV6 = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771155907)
                FV3 = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771155962)
                FV2 = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771155907)
            End If
            ' Checked after the lsOutputDirectoryIndex block, so when both flags are non-zero
            ' these paths win.
            If InputFileName <> 0 Then
                FV1 = BasePath & StringTable.GetString(1771155924)
                sOutFile = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771155750)
                FV6 = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771155727)
                FV3 = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771155750)
                FV2 = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771155727)
                FV5 = StringTable.GetString(1771155924)
            End If
        End If
        If inpl = 4 Then
            ' inpl 4 looks in the current directory first, then at the bare name, then under the
            ' trimmed folder in entry 3.
            FV1 = CurDir() & StringTable.GetString(1771155728)
            sOutFile = StringTable.GetString(1771155832)
            FV6 = RTrim(sSourceFileNames(3)) & StringTable.GetString(1771155832)
            FV5 = StringTable.GetString(1771155832)
        End If
        If inpl = 5 Then
            If lsOutputDirectoryIndex <> 0 Then
                FV1 = BasePath & StringTable.GetString(1771155789)
                sOutFile = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771155804)
                FV6 = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771156130)
                FV3 = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771155804)
                FV2 = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771156130)
                FV5 = StringTable.GetString(1771155789)
            End If
            If InputFileName <> 0 Then
                FV1 = BasePath & StringTable.GetString(1771156148)
                sOutFile = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771156103)
                FV6 = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771156205)
                FV3 = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771156103)
                FV2 = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771156205)
                FV5 = StringTable.GetString(1771156148)
            End If
        End If

        inspectFile = 0
        ' Inspection runs only when InputFileName is set and trimmed RawInput has at least two
        ' characters and starts with a digit above 4: '7B' inspects, while '3B' and a lone '7' do
        ' not. A non-digit first character gives Val 0 and never inspects.
        If InputFileName <> 0 Then
            trimmedInput = Trim(RawInput)
            If Len(trimmedInput) > 1 AndAlso Val(Left(trimmedInput, 1)) > 4 Then inspectFile = 1
        End If
        ' Only this branch takes a fresh number from FreeFile; the others open on FileHandle as it
        ' stands, which ReportMissingFile resets when inspection runs.
        If FileOrDirectoryExists(FV1) = True Then
            If inspectFile <> 0 Then ReportMissingFile(FV1, messageAnswer)
            FileHandle = FreeFile()
            FileOpen(FileHandle, FV1, OpenMode.Input)
        ElseIf FileOrDirectoryExists(sOutFile) = True Then
            If inspectFile <> 0 Then ReportMissingFile(sOutFile, messageAnswer)
            FileOpen(FileHandle, sOutFile, OpenMode.Input)
        ElseIf FileOrDirectoryExists(FV6) Then
            If inspectFile <> 0 Then ReportMissingFile(FV6, messageAnswer)
            FileOpen(FileHandle, FV6, OpenMode.Input)
        ElseIf FileOrDirectoryExists(FV3) Then
            If inspectFile <> 0 Then ReportMissingFile(FV3, messageAnswer)
            FileOpen(FileHandle, FV3, OpenMode.Input)
        ElseIf FileOrDirectoryExists(FV2) Then
            If inspectFile <> 0 Then ReportMissingFile(FV2, messageAnswer)
            FileOpen(FileHandle, FV2, OpenMode.Input)
        Else
            ' None of the candidates exists: FileHandle is closed, the message names FV5, and
            ' ErrorCode -3 reports the failure to the caller.
            FileClose(FileHandle)

            LineBreak = StringTable.GetString(1771173447)
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771156552) & FV5 & StringTable.GetString(1771156223) & LineBreak & LineBreak & StringTable.GetString(1771156186)
            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & LineBreak & LineBreak & StringTable.GetString(1771156030)
            messageAnswer = CType(MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771156045), MessageBoxButtons.OK, MessageBoxIcon.None), MsgBoxResult)
            ErrorCode = -3
        End If
    End Sub
End Module
