' Handles the report form's save, open, edit and calculation actions on the SpreadsheetGear
' workbook shown in the Spreadsheet control, and keeps file names and report values on the shared
' ReportBuilder and ConfigFileLoader. Both save routines build a cleaned default name from the
' customer, the combo-box text and the work order. They then show a save dialog, unhide column A
' and row 2, and write the workbook through TrySaveWorkbook. SaveReport then derives an .xml
' FileName and calls the report writers, and GenerateCalculationReport fills item rows and a
' summary row from ReportBuilder.Calculate before writing the same reports. Errors in these three
' routines set ConfigFileLoader.ErrorFlag and resume at the next statement, so a failing step does
' not skip the later ReleaseLock.
Imports SpreadsheetGear

Partial Public NotInheritable Class ExportForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for a save path for the active workbook and saves it as .xlsx. It then records the
    ''' chosen path on ReportBuilder, derives the .xml FileName from it and runs the report writers;
    ''' a cancelled dialog saves nothing.
    ''' </summary>
    Public Sub SaveReport(ByVal sender As System.Object, ByVal e As System.EventArgs)

        On Error GoTo ERROR_HANDLER
        SaveFileDialog1.Title = "Save As..."
        SaveFileDialog1.InitialDirectory = ReportBuilder.BasePath
        Dim MySheets As IWorksheets
        Dim DateWO As String = String.Empty
        Dim MyCust As String = String.Empty
        ' The suggested name is customer_date, plus _workorder only when WorkOrder is non-empty,
        ' with "Customer:" removed and the parts trimmed. ReportName "Customer: Shop", combo text
        ' "Q1/Q2" and WorkOrder " W7 " give "Shop_Q1-Q2_W7".
        DateWO = GetComboBox1.Text.Replace("/"c, "-"c)
        MyCust = Trim(ReportBuilder.ReportName.Replace("Customer:", String.Empty))
        ReportBuilder.FullPath = MyCust & "_" & DateWO
        If Len(ReportBuilder.WorkOrder) <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath & "_" & Trim(ReportBuilder.WorkOrder)
        End If

        ' Each check below removes a character that Windows rejects in file names, except that a
        ' slash becomes a dash and a double quote a single quote. The two StringTable entries and
        ' the "ECS: " prefix are removed as well, so "A<b>?" becomes "Ab".
        If InStr(ReportBuilder.FullPath, "/") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("/"c, "-"c)
        End If
        If InStr(ReportBuilder.FullPath, "\") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("\", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, "?") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("?", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, """") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("""", "'")
        End If
        If InStr(ReportBuilder.FullPath, "^") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("^", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, "\") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("\"c, "_"c)
        End If
        If InStr(ReportBuilder.FullPath, "*") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("*", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, "<") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("<", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, ">") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace(">", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, ":") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace(":", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, "|") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("|", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, StringTable.GetString(1771149919)) <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace(StringTable.GetString(1771149919), String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, StringTable.GetString(1771146911)) <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace(StringTable.GetString(1771146911), String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, "ECS: ") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("ECS: ", String.Empty)
        End If
        ' When FullPath already contains ".xlsx", the dialog keeps whatever FileName it held
        ' before.
        If InStr(ReportBuilder.FullPath, ".xlsx") = 0 Then
            SaveFileDialog1.FileName = ReportBuilder.FullPath & ".xlsx"
        End If
        SaveFileDialog1.Filter = "Excel File (*.xlsx)|*xlsx"

        ' The lock is taken before the modal dialog and held until ReleaseLock at the end, which
        ' cancel, success and handled errors all reach.
        Spreadsheet.GetLock()

        Dim savestatus As DialogResult = SaveFileDialog1.ShowDialog()

        If savestatus = System.Windows.Forms.DialogResult.OK Then

            Dim CurrentWorkbook As IWorkbook = Spreadsheet.ActiveWorkbook

            MySheets = CurrentWorkbook.Worksheets
            ' Column A and row 2 are unhidden on both sheets before saving, so the written file
            ' shows them.
            Spreadsheet.ActiveWorksheet = MySheets("Directions")
            Spreadsheet.ActiveWorksheet.Cells("A2").Columns.Hidden = False
            Spreadsheet.ActiveWorksheet.Cells("2:2").Rows.Hidden = False
            Spreadsheet.ActiveWorksheet = MySheets("OperationSheet")
            Spreadsheet.ActiveWorksheet.Cells("A2").Columns.Hidden = False
            Spreadsheet.ActiveWorksheet.Cells("2:2").Rows.Hidden = False

            ' From here on, FullPath and CurrFile hold the path picked in the dialog rather than
            ' the suggested name; CurrFile is later shown in GetTextBox12.
            ReportBuilder.FullPath = SaveFileDialog1.FileName
            ReportBuilder.CurrFile = ReportBuilder.FullPath

            ' The label goes on the sheet made active last, OperationSheet.
            Spreadsheet.SetValue(5, 1, "Supplier Info: " & ReportBuilder.CurrFile)

            ' A label longer than 100 characters gets zero-based row 4, columns 0 to 6, merged,
            ' with wrapping and left alignment on the first cell of that area.
            If Len(Spreadsheet.GetValue(5, 1)) > 100 Then

                Spreadsheet.ActiveWorksheet.Range(4, 0, 4, 6).Merge()

                Spreadsheet.ActiveWorksheet.Cells(4, 0, 4, 0).WrapText = True
                Spreadsheet.ActiveWorksheet.Cells(4, 0, 4, 0).HorizontalAlignment = HAlign.Left

            End If

            Spreadsheet.ActiveWorksheet = MySheets("OperationSheet ")
            Spreadsheet.SetValue(4, 1, "Supplier Info: " & ReportBuilder.CurrFile)

            ' The second label uses a 150-character limit and merges zero-based row 3, columns 0
            ' to 10.
            If Len(Spreadsheet.GetValue(4, 1)) > 150 Then

                Spreadsheet.ActiveWorksheet.Range(3, 0, 3, 10).Merge()
                Spreadsheet.ActiveWorksheet.Cells(3, 0, 3, 10).WrapText = True
                Spreadsheet.ActiveWorksheet.Cells(3, 0, 3, 10).HorizontalAlignment = HAlign.Left

            End If

            Dim CurrentWorkbook2 As IWorkbook = Spreadsheet.ActiveWorkbook

            ' AndAlso skips the save when IsValidOutputPath fails. Either failure, including a
            ' SaveAs exception caught in TrySaveWorkbook, shows the same message.
            If IsValidOutputPath(SaveFileDialog1.FileName) = True AndAlso TrySaveWorkbook(CurrentWorkbook2, SaveFileDialog1.FileName) Then

                ' Strings.Right takes the characters after the first "!". For "ab!cd" the "!" is at 3,
                ' giving "cd".
                If InStr(ReportBuilder.FullPath, "!") <> 0 Then
                    Dim bangPos As Short = InStr(ReportBuilder.FullPath, "!")
                    ReportBuilder.FileName = Strings.Right(ReportBuilder.FullPath, Len(ReportBuilder.FullPath) - bangPos) & ".xml"
                Else
                    ReportBuilder.FileName = ReportBuilder.FullPath & ".xml"
                End If

                ' Without a "!", "C:\r\A.B.xlsx" becomes "C:\r\A.B.xlsx.xml", and removing ".xlsx"
                ' gives "C:\r\A.B.xml". The next step drops the last four characters, deletes
                ' every remaining dot anywhere in the path and re-adds ".xml", giving
                ' "C:\r\AB.xml".
                If InStr(ReportBuilder.FileName, ".") > 0 Then
                    ReportBuilder.FileName = ReportBuilder.FileName.Replace(".xlsx", String.Empty)
                End If
                If InStr(ReportBuilder.FileName, ".") > 0 Then
                    ReportBuilder.FileName = Strings.Left(ReportBuilder.FileName, Len(ReportBuilder.FileName) - 4).Replace(".", String.Empty) & ".xml"
                End If
                ' Commas and ampersands are removed from the final xml name.
                If InStr(ReportBuilder.FileName, ",") > 0 Then
                    ReportBuilder.FileName = ReportBuilder.FileName.Replace(",", String.Empty)
                End If
                If InStr(ReportBuilder.FileName, "&") > 0 Then
                    ReportBuilder.FileName = ReportBuilder.FileName.Replace("&", String.Empty)
                End If

                ' The writers run only once FileName is final. ConfigFileLoader.WriteReportFile
                ' and LoadSettingsFile run between the two ReportBuilder writers.
                ReportBuilder.WriteReport2()
                ConfigFileLoader.WriteReportFile()
                ConfigFileLoader.LoadSettingsFile()
                ReportBuilder.WriteReport()
                Application.DoEvents()

                GetTextBox12.Text = ReportBuilder.CurrFile
                GetTextBox12.Refresh()
            Else
                MessageBox.Show("File is currently open")
            End If

        End If

        Spreadsheet.ReleaseLock()
        Exit Sub

' Resume Next continues at the statement after the failing one, so a failure inside the OK branch
' still reaches ReleaseLock.
ERROR_HANDLER:
        ConfigFileLoader.ErrorFlag = 1
        Resume Next

    End Sub

    ''' <summary>
    ''' Unhides column A and row 2 on every sheet, then saves the whole workbook under a name picked
    ''' from CurrFile. Unlike SaveReport it writes no xml and leaves CurrFile holding the name
    ''' without its extension.
    ''' </summary>
    Public Sub SaveReportCopy(ByVal sender As System.Object, ByVal e As System.EventArgs)

        On Error GoTo ERROR_HANDLER

        Spreadsheet.GetLock()
        Dim sheetindex As Integer = 0
        Dim CurrWorkbook As IWorkbook = Spreadsheet.ActiveWorkbook
        Dim MySheets As IWorksheets = CurrWorkbook.Worksheets
        Spreadsheet.SheetCount = MySheets.Count
        ' The active sheet's zero-based index is kept so that, after the loop activates each sheet
        ' in turn, it can be restored.
        sheetindex = Spreadsheet.ActiveWorksheet.Index

        Dim i As Integer = 0
        Dim DateWO As String = String.Empty
        Dim MyCust As String = String.Empty
        ' The loop counts from 1 while MySheets is indexed from zero, hence i - 1. ActionHours and
        ' HoursToSeconds are set again on each pass.
        For i = 1 To Spreadsheet.SheetCount

            Spreadsheet.ActiveWorksheet = MySheets(i - 1)
            Spreadsheet.ActionHours = True
            Spreadsheet.HoursToSeconds = True
            'unhide
            Spreadsheet.ActiveWorksheet.Cells("A2").Columns.Hidden = False
            Spreadsheet.ActiveWorksheet.Cells("2:2").Rows.Hidden = False

        Next

        Spreadsheet.ActiveWorksheet = MySheets(sheetindex)

        DateWO = GetComboBox1.Text.Replace("/", "-")
        MyCust = Trim(ReportBuilder.ReportName.Replace("Customer:", String.Empty))


        ' FullPath is rebuilt and cleaned exactly as in SaveReport and left on ReportBuilder, but
        ' the dialog's suggested name below comes from CurrFile.
        ReportBuilder.FullPath = MyCust & "_" & DateWO
        If Len(ReportBuilder.WorkOrder) <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath & "_" & Trim(ReportBuilder.WorkOrder)
        End If

        If InStr(ReportBuilder.FullPath, "/") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("/", "-")
        End If
        If InStr(ReportBuilder.FullPath, "\") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("\", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, "?") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("?", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, """") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("""", "'")
        End If
        If InStr(ReportBuilder.FullPath, "^") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("^", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, "\") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("\"c, "_"c)
        End If
        If InStr(ReportBuilder.FullPath, "*") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("*", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, "<") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("<", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, ">") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace(">", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, ":") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace(":", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, "|") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("|", String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, StringTable.GetString(1771149919)) <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace(StringTable.GetString(1771149919), String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, StringTable.GetString(1771146911)) <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace(StringTable.GetString(1771146911), String.Empty)
        End If
        If InStr(ReportBuilder.FullPath, "ECS: ") <> 0 Then
            ReportBuilder.FullPath = ReportBuilder.FullPath.Replace("ECS: ", String.Empty)
        End If


        SaveFileDialog1.Title = "Save All As..."
        SaveFileDialog1.InitialDirectory = ReportBuilder.BasePath

        ' CurrFile is cut at its first dot, and for the dialog also after its last backslash, so
        ' "C:\r\ABC.xlsx" becomes CurrFile "C:\r\ABC" and suggested name "ABC".
        If InStr(ReportBuilder.CurrFile, ".") <> 0 Then
            Dim firstDotPos As Short = InStr(ReportBuilder.CurrFile, ".")
            ReportBuilder.CurrFile = Strings.Left(ReportBuilder.CurrFile, firstDotPos - 1)

        End If

        SaveFileDialog1.FileName = ReportBuilder.CurrFile
        If InStr(ReportBuilder.CurrFile, "\") <> 0 Then
            Dim lastSlashPos As Short = InStrRev(ReportBuilder.CurrFile, "\")
            SaveFileDialog1.FileName = Strings.Right(ReportBuilder.CurrFile, Len(ReportBuilder.CurrFile) - lastSlashPos)
        End If
        SaveFileDialog1.Filter = "Excel File (*.xlsx)|*xlsx"

        Dim savestatus As DialogResult = SaveFileDialog1.ShowDialog()
        If savestatus = System.Windows.Forms.DialogResult.OK Then

            Dim workbookToSave As IWorkbook = Spreadsheet.ActiveWorkbook

            ' A failed save only shows a message, since TrySaveWorkbook has already set ErrorFlag.
            If Not TrySaveWorkbook(workbookToSave, SaveFileDialog1.FileName) Then
                MessageBox.Show("File could not be saved")
            End If

        End If

        Spreadsheet.ReleaseLock()

        Exit Sub

ERROR_HANDLER:
        ConfigFileLoader.ErrorFlag = 1
        Resume Next


    End Sub

    ''' <summary>
    ''' This handler and the next four act on the form returned by GetInstance, not on Me; the
    ''' remaining handlers use Me's Spreadsheet.
    ''' </summary>
    Private Sub SaveReportClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetInstance().SaveReport(Nothing, New EventArgs())
    End Sub

    Private Sub RunSecondaryExportClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetInstance().OnOpenFileClick(Nothing, New EventArgs())
    End Sub

    Private Sub RunTertiaryExportClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetInstance().OnExitClick(Nothing, New EventArgs())
    End Sub

    Private Sub RunFirstActionClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetInstance().Spreadsheet.CutSelection()

    End Sub

    Private Sub RunSecondActionClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        GetInstance().Spreadsheet.CopySelection()

    End Sub

    Private Sub PasteValuesClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Spreadsheet.PasteSpecial(PasteType.Values, PasteOperation.None, True, False)
    End Sub

    Private Sub EnpClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Spreadsheet.PasteFormulas()

    End Sub

    Private Sub AddSheetClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim bookSheets As IWorksheets = Spreadsheet.ActiveWorkbook.Worksheets
        ' The new sheet goes after the last one, which sits at zero-based index Count - 1.
        bookSheets.AddAfter(bookSheets(bookSheets.Count - 1))
    End Sub

    Private Sub DeleteActiveColumnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Adding one and subtracting it again leaves the zero-based active column, so the whole
        ' column under the active cell is deleted.
        Dim colnum As Long = Spreadsheet.ActiveCell.Column + 1

        With Spreadsheet.ActiveWorksheet
            .Cells(0, colnum - 1, 0, colnum - 1).EntireColumn.Delete()
        End With
    End Sub

    Private Sub DeleteActiveRowColumnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' As with columns, the +1 and -1 cancel, so the entire row holding the active cell is
        ' deleted.
        Dim rownum As Long = Spreadsheet.ActiveCell.Row + 1

        With Spreadsheet.ActiveWorksheet
            .Cells(rownum - 1, 0, rownum - 1, 0).EntireRow.Delete()
        End With
    End Sub

    Private Sub ConfirmResetClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' ConfigFileLoader.ErrorMessage is overwritten with this prompt and keeps it afterwards.
        ConfigFileLoader.ErrorMessage = "Are you sure you want to delete the row?"
        Dim answer As String
        ' No is the default button, so pressing Enter keeps the row; any answer other than No
        ' deletes.
        answer = MessageBox.Show(ConfigFileLoader.ErrorMessage, "Don't Delete", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2)
        If answer <> vbNo Then
            Spreadsheet.DeleteCells(Spreadsheet.SelectedRow, 1)
        End If

    End Sub

    Private Sub NoOpClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OnRangeSelectionChanged(ByVal sender As System.Object, ByVal e As SpreadsheetGear.Windows.Forms.RangeSelectionChangedEventArgs)

    End Sub


    Private Sub ExclusiveCheckBoxAChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Checking box 2 clears box 1 and the next handler does the reverse, so at most one stays
        ' checked; unchecking changes nothing.
        If GetCheckBox2.Checked = True Then
            GetCheckBox1.Checked = False
        End If
    End Sub

    Private Sub ExclusiveCheckBoxBChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If GetCheckBox1.Checked = True Then
            GetCheckBox2.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick an .xlsx file and passes it, with ReportBuilder.DateRead, to
    ''' Spreadsheet.Unlock; cancel does nothing.
    ''' </summary>
    Public Sub OpenWorkbook(ByVal sender As System.Object, ByVal e As System.EventArgs)

        On Error GoTo ERROR_HANDLER

        OpenFileDialog1.Title = "Select file to UnLock..."
        OpenFileDialog1.InitialDirectory = ReportBuilder.BasePath
        OpenFileDialog1.Filter = "Excel File (*.xlsx)|*xlsx"
        OpenFileDialog1.FileName = ReportBuilder.CurrFile
        Dim Openstatus As DialogResult = OpenFileDialog1.ShowDialog()

        If Openstatus = System.Windows.Forms.DialogResult.OK Then

            Application.DoEvents()
            Spreadsheet.Unlock(OpenFileDialog1.FileName, ReportBuilder.DateRead)

        End If

        Exit Sub

' This handler has no Resume, so after setting ErrorFlag the method simply ends.
ERROR_HANDLER:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    Private Sub PlaceholderClick(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Searches header cells (5, 1) through (5, used column count), ignoring case, for COMMENT. On
    ''' a match it wraps and centers zero-based row 4 across the used columns, then calls Unlock on
    ''' FunctionalWelcome.xls in BasePath, or in the working directory when only found there.
    ''' </summary>
    Private Sub WrapMatchingHeaders(ByVal sender As Object, ByVal e As EventArgs)
        Dim commentFound As Short = 0
        ' With three used columns, headers 1 to 3 are checked, and the loop stops at the first
        ' match.
        For i As Short = 1 To Spreadsheet.ActiveWorksheet.UsedRange.ColumnCount
            If InStr(UCase(Spreadsheet.GetValue(5, i)), "COMMENTS") > 0 Or InStr(UCase(Spreadsheet.GetValue(5, i)), "COMMENT") > 0 Then

                commentFound = 1
                Exit For
            End If

        Next
        If commentFound = 1 Then

            ' With five used columns, the wrapped and centred range is zero-based columns 0 to 4.
            Spreadsheet.ActiveWorksheet.Cells(4, 0, 4, Spreadsheet.ActiveWorksheet.UsedRange.ColumnCount - 1).WrapText = True
            Spreadsheet.ActiveWorksheet.Cells(4, 0, 4, Spreadsheet.ActiveWorksheet.UsedRange.ColumnCount - 1).HorizontalAlignment = HAlign.Center

            Dim welcomePath As String = ReportBuilder.BasePath & "FunctionalWelcome.xls" 'Default

            ' The BasePath file is the default. The bare name is used only when the BasePath copy
            ' is missing and the bare one exists; otherwise the BasePath path is passed on even if
            ' it is missing.
            If Not ReportBuilder.FileOrDirectoryExists(welcomePath) AndAlso ReportBuilder.FileOrDirectoryExists("FunctionalWelcome.xls") Then welcomePath = "FunctionalWelcome.xls"

            Spreadsheet.Unlock(welcomePath, ReportBuilder.StockFileRead)

        End If

    End Sub

    ''' <summary>
    ''' Runs when the key matches InputLines(CurrentIndex + 1). It copies each item with a positive
    ''' rate into consecutive rows from row 6 and runs ReportBuilder.Calculate for each. With
    ''' several items it adds a weighted summary row, then sets FileName and writes both reports.
    ''' </summary>
    Public Sub GenerateCalculationReport(sender As Object, e As EventArgs)
        On Error GoTo ERROR_HANDLER
        Dim j As Short
        Dim keyText As String
        If ReportBuilder.WorkFlag = 0 Then
            ' Only with WorkFlag 0 is the key re-read from the text after "ECS: ": "ECS: K12"
            ' gives position 1 and Right of 8 - 1 - 4 = 3 characters, "K12". Without the prefix,
            ' InStr gives 0 and only the first four characters are dropped.
            keyText = Spreadsheet.GetValue(3, 1)
            Dim prefixPos As Short = InStr(keyText, "ECS: ")
            keyText = Strings.Right(keyText, Len(keyText) - prefixPos - 4)
            ReportBuilder.CurrentKey = keyText
        End If
        ' Nothing below runs, including the lock, unless the key equals InputLines at CurrentIndex
        ' + 1.
        If ReportBuilder.CurrentKey = ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1) Then
            Dim i As Short = 5
            j = 0
            Dim TRate As Double = 0
            Dim fallbackWeightTotal As Double = 0
            Dim rowItemIndex As Short = 0
            Dim rateWeightTotal As Double = 0
            Spreadsheet.GetLock()
            For j = 1 To ReportBuilder.ItemCount
                TRate = 0
                ' Item j is looked for in the row after the last one written; when that row's
                ' index is not j, TRate stays 0 and the same row is tried for j + 1. With rows 6
                ' and 7 holding 1 and 3, item 1 takes row 6, item 2 is skipped and item 3 takes
                ' row 7.
                rowItemIndex = Spreadsheet(i + 1, 1)
                If rowItemIndex = j Then TRate = Spreadsheet(i + 1, 5)
                ' Len returns an Integer and CBool(True) is -1, so the bitwise And is nonzero only
                ' when the item text is non-empty and TRate is positive.
                If Len(ReportBuilder.ItemTexts(j)) And CBool(TRate > 0) Then
                    ' i advances only for taken items, so taken items sit in consecutive rows.
                    i = i + 1
                    Spreadsheet(i, 1) = j
                    Spreadsheet.SetValue(i, 2, ReportBuilder.ItemTexts(j))
                    ReportBuilder.ActiveIndex = j
                    ' ActiveIndex is set before LoadRecords, and Amount, CurrentRate and
                    ' CarryValue after it but before Calculate. The results fill columns 9 to 11:
                    ' Total, Amount minus Total, and Surplus.
                    ReportBuilder.LoadRecords()
                    ReportBuilder.Amount = Spreadsheet(i, 5)
                    ReportBuilder.CurrentRate = Spreadsheet(i, 6)
                    ReportBuilder.CarryValue = 0

                    Call ReportBuilder.Calculate()
                    Spreadsheet(i, 9) = ReportBuilder.Total
                    Spreadsheet(i, 10) = ReportBuilder.Amount - ReportBuilder.Total
                    Spreadsheet(i, 11) = ReportBuilder.Surplus
                    ReportBuilder.BaseAmounts(j) = ReportBuilder.Amount
                    ReportBuilder.Averages(j) = ReportBuilder.CurrentRate
                    ' rateWeightTotal sums amount divided by rate for each taken item. Amounts 100 and 50 at
                    ' rates 10 and 5 give rateWeightTotal = 20, and the summary row's column 6 becomes its
                    ' column 5 divided by 20.
                    rateWeightTotal = rateWeightTotal + ReportBuilder.Amount / ReportBuilder.CurrentRate
                    ' Each amount is also divided by FallbackPrices(CurrentIndex): amounts 100 and
                    ' 50 at a fallback price of 25 give 6, which the CostAdd summary divides into
                    ' column 5.
                    fallbackWeightTotal = fallbackWeightTotal + ReportBuilder.Amount / ReportBuilder.FallbackPrices(ReportBuilder.CurrentIndex)
                End If
            Next j
            ' The summary row is the row right after the last item row and is written only when
            ' there is more than one item. Its columns 3 to 5 are read, not written, here.
            If ReportBuilder.ItemCount > 1 Then
                i = i + 1
                Spreadsheet(i, 6) = Spreadsheet(i, 5) / rateWeightTotal
                ' Only for CalcType "CostAdd" are column 8 (column 3 over column 4) and column 7
                ' (column 5 over fallbackWeightTotal) filled.
                If ReportBuilder.CalcType = "CostAdd" Then
                    Spreadsheet(i, 8) = Spreadsheet(i, 3) / Spreadsheet(i, 4)
                    Spreadsheet(i, 7) = Spreadsheet(i, 5) / fallbackWeightTotal
                End If

            End If

            If ReportBuilder.ItemCount > 1 Then
                ' CustArray 1 and 2 take the summary row's columns 11 and 6, and keep their
                ' earlier values when ItemCount is 1 or less.
                ReportBuilder.CustArray(2) = Spreadsheet(i, 6)
                ReportBuilder.CustArray(1) = Spreadsheet(i, 11)
            End If

            If ReportBuilder.CurrentKey = ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1) Then
                ' FileName is cut at the last dot in FullPath, so "C:\r\ABC.xlsx" gives
                ' "C:\r\ABC.xml".
                If InStrRev(ReportBuilder.FullPath, ".") <> 0 Then
                    Dim lastDotPos As Short = InStrRev(ReportBuilder.FullPath, ".")
                    ReportBuilder.FileName = Strings.Left(ReportBuilder.FullPath, lastDotPos - 1) & ".xml"
                ElseIf InStr(ReportBuilder.FullPath, ".xlsx") <> 0 Then
                    Dim extensionPos As Short = InStr(ReportBuilder.FullPath, ".xlsx")
                    ReportBuilder.FileName = Strings.Left(ReportBuilder.FullPath, extensionPos - 1) & ".xml"
                Else
                    ReportBuilder.FileName = ReportBuilder.FullPath & ".xml"
                End If

                ' This is the same clean-up as in SaveReport: "C:\r\ABC.xml" passes the dot test,
                ' loses its last four characters and all its dots, and gets ".xml" back, ending as
                ' "C:\r\ABC.xml".
                If InStr(ReportBuilder.FileName, ".") > 0 Then
                    ReportBuilder.FileName = ReportBuilder.FileName.Replace(".xlsx", String.Empty)
                End If
                If InStr(ReportBuilder.FileName, ".") > 0 Then
                    ReportBuilder.FileName = Strings.Left(ReportBuilder.FileName, Len(ReportBuilder.FileName) - 4).Replace(".", String.Empty) & ".xml"
                End If
                If InStr(ReportBuilder.FileName, ",") > 0 Then
                    ReportBuilder.FileName = ReportBuilder.FileName.Replace(",", String.Empty)
                End If
                If InStr(ReportBuilder.FileName, "&") > 0 Then
                    ReportBuilder.FileName = ReportBuilder.FileName.Replace("&", String.Empty)
                End If

                ' Unlike SaveReport, only the two ReportBuilder writers run here, without the
                ' ConfigFileLoader calls between them.
                ReportBuilder.WriteReport2()
                ReportBuilder.WriteReport()

            End If
            Spreadsheet.SetUpdating(False)
            ReportBuilder.RunFlag = 0

            Spreadsheet.ReleaseLock()

        End If
        Exit Sub
' As in SaveReport, Resume Next lets execution reach ReleaseLock after a failing step.
ERROR_HANDLER:
        ConfigFileLoader.ErrorFlag = 1
        Resume Next
    End Sub

    ''' <summary>
    ''' Saves in Open XML workbook format whatever extension fileName has. Any exception becomes
    ''' ErrorFlag = 1 and a False result, so the callers' own messages run instead of their On Error
    ''' handlers.
    ''' </summary>
    Private Function TrySaveWorkbook(ByVal book As IWorkbook, ByVal fileName As String) As Boolean
        Try
            book.SaveAs(fileName, FileFormat.OpenXMLWorkbook)
            Return True
        Catch ex As Exception
            ConfigFileLoader.ErrorFlag = 1
            Return False
        End Try
    End Function

End Class
