Partial Public NotInheritable Class ExportForm2
    Inherits System.Windows.Forms.Form

    Public Sub RecalculateRollups()

        On Error GoTo proc_err

        Dim shts As SpreadsheetGear.IWorksheets
        Dim rowcnt, pos_cnt, pos_cnt2, rowcnt2 As Short
        Dim oldamt, oldusd, vardbl1 As Double
        Dim b As Short
        shts = Spreadsheet().ActiveWorkbook.Worksheets
        Spreadsheet().ActiveWorksheet = shts(StringTable.GetString(1771081927))

        rowcnt = 0
        ' ConfigFileLoader.Index is a shared field used as the loop counter, so LoadRecords and
        ' Calculate see the current item through it.
        For ConfigFileLoader.Index = 1 To ReportBuilder.ItemCount
            If Len(ReportBuilder.ItemTexts(ConfigFileLoader.Index)) = 0 Then GoTo next_prev_ticket

            ReportBuilder.ActiveIndex = ConfigFileLoader.Index

            ReportBuilder.LoadRecords()

            ReportBuilder.Amount = ReportBuilder.BaseAmounts(ConfigFileLoader.Index)

            ' Item rows start at row 9; column 1 holds the item index of each row.
            rowcnt2 = Spreadsheet().ActiveWorksheet.UsedRange.RowCount
            rowcnt = 9
            Do While rowcnt <= rowcnt2

                If Spreadsheet()(rowcnt, 1) = ConfigFileLoader.Index Then

                    ReportBuilder.CurrentRate = Spreadsheet()(rowcnt, 3)
                    ' CarryValue is reset before each Calculate so the two rates (columns 3 and 5)
                    ' give independent surpluses in columns 4 and 6.
                    ReportBuilder.CarryValue = 0
                    ReportBuilder.Calculate()
                    Spreadsheet()(rowcnt, 4) = ReportBuilder.Surplus
                    ReportBuilder.CurrentRate = Spreadsheet()(rowcnt, 5)
                    ReportBuilder.CarryValue = 0
                    ReportBuilder.Calculate()
                    Spreadsheet()(rowcnt, 6) = ReportBuilder.Surplus
                End If

                rowcnt = rowcnt + 1
            Loop

next_prev_ticket:

        Next

        ' Summary rows are rebuilt only when there is more than one item.
        If ReportBuilder.ItemCount > 1 Then

            oldamt = 0 : vardbl1 = 0 : oldusd = 0

            ' Scans upward from the end of the used range to the last row with text in column 2;
            ' rows below 9 are never checked.
            rowcnt = Spreadsheet().ActiveWorksheet.UsedRange.RowCount : Do While rowcnt >= 9 : If Len(Spreadsheet().cell_text(rowcnt, 2)) > 0 Then pos_cnt2 = rowcnt : Exit Do
                rowcnt = rowcnt - 1 : Loop

            rowcnt = Spreadsheet().ActiveWorksheet.UsedRange.RowCount : Do While rowcnt >= 9 : If Spreadsheet().cell_text(rowcnt, 2) = "TOTALS" Then pos_cnt = rowcnt : Exit Do
                rowcnt = rowcnt - 1 : Loop

            ' Summary rows run from just below TOTALS to the last non-empty row.
            rowcnt = pos_cnt + 1

            Dim looking_for As String

            Do While rowcnt <= pos_cnt2

                ' Summary rows match item rows on the last 20 characters of column 2.
                looking_for = Strings.Right(Spreadsheet().cell_text(rowcnt, 2), 20)

                oldamt = 0 : vardbl1 = 0 : oldusd = 0

                rowcnt2 = pos_cnt - 1
                b = 9
                Do While b <= rowcnt2

                    If looking_for = Strings.Right(Spreadsheet().cell_text(b, 2), 20) Then

                        ReportBuilder.ActiveIndex = Spreadsheet()(b, 1)
                        oldamt = oldamt + Spreadsheet()(b, 6)
                        vardbl1 = vardbl1 + ReportBuilder.BaseAmounts(ReportBuilder.ActiveIndex)
                        ' Rows with a zero column 6 still add to vardbl1 but not to oldusd.
                        If Spreadsheet()(b, 6) <> 0 Then oldusd = oldusd + (ReportBuilder.BaseAmounts(ReportBuilder.ActiveIndex) / Spreadsheet()(b, 5))
                    End If

                    b = b + 1
                Loop

                Spreadsheet()(rowcnt, 6) = oldamt
                ' Column 5 becomes the weighted rate; for example, base 100 at rate 2 and base 300
                ' at rate 3 give 400 / (50 + 100) ≈ 2.667.
                If oldusd <> 0 Then Spreadsheet()(rowcnt, 5) = vardbl1 / oldusd
                Spreadsheet()(rowcnt, 3) = ReportBuilder.PIT_TypW(2)
                Spreadsheet()(rowcnt, 4) = ReportBuilder.PIT_TypW(1)

                rowcnt = rowcnt + 1
            Loop

        End If

        Spreadsheet().ActiveWorksheet = shts(StringTable.GetString(1771094155))

        Exit Sub

