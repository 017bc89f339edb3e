' Shows a spreadsheet grid (SheetView) as an MDI child of AppHost's form and lets the user edit,
' save and print it. A shared default instance, handed out by GetInstance and cleared with
' SetInstance(Nothing) when the form closes, lets handlers and other forms reach the same window.
' Saving writes the workbook to a fixed path under ReportBuilder.BasePath after copying any
' earlier file aside, then shows or hides six report buttons on MainForm4 depending on which files
' exist. Printing first sizes the print area from the grid's filled cells and ReportBuilder
' settings, then sends the active sheet through a SpreadsheetGear print document while holding the
' view's lock. The longer handlers jump to error labels that record state in ConfigFileLoader
' instead of letting the error escape.
Imports SpreadsheetGear
Imports SpreadsheetGear.Drawing.Printing

Public NotInheritable Class MainForm8

    ' Module-level instance
    Private Shared defaultInstance As MainForm8
    ''' <summary>
    ''' True only while GetInstance is running New, so the constructor knows to register itself as
    ''' the default instance.
    ''' </summary>
    Private Shared initializingDefaultInstance As Boolean

    ''' <summary>
    ''' Receives this form on every resize.
    ''' </summary>
    Private layoutRecorder As ControlLayoutRecorder = New ControlLayoutRecorder()
    Private disposedValue As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The MDI parent is attached before the default-instance check, so every instance becomes
        ' a child of AppHost's form, including ones that never become the default.
        MdiParent = AppHost.GetInstance()
        ' A new form becomes the default only when there is no live default and either GetInstance
        ' is building it or this form's type declares the assembly's entry point; the reflection
        ' check is wrapped so that any failure simply leaves the default unchanged.
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            If initializingDefaultInstance Then
                defaultInstance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        defaultInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        ' SetupForm runs only at run time, not when the designer hosts the form.
        If Not Me.DesignMode Then
            SetupForm(Nothing, Nothing)
        End If
    End Sub

    ' Static function returns the one-and-only instance
    Public Shared Function GetInstance() As MainForm8

        ' If we have no instance, OR if the instance has
        '   been disposed, we need to create a new one.
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            ' The flag brackets the New call so the constructor stores itself; resetting it
            ' afterwards stops forms created directly with New from taking over the default.
            initializingDefaultInstance = True
            defaultInstance = New MainForm8

            initializingDefaultInstance = False

        End If

        Return defaultInstance

    End Function


    ' Static method for clearing out the module-level instance
    '   variable.  Note: This shouldn't be a property, because these
    '   concepts usually don't carry on extended conversations - i.e., you
    '   set the instance to nothing, and then never touch it again.  You need
    '   either a sub, or a function, in my opinion.
    Public Shared Sub SetInstance(form As MainForm8)
        ' Passing Nothing makes the next GetInstance create a fresh form; both close paths do this
        ' right after Close.
        defaultInstance = form

    End Sub

    ''' <summary>
    ''' Sums the grid, optionally asks before saving an all-zero grid, saves under BasePath with a
    ''' backup, updates MainForm4's report buttons, then closes the form and refreshes AppHost's
    ''' menus. Any run-time error jumps to L0, which only sets ErrorFlag, so the remaining steps are
    ''' skipped and the form stays open.
    ''' </summary>
    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        '    *****************************************************************************************
        '    * SAVE FILE 
        '    *****************************************************************************************
        Dim savePath As String
        Dim total As Double
        Dim colIndex As Integer
        Dim rowIndex As Integer
        Dim sheets As IWorksheets
        On Error GoTo L0
        Dim rowLimit As Integer
        ' The limits come from the default instance, while the cell values are read from this
        ' form's own grid.
        rowLimit = GetInstance().SheetView.RowLimit
        For rowIndex = 1 To rowLimit
            For colIndex = 2 To GetInstance().SheetView.ColumnLimit
                total = total + SheetView(rowIndex, colIndex)
            Next colIndex
        Next rowIndex
        ' The check is on the sum, so a blank grid and one whose values cancel out (5 and -5 give
        ' 0) both trigger the prompt; answering No, the default button, hides the form without
        ' saving.
        If total = 0.0# Then
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771123743)
            If MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771123826), MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                GetInstance().Visible = False
                Exit Sub
            End If
        End If
        ' An existing file at the save path is first copied to a second name under BasePath, so
        ' one previous version survives the overwrite.
        savePath = ReportBuilder.BasePath & StringTable.GetString(1771174314)
        If ReportBuilder.FileOrDirectoryExists(savePath) Then
            FileCopy(savePath, ReportBuilder.BasePath & StringTable.GetString(1771100306))
        End If
        sheets = SheetView.ActiveWorkbook.Worksheets
        Dim windowInfo As IWorksheetWindowInfo
        windowInfo = SheetView.ActiveWorksheetWindowInfo
        SheetView.SetPrintReady(False)

        ' The first worksheet's used range sizes the block that gets formatted on the active
        ' sheet; Cells takes zero-based indexes, so a used range of 10 rows by 4 columns covers
        ' (0,0) through (9,3).
        SheetView.ActiveWorksheet.Cells(0, 0, sheets(0).UsedRange.RowCount - 1, sheets(0).UsedRange.ColumnCount - 1).VerticalAlignment = VAlign.Distributed
        SheetView.SelectRange(1, 1, sheets(0).UsedRange.RowCount, sheets(0).UsedRange.ColumnCount)
        SheetView.SetFontName(StringTable.GetString(1771175933))
        SheetView.SetFontSize(12)
        SheetView.SaveWorkbookAs(savePath, ReportBuilder.SaveFormat)

        Dim dataPath As String
        Dim fileFlag As Integer
        dataPath = ReportBuilder.DataFolder & StringTable.GetString(1771100413)
        fileFlag = 0
        ' fileFlag becomes 1 when either of two further files exists under BasePath; Or evaluates
        ' both checks.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174335)) Or ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174287)) Then fileFlag = 1
        ' All six report buttons are shown only when the save succeeded in creating the file and
        ' fileFlag is 1; in every other case all six are hidden.
        If ReportBuilder.FileOrDirectoryExists(savePath) And fileFlag = 1 Then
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
        Me.Close()
        SetInstance(Nothing)
        AppHost.GetInstance().RefreshMenus()

        Exit Sub
L0:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        '*****************************************************************
        '    CANCEL AND RETURN TO PREVIOUS SCREEN 
        '*****************************************************************
        Me.Close()
        SetInstance(Nothing)
    End Sub


    ''' <summary>
    ''' Works out a print area (lastRow by lastColumn) from the grid contents, applies margins,
    ''' header and footer, orientation, paper size and title, then prints the active sheet through
    ''' PrintActiveSheet. An error jumps to L0 and ends the handler without printing.
    ''' </summary>
    Private Sub PreviewButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PreviewButton.Click

        Dim lastRow As Integer
        Dim rowIndex As Integer
        Dim lastColumn As Integer
        Dim colIndex As Integer
        Dim rowNumber As Integer
        Dim versionShift As Integer
        Dim lastFilledColumn As Integer
        Dim itemIndex As Integer

        lastFilledColumn = 0
        colIndex = 0
        versionShift = 0
        lastColumn = 0
        rowNumber = 0
        lastRow = 0
        itemIndex = 0
        On Error GoTo L0


        '    *****FIND ROWS, COLS, RANKINGS, AND CHARGES MAX
        '**** DETERM WORKSHEET VERSION ROW SHIFT NEEDED
        Dim itemCount As Integer
        itemCount = 0
        ' Counts the non-blank entries in ItemTexts 1 to ItemCount; the count sets the column
        ' width only when Category is 2.
        For itemIndex = 1 To ReportBuilder.ItemCount
            If Len(Trim(ReportBuilder.ItemTexts(itemIndex))) > 0 Then
                itemCount = itemCount + 1
            End If
        Next itemIndex
        versionShift = 0
        ' When the upper-cased text of cell (3,1) contains the looked-up string, versionShift
        ' moves the two header rows scanned below down by one row.
        If InStr(1, UCase(SheetView.GetCellValueText(3, 1)), StringTable.GetString(1771100365)) > 0 Then versionShift = 1

        ' For Category 2, e.g. 3 non-blank items give lastColumn 4, which the floor of 5 below
        ' then raises to 5.
        If ReportBuilder.Category = 2 Then
            lastColumn = 1 + itemCount
        Else
            'CALC LAST SAVE ROW
            If SheetView.ColumnLimit < 10 Then
                lastColumn = SheetView.ColumnLimit
            Else
                lastColumn = 6
            End If
            If lastColumn = 6 Then

                Dim firstRow As Integer, secondRow As Integer
                firstRow = 3 + versionShift
                secondRow = 4 + versionShift

                ' Each header row is scanned from the rightmost column leftwards to its first
                ' non-blank cell; a later row overwrites lastFilledColumn whenever it has a filled
                ' cell, so row 3 filled to column 12 and row 4 to column 9 yield 9.
                For rowNumber = firstRow To secondRow
                    ' ****** DETERM LAST ROW WITH SELECTION COMPLETED
                    For colIndex = SheetView.ColumnLimit To 2 Step -1
                        ' The jump to L1 skips to the next column, so blank cells just keep the
                        ' scan moving left.
                        If Len(Trim(SheetView.GetCellValueText(rowNumber, colIndex))) = 0 Then GoTo L1
                        lastFilledColumn = colIndex
                        Exit For
