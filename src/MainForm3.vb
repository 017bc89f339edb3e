''' <summary>
''' Builds, edits, saves and prints a spreadsheet grid from the shared ReportBuilder data, as a
''' single shared MDI child form. The constructor runs LoadSheet. LoadSheet reopens the workbook
''' saved under ReportBuilder.BasePath, or seeds column 2 from ReportBuilder.Multipliers, and then
''' lays out header rows 1–4, item labels in column 1 and data formats. ExportButton_Click checks
''' that the grid holds non-zero data and saves it back to that same path, keeping a copy of the
''' older file first. It then shows or hides the report buttons on MainForm4 and closes the form,
''' clearing the shared instance. PrintReport sizes a print area from the filled rows and columns
''' and sends the active sheet through PrintActiveSheet, while errors in the main routines are
''' recorded in ConfigFileLoader fields instead of being raised.
''' </summary>
Public NotInheritable Class MainForm3
    ''' <summary>
    ''' Shared form returned by GetInstance; it counts as absent when Nothing or disposed, and is
    ''' cleared through SetInstance after the form closes.
    ''' </summary>
    Private Shared defaultInstance As MainForm3
    ''' <summary>
    ''' True only while GetInstance is running New, so the constructor knows it should adopt itself
    ''' as the shared instance.
    ''' </summary>
    Private Shared isCreatingInstance As Boolean
    ''' <summary>
    ''' Records the control layout when the sheet loads and is given the form on every resize.
    ''' </summary>
    Private layoutRecorder As New ControlLayoutRecorder
    Private disposedFlag As Boolean = False

    ''' <summary>
    ''' Attaches the form to the AppHost MDI parent, then makes it the shared instance only when no
    ''' live instance exists and either GetInstance is creating it or the entry point's declaring
    ''' type is this form; any exception from that reflection check is swallowed.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        MdiParent = AppHost.GetInstance()
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            If isCreatingInstance Then
                defaultInstance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType() Then
                        defaultInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        ' LoadSheet reads files and shared data, so it runs only at run time and not in the
        ' designer.
        If Not DesignMode Then
            LoadSheet(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' A disposed form is replaced by a fresh one, whose constructor reloads the sheet; the flag is
    ''' raised around New so the constructor also registers itself.
    ''' </summary>
    Public Shared Function GetInstance() As MainForm3
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            isCreatingInstance = True
            defaultInstance = New MainForm3
            isCreatingInstance = False
        End If
        Return defaultInstance
    End Function

    ''' <summary>
    ''' Passing Nothing after Close makes the next GetInstance build a new form, which reloads the
    ''' saved file.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal value As MainForm3)
        defaultInstance = value
    End Sub

    Private Sub ExportButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportButton.Click
        Dim showFlag As Integer = 0
        Dim file_path As String = String.Empty
        Dim total As Double = 0
        Dim col As Integer = 0
        Dim row As Integer = 0
        ' Any runtime error jumps to b1, which only sets ConfigFileLoader.ErrorFlag, so later
        ' steps such as the MainForm4 update or the close can be skipped after a partial save.
        On Error GoTo b1
        ' Sums rows 1 to RowLimit over columns 2 onward; column 1 holds the line labels and is
        ' left out.
        For row = 1 To GetInstance().SheetView.RowLimit()
            For col = 2 To GetInstance().SheetView.ColumnLimit()
                total = total + Me.SheetView(row, col)
            Next col
        Next row
        ' An all-zero grid gets a Yes/No prompt defaulting to the second button; when the result
        ' compares equal to vbNo the form is hidden and nothing is saved, otherwise the empty data
        ' is saved as usual.
        If total = 0 Then
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771123743)
            If CStr(MessageBox.Show(ConfigFileLoader.ErrorMessage,
            StringTable.GetString(1771123826),
            MessageBoxButtons.YesNo,
            MessageBoxIcon.None,
            MessageBoxDefaultButton.Button2)) = vbNo Then
                GetInstance().Visible = False
                Exit Sub
            End If
        End If


        '------------------ SAVE AS XLS
        file_path = ReportBuilder.BasePath & StringTable.GetString(1771174314)
        ' Before the save overwrites it, an existing workbook is copied to a second name under
        ' BasePath so the prior contents survive.
        If ReportBuilder.FileOrDirectoryExists(file_path) Then
            FileCopy(file_path, ReportBuilder.BasePath & StringTable.GetString(1771100306))
        End If
        Dim worksheets As SpreadsheetGear.IWorksheets = Me.SheetView.ActiveWorkbook.Worksheets

        '----  SHEET AND ROW - CONFIGURE
        Dim windowInfo As SpreadsheetGear.IWorksheetWindowInfo = Me.SheetView.ActiveWorksheetWindowInfo
        ' Same formatting pass as the end of LoadSheet: Cells is 0-based, hence RowCount - 1 and
        ' ColumnCount - 1, and the whole used range is bottom-aligned, then selected and given the
        ' table font at 12 points.
        Me.SheetView.SetPrintReady(False)
        Me.SheetView.ActiveWorksheet.Cells(0, 0, worksheets(0).UsedRange.RowCount - 1, worksheets(0).UsedRange.ColumnCount - 1).VerticalAlignment = SpreadsheetGear.VAlign.Bottom
        Me.SheetView.SelectRange(1, 1, worksheets(0).UsedRange.RowCount, worksheets(0).UsedRange.ColumnCount)
        Me.SheetView.SetFontName(StringTable.GetString(1771175933))
        Me.SheetView.SetFontSize(12)
        '------------------
        Me.SheetView.SaveWorkbookAs(file_path, ReportBuilder.SaveFormat)
        Dim reportFile As String = ReportBuilder.ReportPrefix & StringTable.GetString(1771100413)

        '-------------  SHOW ROWS OR NOT

        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174335)) Or ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174287)) Then showFlag = 1
        ' Both file checks are evaluated because And does not short-circuit; all six MainForm4
        ' buttons are shown only when the workbook now exists and at least one of the two
        ' companion files was found.
        If ReportBuilder.FileOrDirectoryExists(file_path) And showFlag = 1 Then
            MainForm4.GetInstance().ReportButton1.Visible = True
            MainForm4.GetInstance().ReportButton2.Visible = True
            MainForm4.GetInstance().ReportButton3.Visible = True
            MainForm4.GetInstance().ReportButton4.Visible = True
            MainForm4.GetInstance().ReportButton5.Visible = True
            MainForm4.GetInstance().ReportButton6.Visible = True
        Else
            MainForm4.GetInstance().ReportButton1.Visible = False
            MainForm4.GetInstance().ReportButton2.Visible = False
            MainForm4.GetInstance().ReportButton3.Visible = False
            MainForm4.GetInstance().ReportButton4.Visible = False
            MainForm4.GetInstance().ReportButton5.Visible = False
            MainForm4.GetInstance().ReportButton6.Visible = False
        End If

        ' Clearing the shared instance after Close makes the next GetInstance build a new form
        ' that reopens the file just saved; the host's menus are refreshed afterwards.
        Me.Close()
        SetInstance(Nothing)
        AppHost.GetInstance().RefreshMenus()
        Exit Sub
b1:     ConfigFileLoader.ErrorFlag = 1
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
        SetInstance(Nothing)
    End Sub

    ''' <summary>
    ''' Works out how many columns and rows hold data, sets margins, orientation, paper and title,
    ''' and then prints the active sheet through PrintActiveSheet.
    ''' </summary>
    Private Sub PrintReport(ByVal sender As Object, ByVal e As EventArgs)
        Dim row As Integer = 0
        Dim colsPerPage As Integer = 0
        Dim col As Integer = 0
        Dim lastRow As Integer = 0
        Dim itemIndex As Integer = 0
        Dim lastItemRow As Integer = 0
        Dim filledItems As Integer = 0
        Dim lastFilledCol As Integer = 0
        Dim headerOffset As Integer = 0
        Dim pageSetup As SpreadsheetGear.IPageSetup
        Dim errorCode As Integer
        Dim errorState As Boolean
        On Error GoTo b1

        ' Counts items with non-blank text; for category 2 each of these has its own column after
        ' the label column.
        filledItems = 0
        For itemIndex = 1 To ReportBuilder.ItemCount
            If Len(Trim(ReportBuilder.ItemTexts(itemIndex))) > 0 Then filledItems = filledItems + 1
        Next itemIndex
        ' headerOffset becomes 1 when the upper-cased text of row 3, column 1 contains the table
        ' string, which shifts the header rows scanned below down by one.
        If InStr(1, UCase(Me.SheetView.GetCellValueText(3, 1)), StringTable.GetString(1771100365)) > 0 Then headerOffset = 1
        ' Category 2 prints the label column plus one column per filled item, so three filled
        ' items give 4 columns; other categories print every column of a narrow sheet, or start at
        ' 6 for ten or more columns.
        If ReportBuilder.Category = 2 Then
            colsPerPage = 1 + filledItems
        Else
            If Me.SheetView.ColumnLimit() < 10 Then
                colsPerPage = Me.SheetView.ColumnLimit()
            Else
                colsPerPage = 6
            End If
            If colsPerPage = 6 Then
                For row = 3 + headerOffset To 4 + headerOffset
                    For col = Me.SheetView.ColumnLimit() To 2 Step -1
                        ' Len is used as a Boolean, so any non-empty trimmed text counts; each row
                        ' is scanned right to left and stops at its first hit, and a hit in the
                        ' later row overwrites lastFilledCol.
                        If Len(Trim(Me.SheetView.GetCellValueText(row, col))) Then
                            lastFilledCol = col
                            Exit For
                        End If
                    Next col
                Next row
                ' The width grows past 6 only when a header in those rows reaches further right,
                ' for example column 9 gives 9 printed columns.
                If lastFilledCol > 6 Then
                    colsPerPage = lastFilledCol
                End If
            End If
        End If
        ' At least five columns are always printed.
        If colsPerPage < 5 Then colsPerPage = 5
        ' The data rows end four rows below the InputLines upper bound, capped at the sheet's row
        ' limit.
        lastItemRow = UBound(ReportBuilder.InputLines) + 4

        If lastItemRow > Me.SheetView.RowLimit() Then lastItemRow = Me.SheetView.RowLimit()
        ' For each printed column, walks up from the last data row to row 5 and keeps the lowest
        ' row holding a positive value; for example, positives down to row 12 in one column and
        ' row 20 in another give 20, then 22 after the margin.
        For col = 2 To colsPerPage
            For row = lastItemRow To 5 Step -1
                If Me.SheetView(row, col) > 0 Then
                    If row > lastRow Then lastRow = row
                    Exit For
                End If
            Next row
        Next col
        lastRow = lastRow + 2
        ' With no positive value found, lastRow is 0 + 2 = 2, which is below 5, so the whole row
        ' limit is printed instead.
        If lastRow < 5 Then lastRow = Me.SheetView.RowLimit()

        Me.SheetView.FitToWidth(False)
        Me.SheetView.NoOpSetting(False)
        Me.SheetView.LeftMargin = 0.5
        Me.SheetView.RightMargin = 0.5
        Me.SheetView.TopMargin = 0.5
        Me.SheetView.PrintScale(0.5)
        Me.SheetView.UnsupportedFactor(0.3)
        Me.SheetView.CenterFooter = String.Empty
        Me.SheetView.CenterFooter = String.Empty
        ' The base path is added to the footer only for ReportKind 1; otherwise the footer stays
        ' empty.
        If ReportBuilder.ReportKind = 1 Then
            Me.SheetView.CenterFooter = StringTable.GetString(1771123795) & ReportBuilder.BasePath
        End If
        Me.SheetView.CenterHeader = String.Empty
        ' Landscape is used only when more than 15 columns print and that count also exceeds
        ' ReportBuilder.CurrentIndex.
        If colsPerPage > 15 And colsPerPage > ReportBuilder.CurrentIndex Then
            Me.SheetView.LandscapeOrientation = True
        Else
            Me.SheetView.LandscapeOrientation = False
        End If
        ' Rows 1..lastRow and columns 1..colsPerPage become the printable range, which is then
        ' fitted to pages.
        Me.SheetView.SelectRange(1, 1, lastRow, colsPerPage)
        Me.SheetView.AddPrintable()
        Me.SheetView.SetFitToPages(400, True, 1, 1)
        ' The selection returns to column 2 of the current item's row, 5 + CurrentIndex, which is
        ' the same cell LoadSheet activates.
        Me.SheetView.SelectRange(5 + ReportBuilder.CurrentIndex, 2, 5 + ReportBuilder.CurrentIndex, 2)
        Me.SheetView.ActivateCell(5 + ReportBuilder.CurrentIndex, 2)
        Me.SheetView.NoOpSelection()
        pageSetup = Me.SheetView.ActiveWorksheet.PageSetup
        ' Legal paper is used when ExtendedFlag is non-zero, and Letter otherwise.
        If ReportBuilder.ExtendedFlag <> 0 Then
            pageSetup.PaperSize = SpreadsheetGear.PaperSize.Legal
        Else
            pageSetup.PaperSize = SpreadsheetGear.PaperSize.Letter
        End If
        Me.SheetView.SheetTitle(ReportBuilder.ReportTitle & StringTable.GetString(1771123984))
        ' PrintActiveSheet takes a WorkbookView ByRef, so the view passes through a local of that
        ' type and is cast back to PrintableWorkbookView afterwards.
        Dim view As SpreadsheetGear.Windows.Forms.WorkbookView = Me.SheetView
        Me.PrintActiveSheet(view)
        Me.SheetView = CType(view, PrintableWorkbookView)
        GetInstance().SheetView.Focus()
        Exit Sub
' The error handler only copies ConfigFileLoader's last error fields into locals; nothing is shown
' or raised.
b1:     errorCode = ConfigFileLoader.LastErrorCode : errorState = ConfigFileLoader.LastErrorState
    End Sub

    Private Sub CopyMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyMenuItem.Click
        GetInstance().SheetView.CopySelection()
    End Sub

    Private Sub CutMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CutMenuItem.Click
        GetInstance().SheetView.CutSelection()
    End Sub

    ''' <summary>
    ''' The +1 and -1 cancel, so the active cell's 0-based column index goes straight to Cells, and
    ''' the whole column is deleted.
    ''' </summary>
    Private Sub DeleteColumnMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteColumnMenuItem.Click
        Dim c As Long
        c = Me.SheetView.ActiveCell.Column + 1
        Me.SheetView.ActiveWorksheet.Cells(0, c - 1, 0, c - 1).EntireColumn.Delete()
    End Sub

    ''' <summary>
    ''' As with column delete, the offsets cancel and the active cell's entire row is removed.
    ''' </summary>
    Private Sub DeleteRowMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteRowMenuItem.Click
        Dim c As Long
        c = Me.SheetView.ActiveCell.Row + 1
        Me.SheetView.ActiveWorksheet.Cells(c - 1, 0, c - 1, 0).EntireRow.Delete()
    End Sub

    ''' <summary>
    ''' Runs the full export, so Reload saves the workbook, updates MainForm4 and closes this form;
    ''' the next instance's LoadSheet reads the file again.
    ''' </summary>
    Private Sub ReloadMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ReloadMenuItem.Click
        Me.ExportButton_Click(Nothing, New EventArgs)
    End Sub

    ''' <summary>
    ''' Fills the grid from the saved workbook or from Multipliers, then lays out headers, labels
    ''' and limits, and for category 2 rebuilds one column per filled item.
    ''' </summary>
    Private Sub LoadSheet(ByVal sender As Object, ByVal e As EventArgs)
        Dim row As Integer = 0
        Dim col As Integer = 0
        Dim offset As Integer = 0
        Dim rowPos As Integer = 0
        Dim lineIndex As Integer = 0
        Dim itemNo As Integer = 0
        Dim lastCol As Integer = 0
        Dim itemCount As Integer = 0
        Dim lowerBound, upperBound As Integer
        Dim worksheets As SpreadsheetGear.IWorksheets
        Dim ColumnChar As String
        Dim file_spec As String = String.Empty
        Me.MdiParent = AppHost.GetInstance()
        ' Errors jump to b1, which only sets ErrorFlag and can leave the sheet partly built.
        On Error GoTo b1

        'LOAD FORM
        layoutRecorder.RecordControlLayout(Me)
        Me.MdiParent.Text = StringTable.GetString(1771100381)
        GetInstance().Text = String.Empty

        ' The same BasePath file written by Export and Save is reopened when present; otherwise
        ' each positive Multipliers entry goes to column 2, four rows down, so index 1 lands in
        ' row 5.
        file_spec = ReportBuilder.BasePath & StringTable.GetString(1771174314)
        If ReportBuilder.FileOrDirectoryExists(file_spec) Then
            Me.SheetView.OpenWorkbook(file_spec, ReportBuilder.LoadFormat)
        Else
            lowerBound = LBound(ReportBuilder.Multipliers)
            upperBound = UBound(ReportBuilder.Multipliers)
            For row = lowerBound To upperBound
                If ReportBuilder.Multipliers(row) > 0 Then
                    Me.SheetView(row + 4 + offset, 2) = CDbl(ReportBuilder.Multipliers(row))
                End If
            Next row
        End If
        GetInstance().Text = StringTable.GetString(1771100205) & ReportBuilder.ReportName
        Me.SheetView.SetFormattedCell(1, 1, ReportBuilder.ReportName)
        Me.SheetView.SetFormattedCell(2, 1, StringTable.GetString(1771100173))
        ' Rows 1–4 across all columns are bolded as the header block.
        Me.SheetView.SelectRange(1, 1, 4, Me.SheetView.ColumnLimit())

        Me.SheetView.SetFontBold(True)
        Me.SheetView.HeadingsVisible = False
        Me.SheetView.ShowHeadings = False
        ' Uses the shared ConfigFileLoader.Index as the loop variable, so that field is left past
        ' ItemCount when the loop ends.
        For ConfigFileLoader.Index = 1 To ReportBuilder.ItemCount
            If Len(Trim(ReportBuilder.ItemTexts(ConfigFileLoader.Index))) Then itemCount = itemCount + 1
        Next
        ' offset is never changed from 0 here; the row limit is the InputLines upper bound plus
        ' the four header rows.
        Me.SheetView.RowLimit(UBound(ReportBuilder.InputLines) + 4 + offset)

        ' Category 2 starts wide, at 101 columns, so any item header read from the file is
        ' reached; it is narrowed again further down.
        If ReportBuilder.Category = 2 Then
            Me.SheetView.ColumnLimit = 101
        Else
            Me.SheetView.ColumnLimit = 5
        End If
        Me.SheetView.FrozenRows = 4 + offset
        Me.SheetView.ShowWorkbookTabs(0)
        Me.SheetView.HeadingsVisible = True
        Me.SheetView.ShowHeadings = True
        Me.SheetView.SelectRange(5, 2, Me.SheetView.RowLimit(), Me.SheetView.ColumnLimit())
        Me.SheetView.NumberFormat = StringTable.GetString(1771100182)
        For col = 1 To Me.SheetView.ColumnLimit()
            Me.SheetView.GetCellText(col, 3500)
        Next col
        Me.SheetView.GetCellText(1, 2800)
        For lineIndex = 1 To UBound(ReportBuilder.InputLines)
            row = lineIndex + 4 + offset
            Me.SheetView.SetCellText(row, 1, ReportBuilder.InputLines(lineIndex))
        Next lineIndex
        ' Category 1 blanks any text from row 3 down in columns 3 onward, then resets the column 2
        ' headers in rows 3 and 4.
        If ReportBuilder.Category = 1 Then
            For col = 3 To Me.SheetView.ColumnLimit()
                For row = 3 + offset To Me.SheetView.RowLimit()
                    If Len(Trim(Me.SheetView.GetCellValueText(row, col))) Then
                        Me.SheetView.SetCellText(row, col, String.Empty)
                    End If
                Next row
            Next col
            Me.SheetView.SetCellText(3, 2, String.Empty)
            Me.SheetView.SetCellText(4, 2, StringTable.GetString(1771100281))
        End If

        Me.SheetView.SetCellText(4, 1, StringTable.GetString(1771166653))
        ' Header rows 3–4 are centred except in category 2; data cells are right-aligned and the
        ' column 1 labels left-aligned.
        If ReportBuilder.Category <> 2 Then
            Me.SheetView.SelectRange(3, 1, 4, Me.SheetView.ColumnLimit())
            Me.SheetView.ApplyAlignment(SpreadsheetGear.HAlign.Center, False, SpreadsheetGear.VAlign.Bottom, 0)
        End If
        Me.SheetView.SelectRange(5, 2, Me.SheetView.RowLimit(), Me.SheetView.ColumnLimit())
        Me.SheetView.ApplyAlignment(SpreadsheetGear.HAlign.Right, False, SpreadsheetGear.VAlign.Bottom, 0)


        Me.SheetView.SelectRange(5, 1, Me.SheetView.RowLimit(), 1)
        Me.SheetView.ApplyAlignment(SpreadsheetGear.HAlign.Left, False, SpreadsheetGear.VAlign.Bottom, 0)

        ' Finds the rightmost non-blank item header in row 4 before the item columns are re-laid
        ' out below.
        If ReportBuilder.Category = 2 Then
            For col = Me.SheetView.ColumnLimit() To 2 Step -1
                If Len(Trim(Me.SheetView.GetCellValueText(4 + offset, col))) Then
                    lastCol = col
                    Exit For
                End If
            Next col

            ' ReDim without Preserve zeroes RateMatrix on every load.
            ReDim ReportBuilder.RateMatrix(150, 100)

            If lastCol > 0 Then
                For col = 2 To lastCol
                    itemNo = CInt(ReportBuilder.ParseNumber(Me.SheetView.GetCellValueText(4 + offset, col)))
                    ' Headers that parse to 0 or beyond ItemCount are skipped; a slot is filled
                    ' only while still zero, so the leftmost column with a given item number wins,
                    ' with sheet row 5 stored as data row 1.
                    If itemNo > 0 And itemNo <= ReportBuilder.ItemCount Then
                        For row = 5 + offset To Me.SheetView.RowLimit()
                            If ReportBuilder.RateMatrix(itemNo, row - (4 + offset)) = 0 Then
                                ReportBuilder.RateMatrix(itemNo, row - (4 + offset)) = Me.SheetView(row, col)
                            End If
                        Next row
                    End If
                Next col
            End If
            ' Each filled item gets the next column from 2 onward, with a label plus its number in
            ' row 4, its text in row 3 and its stored values; if items 1 and 3 are filled they
            ' land in columns 2 and 3.
            rowPos = 1
            For ConfigFileLoader.Index = 1 To ReportBuilder.ItemCount
                If Len(Trim(ReportBuilder.ItemTexts(ConfigFileLoader.Index))) Then
                    rowPos = rowPos + 1
                    Me.SheetView.SetFormattedCell(4 + offset, rowPos, StringTable.GetString(1771158106) & Trim(Str(ConfigFileLoader.Index)))
                    Me.SheetView.SetFormattedCell(3 + offset, rowPos, Trim(ReportBuilder.ItemTexts(ConfigFileLoader.Index)))

                    If lastCol > 0 Then
                        For row = 5 + offset To Me.SheetView.RowLimit()
                            ' Any non-zero rate is treated as True and written back; zero leaves
                            ' an empty cell.
                            If ReportBuilder.RateMatrix(ConfigFileLoader.Index, row - (4 + offset)) Then
                                Me.SheetView(row, rowPos) = ReportBuilder.RateMatrix(ConfigFileLoader.Index, row - (4 + offset))
                            Else
                                Me.SheetView.SetCellText(row, rowPos, String.Empty)
                            End If
                        Next row
                    End If
                End If
            Next
        End If

        ' Narrows category 2 to the label column plus one per filled item, with a minimum of 5.
        If ReportBuilder.Category = 2 Then
            Me.SheetView.ColumnLimit = itemCount + 1
            If itemCount < 5 Then Me.SheetView.ColumnLimit = 5
        End If

        worksheets = Me.SheetView.ActiveWorkbook.Worksheets
        Dim windowInfo As SpreadsheetGear.IWorksheetWindowInfo = Me.SheetView.ActiveWorksheetWindowInfo
        Me.SheetView.SetPrintReady(False)
        Me.SheetView.ActiveWorksheet.Cells(0, 0, worksheets(0).UsedRange.RowCount - 1, worksheets(0).UsedRange.ColumnCount - 1).VerticalAlignment = SpreadsheetGear.VAlign.Bottom
        Me.SheetView.SelectRange(1, 1, worksheets(0).UsedRange.RowCount, worksheets(0).UsedRange.ColumnCount)
        Me.SheetView.SetFontName(StringTable.GetString(1771175933))
        Me.SheetView.SetFontSize(12)

        ' p is the used column count; with 0-based Cells it names the column just after the used
        ' columns when the range starts at column A, and part of that cell's address, taken by
        ' splitting on a table string and given a table suffix, selects the columns that are
        ' hidden.
        Dim p As Long = Me.SheetView.ActiveWorksheet.UsedRange.ColumnCount
        ColumnChar = Me.SheetView.ActiveWorksheet.Cells(1, p).Address
        ColumnChar = Split(Me.SheetView.ActiveWorksheet.Cells(1, p).Address, StringTable.GetString(1771146887))(1)
        ColumnChar = ColumnChar & StringTable.GetString(1771124106)
        Me.SheetView.ActiveWorksheet.Cells(ColumnChar).Columns.Hidden = True

        ' Sets the height of all four header rows.
        For row = 1 To 4
            Me.SheetView.SetRowHeight(row, 254)
        Next row
        Me.SheetView.SetPrintReady(False)
        ' Activates column 2 in the row for ReportBuilder.CurrentIndex, the same cell that
        ' PrintReport selects.
        Me.SheetView.SelectRange(5 + offset + ReportBuilder.CurrentIndex, 2, 5 + offset + ReportBuilder.CurrentIndex, 2)
        Me.SheetView.ActivateCell(5 + offset + ReportBuilder.CurrentIndex, 2)
        Me.SheetView.NoOpSelection()
        Exit Sub
b1:     ConfigFileLoader.ErrorFlag = 1
    End Sub

    Private Sub MainForm3_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        layoutRecorder.ReportFormName(Me)
    End Sub

    Private Sub LaunchMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LaunchMenuItem.Click
        ' Starts the table command without waiting for it to finish.
        Shell(StringTable.GetString(1771171977), AppWinStyle.NormalFocus, False, -1)
    End Sub

    Private Sub ToolsMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolsMenu.Click
        Me.SheetView.NoOpReset()
    End Sub

    Private Sub PrintSetupMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintSetupMenuItem.Click
        Me.SheetView.NoOpAction()
    End Sub

    Private Sub PasteMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteMenuItem.Click
        ' Pastes formulas and number formats only, skipping blank source cells.
        Me.SheetView.PasteSpecial(SpreadsheetGear.PasteType.FormulasAndNumberFormats, SpreadsheetGear.PasteOperation.None, True, False)
    End Sub

    Private Sub PrintMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintMenu.Click
        Me.PrintReport(Nothing, New EventArgs)
    End Sub

    ''' <summary>
    ''' Parameterless overload that runs the same printing routine.
    ''' </summary>
    Private Sub PrintReport()
        Me.PrintReport(Nothing, New EventArgs)
    End Sub

    ''' <summary>
    ''' Writes to the file LoadSheet reopens without keeping a copy of the previous file as Export
    ''' does, then only hides the form, so the shared instance stays alive.
    ''' </summary>
    Private Sub SaveMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveMenuItem.Click
        Dim file_path As String = String.Empty
        file_path = ReportBuilder.BasePath + StringTable.GetString(1771174314)
        Me.SheetView.SaveWorkbookAs(file_path, ReportBuilder.SaveFormat)
        GetInstance().Visible = False
    End Sub

    ''' <summary>
    ''' Sets CurrentFileName from the report title and then restores the current drive and directory
    ''' saved at entry.
    ''' </summary>
    Private Sub UpdateCurrentFileName()
        Dim lastRow As Integer = 0
        Dim currentDir As String = String.Empty
        ' An error goes to label 1, which restores the directory only when LastErrorCode equals
        ' LastErrorState; otherwise the sub ends without restoring it.
        On Error GoTo 1

        currentDir = CurDir()
        For lastRow = Me.SheetView.ColumnLimit() To 3 Step -1
            If Len(Me.SheetView.GetCellValueText(3, lastRow)) Then Exit For
        Next lastRow
        ReportBuilder.CurrentFileName = ReportBuilder.ReportTitle & StringTable.GetString(1771124103)
0:      ChDrive(currentDir) : ChDir(currentDir) : Exit Sub
1:      If ConfigFileLoader.LastErrorCode = ConfigFileLoader.LastErrorState Then GoTo 0
    End Sub

    ''' <summary>
    ''' Saves a copy in Excel 97-2003 format to a path the user chooses; the BasePath file that
    ''' LoadSheet reads is left unchanged.
    ''' </summary>
    Private Sub SaveAsMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAsMenuItem.Click
        Me.SaveFileDialog.Title = StringTable.GetString(1771100274)
        Me.SaveFileDialog.InitialDirectory = ReportBuilder.BasePath
        Me.SaveFileDialog.FileName = StringTable.GetString(1771100587)
        Me.SaveFileDialog.Filter = StringTable.GetString(1771124008)
        If Me.SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.SheetView.ActiveWorkbook.SaveAs(Me.SaveFileDialog.FileName, SpreadsheetGear.FileFormat.Excel8)
        End If
    End Sub

    ''' <summary>
    ''' The view is locked for the whole print and unlocked in Finally even when printing fails; the
    ''' Using block disposes the print document, and a 64-bit process gets the newer print dialog.
    ''' </summary>
    Private Sub PrintActiveSheet(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)
        view.GetLock()
        Try

            Using printDocument As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = Me.CreateSheetPrintDocument(view.ActiveWorkbook)
                Dim printDialog1 As New PrintDialog
                printDialog1.Document = printDocument
                If (IntPtr.Size > 4) Then
                    printDialog1.UseEXDialog = True
                End If
                printDocument.DocumentName = ReportBuilder.ReportTitle & StringTable.GetString(1771123984)
                If (printDialog1.ShowDialog(Me) = DialogResult.OK) Then
                    printDocument.Print()
                End If
            End Using
        Catch exception1 As Exception
            ' Printing errors are shown in a message box instead of propagating to the caller.
            MessageBox.Show(Me, exception1.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as PrintActiveSheet, but the document covers every sheet of the workbook.
    ''' </summary>
    Public Sub PrintWorkbook(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)
        view.GetLock()
        Try

            Using printDocument As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = Me.CreateWorkbookPrintDocument(view.ActiveWorkbook)
                Dim printDialog1 As New PrintDialog
                printDialog1.Document = printDocument
                If (IntPtr.Size > 4) Then
                    printDialog1.UseEXDialog = True
                End If
                printDocument.DocumentName = ReportBuilder.ReportTitle & StringTable.GetString(1771123984)
                If (printDialog1.ShowDialog(Me) = DialogResult.OK) Then
                    printDocument.Print()
                End If
            End Using
        Catch exception1 As Exception
            MessageBox.Show(Me, exception1.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a print document containing only the workbook's active sheet.
    ''' </summary>
    Private Function CreateSheetPrintDocument(ByVal wb1 As SpreadsheetGear.IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        Dim printableList As New System.Collections.Generic.List(Of SpreadsheetGear.IPrintable)
        Dim activeSheet As SpreadsheetGear.IWorksheet = CType(wb1.ActiveSheet, SpreadsheetGear.IWorksheet)
        printableList.Add(activeSheet)
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(printableList)
    End Function

    ''' <summary>
    ''' Builds a print document containing the whole workbook as a single printable item.
    ''' </summary>
    Private Function CreateWorkbookPrintDocument(ByVal wb As SpreadsheetGear.IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        Dim printableList As New System.Collections.Generic.List(Of SpreadsheetGear.IPrintable)
        Dim WholeWorkbook As SpreadsheetGear.IWorkbook = wb
        printableList.Add(WholeWorkbook)
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(printableList)
    End Function
End Class
