' Form code for a spreadsheet report tool: it rewrites a text settings file from a check box,
' reads a transaction date, prompts for a workbook, asks before replacing a period entry, and
' shifts a month by a stored count. It shares its state through ReportBuilder and ConfigFileLoader
' shared members rather than instance fields. CheckDateFormat calls ParseDateText once or twice,
' then writes its results into ReportBuilder.TransactionDate, DateParts and DefaultDateParts,
' which FixDecemberRollover later adjusts. BrowseForInput and BrowseOnStartup both work on the
' form returned by GetInstance(), and store the chosen path in ConfigValues(9) before opening it.
Partial Public NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    Friend WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents NumericInput As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Clicking this button runs BrowseForInput through its Handles clause.
    ''' </summary>
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents RunButton As System.Windows.Forms.Button
    Friend WithEvents PathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Reader and Viewer share a type; BrowseForInput and BrowseOnStartup open workbooks through
    ''' GetInstance()._reader, not through either of these fields.
    ''' </summary>
    Friend WithEvents Reader As PrintableWorkbookView
    Friend WithEvents Resizer As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Clicking this button runs ProcessFile, which rewrites the settings file in place.
    ''' </summary>
    Friend WithEvents ConvertButton As System.Windows.Forms.Button
    Friend WithEvents ImportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Viewer As PrintableWorkbookView
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoCorrectCheck As System.Windows.Forms.CheckBox
    Friend WithEvents FormulaBar As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents SecondFormulaBar As SpreadsheetGear.Windows.Forms.FormulaBar