L1:                 Next colIndex
                Next rowNumber

                ' The header scan can only widen the area beyond 6 columns, never narrow it.
                If lastFilledColumn > 6 Then lastColumn = lastFilledColumn
            End If
        End If
        If lastColumn < 5 Then lastColumn = 5
        'warehouse cost shares column
        rowNumber = UBound(ReportBuilder.InputLines) + 4
        'saved warehouse columns and shares rows are above Hub Inventory add const = 4      
        If rowNumber > SheetView.RowLimit Then rowNumber = SheetView.RowLimit
        'any columns higher than City
        For colIndex = 2 To lastColumn
            ' For each column from 2 to lastColumn, the scan runs upward from UBound(InputLines)+4
            ' (capped at RowLimit) to row 5 and stops at the first positive cell; lastRow keeps
            ' the largest such row over all columns, e.g. positives at rows 12 and 9 give 12.
            For rowIndex = rowNumber To 5 Step -1
                If SheetView(rowIndex, colIndex) > 0.0# Then
                    If rowIndex > lastRow Then
                        lastRow = rowIndex
                        Exit For
                    Else
                        Exit For
                    End If
                End If
            Next rowIndex
        Next colIndex
        ' Two spare rows are added; when no positive cell was found, lastRow becomes 2, which
        ' falls under 5 and is replaced by ColumnLimit.
        lastRow = lastRow + 2
        If lastRow < 5 Then lastRow = SheetView.ColumnLimit
        Select Case lastColumn
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
            Case 6
            Case 7
            Case 8
            Case 9
            Case 10
            Case 11
            Case 12
            Case 13
            Case 14
            Case 15
            Case 16
            Case 17
            Case 18
            Case 19
            Case 20
            Case 21
            Case 22
            Case 23
            Case 24
            Case 25
            Case 26

        End Select

        SheetView.FitToWidth(False)
        SheetView.NoOpSetting(False)

        '********Print Margins
        SheetView.LeftMargin = 0.5
        SheetView.RightMargin = 0.5

        SheetView.TopMargin = 0.5
        SheetView.PrintScale(0.5)
        SheetView.UnsupportedFactor(0.3)

        SheetView.CenterFooter = String.Empty
        SheetView.CenterHeader = String.Empty

        SheetView.CenterFooter = String.Empty

        ' The footer carries the looked-up text plus BasePath only when ReportKind is 1; otherwise
        ' it stays empty.
        If ReportBuilder.ReportKind = 1 Then
            SheetView.CenterFooter = StringTable.GetString(1771123795) & ReportBuilder.BasePath
        End If

        SheetView.CenterHeader = String.Empty
        ' Landscape is chosen only when the area is wider than 15 columns and lastColumn also
        ' exceeds CurrentIndex.
        If lastColumn > 15 And lastColumn > ReportBuilder.CurrentIndex Then
            SheetView.LandscapeOrientation = True
        Else
            SheetView.LandscapeOrientation = False
        End If

        ' The computed area is selected before AddPrintable and the fit settings; afterwards the
        ' selection moves to row 5 + CurrentIndex, column 2, so the cursor lands on the current
        ' entry.
        SheetView.SelectRange(1, 1, lastRow, lastColumn)
        SheetView.AddPrintable()
        SheetView.SetFitToPages(400, True, 1, 1)
        SheetView.SelectRange(5 + ReportBuilder.CurrentIndex, 2, 5 + ReportBuilder.CurrentIndex, 2)
        SheetView.ActivateCell(5 + ReportBuilder.CurrentIndex, 2)
        SheetView.NoOpSelection()

        Dim pageSetup As IPageSetup

        pageSetup = SheetView.ActiveWorksheet.PageSetup
        ' Any nonzero ExtendedFlag selects Legal paper; zero selects Letter.
        If ReportBuilder.ExtendedFlag <> 0 Then
            pageSetup.PaperSize = SpreadsheetGear.PaperSize.Legal
        Else
            pageSetup.PaperSize = SpreadsheetGear.PaperSize.Letter
        End If

        '    *********PRINT

        SheetView.SheetTitle(ReportBuilder.ReportTitle & StringTable.GetString(1771123984))

        PrintActiveSheet(SheetView)
        GetInstance().SheetView.Focus()

        Exit Sub


