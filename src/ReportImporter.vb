' Period-file lookup and import routines that share their state through ReportBuilder and
' ConfigFileLoader fields. ResolveStatementFile builds a period code from ConfigValues(6) and
' FirstCount and searches a fixed set of folders for a matching file, first under a
' four-digit-year name and then a two-digit one. It then reads the file up to its header line; if
' the period code is absent, it asks the user which period to use and rewrites ConfigValues,
' FirstCount and SecondCount. LoadDataTable reopens the ProjectPath that ResolveStatementFile
' leaves behind and reads the column under PeriodCode into RatioMatrix. The smaller routines
' compare item keys, copy values between items or total them, and build messages.
Imports System.Math
Imports System.Array
Imports SpreadsheetGear
Imports Microsoft.VisualBasic.FileIO
Imports System.DirectoryServices

Partial Public Module ReportImporter
    ''' <summary>
    ''' Sets monthNumber to a month whose upper-cased name, as MonthName gives it for the current
    ''' culture, appears in text; if no name appears, the caller's value is kept.
    ''' </summary>
    Public Sub FindMonthNumber(ByVal text As String, ByRef monthNumber As Integer)
        Dim monthIndex As Integer = 0
        Dim yearOffset As Integer
        Dim monthDifference As Integer
        Dim targetMonth As Integer
        Dim monthText As String = String.Empty
        yearOffset = 0
        monthDifference = 0
        targetMonth = 0
        ' The loop does not stop at the first match, so the highest-numbered month found wins:
        ' text holding both the month 3 and month 6 names gives 6.
        For monthIndex = 1 To 12
            monthText = UCase(MonthName(monthIndex))
            If InStr(1, UCase(text), monthText, vbBinaryCompare) > 0 Then
                monthNumber = monthIndex
            End If
        Next
        ' Val of a month name is 0, so this block runs only while ConfigValues(7) holds a number,
        ' and it replaces that month count with a month name. Example: "18" and monthNumber 1 give
        ' yearOffset 1 and monthDifference -5, then yearOffset 2 and targetMonth 7, so
        ' SecondCount = FirstCount - 2 and ConfigValues(7) = "JULY". targetMonth must land in
        ' 1..12 or MonthName raises.
        If Val(ReportBuilder.ConfigValues(7)) > 12 Then
            yearOffset = Val(ReportBuilder.ConfigValues(7)) \ 12
            monthDifference = monthNumber - (CLng(Val(ReportBuilder.ConfigValues(7))) Mod 12)
            ' A zero or negative difference borrows a year: ConfigValues(7) "13" with monthNumber
            ' 1 gives difference 0, so targetMonth 12 and yearOffset 2.
            If monthDifference <= 0 Then
                yearOffset = yearOffset + 1
                targetMonth = 12 + monthDifference
            Else
                targetMonth = monthDifference
            End If
            ReportBuilder.SecondCount = ReportBuilder.FirstCount - yearOffset
            ReportBuilder.ConfigValues(7) = UCase(MonthName(targetMonth))
        End If
    End Sub
    ''' <summary>
    ''' Finds the period file, opens it and checks its header against the expected period. It
    ''' reports back through ProjectPath, PeriodCode, FileHandle, ErrorCode and ErrorFlag, and
    ''' through the ByRef fileSuffix, shortPeriod, candidateFile, lineText, periodPosition and
    ''' answer.
    ''' </summary>
    Public Sub ResolveStatementFile(ByRef fileSuffix As String, ByVal groupFlag As Integer, ByRef shortPeriod As String, ByRef candidateFile As String, ByRef lineText As String, ByRef periodPosition As Integer, ByVal monthIndex As Integer, ByVal itemNumber As Integer, ByRef answer As MsgBoxResult)
        Dim shortFileName As String = String.Empty
        Dim usePreviousYear As Integer = 0
        Dim shortPreviousYear As Integer = 0
        Dim skipAlternate As Integer = 0
        Dim headerReady As Integer = 0
        Dim separatorPosition As Integer = 0
        Dim charPosition As Integer = 0
        Dim lastSegment As String = String.Empty
        Dim periodText As String = String.Empty
        Dim yearDigits As Integer = 0
        Dim currentMonth As String = String.Empty
        Dim promptMode As Short = 0
        Dim promptLabel As String = String.Empty
        ' Any runtime error jumps to ErrorHandler, which only sets ConfigFileLoader.ErrorFlag to 1
        ' before returning, so callers detect failure through that flag.
        On Error GoTo ErrorHandler
        If ReportBuilder.IsExtended Then
            fileSuffix = StringTable.GetString(1771139169)
        End If
        ' Runs after the extended suffix is set, so the group suffix wins when both conditions
        ' hold.
        If ReportBuilder.HasGroups And groupFlag Then
            fileSuffix = StringTable.GetString(1771139299)
        End If
        ' HasGroups takes precedence over IsExtended when choosing the dialog label and prompt
        ' mode; with neither set, promptMode stays 0 and promptLabel stays empty.
        If ReportBuilder.HasGroups Then
            If ReportBuilder.GroupPromptMode = 1 Then
                promptMode = 1
            End If
            promptLabel = StringTable.GetString(1771146065)
        ElseIf ReportBuilder.IsExtended Then
            If ReportBuilder.ExtendedPromptMode = 1 Then
                promptMode = 1
            End If
            promptLabel = StringTable.GetString(1771144363)
        End If
        ' Str puts a leading space before positive numbers, so Right picks only year digits:
        ' ConfigValues(6) "MARCH" with FirstCount 2024 gives PeriodCode "MAR2024" and shortPeriod
        ' "MAR24".
        ReportBuilder.PeriodCode = Left(LTrim(ReportBuilder.ConfigValues(6)), 3) & Right(Str(ReportBuilder.FirstCount), 4)
        shortPeriod = Left(LTrim(ReportBuilder.ConfigValues(6)), 3) + Right(Str(ReportBuilder.FirstCount), 2)
        ' The long file name is a fixed prefix, the four-digit year and fileSuffix, with an extra
        ' piece added when ConfigValues(14) equals that same piece.
        If ReportBuilder.ConfigValues(14) = StringTable.GetString(1771150472) Then
            ReportBuilder.ProjectPath = StringTable.GetString(1771140260) + Right(ReportBuilder.PeriodCode, 4) + StringTable.GetString(1771150472) + fileSuffix
        Else
            ReportBuilder.ProjectPath = StringTable.GetString(1771140260) + Right(ReportBuilder.PeriodCode, 4) + fileSuffix
        End If
        shortFileName = StringTable.GetString(1771140260) + Right(shortPeriod, 2) + fileSuffix
        ' Each name is looked for in five places: BasePath, then two subfolder forms under
        ' DefaultFolder and two under ReferenceFile. If it is found in none, the long name falls
        ' back to the previous year, rebuilt without the ConfigValues(14) piece.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath + ReportBuilder.ProjectPath) = False And
            ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771134859) + ReportBuilder.ProjectPath) = False And
            ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771165662) + ReportBuilder.ProjectPath) = False And
            ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771134859) + ReportBuilder.ProjectPath) = False And
            ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771165662) + ReportBuilder.ProjectPath) = False Then
            ReportBuilder.PeriodCode = Left(LTrim(ReportBuilder.ConfigValues(6)), 3) + Right(Str(ReportBuilder.FirstCount - 1), 4)
            ReportBuilder.ProjectPath = StringTable.GetString(1771140260) + Right(ReportBuilder.PeriodCode, 4) + fileSuffix
            usePreviousYear = 1
        End If
        ' The same five-place test is run for the two-digit name, with its own previous-year
        ' fallback.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath + shortFileName) = False And
            ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771134859) + shortFileName) = False And
            ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771165662) + shortFileName) = False And
            ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771134859) + shortFileName) = False And
            ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771165662) + shortFileName) = False Then
            shortPeriod = Left(LTrim(ReportBuilder.ConfigValues(6)), 3) + Right(Str(ReportBuilder.FirstCount - 1), 2)
            shortFileName = StringTable.GetString(1771140260) + Right(shortPeriod, 2) + fileSuffix
            shortPreviousYear = 1
        End If
        ' usePreviousYear stays 1 only when both names fell back. Later steps subtract it from
        ' FirstCount when checking the header's year and when the user accepts the file's period.
        If shortPreviousYear = 1 And usePreviousYear = 1 Then
            usePreviousYear = 1
        Else
            usePreviousYear = 0
        End If
        ' candidateFile keeps the bare long name so that ProjectPath can be rebuilt as a full path
        ' below.
        candidateFile = ReportBuilder.ProjectPath
        ' When the first PathTable entry contains the marker string, the second subfolder form is
        ' skipped in the long-name search. If DefaultFolder lacks that marker as well, any file at
        ' the bare long name is deleted.
        If InStr(1, UCase(ReportBuilder.PathTable(0, 0)), StringTable.GetString(1771134855), vbBinaryCompare) > 0 Then
            skipAlternate = 1
            If InStr(1, UCase(ConfigFileLoader.DefaultFolder), StringTable.GetString(1771134855), vbBinaryCompare) = 0 Then
                If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) Then
                    Kill(ReportBuilder.ProjectPath)
                End If
            End If
        End If
        ' Cleared so the chain below starts over. Each later step tries its location only while
        ' ProjectPath does not name an existing path, so the first match in the order BasePath,
        ' DefaultFolder, ReferenceFile is kept.
        ReportBuilder.ProjectPath = String.Empty
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath + candidateFile) Then
            ReportBuilder.ProjectPath = ReportBuilder.BasePath & candidateFile
        End If
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) Then
            If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771134859) + candidateFile) Then
                ReportBuilder.ProjectPath = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771134859) + candidateFile
            End If
        End If
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) And skipAlternate = 0 Then
            If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771165662) + candidateFile) Then
                ReportBuilder.ProjectPath = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771165662) + candidateFile
            End If
        End If
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) Then
            If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771134859) + candidateFile) Then
                ReportBuilder.ProjectPath = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771134859) + candidateFile
            End If
        End If
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) And skipAlternate = 0 Then
            If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771165662) + candidateFile) Then
                ReportBuilder.ProjectPath = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771165662) + candidateFile
            End If
        End If
        ' If the long name was found nowhere, the header search switches to the short code, for
        ' example "MAR24".
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) Then
            ReportBuilder.PeriodCode = shortPeriod
        End If
        candidateFile = shortFileName
        ' This step replaces ProjectPath whenever the short name exists under BasePath, even if a
        ' long-name file was already found; the following steps only fill in a path that is still
        ' missing.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath + candidateFile) Then
            ReportBuilder.ProjectPath = ReportBuilder.BasePath & candidateFile
        End If
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) Then
            If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771134859) + candidateFile) Then
                ReportBuilder.ProjectPath = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771134859) + candidateFile
            End If
        End If
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) Then
            If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.DefaultFolder & StringTable.GetString(1771165662) + candidateFile) Then
                ReportBuilder.ProjectPath = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771165662) + candidateFile
            End If
        End If
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) Then
            If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771134859) + candidateFile) Then
                ReportBuilder.ProjectPath = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771134859) + candidateFile
            End If
        End If
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) Then
            If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.ReferenceFile & StringTable.GetString(1771165662) + candidateFile) Then
                ReportBuilder.ProjectPath = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771165662) + candidateFile
            End If
        End If
        ' The handle is taken before the existence test. When no file was found, the routine
        ' returns without opening anything and without setting ErrorFlag.
        ReportBuilder.FileHandle = FreeFile()
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.ProjectPath) = False Then
            Exit Sub
        End If
        FileOpen(ReportBuilder.FileHandle, ReportBuilder.ProjectPath, OpenMode.Input)
        ' In the alternate format, a header line only counts after a line containing the other
        ' marker has been read; otherwise the first line containing the header marker ends the
        ' loop.
        If ReportBuilder.AlternateFormat Then
            headerReady = 0
        Else
            headerReady = 1
        End If
        ' At end of file no new line is read, so the loop ends with lineText holding the last line
        ' read, or the caller's value if the file is empty.
        Do
            If Not EOF(ReportBuilder.FileHandle) Then
                lineText = LineInput(ReportBuilder.FileHandle)
            End If
            lineText = UCase(lineText)
            If InStr(1, UCase(lineText), StringTable.GetString(1771140851), vbBinaryCompare) And CBool(ReportBuilder.AlternateFormat) Then headerReady = 1
        Loop Until InStr(1, lineText, StringTable.GetString(1771134864), vbBinaryCompare) And headerReady = 1 OrElse EOF(ReportBuilder.FileHandle)
        lineText = RTrim(lineText)
        ' This is the 1-based column of the period code in the header line, or 0 if the code is
        ' absent.
        periodPosition = InStr(1, UCase(lineText), UCase(ReportBuilder.PeriodCode), vbBinaryCompare)
        ' The dialog path runs when the period code is missing from the header or when both names
        ' fell back to the previous year.
        If periodPosition = 0 Or usePreviousYear = 1 Then
            'Esta rutina está creada con el objetivo de mostrar Códigos en Pedidos
            'Cuando No Existen Códigos. Se debe mostrar un cuadro de Dialogo en 
            'Donde el Vendedor Interactua.
            If Len(ReportBuilder.ProjectPath) And InStr(1, ReportBuilder.ProjectPath, StringTable.GetString(1771165662), vbBinaryCompare) > 0 Then
                ' Scans backward from the end for the last separator; the InStr guard above
                ' ensures one exists, so the loop ends. lastSegment stays empty when the guard
                ' fails.
                separatorPosition = 0
                charPosition = Len(ReportBuilder.ProjectPath)
                Do
                    If Mid(ReportBuilder.ProjectPath, charPosition, 1) = StringTable.GetString(1771165662) Then
                        separatorPosition = charPosition
                    Else
                        charPosition = charPosition - 1
                    End If
                Loop Until separatorPosition > 0
                lastSegment = Mid(ReportBuilder.ProjectPath, separatorPosition + 1, Len(ReportBuilder.ProjectPath) - separatorPosition)
            End If
            'Rutina Para validadar Archivos de Pedidos y preguntar
            If ReportBuilder.ParseNumber(lastSegment) < 1980 Then
                periodText = Right(lineText, 5)
                yearDigits = 2
            ElseIf ReportBuilder.ParseNumber(lastSegment) >= 1980 Then
                periodText = Right(lineText, 7)
                yearDigits = 4
            End If
            ' Proceeds only when the header's year digits match FirstCount less usePreviousYear:
            ' FirstCount 2024 with usePreviousYear 1 and yearDigits 2 compares against "23".
            If Right(periodText, yearDigits) = Right(Str(ReportBuilder.FirstCount - usePreviousYear), yearDigits) Then
                ' The monthIndex parameter is reused as the loop variable; the first month whose
                ' name contains the header's three letters is handled, and Exit For ends the loop
                ' after one dialog.
                For monthIndex = 1 To 12
                    If InStr(1, UCase(MonthName(monthIndex)), UCase(Left(periodText, 3)), vbBinaryCompare) > 0 Then
                        ReportBuilder.LineBreak = StringTable.GetString(1771173447)
                        currentMonth = UCase(Left(ReportBuilder.ConfigValues(7), 3))
                        Dim showNotice As Short = 0

                        ' Shows a notice when SecondCount is a later year than the file's, or the
                        ' same year with the configured month not before the file's month. For
                        ' example, SecondCount 2024 with ConfigValues(7) "JUNE" against "MAR2024"
                        ' gives 6 ≥ 3.
                        If ReportBuilder.SecondCount > Val(Right(periodText, 4)) Then
                            showNotice = 1
                        ElseIf ReportBuilder.SecondCount = Val(Right(periodText, 4)) Then
                            Dim configMonth As Integer = 0
                            Dim fileMonth As Integer = 0
                            Dim monthLoop As Integer = 0
                            For monthLoop = 1 To 12
                                ' Compares with the full month name that FindMonthNumber stores in
                                ' ConfigValues(7); if nothing matches, configMonth stays 0.
                                If UCase(MonthName(monthLoop)) = ReportBuilder.ConfigValues(7) Then
                                    configMonth = monthLoop
                                End If
                                If UCase(Left(MonthName(monthLoop), 3)) = UCase(Left(periodText, 3)) Then
                                    fileMonth = monthLoop
                                End If
                            Next monthLoop
                            If configMonth >= fileMonth Then showNotice = 1
                        End If

                        ' DialogResult.OK and MsgBoxResult.Ok share the value 1. On OK the routine
                        ' sets fileSuffix to a fixed string, which the caller can test, closes the
                        ' file and returns.
                        If showNotice = 1 Then
                            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771134945) + periodText + StringTable.GetString(1771134931) + currentMonth + Trim(Str(ReportBuilder.SecondCount)) + StringTable.GetString(1771134723)
                            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & ReportBuilder.LineBreak & ReportBuilder.LineBreak & StringTable.GetString(1771134801)
                            answer = MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771133064) + ReportBuilder.ProjectPath, MessageBoxButtons.OK, MessageBoxIcon.None)
                            If answer = MsgBoxResult.Ok Then
                                fileSuffix = StringTable.GetString(1771133076)
                                FileClose(ReportBuilder.FileHandle)
                                Exit Sub
                            End If
                        End If

                        Dim folderPath As String = String.Empty
                        If Len(ReportBuilder.ProjectPath) AndAlso InStr(ReportBuilder.ProjectPath, StringTable.GetString(1771165662), vbBinaryCompare) Then
                            ' The folder shown in the prompt is ProjectPath up to and including
                            ' its last separator.
                            folderPath = Left(ReportBuilder.ProjectPath, InStrRev(ReportBuilder.ProjectPath, StringTable.GetString(1771165662)))
                        End If

                        ' promptMode, taken earlier from GroupPromptMode or ExtendedPromptMode,
                        ' selects one of two message templates.
                        If promptMode = 1 Then
                            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771133153) + ReportBuilder.QuoteMark + StringTable.GetString(1771132973) + ReportBuilder.QuoteMark + Str(itemNumber) + StringTable.GetString(1771173413) + promptLabel + StringTable.GetString(1771132984) + folderPath + ReportBuilder.LineBreak + ReportBuilder.LineBreak
                        Else
                            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771133153) + ReportBuilder.QuoteMark + StringTable.GetString(1771133033) + ReportBuilder.QuoteMark + Str(itemNumber) + StringTable.GetString(1771173413) + promptLabel + StringTable.GetString(1771132984) + folderPath + StringTable.GetString(1771133029) + ReportBuilder.LineBreak + ReportBuilder.LineBreak
                        End If

                        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & ReportBuilder.LineBreak & ReportBuilder.LineBreak & StringTable.GetString(1771133012) + currentMonth + Trim(Str(ReportBuilder.SecondCount)) + StringTable.GetString(1771174400) + Trim(periodText) + StringTable.GetString(1771133324)
                        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & ReportBuilder.LineBreak & ReportBuilder.LineBreak & StringTable.GetString(1771133422) + Trim(periodText) + StringTable.GetString(1771133397)

                        ' Yes adopts the file's month only for ConfigValues(6); No adopts it for
                        ' both ConfigValues(6) and (7). Each steps the year counts back when the
                        ' previous-year fallback was used, and any other result cancels with
                        ' ErrorCode -1.
                        answer = MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771133199), MessageBoxButtons.YesNoCancel, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)

                        If answer = MsgBoxResult.No Then
                            ReportBuilder.ConfigValues(6) = UCase(Left(periodText, 3))
                            ReportBuilder.ConfigValues(7) = UCase(Left(periodText, 3))
                            If usePreviousYear Then
                                ReportBuilder.FirstCount = ReportBuilder.FirstCount - 1
                                ReportBuilder.SecondCount = ReportBuilder.SecondCount - 1
                            End If
                        ElseIf answer = MsgBoxResult.Yes Then
                            ReportBuilder.ConfigValues(6) = UCase(Left(periodText, 3))
                            If usePreviousYear Then
                                ReportBuilder.FirstCount = ReportBuilder.FirstCount - 1
                            End If
                        Else
                            FileClose(ReportBuilder.FileHandle)
                            ReportBuilder.ErrorCode = -1
                            Exit Sub
                        End If
                        ' Options(12) is set to 1 after either Yes or No, so later code can tell
                        ' that the period was changed.
                        ReportBuilder.Options(12) = 1
                        Exit For
                    End If

                Next monthIndex
            End If
        End If
        ' The normal exit closes the file here; the error path skips this close and only sets
        ' ErrorFlag.
        FileClose(ReportBuilder.FileHandle)
        Exit Sub