#Region "Loading Events"
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        ' Returning here skips both the component disposal and the base Dispose call while
        ' ConfigFileLoader.ShutdownFlag is 1.
        If ConfigFileLoader.ShutdownFlag = 1 Then        ' Prevent infinite recursion because Sub Main() calls the Dispose() of the parent Form
            Exit Sub
        End If

        ' Prevent disposing twice on the same object.
        If _isDisposed Then
            Exit Sub
        End If

        ' Dispose the components if being called by the
        ' public Dispose() method and if the user has not called
        ' dispose before.
        If disposing = True Then
            ' Owned components are released only on an explicit Dispose, not when disposing is
            ' False.
            If Not _components Is Nothing Then _components.Dispose()
        End If

        ' The flag is set before the base call, so a repeated call stops at the _isDisposed check.
        _isDisposed = True
        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region "Transfer Files"
    Private Sub ProcessFile(sender As Object, e As EventArgs) Handles ConvertButton.Click

        Dim inputField As String = String.Empty
        Dim sourceFileNum As Integer = 0
        Dim tempFileNum As Integer = 0

        ' The log file number must already be open, because PrintLine writes to it without
        ' checking.
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771064397))

        sourceFileNum = FreeFile()
        ' The source and temp files must be separate numbers, so FreeFile is called again after
        ' the first FileOpen has claimed its number.
        FileOpen(sourceFileNum, Application.StartupPath & StringTable.GetString(1771172896), OpenMode.Input)

        tempFileNum = FreeFile()
        FileOpen(tempFileNum, Application.StartupPath & StringTable.GetString(1771172980), OpenMode.Output)

        Do Until EOF(sourceFileNum)
            ' Input reads one comma- or line-delimited field per call, and each field is written
            ' back as its own line.
            Input(sourceFileNum, inputField)
            ' The field is upper-cased before the search, so the search text only matches
            ' upper-case characters in it.
            Dim Index As Integer = InStr(1, UCase(inputField), StringTable.GetString(1771173256))

            If Index > 0 Then
                ' Any matching field is replaced as a whole by one of two fixed lines, chosen by
                ' the grid-lines check box on the current form instance.
                If GetInstance().GridLinesCheckBox.CheckState = CheckState.Checked Then
                    PrintLine(tempFileNum, StringTable.GetString(1771153503))
                Else
                    PrintLine(tempFileNum, StringTable.GetString(1771153849))
                End If
            Else
                PrintLine(tempFileNum, inputField)
            End If
        Loop
        ' store variable
        ReportBuilder.ExecCheckState = CInt(GetInstance().GridLinesCheckBox.CheckState)
        ' Both files are closed before Kill and Rename, which fail on files that are still open.
        FileClose(sourceFileNum, tempFileNum)

        ' The original is deleted first so the rename can put the temp file under its name; if the
        ' run fails between these two calls, only the temp file is left.
        Kill(Application.StartupPath & StringTable.GetString(1771172896))
        Rename(Application.StartupPath & StringTable.GetString(1771172980), Application.StartupPath & StringTable.GetString(1771172896))

    End Sub

    ''' <summary>
    ''' Splits a date string at its first and last delimiter: rstrPos1 and rstrPos2 receive those
    ''' positions, rstrPos3 receives the number before the first delimiter, intMonth the text
    ''' between them and intYear the text after the last one.
    ''' </summary>
    Private Sub ParseDateText(ByVal str As String, ByVal strLook As String, ByRef rstrPos1 As Integer, ByRef rstrPos2 As Integer, ByRef rstrPos3 As Integer, ByRef intYear As Integer, ByRef intMonth As Integer, ByRef rstrDelimiter As String)
        Dim intPosition As Integer = 0

        ' ConfigFileLoader.ErrorFlag is set to 1 when the incoming year is 0, 2020 or 2023, and
        ' the same test runs again on the parsed year before returning.
        If intYear = 2020 Then
            ConfigFileLoader.ErrorFlag = 1
        ElseIf intYear = 2023 Then
            ConfigFileLoader.ErrorFlag = 1
        ElseIf intYear = 0 Then
            ConfigFileLoader.ErrorFlag = 1
        End If

        If InStr(1, str, strLook) > 0 Then
            rstrPos1 = InStr(1, str, strLook)
            rstrPos2 = 0
            intPosition = Len(str)
            ' This scans backward from the end for the last delimiter. The loop ends because the
            ' InStr test above has already found at least one delimiter.
            Do
                If Mid(str, intPosition, 1) = strLook Then
                    rstrPos2 = intPosition
                Else
                    intPosition = intPosition - 1
                End If
            Loop Until (rstrPos2 > 0)
            If rstrPos1 > 0 And rstrPos2 > 0 Then
                ' Up to two characters before the first delimiter are read. When the delimiter is
                ' the first character, rstrPos3 keeps its incoming value.
                If rstrPos1 >= 3 Then
                    rstrPos3 = Val((Mid(str, rstrPos1 - 2, 2)))
                ElseIf rstrPos1 >= 2 Then
                    rstrPos3 = Val((Mid(str, rstrPos1 - 1, 1)))
                End If
                intYear = Val((Mid(str, rstrPos2 + 1, Len(str) - rstrPos2)))
                ' Two-digit years below 40 become 2000s and the rest become 1900s. For example, 21
                ' gives 2021 and 85 gives 1985.
                If intYear < 100 Then
                    If intYear < 40 Then
                        intYear = intYear + 2000
                    Else
                        intYear = intYear + 1900
                    End If
                End If
                ' Any year still below 1940 is pushed forward a century, so a four-digit 1935
                ' becomes 2035.
                If intYear < 1940 Then intYear = intYear + 100
                ' With text 3/14/21 and delimiter "/", rstrPos1 = 2 and rstrPos2 = 5, so this
                ' reads Mid(str, 3, 2) = "14". With a single delimiter both positions are equal,
                ' the length is 0, and the result is 0.
                intMonth = Val((Mid(str, rstrPos1 + 1, rstrPos2 - (rstrPos1 + 1))))
                If intYear > 0 And rstrPos3 > 0 Then
                    ' The delimiter is reported only when both the year and the leading number are
                    ' positive. CheckDateFormat rewrites TransactionDate only when a delimiter was
                    ' reported.
                    rstrDelimiter = strLook
                End If
            End If
        End If

        If intYear = 2020 Then
            ConfigFileLoader.ErrorFlag = 1
        ElseIf intYear = 2023 Then
            ConfigFileLoader.ErrorFlag = 1
        ElseIf intYear = 0 Then
            ConfigFileLoader.ErrorFlag = 1
        End If

    End Sub

    ''' <summary>
    ''' Turns ReportBuilder.TransactionDate into month, day and year. It tries two delimiters in
    ''' turn, then falls back to a bare number and a month name, then to ReportBuilder.Flags(10). It
    ''' also rewrites the stored date text and fills the DateParts arrays.
    ''' </summary>
    Private Sub CheckDateFormat()
        Dim FromDate As String
        Dim intPosition1 As Integer = 0
        Dim intPosition2 As Integer = 0
        Dim intMonth As Integer
        Dim intYear As Integer
        Dim intDay As Integer
        Dim iMonth As Integer
        Dim strLook As String
        Dim strDate As String
        Dim strDay As String
        Dim intI As Integer
        Dim strDelimiter As String
        Dim strX As String = String.Empty
        Dim strYear As String
        Dim nMonth As Integer = 0
        Dim strMessage As String = String.Empty
        Dim iYear As Integer = 0
        Dim iMatch As Integer = 0
        strYear = String.Empty
        intI = 0
        intYear = 0
        intMonth = 0
        iMonth = 0
        strDay = String.Empty
        strDelimiter = String.Empty
        strDate = String.Empty
        intDay = 0
        strLook = String.Empty
        FromDate = String.Empty
        ' Any runtime error jumps to ErrorOut, which sets ConfigFileLoader.ErrorFlag and ends the
        ' procedure.
        On Error GoTo ErrorOut


        FromDate = ReportBuilder.TransactionDate
        strLook = StringTable.GetString(1771173437)
        If InStr(1, FromDate, strLook) > 0 Then
            ' The arguments shift relative to ParseDateText's names: intMonth receives the leading
            ' number, intYear the year and intDay the middle part. For text 3/14/21 that gives
            ' month 3, day 14 and year 2021.
            Call ParseDateText(FromDate, strLook, intPosition1, intPosition2, intMonth, intYear, intDay, strDelimiter)
        End If
        ' The second delimiter is tried only when the first gave no positive year. Its call writes
        ' over the same position and delimiter variables.
        If intYear <= 0 Then
            strLook = StringTable.GetString(1771161778)
            If InStr(1, FromDate, strLook) > 0 Then
                Call ParseDateText(FromDate, strLook, intPosition1, intPosition2, intMonth, intYear, intDay, strDelimiter)
            End If
        End If

        ' Get the last digits of date to see if we can squeeze a date
        If intYear <= 0 Then
            If ReportBuilder.ParseNumber(FromDate) <> 0 Then
                ' The number from ReportBuilder.ParseNumber is turned back into digit text, so the
                ' digit count decides how it is read. Four digits are a year; longer text gives
                ' the last four as the year and the rest as the day. For example, 142021 gives day
                ' 14 and year 2021.
                strDate = Trim(CStr(Val(ReportBuilder.ParseNumber(FromDate))))
                If Len(strDate) = 4 Then
                    ' Both bounds are exclusive, so 1940 and 2040 are not taken as years.
                    If (Val(strDate) > 1940 And Val(strDate) < 2040) Then
                        intYear = (ReportBuilder.ParseNumber(FromDate))
                    End If
                ElseIf Len(strDate) > 4 Then
                    strYear = Microsoft.VisualBasic.Right(strDate, 4)
                    If Val(strYear) > 1940 And Val(strYear) < 2040 Then
                        intYear = Val((strYear))
                    End If
                    strDay = Microsoft.VisualBasic.Left(strDate, Len(strDate) - 4)
                    If (Val(strDay) > 0 And Val(strDay) <= 31) Then
                        intDay = Val((strDay))
                    End If
                End If
            End If
            ' The first month name found in the text wins. The search runs only when no year came
            ' from a delimiter.
            For iMonth = 1 To 12
                ' Both sides are upper-cased here, so a month name in any case matches.
                ' MonthName follows the current culture.
                If InStr(1, UCase(FromDate), UCase(MonthName(iMonth))) > 0 Then
                    intMonth = iMonth
                    Exit For
                End If
            Next iMonth

        End If
        ' Just in case the Format is incorrect
        If (intMonth <= 0) AndAlso ((ReportBuilder.Flags(10) >= 0) And (ReportBuilder.Flags(10) <= 12)) Then
            intMonth = ReportBuilder.Flags(10)
        End If
        nMonth = ReportBuilder.Flags(10)

        ' The stored date text is rebuilt only when a delimiter parse succeeded. Distinct first
        ' and last positions mean three parts; equal positions mean month and year only. For
        ' example, 3/14/21 is stored as 3/14/2021.
        If Len(strDelimiter) <> 0 Then
            If intPosition1 <> intPosition2 Then
                ReportBuilder.TransactionDate = Trim(Str(intMonth)) + strDelimiter + Trim(Str(intDay)) + strDelimiter + Trim(Str(intYear))
            Else
                ReportBuilder.TransactionDate = Trim(Str(intMonth)) + strDelimiter + Trim(Str(intYear))
            End If
        End If


        ' The defaults are replaced all together, and only when any one of them is zero or
        ' negative, so valid defaults from an earlier call are kept.
        If (ReportBuilder.DefaultDateParts(1) <= 0) Or (ReportBuilder.DefaultDateParts(2) <= 0) Or (ReportBuilder.DefaultDateParts(3) <= 0) Then
            ReportBuilder.DefaultDateParts(1) = intMonth
            ReportBuilder.DefaultDateParts(2) = intDay
            ReportBuilder.DefaultDateParts(3) = intYear
        End If

        ' Each part of DateParts is updated on its own and only inside its valid range; a part
        ' that fails its check keeps its earlier value.
        If intMonth > 0 And intMonth <= 12 Then
            ReportBuilder.DateParts(1) = intMonth
        End If

        If intDay > 0 And intDay <= 31 Then
            ReportBuilder.DateParts(2) = intDay
        End If

        If intYear > 0 Then
            ReportBuilder.DateParts(3) = intYear
        End If


        ' This block builds a Yes/No prompt naming ReportBuilder.BaseName, with Yes as the
        ' non-default choice.
        If iYear = 1 Then
            ReportBuilder.LineBreak = StringTable.GetString(1771173447)
            strMessage = StringTable.GetString(1771064725)

            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771064829)
            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + ReportBuilder.BaseName
            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + StringTable.GetString(1771064635)
            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + ReportBuilder.LineBreak + ReportBuilder.LineBreak + StringTable.GetString(1771064683)
            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + ReportBuilder.LineBreak + ReportBuilder.LineBreak + StringTable.GetString(1771064648)
            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + ReportBuilder.BaseName + StringTable.GetString(1771064663)

            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + ReportBuilder.LineBreak + ReportBuilder.LineBreak + StringTable.GetString(1771065011)

            ' The loop looks for any input line whose last two trimmed characters equal strX. The
            ' test only counts when the date text has no first-choice delimiter, and a match
            ' leaves out one extra paragraph of the prompt.
            For intI = 1 To UBound(ReportBuilder.InputLines)
                If (InStr(1, FromDate, StringTable.GetString(1771173437)) = 0) Then
                    If (strX = Microsoft.VisualBasic.Right(Trim(ReportBuilder.InputLines(intI)), 2)) Then
                        iMatch = 1
                    End If
                End If
            Next intI

            If iMatch = 0 Then
                ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + ReportBuilder.LineBreak + ReportBuilder.LineBreak + StringTable.GetString(1771064942)
            End If


            ' Answering No clears ReportBuilder.BaseName.
            If MessageBox.Show(ConfigFileLoader.ErrorMessage, strMessage, _
                          MessageBoxButtons.YesNo, MessageBoxIcon.None, _
                          MessageBoxDefaultButton.Button2) = DialogResult.No Then
                ' WE need to reset TO UNKNOWN Account OK
                ReportBuilder.BaseName = String.Empty
            End If
        End If
        ' This exit keeps the normal path from falling into the error handler below.
        Exit Sub
