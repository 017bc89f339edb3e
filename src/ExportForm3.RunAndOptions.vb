' Runs the export chosen on this form and reacts to its option controls. RunButtonClick reads the
' output folder and the check boxes. For each checked option it opens a report form through
' MainForm4, then either saves that form's workbook or prints it and closes the form, passing
' ReportBuilder.IsEnabled and ReportBuilder.ExtraNote. It then stores the check box states in
' ReportBuilder's option flags, calls WriteReport, restores the shared run state and closes this
' form. State moves between forms through shared fields on ReportBuilder and ConfigFileLoader and
' through each form's GetInstance and SetInstance pair. The small handlers color GetBrowse
' orange-red on changes, fill caption texts, and keep IsEnabled and ExtraNote in step with their
' controls.
Imports System.IO
Imports SpreadsheetGear
Imports SpreadsheetGear.Shapes
Imports SpreadsheetGear.Windows.Forms

Partial Public NotInheritable Class ExportForm3
    Inherits Form

    ''' <summary>
    ''' Runs one export pass as a fixed sequence of option blocks, in this order: workbook, grid or
    ''' headers, detail report, wrap cells, italic, underline, the three ExportForm2 sheets, file
    ''' copy, bold headers, freeze panes. Each block is gated on its check box. Inside a block,
    ''' GetNotify picks which MainForm4 method opens the form, and GetVerbose picks saving over
    ''' printing. Later blocks can depend on shared fields set by earlier ones, so reordering them
    ''' changes what each form sees.
    ''' </summary>
    Private Sub RunButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' savedReportKind holds ReportKind from before the run, so that both the normal exit and
        ' ErrorHandler can put it back.
        Dim savedReportKind As Integer
        ' workbookOpened makes ExportForm2 open its workbook only once across the three sheet
        ' blocks below. For example, with MergeCells and LockCells both checked, only the
        ' MergeCells block calls OpenWorkbook.
        Dim workbookOpened As Integer
        ' copyPending is set to 1 by any of the three sheet blocks when GetVerbose is checked; it
        ' then triggers the file copy step after them.
        Dim copyPending As Short

        ReportBuilder.IsEnabled = False
        ' Any runtime error jumps to ErrorHandler. The run continues only when ErrorMode equals
        ' ResumeOnError. Otherwise the error is shown and the closing steps (restoring
        ' ReportKind, clearing IsRunning, closing the form) run there before the sub ends.
        On Error GoTo ErrorHandler
        ' ExtraNote carries the output folder text and is passed, together with IsEnabled, to
        ' every print call below.
        ReportBuilder.ExtraNote = OutputFolderTextBox.Text
        If ReportBuilder.IsEnabled Then
            If Not Directory.Exists(ReportBuilder.ExtraNote) Then
                MessageBox.Show(StringTable.GetString(1771095596) & ReportBuilder.ExtraNote, StringTable.GetString(1771096032), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                ' Leaving here happens before IsRunning, PassNumber and ReportKind are changed, so
                ' nothing needs restoring.
                Exit Sub
            End If
        End If

        ' PassNumber stays 1 for the run, is set to 2 only during the second underline pass, and
        ' is reset to 0 at exit.
        ReportBuilder.PassNumber = 1
        savedReportKind = ReportBuilder.ReportKind
        If ReportKindCheck.CheckState = CheckState.Checked Then
            ReportBuilder.ReportKind = 1
        Else
            ReportBuilder.ReportKind = 0
        End If
        ' IsRunning stays 1 until both the normal exit and ErrorHandler set it back to 0.
        ReportBuilder.IsRunning = 1
        ReportBuilder.PathText = GetPath.Text

        ' PrintWorkbook on this form runs only when both GetVerbose and GetSsl are unchecked.
        If Not GetVerbose.Checked Then
            If Not GetSsl.Checked Then
                PrintWorkbook(Nothing, New EventArgs())
            End If
        End If

        ' This block shows the pattern every later block follows. A MainForm4 method chosen by
        ' GetNotify opens the target form. With GetVerbose checked, the form's save method runs
        ' and its instance is cleared. Otherwise it prints and is closed.
        If WrapTextCheck.CheckState = CheckState.Checked Then
            If GetNotify.CheckState = CheckState.Unchecked Then
                MainForm4.GetInstance().StartSession(Nothing, New EventArgs())
            Else
                MainForm4.GetInstance().OpenCheckout(Nothing, New EventArgs())
            End If
            If GetVerbose.Checked Then
                MainForm5.GetInstance().SaveWorkbook(Nothing, New EventArgs())
                MainForm5.SetInstance(Nothing)
            Else
                ' activeBook, sheets and wsi are read once from MainForm5's host, so the loop
                ' below walks the sheet collection as it was when the workbook was opened.
                Dim activeBook As IWorkbook = MainForm5.GetInstance().WorkbookHost.ActiveWorkbook
                Dim sheets As IWorksheets = activeBook.Worksheets
                Dim wsi As IWorksheetWindowInfo = MainForm5.GetInstance().WorkbookHost.ActiveWorksheetWindowInfo
                ' LastSheetIndex is Count - 1 and the loop reads sheets(sheetNumber - 1) up to
                ' LastSheetIndex + 1, so it tests indices 0 to Count - 1. With 5 sheets it tests
                ' indices 0 to 4. With one sheet the loop runs once.
                MainForm5.GetInstance().WorkbookHost.LastSheetIndex = sheets.Count - 1
                For sheetNumber As Short = 1 To CShort(MainForm5.GetInstance().WorkbookHost.LastSheetIndex + 1)
                    MainForm5.GetInstance().WorkbookHost.ActiveWorksheet = sheets(sheetNumber - 1)
                    ' A sheet matches when its text at (3, 1) equals the current input line,
                    ' InputLines(CurrentIndex). Without a match nothing is printed, and the form
                    ' is still closed below.
                    If MainForm5.GetInstance().WorkbookHost.GetCellText(3, 1) = ReportBuilder.InputLines(ReportBuilder.CurrentIndex) Then
                        MainForm5.GetInstance().WorkbookHost.ActiveSheetNumber = sheetNumber
                        MainForm5.GetInstance().WorkbookHost.SelectSheet(sheetNumber, True)
                        MainForm5.GetInstance().PrintAllSheets(ReportBuilder.IsEnabled, ReportBuilder.ExtraNote)
                        ' When CurrentIndex is 2 or more and a sheet follows the match, that sheet
                        ' is printed too and the search stops. Example: CurrentIndex 3 gives
                        ' 3 - 1 = 2, which is greater than 0.
                        If ReportBuilder.CurrentIndex - 1 > 0 And sheetNumber < sheets.Count Then
                            MainForm5.GetInstance().WorkbookHost.ActiveSheetNumber = sheetNumber + 1
                            MainForm5.GetInstance().WorkbookHost.SelectSheet(sheetNumber + 1, True)
                            MainForm5.GetInstance().PrintAllSheets(ReportBuilder.IsEnabled, ReportBuilder.ExtraNote)
                            Exit For
                        End If
                    End If
                Next
                ' DoEvents lets queued window messages be processed after printing and before the
                ' form is closed. The same call sits between open, print and close in every block
                ' below.
                System.Windows.Forms.Application.DoEvents()
                MainForm5.GetInstance().CloseWindow(Nothing, New EventArgs())
                MainForm5.SetInstance(Nothing)
            End If
        End If

        ' Either check box enables this block. Because of Or, both conditions are evaluated, and
        ' the block runs once even when both boxes are checked.
        If ShowGridCheck.CheckState = CheckState.Checked Or ShowHeadersCheck.CheckState = CheckState.Checked Then
            If GetNotify.CheckState = CheckState.Unchecked Then
                MainForm4.GetInstance().OpenOptions(Nothing, New EventArgs())
            Else
                MainForm4.GetInstance().StartNewRun(Nothing, New EventArgs())
            End If
            If GetVerbose.Checked Then
                MainForm15.GetInstance().SaveAs(Nothing, New EventArgs())
                MainForm15.SetInstance(Nothing)
            Else
                System.Windows.Forms.Application.DoEvents()
                MainForm15.GetInstance().PrintOrExport(ReportBuilder.IsEnabled, ReportBuilder.ExtraNote)
                System.Windows.Forms.Application.DoEvents()
                MainForm15.GetInstance().CloseClick(Nothing, New EventArgs())
            End If
        End If

        If DetailReportCheck.CheckState = CheckState.Checked Then
            ' Writes a header block to the open log file LogFileNumber. The block starts and ends
            ' with the same separator string and records the report name with the time, the
            ' current input line, folders, tally, remark and error code. The bold headers block
            ' below writes the same lines with a different title string.
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771096014) & ReportBuilder.ReportName & StringTable.GetString(1771166221) & CStr(Now))
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095912) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex))
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095926) & ConfigFileLoader.DefaultFolder)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164772) & ConfigFileLoader.ReferenceFile)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164750) & CurDir())
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771165059) & ReportBuilder.BasePath)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771120905) & ReportBuilder.Tally)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771120913) & ReportBuilder.Remark)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095888) & CStr(ReportBuilder.ErrorCode))
            ' CheckState converts to 0 for Unchecked, 1 for Checked and 2 for Indeterminate, so
            ' this line logs the GetNotify state as one of those digits.
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771094181) & Convert.ToString(CInt(GetNotify.CheckState)))
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))
            If GetNotify.CheckState = CheckState.Unchecked Then
                MainForm4.GetInstance().StartTimedRun(Nothing, New EventArgs())
            Else
                MainForm4.GetInstance().WriteStatusLog(Nothing, New EventArgs())
            End If
            System.Windows.Forms.Application.DoEvents()
            If GetVerbose.Checked Then
                MainForm14.GetInstance().ExportWorkbook(Nothing, New EventArgs())
                MainForm14.SetInstance(Nothing)
            Else
                MainForm14.GetInstance().PrintWorkbook(ReportBuilder.IsEnabled, ReportBuilder.ExtraNote)
                System.Windows.Forms.Application.DoEvents()
                MainForm14.GetInstance().ShutdownMainForm(Nothing, New EventArgs())
            End If
        End If

        If WrapCellsCheck.CheckState = CheckState.Checked Then
            If GetNotify.CheckState = CheckState.Unchecked Then
                MainForm4.GetInstance().OpenSelectedFolder(Nothing, New EventArgs())
            Else
                MainForm4.GetInstance().OpenAfterClosingSplash(Nothing, New EventArgs())
            End If
            System.Windows.Forms.Application.DoEvents()
            If GetVerbose.Checked Then
                WorkbookForm4.GetInstance().SaveWorkbook(Nothing, New EventArgs())
                WorkbookForm4.SetInstance(Nothing)
            Else
                WorkbookForm4.GetInstance().PrintOrExport(ReportBuilder.IsEnabled, ReportBuilder.ExtraNote)
                System.Windows.Forms.Application.DoEvents()
                WorkbookForm4.GetInstance().OnCloseClick(Nothing, New EventArgs())
            End If
        End If

        If ItalicCheck.CheckState = CheckState.Checked Then
            If GetNotify.CheckState = CheckState.Unchecked Then
                MainForm4.GetInstance().OpenLoader(Nothing, New EventArgs())
            Else
                MainForm4.GetInstance().RunSetup(Nothing, New EventArgs())
            End If
            System.Windows.Forms.Application.DoEvents()
            If GetVerbose.Checked Then
                WorkbookForm.GetInstance().SaveWorkbook(Nothing, New EventArgs())
                WorkbookForm.SetInstance(Nothing)
            Else
                WorkbookForm.GetInstance().ExportWorkbookAs(ReportBuilder.IsEnabled, ReportBuilder.ExtraNote)
                System.Windows.Forms.Application.DoEvents()
                WorkbookForm.GetInstance().CloseForm(Nothing, New EventArgs())
            End If
        End If

        ' Unlike the other blocks, this one does not branch on GetNotify. In print mode,
        ' MainForm4.OpenHelp opens the report before GenerateReport builds it.
        If UnderlineCheck.CheckState = CheckState.Checked Then
            If GetVerbose.Checked Then
                ReportForm2.GetInstance().GenerateReport(Nothing, New EventArgs())
                ReportForm2.GetInstance().OnSaveAsClick(Nothing, New EventArgs())
                ReportForm2.SetInstance(Nothing)
            Else
                MainForm4.GetInstance().OpenHelp(Nothing, New EventArgs())
                ReportForm2.GetInstance().GenerateReport(Nothing, New EventArgs())
                System.Windows.Forms.Application.DoEvents()
                ReportForm2.GetInstance().PrintWorkbook(ReportBuilder.IsEnabled, ReportBuilder.ExtraNote)
                System.Windows.Forms.Application.DoEvents()
                ReportForm2.GetInstance().OnCancelClick(Nothing, New EventArgs())
                ' With Basis equal to 1, the report is generated and printed a second time with
                ' PassNumber set to 2. PassNumber is then set back to 1 so the later blocks see
                ' the normal pass.
                If ReportBuilder.Basis = 1 Then
                    ReportBuilder.PassNumber = 2
                    MainForm4.GetInstance().OpenHelp(Nothing, New EventArgs())
                    ReportForm2.GetInstance().GenerateReport(Nothing, New EventArgs())
                    System.Windows.Forms.Application.DoEvents()
                    ReportForm2.GetInstance().PrintWorkbook(ReportBuilder.IsEnabled, ReportBuilder.ExtraNote)
                    System.Windows.Forms.Application.DoEvents()
                    ReportForm2.GetInstance().OnCancelClick(Nothing, New EventArgs())
                    ReportBuilder.PassNumber = 1
                End If
            End If
        End If

        workbookOpened = 0
        copyPending = 0
        If MergeCellsCheck.CheckState = CheckState.Checked Then
            If GetVerbose.Checked Then
                copyPending = 1
            Else
                ' workbookOpened is still 0 here, because this is the first sheet block; the test
                ' keeps the open-once rule uniform across all three blocks.
                If MergeCellsCheck.CheckState = CheckState.Checked And workbookOpened = 0 Then
                    ExportForm2.GetInstance().OpenWorkbook(Nothing, New EventArgs())
                    System.Windows.Forms.Application.DoEvents()
                    workbookOpened = 1
                End If
                ' Sheet 1 of the ExportForm2 workbook is renamed before it is printed, so the
                ' printed sheet carries the name from the string table.
                ExportForm2.GetInstance().Spreadsheet.ActiveSheetNumber = 1
                ExportForm2.GetInstance().Spreadsheet.ActiveWorksheet.Name = StringTable.GetString(1771094155)
                System.Windows.Forms.Application.DoEvents()
                ExportForm2.GetInstance().PrintActiveSheet(ReportBuilder.IsEnabled, ReportBuilder.ExtraNote)
            End If
        End If

        If LockCellsCheck.CheckState = CheckState.Checked Then
            If GetVerbose.Checked Then
                copyPending = 1
            Else
                If LockCellsCheck.CheckState = CheckState.Checked And workbookOpened = 0 Then
                    ExportForm2.GetInstance().OpenWorkbook(Nothing, New EventArgs())
                    System.Windows.Forms.Application.DoEvents()
                    workbookOpened = 1
                End If
                ' ConfigFileLoader.SheetCounter is a shared field used as the loop variable, so
                ' its final value stays visible to other code. The loop stops on the first of
                ' sheets 1 to 9 whose name matches. With no match it ends at 10 and leaves sheet 9
                ' active.
                For ConfigFileLoader.SheetCounter = 1 To 9
                    ExportForm2.GetInstance().Spreadsheet.ActiveSheetNumber = ConfigFileLoader.SheetCounter
                    If ExportForm2.GetInstance().Spreadsheet.ActiveWorksheet.Name = StringTable.GetString(1771094168) Then
                        Exit For
                    End If
                Next
                System.Windows.Forms.Application.DoEvents()
                ' This print runs on whichever sheet the search left active: the matching sheet,
                ' or sheet 9 when no name matched.
                ExportForm2.GetInstance().PrintActiveSheet(ReportBuilder.IsEnabled, ReportBuilder.ExtraNote)
            End If
        End If

        If GetCheckTwo.CheckState = CheckState.Checked Then
            If GetVerbose.Checked Then
                copyPending = 1
            Else
                If GetCheckTwo.CheckState = CheckState.Checked And workbookOpened = 0 Then
                    ExportForm2.GetInstance().OpenWorkbook(Nothing, New EventArgs())
                    System.Windows.Forms.Application.DoEvents()
                    workbookOpened = 1
                End If
                ' Same search as the LockCells block but for another sheet name; the print below
                ' is gated on the search result.
                For ConfigFileLoader.SheetCounter = 1 To 9
                    ExportForm2.GetInstance().Spreadsheet.ActiveSheetNumber = ConfigFileLoader.SheetCounter
                    If ExportForm2.GetInstance().Spreadsheet.ActiveWorksheet.Name = StringTable.GetString(1771094249) Then
                        Exit For
                    End If
                Next
            ' These lines sit inside the Else above, so they run only when GetVerbose is unchecked.
            System.Windows.Forms.Application.DoEvents()
            ' The search loop leaves SheetCounter at the matching sheet, or at 10 when no name
            ' matched. Only a match on sheets 1 to 9 passes this test.
            If ConfigFileLoader.SheetCounter < 10 Then
                ExportForm2.GetInstance().PrintActiveSheet(ReportBuilder.IsEnabled, ReportBuilder.ExtraNote)
            End If
            End If
        End If

        ' Runs once after the three sheet blocks when any of them chose save mode. LoadSettings
        ' runs before SourceFilePath and CopyFolder are read below.
        If copyPending = 1 Then
            ConfigFileLoader.LoadSettings()
            Dim fileName As String = String.Empty
            Dim destinationPath As String = String.Empty
            Dim separatorPosition As Integer = 0
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.SourceFilePath) Then
                ' The file name is the text after the last separator. For a 20-character path with
                ' its last separator at position 12, Right takes the final 8 characters. When the
                ' source is missing or has no separator, fileName stays empty and no copy is made.
                If InStrRev(ReportBuilder.SourceFilePath, StringTable.GetString(1771165662)) <> 0 Then
                    separatorPosition = InStrRev(ReportBuilder.SourceFilePath, StringTable.GetString(1771165662))
                    fileName = Strings.Right(ReportBuilder.SourceFilePath, Len(ReportBuilder.SourceFilePath) - separatorPosition)
                End If
                If InStrRev(fileName, StringTable.GetString(1771114496)) <> 0 Then
                    ' The part of the name from its last marker onward is replaced with another
                    ' suffix. With the marker at position 7, Left keeps the first 6 characters and
                    ' the suffix is appended.
                    fileName = Strings.Left(fileName, InStrRev(fileName, StringTable.GetString(1771114496)) - 1) & StringTable.GetString(1771094246)
                End If
            End If
            ' The copy needs both a copy folder and a file name. A separator is inserted only when
            ' CopyFolder does not already end with one, so the destination never contains two
            ' separators at the join.
            If Len(ReportBuilder.CopyFolder) > 0 And Len(fileName) > 0 Then
                If Strings.Right(ReportBuilder.CopyFolder, 1) = StringTable.GetString(1771165662) Then
                    destinationPath = ReportBuilder.CopyFolder & fileName
                Else
                    destinationPath = ReportBuilder.CopyFolder & StringTable.GetString(1771165662) & fileName
                End If
                FileCopy(ReportBuilder.SourceFilePath, destinationPath)
            End If
        End If

        If BoldHeadersCheck.CheckState = CheckState.Checked Then
            If GetVerbose.Checked Then
                ReportForm.GetInstance().SaveWorkbookClick(Nothing, New EventArgs())
                ReportForm.SetInstance(Nothing)
            Else
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771094258) & ReportBuilder.ReportName & StringTable.GetString(1771166221) & CStr(Now))
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095912) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex))
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095926) & ConfigFileLoader.DefaultFolder)
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164772) & ConfigFileLoader.ReferenceFile)
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164750) & CurDir())
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771165059) & ReportBuilder.BasePath)
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771120905) & ReportBuilder.Tally)
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771120913) & ReportBuilder.Remark)
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095888) & CStr(ReportBuilder.ErrorCode))
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771094181) & Convert.ToString(CInt(GetNotify.CheckState)))
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))
                MainForm4.GetInstance().CheckFileAndShowStatus(Nothing, New EventArgs())
                ReportForm.GetInstance().PrintEachSheet(Nothing, New EventArgs())
                System.Windows.Forms.Application.DoEvents()
                ReportForm.GetInstance().Close()
            End If
        End If

        ' SheetIndex is reset before the freeze panes block. It stays 0 when there is one item or
        ' none, and becomes 1 when more items follow.
        ConfigFileLoader.SheetIndex = 0
        If FreezePanesCheck.CheckState = CheckState.Checked Then
            If GetVerbose.Checked Then
                If ReportBuilder.ItemCount > 1 Then
                    ConfigFileLoader.SheetIndex = 1
                End If
                MainForm13.GetInstance().OnSaveClick(Nothing, New EventArgs())
                If ReportBuilder.ItemCount > 1 Then
                    ' ReportBuilder.ActiveIndex is a shared field used as the loop variable. With
                    ' ItemCount 3, the save runs for SheetIndex 1, then 2 and 3, but only for
                    ' items whose text is not empty. Before each of those saves, RefreshSheet
                    ' runs.
                    For ReportBuilder.ActiveIndex = 2 To ReportBuilder.ItemCount
                        ConfigFileLoader.SheetIndex = CShort(ReportBuilder.ActiveIndex)
                        If Len(ReportBuilder.ItemTexts(ReportBuilder.ActiveIndex)) > 0 Then
                            AppModule.Forms.GetSheetForm().RefreshSheet()
                            MainForm13.GetInstance().OnSaveClick(Nothing, New EventArgs())
                        End If
                    Next
                End If
                MainForm13.SetInstance(Nothing)
            Else
                If ReportBuilder.ItemCount > 1 Then
                    ConfigFileLoader.SheetIndex = 1
                End If
                MainForm4.GetInstance().OpenReports(Nothing, New EventArgs())
                MainForm13.GetInstance().ExportSheets(ReportBuilder.IsEnabled, ReportBuilder.ExtraNote)
                System.Windows.Forms.Application.DoEvents()
                MainForm13.GetInstance().OnExitClick(Nothing, New EventArgs())
            End If
        End If

        ' The path is cleared on this form and in ReportBuilder once every block has run.
        GetPath.Text = String.Empty
        ReportBuilder.PathText = String.Empty

        ' The option flags are filled from .Checked, which is True for both the Checked and the
        ' Indeterminate states. The run blocks above tested CheckState = Checked, so an
        ' indeterminate box is stored as 1 even though its block did not run. The flags are stored
        ' before WriteReport reads the shared state.
        If FreezePanesCheck.Checked Then
            ReportBuilder.Option01 = 1
        Else
            ReportBuilder.Option01 = 0
        End If
        If RightToLeftCheck.Checked Then
            ReportBuilder.Option02 = 1
        Else
            ReportBuilder.Option02 = 0
        End If
        If DetailReportCheck.Checked Then
            ReportBuilder.Option03 = 1
        Else
            ReportBuilder.Option03 = 0
        End If
        If WrapCellsCheck.Checked Then
            ReportBuilder.Option04 = 1
        Else
            ReportBuilder.Option04 = 0
        End If
        If ItalicCheck.Checked Then
            ReportBuilder.Option05 = 1
        Else
            ReportBuilder.Option05 = 0
        End If
        If WrapTextCheck.Checked Then
            ReportBuilder.Option06 = 1
        Else
            ReportBuilder.Option06 = 0
        End If
        If ShowGridCheck.Checked Then
            ReportBuilder.Option07 = 1
        Else
            ReportBuilder.Option07 = 0
        End If
        If ShowHeadersCheck.Checked Then
            ReportBuilder.Option08 = 1
        Else
            ReportBuilder.Option08 = 0
        End If
        If UnderlineCheck.Checked Then
            ReportBuilder.Option09 = 1
        Else
            ReportBuilder.Option09 = 0
        End If
        If HiddenRowsCheck.Checked Then
            ReportBuilder.Option10 = 1
        Else
            ReportBuilder.Option10 = 0
        End If
        ' Option11 is 1 when either of the two print-grid check boxes is checked.
        If PrintGridCheck.Checked Or AltPrintGridCheck.Checked Then
            ReportBuilder.Option11 = 1
        Else
            ReportBuilder.Option11 = 0
        End If
        If LockCellsCheck.Checked Then
            ReportBuilder.Option12 = 1
        Else
            ReportBuilder.Option12 = 0
        End If
        If BoldHeadersCheck.Checked Then
            ReportBuilder.Option13 = 1
        Else
            ReportBuilder.Option13 = 0
        End If

        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771094019) & ConfigFileLoader.StatusText)
        ' IsWriting is 1 only while WriteReport runs, so other code can tell a report write is in
        ' progress.
        ReportBuilder.IsWriting = 1
        ReportBuilder.WriteReport()
        ReportBuilder.IsWriting = 0
        ' The teardown order here matches ErrorHandler: restore ReportKind, zero PassNumber, show
        ' MainForm4 maximized, clear IsRunning, drop the PrintForm instance, close this form, then
        ' clear this form's own instance.
        ReportBuilder.ReportKind = savedReportKind
        ReportBuilder.PassNumber = 0
        MainForm4.GetInstance().WindowState = FormWindowState.Maximized
        ReportBuilder.IsRunning = 0
        MainForm4.GetInstance().Show()
        PrintForm.SetInstance(Nothing)
        Close()
        SetInstance(Nothing)
        Exit Sub

