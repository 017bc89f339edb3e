' Holds the program-wide state and the file and workbook routines for the company folders.
' WriteReportFile writes PARAMS.txt from the ReportBuilder settings. WriteListFile and
' ReadListFile write and reload the exceptions list in ReportBuilder.SourceLines, and the read
' also sets ReferenceFile from the file's third line. ScanFolder uses SumDirectorySizes to list
' the folders holding a marker file into ReportBuilder.FileNames, and opens the folder picker when
' none is found. BuildWorkbook lays out input lines and item columns on sheet 2 of the main form's
' report view, and ReadWorkbook loads the item texts back from sheet 1. Results pass between these
' routines through the public fields rather than through return values.
Imports System.IO
Imports SpreadsheetGear

Partial Public Module ConfigFileLoader

    Public Declare Function WinHelp Lib "User" Alias "WinHelp" (ByVal hwnd As Integer, ByVal lpHelpFile As String, ByVal wCommand As Integer, ByRef dwData As Object) As Integer
    ''' <summary>
    ''' Declarations of the Win32 _lopen and _lclose calls, which open a file by path and close it
    ''' again, with the file handle passed as an Integer.
    ''' </summary>
    Public Declare Function LOpen Lib "kernel32" Alias "_lopen" (ByVal lpPathName As String, ByVal iReadWrite As Integer) As Integer
    Public Declare Function LClose Lib "kernel32" Alias "_lclose" (ByVal hFile As Integer) As Integer

    ''' <summary>
    ''' WriteReportFile, ScanFolder and WriteListFile set this to 1 when they hit an error, and
    ''' nothing here sets it back to 0. A 1 can therefore come from any earlier call until a caller
    ''' clears it.
    ''' </summary>
    Public ErrorFlag As Integer
    ''' <summary>
    ''' The number of rows, from row 2 on, whose column 2 is not blank, as BuildWorkbook last
    ''' counted them.
    ''' </summary>
    Public SheetRowCount As Integer
    Public ErrorMessage As String
    ''' <summary>
    ''' The full path of the PARAMS.txt that WriteReportFile last opened: ReportBuilder.BasePath
    ''' with that file name appended directly.
    ''' </summary>
    Public ReportPath As String
    ''' <summary>
    ''' ScanFolder and ReturnToMenu change into this folder. WriteListFile and ReadListFile append
    ''' EXCEPTIONS.txt directly to it, with no separator added.
    ''' </summary>
    Public DefaultFolder As String
    ''' <summary>
    ''' ReadListFile sets this from the third line of the exceptions file, or to the current
    ''' directory when that path does not exist. WriteListFile writes it into its header.
    ''' </summary>
    Public ReferenceFile As String
    ' The shared item loop counter: every module's item loops run on it, and LoadDataFile reads
    ' item numbers into it.
    Public Index As Integer
    Public StartYear As Integer
    Public GroupIndex As Integer
    Public SectionFound As Integer
    Public LoadedFlag As Integer
    ' Prefix of the statement file names, as ResolveStatementFile builds them.
    Public yt As String = StringTable.GetString(1771140260)
    ''' <summary>
    ''' The file that ResetLog deletes, when it exists.
    ''' </summary>
    Public LogFilePath As String
    Public LogSuffix As String
    Public zr As String
    Public StatusText As String
    Public SessionName As String
    Public CurrentRow As Integer
    Public CurrentColumn As Integer
    Public CurrentLine As Integer
    Public LastCellAddress As String
    Public ReportIndex As Integer
    Public CurrentBook As Object
    Public ColumnLimit As Integer
    Public RowLimit As Integer
    Public SheetIndex As Integer
    Public SheetCounter As Integer
    Public StartIndex As Integer
    Public ZoomPercent As Integer
    Public FillColor As Integer
    Public PatternColor As Integer
    Public FillPattern As Integer
    Public PatternBackColor As Integer
    Public PatternForeColor As Integer
    Public PatternIndex As Integer
    Public StartTime As Date
    Public EndTime As Date
    Public Elapsed As TimeSpan
    Public ElapsedText As String
    Public BalanceTotal As Double
    Public AbortFlag As Integer
    Public PathWarning As Integer
    Public PendingFlag As Integer
    Public CalculatorOpened As Integer
    Public ViewInitialized As Integer
    Public AlternateTitle As Boolean
    Public SelectionFlag As Integer
    Public SaveIndicator As Integer
    Public ReturnFlag As Integer
    Public ShutdownFlag As Integer
    Public IsTestServer As Boolean
    Public HelpHandle As IntPtr
    Public KeepFolder As Boolean
    Public RunState As Integer
    Public SessionActive As Boolean
    Public FolderMode As Integer
    Public UseDefaultFolder As Integer
    Public RestoreMode As Integer
    Public RestoreEnabled As Boolean
    Public ResumeMode As Integer
    Public ResumeEnabled As Boolean
    Public SecurityLevel As Integer
    Public SecurityFlag As Boolean
    Public StatusCode As Integer
    Public IsReady As Integer
    Public ErrorFlag2 As Integer
    Public ErrorCode As Integer
    Public ErrorActive As Boolean
    Public ErrorNumber As Integer
    Public ErrorHandled As Boolean
    Public ErrorResume As Boolean
    Public ResumeFlag As Boolean
    Public ResumeOnError As Boolean
    Public ErrorMode As Integer
    Public QuietMode As Integer
    Public ShowErrors As Integer
    Public SkipErrors As Integer
    Public ErrorLine As Integer
    Public ErrorState As Boolean
    Public LastError As Integer
    Public IgnoreErrors As Boolean
    Public RetryFlag As Boolean
    Public LastErrorCode As Integer
    Public LastErrorState As Boolean
    Public CancelRequested As Integer
    ' Short names some forms use for the fields above.
    Public Property irn As Integer
        Get
            Return CurrentRow
        End Get
        Set(ByVal value As Integer)
            CurrentRow = value
        End Set
    End Property
    Public Property chan As Integer
        Get
            Return CurrentColumn
        End Get
        Set(ByVal value As Integer)
            CurrentColumn = value
        End Set
    End Property
    Public Property aaa As Integer
        Get
            Return FillColor
        End Get
        Set(ByVal value As Integer)
            FillColor = value
        End Set
    End Property
    Public Property zz As Integer
        Get
            Return PatternColor
        End Get
        Set(ByVal value As Integer)
            PatternColor = value
        End Set
    End Property
    Public Property zy As Integer
        Get
            Return FillPattern
        End Get
        Set(ByVal value As Integer)
            FillPattern = value
        End Set
    End Property
    Public ReadOnly Property zj As Integer
        Get
            Return ErrorNumber
        End Get
    End Property
    Public ReadOnly Property zk As Boolean
        Get
            Return ErrorHandled
        End Get
    End Property
    ' The root folder of the projects, under the name the log and the folder picker use.
    Public ReadOnly Property ProductName As String
        Get
            Return ReferenceFile
        End Get
    End Property

    ''' <summary>
    ''' Rewrites PARAMS.txt under ReportBuilder.BasePath from the current ReportBuilder settings,
    ''' one key per line, with values padded to a fixed column by TAB. Depending on the key, an
    ''' empty optional setting is written either as a bare key with no value or not at all. On any
    ''' error the handler closes the handle and sets ErrorFlag to 1, so a partly written file can
    ''' remain.
    ''' </summary>
    Public Sub WriteReportFile()
        Dim vGas As String
        ' The column where values start. The lines written without TAB put their value right after
        ' the key.
        Dim TabPos As Short = 55
        On Error GoTo WriteReportFile_Error
        ReportPath = ReportBuilder.BasePath & "PARAMS.txt"
        ' FreeFile gives an unused file number. It is kept in ReportBuilder.FileHandle, so the
        ' error path closes the same handle.
        ReportBuilder.FileHandle = FreeFile()
        FileOpen(ReportBuilder.FileHandle, ReportPath, OpenMode.Output)
        PrintLine(ReportBuilder.FileHandle, "; The WorkOrder Batch program reads parameter values in from", ReportPath, StringTable.GetString(1771160338), ReportBuilder.ReportName)
        PrintLine(ReportBuilder.FileHandle, "")
        PrintLine(ReportBuilder.FileHandle, ";str_server=", TAB(TabPos), ReportBuilder.ServerName)
        PrintLine(ReportBuilder.FileHandle, ";appserver_str=", TAB(TabPos), ReportBuilder.AppServerText)
        PrintLine(ReportBuilder.FileHandle, ";str_database=", TAB(TabPos), ReportBuilder.DatabaseName)
        PrintLine(ReportBuilder.FileHandle, "")
        If ReportBuilder.UserId <> 0 Then
            PrintLine(ReportBuilder.FileHandle, "str_userID=", TAB(TabPos), Trim(CStr(ReportBuilder.UserId)))
        Else
            PrintLine(ReportBuilder.FileHandle, "str_userID=")
        End If
        If (ReportBuilder.UserGroup <> 0) Then
            PrintLine(ReportBuilder.FileHandle, "str_groupId=", TAB(TabPos), Trim(CStr(ReportBuilder.UserGroup)))
        Else
            PrintLine(ReportBuilder.FileHandle, "str_groupId=")
        End If
        ' The instrument text depends on ProgramContext, compared in upper case. FSI picks the
        ' text by MachineType and, for type 1, also by GasFilter; FND gives a fixed text. Any
        ' other combination leaves vGas without a value.
        If UCase(ReportBuilder.ProgramContext) = "FSI" Then
            If (ReportBuilder.MachineType = 0) Then
                vGas = "MX Chromatograph"
            ElseIf (ReportBuilder.MachineType = 1) Then
                Select Case ReportBuilder.GasFilter
                    Case 0
                        vGas = "C3= Chromatograph"
                    Case 1
                        vGas = "C3H8 Isobutane Chromatograph"
                    Case 2
                        vGas = "C2= Chromatograph"
                End Select
            ElseIf (ReportBuilder.MachineType = 2) Then
                vGas = "Gilbarco Combometer"
            End If
        ElseIf UCase(ReportBuilder.ProgramContext) = "FND" Then
            vGas = "Find"
        End If
        ' InstrumentFilter 0 adds this extra line ahead of str_instrument. Value 1 instead adds
        ' its own line further down.
        If (ReportBuilder.InstrumentFilter = 0) Then
            PrintLine(ReportBuilder.FileHandle, "; Instr_type=NULL ", TAB(TabPos), StringTable.GetString(1771172895))
        End If
        PrintLine(ReportBuilder.FileHandle, "str_instrument=", TAB(TabPos), vGas)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167108), TAB(TabPos), ReportBuilder.LocationName)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167181), TAB(TabPos), ReportBuilder.UnitName)
        ' This line is written only when MetaDbSetting equals TRUE, and the value written is that
        ' same setting.
        If ReportBuilder.MetaDbSetting = "TRUE" Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167014), TAB(TabPos), Trim(ReportBuilder.MetaDbSetting))
        End If
        If ReportBuilder.MetaDbEnabled Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771166996), TAB(TabPos), "TRUE")
        End If
        If ReportBuilder.ExtraOption = 1 Then
            ' This value is padded to column 75, which is 20 past the other values.
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167042), TAB(CShort(TabPos + 20)), "TRUE")
        End If
        If Len(ReportBuilder.ModeText) <> 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167386), TAB(TabPos), ReportBuilder.ModeText)
        End If
        PrintLine(ReportBuilder.FileHandle, "")
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167476))
        ' Empty exception, SIBS, deviation, load and tank-wagon settings still get their key line
        ' with no value, so the key stays in the file. Template and CDS keys are left out entirely
        ' when empty.
        If Len(ReportBuilder.ExceptionFile) > 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167444), TAB(TabPos), Trim(ReportBuilder.ExceptionFile))
        Else
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167444))
        End If
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167287), TAB(TabPos), Trim(ReportBuilder.ExcelFile))
        If Len(ReportBuilder.SibsFile) > 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167262), TAB(TabPos), Trim(ReportBuilder.SibsFile))
        Else
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167262))
        End If
        If Len(ReportBuilder.SibsFileType) > 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167345), TAB(TabPos), Trim(ReportBuilder.SibsFileType))
        Else
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167345))
        End If
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167319), TAB(TabPos), Trim(ReportBuilder.InputFile))
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167625), TAB(TabPos), Trim(ReportBuilder.OutputFile))
        If Len(ReportBuilder.DeviationFile) > 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167723), TAB(TabPos), Trim(ReportBuilder.DeviationFile))
        Else
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167723))
        End If
        If Len(ReportBuilder.TemplateFile) > 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167681), TAB(TabPos), Trim(ReportBuilder.TemplateFile))
        End If
        If Len(ReportBuilder.CdsFile) > 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167547), TAB(TabPos), Trim(ReportBuilder.CdsFile))
        End If
        If ReportBuilder.InstrumentFilter = 1 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167592), TAB(TabPos), StringTable.GetString(1771170815))
        End If
        If ReportBuilder.ConvertFlag = 1 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771167556), TAB(TabPos), StringTable.GetString(1771170815))
        End If
        ' The limit line is written only for a positive LimitValue, and the value is formatted
        ' with the format text fetched here.
        If ReportBuilder.LimitValue > 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771165884), TAB(TabPos), Format(ReportBuilder.LimitValue, StringTable.GetString(1771165852)))
        End If
        If Len(ReportBuilder.SampleType) <> 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771165928), TAB(TabPos), ReportBuilder.SampleType)
        End If
        If Len(ReportBuilder.LoadFileName) > 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771165899), TAB(TabPos), Trim(ReportBuilder.LoadFileName))
        Else
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771165899))
        End If
        If Len(ReportBuilder.TankWagonFile) > 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771165910), TAB(TabPos), Trim(ReportBuilder.TankWagonFile))
        Else
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771165910))
        End If
        If ReportBuilder.MeterDeviation > 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771165708), TAB(TabPos), Trim(CStr(ReportBuilder.MeterDeviation)))
        End If
        If ReportBuilder.DensityDeviation > 0 Then
            PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771165718), TAB(TabPos), Trim(CStr(ReportBuilder.DensityDeviation)))
        End If
        ' The temperature line is always written, and the pressure line only when a pressure is
        ' set. Neither uses TAB, so each value follows its key directly.
        PrintLine(ReportBuilder.FileHandle, ";flt_temp=", Trim(ReportBuilder.CdsTemperature))
        If Len(ReportBuilder.CdsPressure) <> 0 Then
            PrintLine(ReportBuilder.FileHandle, ";flt_pressure=", Trim(ReportBuilder.CdsPressure))
        End If
        PrintLine(ReportBuilder.FileHandle, ";str_startoftimeslotHour=", TAB(TabPos), ReportBuilder.StartHour)
        PrintLine(ReportBuilder.FileHandle, ";str_startoftimeslotMin=", TAB(TabPos), ReportBuilder.StartMinute)
        FileClose(ReportBuilder.FileHandle)
        Exit Sub
WriteReportFile_Error:
        ErrorFlag = 1
        FileClose(ReportBuilder.FileHandle)
    End Sub

    ''' <summary>
    ''' Lists the company folders under vDIR into ReportBuilder.FileNames and the buffer, then reads
    ''' their titles. A vDIR that does not exist is replaced by the current directory. When the
    ''' longest listed name is over 400 characters, it warns, runs the folder picker, changes to
    ''' DefaultFolder and returns without the closing steps. Otherwise the labelled block at the end
    ''' runs on success as well as on error.
    ''' </summary>
    Public Sub ScanFolder(ByVal vDIR As String)
        Dim I, IT As Integer

        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166149) & ReportBuilder.ReportName & StringTable.GetString(1771165958) & vDIR & StringTable.GetString(1771171357) & Now)

        If Not Directory.Exists(vDIR) Then
            vDIR = CurDir()
        End If

        ReportBuilder.FileCounter = 0
        LoadSettings()

        ReportBuilder.LineBreak = StringTable.GetString(1771174187)
        ' Errors before this line, in the log write or in LoadSettings, propagate to the caller.
        On Error GoTo ScanFolder_Error
        Cursor.Current = Cursors.WaitCursor
        Dim MaxStringLen, MaxI As Integer
        ' Both start at zero because SumDirectorySizes only ever raises MaxStringLen and never
        ' resets either value.
        MaxStringLen = 0 : MaxI = 0
        Dim SPath As String = ""
        Dim vCh As String = ""
        SPath = vDIR
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166049) & ReportBuilder.ReportName & StringTable.GetString(1771166368) & SPath & StringTable.GetString(1771171357) & Now)
        ' vCh is the file name whose presence in a folder gets that folder listed.
        vCh = StringTable.GetString(1771166345)
        SumDirectorySizes(SPath, vCh, MaxStringLen, MaxI)
        If MaxStringLen > 400 Then
            MessageBox.Show("Directory File Strings Exceed Word Limit " & CStr(MaxStringLen) & StringTable.GetString(1771166221) & SPath, "", MessageBoxButtons.OK)
            Cursor.Current = Cursors.WaitCursor
            ' Application.Run runs a message loop on the picker and blocks until that form closes,
            ' so the directory change below waits for the user's choice.
            Application.Run(DirectoryPickerForm.GetInstance())
            ChDrive(DefaultFolder)
            ChDir(DefaultFolder)
            Exit Sub

        End If
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166212) & ReportBuilder.ReportName & StringTable.GetString(1771172467) & ReportBuilder.MachineName & StringTable.GetString(1771171357) & Now)
        ' ReDim without Preserve resizes Captions to indexes 0 to 1501 and clears it before
        ' ReadFileTitles fills it.
        ReDim ReportBuilder.Captions(1501)
        ReportBuilder.ReadFileTitles()