ErrorHandler:
        ConfigFileLoader.ErrorFlag = 1
    End Sub
    ''' <summary>
    ''' Builds a fixed failure message, returns its title and detail through the ByRef arguments,
    ''' shows an OK box and sets ErrorCode to -2, distinct from the -1 used for a cancelled period
    ''' prompt.
    ''' </summary>
    Public Sub ShowFailureMessage(ByRef title As String, ByRef detail As String, ByRef extra As String, ByRef answer As MsgBoxResult)
        ReportBuilder.LineBreak = StringTable.GetString(1771174187)
        title = StringTable.GetString(1771133285)
        detail = StringTable.GetString(1771133622)
        ConfigFileLoader.ErrorMessage = title + detail + ReportBuilder.LineBreak + ReportBuilder.LineBreak + StringTable.GetString(1771133649)
        answer = MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771133856), MessageBoxButtons.OK, MessageBoxIcon.None)
        ReportBuilder.ErrorCode = -2
    End Sub
    ''' <summary>
    ''' Returns text up to the first delimiter, or the whole text if there is none; a delimiter at
    ''' position 4 gives the first three characters, and one at position 1 gives an empty result.
    ''' </summary>
    Public Sub ExtractTextBeforeDelimiter(ByVal text As String, ByRef result As String)
        Dim delimiterPosition As Integer = 0
        delimiterPosition = InStr(1, text, StringTable.GetString(1771146887), vbBinaryCompare)
        result = text
        If delimiterPosition Then result = Left(text, delimiterPosition - 1)
    End Sub
    ''' <summary>
    ''' When mode is 1 and LevelMatrix(1, itemIndex) is positive, copies the column and column - 1
    ''' ratios from the nearest earlier item whose trimmed key occurs inside this item's key and
    ''' whose ItemUnits is empty.
    ''' </summary>
    Public Sub CopyPreviousValues(ByRef mode As Integer, ByVal itemIndex As Integer, ByVal column As Integer)
        Dim previousIndex As Integer = 0
        If mode = 1 Then
            If ReportBuilder.LevelMatrix(1, itemIndex) > 0 Then
                ' The search runs backward to FirstItem, so the closest earlier match is used;
                ' when itemIndex - 1 is below FirstItem, nothing is searched.
                For previousIndex = itemIndex - 1 To ReportBuilder.FirstItem Step -1
                    If InStr(1, Trim(ReportBuilder.ItemKeys(itemIndex)), Trim(ReportBuilder.ItemKeys(previousIndex)), vbBinaryCompare) And Len(ReportBuilder.ItemUnits(previousIndex)) = 0 Then
                        ReportBuilder.ExcludeNames(itemIndex) = Trim(ReportBuilder.ItemKeys(previousIndex))
                        ReportBuilder.ItemUnits(itemIndex) = String.Empty
                        ' The unit markers are built before the copy, so they record which of the
                        ' two values were zero beforehand; when both were zero, both markers are
                        ' joined.
                        If ReportBuilder.RatioMatrix(column, itemIndex) = 0 Then ReportBuilder.ItemUnits(itemIndex) = StringTable.GetString(1771157603)
                        If ReportBuilder.RatioMatrix(column - 1, itemIndex) = 0 Then ReportBuilder.ItemUnits(itemIndex) = ReportBuilder.ItemUnits(itemIndex) & StringTable.GetString(1771163002)
                        ReportBuilder.RatioMatrix(column, itemIndex) = ReportBuilder.RatioMatrix(column, previousIndex)
                        ReportBuilder.RatioMatrix(column - 1, itemIndex) = ReportBuilder.RatioMatrix(column - 1, previousIndex)

                        ' Clearing the level flag stops this item from being copied again on a
                        ' later call.
                        ReportBuilder.LevelMatrix(1, itemIndex) = 0
                        Exit For
                    End If
                Next previousIndex
            End If
        End If
        ' mode is reset on every call, so the caller's request is used up whether or not a copy
        ' happened.
        mode = 0
    End Sub
    ''' <summary>
    ''' When Flags(18) is 0, adds to the caller's running total (it is not reset) the SourceValues
    ''' in row ConfigFileLoader.Index for itemIndex and the items after it whose keys contain its
    ''' key.
    ''' </summary>
    Public Sub AccumulateMatchingValues(ByVal index As Integer, ByVal itemIndex As Integer, ByRef total As Double, ByVal markChanges As Integer, ByVal column As Integer)
        If ReportBuilder.Flags(18) = 0 Then
            ' The index parameter serves only as the loop variable. The walk stops at the first
            ' key that does not contain itemIndex's key, so it relies on such items following
            ' itemIndex without a gap.
            For index = itemIndex To ReportBuilder.LastItem 'Busca Codigo Origen Datos Originales
                If InStr(1, ReportBuilder.ItemKeys(index), ReportBuilder.ItemKeys(itemIndex), vbBinaryCompare) <= 0 Then Exit For
                ' Only values above 0.00001 count, so zero, tiny and negative amounts are left out
                ' and do not mark changes.
                If ReportBuilder.SourceValues(ConfigFileLoader.Index, index) > 0.00001 Then
                    total = total + ReportBuilder.SourceValues(ConfigFileLoader.Index, index)
                    If markChanges = 0 Then
                        ReportBuilder.ChangeMarks(ConfigFileLoader.Index, column) = 1
                        ReportBuilder.Options(10) = 1
                    End If
                End If
            Next index
        End If
    End Sub
    ''' <summary>
    ''' Reopens ProjectPath, finds the header column of PeriodCode, then loads each matching key's
    ''' value from that column into RatioMatrix at row CurrentLevel.
    ''' </summary>
    Public Sub LoadDataTable(ByRef lineText As String, ByRef position As Integer, ByRef fieldWidth As Integer, ByVal priority As Integer, ByRef resetFlag As Integer, ByRef skipLine As Integer, ByVal keyIndex As Integer, ByVal keys As String())
        ReportBuilder.FileHandle = FreeFile()
        FileOpen(ReportBuilder.FileHandle, ReportBuilder.ProjectPath, OpenMode.Input)
        Do
            If Not EOF(ReportBuilder.FileHandle) Then
                lineText = LineInput(ReportBuilder.FileHandle)
            End If
            lineText = UCase(lineText)
            ' LabelWidth is reset on every line read, so its final value comes from the header
            ' line that ends the loop.
            If (InStr(1, UCase(lineText), StringTable.GetString(1771155682), vbBinaryCompare) > 0) Then
                ReportBuilder.LabelWidth = 12
            Else
                ReportBuilder.LabelWidth = 8
            End If
        Loop Until InStr(1, lineText, StringTable.GetString(1771134864), vbBinaryCompare) > 0 OrElse EOF(ReportBuilder.FileHandle)
        position = InStr(1, UCase(lineText), UCase(ReportBuilder.PeriodCode), vbBinaryCompare)
        ' The width is 7 when ParseNumber of PeriodCode exceeds 99, otherwise 6, and IsExtended
        ' raises it to 8. Values are read starting at the header column, so they must sit under
        ' the period heading.
        If ReportBuilder.ParseNumber(ReportBuilder.PeriodCode) > 99 Then
            fieldWidth = 7
        Else
            fieldWidth = 6
        End If
        If ReportBuilder.IsExtended Then fieldWidth = 8
        ' When the period is not in the header, no values are read, and the flag set depends on
        ' whether CurrentLevel equals the given priority.
        If position = 0 Then
            If ReportBuilder.CurrentLevel = priority Then
                ReportBuilder.SamePriorityFlag = 2 'Iguales las Prioridades
            Else
                ReportBuilder.OtherPriorityFlag = 2
            End If
        Else
            Do
                If Not EOF(ReportBuilder.FileHandle) Then
                    lineText = LineInput(ReportBuilder.FileHandle)
                End If
                resetFlag = 0
                ' DoEvents lets the form process events during long reads; resetFlag and skipLine
                ' are cleared for each line through their ByRef arguments.
                System.Windows.Forms.Application.DoEvents()
                skipLine = 0
                ' The first two characters after LTrim pick the skip flag: " 05..." gives index 5,
                ' and a line without leading digits gives 0. That number must lie within the
                ' bounds of SkipFlags.
                If ReportBuilder.SkipFlags(CInt(Val(Left(LTrim(lineText), 2)))) = 0 Then
                    skipLine = 1
                End If
                If skipLine = 0 Then
                    ' The keyIndex parameter is reused as the loop variable. Keys and the first
                    ' LabelWidth characters of the line are compared after RTrim, and only the
                    ' first matching key is set.
                    For keyIndex = LBound(keys) To UBound(keys)
                        If RTrim(keys(keyIndex)) = RTrim(Left(lineText, ReportBuilder.LabelWidth)) Then
                            ' Mid reads fieldWidth characters starting at position, so position 20
                            ' with width 7 reads characters 20 to 26, and Val converts them.
                            ReportBuilder.RatioMatrix(ReportBuilder.CurrentLevel, keyIndex) = Val(Mid(lineText, position, fieldWidth))
                            Exit For
                        End If
                    Next keyIndex
                End If
            Loop Until EOF(ReportBuilder.FileHandle)
        End If
        ' The file is closed on both paths, including when the period was not found.
        FileClose(ReportBuilder.FileHandle)
    End Sub
End Module
