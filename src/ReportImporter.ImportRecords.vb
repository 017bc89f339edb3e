' Finds one year's report file and reads a single column of figures from it into the shared
' ReportBuilder arrays. ParseLine builds a file name from yt, the tail of bnd and an extension,
' then tries BasePath, DefaultFolder and ReferenceFile in turn, then a shorter name; if nothing is
' found it stops the program. Otherwise it calls LoadDataTable or ImportRecords. ImportRecords
' reads the file twice: with groups, pass one gathers group-row figures by label index, and pass
' two matches item rows against ItemKeys, then fills Default_Basis_Array or RatioMatrix and marks
' gaps. All state passes through ReportBuilder and ConfigFileLoader members, so ProjectPath and
' bnd must be set, and bnf must name the year being read, before ImportRecords runs.
Partial Public Module ReportImporter

#Region " Subroutines "
    ''' <summary>
    ''' Reads one year's column from the report at ProjectPath, where by_Year is the current year
    ''' and bnf selects current (by_Year) or prior (by_Year - 1). With groups, a first pass collects
    ''' group figures into SingleList2/SingleList3. The second pass fills per-item values, falls back to group
    ''' figures and marks gaps.
    ''' </summary>
    Public Sub ImportRecords(ByRef Line As String, ByRef StartPos As Integer, ByRef FieldSize As Integer, By_Year As Integer,
                             ByRef CurrentPos As Integer, ByRef CheckThis As Integer, on_p As Integer, p As Integer,
                             Default_Basis_Array(,) As Single, ByRef MyComment As String,
                             ByRef MyMessage As String, ByRef MyCaption As String, ByRef MyResult As MsgBoxResult, j As Integer)
        ' Stays 0 when there are no groups. That turns off the group fallback in pass two and the
        ' final fill-in loop after it.
        Dim lastLabelIndex As Integer = 0
        Dim i As Integer = 0
        Dim MyTitle As String = String.Empty
        Dim Txt1 As String = String.Empty
        Dim Txt2 As String = String.Empty
        Dim MyTxt1 As String = String.Empty
        Dim MyTxt2 As String = String.Empty
        Dim searchStartItem As Integer = 0
        Dim Prev_Year As Integer = 0
        ' Pass one only runs when groups are on; otherwise control jumps straight to the item
        ' pass.
        If ReportBuilder.HasGroups = 0 Then GoTo skip_p1
        If lastLabelIndex = 0 Then
            ' lastLabelIndex becomes the highest index holding a non-empty label; index 0 is never used.
            i = UBound(ReportBuilder.Labels)
            Do While i >= 1
                If Len(ReportBuilder.Labels(i)) <> 0 Then
                    lastLabelIndex = i
                    Exit Do
                End If
                i -= 1
            Loop
        End If
        ' If every label is empty, pass one is skipped and lastLabelIndex stays 0.
        If lastLabelIndex <= 0 Then GoTo skip_p1
        ' The handle is kept in the shared FileHandle. It is closed below before pass two gets a
        ' fresh one.
        ReportBuilder.FileHandle = FreeFile()
        FileOpen(ReportBuilder.FileHandle, ReportBuilder.ProjectPath, OpenMode.Input, OpenAccess.Default)
        ' Header scan: reads uppercased lines until one contains the fixed three-character marker,
        ' or EOF. LabelWidth is reset on every line, so the last line read (normally the marker
        ' line) decides it. On an empty file the loop runs once on whatever Line the caller passed
        ' in.
        Do
            If Not EOF(ReportBuilder.FileHandle) Then
                Line = LineInput(ReportBuilder.FileHandle)
            End If
            Line = UCase(Line)
            If InStr(1, UCase(Line), Chr(140) & Chr(13), CompareMethod.Binary) > 0 Then
                ReportBuilder.LabelWidth = 12
            Else
                ReportBuilder.LabelWidth = 8
            End If
        Loop Until (InStr(1, Line, Chr(45) & Chr(45) & Chr(45), CompareMethod.Binary) > 0) Or EOF(ReportBuilder.FileHandle)
        ' StartPos is the column where bnd appears in the marker line. Every data line is cut at
        ' this same column, so a value of 0 means the year's column is not in this report.
        StartPos = InStr(1, UCase(Line), UCase(ReportBuilder.bnd), CompareMethod.Binary)
        ' Width of each figure: 7 characters when bnd parses above 99, else 6. Extended reports
        ' always use 8.
        If ReportBuilder.ParseNumber(ReportBuilder.bnd) > 99 Then
            FieldSize = 7
        Else
            FieldSize = 6
        End If
        If ReportBuilder.IsExtended <> 0 Then
            FieldSize = 8
        End If
        ' With no column found, no data is read and a status flag is set to 2: bon for the current
        ' year, boo for any other bnf.
        If StartPos = 0 Then
            If ReportBuilder.bnf = by_Year Then
                ReportBuilder.bon = 2
            Else
                ReportBuilder.boo = 2
            End If
        Else
            Do
                If Not EOF(ReportBuilder.FileHandle) Then
                    Line = LineInput(ReportBuilder.FileHandle)
                End If
                CurrentPos = 0
                Application.DoEvents()
                CheckThis = 0
                ' The first two characters after the leading blanks index SkipFlags. For example,
                ' "  12AB" gives Val("12") = 12 and looks up SkipFlags(12). Text with no leading
                ' digits gives index 0. The line is read only when that entry is nonzero.
                If ReportBuilder.SkipFlags(Val(Left(LTrim(Line), 2))) = 0 Then
                    CheckThis = 1
                End If
                If CheckThis = 0 Then
                    For i = 1 To lastLabelIndex
                        ' Only the first label whose text equals the row's left LabelWidth
                        ' characters, trimmed on the right, is used.
                        If ReportBuilder.Labels(i) = RTrim(Left(Line, ReportBuilder.LabelWidth)) Then
                            ' A bnf that is neither by_Year nor by_Year - 1 matches no case, so
                            ' nothing is stored.
                            Select Case ReportBuilder.bnf
                                Case by_Year
                                    ' Val returns 0 for blank or non-numeric fields. Zeros are
                                    ' ignored, so an earlier nonzero figure for the same label
                                    ' survives.
                                    If Val(Mid(Line, StartPos, FieldSize)) = 0 Then
                                    Else
                                        ReportBuilder.SingleList2(i) = Val(Mid(Line, StartPos, FieldSize))
                                    End If
                                Case Is = by_Year - 1
                                    If Val(Mid(Line, StartPos, FieldSize)) = 0 Then
                                    Else
                                        ReportBuilder.SingleList3(i) = Val(Mid(Line, StartPos, FieldSize))
                                    End If
                            End Select
                            Exit For
                        End If
                    Next i
                End If
            Loop Until EOF(ReportBuilder.FileHandle)
        End If
        FileClose(ReportBuilder.FileHandle)

