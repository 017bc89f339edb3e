' Hosts a spreadsheet report as an MDI child: WorkbookView1 holds the report grid and backupView
' holds the copy that gets a chart, print layout and Open XML export. Construction registers a
' shared default instance, formats WorkbookView1 through ВыбратьОтчёты and then adds the chart to
' backupView, in that order. Other members reach the form through GetInstance, and the closing
' paths call SetInstance(Nothing) so the next GetInstance builds a fresh form. Printing locks the
' view, wraps the active sheet in a WorkbookPrintDocument and shows a PrintDialog. ButtonX1 drives
' a multi-pass batch across other forms and logs to ReportBuilder.LogFileNumber.
Option Strict Off
Imports SpreadsheetGear
Imports SpreadsheetGear.Charts
Imports SpreadsheetGear.Drawing.Printing

Partial Public NotInheritable Class ReportForm3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared default instance returned by GetInstance; a Nothing or disposed value makes the next
    ''' GetInstance construct a new form.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As ReportForm3
    ''' <summary>
    ''' True only while GetInstance runs the constructor, which tells the constructor to store
    ''' itself as the default instance.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        Call InitializeComponent()

        Me.MdiParent = AppHost.GetInstance()

        ' Registers this form only when there is no live default instance. Outside GetInstance it
        ' registers only if this class declares the assembly entry point, and any exception from
        ' that reflection lookup is swallowed, leaving the instance unset.
        If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        ' Formatting and chart building are skipped in the designer; WorkbookView1 is formatted
        ' before the chart is added to backupView.
        If Not (Me.DesignMode) Then
            Call ВыбратьОтчёты(Nothing, Nothing)
            Call BuildChart(backupView)
        End If

        ' ButtonX3 is attached here by code, so clicking it runs CheckListAndClose through
        ' ButtonX2_Click.
        AddHandler ButtonX3.Click, AddressOf ButtonX2_Click
    End Sub

    ''' <summary>
    ''' Creates the form lazily and replaces a disposed one; the flag set around New lets the
    ''' constructor register itself.
    ''' </summary>
    Public Shared Function GetInstance() As ReportForm3
        If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
            m_InitializingDefInstance = True
            m_vb6FormDefInstance = New ReportForm3()
            m_InitializingDefInstance = False
        End If
        GetInstance = m_vb6FormDefInstance
    End Function

    ''' <summary>
    ''' Passing Nothing discards the default instance, so the next GetInstance creates a new form.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal Instance As ReportForm3)
        m_vb6FormDefInstance = Instance
    End Sub

