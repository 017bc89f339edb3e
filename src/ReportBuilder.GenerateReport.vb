' Builds the master-sheet listing of LIFO input files and decides whether the data and million
' calculation sets must be regenerated. GenerateReport first probes up to five candidate locations
' in two passes, one per string-table file suffix, and collects the year, million, worksheet,
' comment and .qxt files it finds into FileNames2, using FolderPart to cut each candidate down to
' its folder. It then writes one sheet row per collected file, grouped under bold folder rows,
' pulls period text from marker files, and keeps the newest year-and-month for each path kind in
' PathTable(kind, 2). Next it reads the first folder's .qxt table to fill summary rows and, for
' each pass that found files, finds the last table row dated on or before today and compares its
' period with the stored one. Finally it names the files to rebuild in FileNames2, sets
' DataPending and MillionPending, and may run the update, show messages or hide worksheets.
Imports Renci.SshNet
Imports SpreadsheetGear

Partial Module ReportBuilder


    Public Sub GenerateReport()

        Dim sMsgExtra As String = String.Empty
        Dim sMsgText As String = String.Empty
        Dim sItem As String = String.Empty
        Dim sSearch As String = String.Empty
        Dim sObject As String = String.Empty
        Dim sSavedLink As String = String.Empty
        Dim sTextLine As String = String.Empty
        Dim sNoSpaces As String = String.Empty
        Dim sWorkName As String = String.Empty
        Dim lInternal As Integer = 0
        Dim lIYear As Integer = 0
        Dim dataFileMissing As Integer = 0
        Dim lMillionYear As Integer = 0
        Dim sFoundDate As String = String.Empty
        Dim sTempAmount As String = String.Empty
        Dim millionFileMissing As Integer = 0
        Dim lUsed As Integer = 0
        Dim sTextFile As String = String.Empty
        Dim sLastYear As String = String.Empty
        Dim sTempYear2 As String = String.Empty
        Dim sTempYear As String = String.Empty
        Dim dayText As String = String.Empty
        Dim sTempDate As String = String.Empty
        Dim rowYearText As String = String.Empty
        Dim calendarMonth As Integer = 0
        Dim monthPart As String = String.Empty
        Dim sTempTitleLiveShort As String = String.Empty
        Dim sTempTitleShort As String = String.Empty
        Dim lHit As Integer = 0
        Dim sTempTitleLong As String = String.Empty
        Dim sTempTitleLiveLong As String = String.Empty
        Dim secondLine As String = String.Empty
        Dim sMilLine As String = String.Empty
        Dim lMillion As Integer = 0
        Dim linesRead As Integer = 0
        Dim sTempLine As String = String.Empty
        Dim lParagraph As Integer = 0
        Dim lDC As Integer = 0
        Dim sProperName As String = String.Empty
        Dim sNode As String = String.Empty
        Dim sField As String = String.Empty
        Dim pathKind As Integer = 0
        Dim lFound As Integer = 0
        Dim lChk As Integer = 0
        Dim lNode As Integer = 0
        Dim lPos As Integer = 0
        Dim lYear As Integer = 0
        Dim lPreviousYear As Integer = 0
        Dim lCurrentYear As Integer = 0
        Dim lChecked2 As Integer = 0
        Dim iNumber As Short
        ' Both pending flags start at zero here and again below, so a call that finds nothing
        ' leaves them at zero; only the date checks or a missing base folder raise them to 1.
        MillionPending = 0
        DataPending = 0
        ' Any runtime error below sets ConfigFileLoader.ErrorFlag to 1, is shown, and carries on
        ' with the next statement. Later steps can therefore run on values a failed step left half
        ' set, for example a file that was never opened or a cell that was never written.
        On Error GoTo errorhandler
        Dim lChecked As Integer = 0
        Dim apath(7) As String
        Dim sFilename1 As String = String.Empty
        Dim MsgTitle As String = String.Empty
        Dim sMsgExtra2 As String = String.Empty
        Dim Response As String = String.Empty
        ' ReDim without Preserve empties PathTable: (0,0) will hold the first folder found, (0,1)
        ' today's date text, and (1,2) and (2,2) the newest period per path kind, so each run
        ' starts from empty text.
        ReDim PathTable(3, 3)
        DataPending = 0
        MillionPending = 0
        ' The master sheet is wiped first because rows are written from row 1 with the running
        ' counter lDC, and nothing else clears rows left by an earlier run.
        Calculator.Instance().MasterSheet().ClearAllCells(RangeClearOptions.All)
        sFilename1 = StringTable.GetText(1771142001)
        ' Two passes use two string-table suffixes; a hit in pass 1 sets lCurrentYear and a hit in
        ' pass 2 sets lPreviousYear, and these two flags later choose the summary heading, the
        ' column layout and which date checks run.
        For lChecked2 = 1 To 2
            If lChecked2 = 2 Then
                sFilename1 = StringTable.GetText(1771141963)
            End If
            ' Candidates 1 to 3 are always set; 4 and 5 are filled only when the reference folder
            ' differs from the default folder, otherwise they stay empty and the Len test skips
            ' them.
            apath(1) = BasePath & "LIFO" & sFilename1
            apath(2) = ConfigFileLoader.DefaultFolder & "LIFO .qxt" & sFilename1
            apath(3) = ConfigFileLoader.DefaultFolder & ".qxt" & sFilename1
            If Trim(UCase(ConfigFileLoader.ReferenceFile)) <> Trim(UCase(ConfigFileLoader.DefaultFolder)) Then
                apath(4) = ConfigFileLoader.ReferenceFile & "LIFO .qxt" & sFilename1
                apath(5) = ConfigFileLoader.ReferenceFile & ".qxt" & sFilename1
            End If
            ' Each existing candidate is cut to its folder by FolderPart and that folder is probed
            ' for every known file name; a found file is kept only when FindLastSeparator leaves
            ' lPos above zero, the split point later used between folder and file name.
            For lChecked = 1 To 5
                If Len(apath(lChecked)) > 0 And Dir(apath(lChecked)) <> "" Then
                    If lChecked2 = 1 Then
                        lCurrentYear = 1
                    End If
                    If lChecked2 = 2 Then
                        lPreviousYear = 1
                    End If
                    ' Years before 2000 are probed under two-digit names: Str(1985) is " 1985",
                    ' Right of two gives "85", so the name is "LIFO 85" followed by the
                    ' string-table text and the pass suffix.
                    For lYear = 1999 To 1980 Step -1
                        ProjectPath = ""
                        ProjectPath = FolderPart(apath(lChecked)) & "LIFO " & Trim(Right(Str(lYear), 2)) & StringTable.GetText(1771158524) & sFilename1
                        If FileOrDirectoryExists(ProjectPath) = True Then
                            Call FindLastSeparator(lPos)
                            If lPos > 0 Then
                                lNode = lNode + 1
                                FileNames2(lNode) = ProjectPath
                            End If
                        End If
                    Next lYear
                    ' Years 2000 to 2040 use all four digits, and each such year is also probed
                    ' for a Million file; the descending loops put newer years earlier in
                    ' FileNames2.
                    For lYear = 2040 To 2000 Step -1
                        ProjectPath = ""
                        ProjectPath = FolderPart(apath(lChecked)) & "LIFO " & Trim(Right(Str(lYear), 4)) & StringTable.GetText(1771158524) & sFilename1
                        If FileOrDirectoryExists(ProjectPath) = True Then
                            Call FindLastSeparator(lPos)
                            If lPos > 0 Then
                                lNode = lNode + 1
                                FileNames2(lNode) = ProjectPath
                            End If
                        End If
                        ProjectPath = ""
                        ProjectPath = FolderPart(apath(lChecked)) & "LIFO " & Trim(Right(Str(lYear), 4)) & " MILLION.txt" & sFilename1
                        If FileOrDirectoryExists(ProjectPath) = True Then
                            Call FindLastSeparator(lPos)
                            If lPos > 0 Then
                                lNode = lNode + 1
                                FileNames2(lNode) = ProjectPath
                            End If
                        End If
                    Next lYear
                    ProjectPath = ""
                    ProjectPath = FolderPart(apath(lChecked)) & "LIFOWORKSHEETS " & sFilename1
                    If FileOrDirectoryExists(ProjectPath) = True Then
                        Call FindLastSeparator(lPos)
                        If lPos > 0 Then
                            lNode = lNode + 1
                            FileNames2(lNode) = ProjectPath
                        End If
                    End If
                    ProjectPath = ""
                    ProjectPath = FolderPart(apath(lChecked)) & "LIFOCOMMENTS " & sFilename1
                    If FileOrDirectoryExists(ProjectPath) = True Then
                        Call FindLastSeparator(lPos)
                        If lPos > 0 Then
                            lNode = lNode + 1
                            FileNames2(lNode) = ProjectPath
                        End If
                    End If
                    ' The bare "LIFO .qxt" name has no pass suffix, so the same folder can yield
                    ' it in both passes and from several candidates; unlike the other names it is
                    ' added only when FileNames2 does not already hold it.
                    ProjectPath = ""
                    ProjectPath = FolderPart(apath(lChecked)) & "LIFO .qxt"
                    PrintLine(LogFileNumber, "BMPK " & ProjectPath)
                    If FileOrDirectoryExists(ProjectPath) = True Then
                        PrintLine(LogFileNumber, "A BMPK " & ProjectPath)
                        Call FindLastSeparator(lPos)
                        PrintLine(LogFileNumber, "B BMPK " & CStr(lPos))
                        If lPos > 0 Then
                            lFound = 0
                            For lChk = LBound(FileNames2) To UBound(FileNames2)
                                If FileNames2(lChk) = ProjectPath Then
                                    lFound = 1
                                    Exit For
                                End If
                            Next lChk
                            If lFound = 0 Then
                                lNode = lNode + 1
                                FileNames2(lNode) = ProjectPath
                            End If
                        End If
                    Else
                        PrintLine(LogFileNumber, "PIV " & "NO FILE")
                    End If
                End If
            Next lChecked
        Next lChecked2
        ' Second phase, one sheet row per collected file. A path containing PRIOR is kind 1 and
        ' any other kind 2; the kind selects which PathTable row keeps its newest period and which
        ' text line supplies the period columns.
        For lChecked2 = 1 To lNode
            If InStr(1, UCase(FileNames2(lChecked2)), "PRIOR") > 0 Then
                pathKind = 1
            Else
                pathKind = 2
            End If
            ProjectPath = FileNames2(lChecked2)
            PrintLine(LogFileNumber, "KEY " & ProjectPath)
            Call FindLastSeparator(lPos)
            ' sField is the folder part up to and including the split point; when it differs from
            ' the previous row's folder, case ignored, a new group with its own folder row starts.
            sField = Left(ProjectPath, lPos)
            sNode = sNode & lChecked
            If UCase(sField) <> UCase(sProperName) Then
                lDC = lDC + 1
                Dim sTempTitle As String = StringTable.GetText(1771174187)
                ' The header row is written only while cell (1,1) does not yet read "No year"; for
                ' later groups lDC is still advanced, so each later folder row follows one empty
                ' row.
                If Calculator.Instance().MasterSheet().GetCell(1, 1) <> "No year" Then
                    Calculator.Instance().MasterSheet().SetCell(lDC, 1, "No year")
                    Calculator.Instance().MasterSheet().SetCell(lDC, 2, "Pre-" & sTempTitle & "Total")
                    Calculator.Instance().MasterSheet().SetCell(lDC, 3, "Inventory Internal LIFO Reserve Pre-" & sTempTitle & "Total")
                End If
                Calculator.Instance().MasterSheet().SetColumnWidth(2, 2000)
                Calculator.Instance().MasterSheet().SetColumnWidth(3, 2000)
                Calculator.Instance().MasterSheet().SelectionMode = 1
                Calculator.Instance().MasterSheet().SelectRange(1, 1, 1, 3)
                ' ActiveWorksheet.Cells takes zero-based indexes while SetCell and SelectRange
                ' take 1-based row and column, so Cells(0,0,0,2) is the same row 1, columns 1 to 3
                ' header selected above.
                Calculator.Instance().MasterSheet().ActiveWorksheet.Cells(0, 0, 0, 2).HorizontalAlignment = HAlign.Center
                Calculator.Instance().MasterSheet().ActiveWorksheet.Cells(0, 0, 0, 2).Font.Bold = True
                lDC = lDC + 1
                Calculator.Instance().MasterSheet().SetCell(lDC, 1, sField)
                ' Bolds the folder row just written: with lDC = 2 the zero-based Cells(1,0,1,0) is
                ' row 2, column 1.
                Calculator.Instance().MasterSheet().ActiveWorksheet.Cells(lDC - 1, 0, lDC - 1, 0).Font.Bold = True
                ' lDC is 2 here only for the first group (header at row 1, folder at row 2), so
                ' PathTable(0,0) holds the first folder found; it becomes the base folder for the
                ' .qxt table, the year-file checks and FileNames2(11).
                If lDC = 2 Then
                    PathTable(0, 0) = sField
                End If
                ' A non-empty previous folder means files came from more than one folder;
                ' lParagraph then triggers the message near the end of the method.
                If Len(sProperName) <> 0 Then
                    lParagraph = 1
                End If
            End If
            lDC = lDC + 1
            ' Column 1 of the file row gets only the file name, the text after the split point.
            Calculator.Instance().MasterSheet().SetCell(lDC, 1, Mid(ProjectPath, lPos + 1, Len(ProjectPath) - lPos))
            sProperName = sField
            PrintLine(LogFileNumber, "SET sProperName = " & sProperName)
            ' Million files are read until a line contains IS MEASURED IN or the file ends;
            ' lMillion becomes 1 when that line comes before the count reaches 10, else 2.
            If InStr(1, UCase(ProjectPath), "MILLION.") > 0 Then
                FileHandle = FreeFile()
                FileOpen(FileHandle, ProjectPath, OpenMode.Input)
                Do
                    If Not EOF(FileHandle) Then
                        sTempLine = LineInput(FileHandle)
                    End If
                    linesRead = linesRead + 1
                    If InStr(1, UCase(sTempLine), "IS MEASURED IN") > 0 Then
                        If linesRead < 10 Then
                            lMillion = 1
                            Exit Do
                        Else
                            lMillion = 2
                            Exit Do
                        End If
                    End If
                Loop Until EOF(FileHandle) = True
                FileClose(FileHandle)
            End If
            sMilLine = ""
            ' Files whose path contains COMMENT or the other marker word carry period text near
            ' the top: the second line is kept, and for kind 1 the file is reopened and the line
            ' after the first IS MEASURED IN line becomes sMilLine.
            If InStr(1, UCase(ProjectPath), "HOLLENBY") > 0 Or InStr(1, UCase(ProjectPath), "COMMENT") > 0 Then
                FileHandle = FreeFile()
                FileOpen(FileHandle, ProjectPath, OpenMode.Input)
                If Not EOF(FileHandle) Then
                    LineInput(FileHandle)
                End If
                If Not EOF(FileHandle) Then
                    secondLine = LineInput(FileHandle)
                End If
                FileClose(FileHandle)
                If pathKind = 1 Then
                    Call FindLastSeparator(lPos)
                    sField = Mid(ProjectPath, lPos + 1, Len(ProjectPath) - lPos)
                    If InStr(1, UCase(sField), "HOLLENBY") > 0 Or InStr(1, UCase(sField), "COMMENT") > 0 Or InStr(1, UCase(sField), "COMMENTF") > 0 Or InStr(1, UCase(sField), "COMMENT") > 0 Or InStr(1, UCase(sField), "COMMENT") > 0 Then
                        FileHandle = FreeFile()
                        FileOpen(FileHandle, ProjectPath, OpenMode.Input)
                        Do
                            If Not EOF(FileHandle) Then
                                sMilLine = LineInput(FileHandle)
                            End If
                            If InStr(1, UCase(sMilLine), "IS MEASURED IN") > 0 Then
                                If Not EOF(FileHandle) Then
                                    sMilLine = LineInput(FileHandle)
                                    Exit Do
                                Else
                                    Exit Do
                                End If
                            End If
                        Loop Until EOF(FileHandle) = True
                    End If
                End If
                FileClose(FileHandle)
                sTempTitleLiveLong = ""
                sTempTitleLong = ""
                ' The period columns come from one line: the first word ParseNumber turns into a
                ' nonzero value is the long value and the last such word the short value. Kind 1
                ' uses the marker line when one was found; otherwise the second line is used.
                If pathKind = 1 And Len(sMilLine) > 0 Then
                    WordList = Split(sMilLine, " ")
                    For lHit = LBound(WordList) To UBound(WordList)
                        If ParseNumber(WordList(lHit)) <> 0 Then
                            sTempTitleLong = WordList(lHit)
                            Exit For
                        End If
                    Next lHit
                    For lHit = UBound(WordList) To LBound(WordList) Step -1
                        If ParseNumber(WordList(lHit)) <> 0 Then
                            sTempTitleShort = WordList(lHit)
                            Exit For
                        End If
                    Next lHit
                Else
                    WordList = Split(secondLine, " ")
                    For lHit = LBound(WordList) To UBound(WordList)
                        If ParseNumber(WordList(lHit)) <> 0 Then
                            sTempTitleLiveLong = WordList(lHit)
                            Exit For
                        End If
                    Next lHit
                    For lHit = UBound(WordList) To LBound(WordList) Step -1
                        If ParseNumber(WordList(lHit)) <> 0 Then
                            sTempTitleLiveShort = WordList(lHit)
                            Exit For
                        End If
                    Next lHit
                End If
                ' For COMMENT paths a six-character value is cut to its first four characters, so
                ' "202312" becomes "2023".
                If InStr(1, UCase(ProjectPath), "COMMENT") > 0 Then
                    If Len(sTempTitleLiveLong) = 6 Then
                        sTempTitleLiveLong = Left(sTempTitleLiveLong, 4)
                    End If
                    If Len(sTempTitleLiveShort) = 6 Then
                        sTempTitleLiveShort = Left(sTempTitleLiveShort, 4)
                    End If
                    If Len(sTempTitleLong) = 6 Then
                        sTempTitleLong = Left(sTempTitleLong, 4)
                    End If
                    If Len(sTempTitleShort) = 6 Then
                        sTempTitleShort = Left(sTempTitleShort, 4)
                    End If
                End If
                Call FindLastSeparator(lPos)
                sField = Mid(ProjectPath, lPos + 1, Len(ProjectPath) - lPos)
                ' Where the values go depends on the file name: COMMENT names get the prior values
                ' for kind 1 with a marker line and the live values otherwise; names with only the
                ' other marker in the path get live values, replaced by prior values for kind 1.
                If InStr(1, UCase(sField), "COMMENTF") > 0 Or InStr(1, UCase(sField), "COMMENT") > 0 Or InStr(1, UCase(sField), "COMMENT") > 0 Then
                    If pathKind = 1 And Len(sMilLine) > 0 Then
                        Calculator.Instance().MasterSheet().SetCell(lDC, 2, sTempTitleLong)
                        Calculator.Instance().MasterSheet().SetCell(lDC, 3, sTempTitleShort)
                    Else
                        Calculator.Instance().MasterSheet().SetCell(lDC, 2, sTempTitleLiveLong)
                        Calculator.Instance().MasterSheet().SetCell(lDC, 3, sTempTitleLiveShort)
                    End If
                    If pathKind = 1 And Len(sMilLine) > 0 And InStr(1, UCase(sField), "COMMENT") = 0 Then
                        lDC = lDC + 1
                        Calculator.Instance().MasterSheet().SetCell(lDC, 1, Calculator.Instance().MasterSheet().GetCell(lDC - 1, 1))
                        Calculator.Instance().MasterSheet().SetCell(lDC, 2, sTempTitleLong)
                        Calculator.Instance().MasterSheet().SetCell(lDC, 3, sTempTitleShort)
                    End If
                ElseIf InStr(1, UCase(ProjectPath), "HOLLENBY") > 0 Or InStr(1, UCase(ProjectPath), "COMMENT") > 0 Then
                    Calculator.Instance().MasterSheet().SetCell(lDC, 2, sTempTitleLiveLong)
                    Calculator.Instance().MasterSheet().SetCell(lDC, 3, sTempTitleLiveShort)
                    If pathKind = 1 Then
                        Calculator.Instance().MasterSheet().SetCell(lDC, 2, sTempTitleLong)
                        Calculator.Instance().MasterSheet().SetCell(lDC, 3, sTempTitleShort)
                    End If
                Else
                    Calculator.Instance().MasterSheet().SetCell(lDC, 2, sTempTitleLiveLong)
                    Calculator.Instance().MasterSheet().SetCell(lDC, 3, sTempTitleLiveShort)
                End If
                ' Column 3 text longer than four characters is read as a month name and year: its
                ' first three letters are matched inside MonthName and its last four characters
                ' parsed as the year. For "November 2021", if ParseNumber reads "2021" as 2021,
                ' sTempDate is "202111"; one-digit months and years below 100 get string-table
                ' prefixes instead.
                If Len(Calculator.Instance().MasterSheet().GetCell(lDC, 3)) > 4 Then
                    monthPart = UCase(Left(Calculator.Instance().MasterSheet().GetCell(lDC, 3), 3))
                    For calendarMonth = 1 To 12
                        If InStr(1, UCase(MonthName(calendarMonth)), monthPart) > 0 Then
                            monthPart = Trim(Str(calendarMonth))
                            If calendarMonth < 10 Then
                                monthPart = StringTable.GetText(1771162482) & monthPart
                            End If
                            Exit For
                        End If
                    Next calendarMonth
                    rowYearText = Trim(Str(ParseNumber(Right(Calculator.Instance().MasterSheet().GetCell(lDC, 3), 4))))
                    If Val(rowYearText) < 100 Then
                        rowYearText = StringTable.GetText(1771140658) & rowYearText
                    End If
                    sTempDate = rowYearText & monthPart
                    ' PathTable(kind, 2) keeps the largest period seen by numeric value, so the
                    ' order of the files does not matter.
                    If Val(sTempDate) > Val(PathTable(pathKind, 2)) Then
                        PathTable(pathKind, 2) = sTempDate
                    End If
                End If
                If UCase(Calculator.Instance().MasterSheet().GetCell(lDC, 1)) = "NAME" Then
                    If UCase(Calculator.Instance().MasterSheet().GetCell(lDC, 3)) = "INTERNAL LIFO RESERVE" Then
                        ReserveFlag = -1
                    End If
                End If
            End If
        Next lChecked2
        ' ReserveFlag ends as -1 on every path that reaches this point, whatever the row check
        ' above found.
        ReserveFlag = -1
        ' Columns are auto-fitted only once more than 15 rows have been written; the selection is
        ' first narrowed to the active cell.
        If lDC > 15 Then
            Calculator.Instance().MasterSheet().SelectRange(Calculator.Instance().MasterSheet().ActiveRow(), Calculator.Instance().MasterSheet().ActiveColumn(), Calculator.Instance().MasterSheet().ActiveRow(), Calculator.Instance().MasterSheet().ActiveColumn())
            Calculator.Instance().MasterSheet().FitColumns(150)
        End If
        WordList = Split(Convert.ToString(Today), "/")
        ' PathTable(0,1) becomes today as year, month and day text, one-digit month and day
        ' getting the string-table prefix; the .qxt scans compare each row's date against it with
        ' Val.
        monthPart = CStr(DateTime.Now.Month)
        If Len(monthPart) = 1 Then
            monthPart = StringTable.GetText(1771162482) & monthPart
        End If
        dayText = CStr(DateTime.Now.Day)
        If Len(dayText) = 1 Then
            dayText = StringTable.GetText(1771162482) & dayText
        End If
        sTempYear = CStr(DateTime.Now.Year)
        PathTable(0, 1) = sTempYear & monthPart & dayText
        ' sTempYear2 is the fallback year used when a date check cannot run: before 21 January it
        ' is last year, so on 15 January 2024 it is 2023, and from 21 January on it is the current
        ' year.
        If Val(monthPart) = 1 And Val(dayText) < 21 Then
            sTempYear2 = Trim(Str(Val(sTempYear) - 1))
        Else
            sTempYear2 = Trim(sTempYear)
        End If
        ' The year is taken from today's date value, whatever the date format.
        sLastYear = Trim(Str(Today.Year - 1))
        PriorYear = sLastYear
        ' Without a pass-2 hit there are no prior-year inputs, so the balance sheet is hidden.
        If lPreviousYear = 0 Then
            Calculator.Instance().BalanceOutSheet().Visible = False
        End If
        ' The .qxt table sits in the first folder found; when none was found PathTable(0,0) is
        ' empty and the bare file name is used.
        sTextFile = PathTable(0, 0) & "LIFO .qxt"
        PrintLine(LogFileNumber, "STEP D = " & sTextFile)
        If FileOrDirectoryExists(sTextFile) Then
            ' The heading row reflects which passes found files: one string-table heading for
            ' current only, another for prior only, and for both a third heading plus a fixed
            ' column-title row.
            If lCurrentYear = 1 Or lPreviousYear = 1 Then
                lDC = lDC + 1
                Calculator.Instance().MasterSheet().ActiveWorksheet.Cells(lDC - 1, 0, lDC - 1, 0).Font.Bold = True
                If lPreviousYear = 0 Then
                    Calculator.Instance().MasterSheet().SetCell(lDC, 1, StringTable.GetText(1771141009))
                ElseIf lCurrentYear = 0 Then
                    Calculator.Instance().MasterSheet().SetCell(lDC, 1, StringTable.GetText(1771141059))
                ElseIf lCurrentYear = 1 And lPreviousYear = 1 Then
                    Calculator.Instance().MasterSheet().SetCell(lDC, 1, StringTable.GetText(1771140917))
                    lDC = lDC + 1
                    Calculator.Instance().MasterSheet().SetCell(lDC, 1, "4011 Total Inventory Current Cost")
                    Calculator.Instance().MasterSheet().SetCell(lDC, 2, "INTERNAL LIFO RESERVE")
                    Calculator.Instance().MasterSheet().SetCell(lDC, 3, "PRIOR")
                End If
                FileHandle = FreeFile()
                FileOpen(FileHandle, sTextFile, OpenMode.Input)
                ' An empty table shows a message and leaves the method at once, so the pending
                ' flags stay at zero and FileNames2 and the final sheet setup are skipped on this
                ' call.
                If EOF(FileHandle) Then
                    MessageBox.Show(StringTable.GetText(1771140937), StringTable.GetText(1771139205), MessageBoxButtons.OK)
                    FileClose(FileHandle)
                    Exit Sub
                End If
                ' Only lines with a positive number in columns 10 to 13 become rows: text columns
                ' 1-14, 15-25 and 27-37 go to sheet columns 1 to 3. Without prior inputs the 27-37
                ' value moves to column 2 and column 3 is blanked; without current inputs column 3
                ' is blanked.
                Do
                    If Not EOF(FileHandle) Then
                        sTempLine = LineInput(FileHandle)
                    End If
                    If Val(Mid(sTempLine, 10, 4)) > 0 Then
                        lUsed = lUsed + 1
                        lDC = lDC + 1
                        Calculator.Instance().MasterSheet().SetCell(lDC, 1, Trim(Left(sTempLine, 14)))
                        Calculator.Instance().MasterSheet().SetCell(lDC, 2, Trim(Mid(sTempLine, 15, 11)))
                        Calculator.Instance().MasterSheet().SetCell(lDC, 3, Trim(Mid(sTempLine, 27, 11)))
                        If lPreviousYear = 0 Then
                            Calculator.Instance().MasterSheet().SetCell(lDC, 2, Trim(Mid(sTempLine, 27, 11)))
                            Calculator.Instance().MasterSheet().SetCell(lDC, 3, "")
                        End If
                        If lCurrentYear = 0 Then
                            Calculator.Instance().MasterSheet().SetCell(lDC, 3, "")
                        End If
                    End If
                Loop Until EOF(FileHandle) = True
                FileClose(FileHandle)
            End If
        End If
        ' Prior-year check: a missing Million file for last year forces a rebuild, otherwise the
        ' .qxt table's dates decide.
        If lPreviousYear <> 0 Then
            PriorYearFlag = 1
            sTextFile = PathTable(0, 0) & "LIFO " & sLastYear & " Million.txt"
            If FileOrDirectoryExists(sTextFile) = False Then
                millionFileMissing = 1
            End If
            lUsed = 0
            sTextFile = PathTable(0, 0) & "LIFO .qxt"
            PrintLine(LogFileNumber, "1 STEP D = " & sTextFile)
            If FileOrDirectoryExists(sTextFile) = True Then
                FileHandle = FreeFile()
                FileOpen(FileHandle, sTextFile, OpenMode.Input)
                Do
                    If Not EOF(FileHandle) Then
                        sTempLine = LineInput(FileHandle)
                    End If
                    If Val(Mid(sTempLine, 10, 4)) > 0 Then
                        lUsed = lUsed + 1
                        ' Each row's own date takes its month from text columns 15-17, its day
                        ' from 18-19 and its year from 21-24.
                        monthPart = Trim(CStr(ParseNumber(Trim(Mid(sTempLine, 15, 3)))))
                        If Len(monthPart) < 2 Then
                            monthPart = StringTable.GetText(1771162482) & monthPart
                        End If
                        ' CShort raises an overflow error for values past the Short range, which
                        ' the error handler reports before going on; Math.Abs then turns "-5" into
                        ' day 5.
                        iNumber = CShort(ParseNumber(Trim(Mid(sTempLine, 18, 2))))
                        iNumber = Math.Abs(iNumber)
                        dayText = Trim(CStr(iNumber))
                        If Len(dayText) < 2 Then
                            dayText = StringTable.GetText(1771162482) & dayText
                        End If
                        sTempYear = Trim(Mid(sTempLine, 21, 4))
                        ' Built as year, then column text, then day. The first row dated after
                        ' today ends the scan, so sFoundDate and rowYearText hold the last row on
                        ' or before today.
                        sTempAmount = sTempYear & monthPart & dayText
                        ' With today at "20241015", a row dated 12 November 2024 gives "20241112",
                        ' which is larger, so the scan stops with the previous row's values kept.
                        If Val(sTempAmount) > Val(PathTable(0, 1)) Then
                            Exit Do
                        End If
                        ' sFoundDate is the row's period: its first three letters matched to a
                        ' month number, following the year in columns 10-13.
                        monthPart = UCase(Left(sTempLine, 3))
                        rowYearText = Mid(sTempLine, 10, 4)
                        For calendarMonth = 1 To 12
                            If InStr(1, UCase(MonthName(calendarMonth)), monthPart) > 0 Then
                                monthPart = Trim(Str(calendarMonth))
                                If calendarMonth < 10 Then
                                    monthPart = StringTable.GetText(1771162482) & monthPart
                                End If
                                Exit For
                            End If
                        Next calendarMonth
                        sFoundDate = rowYearText & monthPart
                    End If
                Loop Until EOF(FileHandle) = True
                FileClose(FileHandle)
                ' millionFileMissing is nonzero when last year's Million file is missing, which forces a
                ' million recalculation whatever the dates say.
                If Val(sFoundDate) > Val(PathTable(2, 2)) Or millionFileMissing Then
                    MillionPending = 1
                    ' A table period newer than the newest kind-2 period, such as "202403" against
                    ' "202312", marks the million set pending for the year of the last row read.
                    lMillionYear = CInt(Val(rowYearText))
                    VersionParts(1) = VersionParts(1) + 1
                End If
                ' VersionParts(1) is raised on each stale result, and ShowConnectionMessage is
                ' called once it exceeds 1.
                If VersionParts(1) > 1 Then
                    Call ShowConnectionMessage(MsgTitle, sMsgText, sMsgExtra, sMsgExtra2, Response)
                End If
            Else
                ' With no .qxt table the million set is rebuilt for the fallback year.
                MillionPending = 1
                lMillionYear = CInt(Val(sTempYear2))
            End If
        End If
        ' Current-year check: same scan as the prior check, but the row date comes from text
        ' columns 27-29, 30-31 and 33-36, the comparison uses PathTable(1,2), and a missing .DAT
        ' for last year forces a rebuild.
        If lCurrentYear <> 0 Then
            sTextFile = PathTable(0, 0) & "LIFO " & sLastYear & ".DAT"
            If FileOrDirectoryExists(sTextFile) = False Then
                dataFileMissing = 1
            End If
            lUsed = 0
            sTextFile = PathTable(0, 0) & "LIFO .qxt"
            PrintLine(LogFileNumber, "1 STEP D = " & sTextFile)
            If FileOrDirectoryExists(sTextFile) = True Then
                FileHandle = FreeFile()
                FileOpen(FileHandle, sTextFile, OpenMode.Input)
                Do
                    If Not EOF(FileHandle) Then
                        sTempLine = LineInput(FileHandle)
                    End If
                    If Val(Mid(sTempLine, 10, 4)) > 0 Then
                        lUsed = lUsed + 1
                        monthPart = Trim(CStr(ParseNumber(Trim(Mid(sTempLine, 27, 3)))))
                        If Len(monthPart) < 2 Then
                            monthPart = StringTable.GetText(1771162482) & monthPart
                        End If
                        iNumber = CShort(ParseNumber(Trim(Mid(sTempLine, 30, 2))))
                        iNumber = Math.Abs(iNumber)
                        dayText = Trim(CStr(iNumber))
                        If Len(dayText) < 2 Then
                            dayText = StringTable.GetText(1771162482) & dayText
                        End If
                        sTempYear = Trim(Mid(sTempLine, 33, 4))
                        sTempAmount = sTempYear & monthPart & dayText
                        If Val(sTempAmount) > Val(PathTable(0, 1)) Then
                            Exit Do
                        End If
                        monthPart = UCase(Left(sTempLine, 3))
                        rowYearText = Mid(sTempLine, 10, 4)
                        For calendarMonth = 1 To 12
                            If InStr(1, UCase(MonthName(calendarMonth)), monthPart) > 0 Then
                                monthPart = Trim(Str(calendarMonth))
                                If calendarMonth < 10 Then
                                    monthPart = StringTable.GetText(1771162482) & monthPart
                                End If
                                Exit For
                            End If
                        Next calendarMonth
                        sFoundDate = rowYearText & monthPart
                    End If
                Loop Until EOF(FileHandle) = True
                FileClose(FileHandle)
                ' dataFileMissing is nonzero when last year's .DAT file is missing, which forces a data
                ' recalculation.
                If Val(sFoundDate) > Val(PathTable(1, 2)) Or dataFileMissing Then
                    DataPending = 1
                    lIYear = CInt(Val(rowYearText))
                    VersionParts(0) = VersionParts(0) + 1
                End If
                ' Unlike the million check, a shown dialog here (DialogShown = 1) ends the method
                ' before FileNames2 is rebuilt.
                If VersionParts(0) > 1 Then
                    Call ShowConnectionMessage(MsgTitle, sMsgText, sMsgExtra, sMsgExtra2, Response)
                    If DialogShown = 1 Then
                        Exit Sub
                    End If
                End If
            Else
                DataPending = 1
                lIYear = CInt(Val(sTempYear2))
            End If
        End If
        ' Slots 1 to 10 are cleared and slot 11 gets the base folder; slots 0 to 10 then name the
        ' files to regenerate, data files in 1 to 5 and million files in 6 to 10.
        For lChecked2 = 1 To 10
            FileNames2(lChecked2) = ""
        Next lChecked2
        FileNames2(11) = PathTable(0, 0)
        ' With no base folder nothing could be compared, so both sets become pending for the
        ' fallback year; a folder named by string-table text is created first when CALCULATIONS is
        ' absent from the default folder.
        If Len(PathTable(0, 0)) = 0 Then
            If Not FileOrDirectoryExists(ConfigFileLoader.DefaultFolder & "CALCULATIONS") Then
                MkDir(StringTable.GetText(1771145331))
            End If
            DataPending = 1
            lIYear = CInt(Val(sTempYear2))
            MillionPending = 1
            lMillionYear = CInt(Val(sTempYear2))
        End If
        ' Data names cover the pending year and the two before it, years below 2000 using two
        ' digits to match the probed names: for lIYear 2001 this gives LIFO 2001.DAT, LIFO
        ' 2000.DAT and LIFO 99.DAT.
        If DataPending = 1 Then
            FileNames2(0) = "LIFO .qxt"
            FileNames2(1) = "LIFO " & Trim(Str(lIYear)) & ".DAT"
            lInternal = lIYear - 1
            If lInternal < 2000 Then
                lInternal = lInternal - 1900
            End If
            FileNames2(2) = "LIFO " & Trim(Str(lInternal)) & ".DAT"
            lInternal = lIYear - 2
            If lInternal < 2000 Then
                lInternal = lInternal - 1900
            End If
            FileNames2(3) = "LIFO " & Trim(Str(lInternal)) & ".DAT"
            FileNames2(4) = "LIFOWORKSHEETS"
            FileNames2(5) = "LIFOCOMMENTS"
        End If
        ' Million names follow the same year rule; for lMillionYear 2000 they are LIFO 2000, LIFO
        ' 99 and LIFO 98 Million.txt.
        If MillionPending = 1 Then
            FileNames2(0) = "LIFO .qxt"
            FileNames2(6) = "LIFO " & Trim(Str(lMillionYear)) & " Million.txt"
            PrintLine(LogFileNumber, "ckr(6) = " & FileNames2(6))
            lInternal = lMillionYear - 1
            If lInternal < 2000 Then
                lInternal = lInternal - 1900
            End If
            FileNames2(7) = "LIFO " & Trim(Str(lInternal)) & " Million.txt"
            lInternal = lMillionYear - 2
            If lInternal < 2000 Then
                lInternal = lInternal - 1900
            End If
            FileNames2(8) = "LIFO " & Trim(Str(lInternal)) & " Million.txt"
            FileNames2(9) = "LIFOWORKSHEETS "
            FileNames2(10) = "LIFOCOMMENTS "
        End If
        ' Runs only when something is pending and a base folder exists: a folder path containing a
        ' space goes to SetGridCorner, otherwise RunUpdate runs when a proxy host is set and
        ' ActiveCount and DisableUpdates are both zero.
        If (DataPending <> 0 Or MillionPending <> 0) Then
            If Len(PathTable(0, 0)) <> 0 Then
                sWorkName = PathTable(0, 0)
                sNoSpaces = Replace(sWorkName, " ", "")
                If Len(PathTable(0, 0)) > Len(sNoSpaces) Then
                    PrintLine(LogFileNumber, "WORKSHEET TO BIG = " & CStr(Len(PathTable(0, 0))) & " Name Length " & CStr(Len(sNoSpaces)))
                    Call SetGridCorner(MsgTitle, sMsgText, sMsgExtra, sMsgExtra2, Response)
                ElseIf Len(ProxyHost) > 0 Then
                    If ActiveCount = 0 And DisableUpdates = 0 Then
                        Call RunUpdate()
                    End If
                End If
                If ActiveCount = 0 And DisableUpdates = 0 Then
                    If Len(ProxyHost) > 0 Then
                        RunUpdate()
                    End If
                Else
                    ' When ActiveCount or DisableUpdates is nonzero no update runs and a
                    ' completion notice is shown instead, its parts joined by a doubled Chr(174).
                    sTextLine = "STUDY FILE PREPARATION PROCESS COMPLETE" & Chr(174) & PathTable(0, 0) & Chr(174) & "ALL LIFO STUDY "
                    sSavedLink = "FILES HAVE BEEN CREATED. "
                    sObject = "IF A LIFO WINDOW IS ALSO OPEN, CLOSE "
                    sSearch = "THAT WINDOW WITHOUT SAVING IT, AND "
                    sItem = "THEN REOPEN IT." & Chr(174) & Chr(174) & PathTable(0, 0) & StringTable.GetText(1771130288)
                    Dim sSep As String = Chr(174)
                    sSep = sSep & sSep
                    MessageBox.Show(sTextLine & sSep & sSavedLink & sSep & sObject & sSep & sSearch & sSep & sItem, "LIFO CALC", MessageBoxButtons.OK)
                End If
            End If
        End If
        ' Only when RetryCount is exactly 4 are the four worksheet views hidden.
        If RetryCount = 4 Then
            Calculator.Instance().LifoXxWorksheets().Visible = False
            Calculator.Instance().LifoYyWorksheets().Visible = False
            Calculator.Instance().LifoXaWorksheets().Visible = False
            Calculator.Instance().LifoYaWorksheets().Visible = False
        End If
        ' Shown only when files came from more than one folder; the text is also stored in
        ' ConfigFileLoader.ErrorMessage.
        If lParagraph <> 0 Then
            MsgTitle = "FOR TRAILING LIFO COLUMN TOTAL,"
            LineBreak = StringTable.GetText(1771174187)
            sMsgText = "RETAINING POOL BY APPLYING CURRENT ASSET VOLUME AGAINST THEM."
            ConfigFileLoader.ErrorMessage = sMsgText
            Response = CStr(MessageBox.Show(ConfigFileLoader.ErrorMessage, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None))
        End If
        ' The selection is left on row 1, column 4, just right of the three filled columns, and
        ' the sheet title comes from the string table.
        Calculator.Instance().MasterSheet().SelectRange(1, 4, 1, 4)
        Calculator.Instance().MasterSheet().TitleText = StringTable.GetText(1771157517)
        Exit Sub
errorhandler:
        ' Resume Next returns to the statement after the failing one, so a file that fails to open
        ' can raise a message for each later read of it.
        ConfigFileLoader.ErrorFlag = 1
        MessageBox.Show(Err.Description, "LIFO CALC", MessageBoxButtons.OK)
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns the text before the first "LIFO", or before the first ".qxt" when there is no
    ''' "LIFO", or empty text when neither occurs: C:\Work\LIFO .qxt gives C:\Work\. A folder path
    ''' that itself contains LIFO is cut there, so C:\LIFO\LIFO .qxt gives C:\.
    ''' </summary>
    Private Function FolderPart(ByVal sPath As String) As String
        Dim lAt As Integer = InStr(1, sPath, "LIFO")
        If lAt = 0 Then
            lAt = InStr(1, sPath, ".qxt")
        End If
        ' Math.Max keeps the length at 0 instead of -1 when neither text was found.
        Return Left(sPath, Math.Max(lAt - 1, 0))
    End Function

End Module