ErrorOut:
        ConfigFileLoader.ErrorFlag = 1

    End Sub

    ''' <summary>
    ''' Opens a workbook chosen by the user. The dialog starts in the folder of the last chosen
    ''' path, held in ReportBuilder.ConfigValues(9).
    ''' </summary>
    Private Sub BrowseForInput(sender As Object, e As EventArgs) Handles BrowseButton.Click

        GetInstance()._openFileDialog.Title = StringTable.GetString(1771065104)

        Dim intLast As Integer = 0, intPosition As Integer = 0
        ' InStr returns a position that combines with the Boolean through And. Because True is -1,
        ' any nonzero position makes the test true.
        If Len(ReportBuilder.ConfigValues(9)) > 0 And (InStr(1, ReportBuilder.ConfigValues(9), StringTable.GetString(1771165662))) Then
            intPosition = 0
            intLast = Len(ReportBuilder.ConfigValues(9))
            ' The scan runs backward to the last separator. Because Left keeps that separator, the
            ' initial directory ends with it.
            Do
                If Mid(ReportBuilder.ConfigValues(9), intLast, 1) = StringTable.GetString(1771165662) Then
                    intPosition = intLast
                Else
                    intLast = intLast - 1
                End If
            Loop Until intPosition > 0
        End If
        GetInstance()._openFileDialog.InitialDirectory = Microsoft.VisualBasic.Left(ReportBuilder.ConfigValues(9), intPosition)
        GetInstance()._openFileDialog.FileName = String.Empty
        GetInstance()._openFileDialog.Filter = StringTable.GetString(1771111354)


        If GetInstance()._openFileDialog.ShowDialog = DialogResult.OK Then
            ' The chosen path is saved before the open, so the next browse starts in its folder
            ' even if OpenWorkbook fails.
            ReportBuilder.ConfigValues(9) = GetInstance()._openFileDialog.FileName
            GetInstance()._reader.OpenWorkbook(ReportBuilder.ConfigValues(9), ReportBuilder.WorkbookStatus)
        End If

    End Sub