skip_p1:
        ' Pass two repeats the same header scan. StartPos and LabelWidth are therefore recomputed
        ' from the file, not carried over from pass one.
        ReportBuilder.FileHandle = FreeFile()
        FileOpen(ReportBuilder.FileHandle, ReportBuilder.ProjectPath, OpenMode.Input, OpenAccess.Default)
        Do
            If Not EOF(ReportBuilder.FileHandle) Then
                Line = LineInput(ReportBuilder.FileHandle)
            End If
            Line = UCase(Line)
            If InStr(1, UCase(Line), Chr(140) & Chr(13), CompareMethod.Binary) > 0 Then
                ReportBuilder.LabelWidth = 12
            Else
                ReportBuilder.LabelWidth = 8
            End If
        Loop Until (InStr(1, Line, Chr(45) & Chr(45) & Chr(45), CompareMethod.Binary) > 0) Or EOF(ReportBuilder.FileHandle)
        StartPos = InStr(1, UCase(Line), UCase(ReportBuilder.bnd), CompareMethod.Binary)
        If ReportBuilder.ParseNumber(ReportBuilder.bnd) > 99 Then
            FieldSize = 7
        Else
            FieldSize = 6
        End If
        If ReportBuilder.IsExtended <> 0 Then
            FieldSize = 8
        End If
        ' Groups force 8-wide fields in this pass only, so group figures in pass one may be cut at
        ' 6 or 7 characters while item figures here use 8.
        If ReportBuilder.HasGroups <> 0 Then
            FieldSize = 8
        End If
        ' Missing-column flags: with on_p set, bop or boq is used instead of bon or boo.
        If StartPos = 0 Then
            If ReportBuilder.bnf = by_Year Then
                If on_p <> 0 Then
                    ReportBuilder.bop = 2
                Else
                    ReportBuilder.bon = 2
                End If
            Else
                If on_p <> 0 Then
                    ReportBuilder.boq = 2
                Else
                    ReportBuilder.boo = 2
                End If
            End If
        Else
            ' searchStartItem is the lowest ItemKeys index tried for the next row. It moves only
            ' when groups are on.
            searchStartItem = 0
            If ReportBuilder.AlternateFormat <> 0 Then CheckThis = 1
            Do
                If Not EOF(ReportBuilder.FileHandle) Then
                    Line = LineInput(ReportBuilder.FileHandle)
                End If
                CurrentPos = 0
                Application.DoEvents()
                CheckThis = 0
                ' Without groups, every line is a candidate. The SkipFlags rule applies only with
                ' groups.
                If ReportBuilder.HasGroups <> 0 Then
                    If ReportBuilder.SkipFlags(Val(Left(LTrim(Line), 2))) = 0 Then CheckThis = 1
                End If
                ' In the alternate format, a line holding this marker is read even if SkipFlags
                ' would skip it.
                If (ReportBuilder.AlternateFormat <> 0) And InStr(1, UCase(Line), Chr(137) & Chr(13)) > 0 Then CheckThis = 0
                ' In extended, non-alternate reports this marker ends the data. The lines after it
                ' are never read, but the final fill-in below still runs.
                If (ReportBuilder.AlternateFormat = 0) And (ReportBuilder.IsExtended = 1) And InStr(1, UCase(Line), Chr(137) & Chr(13)) > 0 Then
                    CheckThis = 1
                    Exit Do
                End If
                If CheckThis = 0 Then
                    ' Keeps the search from starting below FirstItem; without groups this resets
                    ' it to FirstItem on every line.
                    If searchStartItem <= ReportBuilder.FirstItem Then
                        searchStartItem = ReportBuilder.FirstItem
                    End If
                    For p = searchStartItem To ReportBuilder.LastItem
                        ' Keys and row labels are both trimmed on the right, so trailing blanks in
                        ' either side do not block a match. Only the first matching item in the
                        ' window is used.
                        If (RTrim(ReportBuilder.ItemKeys(p)) = RTrim(Left(Line, ReportBuilder.LabelWidth))) Then
                            ' A key equal to this fixed seven-character value raises ErrorFlag,
                            ' but the row is still processed.
                            If ReportBuilder.ItemKeys(p) = Chr(7) & Chr(7) & Chr(7) & Chr(7) & Chr(7) & Chr(7) & Chr(7) Then
                                ConfigFileLoader.ErrorFlag = 1
                            End If
                            ' With on_p nonzero, a match only moves the search window; no value is
                            ' stored.
                            If on_p = 0 Then
                                If (ReportBuilder.IsExtended <> 0) Then
                                    ' Extended reports write the figure straight into RatioMatrix,
                                    ' with no fallback, gap marking or range check.
                                    ReportBuilder.RatioMatrix(ReportBuilder.bnf, p) = Val(Mid(Line, StartPos, FieldSize))
                                Else
                                    Txt1 = Mid(Line, StartPos, FieldSize)
                                    ' Stored even when it is 0; a zero sends the item through the
                                    ' group fallback and gap marking below.
                                    Default_Basis_Array(ReportBuilder.bnf, p) = Val(Mid(Line, StartPos, FieldSize))
                                    ' Warns with a message box when the figure is positive, the
                                    ' last four characters of bnd read as 9000 or more, and the
                                    ' field does not start with a particular character. The row's
                                    ' label and bnd go into the message.
                                    If Val(Mid(Line, StartPos, FieldSize)) > 0 And Val(Right(ReportBuilder.bnd, 4)) >= 9000 Then
                                        If (Mid(Txt1, 1, 1) <> Chr(149)) Then
                                            MyTitle = Chr(7) & Chr(7) & Chr(7) & Chr(7)
                                            MyTxt1 = ReportBuilder.bnd
                                            ' For lines shorter than 12 characters, MyTxt2 keeps
                                            ' the label from the previous warning.
                                            If Len(Line) >= 12 Then
                                                MyTxt2 = Trim(Left(Line, 12))
                                            End If
                                            MyComment = Chr(7) & Chr(7) & MyTxt2 & Chr(7) _
                                                                & MyTxt1 & Chr(7) & Chr(7)
                                            MyMessage = Chr(1) & Chr(7) & Chr(7)
                                            ConfigFileLoader.ErrorMessage = MyComment & ReportBuilder.LineBreak & ReportBuilder.LineBreak & MyMessage
                                            MyResult = MessageBox.Show(ConfigFileLoader.ErrorMessage, MyTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
                                        End If
                                    End If
                                    ' A zero item figure falls back to the group figure gathered
                                    ' in pass one, matched by CategoryNames to the trimmed key. A
                                    ' zero group figure leaves it at 0.
                                    If lastLabelIndex > 0 And Default_Basis_Array(ReportBuilder.bnf, p) = 0 Then
                                        For i = 1 To lastLabelIndex
                                            If ReportBuilder.CategoryNames(i) = Trim(ReportBuilder.ItemKeys(p)) Then
                                                Select Case ReportBuilder.bnf
                                                    Case by_Year
                                                        If ReportBuilder.SingleList2(i) <> 0 Then Default_Basis_Array(ReportBuilder.bnf, p) = ReportBuilder.SingleList2(i)
                                                    Case Is = by_Year - 1
                                                        If ReportBuilder.SingleList3(i) <> 0 Then Default_Basis_Array(ReportBuilder.bnf, p) = ReportBuilder.SingleList3(i)
                                                End Select
                                                Exit For
                                            End If
                                        Next i
                                    End If
                                    ' LevelMatrix(1, p) records missing years. For an item absent
                                    ' both years, the current-year run sets 1 and the prior-year
                                    ' run then makes it 3; absent only in the prior year it
                                    ' becomes 2. This depends on the current year being imported
                                    ' first; a later current-year run overwrites it with 1.
                                    If Default_Basis_Array(ReportBuilder.bnf, p) = 0 Then
                                        If ReportBuilder.bnf = by_Year Then
                                            ReportBuilder.LevelMatrix(1, p) = 1  ' Problem Cell
                                        ElseIf ReportBuilder.bnf = by_Year - 1 Then
                                            If ReportBuilder.LevelMatrix(1, p) = 1 Then
                                                ReportBuilder.LevelMatrix(1, p) = 3  ' Problem Cell
                                            Else
                                                ReportBuilder.LevelMatrix(1, p) = 2  ' Problem Cell
                                            End If
                                        End If
                                    End If
                                    ' Range handling applies only while Flags(1) is 0.
                                    If ReportBuilder.Flags(1) = 0 Then
                                        ' Accepted range is above 0 up to and including 9000. A
                                        ' figure of 9000 is copied into RatioMatrix; 9001 or 0
                                        ' takes the marker path.
                                        If (Default_Basis_Array(ReportBuilder.bnf, p) <= 0) Or (Default_Basis_Array(ReportBuilder.bnf, p) > 9000) Then
                                            ' An existing RatioMatrix value strictly between 0 and
                                            ' 9000 is kept, and a year-specific marker is appended
                                            ' to ItemUnits. Markers are appended on every import,
                                            ' so importing the same item again appends again.
                                            If ReportBuilder.RatioMatrix(ReportBuilder.bnf, p) > 0 And ReportBuilder.RatioMatrix(ReportBuilder.bnf, p) < 9000 Then
                                                If ReportBuilder.bnf = by_Year Then
                                                    Txt2 = Chr(141) & Chr(138) & Chr(130) & Chr(6)
                                                Else
                                                    Txt2 = Chr(141) & Chr(138) & Chr(132) & Chr(6)
                                                End If
                                                ReportBuilder.ItemUnits(p) = ReportBuilder.ItemUnits(p) & Txt2
                                            ElseIf Prev_Year = by_Year Then
                                                If Default_Basis_Array(ReportBuilder.bnf - 1, p) > 0 And Default_Basis_Array(ReportBuilder.bnf - 1, p) < 9000 Then
                                                    ReportBuilder.RatioMatrix(ReportBuilder.bnf, p) = Default_Basis_Array(ReportBuilder.bnf - 1, p)
                                                    If ReportBuilder.bnf = by_Year Then
                                                        Txt2 = Chr(141) & Chr(138) & Chr(130) & Chr(6)
                                                    Else
                                                        Txt2 = Chr(141) & Chr(138) & Chr(132) & Chr(6)
                                                    End If
                                                    ReportBuilder.ItemUnits(p) = ReportBuilder.ItemUnits(p) & Txt2
                                                End If
                                            Else
                                                ' In every other out-of-range case the marker is
                                                ' appended and RatioMatrix is left unchanged.
                                                If ReportBuilder.bnf = by_Year Then
                                                    Txt2 = Chr(141) & Chr(138) & Chr(130) & Chr(6)
                                                Else
                                                    Txt2 = Chr(141) & Chr(138) & Chr(132) & Chr(6)
                                                End If
                                                ReportBuilder.ItemUnits(p) = ReportBuilder.ItemUnits(p) & Txt2
                                            End If
                                        Else
                                            ReportBuilder.RatioMatrix(ReportBuilder.bnf, p) = Default_Basis_Array(ReportBuilder.bnf, p)
                                        End If
                                    End If
                                End If
                            End If
                            ' With groups, rows are assumed to come roughly in key order. The next
                            ' search starts 30 items before this match (for example, a match at
                            ' 100 with FirstItem 1 starts the next search at 70), or at FirstItem
                            ' when that is closer. A key more than 30 items behind the last match
                            ' is not found.
                            If ReportBuilder.HasGroups <> 0 Then
                                If p - 30 > ReportBuilder.FirstItem Then searchStartItem = p - 30 : Exit For
                                searchStartItem = ReportBuilder.FirstItem
                            End If
                            Exit For
                        End If
                    Next p
                End If
            Loop Until EOF(ReportBuilder.FileHandle)
        End If
        FileClose(ReportBuilder.FileHandle)
        ' Final fill-in: any item whose RatioMatrix entry for bnf is still 0 takes the nonzero
        ' group figure whose label, or else whose category name, equals its trimmed key.
        If lastLabelIndex > 0 Then
            For p = ReportBuilder.FirstItem To ReportBuilder.LastItem
                For j = 1 To lastLabelIndex
                    ' The first label or category match decides the item. If its group figure is
                    ' 0, control jumps to the next item without trying later labels.
                    If ReportBuilder.Labels(j) = Trim(ReportBuilder.ItemKeys(p)) And ReportBuilder.RatioMatrix(ReportBuilder.bnf, p) = 0 Then
                        Select Case ReportBuilder.bnf
                            Case by_Year
                                If ReportBuilder.SingleList2(j) = 0 Then GoTo skip_p4
                                ReportBuilder.RatioMatrix(ReportBuilder.bnf, p) = ReportBuilder.SingleList2(j)
                            Case Is = by_Year - 1
                                If ReportBuilder.SingleList3(j) = 0 Then GoTo skip_p4
                                ReportBuilder.RatioMatrix(ReportBuilder.bnf, p) = ReportBuilder.SingleList3(j)
                        End Select
                        Exit For
                    End If
                    If ReportBuilder.CategoryNames(j) = Trim(ReportBuilder.ItemKeys(p)) And ReportBuilder.RatioMatrix(ReportBuilder.bnf, p) = 0 Then
                        Select Case ReportBuilder.bnf
                            Case by_Year
                                If ReportBuilder.SingleList2(j) = 0 Then GoTo skip_p4
                                ReportBuilder.RatioMatrix(ReportBuilder.bnf, p) = ReportBuilder.SingleList2(j)
                            Case Is = by_Year - 1
                                If ReportBuilder.SingleList3(j) = 0 Then GoTo skip_p4
                                ReportBuilder.RatioMatrix(ReportBuilder.bnf, p) = ReportBuilder.SingleList3(j)
                        End Select
                        Exit For
                    End If
                Next j
' Jump target that moves on to the next item once a matching group figure is 0.
skip_p4:
            Next p
        End If
    End Sub
    ''' <summary>
    ''' Resolves the report file path for the current bnd, stops the program if no file is found,
    ''' and then dispatches to the reader. On failure it never calls a reader.
    ''' </summary>
    Public Sub ParseLine(ByRef tmpStr As String, by_Year As Integer, For_Year As Integer,
                         ByRef ParseString As String, ByRef ParseString2 As String, ByRef MyReply As MsgBoxResult,
                         on_p As Integer, by_line As Integer, ByRef Line As String, ByRef StartPos As Integer,
                         ByRef CurrentPos As Integer, p As Integer, MySubFolder() As String,
                         Default_Basis_Array(,) As Single,
                         ByRef MyComment As String, ByRef MyMessage As String,
                         ByRef MyTitle As String, ByRef MyResult As MsgBoxResult, j As Integer)
        ' Both start at 0 and are only handed on ByRef to the reader, which sets them.
        Dim FieldSize As Integer = 0
        Dim CheckThis As Integer = 0
        Dim MyStr As String
        PrintLine(ReportBuilder.LogFileNumber, "GetStartOfYear p1 by_Year = " & by_Year & " on_p = " & ParseString)
        ' The extension is chosen in order, so a nonzero result of HasGroups And by_Year overrides
        ' the extended extension.
        If ReportBuilder.IsExtended <> 0 Then
            tmpStr = ".st"
        End If
        If ReportBuilder.HasGroups And by_Year Then
            tmpStr = ".bk"
        End If
        ' Assign Parse File Name
        If ReportBuilder.cil = 2 Then
            ' The config entry checked is 14 when cil is 2 and 15 otherwise. When it matches and
            ' groups are on, a separator character is put before tmpStr unless tmpStr already
            ' starts with it.
            If ReportBuilder.ConfigValues(14) = ".BK" And ReportBuilder.HasGroups <> 0 Then
                ReportBuilder.ProjectPath = ConfigFileLoader.yt & Right(ReportBuilder.bnd, 4) & If(Left(tmpStr, 1) = Chr(46), "", Chr(46)) & tmpStr
            Else
                ReportBuilder.ProjectPath = ConfigFileLoader.yt & Right(ReportBuilder.bnd, 4) & tmpStr
            End If
        Else
            If ReportBuilder.ConfigValues(15) = ".BK" And ReportBuilder.HasGroups <> 0 Then
                ReportBuilder.ProjectPath = ConfigFileLoader.yt & Right(ReportBuilder.bnd, 4) & If(Left(tmpStr, 1) = Chr(46), "", Chr(46)) & tmpStr
            Else
                ReportBuilder.ProjectPath = ConfigFileLoader.yt & Right(ReportBuilder.bnd, 4) & tmpStr
            End If
        End If
        If ReportBuilder.bnf = For_Year Then
            MyStr = ReportBuilder.ProjectPath
        Else
            MyStr = ReportBuilder.ProjectPath
        End If
        ' ParseString keeps the bare file name so that each folder prefix below can be tried in
        ' front of it.
        ParseString = ReportBuilder.ProjectPath
        ' Search order is BasePath, then DefaultFolder, then ReferenceFile. Each later check runs
        ' only while the current ProjectPath still fails, so the first hit wins. If the BasePath
        ' candidate fails, the next check tests the bare name itself.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & ParseString) Then
            ReportBuilder.ProjectPath = ReportBuilder.BasePath & ParseString
        End If
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) = False Then
            If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.DefaultFolder & Chr(92) & ParseString) Then
                ReportBuilder.ProjectPath = ConfigFileLoader.DefaultFolder & Chr(92) & ParseString
            End If
        End If
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) = False Then
            If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.DefaultFolder & Chr(92) & ParseString) Then
                ReportBuilder.ProjectPath = ConfigFileLoader.DefaultFolder & Chr(92) & ParseString
            End If
        End If
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) = False Then
            If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.ReferenceFile & Chr(92) & ParseString) Then
                ReportBuilder.ProjectPath = ConfigFileLoader.ReferenceFile & Chr(92) & ParseString
            End If
        End If
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) = False Then
            If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.ReferenceFile & Chr(92) & ParseString) Then
                ReportBuilder.ProjectPath = ConfigFileLoader.ReferenceFile & Chr(92) & ParseString
            End If
        End If
        ' Short-name fallback: bnd "ABC2023" gives ParseString2 "ABC23", and the name becomes yt &
        ' "23" & tmpStr. No separator is added here, and the same three folders are tried.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) = False Then
            ParseString2 = Left(ReportBuilder.bnd, 3) & Right(ReportBuilder.bnd, 2)
            ParseString = ConfigFileLoader.yt & Right(ParseString2, 2) & tmpStr

            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & ParseString) Then
                ReportBuilder.ProjectPath = ReportBuilder.BasePath & ParseString
            End If
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) = False Then
                If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.DefaultFolder & Chr(92) & ParseString) Then
                    ReportBuilder.ProjectPath = ConfigFileLoader.DefaultFolder & Chr(92) & ParseString
                End If
            End If
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) = False Then
                If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.DefaultFolder & Chr(92) & ParseString) Then
                    ReportBuilder.ProjectPath = ConfigFileLoader.DefaultFolder & Chr(92) & ParseString
                End If
            End If
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) = False Then
                If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.ReferenceFile & Chr(92) & ParseString) Then
                    ReportBuilder.ProjectPath = ConfigFileLoader.ReferenceFile & Chr(92) & ParseString
                End If
            End If
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) = False Then
                If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.ReferenceFile & Chr(92) & ParseString) Then
                    ReportBuilder.ProjectPath = ConfigFileLoader.ReferenceFile & Chr(92) & ParseString
                End If
            End If
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) Then
                ' On success bnd itself is shortened. ImportRecords then looks for this shorter
                ' text in the header, and ParseNumber and the four-character warning test see the
                ' new value.
                ReportBuilder.bnd = Left(ReportBuilder.bnd, 3) & Right(ReportBuilder.bnd, 2)
                If ReportBuilder.bnf = For_Year Then
                    MyStr = ReportBuilder.ProjectPath
                Else
                    MyStr = ReportBuilder.ProjectPath
                End If
            End If
        End If
        PrintLine(ReportBuilder.LogFileNumber, "GetStartOfYear p1 file = " & ReportBuilder.ProjectPath)
        ' No file was found under either name: the program reports the path, logs it, sets
        ' ErrorCode to -3, closes and clears the main form instance, and returns.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) = False Then
            ' LineBreak is reassigned here, and the change remains for any later message built
            ' from it.
            ReportBuilder.LineBreak = Chr(99) & Chr(114) & Chr(105) & Chr(122) & Chr(10)
            ConfigFileLoader.ErrorMessage = "Le fichier " & Chr(34) & ReportBuilder.ProjectPath & Chr(34) & " n'a pas été reçu pour " &
            ReportBuilder.LineBreak & ReportBuilder.LineBreak & "Ajoutez le fichier à un dossier/sous-dossier"
            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & ReportBuilder.LineBreak & ReportBuilder.LineBreak & " * * END * * "
            MyResult = MessageBox.Show(ConfigFileLoader.ErrorMessage, "CRÉER", MessageBoxButtons.OK, MessageBoxIcon.None)
            PrintLine(ReportBuilder.LogFileNumber, "Fin du programme (GetStartOfYear p1 create file not selected)" & ReportBuilder.ProjectPath)
            ReportBuilder.ErrorCode = -3
            MainForm7.GetInstance().Close() : MainForm7.SetInstance(Nothing)
            PrintLine(ReportBuilder.LogFileNumber, "Fin du programme")
            Exit Sub
        End If

        ' For_Year is passed as the reader's year, so ImportRecords compares bnf against For_Year,
        ' not against this method's by_Year.
        If by_line <> 0 Then
            LoadDataTable(Line, StartPos,
                          FieldSize, For_Year,
                          CurrentPos, CheckThis, p, MySubFolder)
        Else
            ImportRecords(Line, StartPos,
                          FieldSize, For_Year,
                          CurrentPos, CheckThis, on_p, p,
                          Default_Basis_Array, MyComment,
                          MyMessage, MyTitle, MyResult, j)
        End If

        ' Logged only when a file was found and the reader returned.
        PrintLine(ReportBuilder.LogFileNumber, "GetStartOfYear end")
    End Sub
#End Region

End Module
