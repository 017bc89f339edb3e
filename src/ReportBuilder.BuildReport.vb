' Resets the module's shared report state and then reads a per-report settings file, turning
' recognised lines into values in the shared Flags, ConfigValues, GroupCounts and KeywordFlags
' arrays and a few scalar fields. The file path is built from BasePath, with SourceMode choosing
' between two names and a third name tried when the chosen one is missing. If none exists,
' Flags(15) is set and the parsed values keep their reset state. Each non-blank line goes through
' every keyword test in turn, and numbered rows that follow certain header lines are collected
' into KeywordFlags. After parsing, defaults fill any gaps, and LogFileNumber must already be open
' because banner and result lines are written to it.
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb
Imports System.Data
Imports SpreadsheetGear
Imports System.Text
Imports Renci.SshNet
Imports Renci.SshNet.Sftp
Imports Renci.SshNet.Common
Imports System.Data.SqlClient

Partial Module ReportBuilder

    ''' <summary>
    ''' Takes no arguments and returns nothing; every input and result lives in module-level fields,
    ''' so callers read Flags, ConfigValues, GroupCounts, KeywordFlags, ActiveCount, ModeFlag and
    ''' DataWarning afterwards.
    ''' </summary>
    Public Sub BuildReport()
        Dim cellValue As Integer
        Dim rowNumber As Integer
        Dim collectRow0 As Integer
        Dim collectRow1 As Integer
        Dim collectRow2 As Integer
        Dim settingText As String = ""
        Dim foundOption As Integer
        Dim groupsSet As Integer
        Dim partIndex As Integer
        Dim delimiter As String = ""
        Dim groupIndex As Integer
        Dim valueText As String = ""
        Dim pos As Integer
        Dim hasFileSetB As Integer
        Dim hasFileSetA As Integer
        Dim lineCount As Integer
        Dim line As String = ""
        Dim defaultCount As Integer
        Dim i As Integer
        Dim nameText As String = ""

        ' ReDim without Preserve discards earlier contents, so each call starts with GroupCounts
        ' zeroed over 0..100 and KeywordFlags zeroed as three rows (0..2) by 16 columns; the rows
        ' match the three table collectors further down.
        ReDim GroupCounts(100)
        ReDim ItemNames(100)
        ReDim ScaleValues(15)
        ReDim KeywordFlags(2, 15)
        nameText = ""
        ConfigValues(9) = ""
        FallbackName = ""
        ' The log gets a banner with the report name, machine name and current time, and the parse
        ' results are appended after it.
        PrintLine(LogFileNumber, StringTable.GetString(1771147228))
        PrintLine(LogFileNumber, StringTable.GetString(1771147228))
        PrintLine(LogFileNumber, StringTable.GetString(1771147107) & ReportName & StringTable.GetString(1771172467) & MachineName & StringTable.GetString(1771145401) & CStr(Now))
        PrintLine(LogFileNumber, StringTable.GetString(1771147228))
        PrintLine(LogFileNumber, StringTable.GetString(1771147228))
        ' Zeroes every Flags element, but clears ConfigValues only for indexes inside Flags'
        ' bounds and below 19, so higher ConfigValues entries keep whatever they held before.
        For i = LBound(Flags, 1) To UBound(Flags, 1)
            Flags(i) = 0
            If i < 19 Then
                ConfigValues(i) = ""
            End If
        Next
        ' Set after the clearing loop so that Flags(18) starts each call at 1 rather than 0.
        Flags(18) = 1
        ' A blank or all-space ReportName is replaced with a table default before it is stored in
        ' ConfigValues(1).
        If Len(Trim(ReportName)) = 0 Then
            ReportName = StringTable.GetString(1771145372)
        End If
        ConfigValues(1) = ReportName
        ' A Basis of zero becomes 2, and ConfigValues(2) holds the result as text.
        If Basis = 0 Then
            Basis = 2
        End If
        ConfigValues(2) = Convert.ToString(Basis)
        ConfigValues(3) = RTrim(HeaderText)
        Flags(11) = GroupCounter + 1
        ' Copies entries 1..ItemCount, so ItemCount must not exceed 100, the upper bound ItemNames
        ' was just given.
        For i = 1 To ItemCount
            ItemNames(i) = ItemTexts(i)
        Next
        ' ConfigValues(3) now holds BasePath, and this is the value the third candidate path below
        ' is built from.
        ConfigValues(3) = BasePath
        ConfigFileLoader.ReportPath = ConfigValues(3) & StringTable.GetString(1771165146)
        ConfigFileLoader.ReportPath = BasePath & StringTable.GetString(1771165146)
        ' SourceMode 2 selects a different file name under BasePath; every other mode keeps the
        ' name set on the line before.
        If SourceMode = 2 Then
            ConfigFileLoader.ReportPath = BasePath & StringTable.GetString(1771145457)
        End If
        ' Falls back to a third name only when the chosen file is absent; if that one is missing
        ' too, the Else branch at the end marks Flags(15).
        If Not FileOrDirectoryExists(ConfigFileLoader.ReportPath) Then
            ConfigFileLoader.ReportPath = ConfigValues(3) & StringTable.GetString(1771145434)
        End If
        If FileOrDirectoryExists(ConfigFileLoader.ReportPath) Then
            ' Non-blank lines are stored from index 1 and index 0 stays unused, so the file may
            ' hold at most 201 non-blank lines.
            Dim lines(201) As String
            FileHandle = FreeFile()
            FileOpen(FileHandle, ConfigFileLoader.ReportPath, OpenMode.Input)
            Try
            ' The EOF test sits at the bottom, so the body runs once even for an empty file; line
            ' starts as "", so an empty file adds nothing to the buffer.
            Do
                If Not EOF(FileHandle) Then
                    line = LineInput(FileHandle)
                End If
                If Len(Trim(line)) > 0 Then
                    lineCount = lineCount + 1
                    lines(lineCount) = Trim(line)
                End If
            Loop While Not EOF(FileHandle)
            Finally
                ' The Finally block releases the file number even if a read throws, so a failed
                ' parse does not leave the handle open.
                FileClose(FileHandle)
            End Try
            ' Dir returns "" when nothing matches, so hasFileSetA becomes 1 when any one of the
            ' five candidate files exists; this enables the third KeywordFlags table below.
            If Dir(BasePath & StringTable.GetString(1771145263), FileAttribute.Normal) <> "" Or Dir(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771145275), FileAttribute.Normal) <> "" Or Dir(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771145226), FileAttribute.Normal) <> "" Or Dir(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771145275), FileAttribute.Normal) <> "" Or Dir(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771145226), FileAttribute.Normal) <> "" Then
                hasFileSetA = 1
            End If
            ' Same test for a second set of five files; a match enables the two other tables, and
            ' the identical check is repeated after the loop to gate the row-0 fill.
            If Dir(BasePath & StringTable.GetString(1771145241), FileAttribute.Normal) <> "" Or Dir(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771145237), FileAttribute.Normal) <> "" Or Dir(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771145316), FileAttribute.Normal) <> "" Or Dir(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771145237), FileAttribute.Normal) <> "" Or Dir(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771145316), FileAttribute.Normal) <> "" Then
                hasFileSetB = 1
            End If
            ' The tests below do not exclude one another, so a single line can feed several
            ' settings, and a later line with the same key overwrites an earlier one; DoEvents
            ' keeps the UI responsive during the scan.
            For i = 1 To lineCount
                Application.DoEvents()
                line = lines(i)
                ' A group-selection line needs two key substrings and the separator. The value is
                ' everything after the first separator: with the separator at position 6 of a
                ' 10-character line, Mid takes the last 4 characters.
                If (InStr(1, UCase(line), StringTable.GetString(1771145331)) > 0 And InStr(1, UCase(line), StringTable.GetString(1771145293)) > 0) And InStr(1, line, StringTable.GetString(1771160615)) Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    valueText = Mid(line, pos + 1, Len(line) - pos)
                    valueText = Trim(valueText)
                    ' Clears groups 1..100 only; GroupCounts(0) is left as it was unless a later
                    ' branch sets it.
                    For groupIndex = 1 To UBound(GroupCounts, 1)
                        GroupCounts(groupIndex) = 0
                    Next
                    If InStr(1, UCase(valueText), StringTable.GetString(1771145304)) > 0 Or InStr(1, UCase(valueText), StringTable.GetString(1771172895)) > 0 Then
                        GroupCounts(0) = 0
                    End If
                    ' Any of three keywords selects every group by setting all 0..100 entries to
                    ' 1, and a further keyword decides Flags(2).
                    If InStr(1, UCase(valueText), StringTable.GetString(1771145298)) > 0 Or InStr(1, UCase(valueText), StringTable.GetString(1771145645)) > 0 Or InStr(1, UCase(valueText), StringTable.GetString(1771172869)) > 0 Then
                        For groupIndex = 0 To UBound(GroupCounts, 1)
                            GroupCounts(groupIndex) = 1
                        Next
                        If InStr(1, UCase(valueText), StringTable.GetString(1771145639)) > 0 Then
                            Flags(2) = 1
                        Else
                            Flags(2) = 0
                        End If
                    End If
                    ' A value that parses as a positive number switches to an explicit list. A
                    ' table string is appended, GroupCounts(0) becomes 2 and Flags(2) becomes 1.
                    If ParseNumber(valueText) > 0 Then
                        valueText &= StringTable.GetString(1771173413)
                        GroupCounts(0) = 2
                        Flags(2) = 1
                        If InStr(1, valueText, StringTable.GetString(1771145654)) > 0 Then
                            ' The Mid statement overwrites exactly one character, at the first
                            ' occurrence, with the first character of the replacement string; the
                            ' length of valueText does not change.
                            Mid(valueText, InStr(1, valueText, StringTable.GetString(1771145654)), 1) = StringTable.GetString(1771173413)
                        End If
                        If ParseNumber(valueText) > 0 Then
                            delimiter = StringTable.GetString(1771163876)
                            ' Each token with a Val between 1 and 100 sets that group's entry to
                            ' its own number rather than to 1. For example, tokens "3" and "7"
                            ' give GroupCounts(3)=3 and GroupCounts(7)=7, while "0" and "150" are
                            ' skipped; Val reads leading digits, so "7x" counts as 7.
                            Tokens = Split(valueText, delimiter)
                            For partIndex = LBound(Tokens, 1) To UBound(Tokens, 1)
                                If Val(Tokens(partIndex)) > 0 AndAlso Val(Tokens(partIndex)) <= UBound(GroupCounts, 1) Then
                                    GroupCounts(CInt(Val(Val(Tokens(partIndex))))) = CInt(Val(Val(Tokens(partIndex))))
                                End If
                            Next
                        End If
                    End If
                    ' Any non-empty value marks groupsSet, which suppresses the select-all default
                    ' applied after the loop.
                    If Len(valueText) <> 0 Then
                        groupsSet = 1
                    End If
                End If
                ' This is the yes/no pattern shared by Flags(5), 22, 23, 9, 3, 14 and 17: the flag
                ' becomes 1 when the upper-cased value contains one table string and 0 otherwise,
                ' so any other text counts as off.
                If InStr(1, UCase(line), StringTable.GetString(1771145614)) > 0 And InStr(1, line, StringTable.GetString(1771160615)) > 0 Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    valueText = Mid(line, pos + 1, Len(line) - pos)
                    valueText = Trim(valueText)
                    If InStr(1, UCase(valueText), StringTable.GetString(1771174005)) > 0 Then
                        Flags(5) = 1
                    Else
                        Flags(5) = 0
                    End If
                End If
                ' ConfigValues(8) takes the trimmed value, and an empty value is replaced by a
                ' table default.
                If InStr(1, UCase(line), StringTable.GetString(1771145675)) > 0 And InStr(1, UCase(line), StringTable.GetString(1771145668)) > 0 And InStr(1, line, StringTable.GetString(1771160615)) > 0 Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    valueText = LTrim(Mid(line, pos + 1, Len(line) - pos))
                    valueText = Trim(valueText)
                    ConfigValues(8) = valueText
                    If Len(Trim(ConfigValues(8))) = 0 Then
                        ConfigValues(8) = StringTable.GetString(1771145681)
                    End If
                End If
                If InStr(1, UCase(line), StringTable.GetString(1771145514)) > 0 And InStr(1, line, StringTable.GetString(1771160615)) > 0 Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    valueText = Mid(line, pos + 1, Len(line) - pos)
                    valueText = Trim(valueText)
                    If InStr(1, UCase(valueText), StringTable.GetString(1771174005)) > 0 Then
                        Flags(22) = 1
                    Else
                        Flags(22) = 0
                    End If
                End If
                If InStr(1, UCase(line), StringTable.GetString(1771145485)) > 0 And InStr(1, line, StringTable.GetString(1771160615)) > 0 Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    valueText = Mid(line, pos + 1, Len(line) - pos)
                    valueText = Trim(valueText)
                    If InStr(1, UCase(valueText), StringTable.GetString(1771174005)) > 0 Then
                        Flags(23) = 1
                    Else
                        Flags(23) = 0
                    End If
                End If
                If InStr(1, UCase(line), StringTable.GetString(1771145571)) > 0 And InStr(1, line, StringTable.GetString(1771160615)) > 0 Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    valueText = LTrim(Mid(line, pos + 1, Len(line) - pos))
                    valueText = Trim(valueText)
                    If InStr(1, UCase(valueText), StringTable.GetString(1771174005)) > 0 Then
                        Flags(9) = 1
                    Else
                        Flags(9) = 0
                    End If
                End If
                ' Either of two separators is accepted. If neither is present, pos is 0 and
                ' Mid(line, 1, Len(line)) yields the whole line, so the keyword text itself
                ' becomes the value. An empty result gets a table default, and the month scan at
                ' the end reads this value.
                If InStr(1, UCase(line), StringTable.GetString(1771145548)) > 0 Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    If pos = 0 Then
                        pos = InStr(1, UCase(line), StringTable.GetString(1771146991))
                    End If
                    valueText = Trim(Mid(line, pos + 1, Len(line) - pos))
                    ConfigValues(5) = valueText
                    If ConfigValues(5) = "" Then
                        ConfigValues(5) = StringTable.GetString(1771145900)
                    End If
                End If
                ' Lines with the first key but without the excluded key feed ConfigValues(7) when
                ' a second key is present, and ConfigValues(6) otherwise. Each empty value falls
                ' back to the field's value at that moment, so line order in the file decides what
                ' is copied.
                If InStr(1, UCase(line), StringTable.GetString(1771145917)) > 0 AndAlso InStr(1, UCase(line), StringTable.GetString(1771145871)) <= 0 Then
                    If InStr(1, UCase(line), StringTable.GetString(1771145884)) > 0 Then
                        pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                        If pos = 0 Then
                            pos = InStr(1, UCase(line), StringTable.GetString(1771146991))
                        End If
                        valueText = LTrim(Mid(line, pos + 1, Len(line) - pos))
                        valueText = Trim(valueText)
                        ConfigValues(7) = valueText
                        If ConfigValues(7) = "" Then
                            ConfigValues(7) = ConfigValues(6)
                        End If
                    Else
                        pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                        If pos = 0 Then
                            pos = InStr(1, UCase(line), StringTable.GetString(1771146991))
                        End If
                        valueText = LTrim(Mid(line, pos + 1, Len(line) - pos))
                        valueText = Trim(valueText)
                        ConfigValues(6) = valueText
                        If ConfigValues(6) = "" Then
                            ConfigValues(6) = ConfigValues(5)
                        End If
                    End If
                End If
                ' ConfigValues(14) and (15) take the raw trimmed value with no default; a line
                ' without a separator stores the whole line.
                If InStr(1, UCase(line), StringTable.GetString(1771145979)) > 0 Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    If pos = 0 Then
                        pos = InStr(1, UCase(line), StringTable.GetString(1771146991))
                    End If
                    valueText = LTrim(Mid(line, pos + 1, Len(line) - pos))
                    valueText = Trim(valueText)
                    ConfigValues(14) = valueText
                End If
                If InStr(1, UCase(line), StringTable.GetString(1771145945)) > 0 Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    If pos = 0 Then
                        pos = InStr(1, UCase(line), StringTable.GetString(1771146991))
                    End If
                    valueText = LTrim(Mid(line, pos + 1, Len(line) - pos))
                    valueText = Trim(valueText)
                    ConfigValues(15) = valueText
                End If
                If InStr(1, UCase(line), StringTable.GetString(1771145765)) > 0 And InStr(1, UCase(line), StringTable.GetString(1771145331)) > 0 And InStr(1, line, StringTable.GetString(1771160615)) > 0 Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    valueText = LTrim(Mid(line, pos + 1, Len(line) - pos))
                    valueText = Trim(valueText)
                    If InStr(1, UCase(valueText), StringTable.GetString(1771174005)) > 0 Then
                        Flags(3) = 1
                    Else
                        Flags(3) = 0
                    End If
                End If
                ' Flags(14) is read only when Precision is -3; otherwise it keeps the 0 set by the
                ' reset loop.
                If Precision = -3 AndAlso (InStr(1, UCase(line), StringTable.GetString(1771145776)) > 0 And InStr(1, line, StringTable.GetString(1771160615)) > 0) Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    valueText = LTrim(Mid(line, pos + 1, Len(line) - pos))
                    valueText = Trim(valueText)
                    If InStr(1, UCase(valueText), StringTable.GetString(1771174005)) > 0 Then
                        Flags(14) = 1
                    Else
                        Flags(14) = 0
                    End If
                End If
                ' foundOption records that this key appeared at all, whatever its value, and the
                ' check after the loop relies on it.
                If InStr(1, UCase(line), StringTable.GetString(1771145747)) > 0 And InStr(1, line, StringTable.GetString(1771160615)) > 0 Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    valueText = LTrim(Mid(line, pos + 1, Len(line) - pos))
                    valueText = Trim(valueText)
                    If InStr(1, UCase(valueText), StringTable.GetString(1771174005)) > 0 Then
                        Flags(17) = 1
                    Else
                        Flags(17) = 0
                    End If
                    foundOption = 1
                End If
                ' The separator and the yes token are searched without upper-casing, unlike the
                ' tests above, so a differently cased value leaves ActiveCount at 0. Without a
                ' separator, InStr gives 0 and the whole line is tested.
                If InStr(1, UCase(line), StringTable.GetString(1771145824)) > 0 Then
                    settingText = Mid(line, InStr(1, line, StringTable.GetString(1771160615)) + 1, Len(line) - InStr(1, line, StringTable.GetString(1771160615)))
                    If InStr(1, settingText, StringTable.GetString(1771174005)) > 0 Then
                        ActiveCount = 1
                    Else
                        ActiveCount = 0
                    End If
                End If
                If InStr(1, UCase(line), StringTable.GetString(1771145798)) > 0 Then
                    settingText = Mid(line, InStr(1, line, StringTable.GetString(1771160615)) + 1, Len(line) - InStr(1, line, StringTable.GetString(1771160615)))
                End If
                ' The previous ConfigValues(9) is logged before the new name is applied, and an
                ' empty name leaves both ConfigValues(9) and FallbackName unchanged.
                If InStr(1, UCase(line), StringTable.GetString(1771146122)) > 0 And (InStr(1, UCase(line), StringTable.GetString(1771146135)) = 0 And InStr(1, line, StringTable.GetString(1771160615)) > 0) Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    nameText = LTrim(Mid(line, pos + 1, Len(line) - pos))
                    nameText = Trim(nameText)
                    PrintLine(LogFileNumber, StringTable.GetString(1771146235) & ConfigValues(9))
                    If Len(nameText) <> 0 Then
                        ConfigValues(9) = nameText
                        FallbackName = nameText
                    End If
                End If
                ' ConfigValues(11) keeps the trimmed value with no default, so an empty value
                ' clears it.
                If InStr(1, UCase(line), StringTable.GetString(1771145997)) > 0 And InStr(1, line, StringTable.GetString(1771160615)) > 0 Then
                    pos = InStr(1, UCase(line), StringTable.GetString(1771160615))
                    ConfigValues(11) = LTrim(Mid(line, pos + 1, Len(line) - pos))
                    ConfigValues(11) = Trim(ConfigValues(11))
                End If
                ' ModeFlag follows the same case-sensitive test as ActiveCount above.
                If InStr(1, UCase(line), StringTable.GetString(1771146084)) > 0 Then
                    settingText = Mid(line, InStr(1, line, StringTable.GetString(1771160615)) + 1, Len(line) - InStr(1, line, StringTable.GetString(1771160615)))
                    If InStr(1, settingText, StringTable.GetString(1771174005)) > 0 Then
                        ModeFlag = 1
                    Else
                        ModeFlag = 0
                    End If
                End If
                ' A header line switches on row collection for the third table, but only when the
                ' first file set exists. Collection stays on across lines until that table's last
                ' row is read.
                If hasFileSetA <> 0 AndAlso (InStr(1, UCase(line), StringTable.GetString(1771146060)) > 0 And InStr(1, UCase(line), StringTable.GetString(1771146065)) > 0) Then
                    collectRow2 = 1
                End If
                ' The two second-set headers differ only by a third key: without it rows go to
                ' KeywordFlags row 1, and with it they go to row 0.
                If hasFileSetB <> 0 Then
                    If InStr(1, UCase(line), StringTable.GetString(1771146060)) > 0 And InStr(1, UCase(line), StringTable.GetString(1771144363)) > 0 And InStr(1, UCase(line), StringTable.GetString(1771144357)) = 0 Then
                        collectRow1 = 1
                    End If
                    If InStr(1, UCase(line), StringTable.GetString(1771146060)) > 0 And InStr(1, UCase(line), StringTable.GetString(1771144363)) > 0 And InStr(1, UCase(line), StringTable.GetString(1771144357)) > 0 Then
                        collectRow0 = 1
                    End If
                End If
                ' Rows carry a row number in characters 1–3 and a value in characters 4–6, so "004
                ' 7" gives KeywordFlags(1,4)=7. The header line itself is skipped when it does not
                ' start with digits. Row numbers must stay within 0..15, the column bound set by
                ' the ReDim.
                If collectRow1 And Val(Left(line, 3)) > 0 Then
                    rowNumber = CInt(Val(Left(line, 3)))
                    cellValue = CInt(Val(Mid(line, 4, 3)))
                    KeywordFlags(1, rowNumber) = cellValue
                    ' Reaching row 11 ends this table; the others stop at 12 and 15.
                    If rowNumber >= 11 Then
                        collectRow1 = 0
                    End If
                    ' Any positive value raises DataWarning while Flags(22) is 0. Flags(22) is
                    ' whatever an earlier line set, so a setting that appears after the table does
                    ' not count.
                    If Flags(22) = 0 And cellValue > 0 Then
                        DataWarning = 1
                    End If
                End If
                If collectRow0 And Val(Left(line, 3)) > 0 Then
                    rowNumber = CInt(Val(Left(line, 3)))
                    cellValue = CInt(Val(Mid(line, 4, 3)))
                    KeywordFlags(0, rowNumber) = cellValue
                    If rowNumber >= 12 Then
                        collectRow0 = 0
                    End If
                    If Flags(22) = 0 And cellValue > 0 Then
                        DataWarning = 1
                    End If
                End If
                If collectRow2 And Val(Left(line, 3)) > 0 Then
                    rowNumber = CInt(Val(Left(line, 3)))
                    cellValue = CInt(Val(Mid(line, 4, 3)))
                    KeywordFlags(2, rowNumber) = cellValue
                    If rowNumber >= 15 Then
                        collectRow2 = 0
                    End If
                    If Flags(22) = 0 And cellValue > 0 Then
                        DataWarning = 1
                    End If
                End If
            Next
            ' Clears the line buffer once parsing is done; nothing reads it afterwards.
            Array.Clear(lines, 0, lines.Length)
            ' When no line supplied ConfigValues(7), it takes ConfigValues(6) as left after the
            ' whole file.
            If Len(ConfigValues(7)) = 0 Then
                ConfigValues(7) = ConfigValues(6)
            End If
        Else
            ' Without a settings file, only Flags(15) marks the absence, and the parsed fields
            ' keep their reset values.
            Flags(15) = 1
        End If
        ' When the second file set exists, each zero in KeywordFlags row 0, columns 1–12, is
        ' filled from a fixed column of row 1, and only positive sources are copied. For example,
        ' KeywordFlags(0,2)=0 and KeywordFlags(1,3)=5 make KeywordFlags(0,2)=5. Columns 8, 9 and
        ' 12 all draw from column 11, and row 1 column 2 is never used.
        If Dir(BasePath & StringTable.GetString(1771145241), FileAttribute.Normal) <> "" Or Dir(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771145237), FileAttribute.Normal) <> "" Or Dir(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771145316), FileAttribute.Normal) <> "" Or Dir(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771145237), FileAttribute.Normal) <> "" Or Dir(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771145316), FileAttribute.Normal) <> "" Then
            For i = 1 To 12
                If KeywordFlags(0, i) = 0 Then
                    Select Case i
                        Case 1
                            If KeywordFlags(1, 1) > 0 Then
                                KeywordFlags(0, i) = KeywordFlags(1, 1)
                            End If
                        Case 2
                            If KeywordFlags(1, 3) > 0 Then
                                KeywordFlags(0, i) = KeywordFlags(1, 3)
                            End If
                        Case 3
                            If KeywordFlags(1, 4) > 0 Then
                                KeywordFlags(0, i) = KeywordFlags(1, 4)
                            End If
                        Case 4
                            If KeywordFlags(1, 5) > 0 Then
                                KeywordFlags(0, i) = KeywordFlags(1, 5)
                            End If
                        Case 5
                            If KeywordFlags(1, 6) > 0 Then
                                KeywordFlags(0, i) = KeywordFlags(1, 6)
                            End If
                        Case 6
                            If KeywordFlags(1, 7) > 0 Then
                                KeywordFlags(0, i) = KeywordFlags(1, 7)
                            End If
                        Case 7
                            If KeywordFlags(1, 8) > 0 Then
                                KeywordFlags(0, i) = KeywordFlags(1, 8)
                            End If
                        Case 8
                            If KeywordFlags(1, 11) > 0 Then
                                KeywordFlags(0, i) = KeywordFlags(1, 11)
                            End If
                        Case 9
                            If KeywordFlags(1, 11) > 0 Then
                                KeywordFlags(0, i) = KeywordFlags(1, 11)
                            End If
                        Case 10
                            If KeywordFlags(1, 9) > 0 Then
                                KeywordFlags(0, i) = KeywordFlags(1, 9)
                            End If
                        Case 11
                            If KeywordFlags(1, 10) > 0 Then
                                KeywordFlags(0, i) = KeywordFlags(1, 10)
                            End If
                        Case 12
                            If KeywordFlags(1, 11) > 0 Then
                                KeywordFlags(0, i) = KeywordFlags(1, 11)
                            End If
                    End Select
                End If
            Next
        End If
        ' ReportPath is the last candidate tried, so this sets Flags(17) when that file is missing
        ' and no option line was seen.
        If Not FileOrDirectoryExists(ConfigFileLoader.ReportPath) AndAlso foundOption = 0 Then
            Flags(17) = 1
        End If
        ' With no group value, all groups become 1 when neither GroupCounts(0) nor Flags(2) was
        ' set. GroupCounts(0) is then forced to 0 either way.
        If groupsSet = 0 Then
            If GroupCounts(0) = 0 And Flags(2) = 0 Then
                Flags(2) = 1
                For groupIndex = 0 To UBound(GroupCounts, 1)
                    GroupCounts(groupIndex) = 1
                Next
            End If
            GroupCounts(0) = 0
        End If
        ' Flags(10) becomes the number of the first month, in calendar order, whose full
        ' current-culture name appears in ConfigValues(5), ignoring case. A value containing
        ' "march" gives 3, and it stays 0 when no month name appears.
        For i = 1 To 12
            If InStr(1, UCase(ConfigValues(5)), UCase(MonthName(i, False))) > 0 Then
                Flags(10) = i
                Exit For
            End If
        Next
        ' Logs the final ConfigValues(9), which still holds "" when no name line was found.
        PrintLine(LogFileNumber, StringTable.GetString(1771144383) & ConfigValues(9))
    End Sub

End Module
