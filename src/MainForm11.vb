' An MDI child form shows a report in the spreadsheet view named Workbook, lays out its heading
' rows and column styles, and prints or saves it. GetInstance keeps a single shared form. The
' constructor registers itself as that form while GetInstance is creating it, so code that runs
' during construction sees the same object. BuildReport formats the shared form's view using
' settings held in the shared ReportBuilder and ConfigFileLoader members. The print and save
' handlers set up pages before they print or call SaveAs. Closing resets ReportBuilder, reloads
' the data file, clears both singletons and shows MainForm4.
Imports SpreadsheetGear
Imports SpreadsheetGear.Drawing.Printing

Partial Public NotInheritable Class MainForm11
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The one shared form. GetInstance replaces it once it is Nothing or disposed, and the close
    ''' handler sets it to Nothing.
    ''' </summary>
    Private Shared instance As MainForm11
    ''' <summary>
    ''' True only while GetInstance runs New, so the constructor knows it should store itself in
    ''' instance.
    ''' </summary>
    Private Shared creatingInstance As Boolean

    ''' <summary>
    ''' Builds a new form only when none is stored or the stored one is disposed; otherwise every
    ''' call returns the same object. Because the constructor stores Me before running its own
    ''' handlers, GetInstance calls made during construction return that form and do not start a
    ''' second New.
    ''' </summary>
    Public Shared Function GetInstance() As MainForm11
        If (instance Is Nothing OrElse instance.IsDisposed) Then
            creatingInstance = True
            instance = New MainForm11
            creatingInstance = False
        End If

        Return instance
    End Function

    ''' <summary>
    ''' Passing Nothing makes the next GetInstance build a fresh form.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal value As MainForm11)
        instance = value
    End Sub

    ''' <summary>
    ''' Puts the home file name and tally back into ReportBuilder and sets the status before
    ''' LoadDataFile runs, then closes this form and clears both this singleton and MainForm's
    ''' before showing MainForm4.
    ''' </summary>
    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        ReportBuilder.CurrentFileName = ReportBuilder.HomeFileName
        ReportBuilder.Tally = ReportBuilder.HomeTally
        ReportBuilder.CurrentStatus = "Welcome"
        ConfigFileLoader.LoadDataFile()
        GetInstance().Close()
        ' The form is cleared after Close, so a later GetInstance always builds a new form, even
        ' if Close left this one undisposed.
        SetInstance(Nothing)
        MainForm.SetInstance(Nothing)
        MainForm4.GetInstance().Show()
    End Sub

    ''' <summary>
    ''' Gets the form passed to ReportFormName on every resize, through RecordLayout.
    ''' </summary>
    Dim layoutRecorder As New ControlLayoutRecorder
    Dim disposedValue As Boolean = False


    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        Me.InitializeComponent()

        ' Makes the form open inside the AppHost window.
        Me.MdiParent = AppHost.GetInstance()
        ' Registers Me only when no form is stored yet. Inside GetInstance the flag decides.
        ' Otherwise the form registers itself only if its class declares the assembly's entry
        ' point. Any exception from that reflection check is swallowed, and instance stays
        ' Nothing.
        If (MainForm11.instance Is Nothing) Then
            If (MainForm11.creatingInstance) Then
                MainForm11.instance = Me
            Else
                Try
                    If (System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType) Then
                        MainForm11.instance = Me
                    End If
                Catch ex As Exception
                End Try
            End If
        End If

        ' At run time the constructor calls the preview and resize handlers directly with Nothing
        ' arguments. Form_Resize only moves focus to the view.
        If (Not Me.DesignMode) Then
            PrintPreview(Nothing, Nothing)
            Form_Resize(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Every call through GetInstance() formats the shared form's view. The unqualified Workbook
    ''' calls in the subtotal block act on this form's own view, and the two are the same object
    ''' whenever this form is the registered instance.
    ''' </summary>
    Public Sub BuildReport()
        ' ColumnLimit starts at 15 and is raised by one further down, so the heading centring
        ' covers columns 3 through 16.
        GetInstance().Workbook.ColumnLimit = 15
        GetInstance().Workbook.HeadingsVisible = False
        GetInstance().Workbook.ShowHeadings = False
        GetInstance().Workbook.FormulaBarVisible = True
        GetInstance().Workbook.LeftMargin = 0.3
        GetInstance().Workbook.RightMargin = 0.3
        GetInstance().Workbook.TopMargin = 0.5
        GetInstance().Workbook.PrintScale(0.5)
        GetInstance().Workbook.UnsupportedFlagSetting2(True)
        GetInstance().Workbook.PrintGridlines = True
        GetInstance().Workbook.CenterHeader = String.Empty
        ' One column and seven rows are frozen: rows 1 to 7 are the heading rows filled in below.
        GetInstance().Workbook.FrozenColumns = 1
        GetInstance().Workbook.FrozenRows = 7
        GetInstance().Workbook.SetColumnWidthPixels(1, 1, 5800, False)
        GetInstance().Workbook.SetPrintReady(False)
        GetInstance().Workbook.ActiveWorksheet.PageSetup.PrintTitleRows = ""
        ' From here on, a failing statement sets ErrorFlag2 to 1 and execution resumes at the next
        ' statement, so one bad call does not stop the layout. Errors in the statements above this
        ' handler still reach the caller.
        On Error GoTo L0
        Dim col As Integer
        col = 1
        GetInstance().Workbook.SetFormattedCell(1, col, "")
        GetInstance().Workbook.SetFormattedCell(2, col, "")
        If ConfigFileLoader.StatusText = "" Then
            GetInstance().Workbook.SetFormattedCell(2, col, "")
        End If
        GetInstance().Workbook.SetFormattedCell(3, col, "")
        ' Row 2, column 7 gets the text of DateAdd applied to Now and ReportBuilder.DayOffset,
        ' converted with Convert.ToString.
        GetInstance().Workbook.SetFormattedCell(2, 7, Convert.ToString(DateAdd("", ReportBuilder.DayOffset, Now)))
        ' Cell (4,4) is written only for report kinds 1 and 2. Kind 2 on sheet index 1 also sets
        ' ErrorMessage and shows it in a message box.
        If ReportBuilder.ReportKind = 1 Then
            GetInstance().Workbook.SetFormattedCell(4, 4, "")
        ElseIf ReportBuilder.ReportKind = 2 Then
            GetInstance().Workbook.SetFormattedCell(4, 4, "")
            If GetInstance().Workbook.ActiveSheetIndex = 1 Then
                ConfigFileLoader.ErrorMessage = ""
                MessageBox.Show(ConfigFileLoader.ErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.None)
            End If
        End If
        ' Rows 1 to 7 are selected, with -1 passed as both column arguments, and then made bold.
        ' Column 2 gets 8500 on sheet index 1 and 10000 otherwise.
        GetInstance().Workbook.SelectRange(1, -1, 7, -1)
        GetInstance().Workbook.SetFontBold(True)
        GetInstance().Workbook.GetCellText(1, 800)
        If GetInstance().Workbook.ActiveSheetIndex = 1 Then
            GetInstance().Workbook.GetCellText(2, 8500)
        Else
            GetInstance().Workbook.GetCellText(2, 10000)
        End If
        ' The sheet index goes through Val and CInt before each call. Columns 3 to 14 each get
        ' their own last argument. The three subtotal columns and TotalColumn follow, so with
        ' SubtotalColumn 15 the calls reach columns 15, 16 and 17.
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), 3, String.Empty, "", 3400)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), 4, String.Empty, "", 2200)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), 5, String.Empty, "", 2200)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), 6, String.Empty, "", 2200)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), 7, String.Empty, "", 2200)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), 8, String.Empty, "", 3400)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), 9, String.Empty, "", 3300)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), 10, String.Empty, "", 3300)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), 11, String.Empty, "", 2800)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), 12, String.Empty, "", 3400)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), 13, String.Empty, "", 2000)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), 14, String.Empty, "", 2000)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), ReportBuilder.SubtotalColumn, String.Empty, "", 2800)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), ReportBuilder.SubtotalColumn + 1, String.Empty, "", 2800)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), ReportBuilder.SubtotalColumn + 2, String.Empty, "", 2700)
        ConfigFileLoader.ApplySheetStyle(GetInstance().Workbook, CInt(Val(GetInstance().Workbook.ActiveSheetIndex)), ReportBuilder.TotalColumn, String.Empty, "", 2200)
        ' Rows 5 to 7 of columns 1 to 14 are written before ColumnLimit is raised, so the centring
        ' below includes them.
        GetInstance().Workbook.SetFormattedCell(6, 1, "")
        GetInstance().Workbook.SetFormattedCell(7, 1, "")
        GetInstance().Workbook.SetFormattedCell(7, 2, "")
        GetInstance().Workbook.SetFormattedCell(6, 3, "")
        GetInstance().Workbook.SetFormattedCell(7, 3, "")
        GetInstance().Workbook.SetFormattedCell(5, 4, "")
        GetInstance().Workbook.SetFormattedCell(6, 4, "")
        GetInstance().Workbook.SetFormattedCell(7, 4, "")
        GetInstance().Workbook.SetFormattedCell(5, 5, "")
        GetInstance().Workbook.SetFormattedCell(6, 5, "")
        GetInstance().Workbook.SetFormattedCell(7, 5, "")
        GetInstance().Workbook.SetFormattedCell(5, 6, "")
        GetInstance().Workbook.SetFormattedCell(6, 6, "")
        GetInstance().Workbook.SetFormattedCell(7, 6, "")
        GetInstance().Workbook.SetFormattedCell(5, 7, "")
        GetInstance().Workbook.SetFormattedCell(6, 7, "")
        GetInstance().Workbook.SetFormattedCell(7, 7, "")
        GetInstance().Workbook.SetFormattedCell(6, 8, "")
        GetInstance().Workbook.SetFormattedCell(7, 8, "")
        GetInstance().Workbook.SetFormattedCell(5, 9, "")
        GetInstance().Workbook.SetFormattedCell(6, 9, "")
        GetInstance().Workbook.SetFormattedCell(7, 9, "")
        GetInstance().Workbook.SetFormattedCell(5, 10, "")
        GetInstance().Workbook.SetFormattedCell(6, 10, "")
        GetInstance().Workbook.SetFormattedCell(7, 10, "")
        GetInstance().Workbook.SetFormattedCell(6, 11, "")
        GetInstance().Workbook.SetFormattedCell(7, 11, "")
        GetInstance().Workbook.SetFormattedCell(7, 12, "")
        GetInstance().Workbook.SetFormattedCell(5, 13, "")
        GetInstance().Workbook.SetFormattedCell(6, 13, "")
        GetInstance().Workbook.SetFormattedCell(7, 13, "")
        GetInstance().Workbook.SetFormattedCell(5, 14, "")
        GetInstance().Workbook.SetFormattedCell(6, 14, "")
        GetInstance().Workbook.SetFormattedCell(7, 14, "")
        ' This uses the same StatusText test as the row-2 cell. It writes rows 5 to 7 for the
        ' three subtotal columns, then sets them bold, size 12, centred and bottom-aligned.
        ' Category 2 adds the same for TotalColumn.
        If ConfigFileLoader.StatusText = "" Then
            GetInstance().Workbook.SetFormattedCell(6, ReportBuilder.SubtotalColumn, "")
            GetInstance().Workbook.SetFormattedCell(7, ReportBuilder.SubtotalColumn, "")
            Workbook.SetFormattedCell(6, ReportBuilder.SubtotalColumn + 1, "")
            Workbook.SetFormattedCell(7, ReportBuilder.SubtotalColumn + 1, "")
            Workbook.SetFormattedCell(5, ReportBuilder.SubtotalColumn + 2, "")
            Workbook.SetFormattedCell(6, ReportBuilder.SubtotalColumn + 2, "")
            Workbook.SetFormattedCell(7, ReportBuilder.SubtotalColumn + 2, "")
            Workbook.SelectRange(5, ReportBuilder.SubtotalColumn, 7, ReportBuilder.SubtotalColumn + 2)
            Workbook.SetFontBold(True)
            Workbook.SetFontSize(12)
            Workbook.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0)
            If ReportBuilder.Category = 2 Then
                GetInstance().Workbook.SetFormattedCell(5, ReportBuilder.TotalColumn, "")
                GetInstance().Workbook.SetFormattedCell(6, ReportBuilder.TotalColumn, "")
                GetInstance().Workbook.SetFormattedCell(7, ReportBuilder.TotalColumn, "")
                GetInstance().Workbook.SelectRange(5, ReportBuilder.TotalColumn, 7, ReportBuilder.TotalColumn)
                Workbook.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0)
                GetInstance().Workbook.SetFontBold(True)
                Workbook.SetFontSize(12)
            End If
        End If
        ' Example: 15 + 1 = 16, so rows 5 to 7 of columns 3 to 16 are centred.
        GetInstance().Workbook.ColumnLimit = GetInstance().Workbook.ColumnLimit + 1
        GetInstance().Workbook.SelectRange(5, 3, 7, GetInstance().Workbook.ColumnLimit)
        GetInstance().Workbook.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0)
        ' Shading is applied only when PlainMode is 0. The fill and pattern colours are kept as
        ' OLE colour integers in ConfigFileLoader and turned back into Colors with FromOle on each
        ' call. The same three values shade every range below.
        If ReportBuilder.PlainMode = 0 Then
            GetInstance().Workbook.SelectRange(5, -1, 7, -1)
            ConfigFileLoader.FillColor = 16777088
            ConfigFileLoader.PatternColor = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.FromArgb(255, 255, 255))
            ConfigFileLoader.FillPattern = 2
            GetInstance().Workbook.SetInteriorColor(ConfigFileLoader.FillPattern, System.Drawing.ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.PatternColor)), System.Drawing.ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.FillColor)))
            ' A PeriodCount of 4 shades PeriodColumn through PeriodColumn+3; any other positive
            ' count shades three columns. Example: PeriodColumn 8 gives columns 8 to 11 for a
            ' count of 4 and columns 8 to 10 for a count of 3.
            If ReportBuilder.Basis = 2 And ReportBuilder.PeriodCount > 0 Then
                If ReportBuilder.PeriodCount = 4 Then
                    GetInstance().Workbook.SelectRange(5, ReportBuilder.PeriodColumn, 7, ReportBuilder.PeriodColumn + 3)
                Else
                    GetInstance().Workbook.SelectRange(5, ReportBuilder.PeriodColumn, 7, ReportBuilder.PeriodColumn + 2)
                End If
                GetInstance().Workbook.SetInteriorColor(ConfigFileLoader.FillPattern, System.Drawing.ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.PatternColor)), System.Drawing.ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.FillColor)))
            End If
            ' Category greater than zero shades the subtotal trio; Category 2 also shades the
            ' total column.
            If ConfigFileLoader.StatusText = "" And ReportBuilder.Category > 0 Then
                GetInstance().Workbook.SelectRange(5, ReportBuilder.SubtotalColumn, 7, ReportBuilder.SubtotalColumn + 2)
                GetInstance().Workbook.SetInteriorColor(ConfigFileLoader.FillPattern, System.Drawing.ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.PatternColor)), System.Drawing.ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.FillColor)))
                If ReportBuilder.Category = 2 Then
                    GetInstance().Workbook.SelectRange(5, ReportBuilder.TotalColumn, 7, ReportBuilder.TotalColumn)
                    GetInstance().Workbook.SetInteriorColor(ConfigFileLoader.FillPattern, System.Drawing.ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.PatternColor)), System.Drawing.ColorTranslator.FromOle(Convert.ToInt32(ConfigFileLoader.FillColor)))
                End If
            End If
        End If
        ' PlainMode 1 shows headings instead of shading. Any value other than 0 or 1 gets neither.
        If ReportBuilder.PlainMode = 1 Then
            GetInstance().Workbook.HeadingsVisible = True
            GetInstance().Workbook.ShowHeadings = True
            GetInstance().Workbook.PrintRepeatRows(300)
        End If
        ' Exit Sub keeps the normal path from running into the error handler.
        Exit Sub
L0:
        ConfigFileLoader.ErrorFlag2 = 1
        Resume Next
    End Sub

    ''' <summary>
    ''' DataFolder is set to the start of DataPath, up to the position that InStrRev returns when it
    ''' searches back from the next-to-last character. This happens only when DataPath is not empty.
    ''' </summary>
    Private Sub ReportButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportButton.Click
        On Error GoTo L0
        If Len(ReportBuilder.DataPath) <> 0 Then
            ReportBuilder.DataFolder = Mid(ReportBuilder.DataPath, 1, InStrRev(ReportBuilder.DataPath, "", Len(ReportBuilder.DataPath) - 1) - 0)
        End If
        Dim lastColumn As String
        Dim pageCount As Integer
        Dim rowsPerPage As Integer = 0
        pageCount = 0
        lastColumn = String.Empty
        Dim sheets As IWorksheets = Workbook.ActiveWorkbook.Worksheets
        Dim windowInfo As IWorksheetWindowInfo = Workbook.ActiveWorksheetWindowInfo
        ' RowLimit comes from the used range's row count. Example with 70 rows per page: 150 rows
        ' gives 150 \ 70 + 1 = 3 pages, 140 rows also gives 3, and 70 or fewer gives 1.
        Workbook.RowLimit(Workbook.ActiveWorksheet.UsedRange.RowCount)
        rowsPerPage = 70
        If Workbook.RowLimit <= rowsPerPage Then
            pageCount = 1
        Else
            pageCount = Workbook.RowLimit \ rowsPerPage + 1
        End If
        Workbook.SetFitToPages(400, True, pageCount, 1)
        Workbook.TopMargin = 0.8
        Workbook.LeftMargin = 0.3
        Workbook.RightMargin = 0.3
        ' The row-to-column ratio picks the orientation and scale. Example: 60 rows by 20 columns
        ' gives 3, which is landscape at 0.8 and 0.5; 200 by 10 gives 20, which is portrait at 0.5
        ' and 0.3.
        If CSng(Workbook.ActiveWorksheet.UsedRange.RowCount / Workbook.ActiveWorksheet.UsedRange.ColumnCount) < 4.0F Then
            Workbook.LandscapeOrientation = True
            Workbook.PrintScale(0.8)
            Workbook.UnsupportedFactor(0.5)
        Else
            Workbook.LandscapeOrientation = False
            Workbook.PrintScale(0.5)
            Workbook.UnsupportedFactor(0.3)
        End If
        If pageCount > 1 Then
            Workbook.CenterFooter = ""
        Else
            Workbook.CenterFooter = String.Empty
        End If
        Workbook.UnsupportedPrintTitles("")
        ' The used column count chooses lastColumn, and separate cases cover 9 to 20. Str puts a
        ' leading space before a positive number and Trim removes it, so 150 rows adds "150".
        Workbook.ColumnLimit = Workbook.ActiveWorksheet.UsedRange.ColumnCount
        Dim pageSetup As IPageSetup
        Select Case Workbook.ColumnLimit
            Case 9
                lastColumn = ""
            Case 10
                lastColumn = ""
            Case 11
                lastColumn = ""
            Case 12
                lastColumn = ""
            Case 13
                lastColumn = ""
            Case 14
                lastColumn = ""
            Case 15
                lastColumn = ""
            Case 16
                lastColumn = ""
            Case 17
                lastColumn = ""
            Case 18
                lastColumn = ""
            Case 19
                lastColumn = ""
            Case 20
                lastColumn = ""
            Case Else
                lastColumn = ""
        End Select
        Workbook.PrintArea("" & lastColumn & Trim(Str(Workbook.RowLimit)))
        pageSetup = Workbook.ActiveWorksheet.PageSetup
        ' Any nonzero ExtendedFlag selects Legal paper; zero selects Letter.
        If ReportBuilder.ExtendedFlag <> 0 Then
            pageSetup.PaperSize = PaperSize.Legal
        Else
            pageSetup.PaperSize = PaperSize.Letter
        End If
        Workbook.SheetTitle(ReportBuilder.CompanyName & "")
        ' Printing runs only after all page settings above are applied, and focus goes back to the
        ' view afterwards.
        Me.PrintActiveSheet(Workbook)
        Workbook.Focus()
        Exit Sub
' An error anywhere above jumps here. The rest of the setup and the print are skipped, no message
' is shown, and the two values are only read into locals.
L0:
        Dim errorNumber As Integer = ConfigFileLoader.LastError
        Dim ignoreErrors As Boolean = ConfigFileLoader.IgnoreErrors
    End Sub

    ''' <summary>
    ''' Cut, copy and paste pass straight to the view's current selection.
    ''' </summary>
    Private Sub CopyMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click
        Workbook.CopySelection()
    End Sub

    Private Sub CutMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutMenuItem.Click
        Workbook.CutSelection()
    End Sub

    ''' <summary>
    ''' This and Form_Resize both handle Resize, so each resize records the layout and moves focus
    ''' to the view.
    ''' </summary>
    Private Sub RecordLayout(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        layoutRecorder.ReportFormName(Me)
    End Sub

    Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Workbook.Focus()
    End Sub

    Private Sub PasteMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteMenuItem.Click
        Workbook.PasteSelection()
    End Sub

    ''' <summary>
    ''' The current directory is saved first and restored at L0, because the save dialog may change
    ''' the process working directory.
    ''' </summary>
    Private Sub SaveMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveMenu.Click
        Dim sheetIndex As Integer
        Dim currentDir As String = String.Empty
        On Error GoTo L1
        currentDir = CurDir()
        Dim sheets As IWorksheets = Workbook.ActiveWorkbook.Worksheets
        Dim windowInfo As IWorksheetWindowInfo = Workbook.ActiveWorksheetWindowInfo
        ' PageNumber holds the sheet count. The loop reaches sheets with a zero-based index,
        ' sheetIndex - 1, and afterwards reselects the original sheet by its stored Index.
        Workbook.PageNumber = sheets.Count
        Dim rowCount As Integer
        Dim activeIndex As Integer = Workbook.ActiveWorksheet.Index
        rowCount = 0
        ' The ratio is taken once from the sheet that is active before the loop, so every sheet
        ' gets the same orientation.
        Dim ratio As Single = CSng(Workbook.ActiveWorksheet.UsedRange.RowCount / Workbook.ActiveWorksheet.UsedRange.ColumnCount)
        sheetIndex = 0
        For sheetIndex = 1 To Workbook.PageNumber
            Workbook.ActiveWorksheet = sheets(sheetIndex - 1)
            Workbook.HeadingsVisible = True
            Workbook.ShowHeadings = True
            Workbook.ActiveWorksheet.Cells("").Columns.Hidden = False
            Workbook.ActiveWorksheet.Cells("").Rows.Hidden = False
            rowCount = Workbook.ActiveWorksheet.UsedRange.RowCount
            If ratio < 4.0F Then
                Workbook.LandscapeOrientation = True
            Else
                Workbook.LandscapeOrientation = False
            End If
            Workbook.ActiveWorksheet.PageSetup.PrintTitleRows = ""
            ' CInt rounds half to even, so 175 rows gives 2.5, which becomes 2 pages, and 35 rows
            ' gives 0.5, which becomes 0.
            Workbook.SetFitToPages(400, True, CInt(rowCount / 70), 1)
            Workbook.LeftMargin = 0.3
            Workbook.RightMargin = 0.3
            Workbook.TopMargin = 0.5
            Workbook.PrintScale(0.5)
        Next
        Workbook.ActiveWorksheet = sheets(activeIndex)
        ' Unlike the report button, this sets DataFolder without first checking DataPath's length.
        ReportBuilder.DataFolder = Mid(ReportBuilder.DataPath, 1, InStrRev(ReportBuilder.DataPath, "", Len(ReportBuilder.DataPath) - 1) - 0)
        SaveDialog.Title = ""
        ' A remembered ExportFolder wins; otherwise the dialog opens in DataFolder.
        If Len(ReportBuilder.ExportFolder) <> 0 Then
            SaveDialog.InitialDirectory = ReportBuilder.ExportFolder
        Else
            SaveDialog.InitialDirectory = ReportBuilder.DataFolder
        End If
        SaveDialog.FileName = ""
        SaveDialog.Filter = ""
        If SaveDialog.ShowDialog() = DialogResult.OK Then
            ' After an Open XML save, ExportFolder keeps the chosen path up to the position
            ' InStrRev returns. It is cleared when FileOrDirectoryExists rejects it, so the next
            ' save falls back to DataFolder.
            Workbook.ActiveWorkbook.SaveAs(SaveDialog.FileName, FileFormat.OpenXMLWorkbook)
            ReportBuilder.ExportFolder = Strings.Left(SaveDialog.FileName, InStrRev(SaveDialog.FileName, ""))
            If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.ExportFolder) Then
                ReportBuilder.ExportFolder = String.Empty
            End If
        End If
' This is reached after a save or a cancel, and from L1 when the condition there holds. ChDrive
' uses the first letter of the saved path.
L0:
        ChDrive(currentDir)
        ChDir(currentDir)
        Exit Sub
L1:
        ' Shows the error text. L0 runs only when LastError equals IgnoreErrors; otherwise the sub
        ' ends without restoring the directory.
        MessageBox.Show(Me, Err.Description, "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        If ConfigFileLoader.LastError = ConfigFileLoader.IgnoreErrors Then
            GoTo L0
        End If
    End Sub

    ''' <summary>
    ''' Convert.ToInt32 rounds the spinner's Decimal value half to even before it is used as the
    ''' zoom.
    ''' </summary>
    Private Sub UpdateZoom(ByVal sender As Object, ByVal e As System.EventArgs)
        Workbook.ActiveWorksheetWindowInfo.Zoom = Convert.ToInt32(ZoomUpDown.Value)
    End Sub

    ''' <summary>
    ''' The view's lock is held while the document is built and printed, and Finally releases it
    ''' even on error or cancel. Using disposes the document. In a 64-bit process UseEXDialog is set
    ''' so the dialog can appear. Exceptions, including from CreateSheetDocument, are shown in a
    ''' message box.
    ''' </summary>
    Private Sub PrintActiveSheet(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)
        view.GetLock()
        Try
            Dim document As WorkbookPrintDocument = Me.CreateSheetDocument(view.ActiveWorkbook)
            Using document
                Dim dialog As New PrintDialog()
                dialog.Document = document
                If IntPtr.Size > 4 Then
                    dialog.UseEXDialog = True
                End If
                If Workbook.ActiveWorksheet.Name = "" Then
                    document.DocumentName = ReportBuilder.CompanyName & ""
                Else
                    document.DocumentName = ReportBuilder.CompanyName & ""
                End If
                If dialog.ShowDialog(Me) = DialogResult.OK Then
                    document.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as PrintActiveSheet, but the document covers the whole workbook through
    ''' CreateWorkbookDocument.
    ''' </summary>
    Public Sub PrintWorkbook(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)
        view.GetLock()
        Try
            Dim document As WorkbookPrintDocument = CreateWorkbookDocument(view.ActiveWorkbook)
            Using document
                Dim dialog As New PrintDialog()
                dialog.Document = document
                If IntPtr.Size > 4 Then
                    dialog.UseEXDialog = True
                End If
                If Workbook.ActiveWorksheet.Name = "" Then
                    document.DocumentName = ReportBuilder.CompanyName & ""
                Else
                    document.DocumentName = ReportBuilder.CompanyName & ""
                End If
                If dialog.ShowDialog(Me) = DialogResult.OK Then
                    document.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' CType throws InvalidCastException when the active sheet is not a worksheet, and the calling
    ''' print routine's Catch reports it.
    ''' </summary>
    Private Function CreateSheetDocument(ByVal book As IWorkbook) As WorkbookPrintDocument
        Dim printables As New List(Of IPrintable)()
        Dim sheet As IWorksheet = CType(book.ActiveSheet, IWorksheet)
        printables.Add(sheet)
        Return New WorkbookPrintDocument(printables)
    End Function

    ''' <summary>
    ''' The whole workbook is added as one printable, so every sheet goes into a single print job.
    ''' </summary>
    Private Function CreateWorkbookDocument(ByVal book As IWorkbook) As WorkbookPrintDocument
        Dim printables As New List(Of IPrintable)()
        Dim target As IWorkbook = book
        printables.Add(target)
        Return New WorkbookPrintDocument(printables)
    End Function

    Private Sub ZoomUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoomUpDown.ValueChanged
        Workbook.ActiveWorksheetWindowInfo.Zoom = Convert.ToInt32(ZoomUpDown.Value)
    End Sub

    ''' <summary>
    ''' Runs the report button's page-setup and print path on the form that GetInstance returns.
    ''' </summary>
    Private Sub ExportMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportMenuItem.Click
        GetInstance().ReportButton_Click(Nothing, New EventArgs())
    End Sub

    Private Sub SaveMenu_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveMenu.DropDownClosed
    End Sub

End Class
