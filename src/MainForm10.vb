' Builds, formats, prints, saves and copies a report sheet in the SpreadsheetGear view ReportView,
' as a child window of the AppHost MDI frame. Data comes from the sheets of MainForm5's
' WorkbookHost, a helper workbook in HelperView and many shared ReportBuilder fields, so state
' moves through those fields rather than through parameters. The constructor runs InitializeView
' to format the blank sheet. BuildButton_Click then fills either one period in column 2 or one
' column per data row, and finishes with CopyReportImage. In Figure20 mode 2 the build goes to
' RunAllButton_Click, which calls BuildMonthSummary once per month, and each later activation of
' the form appends one summary row. PrintButton_Click works out the filled block, sets page
' options and hands over to PrintActiveSheet.
Imports SpreadsheetGear
Imports SpreadsheetGear.Drawing.Printing
Imports SpreadsheetGear.Windows.Forms

''' <summary>
''' New is public, so more than one form can exist. The constructor stores a form in defaultInstance
''' only when GetInstance is building it or when this class declares the assembly entry point.
''' </summary>
Public NotInheritable Class MainForm10
    'singleton instance
    Private Shared defaultInstance As MainForm10
    ''' <summary>
    ''' True only while GetInstance runs the constructor. The constructor reads it to know that it
    ''' should store itself as defaultInstance.
    ''' </summary>
    Private Shared initializingDefaultInstance As Boolean

    ''' <summary>
    ''' One recorder per form. InitializeView records the control layout with it, and every Resize
    ''' passes the form to it again.
    ''' </summary>
    Private layoutRecorder As ControlLayoutRecorder = New ControlLayoutRecorder()
    Private _disposeRequested As Boolean = False

    'constructor
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        'set up MDI parent
        Me.MdiParent = AppHost.GetInstance()

        'Synchronize the singleton instance
        If defaultInstance Is Nothing Then
            ' GetInstance is building this form, so it becomes the shared instance at once, before
            ' InitializeView runs below.
            If initializingDefaultInstance Then
                defaultInstance = Me
            Else
                Try
                    ' Any other instance registers itself only if its class declares the assembly
                    ' entry point. If EntryPoint is Nothing, the member access throws, the empty
                    ' Catch swallows it, and the form stays unregistered.
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        defaultInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        ' DesignMode is checked so that the designer does not run InitializeView, which reads
        ' ReportBuilder and formats the sheet.
        If Not Me.DesignMode Then
            InitializeView(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Builds a new form when there is none or when the last one was disposed, for example after
    ''' Close. The constructor already stores the new form while the flag is set, and the assignment
    ''' here stores the same object again.
    ''' </summary>
    Public Shared Function GetInstance() As MainForm10
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            initializingDefaultInstance = True
            defaultInstance = New MainForm10()
            initializingDefaultInstance = False
        End If

        Return defaultInstance
    End Function

    ''' <summary>
    ''' Only swaps the reference and closes nothing. Passing Nothing makes the next GetInstance call
    ''' build a new form.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal instance As MainForm10)
        defaultInstance = instance
    End Sub

    ''' <summary>
    ''' The body is empty, so clicking HiddenButton or calling InvokeHiddenButton changes nothing.
    ''' </summary>
    Private Sub HiddenButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HiddenButton.Click
    End Sub

    ''' <summary>
    ''' Closes the related forms and clears the shared instance, so GetInstance builds a new form
    ''' next time. It also zeroes Figure20 and Counter47.
    ''' </summary>
    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        ' The object that Calculator.dxc() returns is closed first and then has its WindowState
        ' set. The calls are kept in this order.
        Calculator.dxc().Close()
        Calculator.dxc().WindowState = FormWindowState.Maximized
        ' GetInstance is used rather than Me. If the shared form is already disposed, a new one is
        ' built here and closed at once before SetInstance drops the reference.
        GetInstance().Close()
        SetInstance(Nothing)
        FormType17.dip().Close()
        FormType17.dip(Nothing)
        ' InitializeView, BuildButton_Click, SaveAsMenuItem_Click and MainForm10_Activated branch
        ' on Figure20 values 1 and 2. Zero matches neither branch, so the next form opens in the
        ' plain layout.
        ReportBuilder.Figure20 = 0
        ReportBuilder.Counter47 = 0

        ' The MDI frame is refreshed last, after every related form has been closed.
        AppHost.GetInstance().RefreshScreen()
    End Sub

    ''' <summary>
    ''' Also runs from PrintAgain and PrintReport with a Nothing sender, and it recomputes the whole
    ''' print area each time. It finds the last useful column and row, sets margins, footer,
    ''' orientation and paper size, and then prints the active sheet. Any runtime error jumps to
    ''' ErrorHandler, which copies ConfigFileLoader.zj and zk into locals and leaves without
    ''' printing and without a message.
    ''' </summary>
    Public Sub PrintButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        Dim row, lastColumn, col As Integer
        Dim lastRow As Integer = 0
        Dim i As Integer
        Dim maxRow As Integer = 0
        Dim filledCount As Integer
        Dim lastFilledColumn As Integer = 0
        col = 0
        row = 0
        lastColumn = 0
        Dim titleOffset As Integer = 0
        i = 0
        filledCount = 0
        Dim errorNumber As Integer
        Dim errorHandled As Boolean

        On Error GoTo ErrorHandler
        filledCount = 0
        Dim pageSetup As IPageSetup

        ' Counts the items from 1 to ItemCount whose trimmed text is not empty. An ItemCount of 0
        ' leaves filledCount at 0.
        For i = 1 To ReportBuilder.ItemCount
            If Len(Trim(ReportBuilder.ItemTexts(i))) > 0 Then
                filledCount = filledCount + 1
            End If
        Next i

        ' When the upper-cased text of cell (3, 1) contains the table text, titleOffset becomes 1
        ' and the header rows scanned below move down by one, from 3-4 to 4-5.
        If InStr(1, UCase(ReportView.GetCellValueText(3, 1)), StringTable.drh(1771100365)) > 0 Then
            titleOffset = 1
        End If

        ' Category 2 uses one label column plus one column per filled item. Three filled items
        ' give 4 here, and the floor below raises that to 5.
        If ReportBuilder.Category = 2 Then
            lastColumn = 1 + filledCount
        Else
            ' In other categories, a ColumnLimit under 10 is used as it is. A ColumnLimit of 10 or
            ' more starts at 6 and can grow from the header scan.
            If ReportView.ColumnLimit < 10 Then
                lastColumn = ReportView.ColumnLimit
            Else
                lastColumn = 6
            End If
            If lastColumn = 6 Then
                ' Each header row is scanned from ColumnLimit down to 2 and stops at its first
                ' non-blank cell. A later row that finds a cell overwrites the earlier result. Row
                ' 3 filled to column 8 and row 4 to column 7 give 7. If row 4 is blank, the 8 from
                ' row 3 stays.
                For row = 3 + titleOffset To 4 + titleOffset
                    For col = ReportView.ColumnLimit To 2 Step -1
                        If Len(Trim(ReportView.GetCellValueText(row, col))) <> 0 Then
                            lastFilledColumn = col
                            Exit For
                        End If
                    Next col
                Next row
                ' The scan can only widen the area past 6 and never narrows it.
                If lastFilledColumn > 6 Then
                    lastColumn = lastFilledColumn
                End If
            End If
        End If

        ' Every printout covers at least columns 1 to 5.
        If lastColumn < 5 Then
            lastColumn = 5
        End If

        ' One row per InputLines entry after the four header rows, capped at RowLimit. An upper
        ' bound of 20 gives 24, unless RowLimit is smaller.
        maxRow = UBound(ReportBuilder.InputLines, 1) + 4
        If maxRow > ReportView.RowLimit Then
            maxRow = ReportView.RowLimit
        End If

        ' Each column from 2 to lastColumn is read upward from maxRow to row 5 until a cell
        ' compares greater than 0. lastRow keeps the lowest such row found in any column, so one
        ' long column sets the depth for all.
        For col = 2 To lastColumn
            For row = maxRow To 5 Step -1
                If ReportView(row, col) > 0 Then
                    If row > lastRow Then
                        lastRow = row
                    End If
                    Exit For
                End If
            Next row
        Next col

        ' Two spare rows are added. If no cell was found, lastRow is 0 + 2 = 2, which is below 5,
        ' so the whole RowLimit is printed instead.
        lastRow = lastRow + 2
        If lastRow < 5 Then
            lastRow = ReportView.RowLimit
        End If

        ReportView.FitToWidth(False)
        ReportView.NoOpSetting(False)
        ReportView.LeftMargin = 0.5
        ReportView.RightMargin = 0.5
        ReportView.TopMargin = 0.5
        ReportView.PrintScale(0.5)
        ReportView.UnsupportedFactor(0.3)
        ' The footer is cleared on every run and gets BasePath after the table text only for
        ' ReportKind 1, so an old footer never carries over.
        ReportView.CenterFooter = String.Empty
        ReportView.CenterFooter = String.Empty
        If ReportBuilder.ReportKind = 1 Then
            ReportView.CenterFooter = StringTable.drh(1771123795) & ReportBuilder.BasePath
        End If
        ReportView.CenterHeader = String.Empty

        ' Both tests must hold for landscape. Sixteen columns with CurrentIndex 20 stay portrait,
        ' and sixteen columns with CurrentIndex 3 turn landscape.
        If lastColumn > 15 And lastColumn > ReportBuilder.CurrentIndex Then
            ReportView.LandscapeOrientation = True
        Else
            ReportView.LandscapeOrientation = False
        End If

        ' AddPrintable and SetFitToPages take no range of their own and are called while the block
        ' from (1, 1) to (lastRow, lastColumn) is selected.
        ReportView.SelectRange(1, 1, lastRow, lastColumn)

        ReportView.AddPrintable()

        ReportView.SetFitToPages(400, True, 1, 1)

        ' The selection then goes back to the current item, at row 5 + CurrentIndex in column 2,
        ' so CurrentIndex 3 lands on row 8.
        ReportView.SelectRange(5 + ReportBuilder.CurrentIndex, 2, 5 + ReportBuilder.CurrentIndex, 2)

        ReportView.ActivateCell(5 + ReportBuilder.CurrentIndex, 2)
        ReportView.NoOpSelection()
        ' Paper size is set on the active worksheet's PageSetup: Legal when ExtendedFlag is not
        ' zero and Letter when it is zero.
        pageSetup = ReportView.ActiveWorksheet.PageSetup
        If ReportBuilder.ExtendedFlag <> 0 Then
            pageSetup.PaperSize = SpreadsheetGear.PaperSize.Legal
        Else
            pageSetup.PaperSize = SpreadsheetGear.PaperSize.Letter
        End If
        ' The same Entry87 text and suffix become the document name inside PrintActiveSheet.
        ReportView.SheetTitle(ReportBuilder.Entry87 & StringTable.drh(1771304721))
        PrintActiveSheet(ReportView)

        ' Focus is given through GetInstance, so it goes to the shared form's view.
        GetInstance().ReportView.Focus()
        Exit Sub