' The error path copies ConfigFileLoader's error values into locals and ends the handler, so
' nothing is printed.
L0:
        rowNumber = ConfigFileLoader.ErrorNumber
        versionShift = ConfigFileLoader.ResumeOnError


    End Sub

    Private Sub CopyMenuItem_Click(sender As Object, e As EventArgs) Handles CopyMenuItem.Click
        GetInstance().SheetView.CopySelection()
    End Sub

    Private Sub CutMenuItem_Click(sender As Object, e As EventArgs) Handles CutMenuItem.Click
        GetInstance().SheetView.CutSelection()
    End Sub

    ''' <summary>
    ''' ActiveCell.Column is zero-based; adding 1 here and subtracting 1 below returns the same
    ''' index, so the active cell's own column is deleted.
    ''' </summary>
    Private Sub DeleteColumnMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteColumnMenuItem.Click
        'this function deletes the column of the active cell
        Dim columnNumber As Long

        'get the active cell column
        columnNumber = SheetView.ActiveCell.Column + 1
        'delete the entire column
        SheetView.ActiveWorksheet.Cells(0, columnNumber - 1, 0, columnNumber - 1).EntireColumn.Delete()
    End Sub

    ''' <summary>
    ''' The same plus-one and minus-one round trip as the column delete, applied to the active
    ''' cell's row.
    ''' </summary>
    Private Sub DeleteRowMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteRowMenuItem.Click
        'this function deletes the row of the active cell
        Dim rowNumber As Long

        'get the active cell row
        rowNumber = SheetView.ActiveCell.Row + 1
        'delete the entire row
        SheetView.ActiveWorksheet.Cells(rowNumber - 1, 0, rowNumber - 1, 0).EntireRow.Delete()
    End Sub

    ''' <summary>
    ''' Closing from the menu goes through the full save path, including the zero-total prompt and
    ''' the backup copy.
    ''' </summary>
    Private Sub CloseMenuItem_Click(sender As Object, e As EventArgs) Handles CloseMenuItem.Click
        SaveButton_Click(Nothing, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Called from the constructor at run time; it sets the MDI parent again, and its error label
    ''' only sets ErrorFlag.
    ''' </summary>
    Private Sub SetupForm(sender As Object, e As EventArgs)
        MdiParent = AppHost.GetInstance()
        On Error GoTo L0
        Exit Sub
L0:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    Private Sub MainForm8_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        layoutRecorder.ReportFormName(Me)
    End Sub

    Private Sub HelpMenuItem_Click(sender As Object, e As EventArgs) Handles HelpMenuItem.Click
        Shell(StringTable.GetString(1771171977), AppWinStyle.NormalFocus)
    End Sub

    Private Sub FormatMenu_Click(sender As Object, e As EventArgs) Handles FormatMenu.Click
        SheetView.NoOpReset()
    End Sub

    Private Sub ClearMenuItem_Click(sender As Object, e As EventArgs) Handles ClearMenuItem.Click
        SheetView.NoOpAction()
    End Sub

    Private Sub PasteMenuItem_Click(sender As Object, e As EventArgs) Handles PasteMenuItem.Click
        SheetView.PasteSpecial(SpreadsheetGear.PasteType.All, SpreadsheetGear.PasteOperation.None, True, False)

    End Sub

    ''' <summary>
    ''' The print menu runs the same layout and print steps as the preview button.
    ''' </summary>
    Private Sub PrintMenuItem_Click(sender As Object, e As EventArgs) Handles PrintMenuItem.Click
        PreviewButton_Click(Nothing, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Saves to the same path as the save button, but without the zero check, the backup copy or
    ''' the report-button update. It then hides the form rather than closing it, so the default
    ''' instance stays alive for reuse.
    ''' </summary>
    Private Sub SaveMenuItem_Click(sender As Object, e As EventArgs) Handles SaveMenuItem.Click
        Dim savePath As String

        savePath = String.Empty

        savePath = ReportBuilder.BasePath & StringTable.GetString(1771174314)
        SheetView.SaveWorkbookAs(savePath, ReportBuilder.SaveFormat)

        GetInstance().Visible = False

    End Sub

    ''' <summary>
    ''' Walks left from ColumnLimit to column 3 and stops at the first non-empty cell in row 3,
    ''' since a nonzero Len counts as True. It then sets PrintFileName from the report title, and
    ''' both exit paths restore the drive and directory captured at the start.
    ''' </summary>
    Private Sub SetPrintFileName()
        Dim lastColumn As Integer
        Dim currentDirectory As String = String.Empty
        On Error GoTo L1

        currentDirectory = CurDir()
        lastColumn = SheetView.ColumnLimit
        Do While lastColumn >= 3
            ' ****** DETERM LAST ROW WITH SELECTION COMPLETED
            If Len(SheetView.GetCellValueText(3, lastColumn)) Then Exit Do
            lastColumn = lastColumn - 1
        Loop

        ReportBuilder.PrintFileName = ReportBuilder.ReportTitle & StringTable.GetString(1771124103)
L0:
        ChDrive(currentDirectory)
        ChDir(currentDirectory)
        Exit Sub
L1:
        ' Execution resumes at L0 only when ErrorNumber equals the negated ResumeOnError;
        ' otherwise the handler ends without restoring the directory.
        If ConfigFileLoader.ErrorNumber = -ConfigFileLoader.ResumeOnError Then Resume L0

    End Sub

    ''' <summary>
    ''' Writes the workbook in CSV format to the path the user chooses; cancelling the dialog writes
    ''' nothing.
    ''' </summary>
    Private Sub SaveAsMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsMenuItem.Click
        SaveFileDialog.Title = StringTable.GetString(1771100274)
        SaveFileDialog.InitialDirectory = ReportBuilder.BasePath
        SaveFileDialog.FileName = StringTable.GetString(1771100587)
        SaveFileDialog.Filter = StringTable.GetString(1771124008)

        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            SheetView.ActiveWorkbook.SaveAs(SaveFileDialog.FileName, SpreadsheetGear.FileFormat.CSV)
        End If
    End Sub

    ''' <summary>
    ''' The lock is held across both the print dialog and the printing, and Finally releases it on
    ''' success, on cancel and on error alike. Exceptions are shown in a message box rather than
    ''' passed on to the caller.
    ''' </summary>
    Private Sub PrintActiveSheet(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)

        ' An explicit call to Lock() and Release() is used instead of using a "using"
        ' statement in case the user inadvertently closes or disposes the Form, 
        ' which can then lead to unexpected exceptions.
        view.GetLock()
        Try
            Using document As WorkbookPrintDocument = CreateSheetPrintDocument(view.ActiveWorkbook)

                'Show the standard Win32 PrintDialog.  The easiest way to do this is 
                'to call PrintDocument.Print
                Dim dialog As New PrintDialog()
                dialog.Document = document

                'The SpreadsheetGear Printing engine is capable of printing to a much wider
                'range of Printers, so use the more advanced PageDialog (x64 bit builds too)
                If IntPtr.Size > 4 Then dialog.UseEXDialog = True

                ' DocumentName is set through the PrintDocument base type and names the job in the
                ' print queue.
                CType(document, System.Drawing.Printing.PrintDocument).DocumentName = ReportBuilder.ReportTitle & StringTable.GetString(1771123984)
                ' Printing happens only when the user confirms the dialog with OK.
                If dialog.ShowDialog(Me) = DialogResult.OK Then CType(document, System.Drawing.Printing.PrintDocument).Print()

            End Using

        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.[Error])
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as PrintActiveSheet, but it uses CreateWorkbookPrintDocument, so every sheet in
    ''' the workbook is printed rather than only the active one.
    ''' </summary>
    Public Sub PrintView(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)

        ' An explicit call to Lock() and Release() is used instead of using a "using"
        ' statement in case the user inadvertently closes or disposes the Form, 
        ' which can then lead to unexpected exceptions.
        view.GetLock()
        Try
            Using document As WorkbookPrintDocument = CreateWorkbookPrintDocument(view.ActiveWorkbook)

                'Show the standard Win32 PrintDialog.  The easiest way to do this is 
                'to call PrintDocument.Print
                Dim dialog As New PrintDialog()
                dialog.Document = document

                'The SpreadsheetGear Printing engine is capable of printing to a much wider
                'range of Printers, so use the more advanced PageDialog (x64 bit builds too)
                If IntPtr.Size > 4 Then dialog.UseEXDialog = True

                CType(document, System.Drawing.Printing.PrintDocument).DocumentName = ReportBuilder.ReportTitle & StringTable.GetString(1771123984)
                If dialog.ShowDialog(Me) = DialogResult.OK Then CType(document, System.Drawing.Printing.PrintDocument).Print()

            End Using

        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.[Error])
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a one-item printable list holding only the active sheet; the cast expects the active
    ''' sheet to be a worksheet.
    ''' </summary>
    Private Function CreateSheetPrintDocument(ByVal workbook As IWorkbook) As WorkbookPrintDocument
        Dim printables As New List(Of IPrintable)()
        Dim sheet As IWorksheet = CType(workbook.ActiveSheet, IWorksheet)
        printables.Add(sheet)

        Return New WorkbookPrintDocument(printables)
    End Function

    ''' <summary>
    ''' The whole workbook goes in as a single printable, which is what makes PrintView cover every
    ''' sheet.
    ''' </summary>
    Private Function CreateWorkbookPrintDocument(ByVal workbook As IWorkbook) As WorkbookPrintDocument
        Dim printables As New List(Of IPrintable)()
        Dim book As IWorkbook = workbook
        printables.Add(book)

        Return New WorkbookPrintDocument(printables)
    End Function
End Class
