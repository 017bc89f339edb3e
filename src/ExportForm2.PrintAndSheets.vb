' Prints the active worksheet, saves the form's settings, builds a summary worksheet, inserts a
' logo, opens a workbook and copies data rows into another form's spreadsheet. Both print paths
' build their document through CreatePrintDocument and hold the view's lock until printing ends.
' SaveSettings copies control states into the shared FR* fields, writes them with
' ConfigFileLoader.WriteReportFile, and may then save the workbook. OnOpenFileClick calls
' SaveSettings after a successful open, so the newly loaded workbook is checked for the save
' marker. The checkbox handlers keep three checkboxes mutually exclusive, and SaveSettings relies
' on that.
Imports System.IO
Imports SpreadsheetGear
Imports SpreadsheetGear.Shapes
Imports SpreadsheetGear.Drawing.Printing
Imports System.Drawing.Printing

Partial Public NotInheritable Class ExportForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When PDFormat is True the sheet is printed to a file in ShtDir; otherwise the user picks a
    ''' printer. Either way the active worksheet's name becomes the end of the document name.
    ''' </summary>
    Public Sub PrintActiveSheet(ByVal PDFormat As Boolean, ByVal ShtDir As String)
        If PDFormat = True Then
            PrintSheetToFile(Spreadsheet, ShtDir, Spreadsheet.ActiveWorksheet.Name)
        Else
            ShowPrintDialogAndPrint(Spreadsheet, Spreadsheet.ActiveWorksheet.Name)
        End If
    End Sub

    ''' <summary>
    ''' Holds the view lock from building the document through Print. Any exception is shown in a
    ''' message box and not rethrown, and the Finally block releases the lock on both paths.
    ''' </summary>
    Private Sub PrintSheetToFile(ByRef WbkV As SpreadsheetGear.Windows.Forms.WorkbookView, ByVal TrgDir As String, ByVal DocNameText As String)
        Try
            WbkV.GetLock()
            Dim WbkPrtDoc As WorkbookPrintDocument = CreatePrintDocument(WbkV.ActiveWorkbook)
            Using WbkPrtDoc
                ' The document name has to be set before the file path is built below, because the
                ' output file name is made from it.
                WbkPrtDoc.DocumentName = gbcCodeTemplateIds + DocNameText
                WbkPrtDoc.PrinterSettings.PrinterName = gStrPDFPrinterName
                ' With PrintToFile set, output goes to PrintFileName on the named printer and not
                ' to a device port.
                WbkPrtDoc.PrinterSettings.PrintToFile = True
                ' The file name is the document name plus a suffix from the string table, placed
                ' in TrgDir.
                WbkPrtDoc.PrinterSettings.PrintFileName = System.IO.Path.Combine(TrgDir, WbkPrtDoc.DocumentName + StringTable.GetString(1771095705))
                WbkPrtDoc.Print()
            End Using
        Catch exc As Exception
            MessageBox.Show(Me, exc.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            WbkV.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' The dialog is shown while the lock is still held. Printing happens only when the dialog
    ''' returns OK, and cancelling disposes the document without printing.
    ''' </summary>
    Private Sub ShowPrintDialogAndPrint(ByRef WbkV As SpreadsheetGear.Windows.Forms.WorkbookView, ByVal DocNameText As String)
        Try
            WbkV.GetLock()
            Dim WbkPrtDoc As WorkbookPrintDocument = CreatePrintDocument(WbkV.ActiveWorkbook)
            Using WbkPrtDoc
                Dim dlg As New PrintDialog
                dlg.Document = WbkPrtDoc
                If IntPtr.Size > 4 Then dlg.UseEXDialog = True ' On 64-bit machines use extended dialog
                ' Set before ShowDialog so the name is already in place whenever Print runs.
                WbkPrtDoc.DocumentName = gbcCodeTemplateIds + DocNameText
                If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    WbkPrtDoc.Print()
                End If
            End Using
        Catch exc As Exception
            MessageBox.Show(Me, exc.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            WbkV.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Only wb.ActiveSheet is added, so the document always holds exactly one sheet. The callers
    ''' dispose it through Using.
    ''' </summary>
    Private Function CreatePrintDocument(ByVal wb As SpreadsheetGear.IWorkbook) As WorkbookPrintDocument
        Dim sheets As New List(Of IPrintable)

        Dim ws As IWorksheet = wb.ActiveSheet()
        sheets.Add(ws)

        Dim doc As New WorkbookPrintDocument(sheets)
        Return doc

    End Function

    ''' <summary>
    ''' Maps control states into FR* fields, writes the report file, then saves the workbook when
    ''' WSI_n &gt;= 1 and a marker appears in row 5. Any runtime error jumps to SeTrror56, which
    ''' skips the remaining steps and sets ConfigFileLoader.ErrorFlag to 1.
    ''' </summary>
    Public Sub SaveSettings(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo SeTrror56

        If CheckBox5.Checked = True Then
            FRmeek = StringTable.GetString(1771160639)
        Else
            FRmeek = StringTable.GetString(1771160630)
        End If
        ' CheckBox4, 3 and 2 are tested in that order, so when several are checked the later test
        ' wins and CheckBox2 takes precedence. When none is checked, the value falls back to the
        ' one CheckBox3 gives.
        If CheckBox4.Checked = True Then
            FRpagtble = StringTable.GetString(1771160684)
        End If
        If CheckBox3.Checked = True Then
            FRpagtble = StringTable.GetString(1771160698)
        End If
        If CheckBox2.Checked = True Then
            FRpagtble = StringTable.GetString(1771160648)
        End If
        If CheckBox4.Checked = False And CheckBox3.Checked = False And CheckBox2.Checked = False Then
            FRpagtble = StringTable.GetString(1771160698)
        End If
        If CheckBox1.Checked = True Then
            FRpagin = StringTable.GetString(1771160648)
        Else
            FRpagin = StringTable.GetString(1771160698)
        End If
        FRproject = GetComboBox1.Text
        ' Val reads leading digits and returns 0 for empty or non-numeric text, so "12abc" gives
        ' 12. CType then rounds to Integer. The stop value is always set equal to the start value.
        FRstrtslide = CType(Val(GetTextBox15.Text), Integer)
        FRstopslide = FRstrtslide
        ' Default format; only the second combo case below overwrites it.
        FRformat = StringTable.GetString(1771160648)

        ' When the combo text matches none of the cases, FRpagSep and FRpagBrk keep whatever
        ' values they already had.
        Select Case GetComboBox4.Text
            Case StringTable.GetString(1771160052)
                FRpagSep = 0
                FRpagBrk = 0
            Case StringTable.GetString(1771160002)
                FRformat = StringTable.GetString(1771160698)
                FRpagSep = 0
                FRpagBrk = 0
            Case StringTable.GetString(1771160016)
                FRpagSep = 1
                FRpagBrk = 0
            Case StringTable.GetString(1771160202)
                FRpagSep = 1
                FRpagBrk = 1
            Case StringTable.GetString(1771160166)
                FRpagSep = 1
                FRpagBrk = 2
            Case StringTable.GetString(1771087478)
                FRpagSep = 2
                FRpagBrk = 0
        End Select

        ' The four cases are the four combinations of two strings across the two outline fields.
        ' Text that matches no case leaves both fields unchanged.
        Select Case GetComboBox3.Text
            Case StringTable.GetString(1771087831)
                FRcolOUTLEVELS = StringTable.GetString(1771172895)
                FRcolOUTLEVELS2 = StringTable.GetString(1771172895)
            Case StringTable.GetString(1771087817)
                FRcolOUTLEVELS = StringTable.GetString(1771172869)
                FRcolOUTLEVELS2 = StringTable.GetString(1771172895)
            Case StringTable.GetString(1771087765)
                FRcolOUTLEVELS = StringTable.GetString(1771172895)
                FRcolOUTLEVELS2 = StringTable.GetString(1771172869)
            Case StringTable.GetString(1771087799)
                FRcolOUTLEVELS = StringTable.GetString(1771172869)
                FRcolOUTLEVELS2 = StringTable.GetString(1771172869)
        End Select

        FRcomplete = TextBox7.Text
        FRdetailedcost = TextBox8.Text
        FRdetailedtime = TextBox6.Text
        FRfldeyrlycost = TextBox5.Text
        FRfldeyrlytime = TextBox4.Text
        FRcheatsheetcost = TextBox3.Text
        FRcheatsheettime = TextBox2.Text
        ' A non-zero Len counts as True. When the box is empty, FRoscarlvls keeps its old value,
        ' whereas FRstopsinclu on the next line is reset to 0.
        If Len(TextBox1.Text) Then FRoscarlvls = CType(Val(TextBox1.Text), Integer)
        If Len(GetTextBox13.Text) Then FRstopsinclu = CType(Val(GetTextBox13.Text), Single) Else FRstopsinclu = 0.0!
        FRofficeml = GetTextBox16.Text
        FRofficemlcode = GetTitleTextBox.Text
        FRtotalcost = ParseNumber(GetTextBox17.Text)

        If GetCheckBox4.Checked = True Then
            FRinitiaload = 1
        Else
            FRinitiaload = 0
        End If

        FRofficemltype = GetTextBox9.Text

        If Len(GetTextBox10.Text) Then
            FRofficemlIDorcccid = GetTextBox10.Text
        Else
            FRofficemlIDorcccid = String.Empty
        End If
        If Len(GetTextBox11.Text) Then
            FRdocreplace = GetTextBox11.Text
        Else
            FRdocreplace = String.Empty
        End If
        ' Clearing GetCheckBox3 also unchecks CheckBox6. On the next step, finalidstoignore is
        ' overwritten only when its text box is non-empty.
        If GetCheckBox3.Checked = True Then
            finalignoreidsuggestions = StringTable.GetString(1771172869)
        Else
            finalignoreidsuggestions = String.Empty
            CheckBox6.Checked = False
        End If
        If Len(GetTextBox14.Text) Then
            finalidstoignore = GetTextBox14.Text
        End If

        ' Or works bitwise on the two Integers, and any non-zero result counts as True. Because
        ' stop equals start, this is true exactly when the start slide is non-zero; otherwise
        ' FRqualityreviewinclu keeps its prior value.
        If FRstrtslide Or FRstopslide Then
            If FRtotalcost <> 0 Then
                If CheckBox7.Checked Then
                    FRqualityreviewinclu = StringTable.GetString(1771087484)
                Else
                    FRqualityreviewinclu = StringTable.GetString(1771086871)
                End If
            Else
                FRqualityreviewinclu = String.Empty
            End If
        End If

        ' Runs after every field above has been assigned, so the file reflects the current control
        ' states.
        ConfigFileLoader.WriteReportFile()

        ' Row 5, columns 1 to 15, is searched for either of two upper-case markers. When neither
        ' is found the sub exits without saving the workbook.
        If WSI_n >= 1 Then
            Dim markerColumn, markerFound As Short
            Dim templatePath As String

            markerFound = 0
            For markerColumn = 1 To 15
                If InStr(UCase(Spreadsheet.GetCellValueText(5, markerColumn)), StringTable.GetString(1771087269)) > 0 Or InStr(UCase(Spreadsheet.GetCellValueText(5, markerColumn)), StringTable.GetString(1771087241)) > 0 Then markerFound = 1 : Exit For
            Next
            If markerFound <> 1 Then Exit Sub

            ' The first template path is kept unless it is missing and the second one exists. If
            ' both are missing, the first path is still passed to SaveWorkbookAs.
            templatePath = BasePath + StringTable.GetString(1771086958)
            If FileOrDirectoryExists(templatePath) = False Then
                If FileOrDirectoryExists(BasePath + StringTable.GetString(1771086925)) = True Then
                    templatePath = BasePath + StringTable.GetString(1771086925)
                End If
            End If
            Spreadsheet.SaveWorkbookAs(templatePath, heynow)

        End If
        Exit Sub
SeTrror56:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    ''' <summary>
    ''' Unchecking CheckBox5 raises OnModeBChecked, but that handler acts only on a checked box, so
    ''' the two handlers cannot loop.
    ''' </summary>
    Private Sub OnModeAChecked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox8.Checked = True Then
            CheckBox5.Checked = False
            GetResultLabel.Text = StringTable.GetString(1771100674)
        End If
    End Sub

    Private Sub OnModeBChecked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox5.Checked = True Then
            CheckBox8.Checked = False
            GetResultLabel.Text = StringTable.GetString(1771087307)
        End If
    End Sub

    ''' <summary>
    ''' The colour changes only while FRmeek holds the value SaveSettings assigns when CheckBox5 is
    ''' checked. FRmeek changes only in SaveSettings, so the colour follows the last saved state and
    ''' not the live CheckBox5.
    ''' </summary>
    Private Sub OnGroupOneChecked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox4.Checked = True Then
            CheckBox3.Checked = False
            CheckBox2.Checked = False
            If FRmeek = StringTable.GetString(1771160639) Then CheckBox4.ForeColor = System.Drawing.Color.Red
        Else
            If FRmeek = StringTable.GetString(1771160639) Then CheckBox4.ForeColor = System.Drawing.Color.White
        End If
    End Sub

    ''' <summary>
    ''' Together with the handlers on either side, this keeps at most one of CheckBox2, 3 and 4
    ''' checked.
    ''' </summary>
    Private Sub OnGroupTwoChecked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox3.Checked = True Then
            CheckBox4.Checked = False
            CheckBox2.Checked = False
        End If
    End Sub

    Private Sub OnGroupThreeChecked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox2.Checked = True Then
            CheckBox4.Checked = False
            CheckBox3.Checked = False
        End If
    End Sub

    Private Sub ReadCheckedState(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim isChecked As Boolean
        isChecked = CheckBox1.Checked
    End Sub

    ''' <summary>
    ''' Passes Nothing as the sender, so RefreshWorkbook cannot tell which control raised the event.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshWorkbook(Nothing, New EventArgs())
    End Sub

    ''' <summary>
    ''' Under the view lock, records whether two named sheets exist and adds a new sheet after the
    ''' first of them, or after a different sheet when it is absent. The last sheet is renamed,
    ''' activated and filled with label/text pairs in columns 1 and 2. Rows 9 and 11 are written
    ''' only when their sheets were found.
    ''' </summary>
    Public Sub BuildReportSheet()
        Dim sheetOffset As Integer
        Dim firstSheetFound As Integer = 0
        Dim secondSheetFound As Integer = 0

        Spreadsheet.GetLock()
        Try
        Dim bookSheets As IWorksheets = Spreadsheet.ActiveWorkbook.Worksheets()
        Dim wbs3 As IWorkbookSet = Spreadsheet.ActiveWorkbookSet

        ' Visits sheet indexes 1 to PageNumber+1; PageNumber = 2 visits 1, 2 and 3. This leaves a
        ' different sheet active, which is why the index is reset to 1 at the end.
        For sheetOffset = 0 To Spreadsheet.PageNumber
            Spreadsheet.ActiveSheetIndex = sheetOffset + 1
            If Spreadsheet.ActiveSheet.Name = StringTable.GetString(1771094249) Then firstSheetFound = 1
            If Spreadsheet.ActiveSheet.Name = StringTable.GetString(1771072840) Then secondSheetFound = 1
        Next

        If firstSheetFound = 1 Then
            bookSheets.AddAfter(bookSheets(StringTable.GetString(1771094249)))
        Else
            bookSheets.AddAfter(bookSheets(StringTable.GetString(1771094168)))
        End If
        ' Renames the sheet at index Count-1, the last one, and then activates it by its new name.
        Spreadsheet.SetSheetName(bookSheets.Count - 1, StringTable.GetString(1771072131))
        Spreadsheet.ActiveWorksheet = bookSheets(StringTable.GetString(1771072131))

        Spreadsheet.ActiveWorksheet.Cells(0, 1, 75, 1).EntireRow.AutoFit()

        Spreadsheet.GetCellText(1, 3300)
        Spreadsheet.SelectRange(1, 2, 50, 2)
        Spreadsheet.SetFontSize(11)

        Spreadsheet.GetCellText(2, 25000)
        Spreadsheet.ActiveWorksheet.Cells(4, 1, 50, 1).WrapText = True
        Spreadsheet.SelectRange(3, 2, 3, 2)
        Spreadsheet.ApplyAlignment(HAlign.Left, False, VAlign.Top, 0)

        Spreadsheet.SetFontBold(True)
        Spreadsheet.SetFontSize(14)
        Spreadsheet.SetUnderline(True)
        Spreadsheet.ActiveWorksheet.Cells(3, 2, 3, 2).HorizontalAlignment = HAlign.Center
        Spreadsheet.SetFormattedCell(3, 2, StringTable.GetString(1771072235))

        Spreadsheet.SelectRange(5, 1, 11, 1)
        Spreadsheet.ApplyAlignment(HAlign.Left, False, VAlign.Top, 0)
        Spreadsheet.SetFormattedCell(5, 1, StringTable.GetString(1771072047))
        Spreadsheet.SetFormattedCell(5, 2, StringTable.GetString(1771072063))

        Spreadsheet.SetFormattedCell(6, 1, StringTable.GetString(1771072260))
        Spreadsheet.SetFormattedCell(6, 2, StringTable.GetString(1771072365))

        Spreadsheet.SetFormattedCell(7, 1, StringTable.GetString(1771070923))
        Spreadsheet.SetFormattedCell(7, 2, StringTable.GetString(1771070938))

        Spreadsheet.SetFormattedCell(8, 1, StringTable.GetString(1771070813))
        Spreadsheet.SetFormattedCell(8, 2, StringTable.GetString(1771071148))

        ' Row 9 stays empty when the second sheet is absent, and row 10 is always written.
        If secondSheetFound = 1 Then
            Spreadsheet.SetFormattedCell(9, 1, StringTable.GetString(1771071473))
            Spreadsheet.SetFormattedCell(9, 2, StringTable.GetString(1771071424))
        End If

        Spreadsheet.SetFormattedCell(10, 1, StringTable.GetString(1771069728))
        Spreadsheet.SetFormattedCell(10, 2, StringTable.GetString(1771069744))
        If firstSheetFound = 1 Then
            Spreadsheet.SetFormattedCell(11, 1, StringTable.GetString(1771069969))
            Spreadsheet.SetFormattedCell(11, 2, StringTable.GetString(1771070049))
        End If

        Spreadsheet.ActiveSheetIndex = 1
        Finally
            Spreadsheet.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when the picture file is missing. The picture is placed at left 180, top 565,
    ''' with width 165 and height 80, and its outline is hidden so no border is drawn.
    ''' </summary>
    Private Sub InsertLogoPicture(ByRef logoView As SpreadsheetGear.Windows.Forms.WorkbookView)
        Dim picturePath As String = StringTable.GetString(1771077023)
        If FileOrDirectoryExists(picturePath) Then
            logoView.GetLock()
            Try
                Dim targetSheet As IWorksheet = logoView.ActiveWorksheet()
                Dim targetWindowInfo As IWorksheetWindowInfo = targetSheet.WindowInfo
                Dim logoShape As SpreadsheetGear.Shapes.IShape = targetSheet.Shapes.AddPicture(picturePath, 180R, 565R, 165R, 80R)
                logoShape.Line.Visible = False
                logoShape.Select(True)
            Finally
                logoView.ReleaseLock()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Hands the click to OnRemoveDuplicatesClick on the instance that GetInstance returns.
    ''' </summary>
    Private Sub OnCreateSheetClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetInstance().OnRemoveDuplicatesClick(Nothing, New EventArgs())
    End Sub

    ''' <summary>
    ''' Runtime errors jump to x74, which sets ConfigFileLoader.ErrorFlag to 1. The rest of the sub
    ''' is then skipped, including the status messages.
    ''' </summary>
    Private Sub OnOpenFileClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo x74

        ' When WSI_n is 1, the completion text and keyv are reset before importing. Otherwise a
        ' zero level count is raised to 1.
        If WSI_n = 1 Then
            FRcomplete = String.Empty
            keyv = 0
            ImportSpreadsheet()
        Else
            If FRoscarlvls = 0 Then FRoscarlvls = 1
        End If

        If Len(FRastrdr) Then
            ConfigValues(9) = FRastrdr
        End If

        Dim lastSeparatorPos As Integer = 0
        Dim scanPos As Integer = 0
        ' Scans backward for the last separator. The InStr test guarantees that one exists, so the
        ' loop ends. For separators at positions 3 and 6 of a 10-character value, lastSeparatorPos
        ' becomes 6.
        If Len(ConfigValues(9)) > 0 And InStr(1, ConfigValues(9), StringTable.GetString(1771165662)) Then
            lastSeparatorPos = 0
            scanPos = Len(ConfigValues(9))
            Do
                If Mid(ConfigValues(9), scanPos, 1) = StringTable.GetString(1771165662) Then
                    lastSeparatorPos = scanPos
                Else
                    scanPos = scanPos - 1
                End If
            Loop Until lastSeparatorPos > 0
        End If

        OpenFileDialog1.Title = StringTable.GetString(1771077118)
        ' The file name is the text after the last separator, and the initial directory below
        ' keeps the separator. The position was measured on ConfigValues(9), which equals FRastrdr
        ' whenever FRastrdr is non-empty.
        If InStr(FRastrdr, StringTable.GetString(1771165662)) And lastSeparatorPos > 0 Then
            OpenFileDialog1.FileName = Strings.Right(FRastrdr, Len(FRastrdr) - lastSeparatorPos)
        Else
            OpenFileDialog1.FileName = FRastrdr
        End If

        If lastSeparatorPos > 0 Then
            OpenFileDialog1.InitialDirectory = Strings.Left(FRastrdr, lastSeparatorPos)
        End If

        ' An empty FRastrdr replaces any directory set above with BasePath.
        If Len(FRastrdr) = 0 Then OpenFileDialog1.InitialDirectory = BasePath

        OpenFileDialog1.Filter = StringTable.GetString(1771111354)

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' errnum is 1 only after OpenWorkbook returns. If OpenWorkbook raises an error, errnum
            ' stays 0 and ErrorFlag is set.
            errnum = 0
            Application.DoEvents()
            GetTextBox8.Visible = True
            GetTextBox8.Text = StringTable.GetString(1771076904)
            GetTextBox8.Refresh()
            FRastrdr = OpenFileDialog1.FileName()
            Spreadsheet.OpenWorkbook(FRastrdr, WorkbookPassword)
            errnum = 1
            GetTextBox8.Text = StringTable.GetString(1771076875)
            GetTextBox8.Refresh()
            ' SaveSettings already calls WriteReportFile. The second call still runs if
            ' SaveSettings hit its own error handler.
            SaveSettings(Nothing, New EventArgs())
            ConfigFileLoader.WriteReportFile()
        End If
        Exit Sub
x74:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    ''' <summary>
    ''' Does nothing beyond taking and releasing the lock unless cell (6, 5) is non-zero. Columns 5
    ''' and 6 of each source row go to columns 4 and 6 of the matching target row in WorkbookForm3's
    ''' spreadsheet, but only where column 1 of this sheet's target row has a positive Val.
    ''' </summary>
    Private Sub CopyDataRowsToSheet(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Spreadsheet.GetLock()
        Dim copySourceRow, firstSourceRow, firstSourceColumn As Long
        Dim extraRowCount, targetRow As Integer

        If Spreadsheet(6, 5) <> 0 Then
            firstSourceRow = 6
            firstSourceColumn = 5
            copySourceRow = 0
            extraRowCount = (ItemCount - SelectedCount)
            ' The flags mark the copy as running so other code can watch it; they are switched to
            ' complete once the loop ends.
            targetRow = 6 : CopyComplete = 0 : CopyInProgress = 1 : CopyMode = 1
            WorkbookForm3.GetInstance().Show()
            ' Copies extraRowCount+1 rows. Source rows start at 6 and target rows at 7, so each target row
            ' is one below its source. For example, extraRowCount = 3 copies source rows 6 to 9 into target
            ' rows 7 to 10. A negative extraRowCount copies nothing.
            For copySourceRow = firstSourceRow To firstSourceRow + extraRowCount
                targetRow = targetRow + 1
                If Val(Spreadsheet.GetCellValueText(targetRow, 1)) > 0 Then
                    WorkbookForm3.GetInstance().Spreadsheet(targetRow, 4) = Spreadsheet(copySourceRow, firstSourceColumn)
                    WorkbookForm3.GetInstance().Spreadsheet(targetRow, 6) = Spreadsheet(copySourceRow, firstSourceColumn + 1)
                End If
            Next
            CopyComplete = 1 : CopyInProgress = 0
            Spreadsheet.ReleaseLock()
            ' After the copy, this form is closed and its stored instance is cleared.
            GetInstance().Close()
            SetInstance(Nothing)
        Else
            Spreadsheet.ReleaseLock()
        End If
    End Sub

    ''' <summary>
    ''' Performs the same copy as CopyDataRowsToSheet but never sets CopyInProgress. CopyComplete is
    ''' reset to 0 first, so on the skip path it remains 0.
    ''' </summary>
    Public Sub CopyDataRowsAndClose(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Spreadsheet.GetLock()
        Dim copySourceRow, firstSourceRow, firstSourceColumn As Long
        Dim extraRowCount, targetRow As Integer
        CopyComplete = 0
        If Spreadsheet(6, 5) <> 0 Then
            firstSourceRow = 6
            firstSourceColumn = 5
            copySourceRow = 0
            extraRowCount = (ItemCount - SelectedCount)
            targetRow = 6 : CopyMode = 1
            WorkbookForm3.GetInstance().Show()

            ' extraRowCount + 1 rows are copied, each one row below its source. With ItemCount 5
            ' and SelectedCount 3, source rows 6 to 8 land in target rows 7 to 9.
            For copySourceRow = firstSourceRow To firstSourceRow + extraRowCount
                targetRow = targetRow + 1
                If Val(Spreadsheet.GetCellValueText(targetRow, 1)) > 0 Then
                    WorkbookForm3.GetInstance().Spreadsheet(targetRow, 4) = Spreadsheet(copySourceRow, firstSourceColumn)
                    WorkbookForm3.GetInstance().Spreadsheet(targetRow, 6) = Spreadsheet(copySourceRow, firstSourceColumn + 1)
                End If
            Next
            ' The lock is released before CopyComplete is set.
            Spreadsheet.ReleaseLock()
            CopyComplete = 1
            GetInstance().Close()
            SetInstance(Nothing)
        Else
            Spreadsheet.ReleaseLock()
        End If
    End Sub

    ''' <summary>
    ''' Closes the form, then clears the stored instance through SetInstance(Nothing).
    ''' </summary>
    Private Sub OnExitClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
        SetInstance(Nothing)
    End Sub

End Class