' Reached only on an error. The routine then ends here, so the statements after the failing one,
' printing included, are skipped.
ErrorHandler:
        errorNumber = ConfigFileLoader.zj
        errorHandled = ConfigFileLoader.zk
    End Sub

    Private Sub NoAction()
    End Sub

    Private Sub CopyMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click
        ' These go through GetInstance, so they act on the shared form's view even if the menu
        ' belongs to another instance.
        GetInstance().ReportView.CopySelection()
    End Sub

    Private Sub CutMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutMenuItem.Click
        GetInstance().ReportView.CutSelection()
    End Sub

    Private Sub DeleteColumnMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteColumnMenuItem.Click
        Dim columnNumber As Long
        ' The +1 here and the -1 below cancel out, so the whole column of the active cell is
        ' deleted and the columns to its right shift left.
        columnNumber = ReportView.ActiveCell.Column + 1
        ReportView.ActiveWorksheet.Cells(0, CInt(columnNumber - 1), 0, CInt(columnNumber - 1)).EntireColumn.Delete()
    End Sub

    Private Sub DeleteRowMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteRowMenuItem.Click
        Dim rowNumber As Long
        ' As with columns, the offsets cancel: the active cell's whole row is deleted and the rows
        ' below move up.
        rowNumber = ReportView.ActiveCell.Row + 1
        ReportView.ActiveWorksheet.Cells(CInt(rowNumber - 1), 0, CInt(rowNumber - 1), 0).EntireRow.Delete()
    End Sub

    Private Sub InvokeHiddenButton(ByVal sender As Object, ByVal e As System.EventArgs)
        HiddenButton_Click(Nothing, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Called from the constructor with Nothing arguments. It sets ColumnLimit to 10, applies the
    ''' titles for Figure20 mode 1 or 2, and formats the data area, column widths, fonts and header
    ''' row heights. It also hides the column after the used range and selects the current item's
    ''' cell. Any error sets ErrorFlag to 1 and Resume Next skips only the failing statement, so
    ''' later formatting still runs.
    ''' </summary>
    Private Sub InitializeView(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer = 0
        Dim k As Integer
        Dim sheets As IWorksheets
        Dim hiddenColumn As String
        Dim rowOffset As Integer = 0
        k = 0

        ' The parent is set again here even though the constructor has just set it.
        Me.MdiParent = AppHost.GetInstance()

        On Error GoTo ErrorHandler
        layoutRecorder.RecordControlLayout(Me)
        ' This fixed limit of 10 drives the header selection, the column loop and the data ranges
        ' that follow.
        ReportView.ColumnLimit = 10

        ' In mode 1 the MDI frame caption is set twice, and the second value, with ReportName
        ' appended, is the one that remains.
        If ReportBuilder.Figure20 = 1 Then
            Me.MdiParent.Text = StringTable.drh(1771304804)
            BuildButton.Text = StringTable.drh(1771304768)
            AllRowsCheckBox.Text = StringTable.drh(1771303087)
            Me.MdiParent.Text = StringTable.drh(1771303090) & ReportBuilder.ReportName

            ' Rows 1 to 4 across all ColumnLimit columns become bold for the titles.
            ReportView.SelectRange(1, 1, 4, ReportView.ColumnLimit)
            ReportView.SetFontBold(True)

            ReportView.HeadingsVisible = False
            ReportView.ShowHeadings = False
        End If

        ' Mode 2 hides AllRowsCheckBox and captions the shared form rather than the frame.
        If ReportBuilder.Figure20 = 2 Then
            BuildButton.Text = StringTable.drh(1771303061)
            AllRowsCheckBox.Visible = False

            GetInstance().Text = StringTable.drh(1771303157) & ReportBuilder.ReportName

            ReportView.SelectRange(1, 1, 4, ReportView.ColumnLimit)
            ReportView.SetFontBold(True)

            ReportView.HeadingsVisible = False
            ReportView.ShowHeadings = False

            ' Entry24 is copied from a control on FormType17.dip(). RunAllButton_Click refuses to
            ' run unless Entry24 equals its table text.
            ReportBuilder.Entry24 = FormType17.dip().__n5e1eacc25ff07373711d03ba.Text
        End If

        ReportView.ShowWorkbookTabs(1)

        ' Headings are made visible here in every mode, after either branch above hid them.
        ReportView.HeadingsVisible = True
        ReportView.ShowHeadings = True

        ' The data area from row 5, column 2 to RowLimit and ColumnLimit receives the number
        ' format on the next statement.
        ReportView.SelectRange(5, 2, ReportView.RowLimit, ReportView.ColumnLimit)

        ReportView.NumberFormat = StringTable.drh(1771100182)

        Dim lastColumn As Long
        Dim workbook As IWorkbook
        Dim columnCount As Long

        ' GetCellText is called with each column number from 1 to ColumnLimit and 3500. Column 1
        ' is then called again with 2800, which is the last call for it.
        For i = 1 To ReportView.ColumnLimit
            ReportView.GetCellText(i, 3500)
        Next i

        ReportView.GetCellText(1, 2800)

        ReportView.SelectRange(5, 2, ReportView.RowLimit, ReportView.ColumnLimit)

        ' Values in the data columns are right-aligned, while column 1, which holds labels, is
        ' left-aligned. Both are aligned to the bottom.
        ReportView.ApplyAlignment(HAlign.Right, False, VAlign.Bottom, 0)
        ReportView.SelectRange(5, 1, ReportView.RowLimit, 1)

        ReportView.ApplyAlignment(HAlign.Left, False, VAlign.Bottom, 0)

        workbook = ReportView.ActiveWorkbook
        sheets = workbook.Worksheets

        ReportView.SetPrintReady(False)
        ' Row and column counts of sheet 0's used range minus one give the last zero-based index.
        ' A used range of 20 rows by 10 columns covers Cells(0, 0, 19, 9).
        ReportView.ActiveWorksheet.Cells(0, 0, sheets(0).UsedRange.RowCount - 1, sheets(0).UsedRange.ColumnCount - 1).VerticalAlignment = VAlign.Bottom
        ' The same counts are passed without the minus one, because this helper is called with
        ' numbers that start at 1.
        ReportView.SelectRange(1, 1, sheets(0).UsedRange.RowCount, sheets(0).UsedRange.ColumnCount)
        ReportView.SetFontName(StringTable.drh(1771175933))
        ReportView.SetFontSize(12)

        columnCount = ReportView.ActiveWorksheet.UsedRange.ColumnCount

        lastColumn = columnCount

        ' The cell at zero-based row 1 and column index equal to the used column count lies just
        ' right of the used range when that range starts in column A. Ten used columns point to
        ' the eleventh column.
        hiddenColumn = ReportView.ActiveWorksheet.Cells(1, CInt(lastColumn)).Address
        ' The address is split on a table text and its second piece is kept. Another table text is
        ' then appended to form the reference whose columns are hidden.
        hiddenColumn = Split(ReportView.ActiveWorksheet.Cells(1, CInt(lastColumn)).Address, StringTable.drh(1771146887))(1)
        hiddenColumn &= StringTable.drh(1771124106)

        ReportView.ActiveWorksheet.Cells(hiddenColumn).Columns.Hidden = True

        ' Header rows 1 to 4 get height 254 through SetRowHeight.
        For k = 1 To 4
            ReportView.SetRowHeight(k, 254)
        Next k

        ReportView.SetPrintReady(False)

        ' rowOffset is still 0 here, so the cursor goes to row 5 + CurrentIndex in column 2, which
        ' is row 5 when CurrentIndex is 0.
        ReportView.SelectRange(5 + rowOffset + ReportBuilder.CurrentIndex, 2, 5 + rowOffset + ReportBuilder.CurrentIndex, 2)

        ReportView.ActivateCell(5 + rowOffset + ReportBuilder.CurrentIndex, 2)
        ReportView.NoOpSelection()
        ReportBuilder.Counter58 = 0
        Exit Sub

ErrorHandler:
        ConfigFileLoader.ErrorFlag = 1
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs on every resize, including those during creation, and passes the form to the recorder.
    ''' </summary>
    Private Sub MainForm10_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        layoutRecorder.ReportFormName(Me)
    End Sub

    Private Sub LaunchMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LaunchMenuItem.Click
        ' Starts an external program named by a StringTable entry with normal focus and returns
        ' without waiting for it.
        Call Shell(StringTable.drh(1771171977), AppWinStyle.NormalFocus)
    End Sub

    Private Sub ResetMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetMenuItem.Click
        ReportView.NoOpReset()
    End Sub

    Private Sub RunNoOpAction(ByVal sender As Object, ByVal e As System.EventArgs)
        ReportView.NoOpAction()
    End Sub

    Private Sub PasteMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteMenuItem.Click
        ' Pastes the clipboard contents using the paste type cast from the integer 8, with no
        ' arithmetic combining, and with the two flags as given.
        ReportView.PasteSpecial(CType(8, SpreadsheetGear.PasteType), SpreadsheetGear.PasteOperation.None, True, False)
    End Sub

    Private Sub PrintAgain(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A full rerun of PrintButton_Click, so the print area is computed again rather than
        ' reused.
        Call PrintButton_Click(Nothing, New System.EventArgs())
    End Sub

    Private Sub PrintReport()
        Call PrintButton_Click(Nothing, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Saves the workbook under BasePath with a name from the table, passing ReportBuilder.ceg as
    ''' the second argument. The shared form is then hidden, not closed, so GetInstance keeps
    ''' returning that hidden form.
    ''' </summary>
    Private Sub SaveWorkbookCopy(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim fileName As String = String.Empty

        fileName = ReportBuilder.BasePath & StringTable.drh(1771174314)
        ReportView.SaveWorkbookAs(fileName, ReportBuilder.ceg)
        GetInstance().Visible = False
    End Sub

    Private Sub UpdateWorkbookFileName()
        Dim col As Integer = 0
        Dim currentDirectory As String = String.Empty

        On Error GoTo ErrorHandler
        ' The current directory is saved first so the RestoreDirectory block can return to it.
        ' ChDrive uses the first character of that path as the drive.
        currentDirectory = CurDir()

        col = ReportView.ColumnLimit

        ' Scans row 3 from ColumnLimit down to column 3 and stops at the first non-empty cell. If
        ' none is found, col ends at 2.
        For col = col To 3 Step -1
            If Len(ReportView.GetCellValueText(3, col)) <> 0 Then Exit For
        Next
        ' chc becomes Entry87 followed by a table suffix.
        ReportBuilder.chc = ReportBuilder.Entry87 & StringTable.drh(1771124103)

RestoreDirectory:
        ChDrive(currentDirectory)
        ChDir(currentDirectory)
        Exit Sub

ErrorHandler:
        ' The directory is restored only when zj equals CInt(zk). Otherwise the routine ends
        ' without restoring it.
        If ConfigFileLoader.zj = CInt(ConfigFileLoader.zk) Then GoTo RestoreDirectory
    End Sub

    Private Sub SaveAsMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveAsMenuItem.Click
        SaveDialog.Title = StringTable.drh(1771303126)
        SaveDialog.InitialDirectory = ReportBuilder.BasePath

        ' Mode 1 proposes a fixed file name, and other modes build one around the number in
        ' Flags(11).
        If ReportBuilder.Figure20 = 1 Then
            SaveDialog.FileName = StringTable.drh(1771302966)
        Else
            SaveDialog.FileName = StringTable.drh(1771302928) & CStr(ReportBuilder.Flags(11)) & StringTable.drh(1771303024)
        End If

        SaveDialog.Filter = StringTable.drh(1771124008)

        ' Cancelling the dialog saves nothing. OK saves the whole workbook in the format cast from
        ' the integer 2, replacing any file the user picked.
        If SaveDialog.ShowDialog() = DialogResult.OK Then
            ReportView.ActiveWorkbook.SaveAs(SaveDialog.FileName, CType(2, SpreadsheetGear.FileFormat))
        End If
    End Sub

    ''' <summary>
    ''' GetLock is taken before the document is built and is released in Finally on every path:
    ''' print, cancel or exception. Any exception, including one from the document factory, appears
    ''' in a message box and is not passed on.
    ''' </summary>
    Private Sub PrintActiveSheet(ByRef view As WorkbookView)
        view.GetLock()
        Try
            Using doc As WorkbookPrintDocument = Me.CreateSheetPrintDocument(view.ActiveWorkbook)
                Dim dialog As New System.Windows.Forms.PrintDialog()
                dialog.Document = doc
                'use modern print dialog if using 64-bit Windows
                If IntPtr.Size > 4 Then dialog.UseEXDialog = True
                doc.DocumentName = ReportBuilder.Entry87 & StringTable.drh(1771304721)
                ' Print runs only after OK in the dialog. The Using block disposes the document
                ' whether or not it printed.
                If (dialog.ShowDialog(Me) = DialogResult.OK) Then
                    doc.Print()
                End If
            End Using
        Catch exception As Exception
            MessageBox.Show(Me, exception.Message, StringTable.drh(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same lock, dialog and error handling as PrintActiveSheet, but prints every sheet of
    ''' the workbook through CreateWorkbookPrintDocument.
    ''' </summary>
    Public Sub PrintWorkbook(ByRef view As WorkbookView)
        view.GetLock()
        Try
            Using doc As WorkbookPrintDocument = CreateWorkbookPrintDocument(view.ActiveWorkbook)
                Dim dialog As New System.Windows.Forms.PrintDialog()
                dialog.Document = doc
                'use modern print dialog if using 64-bit Windows
                If IntPtr.Size > 4 Then dialog.UseEXDialog = True
                doc.DocumentName = ReportBuilder.Entry87 & StringTable.drh(1771304721)
                If (dialog.ShowDialog(Me) = DialogResult.OK) Then
                    doc.Print()
                End If
            End Using
        Catch exception As Exception
            MessageBox.Show(Me, exception.Message, StringTable.drh(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the active sheet alone as the printable item. If that sheet is not an IWorksheet,
    ''' CType throws and the caller's Catch shows the message.
    ''' </summary>
    Private Function CreateSheetPrintDocument(ByVal workbook As IWorkbook) As WorkbookPrintDocument
        Dim members As New List(Of IPrintable)()

        'add only active sheet
        Dim worksheet As IWorksheet = CType(workbook.ActiveSheet, IWorksheet)
        members.Add(worksheet)
        Return New WorkbookPrintDocument(members)
    End Function

    ''' <summary>
    ''' The workbook itself is the only printable item, so all of its sheets print under their own
    ''' page setups.
    ''' </summary>
    Private Function CreateWorkbookPrintDocument(ByVal workbook As IWorkbook) As WorkbookPrintDocument
        Dim members As New List(Of IPrintable)()

        'add workbook
        Dim printedWorkbook As IWorkbook = workbook
        members.Add(printedWorkbook)
        Return New WorkbookPrintDocument(members)
    End Function

    ''' <summary>
    ''' Fills the report sheet. With AllRowsCheckBox cleared, one period goes in column 2; when it
    ''' is checked, each data row gets its own column. In Figure20 2 the work is handed to
    ''' RunAllButton_Click instead. Errors set ErrorFlag and resume at the next statement.
    ''' </summary>
    Private Sub BuildButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BuildButton.Click
        ' refYear and refPeriod come from sheet 3 of WorkbookHost, and rowYear and rowPeriod come
        ' from sheet 2. The all-rows branch compares them to detect rows that do not line up.
        Dim rowPeriod As String = Nothing
        Dim refYear As Integer = 0
        Dim refPeriod As String = Nothing
        Dim col, row, dataRow, lineIndex As Integer
        Dim fileName As String
        Dim periodText As String
        Dim checkRow, checkRow2 As Integer
        Dim year As Integer
        Dim mismatchShown As Integer
        Dim rowYear As Integer
        Dim cells As IRange
        Dim interior As IInterior

        If ReportBuilder.Figure20 = 2 Then
            ' Clearing Counter55 makes the first BuildMonthSummary pass take the dxh branch, which then
            ' sets Counter55 to 1.
            ReportBuilder.Counter55 = 0
            ' Entry24 is checked again after the run, and PurgeStatus is set to "1" only when it
            ' matches the table text.
            RunAllButton_Click(Nothing, Nothing)
            If ReportBuilder.Entry24 <> StringTable.drh(1771054976) Then
                MsgBox(StringTable.drh(1771293790))
            Else
                ReportBuilder.PurgeStatus = CStr(1)
            End If
            Exit Sub
        End If

        ' The handler is installed after the mode-2 branch, so errors raised inside
        ' RunAllButton_Click are not caught here.
        On Error GoTo ErrorHandler
        ' Counter58 counts builds for this form instance, and the second press closes the form instead
        ' of building again. InitializeView resets it to 0, so each new form allows one build.
        ReportBuilder.Counter58 = ReportBuilder.Counter58 + 1
        If ReportBuilder.Counter58 > 1 Then
            GetInstance().Close()
            Exit Sub
        End If

        ' Counter57 marks that the extra-block column was found. Clearing it here means the block shows
        ' only if this build finds it.
        ReportBuilder.Counter57 = 0

        ' Flags(10) becomes the first month from 1 to 12 whose MonthName appears in
        ' ConfigValues(5), ignoring case. MonthName follows the current culture. If no month
        ' matches, Flags(10) keeps its earlier value.
        For month As Short = 1 To 12
            If InStr(1, UCase(ReportBuilder.ConfigValues(5)), UCase(MonthName(month))) > 0 Then
                ReportBuilder.Flags(10) = month
                Exit For
            End If
        Next

        periodText = ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
        ' The year is taken from the last four characters through Val. Val stops at the first
        ' non-numeric character, so a text that does not end in digits gives 0 or part of a
        ' number.
        year = CInt(Val(Strings.Right(periodText, 4)))

        ' For month 12, the year drops by one when the period text contains the marker and its
        ' first two characters differ from the table text.
        If ReportBuilder.Flags(10) = 12 Then
            If InStr(periodText, StringTable.drh(1771173437)) <> 0 Then
                If Strings.Left(periodText, 2) <> StringTable.drh(1771152618) Then
                    year = year - 1
                End If
            End If
        End If

        ' Str puts a leading space before positive numbers and Trim removes it, so month 3 adds
        ' "3" and not " 3" between the table prefix and suffix.
        fileName = StringTable.drh(1771114547) & Trim(Str(ReportBuilder.Flags(10))) & Trim(Str(year)) & StringTable.drh(1771114496)
        fileName = ReportBuilder.BasePath & fileName

        If ReportBuilder.FileOrDirectoryExists(fileName) Then
            ' An existing file is opened into HelperView with Counter109, and its path is kept in
            ' bvr.
            HelperView.OpenWorkbook(fileName, ReportBuilder.Counter109)
            ReportBuilder.bvr = fileName
        End If

        ' bvr can still hold a path from an earlier build, so sheet 1 can be selected even when
        ' this build's file is missing.
        If ReportBuilder.bvr <> String.Empty Then
            HelperView.ActiveSheetIndex = 1
        End If

        ' Both tests run because And does not short-circuit. The InStr position is used as a
        ' Boolean, so any match counts as True.
        If ReportBuilder.FileOrDirectoryExists(fileName) And InStr(HelperView.GetCellValueText(2, 1), StringTable.drh(1771114880)) Then

            ' Scans from DefaultSpacing up to row 1, so the lowest matching line is the one used.
            ' Fields are cut at fixed 1-based positions: characters 21-28, 30-32 and 34-39. For
            ' Entry35, 8 characters are taken from position 53, 59 or 60, depending on the markers. On
            ' a short line Mid returns a shorter or empty string instead of failing.
            For lineIndex = HelperView.DefaultSpacing To 1 Step -1
                If InStr(1, HelperView.GetCellValueText(lineIndex, 1), StringTable.drh(1771114979)) > 0 Then
                    ReportBuilder.Entry32 = Mid(HelperView.GetCellValueText(lineIndex, 1), 21, 8)
                    ReportBuilder.Entry34 = Mid(HelperView.GetCellValueText(lineIndex, 1), 30, 3)
                    ReportBuilder.Entry33 = Mid(HelperView.GetCellValueText(lineIndex, 1), 34, 6)
                    If InStr(HelperView.GetCellValueText(lineIndex, 1), StringTable.drh(1771144363)) > 0 Then
                        ReportBuilder.Entry35 = Mid(HelperView.GetCellValueText(lineIndex, 1), 53, 8)
                    Else
                        ReportBuilder.Entry35 = Mid(HelperView.GetCellValueText(lineIndex, 1), 60, 8)
                        If InStr(HelperView.GetCellValueText(lineIndex, 1), StringTable.drh(1771150472)) > 0 Then
                            ReportBuilder.Entry35 = Mid(HelperView.GetCellValueText(lineIndex, 1), 59, 8)
                            ReportBuilder.Entry33 = StringTable.drh(1771150472)
                        End If
                    End If
                    ' bvq always copies Entry34, whichever branch set the other fields.
                    ReportBuilder.bvq = ReportBuilder.Entry34
                    ' One marker value of Entry33 is replaced by another table text, and Entry35
                    ' is read again from position 53.
                    If ReportBuilder.Entry33 = StringTable.drh(1771114957) Then
                        ReportBuilder.Entry33 = StringTable.drh(1771150468)
                        ReportBuilder.Entry35 = Mid(HelperView.GetCellValueText(lineIndex, 1), 53, 8)
                        ReportBuilder.bvq = ReportBuilder.Entry34
                        Exit For
                    End If
                    Exit For
                End If
            Next lineIndex

        End If
        ' Settings are loaded after the helper file has been parsed and before any value is
        ' written to the sheet.
        ConfigFileLoader.LoadSettingsFile()

        ' Single-period layout: labels in column 1 and values in column 2, rows 5 to 14, plus rows
        ' 17 to 20 when Counter57 > 0.
        If Not AllRowsCheckBox.Checked Then

            ReportView.ActiveSheetIndex = 0
            ReportView.SetPrintReady(True)
            ' Zero-based row 0, columns 0 to 1, is merged to hold the title that the next
            ' statement writes at row 1, column 1. Rows 2 and 3 follow the same pattern.
            ReportView.ActiveWorksheet.Cells(0, 0, 0, 1).Merge()
            ReportView.SetFormattedCell(1, 1, StringTable.drh(1771302977))
            ReportView.ActiveWorksheet.Cells(1, 0, 1, 1).Merge()
            ReportView.SetFormattedCell(2, 1, ReportBuilder.ReportName)
            ReportView.ActiveWorksheet.Cells(2, 0, 2, 1).Merge()

            ReportView.SetFormattedCell(3, 1, StringTable.drh(1771114852) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex))
            GetInstance().ReportView.ActiveWorksheet.Cells(0, 0, 2, 2).HorizontalAlignment = HAlign.Center
            ReportView.SetFormattedCell(4, 1, StringTable.drh(1771302996))
            ReportView.SetFormattedCell(4, 2, StringTable.drh(1771303353))

            cells = ReportView.ActiveWorksheet.Cells
            ' Three ranges named by table texts get fill colours.
            interior = cells(StringTable.drh(1771303307)).Interior
            interior.Color = Colors.LightGray
            interior = cells(StringTable.drh(1771303303)).Interior
            interior.Color = Colors.BlanchedAlmond
            interior = cells(StringTable.drh(1771303317)).Interior
            interior.Color = Colors.LimeGreen

            ' Rows 3 to 11 and columns 1 to 10 get size 11. GetCellText is then called with 10000
            ' for column 1 and with 4000 for columns 2 to 10.
            ReportView.SelectRange(3, 1, 11, 10)
            ReportView.SetFontSize(11)
            ReportView.GetCellText(1, 10000)
            ReportView.GetCellText(2, 4000)
            ReportView.GetCellText(3, 4000)
            ReportView.GetCellText(4, 4000)
            ReportView.GetCellText(5, 4000)
            ReportView.GetCellText(6, 4000)
            ReportView.GetCellText(7, 4000)
            ReportView.GetCellText(8, 4000)
            ReportView.GetCellText(9, 4000)
            ReportView.GetCellText(10, 4000)

            ' Row heights are auto-fitted for zero-based rows 3 to 13, and thin borders cover rows
            ' 3 to 15 in the two report columns.
            ReportView.ActiveWorksheet.Cells(3, 2, 13, 2).EntireRow.AutoFit()
            ReportView.ActiveWorksheet.Cells(3, 0, 15, 1).Borders.Weight = BorderWeight.Thin

            ' Figure14 to Figure16 are reset so that the extra block shows zero unless a matching
            ' column is found in this build.
            ReportBuilder.Figure14 = 0.0R
            ReportBuilder.Figure15 = 0.0R
            ReportBuilder.Figure16 = 0.0R

            MainForm5.GetInstance().WorkbookHost.ActiveSheetIndex = 3
            ' Sheet 3 is searched in column 2 from row 8 through ItemCount + 8 inclusive, which is
            ' ItemCount + 1 rows. The first match sets PurgeStatus to "1" and stops the search.
            For row = 8 To ReportBuilder.ItemCount + 8
                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, 2), StringTable.drh(1771303395)) Then
                    ReportBuilder.PurgeStatus = CStr(1)
                    Exit For
                End If
            Next

            ' row keeps the value left by the search above: the matching row, or ItemCount + 9
            ' when nothing matched. Each column overwrites Figure8 with the same cell (row, 3).
            For col = 1 To MainForm5.GetInstance().WorkbookHost.ActiveWorksheet.UsedRange.ColumnCount
                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771146851)) > 0 And
                        InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(7, col), StringTable.drh(1771068296)) > 0 Then
                    ReportBuilder.Figure11 = MainForm5.GetInstance().WorkbookHost(row, col)
                End If

                ReportBuilder.Figure8 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, 3)
            Next

            ' Sheet 2 is searched in the same way, and that search sets row for the figure columns
            ' below.
            MainForm5.GetInstance().WorkbookHost.ActiveSheetIndex = 2
            For row = 8 To ReportBuilder.ItemCount + 8
                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, 2), StringTable.drh(1771303395)) Then
                    ReportBuilder.PurgeStatus = CStr(1)
                    Exit For
                End If
            Next

            For col = 1 To MainForm5.GetInstance().WorkbookHost.ActiveWorksheet.UsedRange.ColumnCount
                ReportBuilder.Figure7 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, 3)
                ' Columns are read left to right and each match overwrites the figure, so the
                ' rightmost matching column gives the value. Figure9 needs one text in row 6 and
                ' the absence of another in row 5.
                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771303422)) > 0 And
                        InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(5, col), StringTable.drh(1771303375)) = 0 Then

                    ReportBuilder.Figure9 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, col)
                End If

                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771146851)) > 0 And
                       InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(7, col), StringTable.drh(1771068296)) > 0 Then
                    ReportBuilder.Figure10 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, col)
                End If

                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771303386)) Then
                    ReportBuilder.Figure12 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, col)
                End If

                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771136316)) Then
                    ReportBuilder.Figure17 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, col)
                End If
                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771302137)) Then
                    ReportBuilder.Figure18 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, col)
                End If
                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771146851)) > 0 And
                    InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(7, col), StringTable.drh(1771046178)) > 0 Then
                    ReportBuilder.Figure19 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, col)
                End If

                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771303211)) Then
                    ReportBuilder.Figure13 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, col)
                End If
                ' A column matching this header also sets Counter57, which turns on the extra
                ' block below.
                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771303224)) Then
                    ReportBuilder.Figure14 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, col)
                    ReportBuilder.Counter57 = 1
                End If
                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771303179)) Then
                    ReportBuilder.Figure15 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, col)
                End If
                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(5, col), StringTable.drh(1771303224)) Then
                    ReportBuilder.Figure16 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(row, col)
                End If

            Next col
            ' Figure7 is written first and then replaced by the FormatValue result for that cell
            ' and the table format.
            ReportView(5, 2) = ReportBuilder.Figure7
            ReportView(5, 2) = FormHelpers.FormatValue(ReportView(5, 2), StringTable.drh(1771303194))

            ' Figures fill rows 5 to 14 of column 2. Row 7 is skipped here and filled from Figure9
            ' below.
            ReportView(6, 2) = ReportBuilder.Figure8
            ReportView(8, 2) = ReportBuilder.Figure10
            ReportView(9, 2) = ReportBuilder.Figure11
            ReportView(10, 2) = ReportBuilder.Figure12
            ReportView(11, 2) = ReportBuilder.Figure13
            ReportView(12, 2) = ReportBuilder.Figure17
            ReportView(13, 2) = ReportBuilder.Figure18
            ReportView(14, 2) = ReportBuilder.Figure19

            ' When PrimaryContact matches, rows 15 and 16 get fixed text. The Option18 block below
            ' can overwrite them.
            If ReportBuilder.PrimaryContact = StringTable.drh(1771168764) Then
                ReportView.SetFormattedCell(15, 2, StringTable.drh(1771303269))
                ReportView.SetFormattedCell(16, 2, StringTable.drh(1771303269))
            End If

            ReportView.SelectRange(7, 2, 7, 2)
            ReportView.NumberFormat = StringTable.drh(1771122823)
            ' Row 7 gets its number format before the value is written. The value is Figure9 less 1.
            ReportView(7, 2) = ReportBuilder.Figure9 - 1

            ReportView.SetFormattedCell(5, 1, StringTable.drh(1771303240))
            ReportView.SetFormattedCell(6, 1, StringTable.drh(1771303591))
            ReportView.SetFormattedCell(7, 1, StringTable.drh(1771303568))

            ' The labels in rows 8 and 9 change wording depending on whether the extra block was
            ' found.
            If ReportBuilder.Counter57 > 0 Then
                ReportView.SetFormattedCell(8, 1, StringTable.drh(1771303624))
            Else
                ReportView.SetFormattedCell(8, 1, StringTable.drh(1771303462))
            End If
            If ReportBuilder.Counter57 > 0 Then
                ReportView.SetFormattedCell(9, 1, StringTable.drh(1771303440))
            Else
                ReportView.SetFormattedCell(9, 1, StringTable.drh(1771303500))
            End If

            ReportView.SetFormattedCell(10, 1, StringTable.drh(1771303844))
            ReportView.SetFormattedCell(11, 1, StringTable.drh(1771303812))
            ReportView.SetFormattedCell(12, 1, StringTable.drh(1771303906))
            ReportView.SetFormattedCell(13, 1, StringTable.drh(1771303889))
            ReportView.SetFormattedCell(14, 1, StringTable.drh(1771303680))

            ' Both parts are evaluated. The label and value rows 15 and 16 come only from Entry32
            ' and Entry35 taken from the helper file.
            If ReportBuilder.Option18 = 1 And ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.drh(1771165146)) Then
                ReportView.SetFormattedCell(15, 1, StringTable.drh(1771303803))
                ReportView.SetFormattedCell(16, 1, StringTable.drh(1771303774))
                ReportView.SetFormattedCell(15, 2, ReportBuilder.Entry32)
                ReportView.SetFormattedCell(16, 2, ReportBuilder.Entry35)
            End If

            cells = ReportView.ActiveWorksheet.Cells
            ' The interior of row 17 (0-based 16) is fetched for both branches but coloured only
            ' when Counter57 > 0.
            interior = cells(16, 0, 16, 1).Interior

            If ReportBuilder.Counter57 > 0 Then
                ' With the extra block, zero-based rows 16 to 19 get borders, and the heading cell
                ' of row 17 is tinted and centred.
                ReportView.ActiveWorksheet.Cells(16, 0, 19, 1).Borders.Weight = BorderWeight.Thin

                interior.Color = Colors.LightSteelBlue
                ReportView.ActiveWorksheet.Cells(16, 0, 16, 0).HorizontalAlignment = HAlign.Center

                ReportView.SetFormattedCell(17, 1, StringTable.drh(1771293875))
                ReportView.SetFormattedCell(18, 1, StringTable.drh(1771293828))
                ReportView(18, 2) = ReportBuilder.Figure14
                ReportView.SetFormattedCell(19, 1, StringTable.drh(1771293924))
                ReportView(19, 2) = ReportBuilder.Figure15
                ReportView.SetFormattedCell(20, 1, StringTable.drh(1771293890))
                ReportView(20, 2) = ReportBuilder.Figure16
            Else
                ' Without the extra block, rows 17 to 19 in columns 1 and 2 are set to empty text.
                ReportView.SetFormattedCell(17, 1, String.Empty)
                ReportView.SetFormattedCell(18, 1, String.Empty)
                ReportView.SetFormattedCell(19, 1, String.Empty)
                ReportView.SetFormattedCell(17, 2, String.Empty)
                ReportView.SetFormattedCell(18, 2, String.Empty)
                ReportView.SetFormattedCell(19, 2, String.Empty)
            End If

        Else

            ReportView.ActiveSheetIndex = 0
            GetInstance().ReportView.ActiveWorksheet.Cells(0, 0, 2, 2).HorizontalAlignment = HAlign.Center
            MainForm5.GetInstance().WorkbookHost.ActiveSheetIndex = 3

            ' Each sheet has its own search variable, so these searches do not change dataRow or
            ' col.
            For checkRow = 8 To ReportBuilder.ItemCount + 8
                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(checkRow, 2), StringTable.drh(1771303395)) Then
                    ReportBuilder.PurgeStatus = CStr(1)
                    Exit For
                End If
            Next

            MainForm5.GetInstance().WorkbookHost.ActiveSheetIndex = 2
            For checkRow2 = 8 To ReportBuilder.ItemCount + 8
                If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(checkRow2, 2), StringTable.drh(1771303395)) Then
                    ReportBuilder.PurgeStatus = CStr(1)
                    Exit For
                End If
            Next

            ' Allows the mismatch message to appear at most once per build. Counter42 restarts at
            ' 1 so the first data column is 2.
            mismatchShown = 0
            ReportBuilder.Counter42 = 1

            ' Each data row from 8 to ItemCount + 8 becomes one report column. Counter42 starts at 1 and
            ' is raised before writing, so the first row lands in column 2. With ItemCount 3, rows
            ' 8 to 11 fill columns 2 to 5 and Counter42 ends at 5.
            For dataRow = 8 To ReportBuilder.ItemCount + 8
                MainForm5.GetInstance().WorkbookHost.ActiveSheetIndex = 3
                For col = 1 To MainForm5.GetInstance().WorkbookHost.ActiveWorksheet.UsedRange.ColumnCount
                    If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771146851)) > 0 And
                        InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(7, col), StringTable.drh(1771068296)) > 0 Then
                        ReportBuilder.Figure11 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, col)
                        ReportBuilder.Figure8 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, 3)
                        ' CInt throws on text in column 1 that is not numeric. The handler then
                        ' sets ErrorFlag and resumes, and refYear keeps its previous value.
                        refYear = CInt(MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, 1))
                        refPeriod = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, 2)
                    End If
                Next
                MainForm5.GetInstance().WorkbookHost.ActiveSheetIndex = 2

                For col = 1 To MainForm5.GetInstance().WorkbookHost.ActiveWorksheet.UsedRange.ColumnCount

                    ' rowYear and rowPeriod are read again for every column, but they come from
                    ' the same two cells of dataRow.
                    rowYear = CInt(MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, 1))

                    rowPeriod = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, 2)

                    ' In this branch Figure7 is column 3 of the data row, chosen by a different
                    ' pair of header texts than in the single-period branch.
                    If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771293704)) > 0 And
                        InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(7, col), StringTable.drh(1771144067)) > 0 Then

                        ReportBuilder.Figure7 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, 3)

                    End If

                    If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771303422)) > 0 And
                            InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(5, col), StringTable.drh(1771303375)) = 0 Then

                        ReportBuilder.Figure9 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, col)
                    End If

                    If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771146851)) > 0 And
                           InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(7, col), StringTable.drh(1771068296)) > 0 Then
                        ReportBuilder.Figure10 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, col)
                    End If

                    If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771303386)) Then
                        ReportBuilder.Figure12 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, col)
                    End If

                    If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771136316)) Then
                        ReportBuilder.Figure17 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, col)
                    End If
                    If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771302137)) Then
                        ReportBuilder.Figure18 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, col)
                    End If
                    If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771146851)) > 0 And
                        InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(7, col), StringTable.drh(1771046178)) > 0 Then
                        ReportBuilder.Figure19 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, col)
                    End If

                    If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771303211)) Then
                        ReportBuilder.Figure13 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, col)
                    End If
                    If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771303224)) Then
                        ReportBuilder.Figure14 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, col)
                        ReportBuilder.Counter57 = 1
                    End If
                    If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(6, col), StringTable.drh(1771303179)) Then
                        ReportBuilder.Figure15 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, col)
                    End If

                    If InStr(MainForm5.GetInstance().WorkbookHost.GetCellValueText(5, col), StringTable.drh(1771303224)) Then
                        ReportBuilder.Figure16 = MainForm5.GetInstance().WorkbookHost.GetCellValueText(dataRow, col)
                    End If
                    If ReportBuilder.PrimaryContact = StringTable.drh(1771168764) Then
                        ReportView.SetFormattedCell(15, 2, StringTable.drh(1771303269))
                        ReportView.SetFormattedCell(16, 2, StringTable.drh(1771303269))
                    End If

                    ' Year and period are compared as joined strings. On the first difference a
                    ' message box appears, and later differences skip to the next column without
                    ' another message.
                    If (CStr(refYear) & refPeriod) <> (CStr(rowYear) & rowPeriod) Then
                        If mismatchShown = 1 Then
                            Continue For
                        End If

                        MsgBox(StringTable.drh(1771293702))
                        mismatchShown = 1

                    End If
                Next
                ReportBuilder.Counter42 = ReportBuilder.Counter42 + 1
                ' The all-rows layout sits one row lower than the single-period one. Row 5 holds
                ' period headings, figures take rows 6 to 15, and the optional block uses rows 18
                ' to 21.
                ReportView.SetFormattedCell(5, ReportBuilder.Counter42, rowPeriod)
                ReportView(6, ReportBuilder.Counter42) = ReportBuilder.Figure7
                ReportView(6, ReportBuilder.Counter42) = FormHelpers.FormatValue(ReportView(6, ReportBuilder.Counter42), StringTable.drh(1771303194))

                ReportView(7, ReportBuilder.Counter42) = ReportBuilder.Figure8
                ReportView(9, ReportBuilder.Counter42) = ReportBuilder.Figure10
                ReportView(10, ReportBuilder.Counter42) = ReportBuilder.Figure11
                ReportView(11, ReportBuilder.Counter42) = ReportBuilder.Figure12
                ReportView(12, ReportBuilder.Counter42) = ReportBuilder.Figure13
                ReportView(13, ReportBuilder.Counter42) = ReportBuilder.Figure17
                ReportView(14, ReportBuilder.Counter42) = ReportBuilder.Figure18
                ReportView(15, ReportBuilder.Counter42) = ReportBuilder.Figure19

                ' The number format is applied to this column's row 8 before Figure9 - 1 is
                ' written.
                ReportView.SelectRange(8, ReportBuilder.Counter42, 8, ReportBuilder.Counter42)
                ReportView.NumberFormat = StringTable.drh(1771122823)
                ReportView(8, ReportBuilder.Counter42) = ReportBuilder.Figure9 - 1

                ' The labels in column 1 are rewritten on every pass with the same result, except
                ' that rows 9 and 10 follow the current Counter57.
                ReportView.SetFormattedCell(5, 1, StringTable.drh(1771302996))
                ReportView.SetFormattedCell(6, 1, StringTable.drh(1771303240))
                ReportView.SetFormattedCell(7, 1, StringTable.drh(1771303591))
                ReportView.SetFormattedCell(8, 1, StringTable.drh(1771303568))
                If ReportBuilder.Counter57 > 0 Then
                    ReportView.SetFormattedCell(9, 1, StringTable.drh(1771303624))
                Else
                    ReportView.SetFormattedCell(9, 1, StringTable.drh(1771303462))
                End If
                If ReportBuilder.Counter57 > 0 Then
                    ReportView.SetFormattedCell(10, 1, StringTable.drh(1771303440))
                Else
                    ReportView.SetFormattedCell(10, 1, StringTable.drh(1771303500))
                End If

                ReportView.SetFormattedCell(11, 1, StringTable.drh(1771303844))
                ReportView.SetFormattedCell(12, 1, StringTable.drh(1771303812))
                ReportView.SetFormattedCell(13, 1, StringTable.drh(1771303906))
                ReportView.SetFormattedCell(14, 1, StringTable.drh(1771303889))
                ReportView.SetFormattedCell(15, 1, StringTable.drh(1771303680))

                If ReportBuilder.Option18 = 1 And ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.drh(1771165146)) Then
                    ReportView.SetFormattedCell(16, 1, StringTable.drh(1771303803))
                    ReportView.SetFormattedCell(17, 1, StringTable.drh(1771303774))

                    ReportView.SetFormattedCell(16, ReportBuilder.Counter42, ReportBuilder.Entry32)
                    ReportView.SetFormattedCell(17, ReportBuilder.Counter42, ReportBuilder.Entry35)
                End If

                cells = ReportView.ActiveWorksheet.Cells
                ' Zero-based row 17, which is 1-based row 18, is tinted across every column filled
                ' so far.
                interior = cells(17, 0, 17, ReportBuilder.Counter42 - 1).Interior

                If ReportBuilder.Counter57 > 0 Then
                    ReportView.ActiveWorksheet.Cells(18, 0, 20, ReportBuilder.Counter42 - 1).Borders.Weight = BorderWeight.Thin
                    interior.Color = Colors.LightSteelBlue
                    ReportView.ActiveWorksheet.Cells(17, 0, 17, 0).HorizontalAlignment = HAlign.Center

                    ReportView.SetFormattedCell(18, 1, StringTable.drh(1771293875))
                    ReportView.SetFormattedCell(19, 1, StringTable.drh(1771293828))
                    ReportView(19, ReportBuilder.Counter42) = ReportBuilder.Figure14
                    ReportView.SetFormattedCell(20, 1, StringTable.drh(1771293924))
                    ReportView(20, ReportBuilder.Counter42) = ReportBuilder.Figure15
                    ReportView.SetFormattedCell(21, 1, StringTable.drh(1771293890))
                    ReportView(21, ReportBuilder.Counter42) = ReportBuilder.Figure16
                Else
                    ReportView.SetFormattedCell(18, 1, String.Empty)
                    ReportView.SetFormattedCell(19, 1, String.Empty)
                    ReportView.SetFormattedCell(20, 1, String.Empty)
                    ' Without the block, rows 18 to 21 of the current column and rows 18 to 20 of
                    ' column 1 are set to empty text.
                    ReportView.SetFormattedCell(18, ReportBuilder.Counter42, String.Empty)
                    ReportView.SetFormattedCell(19, ReportBuilder.Counter42, String.Empty)
                    ReportView.SetFormattedCell(20, ReportBuilder.Counter42, String.Empty)
                    ReportView.SetFormattedCell(21, ReportBuilder.Counter42, String.Empty)
                End If
            Next dataRow

            ' Rows are auto-fitted as entire rows, so the column count taken from the WorkbookHost
            ' used range only bounds the range.
            ReportView.ActiveWorksheet.Cells(4, 1, 13, MainForm5.GetInstance().WorkbookHost.ActiveWorksheet.UsedRange.ColumnCount + 3).EntireRow.AutoFit()
            ' Borders span the filled columns: ItemCount 3 gives Counter42 5 and zero-based
            ' columns 0 to 4.
            ReportView.ActiveWorksheet.Cells(4, 0, 16, ReportBuilder.Counter42 - 1).Borders.Weight = BorderWeight.Thin

            ReportView.SetPrintReady(True)
            ' The title merges come after the loop because their width, 0 to Counter42 - 1, depends on
            ' how many columns were filled.
            ReportView.ActiveWorksheet.Cells(0, 0, 0, ReportBuilder.Counter42 - 1).Merge()
            ReportView.SetFormattedCell(1, 1, StringTable.drh(1771302977))
            ReportView.ActiveWorksheet.Cells(1, 0, 1, ReportBuilder.Counter42 - 1).Merge()
            ReportView.SetFormattedCell(2, 1, ReportBuilder.ReportName)
            ReportView.ActiveWorksheet.Cells(2, 0, 2, ReportBuilder.Counter42 - 1).Merge()
            ReportView.SetFormattedCell(3, 1, StringTable.drh(1771114852) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex))

            ' GetCellText is called with each filled column and 3000, then column 1 again with
            ' 10000.
            For col = 1 To ReportBuilder.Counter42
                ReportView.GetCellText(col, 3000)
            Next col
            ReportView.GetCellText(1, 10000)
            ' Entry32 and Entry35 are written to the last column whatever Option18 holds.
            ReportView.SetFormattedCell(16, ReportBuilder.Counter42, ReportBuilder.Entry32)
            ReportView.SetFormattedCell(17, ReportBuilder.Counter42, ReportBuilder.Entry35)

            cells = ReportView.ActiveWorksheet.Cells
            ' Zero-based rows 4, 10 and 14 are coloured across the same column span. Row 4 also
            ' wraps and centres the period headings.
            interior = cells(4, 0, 4, ReportBuilder.Counter42 - 1).Interior
            interior.Color = Colors.LightGray
            interior = cells(10, 0, 10, ReportBuilder.Counter42 - 1).Interior
            interior.Color = Colors.BlanchedAlmond
            interior = cells(14, 0, 14, ReportBuilder.Counter42 - 1).Interior
            interior.Color = Colors.LimeGreen
            ReportView.ActiveWorksheet.Cells(4, 0, 4, ReportBuilder.Counter42 - 1).WrapText = True
            ReportView.ActiveWorksheet.Cells(4, 0, 4, ReportBuilder.Counter42 - 1).HorizontalAlignment = HAlign.Center

        End If

        ' In single-period mode this call leaves Counter42 at 2.
        CopyReportImage(ReportView)
        Exit Sub

ErrorHandler:
        ' ErrorFlag is set and Resume Next continues after the failing statement, so a build can
        ' finish partly filled.
        ConfigFileLoader.ErrorFlag = 1
        Resume Next
    End Sub

    ''' <summary>
    ''' One pass of the all-months run. The first pass after Counter55 was cleared calls dxh and sets Counter55
    ''' to 1, and later passes call dxd. DoEvents lets each form's queued work be processed before
    ''' the next call.
    ''' </summary>
    Private Sub BuildMonthSummary()
        ' Before each pass, the title area, sheet name, font size and margin are set and the
        ' header texts are written again.
        GetInstance().ReportView.ActiveWorksheet.Cells(1, 0, 3, 6).HorizontalAlignment = HAlign.Center
        GetInstance().ReportView.ActiveWorksheet.Name = StringTable.drh(1771294169)
        ReportView.SelectRange(1, 1, 35, 6)
        ReportView.SetFontSize(11)
        ReportView.GetCellText(1, 6000)
        ReportView.GetCellText(2, 3000)
        ReportView.GetCellText(3, 3000)
        ReportView.GetCellText(4, 3000)
        ReportView.GetCellText(5, 3000)
        ReportView.GetCellText(6, 3000)
        ReportView.SetPrintReady(True)
        ReportView.LeftMargin = 0.6
        ReportView.ActiveWorksheet.Cells(5, 2, 20, 6).EntireRow.AutoFit()
        ReportView.SetFormattedCell(1, 2, StringTable.drh(1771293984) & ReportBuilder.ReportName)
        ReportView.SetFormattedCell(3, 1, StringTable.drh(1771293958))
        ReportView.SetFormattedCell(4, 1, StringTable.drh(1771294054))
        ' Row 2 headings combine Entry27 or btw with a shared suffix.
        ReportView.SetFormattedCell(2, 4, ReportBuilder.Entry27 & StringTable.drh(1771294021))
        ReportView.SetFormattedCell(2, 5, ReportBuilder.btw & StringTable.drh(1771294021))
        ReportView.SetFormattedCell(2, 6, ReportBuilder.Entry27 & StringTable.drh(1771294021))
        ReportView.SetFormattedCell(3, 2, StringTable.drh(1771294047))
        ReportView.SetFormattedCell(3, 3, StringTable.drh(1771100281))
        ReportView.SetFormattedCell(3, 4, StringTable.drh(1771082183))
        ReportView.SetFormattedCell(3, 5, StringTable.drh(1771294380))
        ReportView.SetFormattedCell(3, 6, StringTable.drh(1771146851))
        ReportView.SetFormattedCell(4, 2, StringTable.drh(1771294394))
        ReportView.SetFormattedCell(4, 3, StringTable.drh(1771100281))
        ReportView.SetFormattedCell(4, 4, StringTable.drh(1771294346))
        ReportView.SetFormattedCell(4, 5, StringTable.drh(1771294380))
        ReportView.SetFormattedCell(4, 6, StringTable.drh(1771294380))
        ' PurgeStatus is set to "1" and Counter47 is reset at the start of each pass.
        ReportBuilder.PurgeStatus = CStr(1)
        ReportBuilder.Counter47 = 0
        ' ConfigValues(23) takes the text of the FormType17.dip() control before diu is called on
        ' that same object.
        ReportBuilder.ConfigValues(23) = FormType17.dip().__n5e1eacc25ff07373711d03ba.Text
        FormType17.dip().diu(Nothing, Nothing)
        Application.DoEvents()
        If ReportBuilder.Counter55 = 0 Then
            Calculator.dxc().dxh(Nothing, Nothing)
            Application.DoEvents()
            ReportBuilder.Counter55 = 1
        Else
            Calculator.dxc().dxd(Nothing, Nothing)
            Application.DoEvents()
        End If
        ' MainForm7's GenerateReport and then ReportForm's BuildReport run after the dxh or dxd
        ' step, in that order.
        MainForm7.GetInstance().GenerateReport(Nothing, Nothing)
        Application.DoEvents()
        ReportForm.GetInstance().BuildReport(Nothing, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Copies the report block to the clipboard as a bitmap. Rows run 0 to 15 for one period or 0
    ''' to 16 for all rows. They run to 19 or 20 when Counter57 &gt; 0 added the extra block. The lock is
    ''' released in Finally even if rendering fails.
    ''' </summary>
    Private Sub CopyReportImage(ByRef view As WorkbookView)
        view.GetLock()
        Try
            If Not AllRowsCheckBox.Checked Then
                ' In single-period mode Counter42 is forced to 2 here, so after a build it no longer
                ' holds the multi-column count. The copied block is then always the first two
                ' columns.
                ReportBuilder.Counter42 = 2
                view.RangeSelection = view.ActiveWorksheet.Cells(0, 0, 15, ReportBuilder.Counter42 - 1)
            Else
                ' The all-rows case uses the Counter42 left by the build. With Counter42 at 5, the
                ' copy covers zero-based columns 0 to 4.
                view.RangeSelection = view.ActiveWorksheet.Cells(0, 0, 16, ReportBuilder.Counter42 - 1)
            End If
            If ReportBuilder.Counter57 > 0 Then
                If Not AllRowsCheckBox.Checked Then
                    ReportBuilder.Counter42 = 2
                    view.RangeSelection = view.ActiveWorksheet.Cells(0, 0, 19, ReportBuilder.Counter42 - 1)
                Else
                    view.RangeSelection = view.ActiveWorksheet.Cells(0, 0, 20, ReportBuilder.Counter42 - 1)
                End If
            End If
            ' The selection is drawn as a bitmap and put on the clipboard. The bitmap is disposed
            ' after SetImage.
            Using bitmap As System.Drawing.Bitmap = New SpreadsheetGear.Drawing.Image(view.RangeSelection).GetBitmap()
                Clipboard.SetImage(bitmap)
            End Using
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' In Figure20 2, every activation after the first appends one row at Counter43. Counter44 counts activations,
    ''' so the first one only writes headers.
    ''' </summary>
    Private Sub MainForm10_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If ReportBuilder.Figure20 = 2 Then
            If ReportBuilder.Counter44 > 0 Then
                ' Counter43 is raised before writing, so each row lands one below the previous
                ' one.
                ReportBuilder.Counter43 = ReportBuilder.Counter43 + 1
                ReportView.SetFormattedCell(ReportBuilder.Counter43, 1, ReportBuilder.btz)
                ' DateDiff with DateInterval.Month counts calendar-month boundaries from bty to
                ' btx, not whole elapsed months.
                ReportView(ReportBuilder.Counter43, 2) = DateDiff(DateInterval.Month, ReportBuilder.bty, ReportBuilder.btx)
                ReportView.SelectRange(ReportBuilder.Counter43, 3, ReportBuilder.Counter43, 3)
                FormHelpers.FormatValue(ReportView(ReportBuilder.Counter43, 3), StringTable.drh(1771294363))
                ' Column 3 receives Figure9 - 1, and the number format is applied after the value
                ' is written.
                ReportView(ReportBuilder.Counter43, 3) = ReportBuilder.Figure9 - 1
                ReportView.SelectRange(ReportBuilder.Counter43, 3, ReportBuilder.Counter43, 3)
                ReportView.NumberFormat = StringTable.drh(1771122823)
                ReportView(ReportBuilder.Counter43, 4) = ReportBuilder.Figure19
                ' Column 5 holds Figure12 minus Figure19, placed between the two figures in columns 4 and 6.
                ReportView(ReportBuilder.Counter43, 5) = ReportBuilder.Figure12 - ReportBuilder.Figure19
                ReportView(ReportBuilder.Counter43, 6) = ReportBuilder.Figure12
            End If
            ' Counter44 rises on every mode-2 activation, the first included, and the header rows
            ' are rewritten each time.
            ReportBuilder.Counter44 = ReportBuilder.Counter44 + 1
            ReportView.ActiveWorksheet.Cells(5, 2, 12, 6).EntireRow.AutoFit()
            ReportView.SetFormattedCell(1, 2, StringTable.drh(1771293984) & ReportBuilder.ReportName)
            ReportView.SetFormattedCell(3, 1, StringTable.drh(1771293958))
            ReportView.SetFormattedCell(4, 1, StringTable.drh(1771294054))
            ReportView.SetFormattedCell(2, 4, ReportBuilder.Entry27 & StringTable.drh(1771294021))
            ReportView.SetFormattedCell(2, 5, ReportBuilder.btw & StringTable.drh(1771294021))
            ReportView.SetFormattedCell(2, 6, ReportBuilder.Entry27 & StringTable.drh(1771294021))
            ReportView.SetFormattedCell(3, 2, StringTable.drh(1771294047))
            ReportView.SetFormattedCell(3, 3, StringTable.drh(1771294394))
            ReportView.SetFormattedCell(3, 4, StringTable.drh(1771082183))
            ReportView.SetFormattedCell(3, 5, StringTable.drh(1771146851))
            ReportView.SetFormattedCell(3, 6, StringTable.drh(1771146851))
            ReportView.SetFormattedCell(4, 2, StringTable.drh(1771294394))
            ReportView.SetFormattedCell(4, 3, StringTable.drh(1771100281))
            ReportView.SetFormattedCell(4, 4, StringTable.drh(1771294346))
            ReportView.SetFormattedCell(4, 5, StringTable.drh(1771294380))
            ReportView.SetFormattedCell(4, 6, StringTable.drh(1771294380))
        End If
        ' Runs in every mode, so each activation moves the cursor to row 5, column 1.
        ReportView.ActivateCell(5, 1)
        ' Borders are drawn only once Counter43 > 0, since Counter43 - 1 is the last 0-based row and 0 would
        ' give a negative end.
        If ReportBuilder.Counter43 > 0 Then
            ' Counter43 12 gives borders on zero-based rows 1 to 11, in columns 3 to 5 and 0 to 5.
            ReportView.ActiveWorksheet.Cells(1, 3, ReportBuilder.Counter43 - 1, 5).Borders.Weight = BorderWeight.Thin
            ReportView.ActiveWorksheet.Cells(2, 0, ReportBuilder.Counter43 - 1, 5).Borders.Weight = BorderWeight.Thin
        End If
    End Sub

    Private Sub RunAllButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RunAllButton.Click
        ' The run starts only when Entry24 equals the table text. Otherwise a message box appears
        ' and nothing changes.
        If ReportBuilder.Entry24 <> StringTable.drh(1771054976) Then
            MsgBox(StringTable.drh(1771293790))
            Exit Sub
        End If

        ' CInt rounds to the nearest even number on a half. btq 3 gives 4, btq 5 gives 2.4 and so
        ' 2, and btq 24 gives 0.5 and so 0. A btq of 0 gives Infinity, and CInt raises an
        ' overflow.
        ReportBuilder.Counter50 = CInt(12 / ReportBuilder.btq)
        ReportBuilder.Counter50 = CInt(Val(ReportBuilder.FormatNumber(ReportBuilder.Counter50, 2)))
        ' buf is read only after this call, together with Counter50.
        ReportBuilder.SetOsCodeFromName(ReportBuilder.ConfigValues(5))

        ' Starts Counter50 months before buf. Each step first wraps values of 12 or more down by 12 and
        ' then adds 1. With buf 10 and Counter50 4 the steps are 7, 8, 9 and 10, and a value of 12
        ' becomes 1 on the next step. A negative start is passed to MapNegativeCode and replaced
        ' by buf.
        Dim monthIndex As Integer = ReportBuilder.buf - ReportBuilder.Counter50
        ReportBuilder.SetMessageForCode(monthIndex)
        Dim stepCount As Integer = ReportBuilder.Counter50

        ' The step number is kept in the shared ReportBuilder.buk, so code called from
        ' BuildMonthSummary can read it.
        For ReportBuilder.buk = 1 To stepCount
            If monthIndex < 0 Then
                ReportBuilder.MapNegativeCode(monthIndex)
                monthIndex = ReportBuilder.buf
            End If

            ' A value of 12 or more drops by 12 before the increment, so 12 becomes 1 and 13
            ' becomes 2.
            If monthIndex = 12 Or monthIndex > 12 Then
                monthIndex = monthIndex - 12
            End If

            monthIndex = monthIndex + 1
            ReportBuilder.SetMessageForCode(monthIndex)
            ' Before each pass, the FormType17.dip() status control shows the message for the
            ' month code.
            FormType17.dip().__n39ad1e5b80ee0019869068b0.Text = ReportBuilder.StatusMessage
            BuildMonthSummary()
            ' The frame is refreshed after every pass so progress shows during the loop.
            AppHost.GetInstance().RefreshScreen()
        Next

        ReportBuilder.PurgeStatus = CStr(1)

        ' The form is brought to the front, and BuildButton takes focus last.
        GetInstance().BringToFront()
        GetInstance().ReportView.Focus()
        GetInstance().BuildButton.Focus()

        ' Row 25, column 1 shows a table note when btr is 1 and is set to empty text otherwise.
        If ReportBuilder.btr = 1 Then
            GetInstance().ReportView.SetFormattedCell(25, 1, StringTable.drh(1771294447))
        Else
            GetInstance().ReportView.SetFormattedCell(25, 1, String.Empty)
        End If
    End Sub

    Private Sub TestButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestButton.Click
    End Sub

End Class