#End Region

    ''' <summary>
    ''' Records control layout in ВыбратьОтчёты and receives the form on every Resize.
    ''' </summary>
    Private m_ReSize As ControlLayoutRecorder = New ControlLayoutRecorder()
    Private _IsFormDispose As Boolean = False

    ''' <summary>
    ''' Sums every value of WorkbookView1 from row 1 and column 2 up to the view's limits. A zero
    ''' total asks a Yes/No question: No hides the form and keeps it, while Yes, or any nonzero
    ''' total, closes it, clears the default instance and shows the main window. A runtime error
    ''' anywhere sets ConfigFileLoader.ErrorFlag to 1 and leaves the form as it is.
    ''' </summary>
    Private Sub CheckListAndClose(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' Double accumulator; only an exact zero total triggers the question.
        Dim intЧисло_V As Double = 0

        Dim Индекс_Строки As Integer = 0
        Dim Индекс_Колонки As Integer = 0
        On Error GoTo ErrHand
        For Индекс_Строки = 1 To GetInstance().WorkbookView1.RowLimit    ' по строкам
            For Индекс_Колонки = 2 To GetInstance().WorkbookView1.ColumnLimit    ' по ячейкам
                intЧисло_V = intЧисло_V + WorkbookView1(Индекс_Строки, Индекс_Колонки)
            Next
        Next
        '
        If intЧисло_V = 0 Then
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771123743)
            ' Button2 is the default, so pressing Enter answers No and only hides the form.
            If MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771123826), MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                GetInstance().Visible = False
                Exit Sub
            End If
        End If
        '
        Me.Close()
        ' Closing before clearing the instance means a later GetInstance cannot return this closed
        ' form.
        Call SetInstance(Nothing)
        Call AppHost.GetInstance().ShowMainWindow()
        Exit Sub
ErrHand:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    Private Sub closeButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles closeButton.Click
        Me.Close()
        Call SetInstance(Nothing)
    End Sub

    ''' <summary>
    ''' Builds a landscape print layout on backupView and prints only its active sheet. The area
    ''' runs from 1,1 to 22,21, paper is Legal when ReportBuilder.ExtendedFlag is nonzero and Letter
    ''' otherwise, and any error shows Err.Description in a message box.
    ''' </summary>
    Private Sub btnПоследЛист_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnПоследЛист.Click
        Dim pageSetup As SpreadsheetGear.IPageSetup
        Dim lastRow As Integer = 22
        Dim lastColumn As Integer = 21

        On Error GoTo ErrHand
        backupView.FitToWidth(False)
        backupView.NoOpSetting(False)
        backupView.LeftMargin = 0.5
        backupView.RightMargin = 0.5
        backupView.TopMargin = 0.5
        backupView.PrintScale(0.5)
        backupView.UnsupportedFactor(0.3)
        backupView.CenterFooter = ""
        backupView.CenterFooter = ""
        ' The footer gets text only when ReportKind is 1; for any other kind it stays empty.
        If ReportBuilder.ReportKind = 1 Then
            backupView.CenterFooter = StringTable.GetString(1771123795) & ReportBuilder.BasePath
        End If
        backupView.CenterHeader = ""
        backupView.LandscapeOrientation = True
        backupView.SelectRange(1, 1, lastRow, lastColumn)
        backupView.AddPrintable()
        backupView.SetFitToPages(400, True, 1, 1)
        ' Paper size is set directly on the active worksheet's PageSetup after the view-level
        ' settings.
        pageSetup = backupView.ActiveWorksheet.PageSetup
        If ReportBuilder.ExtendedFlag <> 0 Then
            pageSetup.PaperSize = SpreadsheetGear.PaperSize.Legal
        Else
            pageSetup.PaperSize = SpreadsheetGear.PaperSize.Letter
        End If
        backupView.SheetTitle(ReportBuilder.ReportTitle & StringTable.GetString(1771124132))
        ' PrintActiveSheet holds the view lock while the dialog is open and releases it even on
        ' cancel or error.
        Call PrintActiveSheet(backupView)
        GetInstance().backupView.Focus()
        Exit Sub
