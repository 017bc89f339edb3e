' Menu and toolbar handlers for a worksheet form built on a SpreadsheetGear view, sharing state
' through ReportBuilder and ConfigFileLoader fields. Exporting first normalizes every sheet by
' unhiding ranges, widening narrow columns and formatting rows, then builds a file name from
' report fields and saves an .xlsx before closing the form. Saving, pasting, cell-change and
' sheet-switch handlers keep the ChangedFlags array, UpdatedSheet and PendingAction in step with
' the enabled state of the Cut, Copy and Paste items. Other handlers scale stored record arrays,
' rotate the log file or adjust zoom.
Imports SpreadsheetGear

Partial Public NotInheritable Class MainForm14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every resize of the form and passes the form to the navigator.
    ''' </summary>
    Private Sub ReturnToMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        _navigator.ReportFormName(Me)
    End Sub

    Private Sub LaunchHelp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles aboutItem.Click
        ' Starts an external spreadsheet executable at a fixed install path with normal focus;
        ' Shell raises an error if that file is absent.
        Shell("C:\Program Files (x86)\Microsoft Office\root\Office16\EXCEL.EXE", vbNormalFocus)
    End Sub

    Public Sub ExportWorkbook(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveItem.Click

        Dim k As Integer = 0
        Dim j As Integer = 0
        Dim sht As SpreadsheetGear.IWorksheets

        ' Any error from here jumps to L1, which shows the message and closes the form only when
        ' ConfigFileLoader reports ready; otherwise the form stays open.
        On Error GoTo L1

        sht = SheetView.ActiveWorkbook.Worksheets

        Dim wnd As SpreadsheetGear.IWorksheetWindowInfo
        wnd = SheetView.ActiveWorksheetWindowInfo

        ' SheetCount is taken from the workbook so the loop visits each of its sheets.
        SheetView.SheetCount = sht.Count

        Dim actsht As Integer
        ' Keeps the zero-based index of the active sheet so it can be restored after the loop
        ' switches sheets.
        actsht = CType(SheetView.ActiveWorksheet, SpreadsheetGear.ISheet).Index

        Dim colwidth As Integer
        colwidth = 0

        For k = 1 To SheetView.SheetCount

            ' Worksheets is zero-based while k starts at 1, hence k - 1.
            SheetView.ActiveWorksheet = sht.Item(k - 1)

            SheetView.IsRefreshing = True
            SheetView.IsStarting = True


            ' Unhides the columns and rows of the ranges held in the string table before widths
            ' are checked.
            SheetView.ActiveWorksheet.Cells(StringTable.GetString(1771077337)).Columns.Hidden = False
            SheetView.ActiveWorksheet.Cells(StringTable.GetString(1771077333)).Rows.Hidden = False


            ' Starting at j = 2 means column index 1, so the first column keeps its width; a width
            ' of 8.4 becomes 8 through CInt and is raised to 12, while 15 is left alone.
            For j = 2 To SheetView.LastColumn()


                colwidth = CInt(SheetView.ActiveWorksheet.Cells(0, j - 1).EntireColumn.ColumnWidth)
                If (colwidth < &HC) Then
                    colwidth = &HC
                    SheetView.ActiveWorksheet.Cells(0, j - 1).EntireColumn.ColumnWidth = colwidth
                End If

            Next
            ' Row formatting and the row style are applied once per sheet, after its columns are
            ' widened.
            SheetView.FormatRows(7, -1, SheetView.ActiveWorksheet.UsedRange.RowCount, -1)

            SheetView.ApplyRowStyle(11)

        Next



        ' Restores the sheet that was active before the loop.
        SheetView.ActiveWorksheet = sht.Item(actsht)

        SaveFileDialog1.Title = "Enter the name"
        ' Len is 0 for an empty SavePath, which counts as False, so BasePath is used until a save
        ' has stored a folder.
        If Len(ReportBuilder.SavePath) Then
            SaveFileDialog1.InitialDirectory = ReportBuilder.SavePath
        Else
            SaveFileDialog1.InitialDirectory = ReportBuilder.BasePath
        End If

        SaveFileDialog1.FileName = ReportBuilder.AccountId + " - " + ReportBuilder.ReportName
        ' With AccountId "A1" and ReportName "SORTED LIST" the name becomes "A1 -  LIST OMORDR";
        ' LTrim strips leading spaces only.
        SaveFileDialog1.FileName = SaveFileDialog1.FileName.Replace("SORTED", String.Empty)
        SaveFileDialog1.FileName = LTrim(SaveFileDialog1.FileName + " OMORDR")

        ' Only an index from 1 to CurrentIndex picks a title from InputLines, with "/" and "-"
        ' turned into "_", so "3/4-A" becomes "3_4_A"; otherwise SheetTitle keeps its earlier
        ' value.
        If (ReportBuilder.SelectedIndex > 0 And ReportBuilder.SelectedIndex <= ReportBuilder.CurrentIndex) Then
            ReportBuilder.SheetTitle = ReportBuilder.InputLines(ReportBuilder.SelectedIndex)
            If (InStr(ReportBuilder.SheetTitle, "/")) Then
                ReportBuilder.SheetTitle = ReportBuilder.SheetTitle.Replace("/"c, "_"c)
            End If
            If (InStr(ReportBuilder.SheetTitle, "-")) Then
                ReportBuilder.SheetTitle = ReportBuilder.SheetTitle.Replace("-"c, "_"c)
            End If
        End If

        ' A non-empty title is added in parentheses, giving for example "A1 -  LIST OMORDR
        ' (3_4_A).xlsx".
        If (Len(ReportBuilder.SheetTitle)) Then
            SaveFileDialog1.FileName = SaveFileDialog1.FileName + (" (") + ReportBuilder.SheetTitle + (")")
        End If

        SaveFileDialog1.FileName = SaveFileDialog1.FileName + (".xlsx")

        SaveFileDialog1.Filter = "Excel spreadsheet(*.xlsx) |*.xlsx"

        If (SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then

            ' Writes Open XML workbook format whatever extension the user typed.
            SheetView.ActiveWorkbook.SaveAs(SaveFileDialog1.FileName, SpreadsheetGear.FileFormat.OpenXMLWorkbook)

            ' Keeps the folder with its trailing backslash, so "D:\Reports\a.xlsx" gives
            ' "D:\Reports\"; if the existence check fails, SavePath is cleared and the next export
            ' falls back to BasePath.
            ReportBuilder.SavePath = Strings.Left(SaveFileDialog1.FileName, InStrRev(SaveFileDialog1.FileName, "\"))
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.SavePath) = False Then
                ReportBuilder.SavePath = String.Empty
            End If

        End If

L0:
        ' The form closes whether or not the dialog was confirmed.
        Me.Close()


        Exit Sub

L1:
        MessageBox.Show(Err.Description)
        If ConfigFileLoader.StatusCode = ConfigFileLoader.IsReady Then
            GoTo L0
        End If

    End Sub


    ''' <summary>
    ''' Saves records to BACKUPS.MDB under BasePath. When a backup already exists and the current
    ''' sheet's change flag is 0, the user is asked first, and answering No skips the save.
    ''' </summary>
    Private Sub ConfirmReset(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click

        Dim backupExists As Integer = 0

        ' Both upper-case and lower-case extensions are checked.
        If (ReportBuilder.FileOrDirectoryExists((ReportBuilder.BasePath + "\BACKUPS.MDB")) = True Or ReportBuilder.FileOrDirectoryExists((ReportBuilder.BasePath + "\BACKUPS.mdb")) = True) Then
            backupExists = 1
        End If


        If (backupExists = 1 And ReportBuilder.ChangedFlags(GetInstance().SheetView.SheetIndex) = 0) Then
            Dim msg As String = String.Empty
            ' The dialog title names a single sheet when UpdatedSheet equals ActiveIndex, so index
            ' 3 gives "SAVE ONLY worksheet ( 3 ) OR ALL sheets"; Trim drops the leading space that
            ' Str adds to positive numbers.
            If (ReportBuilder.UpdatedSheet = ReportBuilder.ActiveIndex) Then
                msg = "SAVE ONLY worksheet ( "
                msg = msg + Trim(Str(ReportBuilder.ActiveIndex))
                msg = msg + " ) OR ALL sheets"
            Else
                msg = "SAVE ALL WORKSHEETS"
            End If

            ReportBuilder.LineBreak = StringTable.GetString(1771174187)

            ConfigFileLoader.ErrorMessage = "Have You Saved The Previous Update Of This Order?" + ReportBuilder.LineBreak + ReportBuilder.LineBreak + StringTable.GetString(1771296868)


            ' Button2 (No) is the default, so pressing Enter skips the save.
            If (MessageBox.Show(ConfigFileLoader.ErrorMessage, msg, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2)) = DialogResult.No Then
                GoTo L0
            End If

        End If
        ConfigFileLoader.ReportPath = ReportBuilder.BasePath + "\BACKUPS.MDB"

        Call ReportBuilder.SaveRecords()

        ' Marks the current sheet unchanged once its records are written.
        ReportBuilder.ChangedFlags(GetInstance().SheetView.SheetIndex) = 0


        CopyItem.Enabled = False


        PasteItem.Enabled = True
        MainForm4.GetInstance().StatusLabel.Visible = True
        ' Reads InputLines at CurrentIndex + 1, which must be in range; the label belongs to the
        ' MainForm4 instance.
        MainForm4.GetInstance().StatusLabel.Text = "Compare with Original order " + ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1) + " Price groups"


        SheetView.Focus()

L0:
        ' Both the save path and the No answer reach here, so SelectedIndex is reset on either
        ' path.
        ReportBuilder.SelectedIndex = 0

        CopyItem.Enabled = False

    End Sub

    ''' <summary>
    ''' Pastes values only, with no formulas or formats; any error jumps to L0 and exits silently.
    ''' </summary>
    Private Sub PasteValues(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteItem.Click

        On Error GoTo L0
        If (ReportBuilder.ChangedFlags(GetInstance().SheetView.SheetIndex) <> 0) Then
            UndoItem.Checked = False
            EditMenu.Checked = True
            CompareItem.Visible = True
        End If

        GetInstance().SheetView.PasteSpecial(SpreadsheetGear.PasteType.Values, SpreadsheetGear.PasteOperation.None, True, False)


        ' Cut is enabled only when EditMenu is checked, which the block above sets for a changed
        ' sheet.
        If (EditMenu.Checked = True) Then
            CutItem.Enabled = True
        End If
L0:
        Exit Sub

    End Sub

    Private Sub OnRangeChanged(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.RangeChangedEventArgs) Handles store.RangeChanged
        Dim changedSheet As Integer = 0
        CutItem.Enabled = True

        ' ReDim Preserve sizes ChangedFlags to indices 0 through SheetCount and keeps existing
        ' values, so indexing by SheetIndex stays in range after sheets are added.
        ReDim Preserve ReportBuilder.ChangedFlags(GetInstance().SheetView.SheetCount)
        changedSheet = SheetView.SheetIndex
        ' Flag handling runs only when ErrorCode is 0; after the On Error below, any failure exits
        ' before PendingAction is updated.
        If (ReportBuilder.ErrorCode = 0) Then

            On Error GoTo L0

            If (UBound(ReportBuilder.ChangedFlags) > 0) Then
                If (ReportBuilder.ChangedFlags(GetInstance().SheetView.SheetIndex)) Then
                    UndoItem.Checked = False
                    EditMenu.Checked = True
                    CompareItem.Visible = True
                    If (ReportBuilder.PendingAction = changedSheet) Then
                        CutItem.Enabled = True
                    End If
                Else
                    If (EditMenu.Checked = True) Then
                        ' PendingAction equals changedSheet only when the previous change event
                        ' was on this sheet, i.e. repeated edits on one sheet.
                        If (ReportBuilder.SelectedIndex = 0 And ReportBuilder.PendingAction = changedSheet) Then
                            CutItem.Enabled = True
                        End If

                        If (ReportBuilder.PendingAction = changedSheet) Then
                            CutItem.Enabled = True
                        End If
                    End If

                End If
            End If


        End If

        ' Records this sheet for the next change event's comparison.
        ReportBuilder.PendingAction = changedSheet

        SheetView.UpdateToolbar(False)


L0:
        Exit Sub
    End Sub

    Private Sub OnActiveSheetChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A zoom of 0 is treated as unset and replaced by 100.
        If ConfigFileLoader.ZoomPercent = 0 Then
            ConfigFileLoader.ZoomPercent = 100
        End If

        ' Leaving the last updated sheet while Copy is enabled resets Copy, Cut and SelectedIndex
        ' and shows a Yes/No prompt; Yes is the default, and No runs ConfirmReset.
        If CopyItem.Enabled And ReportBuilder.UpdatedSheet > 0 And Not (SheetView.SheetIndex = ReportBuilder.UpdatedSheet) Then
            CopyItem.Enabled = False
            CutItem.Enabled = False
            ReportBuilder.SelectedIndex = 0
            Dim title As String = String.Empty
            title = StringTable.GetString(1771291455)
            ReportBuilder.LineBreak = StringTable.GetString(1771174187)
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771297188)
            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + ReportBuilder.LineBreak + ReportBuilder.LineBreak + StringTable.GetString(1771297274) + Trim(Str(SheetView.SheetNumber(ReportBuilder.UpdatedSheet))) + StringTable.GetString(1771297068)
            If (MessageBox.Show(ConfigFileLoader.ErrorMessage, title, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)) = DialogResult.No Then
                ConfirmReset(Nothing, New EventArgs())
            End If
        End If

        If ReportBuilder.UpdatedSheet > 0 And Not (SheetView.SheetIndex = ReportBuilder.UpdatedSheet) Then
            CutItem.Enabled = False
        End If

        ' UpdatedSheet follows the newly active sheet, so the next switch compares against this
        ' one.
        ReportBuilder.UpdatedSheet = SheetView.SheetIndex
    End Sub

    Private Sub ScaleValuesToThousands(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim k As Integer = 0

        ' When BACKUPS.MDB exists, a file copy is made before any values are scaled.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath + "\BACKUPS.MDB") Then
            FileCopy(ReportBuilder.BasePath + StringTable.GetString(1771297049), ReportBuilder.BasePath + StringTable.GetString(1771297128))
        End If

        ' The loop variable is the shared ConfigFileLoader.Index, which ends at ItemCount + 1.
        For ConfigFileLoader.Index = 1 To ReportBuilder.ItemCount
            If Len(Trim(ReportBuilder.ItemTexts(ConfigFileLoader.Index))) <> 0 Then
                ReportBuilder.ActiveIndex = ConfigFileLoader.Index
                ReportBuilder.LoadRecords()
                ' Each of the thirteen arrays is multiplied by 1000 from ItemGroups of the item
                ' through CurrentIndex, so 1.25 becomes 1250.
                For k = ReportBuilder.ItemGroups(ConfigFileLoader.Index) To ReportBuilder.CurrentIndex
                    ReportBuilder.Balances(k) = ReportBuilder.Balances(k) * 1000
                    ReportBuilder.Denominators(k) = ReportBuilder.Denominators(k) * 1000
                    ReportBuilder.Activities(k) = ReportBuilder.Activities(k) * 1000
                    ReportBuilder.PrincipalBalances(k) = ReportBuilder.PrincipalBalances(k) * 1000
                    ReportBuilder.Amounts(k) = ReportBuilder.Amounts(k) * 1000
                    ReportBuilder.Balances2(k) = ReportBuilder.Balances2(k) * 1000
                    ReportBuilder.Payments(k) = ReportBuilder.Payments(k) * 1000
                    ReportBuilder.InterestAmounts(k) = ReportBuilder.InterestAmounts(k) * 1000
                    ReportBuilder.EndingBalances(k) = ReportBuilder.EndingBalances(k) * 1000
                    ReportBuilder.DeferredBalances(k) = ReportBuilder.DeferredBalances(k) * 1000
                    ReportBuilder.Accruals(k) = ReportBuilder.Accruals(k) * 1000
                    ReportBuilder.AccruedAmounts(k) = ReportBuilder.AccruedAmounts(k) * 1000
                    ReportBuilder.AccruedTotals(k) = ReportBuilder.AccruedTotals(k) * 1000
                Next
            End If
            ' SaveRecords runs for every index, blank or not.
            ReportBuilder.SaveRecords()
        Next

        ' Precision is set to 0 once all items are scaled.
        ReportBuilder.Precision = 0
    End Sub

    ''' <summary>
    ''' Returns the menu to its default state: Undo checked, Edit unchecked, Cut and Copy disabled.
    ''' </summary>
    Private Sub ShowDefaultView(ByVal sender As Object, ByVal e As System.EventArgs) Handles UndoItem.Click
        UndoItem.Checked = True
        EditMenu.Checked = False
        CutItem.Enabled = False
        CopyItem.Enabled = False
    End Sub

    Private Sub BackupAndReopenLog(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim backupName As String = String.Empty
        InputBox(StringTable.GetString(1771059148), StringTable.GetString(1771067228))
        ' The log is closed before copying so the copy holds everything written so far.
        FileClose(ReportBuilder.LogFileNumber)
        ' Second and minute are each padded to two digits, e.g. minute 5, second 7 gives "0705".
        ' Times an hour apart can still give the same name.
        backupName = StringTable.GetString(1771065400) & ReportBuilder.ReportName & "-" & Format(Second(Now), "00") & Format(Minute(Now), "00") & StringTable.GetString(1771160734)
        FileCopy(ConfigFileLoader.LogFilePath, backupName)
        ConfigFileLoader.ResetLog()
        ReportBuilder.LogFileNumber = FreeFile()
        ' A fresh file number is opened in Output mode, which truncates the file, so the log
        ' restarts empty.
        FileOpen(ReportBuilder.LogFileNumber, ConfigFileLoader.LogFilePath, OpenMode.Output)
    End Sub

    Public Sub ApplyZoom(sender As Object, e As EventArgs)
        ' Zoom comes from ZoomSelector, converted to a whole percentage.
        SheetView.ActiveWorksheetWindowInfo.Zoom = Convert.ToInt32(ZoomSelector.Value)
    End Sub

    Private Sub OnSelectionChanged(sender As Object, e As SpreadsheetGear.Windows.Forms.RangeSelectionChangedEventArgs)
        ' Each selection change sets ErrorFlag to 1.
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    Private Sub ApplyZoomOnChange(sender As Object, e As EventArgs) Handles pageCounter.ValueChanged
        ' Fires when pageCounter changes but reads the zoom from ZoomSelector.
        SheetView.ActiveWorksheetWindowInfo.Zoom = Convert.ToInt32(ZoomSelector.Value)
    End Sub

    Private Sub HandleEmptyClick(sender As Object, e As EventArgs)
    End Sub

    Private Sub HandleEmptyChange(sender As Object, e As EventArgs)
    End Sub

    Private Sub ReadActiveRange(sender As Object, e As SpreadsheetGear.Windows.Forms.RangeSelectionChangedEventArgs) Handles store.RangeSelectionChanged
        Dim selectrow As Integer = 0
        Dim selectcol As Integer = 0

        selectrow = SheetView.ActiveWorksheet.Range.Row
        selectcol = SheetView.ActiveWorksheet.Range.Column

    End Sub

    Private Sub RefreshWorkbook(sender As Object, e As EventArgs)
        GetInstance().SheetView.Recalculate()
    End Sub

    Private Sub OnRangeSelectionRefresh(sender As Object, e As EventArgs)
        LoadWorkbookView(Nothing, New EventArgs())
    End Sub

    ''' <summary>
    ''' Runs ConfirmReset, which may prompt, before closing this form's instance and showing
    ''' ReportForm3.
    ''' </summary>
    Private Sub ExitToLauncher(sender As Object, e As EventArgs) Handles EFD五单列ToolStripMenuItem.Click
        Call ConfirmReset(Nothing, New EventArgs())
        GetInstance().Close()
        ReportForm3.GetInstance().Show()
    End Sub
End Class