' On any error the active sheet is left as it was, and only ErrorFlag2 records the failure.
proc_err:
        ConfigFileLoader.ErrorFlag2 = 1

    End Sub

    Private Sub BuildSheetReport(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        On Error GoTo proc_err

        Dim shts As SpreadsheetGear.IWorksheets
        Dim cnter, tic_cntr As Integer
        Dim myarray() As String
        Dim place_cntr, act_row As Short

        shts = Spreadsheet().ActiveWorkbook.Worksheets

        Spreadsheet().nbr_of_shts = shts.Count
        ReDim myarray(shts.Count)
        place_cntr = 0
        act_row = 0

        cnter = 0 : tic_cntr = 0

        ' myarray is 1-based while shts is zero-based, hence cnter - 1.
        For cnter = 1 To Spreadsheet().nbr_of_shts
            Spreadsheet().ActiveWorksheet = shts(cnter - 1)
            myarray(cnter) = Spreadsheet().ActiveWorksheet.Name
        Next

        For tic_cntr = 1 To UBound(ReportBuilder.file_tics)
            If Len(ReportBuilder.file_tics(tic_cntr, 1)) = 0 Then GoTo next_fl_name
            act_row = 0
            For cnter = 1 To Spreadsheet().nbr_of_shts

                If ReportBuilder.file_tics(tic_cntr, 1) = myarray(cnter) Then
                    act_row = 1 : GoTo next_fl_name
                End If
            Next
            ' Any ticket with no sheet of the same name is marked "New : " and causes the
            ' Suggestion sheet to be built.
            If act_row = 0 Then ReportBuilder.file_tics(tic_cntr, 10) = "New : " : place_cntr = 1
next_fl_name:
        Next
        cnter = 1
        If place_cntr = 1 Then
            shts.AddBefore(shts(0))
            Spreadsheet().ren_sheet(0, "Suggestion")
            Spreadsheet().ActiveWorksheet = shts("Suggestion")
            Spreadsheet().putdata(1, 1, "Ticket Nbrs for File Update")
            For tic_cntr = 1 To UBound(ReportBuilder.file_tics)
                cnter = cnter + 1
                Spreadsheet().putdata(cnter, 1, ReportBuilder.file_tics(tic_cntr, 1))
                If Len(ReportBuilder.file_tics(tic_cntr, 10)) <> 0 Then Spreadsheet().putdata(cnter, 2, ReportBuilder.file_tics(tic_cntr, 10))
            Next

        End If

        ' With no Suggestion sheet this list goes onto the last sheet, which the first loop left
        ' active.
        cnter = cnter + 1
        Spreadsheet().putdata(cnter, 1, "Current ticket nbrs for file.")
        For tic_cntr = 1 To Spreadsheet().nbr_of_shts
            cnter = cnter + 1
            Spreadsheet().putdata(cnter, 1, myarray(tic_cntr))
        Next

        Spreadsheet().set_column_width(1, 5000)
        Spreadsheet().set_column_width(2, 20000)
        Spreadsheet().ActiveWorksheet.Cells(0, 0, 0, 0).WrapText = True
        Spreadsheet().ActiveWorksheet.Cells(0, 0, 0, 0).HorizontalAlignment = SpreadsheetGear.HAlign.Center
        Spreadsheet().putdata(1, 1, 1, 1)
        Spreadsheet().enable_sheet_changed(True)

        Exit Sub

proc_err:
        ConfigFileLoader.ErrorFlag2 = 1

    End Sub

    Private Sub RequestRefresh(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' BkUse is set before the save so the save sees it.
        ReportBuilder.BkUse = 1
        SaveWorkbook(Nothing, New System.EventArgs())

    End Sub

    Private Sub ApplyZoom(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Spreadsheet().GetLock()
        Spreadsheet().ActiveWorksheetWindowInfo.Zoom = GetNumericUpDown1().Value
        Spreadsheet().ReleaseLock()

    End Sub

    Private Sub CopyRowsToPreview(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Spreadsheet().GetLock()
        Dim trying_to As Double
        trying_to = Val(Spreadsheet().ActiveCell.Value)
        If trying_to = 0 Then Spreadsheet().ReleaseLock() : GoTo lskp

        Dim firsto As Long
        ' ActiveCell.Row and Column are zero-based, and the indexer used here is 1-based.
        firsto = Spreadsheet().ActiveCell.Row + 1
        Dim myLng1 As Long
        myLng1 = firsto
        Dim secondo As Long
        secondo = Spreadsheet().ActiveCell.Column + 1
        Dim jerry As Long
        jerry = 0
        Dim boxcnt As Integer
        ' The loop is inclusive; for example, ItemCount 5 and SelectedCount 2 copy 4 rows.
        boxcnt = ReportBuilder.ItemCount - ReportBuilder.SelectedCount
        Dim act_row As Integer
        ' Form rows start at 7, and only rows whose column 1 is positive receive values.
        act_row = 6
        ReportBuilder.id_oldval = 1
        WorkbookForm3.GetInstance().Show()
        For jerry = myLng1 To myLng1 + boxcnt
            act_row = act_row + 1

            If Val(Spreadsheet().cell_text(act_row, 1)) > 0 Then
                WorkbookForm3.GetInstance().gotvals()(act_row, 4) = Spreadsheet()(CInt(jerry), CInt(secondo))
                WorkbookForm3.GetInstance().gotvals()(act_row, 6) = Spreadsheet()(CInt(jerry), CInt(secondo + 1))
            End If

        Next

        Spreadsheet().ReleaseLock()
        GetInstance().Close()
        SetInstance(Nothing)

lskp:
    End Sub

    Private Sub HandleNoop(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)


    End Sub


End Class