#End Region

#Region "NavButtons"
    ''' <summary>
    ''' Startup version of the browse. It does nothing unless ReportBuilder.BrowsePending is
    ''' nonzero, and it uses ReportBuilder.BasePath when no earlier path is stored.
    ''' </summary>
    Public Shared Sub BrowseOnStartup()
        ' Button to open the purchases file
        Try
            If ReportBuilder.BrowsePending = 0 Then Exit Sub
            Dim intLast As Integer = 0, intPosition As Integer = 0
            If Len(ReportBuilder.ConfigValues(9)) > 0 And (InStr(1, ReportBuilder.ConfigValues(9), StringTable.GetString(1771165662))) Then
                intPosition = 0
                intLast = Len(ReportBuilder.ConfigValues(9))
                Do
                    If Mid(ReportBuilder.ConfigValues(9), intLast, 1) = StringTable.GetString(1771165662) Then
                        intPosition = intLast
                    Else
                        intLast = intLast - 1
                    End If
                Loop Until intPosition > 0
            End If
            ' Clearing the pending flag before the dialog opens means a later call does not prompt
            ' again, even if this one is cancelled or throws.
            ReportBuilder.BrowsePending = 0
            GetInstance()._openFileDialog.Title = StringTable.GetString(1771065210)
            ' A blank path goes to BasePath. A non-blank path with no separator leaves intPosition
            ' at 0, so Left returns no characters.
            If Len(Trim(ReportBuilder.ConfigValues(9))) > 0 Then
                GetInstance()._openFileDialog.InitialDirectory = Microsoft.VisualBasic.Left(ReportBuilder.ConfigValues(9), intPosition)
            Else
                GetInstance()._openFileDialog.InitialDirectory = ReportBuilder.BasePath
            End If
            GetInstance()._openFileDialog.FileName = String.Empty
            GetInstance()._openFileDialog.Filter = StringTable.GetString(1771111354)
            If GetInstance()._openFileDialog.ShowDialog = DialogResult.OK Then
                ReportBuilder.ConfigValues(9) = GetInstance()._openFileDialog.FileName
                GetInstance()._reader.OpenWorkbook(ReportBuilder.ConfigValues(9), ReportBuilder.WorkbookStatus)
            End If

        Catch ex As Exception
            ' Failures are written to the log and also shown to the user. Nothing is rethrown, so
            ' the caller continues.
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771065168) & ex.Message)

            MessageBox.Show(ex.Message)

        End Try

    End Sub