ScanFolder_Error:
        ' Err.Number is 0 when control falls through here after a successful scan, so the flag is
        ' set only when an error led to this label.
        If Err.Number <> 0 Then ErrorFlag = 1
        If (ReportBuilder.FileOrDirectoryExists(DefaultFolder)) Then
            ChDrive(DefaultFolder)
            ChDir(DefaultFolder)
            If Len(Trim(vDIR)) = 0 Then
                vDIR = DefaultFolder
            End If
        End If

        ' An empty first entry means no folder was listed. Every entry from 1 up, in both the
        ' names and the buffer, is blanked before the picker is shown.
        If ReportBuilder.FileNames(0) = "" Then
            I = UBound(ReportBuilder.FileNames)
            IT = 1
            For IT = 1 To I
                ReportBuilder.FileNames(IT) = ""
                ReportBuilder.GetBuffer()(IT) = ""
            Next IT
            DirectoryPickerForm.GetInstance().Show()
        End If

    End Sub

    ''' <summary>
    ''' Builds the item grid on sheet 2 of the main form's report view. Row 1 holds the item
    ''' numbers, columns 1 and 2 hold the numbered input lines, and each item's column marks the row
    ''' of its group. ErrorCode is 1 while this runs and becomes 0 only at the end, so an error,
    ''' which jumps straight to the exit, leaves it at 1.
    ''' </summary>
    Public Sub BuildWorkbook()
        Dim view As PrintableWorkbookView
        Dim row, item, sheetRow As Integer
        Dim column As Integer = 0
        sheetRow = 0
        row = 0
        Dim count As Integer = 0
        item = 0
        On Error GoTo BuildWorkbook_Exit
        ReportBuilder.ErrorCode = 1
        item = 0
        count = 0
        ' Items are counted from column 2 of whichever sheet is active before the switch below.
        ' ItemCount ends as the last non-blank row minus 1, and count as the number of non-blank
        ' rows: with rows 2, 3 and 5 filled, count is 3 and ItemCount is 4. ItemTexts is written
        ' for every row, blank ones included, at index sheetRow - 1.
        For sheetRow = 2 To MainForm16.GetInstance().ReportView.RowLimit
            If Len(Trim(MainForm16.GetInstance().ReportView.GetCellText(sheetRow, 2))) > 0 Then
                count = count + 1
                ReportBuilder.ItemCount = sheetRow - 1
            End If
            ReportBuilder.ItemTexts(sheetRow - 1) = Trim(MainForm16.GetInstance().ReportView.GetCellText(sheetRow, 2))
        Next sheetRow
        SheetRowCount = count
        view = Nothing
        view = MainForm16.GetInstance().ReportView
        view.ActiveSheetIndex = 2
        ' One column for the line numbers, one for the line text, and one per non-blank item.
        view.ColumnLimit = 2 + count
        view.RowLimit(UBound(ReportBuilder.InputLines) + 1)
        view.ActiveWorksheet.Cells.Clear()
        ' Input line r goes on sheet row r + 1, since row 1 holds the headers. Blank input lines
        ' leave their row empty.
        For row = 1 To view.RowLimit - 1
            If Len(Trim(ReportBuilder.InputLines(row))) <> 0 Then
                ReportBuilder.InputLines(row) = Trim(ReportBuilder.InputLines(row))
                view.SetFormattedCell(row + 1, 1, Str(row))
                view.SetFormattedCell(row + 1, 2, ReportBuilder.InputLines(row))
                ' The current input line gets a suffix on its number, and its number cell is
                ' centred.
                If row = ReportBuilder.CurrentIndex Then
                    view.SetFormattedCell(row + 1, 1, Str(row) & StringTable.GetString(1771166289))
                    view.SelectRange(row + 1, 1, row + 1, 1)
                    view.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0)
                End If
            End If
        Next row
        If ReportBuilder.ItemCount > 0 Then
            ' column advances only for non-blank items, and each header goes one column further
            ' right. The first non-blank item therefore lands in column 3 whatever its number:
            ' with item 1 blank and item 2 filled, item 2's header is in column 3.
            column = 1
            For item = 1 To ReportBuilder.ItemCount
                If Len(Trim(ReportBuilder.ItemTexts(item))) > 0 Then
                    column = column + 1
                    view.SetFormattedCell(1, column + 1, Convert.ToString(item))
                    If ReportBuilder.ItemGroups(item) > 0 Then
                        ' ItemGroups holds an input line number, so the mark goes on that line's
                        ' sheet row, in the item's column.
                        view.SetCellText(ReportBuilder.ItemGroups(item) + 1, column + 1, StringTable.GetString(1771174292))
                    End If
                    view.SetColumnWidth(column + 1, 400)
                End If
            Next item
            ' Font settings cover only the item area, from row 2 and column 3 to the last item
            ' column.
            view.SelectRange(2, 3, view.RowLimit, column + 1)
            view.SetFontName(StringTable.GetString(1771166635))
            view.SetFontSize(12)
        End If
        view.SelectRange(1, 1, view.RowLimit, 1)
        view.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0)
        view.SetFontBold(True)
        view.SetFormattedCell(1, 1, StringTable.GetString(1771166653))
        view.SetFormattedCell(1, 2, StringTable.GetString(1771173704))
        view.SelectRange(1, 1, 1, view.ColumnLimit)
        view.SetFontBold(True)
        view.SelectRange(1, 3, 1, view.ColumnLimit)
        view.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0)
        view.FrozenRows = 1
        view.FrozenColumns = 1
        view.ShowHeadings = False
        view.HeadingsVisible = False
        view.SetColumnWidth(1, 1300)
        view.SetColumnWidth(2, 3000)
        ' Selecting row 1 first and then the current line's row leaves the selection on the
        ' current input line.
        If ReportBuilder.CurrentIndex > 0 Then
            view.SelectRange(1, 1, 1, 1)
            view.NoOpSelection()
            view.SelectRange(ReportBuilder.CurrentIndex + 1, 1, ReportBuilder.CurrentIndex + 1, 1)
            view.NoOpSelection()
        End If
        ReportBuilder.ErrorCode = 0
        view.WorkbookModified(False)