ErrHand:
        Dim errNumber As Integer = ConfigFileLoader.ErrorNumber
        Dim errResume As Boolean = ConfigFileLoader.ErrorResume
        MessageBox.Show(Me, Err.Description, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Sub

    Private Sub btnПред_Click()

    End Sub

    ''' <summary>
    ''' Copies from the default instance's WorkbookView1, which may not be this form's view.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        GetInstance().WorkbookView1.CopySelection()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        GetInstance().WorkbookView1.CutSelection()
    End Sub

    ''' <summary>
    ''' Adding one and then subtracting one leaves the active cell's own zero-based column. For
    ''' example, an active cell in column 3 gives columnNumber 4, and Cells(0,3,0,3) then deletes
    ''' that entire column.
    ''' </summary>
    Private Sub btnТруБуфер_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim columnNumber As Long
        columnNumber = WorkbookView1.ActiveCell.Column + 1

        WorkbookView1.ActiveWorksheet.Cells(0, columnNumber - 1, 0, columnNumber - 1).EntireColumn.Delete()

    End Sub

    ''' <summary>
    ''' Same pattern for rows: the entire row of the active cell is deleted.
    ''' </summary>
    Private Sub btnСтрОГ1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim rowNumber As Long
        rowNumber = WorkbookView1.ActiveCell.Row + 1

        WorkbookView1.ActiveWorksheet.Cells(rowNumber - 1, 0, rowNumber - 1, 0).EntireRow.Delete()

    End Sub

    ''' <summary>
    ''' Passes an empty EventArgs and no sender to CheckListAndClose.
    ''' </summary>
    Private Sub ButtonX2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        CheckListAndClose(Nothing, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Formats WorkbookView1 after load. It records the layout, sets vertical alignment over a
    ''' block the size of the first worksheet's used range anchored at the top-left cell, and
    ''' applies the font and size 12. It then hides the column past the last used one, sets the
    ''' heights of rows 1 to 4 and moves the selection to the current report row. Errors only set
    ''' ConfigFileLoader.ErrorFlag to 1.
    ''' </summary>
    Private Sub ВыбратьОтчёты(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim col As Integer
        Dim wsSheets As SpreadsheetGear.IWorksheets
        Dim strColumn As String
        ' Stays 0 in this method, so the target row is 5 + ReportBuilder.CurrentIndex; a
        ' CurrentIndex of 3 selects row 8, column 2.
        Dim доп As Integer = 0
        col = 0

        ' Sets the MDI parent again, as the constructor does.
        Me.MdiParent = AppHost.GetInstance()
        On Error GoTo ErrHand
        Call m_ReSize.RecordControlLayout(Me)
        wsSheets = WorkbookView1.ActiveWorkbook.Worksheets

        Dim windowInfo As SpreadsheetGear.IWorksheetWindowInfo = WorkbookView1.ActiveWorksheetWindowInfo

        WorkbookView1.SetPrintReady(False)
        WorkbookView1.ActiveWorksheet.Cells(0, 0, wsSheets(0).UsedRange.RowCount - 1, wsSheets(0).UsedRange.ColumnCount - 1).VerticalAlignment = CType(2, SpreadsheetGear.VAlign)
        WorkbookView1.SelectRange(1, 1, wsSheets(0).UsedRange.RowCount, wsSheets(0).UsedRange.ColumnCount)
        WorkbookView1.SetFontName(StringTable.GetString(1771175933))
        WorkbookView1.SetFontSize(12)
        Dim i As Long
        ' Cells is zero-based, so column index i equals the used column count and points one
        ' column past the last used one when the used range starts at the first column. For
        ' example, ten used columns make Cells(1,10) the eleventh column.
        i = WorkbookView1.ActiveWorksheet.UsedRange.ColumnCount

        strColumn = WorkbookView1.ActiveWorksheet.Cells(1, i).Address
        ' The cell address is split by a table string, and its second piece, joined with another
        ' table string, names the range whose columns are hidden.
        strColumn = Split(WorkbookView1.ActiveWorksheet.Cells(1, i).Address, StringTable.GetString(1771146887))(1)
        strColumn = strColumn & StringTable.GetString(1771124106)

        WorkbookView1.ActiveWorksheet.Cells(strColumn).Columns.Hidden = True

        For col = 1 To 4
            WorkbookView1.SetRowHeight(col, 254)
        Next col
        WorkbookView1.SetPrintReady(False)

        ' Selecting and then activating the same cell keeps the selection and the active cell
        ' together.
        WorkbookView1.SelectRange(5 + доп + ReportBuilder.CurrentIndex, 2, 5 + доп + ReportBuilder.CurrentIndex, 2)
        WorkbookView1.ActivateCell(5 + доп + ReportBuilder.CurrentIndex, 2)
        WorkbookView1.NoOpSelection()

        Exit Sub
ErrHand:
        ConfigFileLoader.ErrorFlag = 1

    End Sub

    ''' <summary>
    ''' Passes the form to the layout recorder on every resize.
    ''' </summary>
    Private Sub ReportForm3_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        Call m_ReSize.ReportFormName(Me)
    End Sub

    Private Sub launchMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles launchMenuItem.Click
        ' Starts the command from the string table with normal focus and does not wait for it to
        ' exit.
        Call Shell(StringTable.GetString(1771171977), AppWinStyle.NormalFocus, False, -1)
    End Sub

    Private Sub btnBakToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        WorkbookView1.NoOpReset()
    End Sub

    Private Sub btnСохранитьToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        WorkbookView1.NoOpAction()
    End Sub

    Private Sub ВставитьСпециальноToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        WorkbookView1.PasteSpecial(CType(8, SpreadsheetGear.PasteType), CType(0, SpreadsheetGear.PasteOperation), True, False)
    End Sub

    ''' <summary>
    ''' The Print menu runs exactly the same layout-and-print path as the button.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        btnПоследЛист_Click(Nothing, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Overload with no parameters so that code can invoke the print path without event arguments.
    ''' </summary>
    Private Sub btnПоследЛист_Click()
        btnПоследЛист_Click(Nothing, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Saves WorkbookView1 under BasePath in ReportBuilder.SaveFormat and then hides the form
    ''' rather than closing it. There is no error handler, so a failed save propagates to the
    ''' caller.
    ''' </summary>
    Private Sub mnuДокумент2003ToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim strPath As String = ""
        strPath = ReportBuilder.BasePath & StringTable.GetString(1771174314)
        Call WorkbookView1.SaveWorkbookAs(strPath, ReportBuilder.SaveFormat)
        GetInstance().Visible = False
    End Sub

    ''' <summary>
    ''' Captures the current directory first and restores its drive and directory at RestoreDir, so
    ''' any directory change made meanwhile does not persist. The loop scans row 3 from ColumnLimit
    ''' back to column 3 and stops at the first non-empty cell text.
    ''' </summary>
    Private Sub FindLastColumn()
        Dim lastColumn As Integer = 0
        Dim strPath As String = ""
        On Error GoTo ErrHand
        strPath = CurDir()
        For lastColumn = WorkbookView1.ColumnLimit To 3 Step -1
            If Len(WorkbookView1.GetCellValueText(3, lastColumn)) <> 0 Then
                Exit For
            End If
        Next
        ReportBuilder.ReportFileName = ReportBuilder.ReportTitle & StringTable.GetString(1771124103)
RestoreDir:
        ChDrive(strPath)
        ChDir(strPath)
        Exit Sub
ErrHand:
        ' Restores the directory after an error only when ErrorNumber equals ErrorResume;
        ' otherwise it returns with the directory as it is.
        If ConfigFileLoader.ErrorNumber = ConfigFileLoader.ErrorResume Then
            GoTo RestoreDir
        End If
    End Sub

    ''' <summary>
    ''' Saves backupView's workbook, not WorkbookView1's, as Open XML; cancelling the dialog does
    ''' nothing.
    ''' </summary>
    Private Sub ОтчетToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ОтчетToolStripMenuItem.Click
        saveDialog.Title = StringTable.GetString(1771124203)
        saveDialog.InitialDirectory = ReportBuilder.BasePath
        saveDialog.FileName = StringTable.GetString(1771124173)
        saveDialog.Filter = StringTable.GetString(1771124008)
        If saveDialog.ShowDialog() = DialogResult.OK Then
            backupView.ActiveWorkbook.SaveAs(saveDialog.FileName, SpreadsheetGear.FileFormat.OpenXMLWorkbook)
        End If
    End Sub

    ''' <summary>
    ''' Holds the view lock for the dialog and the print, and the Finally releases it on every path.
    ''' Using disposes the print document, and any exception, including a failed cast of the active
    ''' sheet, is shown in a message box.
    ''' </summary>
    Private Sub PrintActiveSheet(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)
        view.GetLock()
        Try
            Using printDocument As WorkbookPrintDocument = CreateSheetPrintDocument(view.ActiveWorkbook)
                Dim printDialog As New PrintDialog()
                printDialog.Document = printDocument
                ' IntPtr.Size above 4 means a 64-bit process, where the standard PrintDialog may
                ' not appear unless UseEXDialog is set.
                If IntPtr.Size > 4 Then
                    printDialog.UseEXDialog = True
                End If
                printDocument.DocumentName = ReportBuilder.ReportTitle & StringTable.GetString(1771123984)
                If printDialog.ShowDialog(Me) = DialogResult.OK Then
                    printDocument.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as PrintActiveSheet, but it prints the entire active workbook instead of one
    ''' sheet.
    ''' </summary>
    Public Sub PrintWorkbookView(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)
        view.GetLock()
        Try
            Using printDocument As WorkbookPrintDocument = CreateWorkbookPrintDocument(view.ActiveWorkbook)
                Dim printDialog As New PrintDialog()
                printDialog.Document = printDocument
                If IntPtr.Size > 4 Then
                    printDialog.UseEXDialog = True
                End If
                printDocument.DocumentName = ReportBuilder.ReportTitle & StringTable.GetString(1771123984)
                If printDialog.ShowDialog(Me) = DialogResult.OK Then
                    printDocument.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Prints one item, the active sheet. The CType throws when the active sheet is not a
    ''' worksheet, and the caller's Catch reports that.
    ''' </summary>
    Private Function CreateSheetPrintDocument(ByVal workbook As IWorkbook) As WorkbookPrintDocument
        Dim printables As New List(Of IPrintable)
        Dim sheet As IWorksheet = CType(workbook.ActiveSheet, IWorksheet)
        printables.Add(sheet)
        Return New WorkbookPrintDocument(printables)
    End Function

    ''' <summary>
    ''' Wraps the whole workbook as a single printable, so every sheet prints.
    ''' </summary>
    Private Function CreateWorkbookPrintDocument(ByVal workbook As IWorkbook) As WorkbookPrintDocument
        Dim printables As New List(Of IPrintable)
        Dim book As IWorkbook = workbook
        printables.Add(book)
        Return New WorkbookPrintDocument(printables)
    End Function

    Private Sub мастерСжатияToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The batch count comes through Val, so non-numeric text gives 0. The loop then runs no
    ''' passes, but the start and end lines are still logged and the cleanup still runs. The CInt
    ''' conversion sits before the Try, so an OverflowException from it is not handled here.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonX1.Click
        ReportBuilder.RunCount = CInt(Val(countTextBox.Text))
        Try
            ReportBuilder.RunStage = 1
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771124088) & CStr(Now))
            MainForm4.GetInstance().ValidateAndProcess(Nothing, New System.EventArgs())
            ' ReportBuilder.RunIndex is the loop counter itself, so other forms can read the
            ' current pass. A count of 3 calls RunFirstPass once, RunNextPass twice, and
            ' GenerateReport then BuildReport three times.
            For ReportBuilder.RunIndex = 1 To ReportBuilder.RunCount
                ReportBuilder.RunStage = 1
                If ReportBuilder.RunIndex = 1 Then
                    Calculator.GetInstance().RunFirstPass(Nothing, New System.EventArgs())
                Else
                    Calculator.GetInstance().RunNextPass(Nothing, New System.EventArgs())
                End If
                MainForm7.GetInstance().GenerateReport(Nothing, New System.EventArgs())
                ReportForm.GetInstance().BuildReport(Nothing, New System.EventArgs())
            Next
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771124411) & CStr(Now))
            ' The MainForm7 and ReportForm instances are closed and cleared so the next batch
            ' builds them fresh. An exception inside the loop skips all of this cleanup and shows
            ' only a message box.
            MainForm7.GetInstance().Close()
            MainForm7.SetInstance(Nothing)
            ReportForm.GetInstance().Close()
            ReportForm.SetInstance(Nothing)
            Calculator.GetInstance().FinishRun(Nothing, New System.EventArgs())
            MainForm4.GetInstance().ResetCounters(Nothing, New System.EventArgs())
        Catch ex As Exception
            MsgBox(StringTable.GetString(1771124465) & ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a new combo chart to the view's active worksheet on every call, so calling it again
    ''' adds another chart. The source is a table string plus ReportBuilder.ChartLastRow. Errors are
    ''' written to the log file, not shown, and the Finally releases the lock.
    ''' </summary>
    Private Sub BuildChart(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)
        view.GetLock()
        Try
            Dim worksheet As IWorksheet = view.ActiveWorksheet
            Dim windowInfo As IWorksheetWindowInfo = worksheet.WindowInfo
            Dim cells As IRange = worksheet.Cells
            Dim sourceAddress As String = StringTable.GetString(1771124268) & CStr(ReportBuilder.ChartLastRow)
            ' Converts grid positions to points, so the chart spans columns 4 to 15 and rows 30 to
            ' 58, with its width and height taken from the differences.
            Dim chartLeft As Double = windowInfo.ColumnToPoints(4.0)
            Dim chartTop As Double = windowInfo.RowToPoints(30.0)
            Dim chartRight As Double = windowInfo.ColumnToPoints(15.0)
            Dim chartBottom As Double = windowInfo.RowToPoints(58.0)
            Dim chart As IChart = worksheet.Shapes.AddChart(chartLeft, chartTop, chartRight - chartLeft, chartBottom - chartTop).Chart
            Dim source As IRange = cells(sourceAddress)
            chart.SetSourceData(source, CType(0, SpreadsheetGear.Charts.RowCol))
            chart.ChartType = CType(39, SpreadsheetGear.Charts.ChartType)
            chart.ChartArea.Font.Name = StringTable.GetString(1771124281)
            chart.ChartArea.Font.Size = 8.0
            chart.HasTitle = True
            chart.ChartTitle.Text = StringTable.GetString(1771124279) & ReportBuilder.ReportName
            chart.ChartTitle.Font.Size = 20.0
            Dim seriesCollection As ISeriesCollection = chart.SeriesCollection
            ' The source range must yield at least three series; with fewer, indexing throws and
            ' only a log line is written.
            Dim firstSeries As ISeries = seriesCollection(0)
            Dim secondSeries As ISeries = seriesCollection(1)
            Dim thirdSeries As ISeries = seriesCollection(2)
            secondSeries.ChartType = CType(16, SpreadsheetGear.Charts.ChartType)
            thirdSeries.ChartType = CType(16, SpreadsheetGear.Charts.ChartType)
            firstSeries.ChartType = CType(41, SpreadsheetGear.Charts.ChartType)
            firstSeries.HasDataLabels = True
            firstSeries.DataLabels.Position = CType(6, SpreadsheetGear.Charts.DataLabelPosition)
            ' The first series uses the secondary value axis, and its CadetBlue fill matches that
            ' axis's bold CadetBlue tick labels.
            firstSeries.AxisGroup = SpreadsheetGear.Charts.AxisGroup.Secondary
            secondSeries.Format.Fill.ForeColor.RGB = SpreadsheetGear.Colors.Green
            thirdSeries.Format.Fill.ForeColor.RGB = SpreadsheetGear.Colors.Gray
            firstSeries.Format.Fill.ForeColor.RGB = SpreadsheetGear.Colors.CadetBlue
            chart.Legend.Position = CType(0, SpreadsheetGear.Charts.LegendPosition)
            Dim categoryAxis As IAxis = chart.Axes(SpreadsheetGear.Charts.AxisType.Category)
            categoryAxis.CategoryType = CType(1, SpreadsheetGear.Charts.CategoryType)
            categoryAxis.TickLabelPosition = CType(1, SpreadsheetGear.Charts.TickLabelPosition)
            ' Category labels are rotated -60 degrees so that long category names fit below the
            ' plot.
            categoryAxis.TickLabels.Orientation = -60
            categoryAxis.HasTitle = True
            categoryAxis.AxisTitle.Text = StringTable.GetString(1771124251)
            Dim valueAxis As IAxis = chart.Axes(SpreadsheetGear.Charts.AxisType.Value, SpreadsheetGear.Charts.AxisGroup.Primary)
            valueAxis.HasTitle = True
            valueAxis.AxisTitle.Text = StringTable.GetString(1771124329)
            Dim secondaryAxis As IAxis = chart.Axes(SpreadsheetGear.Charts.AxisType.Value, SpreadsheetGear.Charts.AxisGroup.Secondary)
            secondaryAxis.HasTitle = True
            secondaryAxis.AxisTitle.Text = StringTable.GetString(1771124338)
            secondaryAxis.TickLabels.Font.Color = SpreadsheetGear.Colors.CadetBlue
            secondaryAxis.TickLabels.Font.Bold = True
        Catch ex As Exception
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771124315) & ex.Message)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Each click adds another chart to backupView; earlier charts are kept.
    ''' </summary>
    Private Sub ChartToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Call BuildChart(backupView)
    End Sub

End Class
