' Handles the menu, button and print actions of a report form built on a SpreadsheetGear
' WorkbookView. Printing goes from PrintSheet, PrintEachSheet or PrintWorkbook into a locked
' section that builds a WorkbookPrintDocument and shows a print dialog, while CreatePageSetups
' sets the page layout for every sheet. AcceptValues and RefreshReport both close the form's
' stored instance and clear it, then pass results back through shared ReportBuilder fields;
' RefreshReport also re-runs ProcessBlocks. SaveWorkbookClick unhides every sheet's rows and
' columns, proposes a file name and folder from ReportBuilder state, and saves in Open XML format.
' Most steps write lines to the log file numbered ReportBuilder.LogFileNumber.
Imports SpreadsheetGear
Imports SpreadsheetGear.Drawing.Printing

Partial Public NotInheritable Class ReportForm
    Inherits System.Windows.Forms.Form

#Region " Begin Variables "

#End Region

#Region " Begin Code "

    ''' <summary>
    ''' Writes a log line with the form's name on every resize, then passes the form to the print
    ''' controller.
    ''' </summary>
    Private Sub ReportForm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771302544) & Me.Name)
        _printController.ReportFormName(Me)

    End Sub

    Private Sub ReportForm_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed

    End Sub

    Private Sub OpenNotesClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        ' Starts the external command from the string table in a normal, focused window and
        ' returns at once without waiting for it to exit, since Wait is False.
        Shell(StringTable.drh(1771171977), AppWinStyle.NormalFocus, False, -1)
    End Sub

    Private Sub ActionMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        WorkbookView.NoOpAction()
    End Sub

    ''' <summary>
    ''' Prints the active sheet as if the print button were clicked, with no sender.
    ''' </summary>
    Private Sub PrintSheetNow()
        PrintSheet(Nothing, New System.EventArgs)
    End Sub

    Private Sub ZoomApplyClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomButton.Click
        ' Applies the selector's value, converted to an integer, as the active window's zoom.
        WorkbookView.ActiveWorksheetWindowInfo.Zoom = Convert.ToInt32(ZoomSelector.Value)
    End Sub

    ''' <summary>
    ''' Order matters here: the form returned by Calculator.dxc() and this form's stored instance
    ''' are both closed before WorkbookForm3 is shown, and dxc is called with Nothing only after the
    ''' form it returned has been closed.
    ''' </summary>
    Private Sub BackToWorkbook(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click, exitMenuItem.Click
        ReportBuilder.cig = 0
        Calculator.dxc().Close()
        GetInstance().Close()
        ReportBuilder.bqk = 1
        WorkbookForm3.GetInstance().Show()
        Calculator.dxc(Nothing)
    End Sub

    ''' <summary>
    ''' Like BackToWorkbook, but this form stays open, ReportBuilder.cig is left unchanged and dxc
    ''' is not called with Nothing.
    ''' </summary>
    Private Sub ShowWorkbookForm()
        Calculator.dxc().Close()
        ReportBuilder.bqk = 1
        WorkbookForm3.GetInstance().Show()
    End Sub

    ''' <summary>
    ''' The Instance handlers act on the WorkbookView of the form returned by GetInstance(), which
    ''' need not be Me; the Click handlers near the end of the file act on this form's own view.
    ''' </summary>
    Private Sub CopyInstanceClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetInstance().WorkbookView.CopySelection()
    End Sub

    Private Sub CutInstanceClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetInstance().WorkbookView.CutSelection()
    End Sub

    ''' <summary>
    ''' Runs AcceptValues with no sender, the same path the Edit button takes.
    ''' </summary>
    Private Sub AcceptMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AcceptValues(Nothing, New System.EventArgs())
    End Sub

    Private Sub PasteInstanceClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetInstance().WorkbookView.PasteSelection()
    End Sub

#Region "PrintMethods"

#Region "PrintPreview"

    Public Sub PrintSheet(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        On Error GoTo L0
        Dim workbook As IWorkbook = WorkbookView.ActiveWorkbook
        Dim wss As IWorksheets = workbook.Worksheets
        Dim ws As IWorksheetWindowInfo = WorkbookView.ActiveWorksheetWindowInfo
        ' PrintActiveSheet catches and shows its own exceptions, so the handler below sees only
        ' errors from the other lines of this sub.
        PrintActiveSheet(WorkbookView)
        ' Returns keyboard focus to the grid once the print dialog has closed.
        WorkbookView.Focus()
        Exit Sub
L0:
        ' On error the handler either leaves the sub or, through Resume Next, continues at the
        ' statement after the one that failed, depending on a comparison of two ConfigFileLoader
        ' values.
        If ConfigFileLoader.zj = CInt(ConfigFileLoader.zk) Then Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Prints only the view's active sheet. The view's lock is taken before anything reads the
    ''' workbook and is released in Finally, so a failure while building, showing or printing cannot
    ''' leave the workbook set locked.
    ''' </summary>
    Private Sub PrintActiveSheet(ByRef workbookView As SpreadsheetGear.Windows.Forms.WorkbookView)

        workbookView.GetLock()

        Try
            PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771302447) & ConfigFileLoader.zr)
            ' Start printing.
            Using printDoc As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = GetWorkbookDocument(workbookView.ActiveWorkbook)

                ' Setup the PrintDialog.
                Dim pdlg As New PrintDialog()
                ' The dialog edits printDoc's printer settings directly, so choices made there
                ' apply to the Print call below; the Using block disposes printDoc whether or not
                ' the user prints.
                pdlg.Document = printDoc

                ' Use the extended print dialog on 64-bit platforms.
                If (IntPtr.Size > 4) Then
                    pdlg.UseEXDialog = True
                End If

                ' Names the job by joining ReportBuilder.Entry87 with the sheet name; this is the
                ' name the print queue shows.
                printDoc.DocumentName = ReportBuilder.Entry87 + workbookView.ActiveSheet.Name
                ' Printing happens only when the user confirms with OK; Cancel leaves nothing
                ' printed and raises no error.
                If pdlg.ShowDialog(Me) = DialogResult.OK Then
                    printDoc.Print()
                End If

            End Using

        Catch ex As Exception
            ' Any exception from building the document, showing the dialog or printing is shown to
            ' the user in an error box instead of propagating.
            System.Windows.Forms.MessageBox.Show(Me, ex.Message, StringTable.drh(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            workbookView.ReleaseLock()
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as PrintActiveSheet, but the document holds the whole workbook, so all sheets go
    ''' into one print job under a fixed name suffix.
    ''' </summary>
    Public Sub PrintWorkbook(ByRef workbookView As SpreadsheetGear.Windows.Forms.WorkbookView)

        workbookView.GetLock()

        Try
            ' Start printing.
            Using printDoc As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = GetWorkbookDocumentAllSheets(workbookView.ActiveWorkbook)

                ' Setup the PrintDialog.
                Dim pdlg As New PrintDialog()
                pdlg.Document = printDoc

                ' Use the extended print dialog on 64-bit platforms.
                If (IntPtr.Size > 4) Then
                    pdlg.UseEXDialog = True
                End If

                printDoc.DocumentName = ReportBuilder.Entry87 + StringTable.drh(1771302468)
                If pdlg.ShowDialog(Me) = DialogResult.OK Then
                    printDoc.Print()
                End If

            End Using

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(Me, ex.Message, StringTable.drh(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            workbookView.ReleaseLock()
        End Try

    End Sub

    ''' <summary>
    ''' Closes the form and hands row values back to ReportBuilder. When Figure20 is 2, it reads
    ''' columns 3, 6, 7, 8 and 9 of the marker row into Figure7, Figure9, Figure19, Figure10 and
    ''' Figure12.
    ''' </summary>
    Public Sub AcceptValues(ByVal sender As System.Object, ByVal e As System.EventArgs)

        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771302387) & ConfigFileLoader.zr)
        ' When ErrorCode is positive, the main form is hidden before this form closes.
        ReportBuilder.cig = 0

        If ReportBuilder.ErrorCode > 0 Then
            If MainForm7.GetInstance().Visible Then
                MainForm7.GetInstance().Visible = False
            End If
        End If

        Dim markerRow As Integer
        ' Scans rows 8 through 25 of column 2 for the marker text. When no row matches, the loop
        ' leaves the counter at 26, which the Figure20 = 2 branch maps back to row 8.
        For markerRow = 8 To 25
            If InStr(1, WorkbookView.GetCellValueText(markerRow, 2), StringTable.drh(1771302380), CompareMethod.Binary) > 0 Then Exit For
        Next markerRow

        ' Example: if the marker is found in row 12, Figure7 comes from cell (12, 3) and Figure10
        ' from (12, 8); if it is found nowhere, the values come from row 8.
        If ReportBuilder.Figure20 = 2 Then
            If markerRow = 26 Then
                markerRow = 8
            End If

            ReportBuilder.Figure9 = WorkbookView(markerRow, 6)
            ' Val reads an empty or non-numeric cell as 0, as this sub has no error handler.
            ReportBuilder.Figure7 = Val(WorkbookView.GetCellValueText(markerRow, 3))
            ReportBuilder.Figure19 = Val(WorkbookView.GetCellValueText(markerRow, 7))
            ReportBuilder.Figure10 = Val(WorkbookView.GetCellValueText(markerRow, 8))
            ReportBuilder.Figure12 = Val(WorkbookView.GetCellValueText(markerRow, 9))
            ' An empty or non-numeric column-8 cell also gives 0 here, so it sets btr as well.
            If ReportBuilder.Figure10 = 0 Then ReportBuilder.btr = 1
            ReportBuilder.Counter47 = 1

        End If

        GetInstance().Close()
        SetInstance(Nothing)

    End Sub

    ''' <summary>
    ''' Logs the report's settings, closes this form, re-runs ReportBuilder.ProcessBlocks in report
    ''' mode 1, then works out the month and year for the calculator form's caption.
    ''' ReportBuilder.FileName is saved first and put back at the end when it was non-empty, so the
    ''' run cannot leave a different name in its place.
    ''' </summary>
    Public Sub RefreshReport(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim savedFileName As String
        savedFileName = String.Empty
        savedFileName = ReportBuilder.FileName

        ' Writes a block of log lines with the run's name, machine, input, paths, tally, remark
        ' and error code, all to the same open file number.
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771302164) & ReportBuilder.ReportName & StringTable.drh(1771172467) &
                  ReportBuilder.MachineName & StringTable.drh(1771172768) & ReportBuilder.RawInput & StringTable.drh(1771166221) & Now, "")

        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771164772) & ConfigFileLoader.ReferenceFile)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771164750) & CurDir())
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771165059) & ReportBuilder.BasePath)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771120905) & ReportBuilder.Tally)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771120913) & ReportBuilder.Remark)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771302584) & ReportBuilder.ErrorCode)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771166221))
        ConfigFileLoader.zr = StringTable.drh(1771302541)

        ' ReportBuilder.cig is reset and this form is closed before ProcessBlocks runs, in the
        ' same order AcceptValues uses.
        ReportBuilder.cig = 0
        GetInstance().Close()
        SetInstance(Nothing)

        ReportBuilder.ReportMode = 1
        ReportBuilder.ProcessBlocks()

        If ReportBuilder.ErrorCode > 0 Then
            If MainForm7.GetInstance().Visible Then
                MainForm7.GetInstance().Visible = False
            End If
        End If

        Dim iCurCalcMonth As Short
        ' Finds the first month, January to December, whose full name in the current culture
        ' appears in ConfigValues(5), comparing upper-case forms. If none matches, Flags(10) keeps
        ' the value it already had.
        For iCurCalcMonth = 1 To 12
            If InStr(1, UCase(ReportBuilder.ConfigValues(5)), UCase(DateAndTime.MonthName(iCurCalcMonth, False)), CompareMethod.Binary) > 0 Then
                ReportBuilder.Flags(10) = iCurCalcMonth
                Exit For
            End If
        Next iCurCalcMonth

        Dim iCurCalcYear As Integer
        Dim sCalcPeriod As String

        sCalcPeriod = ReportBuilder.InputLines(ReportBuilder.CurrentIndex)

        ' The year is the number in the last four characters of the period line; for example, a
        ' line ending in 2024 gives 2024, and non-numeric text gives 0.
        iCurCalcYear = Val(Strings.Right(sCalcPeriod, 4))
        ' For a December period that contains the separator string, the year is moved back by one
        ' unless the line starts with the given two characters; for example, 2024 becomes 2023.
        If ReportBuilder.Flags(10) = 12 AndAlso InStr(sCalcPeriod, StringTable.drh(1771173437), CompareMethod.Binary) <> 0 Then
            Dim separatorPos As Short
            separatorPos = InStr(sCalcPeriod, StringTable.drh(1771173437), CompareMethod.Binary)
            If Strings.Left(sCalcPeriod, 2) <> StringTable.drh(1771152618) Then iCurCalcYear = iCurCalcYear - 1
        End If

        ' Builds the calculator form's caption text from the month number and the year, for
        ' example month 12 and year 2023.
        Calculator.dxc().__nb5523ace4cd781bfc9ccb656.Text = StringTable.drh(1771060028) & ReportBuilder.Flags(10) & StringTable.drh(1771173437) & iCurCalcYear & StringTable.drh(1771059977)
        ' Len returns an Integer that is read here as a Boolean, so any non-empty saved name
        ' restores FileName.
        If Len(savedFileName) Then
            ReportBuilder.FileName = savedFileName
        End If

    End Sub

    ''' <summary>
    ''' Sets the paper for the active worksheet only: Legal when ExtendedFlag is non-zero, otherwise
    ''' Letter.
    ''' </summary>
    Public Sub SetPaperSize()
        Dim pageSetup As IPageSetup = WorkbookView.ActiveWorksheet.PageSetup
        If ReportBuilder.ExtendedFlag <> 0 Then
            pageSetup.PaperSize = PaperSize.Legal
        Else
            pageSetup.PaperSize = PaperSize.Letter
        End If
    End Sub

#End Region

#Region "PrintEachSheet"

    ''' <summary>
    ''' Prints the workbook's sheets one at a time through PrintActiveSheet, so each sheet gets its
    ''' own print dialog and job. When Option11 and Option12 are both 0, reaching the named sheet
    ''' stops the loop, so that sheet and every one after it are skipped. Any runtime error jumps to
    ''' L0 and ends the sub without writing the closing log lines.
    ''' </summary>
    Public Sub PrintEachSheet(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim lWorksheetInx As Integer = 0 'index of sheet passed to method

        On Error GoTo L0

        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771095432) & ConfigFileLoader.zr)

        Dim wss As IWorksheets = WorkbookView.ActiveWorkbook.Worksheets
        Dim ws As IWorksheetWindowInfo = WorkbookView.ActiveWorksheetWindowInfo

        ' The sheet count is stored in WorkbookView.PageNumber and read back as the loop bound.
        WorkbookView.PageNumber = wss.Count

        Dim SheetsCount As Integer = WorkbookView.PageNumber

        ' The loop counter is 1-based while wss.Item is 0-based, hence the minus one.
        For lWorksheetInx = 1 To SheetsCount

            ' always set ActiveSheetIndex before Printing.
            WorkbookView.ActiveWorksheet = wss.Item(lWorksheetInx - 1)

            If ReportBuilder.Option11 = 0 And ReportBuilder.Option12 = 0 AndAlso WorkbookView.ActiveWorksheet.Name = StringTable.drh(1771050678) Then
                Exit For
            End If

            PrintActiveSheet(WorkbookView)

        Next lWorksheetInx

        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771095510))

        WorkbookView.Focus()

        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771095396) & ConfigFileLoader.zr)

        Exit Sub

L0:
    End Sub

#End Region

#End Region

#Region "Create Page Setups"

    ''' <summary>
    ''' Sets the print layout on every sheet in two stages: common defaults first, then overrides
    ''' chosen by the sheet's name. Sheets whose name matches no case keep the defaults. An error
    ''' jumps to L4, which sets ConfigFileLoader.ErrorFlag, leaves the remaining sheets unset and
    ''' leaves the sheet being processed active.
    ''' </summary>
    Public Sub CreatePageSetups()

        Dim lWorksheetInx As Integer = 0 'index of sheet passed to method

        On Error GoTo L4

        Dim wss As IWorksheets = WorkbookView.ActiveWorkbook.Worksheets
        Dim ws As IWorksheetWindowInfo = WorkbookView.ActiveWorksheetWindowInfo

        WorkbookView.PageNumber = wss.Count

        Dim iNumRows4OnePage As Integer
        Dim SheetsCount As Integer = WorkbookView.PageNumber

        For lWorksheetInx = 1 To SheetsCount

            ' always set ActiveSheetIndex before Printing.
            WorkbookView.ActiveWorksheet = wss.Item(lWorksheetInx - 1)

            WorkbookView.PrintGridlines = True
            WorkbookView.SetPrintReady(True)
            WorkbookView.LandscapeOrientation = False

            ' The third argument is a page count: 1 here, and used rows divided by rows per page
            ' in the longer cases below.
            WorkbookView.SetFitToPages(400, True, 1, 1)

            WorkbookView.TopMargin = 0.8
            WorkbookView.LeftMargin = 0.8
            WorkbookView.RightMargin = 0.8

            WorkbookView.PrintScale(0.8)

            WorkbookView.ActiveWorksheet.PageSetup.PaperSize = PaperSize.Letter

            wss.Item(lWorksheetInx - 1).PageSetup.PrintHeadings = False

            WorkbookView.ActiveWorksheet.PageSetup.CenterHorizontally = True

            ' Cells takes zero-based corners, so the end row and column are the used-range counts
            ' minus one.
            WorkbookView.ActiveWorksheet.Cells(0, 0, wss.Item(lWorksheetInx - 1).UsedRange.RowCount - 1, wss.Item(lWorksheetInx - 1).UsedRange.ColumnCount - 1).VerticalAlignment = VAlign.Bottom
            WorkbookView.SelectRange(1, 1, wss.Item(lWorksheetInx - 1).UsedRange.RowCount, wss.Item(lWorksheetInx - 1).UsedRange.ColumnCount)
            WorkbookView.SetFontName(StringTable.drh(1771175933))

            WorkbookView.SetFontSize(11)

            ' The names compared are string-table entries; the last case names the same sheet at
            ' which PrintEachSheet can stop.
            Select Case WorkbookView.ActiveWorksheet.Name

                Case StringTable.drh(1771045969)

                    ' Landscape with narrower margins. The Basis branch sets the top and left
                    ' margins, but the left margin is then set to 0.5, so only the top margin (0.6
                    ' when Basis is 1, else 0.7) depends on Basis.
                    WorkbookView.LandscapeOrientation = True
                    WorkbookView.TopMargin = 1

                    If ReportBuilder.Basis = 1 Then
                        WorkbookView.TopMargin = 0.6
                        WorkbookView.LeftMargin = 0.6
                    Else
                        WorkbookView.TopMargin = 0.7
                        WorkbookView.LeftMargin = 0.7
                    End If

                    WorkbookView.LeftMargin = 0.5
                    WorkbookView.RightMargin = 0.5

                Case StringTable.drh(1771045953)

                    WorkbookView.TopMargin = 0.3
                    WorkbookView.LeftMargin = 0.2
                    WorkbookView.RightMargin = 0.2

                    ' These margins are set on the sheet's PageSetup directly, alongside the
                    ' view-level margins above.
                    wss.Item(lWorksheetInx - 1).PageSetup.BottomMargin = 25
                    wss.Item(lWorksheetInx - 1).PageSetup.FooterMargin = 15

                    wss.Item(lWorksheetInx - 1).PageSetup.PrintTitleRows = StringTable.drh(1771302486)
                    wss.Item(lWorksheetInx - 1).PageSetup.LeftFooter = ReportBuilder.ReportName

                    ' Keeps the first seven rows frozen, while PrintTitleRows repeats the title
                    ' rows on every printed page.
                    WorkbookView.FrozenRows = 7
                    WorkbookView.CenterFooter = StringTable.drh(1771081910)

                    If ReportBuilder.ExtendedFlag <> 0 Then WorkbookView.ActiveWorksheet.PageSetup.PaperSize = PaperSize.Legal

                    ' Rows per printed page are 90 on Legal paper and 65 on Letter. For example,
                    ' 200 used rows on Letter give 200 / 65, about 3.08, as the page count passed
                    ' below.
                    If ReportBuilder.ExtendedFlag <> 0 Then
                        iNumRows4OnePage = 90
                    Else
                        iNumRows4OnePage = 65
                    End If
                    WorkbookView.SetFitToPages(400, True, wss.Item(lWorksheetInx - 1).UsedRange.RowCount / iNumRows4OnePage, 1)

                Case StringTable.drh(1771136723)

                    WorkbookView.TopMargin = 0.3
                    WorkbookView.LeftMargin = 0.1
                    WorkbookView.RightMargin = 0.1

                    wss.Item(lWorksheetInx - 1).PageSetup.BottomMargin = 25
                    wss.Item(lWorksheetInx - 1).PageSetup.FooterMargin = 15

                    ' Report names longer than 40 characters go in the footer alone; shorter ones
                    ' get a prefix from the string table.
                    If Len(ReportBuilder.ReportName) > 40 Then
                        wss.Item(lWorksheetInx - 1).PageSetup.LeftFooter = ReportBuilder.ReportName
                    Else
                        wss.Item(lWorksheetInx - 1).PageSetup.LeftFooter = StringTable.drh(1771302818) & ReportBuilder.ReportName
                    End If

                    wss.Item(lWorksheetInx - 1).PageSetup.PrintTitleRows = StringTable.drh(1771302486)

                    WorkbookView.FrozenRows = 7
                    WorkbookView.CenterFooter = StringTable.drh(1771081910)

                    If ReportBuilder.ExtendedFlag <> 0 Then WorkbookView.ActiveWorksheet.PageSetup.PaperSize = PaperSize.Legal

                    ' Rows per page depend on the paper and on whether GroupCounts(0) is non-zero:
                    ' Legal gives 115 or 90, and Letter gives 85 or 65.
                    If ReportBuilder.ExtendedFlag <> 0 Then
                        iNumRows4OnePage = 115
                        If ReportBuilder.GroupCounts(0) Then
                            iNumRows4OnePage = 115
                        Else
                            iNumRows4OnePage = 90
                        End If
                    Else
                        If ReportBuilder.GroupCounts(0) Then
                            iNumRows4OnePage = 85
                        Else
                            iNumRows4OnePage = 65
                        End If
                    End If

                    WorkbookView.SetFitToPages(400, True, wss.Item(lWorksheetInx - 1).UsedRange.RowCount / iNumRows4OnePage, 1)

                Case StringTable.drh(1771116806)

                    WorkbookView.TopMargin = 0.6
                    WorkbookView.LeftMargin = 0.6
                    WorkbookView.RightMargin = 0.6

                    wss.Item(lWorksheetInx - 1).PageSetup.PrintTitleRows = StringTable.drh(1771302486)

                    WorkbookView.FrozenRows = 6
                    If ReportBuilder.ExtendedFlag <> 0 Then
                        iNumRows4OnePage = 90
                    Else
                        iNumRows4OnePage = 65
                    End If
                    ' A sheet that fits one page, for example 60 used rows against 65 per page
                    ' (ratio 0.92), prints as a single landscape page. A longer one, for example
                    ' 130 rows (ratio 2), stays portrait across that many pages, with a footer and
                    ' a larger bottom margin.
                    If wss.Item(lWorksheetInx - 1).UsedRange.RowCount / iNumRows4OnePage <= 1 Then

                        WorkbookView.SetFitToPages(400, True, 1, 1)
                        WorkbookView.LandscapeOrientation = True

                    Else

                        WorkbookView.SetFitToPages(400, True, wss.Item(lWorksheetInx - 1).UsedRange.RowCount / iNumRows4OnePage, 1)
                        WorkbookView.CenterFooter = StringTable.drh(1771081910)
                        wss.Item(lWorksheetInx - 1).PageSetup.LeftFooter = ReportBuilder.ReportName
                        wss.Item(lWorksheetInx - 1).PageSetup.BottomMargin = 30
                        wss.Item(lWorksheetInx - 1).PageSetup.FooterMargin = 15
                    End If

                Case StringTable.drh(1771050678)

                    WorkbookView.TopMargin = 0.6
                    WorkbookView.LeftMargin = 0.6
                    WorkbookView.RightMargin = 0.6

            End Select

        Next lWorksheetInx

        ' Makes the first sheet active again once all layouts are set.
        WorkbookView.ActiveWorksheet = wss.Item(0)

        Exit Sub

L4:
        ConfigFileLoader.ErrorFlag = 1

    End Sub

    ''' <summary>
    ''' Wraps only the active sheet. CType raises an InvalidCastException when the active sheet is
    ''' not a worksheet, and PrintActiveSheet's Catch shows that error to the user.
    ''' </summary>
    Private Function GetWorkbookDocument(ByVal workbook As IWorkbook) As WorkbookPrintDocument
        Dim printables As New List(Of IPrintable)()
        Dim sheet As IWorksheet = CType(workbook.ActiveSheet, IWorksheet)
        printables.Add(sheet)
        Return New WorkbookPrintDocument(printables)
    End Function

    ''' <summary>
    ''' Passes the workbook itself as the single printable, so the document covers all of its
    ''' sheets.
    ''' </summary>
    Private Function GetWorkbookDocumentAllSheets(ByVal workbook As IWorkbook) As WorkbookPrintDocument
        Dim printables As New List(Of IPrintable)()
        printables.Add(workbook)
        Return New WorkbookPrintDocument(printables)
    End Function

    ''' <summary>
    ''' The zoom follows the selector as it changes; ZoomApplyClick sets the same value on demand.
    ''' </summary>
    Private Sub ZoomValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomSelector.ValueChanged
        WorkbookView.ActiveWorksheetWindowInfo.Zoom = Convert.ToInt32(ZoomSelector.Value)
    End Sub

    Private Sub PrintMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PrintSheet(sender, e)
    End Sub

    ''' <summary>
    ''' Prepares every sheet for saving by showing headings and unhiding the string-table ranges of
    ''' columns and rows. It then builds a suggested file name and folder and saves in Open XML
    ''' workbook format. The drive and directory read at entry are restored on both the normal path
    ''' and the error path.
    ''' </summary>
    Public Sub SaveWorkbookClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveMenuItem.Click

        Dim iPosSlash As Short
        Dim lWorksheetInx As Integer
        Dim sCurDir As String = String.Empty

        ' Lets pending window messages run before the sheets are changed.
        System.Windows.Forms.Application.DoEvents()

        On Error GoTo L0

        sCurDir = CurDir()

        Dim wss As IWorksheets
        Dim iMonth, iYear As Integer
        Dim iActiveIndex As Integer = 0

        wss = WorkbookView.ActiveWorkbook.Worksheets
        Dim ws As IWorksheetWindowInfo = WorkbookView.ActiveWorksheetWindowInfo

        WorkbookView.PageNumber = wss.Count
        ' Keeps the active sheet's index so it can be made active again after the loop, which
        ' activates each sheet in turn.
        iActiveIndex = WorkbookView.ActiveWorksheet.Index

        lWorksheetInx = 0
        Dim SheetsCount As Integer = WorkbookView.PageNumber

        For lWorksheetInx = 1 To SheetsCount
            WorkbookView.ActiveWorksheet = wss.Item(lWorksheetInx - 1)
            WorkbookView.HeadingsVisible = True
            WorkbookView.ShowHeadings = True
            WorkbookView.ActiveWorksheet.Cells(StringTable.drh(1771077337)).Columns.Hidden = False
            WorkbookView.ActiveWorksheet.Cells(StringTable.drh(1771077333)).Rows.Hidden = False
        Next lWorksheetInx

        WorkbookView.ActiveWorksheet = wss.Item(iActiveIndex)

        SaveDialog.Title = StringTable.drh(1771302798)
        ' Entry68 holds the folder of the last successful save and is preferred; otherwise the
        ' dialog opens in BasePath.
        If Len(ReportBuilder.Entry68) <> 0 Then
            SaveDialog.InitialDirectory = ReportBuilder.Entry68
        Else
            SaveDialog.InitialDirectory = ReportBuilder.BasePath
        End If

        ' The name starts as Entry87, a separator and the report name. One string-table substring
        ' is then removed, a suffix is appended, and leading spaces are trimmed.
        SaveDialog.FileName = ReportBuilder.Entry87 & StringTable.drh(1771173413) & ReportBuilder.ReportName
        SaveDialog.FileName = SaveDialog.FileName.Replace(StringTable.drh(1771302899), String.Empty)
        SaveDialog.FileName = LTrim(SaveDialog.FileName & StringTable.drh(1771302863))

        ' When both the month in Flags(10) and ErrorCode are positive, they form the period tag
        ' Entry69; a period parsed from the opened file's name below replaces it.
        If ReportBuilder.Flags(10) > 0 And ReportBuilder.ErrorCode > 0 Then
            ReportBuilder.Entry69 = Trim(Str(ReportBuilder.Flags(10))) & StringTable.drh(1771152581) & Trim(Str(ReportBuilder.ErrorCode))
        End If

        If Len(OpenDialog.FileName) <> 0 AndAlso ReportBuilder.FileOrDirectoryExists(OpenDialog.FileName) Then
            ' Parses a month and year at fixed offsets after the last separator in the opened
            ' file's name. Normally the month is the two characters at offset 9 and the year the
            ' four at offset 11. When exactly 17 characters follow the separator, the month is the
            ' one character at 9 and the year the four at 10. For example, with the separator at
            ' 20 in a 37-character name, the month is character 29 and the year characters 30 to
            ' 33. Non-numeric text makes CInt raise an error that goes to L0.
            iPosSlash = InStrRev(OpenDialog.FileName, StringTable.drh(1771165662), -1, CompareMethod.Binary)
            If iPosSlash > 0 And Len(OpenDialog.FileName) >= iPosSlash + 13 Then
                iMonth = CInt(Mid(OpenDialog.FileName, iPosSlash + 9, 2))
                iYear = CInt(Mid(OpenDialog.FileName, iPosSlash + 11, 4))
                If Len(OpenDialog.FileName) - iPosSlash = 17 Then
                    iMonth = CInt(Mid(OpenDialog.FileName, iPosSlash + 9, 1))
                    iYear = CInt(Mid(OpenDialog.FileName, iPosSlash + 10, 4))
                End If
                If iMonth > 0 And iYear > 0 Then
                    ReportBuilder.Entry69 = Trim(CStr(iMonth)) & StringTable.drh(1771152581) & Trim(CStr(iYear))
                End If
            End If
        End If

        ' Adds the period tag, wrapped in string-table text, only when one was found.
        If Len(ReportBuilder.Entry69) <> 0 Then
            SaveDialog.FileName = SaveDialog.FileName & StringTable.drh(1771147208) & ReportBuilder.Entry69 & StringTable.drh(1771302698)
        End If

        SaveDialog.FileName = SaveDialog.FileName & StringTable.drh(1771094246)
        SaveDialog.Filter = StringTable.drh(1771124008)

        If SaveDialog.ShowDialog() = DialogResult.OK Then
            WorkbookView.ActiveWorkbook.SaveAs(SaveDialog.FileName, FileFormat.OpenXMLWorkbook)
            ' After a save, the folder part of the chosen path, up to and including the last
            ' separator, is remembered in Entry68; it is cleared if that folder does not exist.
            ReportBuilder.Entry68 = Strings.Left(SaveDialog.FileName, InStrRev(SaveDialog.FileName, StringTable.drh(1771165662), -1, CompareMethod.Binary))
            If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.Entry68) Then
                ReportBuilder.Entry68 = String.Empty
            End If
        End If

        ' The file dialog can change the process's current directory, so the directory read at
        ' entry is put back.
        ChDrive(sCurDir)
        ChDir(sCurDir)

        Exit Sub

' Any runtime error in this sub sets ErrorFlag to 1, is shown, and puts back the directory read
' at entry.
L0:
        ConfigFileLoader.ErrorFlag = 1
        MessageBox.Show(Me, Err.Description, "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        ChDrive(sCurDir)
        ChDir(sCurDir)

    End Sub

    ''' <summary>
    ''' These act on this form's own view, unlike the Instance handlers above.
    ''' </summary>
    Private Sub CopyClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copyMenuItem.Click
        WorkbookView.CopySelection()
    End Sub

    Private Sub CutClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cutMenuItem.Click
        WorkbookView.CutSelection()
    End Sub

    Private Sub PasteClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ninthMenuItem.Click
        WorkbookView.PasteSelection()
    End Sub

    ''' <summary>
    ''' Prints from the stored instance, which may be a different form than Me.
    ''' </summary>
    Private Sub PrintInstanceClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetInstance().PrintSheet(Nothing, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' The Edit button accepts the values through the same path as the menu.
    ''' </summary>
    Private Sub AcceptClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        AcceptValues(sender, e)
    End Sub

#End Region

#End Region

End Class