' A non-resuming error skips the option flags, the status log line and WriteReport, and only
' performs the teardown.
ErrorHandler:
        If ConfigFileLoader.ErrorMode = CInt(ConfigFileLoader.ResumeOnError) Then
            ' Resume Next continues with the statement after the one that failed, so the remaining
            ' blocks and the teardown still run.
            Resume Next
        End If
        MessageBox.Show(Err.Description)
        ReportBuilder.ReportKind = savedReportKind
        ReportBuilder.PassNumber = 0
        MainForm4.GetInstance().WindowState = FormWindowState.Maximized
        ReportBuilder.IsRunning = 0
        MainForm4.GetInstance().Show()
        PrintForm.SetInstance(Nothing)
        Close()
        SetInstance(Nothing)
    End Sub

    ''' <summary>
    ''' Besides coloring GetBrowse, this handler sets SettingsChanged to 1. None of the
    ''' OptionChanged handlers set it.
    ''' </summary>
    Private Sub NonRunAllRadioButtonActivated(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        ReportBuilder.SettingsChanged = 1

    End Sub

    ''' <summary>
    ''' Each OptionChanged handler in this file only colors GetBrowse orange-red, whatever control
    ''' raised it, and does not check IsLoading.
    ''' </summary>
    Private Sub OptionChanged01(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged02(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged03(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged04(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged05(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged06(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged07(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged08(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged09(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged10(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged11(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged12(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged13(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged14(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged15(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged16(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged17(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged18(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged19(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged20(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    ''' <summary>
    ''' Each SettingChanged handler colors GetBrowse only when IsLoading is 0, so settings filled in
    ''' while IsLoading is nonzero leave the button color as it was.
    ''' </summary>
    Private Sub SettingChanged01(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged02(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged03(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged04(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged05(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged06(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged07(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged08(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged09(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged10(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged11(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged12(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged13(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged14(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged15(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged16(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged17(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged18(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged19(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    Private Sub SettingChanged20(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ReportBuilder.IsLoading = 0 Then
            GetBrowse.BackColor = System.Drawing.Color.OrangeRed
        End If

    End Sub

    ''' <summary>
    ''' Adds the picture file named in the string table to the view's active worksheet. If the file
    ''' is not found, it does nothing. The view is locked while the shape is added and unlocked in
    ''' Finally, so the lock is released even when AddPicture throws.
    ''' </summary>
    Private Sub AddLogoPicture(ByRef logoView As WorkbookView)
        Dim picturePath As String

        Dim image_shape As IShape

        picturePath = StringTable.GetString(1771094443)

        If Not ReportBuilder.FileOrDirectoryExists(picturePath) Then Exit Sub
        logoView.GetLock()

        Try

            Dim worksheet As IWorksheet = logoView.ActiveWorksheet
            Dim wsi As IWorksheetWindowInfo = worksheet.WindowInfo

            ' SpreadsheetGear takes left, top, width and height in points, so the picture sits 180
            ' from the left and 565 from the top, sized 165 by 80.
            image_shape = worksheet.Shapes.AddPicture(picturePath, 180, 565, 165, 80)
            image_shape.Line.Visible = False
            image_shape.Select(True)
        Finally
            logoView.ReleaseLock()
        End Try

    End Sub

    Private Sub OptionChanged21(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged22(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub OptionChanged23(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetBrowse.BackColor = System.Drawing.Color.OrangeRed

    End Sub

    Private Sub FormControlRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlRemoved
    End Sub

    Private Sub CompressCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Only the checked state loads the nine caption texts into ReportBuilder and mirrors them
        ' into the text boxes. Unchecking leaves both the fields and the boxes as they were.
        If GetCompress.Checked Then
            ReportBuilder.Text0 = StringTable.GetString(1771154326)
            ReportBuilder.Text12 = StringTable.GetString(1771154431)
            ReportBuilder.Text13 = StringTable.GetString(1771154368)
            ReportBuilder.Text14 = StringTable.GetString(1771154391)
            ReportBuilder.Text15 = StringTable.GetString(1771154187)
            ReportBuilder.Text16 = StringTable.GetString(1771154195)
            ReportBuilder.Text17 = StringTable.GetString(1771154303)
            ReportBuilder.Text18 = StringTable.GetString(1771154265)
            ReportBuilder.Text19 = StringTable.GetString(1771152568)
            IndentTextBox.Text = ReportBuilder.Text0
            CaptionTextBox.Text = ReportBuilder.Text12
            SheetNameTextBox.Text = ReportBuilder.Text13
            ColumnTextBox.Text = ReportBuilder.Text14
            RowTextBox.Text = ReportBuilder.Text15
            HeightTextBox.Text = ReportBuilder.Text16
            WidthTextBox.Text = ReportBuilder.Text17
            LabelTextBox.Text = ReportBuilder.Text18
            NoteTextBox.Text = ReportBuilder.Text19
        End If

    End Sub

    Private Sub LogCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' IsEnabled is the flag passed to each print call in RunButtonClick, which also resets it
        ' to False at its start.
        ReportBuilder.IsEnabled = GetLog.Checked

    End Sub

    Private Sub OpenOutputFolder(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim folderPath As String = ReportBuilder.ExtraNote

        If Directory.Exists(folderPath) Then
            ' The folder path is passed as the argument to the program named in the string table.
            ' A missing folder gets the same message that RunButtonClick shows for it.
            Process.Start(StringTable.GetString(1771094410), folderPath)
            Exit Sub
        End If
        MessageBox.Show(StringTable.GetString(1771095596) & folderPath, StringTable.GetString(1771096032), MessageBoxButtons.OK, MessageBoxIcon.Hand)

    End Sub

    Private Sub OutputFolderTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' This keeps ExtraNote in step while typing. RunButtonClick also copies the text box into
        ' ExtraNote when a run starts.
        ReportBuilder.ExtraNote = OutputFolderTextBox.Text

    End Sub

End Class