#End Region

#Region "BasicMessageBoxes"
    ''' <summary>
    ''' Moves a January date back to December of the prior year when Flags(10) is 12 and the day
    ''' part is between 1 and 12. For example, month 1, day 5 and year Y become month 12, day 5 and
    ''' year Y - 1. The optional parameters let it be called directly or wired to an event.
    ''' </summary>
    Public Sub FixDecemberRollover(Optional ByVal sender As Object = Nothing, Optional ByVal e As System.EventArgs = Nothing)

        If (ReportBuilder.DateParts(1) = 1) AndAlso ((ReportBuilder.DateParts(2) < 13) And (ReportBuilder.DateParts(2) > 0)) AndAlso (ReportBuilder.Flags(10) = 12) Then
            ReportBuilder.DateParts(1) = 12
            ReportBuilder.DateParts(3) = ReportBuilder.DateParts(3) - 1
        End If

    End Sub

    ''' <summary>
    ''' Msg is set to the caption and returned through ByRef. vbButtonStyle is not read, and the
    ''' dialog always shows only an OK button.
    ''' </summary>
    Public Sub ShowInfoMessage(ByRef Msg As String, ByRef vbButtonStyle As MsgBoxStyle, ByRef vbAnswer As MsgBoxResult)

        Msg = StringTable.GetString(1771063490)

        ConfigFileLoader.ErrorMessage = StringTable.GetString(1771063328)

        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + ReportBuilder.LineBreak + ReportBuilder.LineBreak + StringTable.GetString(1771063375)


        ' DialogResult and MsgBoxResult share numeric values for OK, Yes, No and Cancel, so the
        ' assigned result can be compared as a MsgBoxResult.
        vbAnswer = MessageBox.Show(ConfigFileLoader.ErrorMessage, Msg, MessageBoxButtons.OK, _
                                     MessageBoxIcon.None)

    End Sub

    Public Sub NotifyStep(ByVal intValue As Integer)

    End Sub

    ''' <summary>
    ''' Asks whether the input line after ReportBuilder.CurrentIndex should be replaced by
    ''' ReportBuilder.BaseName. The prompt shows both values and has Cancel as its default button.
    ''' </summary>
    Public Sub ConfirmReplace(ByRef Msg As String, ByRef vbButtonStyle As MsgBoxStyle, ByRef vbAnswer As MsgBoxResult)

        Msg = StringTable.GetString(1771063708)

        ConfigFileLoader.ErrorMessage = StringTable.GetString(1771063801)

        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + ReportBuilder.BaseName
        ' InputLines(CurrentIndex + 1) must exist, or this line raises an out-of-range error
        ' before any dialog is shown.
        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + StringTable.GetString(1771063584) + ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1) + StringTable.GetString(1771063553)
        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + ReportBuilder.LineBreak + ReportBuilder.LineBreak + StringTable.GetString(1771063987) + ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1) + StringTable.GetString(1771064035) + ReportBuilder.BaseName


        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + ReportBuilder.LineBreak + ReportBuilder.LineBreak + StringTable.GetString(1771064010)

        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + ReportBuilder.LineBreak + ReportBuilder.LineBreak + StringTable.GetString(1771063860)

        vbAnswer = MessageBox.Show(ConfigFileLoader.ErrorMessage, Msg, MessageBoxButtons.YesNoCancel, MessageBoxIcon.None, _
                                             MessageBoxDefaultButton.Button3)

        If vbAnswer = MsgBoxResult.Yes Then
            ' The entry is replaced before the settings are reloaded and the report is written, so
            ' both steps, and the MainForm4 label and button texts below, see BaseName.
            ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1) = ReportBuilder.BaseName
            ConfigFileLoader.LoadSettingsFile()
            ReportBuilder.WriteReport()
            MainForm4.GetInstance().StatusLabel.Text = (StringTable.GetString(1771174421) + ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1) + StringTable.GetString(1771174523))

            MainForm4.GetInstance().NextPeriodButton.Text = (StringTable.GetString(1771174477) + ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1))
        End If

    End Sub
#End Region

#Region "Parsing Sub"
    ''' <summary>
    ''' Sets Pmonth from a month name in DateStr. When ConfigValues(7) holds a count above 12, it
    ''' shifts that month back by the count, adjusts ReportBuilder.SecondCount by the whole years,
    ''' and replaces ConfigValues(7) with the new month's name.
    ''' </summary>
    Public Sub MatchMonthName(ByVal DateStr As String, ByRef Pmonth As Double, ByRef Pday As String)



        Dim lop As Integer = 0
        Dim strMonth As String = String.Empty
        Dim intYTT As Double = 0.0, intMTT As Double = 0.0, intNewMonth As Double = 0.0

        intYTT = 0
        intMTT = 0
        intNewMonth = 0

        lop = 1
        ' The loop checks all twelve names without stopping, so the last matching month wins.
        ' Pmonth keeps its incoming value when no name matches.
        Do
            strMonth = (UCase(MonthName(lop)))
            If InStr(1, (UCase(DateStr)), strMonth) > 0 Then
                Pmonth = lop
            End If
            lop = lop + 1
        Loop Until lop > 12

        ' A value above 12 is taken as a month count. For example, with 18 and Pmonth 1, 18 \ 12 =
        ' 1 and 18 Mod 12 = 6, so intMTT = -5, the year shift becomes 2 and the new month is 7.
        ' With 18 and Pmonth 8, intMTT = 2 and the new month is 2.
        If (Val((ReportBuilder.ConfigValues(7))) > 12) Then

            ' Pday receives the count text before ConfigValues(7) is overwritten. A month name
            ' then reads as 0 through Val, so a later call skips this block.
            Pday = ReportBuilder.ConfigValues(7)
            intYTT = CLng(Val((ReportBuilder.ConfigValues(7)))) \ 12
            intMTT = Pmonth - (CLng(Val((ReportBuilder.ConfigValues(7)))) Mod 12)

            ' When Pmonth is 0 and the count is 24, intMTT is 0, so the year shift becomes 3 and
            ' the new month is 12. The new month always falls between 1 and 12 when Pmonth is
            ' between 0 and 12.
            If (intMTT <= 0) Then
                intYTT = intYTT + 1
                intNewMonth = 12 + intMTT

            Else
                intNewMonth = intMTT

            End If
            ' SecondCount comes from FirstCount minus the year shift, and one more year is taken
            ' off when ReportBuilder.YearRollback is nonzero.
            ReportBuilder.SecondCount = ReportBuilder.FirstCount - intYTT
            If ReportBuilder.YearRollback <> 0 Then ReportBuilder.SecondCount = ReportBuilder.SecondCount - 1
            ReportBuilder.ConfigValues(7) = (UCase(MonthName(CInt(intNewMonth))))

        End If


    End Sub

#End Region

End Class