BuildWorkbook_Exit:
    End Sub

    ''' <summary>
    ''' Reads the item texts back from sheet 1: column 1 gives the item number, and column 2 gives
    ''' that item's text.
    ''' </summary>
    Public Sub ReadWorkbook()
        Dim row As Integer = 0
        Dim itemIndex As Integer = 0
        Dim emptyCount As Integer = 0
        MainForm16.GetInstance().ReportView.ActiveSheetIndex = 1
        For row = MainForm16.GetInstance().ReportView.RowLimit To 1 Step -1
            If Len(Trim(MainForm16.GetInstance().ReportView.GetCellValueText(row, 1))) > 0 Then
                Exit For
            End If
        Next row
        ' Blank rows clear ItemTexts by sheet row, not by item number, before any numbered row is
        ' loaded.
        For row = 2 To MainForm16.GetInstance().ReportView.RowLimit
            If Len(Trim(MainForm16.GetInstance().ReportView.GetCellValueText(row, 1))) = 0 Then
                ReportBuilder.ItemTexts(row) = ""
            End If
        Next row
        ' A row with a number in column 1 stores its column 2 text under that number, so rows may
        ' appear in any order. A number with no item slot raises to the caller, whose handler
        ' shows it.
        For row = 2 To MainForm16.GetInstance().ReportView.RowLimit
            If Len(Trim(MainForm16.GetInstance().ReportView.GetCellValueText(row, 1))) = 0 Then
                ' SelectedCount ends as the count of blank rows from row 2 on.
                emptyCount = emptyCount + 1
                ReportBuilder.SelectedCount = emptyCount
            Else
                ' CInt raises when the cell cannot be converted to a number, which ends the read
                ' at that row; the earlier rows are already stored.
                itemIndex = CInt(MainForm16.GetInstance().ReportView(row, 1))
                ReportBuilder.ItemTexts(itemIndex) = MainForm16.GetInstance().ReportView.GetCellValueText(row, 2)
                If Len(MainForm16.GetInstance().ReportView.GetCellValueText(row, 2)) <> 0 Then
                    ' ItemCount follows the last row, in sheet order, whose text is not empty, and
                    ' not the largest number: rows numbered 5 then 3, both with text, leave it at
                    ' 3. A number with empty text still overwrites that item's text with an empty
                    ' one.
                    ReportBuilder.ItemCount = itemIndex
                End If
            End If
        Next row
    End Sub

    ''' <summary>
    ''' Calls ApplyStringFlag with errors deferred. A non-zero Err.Number straight after means the
    ''' call raised, and its number is shown together with the e-mail error text.
    ''' </summary>
    Public Sub CheckLastError()
        On Error Resume Next
        FormHelpers.ApplyStringFlag(StringTable.GetString(1771166600), True)
        If Err.Number <> 0 Then
            ErrorMessage = "Error Attempting to Send WorkOrder(Excel) Via EMail : " & CStr(Err.Number)
            MessageBox.Show(ErrorMessage, "", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Writes the exceptions list: three header lines, then each non-blank SourceLines entry from
    ''' index 1, trimmed. An entry is skipped when it equals an earlier entry once case and
    ''' surrounding spaces are ignored. Errors are handled as in WriteReportFile.
    ''' </summary>
    Public Sub WriteListFile()
        Dim earlierIndex As Integer = 0
        Dim DoNotPrint As Integer = 0
        Dim I As Integer = 0
        On Error GoTo WriteListFile_Error

        ReportBuilder.CurrentFileName = StringTable.GetString(1771166700)

        If ReportBuilder.CurrentFileName.Length = 0 Then
            ReportBuilder.CurrentFileName = StringTable.GetString(1771166700)
        End If
        ' When the named file does not exist, the list goes to EXCEPTIONS.txt in DefaultFolder
        ' instead. The Output open creates that file, or empties it first.
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.CurrentFileName) Then
            ReportBuilder.CurrentFileName = DefaultFolder & "EXCEPTIONS.txt"
        End If
        ReportBuilder.FileHandle = FreeFile()
        FileOpen(ReportBuilder.FileHandle, ReportBuilder.CurrentFileName, OpenMode.Output)
        PrintLine(ReportBuilder.FileHandle, "EXCEPTION FILE for the Filter (MX, C3, iC4) - (CDS, Densitometer, Meter)")
        PrintLine(ReportBuilder.FileHandle, "Exception File : " & DefaultFolder)
        PrintLine(ReportBuilder.FileHandle, StringTable.GetString(1771166464) & ReferenceFile)

        For I = 1 To UBound(ReportBuilder.SourceLines)
            If Len(Trim(ReportBuilder.SourceLines(I))) <> 0 Then
                If (I >= 2) Then
                    DoNotPrint = 0
                    ' Each entry is compared with all earlier ones, so the work grows with the
                    ' square of the entry count. "Abc" at index 2 and " ABC" at index 5 print only
                    ' the first.
                    For earlierIndex = I - 1 To 1 Step -1
                        If UCase(Trim(ReportBuilder.SourceLines(I))) = UCase(Trim(ReportBuilder.SourceLines(earlierIndex))) Then
                            DoNotPrint = 1
                            Exit For
                        End If
                    Next earlierIndex
                    If (DoNotPrint = 0) Then
                        PrintLine(ReportBuilder.FileHandle, Trim(ReportBuilder.SourceLines(I)))
                    End If
                Else
                    PrintLine(ReportBuilder.FileHandle, Trim(ReportBuilder.SourceLines(I)))
                End If
            End If
        Next I

        FileClose(ReportBuilder.FileHandle)
        Exit Sub

WriteListFile_Error:
        ErrorFlag = 1
        FileClose(ReportBuilder.FileHandle)
    End Sub

    ''' <summary>
    ''' Reloads SourceLines and ReferenceFile from the exceptions file. The first two lines are
    ''' skipped, and the third must contain THIS, in any case, for anything to load. There is no
    ''' error handler, so any failure here passes to the caller.
    ''' </summary>
    Public Sub ReadListFile()
        Dim IRow As Integer = 0
        Dim I As Integer = 0
        Dim vLine As String = ""

        If Not ReportBuilder.CurrentFileName.Contains(StringTable.GetString(1771166562)) Then
            ReportBuilder.CurrentFileName = DefaultFolder & "EXCEPTIONS.txt"
        End If
        ReportBuilder.CurrentFileName = StringTable.GetString(1771166700)
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.CurrentFileName) Then
            ReportBuilder.CurrentFileName = DefaultFolder & "EXCEPTIONS.txt"
        End If
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166583) & ReportBuilder.CurrentFileName & Now)

        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.CurrentFileName) Then
            ReportBuilder.FileHandle = FreeFile()
            FileOpen(ReportBuilder.FileHandle, ReportBuilder.CurrentFileName, OpenMode.Input)

            If Not (EOF(ReportBuilder.FileHandle)) Then
                vLine = LineInput(ReportBuilder.FileHandle)
            End If

            If Not (EOF(ReportBuilder.FileHandle)) Then
                vLine = LineInput(ReportBuilder.FileHandle)
            End If

            vLine = UCase(vLine)

            ' SourceLines is cleared only when the file exists, so a missing file keeps the
            ' previous entries.
            For I = 1 To UBound(ReportBuilder.SourceLines)
                ReportBuilder.SourceLines(I) = ""
            Next I

            If Not (EOF(ReportBuilder.FileHandle)) Then
                vLine = LineInput(ReportBuilder.FileHandle)
            End If

            vLine = UCase(vLine)
            If InStr(1, UCase(vLine), "THIS") > 0 Then
                ' vLine is already in upper case, so ReferenceFile gets the upper-cased text after
                ' the first backslash: "THIS IS C:\DATA\X" has its backslash at position 11 and
                ' gives "DATA\X". With no backslash, InStr gives 0 and the whole line is kept.
                ReferenceFile = Mid(vLine, InStr(1, vLine, "\", CompareMethod.Binary) + 1, Len(vLine) - InStr(1, vLine, "\", CompareMethod.Binary))
                ' Lines containing THIS are skipped, and the loop stops at the end of the file or
                ' when SourceLines is full. When nothing follows the third line, EOF stops the
                ' read, vLine still holds the THIS line, and nothing is stored.
                Do
                    If Not (EOF(ReportBuilder.FileHandle)) Then
                        vLine = LineInput(ReportBuilder.FileHandle)
                    End If
                    If (InStr(1, UCase(vLine), "THIS") <= 0) Then
                        IRow = IRow + 1
                        ReportBuilder.SourceLines(IRow) = Trim(vLine)
                    End If
                Loop Until ((EOF(ReportBuilder.FileHandle)) Or (IRow >= UBound(ReportBuilder.SourceLines)))
            End If
            FileClose(ReportBuilder.FileHandle)
        End If
        ' This check also runs when the file was missing, so an old ReferenceFile that no longer
        ' exists is replaced too.
        If Not ReportBuilder.FileOrDirectoryExists(ReferenceFile) Then
            ReferenceFile = CurDir()
        End If
    End Sub

    ''' <summary>
    ''' Sets the width of column vIT, selects that column with -1 as both row bounds, and then
    ''' assigns vFormat as the number format. The selection is made before the format is assigned.
    ''' </summary>
    Public Sub ApplySheetStyle(ByVal view As PrintableWorkbookView, ByVal I As Integer, ByVal vIT As Integer, ByVal vValue As String, ByVal vFormat As String, ByVal vWidth As Integer)
        view.SetColumnWidth(vIT, vWidth)
        view.SelectRange(-1, vIT, -1, vIT)
        view.NumberFormat = vFormat
    End Sub

    ''' <summary>
    ''' Finds the first and last vSeparator in vText. When they differ, it sets StartValue from up
    ''' to two characters before the first, EndValue from the text after the last, and MiddleValue
    ''' from the text between them. For example, "12-34-56" with "-" gives FirstPos 3, LastPos 6 and
    ''' the values 12, 56 and 34. With a single separator, only FirstPos and LastPos are set, both
    ''' to its position; with none, nothing changes.
    ''' </summary>
    Public Sub ParseRange(ByVal vText As String, ByVal vSeparator As String, ByRef FirstPos As Integer, ByRef LastPos As Integer, ByRef StartValue As Integer, ByRef EndValue As Integer, ByRef MiddleValue As Integer)
        Dim Pos As Integer = 0
        If InStr(1, vText, vSeparator, CompareMethod.Binary) > 0 Then
            FirstPos = InStr(1, vText, vSeparator, CompareMethod.Binary)
            LastPos = 0
            Pos = Len(vText)
            ' Scans back from the end for the last separator. The InStr check above guarantees one
            ' exists, so the loop ends.
            Do
                If Mid(vText, Pos, 1) = vSeparator Then
                    LastPos = Pos
                Else
                    Pos = Pos - 1
                End If
            Loop While LastPos <= 0
            If FirstPos > 0 And LastPos > 0 And Not (FirstPos = LastPos) Then
                ' With FirstPos 1 there is nothing before the separator, and StartValue keeps
                ' whatever the caller passed in.
                If FirstPos >= 3 Then
                    StartValue = CInt(Val(Mid(vText, FirstPos - 2, 2)))
                ElseIf FirstPos >= 2 Then
                    StartValue = CInt(Val(Mid(vText, FirstPos - 1, 1)))
                End If
                EndValue = CInt(Val(Mid(vText, LastPos + 1, Len(vText) - LastPos)))
                ' Val reads only the leading number, so with more than two separators the middle
                ' is cut short: "1-2-3-4" gives a middle text of "2-3" and a MiddleValue of 2.
                MiddleValue = CInt(Val(Mid(vText, FirstPos + 1, LastPos - (FirstPos + 1))))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills ReportBuilder.FileNames and the buffer, from index 0, with every folder under SPath
    ''' (SPath included) that holds a file named vCh, depth first and in name order, so folders
    ''' with a common parent stay next to each other. MaxStringLen returns the length of the
    ''' longest folder name and MaxI the index of the last entry. The entries after the last one
    ''' are emptied, since readers stop at the first empty entry.
    ''' </summary>
    Public Sub SumDirectorySizes(ByVal SPath As String, ByVal vCh As String, ByRef MaxStringLen As Integer, ByRef MaxI As Integer)
        Dim I As Integer = 0
        Dim folder As String
        Dim subFolders() As String
        ' An explicit stack stands in for recursion. Children are pushed in reverse sorted order,
        ' so the smallest name is popped first and listed with its whole subtree before its next
        ' sibling.
        Dim pending As New Stack(Of String)
        pending.Push(SPath)
        ' Filling stops below UBound, so the clearing loop at the end always empties at least the
        ' last slot.
        Do While pending.Count > 0 And I < UBound(ReportBuilder.FileNames)
            folder = pending.Pop()
            If File.Exists(Path.Combine(folder, vCh)) Then
                ReportBuilder.FileNames(I) = folder
                ' Names longer than one character lose any trailing separators, so C:\Data\ is
                ' listed as C:\Data and C:\ as C:.
                If Len(folder) > 1 Then ReportBuilder.FileNames(I) = folder.TrimEnd(Path.DirectorySeparatorChar)
                ReportBuilder.GetBuffer()(I) = ReportBuilder.FileNames(I)
                ' MaxStringLen and MaxI are only ever raised, never reset, so the caller starts
                ' them at zero.
                If Len(ReportBuilder.FileNames(I)) > MaxStringLen Then MaxStringLen = Len(ReportBuilder.FileNames(I))
                MaxI = I
                I = I + 1
            End If
            ' Folders that cannot be read are left out of the scan.
            Try
                ' A company whose files are named BasePath & file, BasePath being the entry and the
                ' separator 1771165662 (as StartButton builds it), is listed under that entry too.
                For Each namedFile As String In Directory.GetFiles(folder, "*" & StringTable.GetString(1771165662) & vCh)
                    If I >= UBound(ReportBuilder.FileNames) Then Exit For
                    ' The separator and vCh are cut from the end of the full path. With a
                    ' two-character separator and a five-character vCh, the last seven characters
                    ' go.
                    ReportBuilder.FileNames(I) = Left(namedFile, Len(namedFile) - Len(StringTable.GetString(1771165662) & vCh))
                    ReportBuilder.GetBuffer()(I) = ReportBuilder.FileNames(I)
                    If Len(ReportBuilder.FileNames(I)) > MaxStringLen Then MaxStringLen = Len(ReportBuilder.FileNames(I))
                    MaxI = I
                    I = I + 1
                Next
                subFolders = Directory.GetDirectories(folder)
            Catch
                subFolders = New String() {}
            End Try
            Array.Sort(subFolders, StringComparer.OrdinalIgnoreCase)
            For J As Integer = UBound(subFolders) To 0 Step -1
                pending.Push(subFolders(J))
            Next J
        Loop
        For J As Integer = I To UBound(ReportBuilder.FileNames)
            ReportBuilder.FileNames(J) = ""
            ReportBuilder.GetBuffer()(J) = ""
        Next J
    End Sub

    ''' <summary>
    ''' Gives a time span as hours:minutes:seconds, with the milliseconds after a point when
    ''' showMilliseconds is True. 1 minute 5.25 seconds gives "00:01:05" or "00:01:05.250".
    ''' </summary>
    Public Function FormatDuration(ByVal duration As TimeSpan, ByVal showMilliseconds As Boolean) As String
        ' TotalHours is used instead of Hours so whole days fold into the hour count: 1 day, 2
        ' hours and 3 minutes gives "26:03:00".
        FormatDuration = Format(Int(duration.TotalHours), "00") & ":" & Format(duration.Minutes, "00") & ":" & Format(duration.Seconds, "00")
        If showMilliseconds Then FormatDuration = FormatDuration & "." & Format(duration.Milliseconds, "000")
    End Function

    ''' <summary>
    ''' Removes the access log after it has been copied, so it starts again empty when it is
    ''' reopened.
    ''' </summary>
    Public Sub ResetLog()
        ' The existence check is needed because Kill raises an error when no file matches.
        If ReportBuilder.FileOrDirectoryExists(LogFilePath) Then Kill(LogFilePath)
    End Sub

    ''' <summary>
    ''' Has the same effect as ResetLog, with no further step.
    ''' </summary>
    Public Sub RotateLog()
        ResetLog()
    End Sub

    ''' <summary>
    ''' Back to the menu, from the home screen or (after its Close) from a company's work panel: the
    ''' last folder, or the first scanned folder when none is open, becomes the selected folder.
    ''' </summary>
    Public Sub ReturnToMenu()
        ReportBuilder.Strict = 1
        ReportBuilder.Scheme = StringTable.GetString(1771157603)
        ReportBuilder.Remark = ReportBuilder.BasePath
        ' The fallback applies only when BasePath is blank and at least one folder was listed. The
        ' separator is appended so Remark has the same form as BasePath.
        If Len(Trim(ReportBuilder.Remark)) = 0 AndAlso Len(Trim(ReportBuilder.GetBuffer()(0))) <> 0 Then
            ReportBuilder.Remark = ReportBuilder.GetBuffer()(0) & StringTable.GetString(1771165662)
        End If
        ReportBuilder.CurrentFolder = ReportBuilder.Remark
        MainForm.GetInstance().Show()
    End Sub

    ''' <summary>
    ''' Ends the program. ShutdownFlag = 1 keeps MainForm7 from disposing itself again while the
    ''' host closes; closing the host saves the settings and closes the access log.
    ''' </summary>
    Public Sub Shutdown()
        ShutdownFlag = 1
        AppHost.GetInstance().Close()
    End Sub

    ''' <summary>
    ''' Checks the registration key typed in TrialForm (cjj). Only the licence server can tell a
    ''' valid key and none answers here, so every key is refused: cjk is set back to the "no" token.
    ''' </summary>
    Public Sub aaf()
        ReportBuilder.cjk = StringTable.drh(1771162482)
    End Sub
End Module
