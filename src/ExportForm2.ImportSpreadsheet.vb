' Loads a format workbook into the shared ReportBuilder state for the export form. The form's
' Spreadsheet() wrapper opens the format file, and row 5 of the format sheet is searched for
' heading text that fixes which column feeds each of 17 slots in HoldDis_ColM. Rows from 6 down
' are then copied into HoldDis01 through those slots or, for country rows, into Name_Countri_MCN.
' When a data row fills slot 16 and the workbook has a setup sheet, that sheet is scanned for
' marked sections that fill RZ_Row, NZ_Row, DischInform, LoadInform and the relocation settings,
' each raising a Check_FormatSpec_Add flag. The format sheet is made active again at the end, and
' any runtime error sets ConfigFileLoader.ErrorFlag and resumes at the next statement.
Imports SpreadsheetGear

Partial Public NotInheritable Class ExportForm2
    Inherits System.Windows.Forms.Form

#Region " Methods of function "
    ''' <summary>
    ''' Takes no arguments and returns nothing; every result lands in ReportBuilder fields or the
    ''' error flag, so callers read those after it returns.
    ''' </summary>
    Private Sub ImportSpreadsheet()
        Dim setupSheetName As String
        ' Any failing statement jumps to error_handler, which sets the flag and resumes at the
        ' following statement, so the import keeps going and may leave some fields only partly
        ' filled.
        On Error GoTo error_handler
        Dim i, col_desc, row_no3015 As Integer
        Dim Letext As String
        Dim formatFilePath As String
        Dim RZ_Row_No_ID, NZ_Row_No_ID As Short
        Dim dischargeCount, loadCount As Short
        Dim countryIndex As Short
        Dim setupSheetNeeded As Short
        Dim slot0Varies As Short
        Dim formatBookSheets As IWorksheets
        Dim MyWorkbook As IWorkbook
        Dim formatSheetName As String
        Dim AF_Check_format_error As Short = 1

        ' The flag is 1 only while WrapMatchingHeaders runs; an error that escapes that call lands
        ' in error_handler here like any other.
        WrapMatchingHeaders(Nothing, New System.EventArgs)
        AF_Check_format_error = 0

        Dim headerRowFound As Short = 0

        ' ReDim without Preserve discards rows from an earlier import; rows 0 to 250 and slots 0
        ' to 30 are available, and a data row index above 250 raises an error that the handler
        ' flags and skips.
        ReDim ReportBuilder.HoldDis01(250, 30)

        ' F022 is preferred; F038 is used only when F022 is absent and F038 exists. With neither
        ' present the check below fails, and nothing further is read.
        formatFilePath = ReportBuilder.BasePath & My.Resources.F022
        If ReportBuilder.FileOrDirectoryExists(formatFilePath) = False Then
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & My.Resources.F038) Then
                formatFilePath = ReportBuilder.BasePath & My.Resources.F038
            End If
        End If

        If ReportBuilder.FileOrDirectoryExists(formatFilePath) Then

            ' All later Cell_value_F reads refer to whichever sheet of this workbook is active at
            ' the time.
            Spreadsheet().OpenFormat(formatFilePath, ReportBuilder.FormatFileNo)

            ' If the workbook opens on the setup sheet, sheet 1 is made active so the header and
            ' data scans read the format sheet instead.
            If UCase(Spreadsheet().ActiveSheet.Name) = My.Resources.F023 Then
                Spreadsheet().ActiveSheetNo = 1
            End If

            ' Only row 5 is tested; a heading containing F024 or F025 in any used column marks the
            ' sheet as having a recognised header row.
            For col_desc = 1 To Spreadsheet().ActiveWorksheet.UsedRange.ColumnCount
                If InStr(UCase(Spreadsheet().Cell_value_F(5, col_desc)), My.Resources.F024) > 0 Or InStr(UCase(Spreadsheet().Cell_value_F(5, col_desc)), My.Resources.F025) > 0 Then
                    headerRowFound = 1
                    Exit For
                End If
            Next
            If headerRowFound = 1 Then

                Letext = String.Empty
                ' Each heading is upper-cased and tested against every pattern, so one column can
                ' fill several slots, and when several columns match the same slot the rightmost
                ' one wins.
                For col_desc = 1 To Spreadsheet().ActiveWorksheet.UsedRange.ColumnCount
                    Letext = UCase(Spreadsheet().Cell_value_F(5, col_desc))

                    ' ColM_MCN = 1 records that slot 0 was mapped; whether its values vary is
                    ' decided after the data rows are read.
                    If InStr(Letext, My.Resources.F026) <> 0 Then
                        ReportBuilder.HoldDis_ColM(0) = col_desc
                        ReportBuilder.ColM_MCN = 1
                    End If

                    If InStr(Letext, My.Resources.F027) <> 0 Then
                        ReportBuilder.HoldDis_ColM(1) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F028) <> 0 Then
                        ReportBuilder.HoldDis_ColM(2) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F029) <> 0 Then
                        ReportBuilder.HoldDis_ColM(3) = col_desc
                        ReportBuilder.ColM_Dest = 1
                    End If

                    If InStr(Letext, My.Resources.F030) <> 0 Then
                        ReportBuilder.HoldDis_ColM(4) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F031) <> 0 Then
                        ReportBuilder.HoldDis_ColM(5) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F032) <> 0 Then
                        ReportBuilder.HoldDis_ColM(6) = col_desc
                    End If

                    ' Slot 7 accepts four alternative headings, F033 to F036; whichever matching
                    ' column is scanned last sets it.
                    If InStr(Letext, My.Resources.F033) <> 0 Then
                        ReportBuilder.HoldDis_ColM(7) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F034) <> 0 Then
                        ReportBuilder.HoldDis_ColM(7) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F035) <> 0 Then
                        ReportBuilder.HoldDis_ColM(7) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F036) <> 0 Then
                        ReportBuilder.HoldDis_ColM(7) = col_desc
                    End If

                    ' Slot 8 likewise accepts F037, F039, F040 or F041.
                    If InStr(Letext, My.Resources.F037) <> 0 Then
                        ReportBuilder.HoldDis_ColM(8) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F039) <> 0 Then
                        ReportBuilder.HoldDis_ColM(8) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F040) <> 0 Then
                        ReportBuilder.HoldDis_ColM(8) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F041) <> 0 Then
                        ReportBuilder.HoldDis_ColM(8) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F042) <> 0 Then
                        ReportBuilder.HoldDis_ColM(9) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F043) <> 0 Then
                        ReportBuilder.HoldDis_ColM(10) = col_desc
                    End If

                    ' Slot 11 needs both F044 and F045 in the same heading; either one alone does
                    ' not match.
                    If InStr(Letext, My.Resources.F044) > 0 And InStr(Letext, My.Resources.F045) > 0 Then
                        ReportBuilder.HoldDis_ColM(11) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F046) <> 0 Then
                        ReportBuilder.HoldDis_ColM(12) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F047) <> 0 Then
                        ReportBuilder.HoldDis_ColM(13) = col_desc
                    End If

                    ' Slot 14 accepts F048, F049 or F050, and slot 15 below accepts F051 or F052.
                    If InStr(Letext, My.Resources.F048) <> 0 Then
                        ReportBuilder.HoldDis_ColM(14) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F049) <> 0 Then
                        ReportBuilder.HoldDis_ColM(14) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F050) <> 0 Then
                        ReportBuilder.HoldDis_ColM(14) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F051) <> 0 Then
                        ReportBuilder.HoldDis_ColM(15) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F052) <> 0 Then
                        ReportBuilder.HoldDis_ColM(15) = col_desc
                    End If

                    If InStr(Letext, My.Resources.F053) <> 0 Then
                        ReportBuilder.HoldDis_ColM(16) = col_desc
                    End If
                Next col_desc

                ' The sheet name is recorded only when the header row was found.
                ReportBuilder.Format_Name_Active = Spreadsheet().ActiveWorksheet.Name
            End If

            ' i counts every non-empty row from 6 down, country rows included, so HoldDis01 is
            ' indexed by that count and positions used by country rows stay unfilled. With no
            ' header row found, this loop still runs with whatever mapping HoldDis_ColM already
            ' holds.
            i = 0
            setupSheetNeeded = 0
            ReportBuilder.MCN_Count = 0

            For row_no3015 = 6 To Spreadsheet().ActiveWorksheet.UsedRange.Rows.Count
                If Len(Spreadsheet().Cell_value_F(row_no3015, 1)) > 0 Then
                    i = i + 1
                    ' A country row has F054 and F055 in its upper-cased column 1 text and lacks
                    ' F056; the F056 test uses the raw text, so it is case-sensitive.
                    If InStr(UCase(Spreadsheet().Cell_value_F(row_no3015, 1)), My.Resources.F054) > 0 And InStr(UCase(Spreadsheet().Cell_value_F(row_no3015, 1)), My.Resources.F055) > 0 And
                                Not (InStr(Spreadsheet().Cell_value_F(row_no3015, 1), My.Resources.F056) <>
                                0) Then
                        ' The number parsed from column 1 selects the Name_Countri_MCN entry; a
                        ' result of zero or less is ignored, as is a row whose column 2 does not
                        ' compare greater than zero.
                        countryIndex = ReportBuilder.ParseNumber(Spreadsheet().Cell_value_F(row_no3015, 1))
                        If countryIndex > 0 Then
                            If Spreadsheet().Cell_value_F(row_no3015, 2) > 0 Then
                                ReportBuilder.Name_Countri_MCN(countryIndex) = Spreadsheet().Cell_value_F(row_no3015, 2)
                            End If
                        End If
                    Else
                        ' Every other non-empty row is a data row, and MCN_Count counts only
                        ' these.
                        ReportBuilder.MCN_Count = ReportBuilder.MCN_Count + 1

                        ' When the used range has fewer than 6 columns this body does not run, so
                        ' the row is counted in MCN_Count but nothing is copied.
                        For col_desc = 6 To Spreadsheet().ActiveWorksheet.UsedRange.Columns.Count
                            ' A slot whose column index is 0 was not mapped and leaves its
                            ' HoldDis01 cell untouched.
                            If ReportBuilder.HoldDis_ColM(0) > 0 Then ReportBuilder.HoldDis01(i, 0) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(0))

                            If ReportBuilder.HoldDis_ColM(1) > 0 Then ReportBuilder.HoldDis01(i, 1) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(1))

                            If ReportBuilder.HoldDis_ColM(2) > 0 Then ReportBuilder.HoldDis01(i, 2) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(2))

                            If ReportBuilder.HoldDis_ColM(3) > 0 Then ReportBuilder.HoldDis01(i, 3) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(3))

                            If ReportBuilder.HoldDis_ColM(4) > 0 Then ReportBuilder.HoldDis01(i, 4) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(4))

                            If ReportBuilder.HoldDis_ColM(5) > 0 Then ReportBuilder.HoldDis01(i, 5) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(5))

                            If ReportBuilder.HoldDis_ColM(6) > 0 Then ReportBuilder.HoldDis01(i, 6) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(6))

                            If ReportBuilder.HoldDis_ColM(7) > 0 Then ReportBuilder.HoldDis01(i, 7) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(7))

                            If ReportBuilder.HoldDis_ColM(8) > 0 Then ReportBuilder.HoldDis01(i, 8) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(8))

                            If ReportBuilder.HoldDis_ColM(9) > 0 Then ReportBuilder.HoldDis01(i, 9) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(9))

                            If ReportBuilder.HoldDis_ColM(10) > 0 Then ReportBuilder.HoldDis01(i, 10) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(10))

                            If ReportBuilder.HoldDis_ColM(11) > 0 Then ReportBuilder.HoldDis01(i, 11) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(11))

                            If ReportBuilder.HoldDis_ColM(12) > 0 Then ReportBuilder.HoldDis01(i, 12) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(12))

                            If ReportBuilder.HoldDis_ColM(13) > 0 Then ReportBuilder.HoldDis01(i, 13) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(13))

                            If ReportBuilder.HoldDis_ColM(14) > 0 Then ReportBuilder.HoldDis01(i, 14) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(14))

                            If ReportBuilder.HoldDis_ColM(15) > 0 Then ReportBuilder.HoldDis01(i, 15) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(15))

                            If ReportBuilder.HoldDis_ColM(16) > 0 Then ReportBuilder.HoldDis01(i, 16) = Spreadsheet().Cell_value_F(row_no3015, ReportBuilder.HoldDis_ColM(16))

                            ' A non-empty slot 16 value on any data row makes the setup-sheet scan
                            ' below run.
                            If Len(ReportBuilder.HoldDis01(i, 16)) > 0 Then
                                setupSheetNeeded = 1
                            End If
                        Next col_desc
                    End If
                End If

            Next row_no3015

            ' When slot 0 was mapped, adjacent stored rows 1 to i are compared; if no pair
            ' differs, ColM_MCN becomes 2. For example, slot 0 values A, A, A give 2, while A, B
            ' keep 1. Positions left unfilled by country rows take part in the comparison too.
            slot0Varies = 0
            If ReportBuilder.ColM_MCN = 1 Then
                For row_no3015 = 2 To i
                    If ReportBuilder.HoldDis01(row_no3015, 0) <> ReportBuilder.HoldDis01(row_no3015 - 1, 0) Then
                        slot0Varies = 1

                        Exit For
                    End If
                Next
                If slot0Varies = 0 Then ReportBuilder.ColM_MCN = 2
            End If

            ' Print and header settings are applied to the wrapper, with the left header taken
            ' from the active worksheet's name.
            Spreadsheet().FG_print = True
            Spreadsheet().VLine(400, True, 1, 1)
            Spreadsheet().LeftHeader = Spreadsheet().ActiveWorksheet.Name
            Spreadsheet().VLine(True)
            Spreadsheet().FG_header = True
            ReportBuilder.kkkkk = 1

            Spreadsheet().Clear_Condition_AF(False)

            ' The worksheet collection and the current sheet name are kept so the setup sheet can
            ' be activated by name and the format sheet restored afterwards.
            MyWorkbook = Spreadsheet().ActiveWorkbook
            formatBookSheets = MyWorkbook.Worksheets
            formatSheetName = Spreadsheet().ActiveWorksheet.Name

            ' ActiveSheetNo is 1-based, hence sheetOffset + 1. This method never clears
            ' ColM_InputF, and setupSheetName stays Nothing when no upper-cased sheet name equals
            ' F023.
            For sheetOffset As Short = 0 To Spreadsheet().ActiveWorkbook.Sheets.Count - 1
                Spreadsheet().ActiveSheetNo = sheetOffset + 1
                If UCase(Spreadsheet().ActiveSheet.Name) = My.Resources.F023 Then
                    ReportBuilder.ColM_InputF = 1
                    setupSheetName = Spreadsheet().ActiveSheet.Name
                    Exit For
                End If
            Next
            ' Both conditions must hold: some data row filled slot 16, and a setup sheet exists.
            If setupSheetNeeded = 1 And ReportBuilder.ColM_InputF = 1 Then
                Spreadsheet().ActiveWorksheet = formatBookSheets.Item(setupSheetName)
                ' Column 1 of each row is tested against all five section markers; after a section
                ' is read the outer scan still moves on row by row, so a marker that appears again
                ' later is processed again.
                For row_no3015 = 1 To Spreadsheet().ActiveWorksheet.UsedRange.RowCount
                    ' Rows after the F057 marker up to the F058 end marker fill RZ_Row from index
                    ' 1, skipping blanks. For example, marker, x, blank, y, end gives RZ_Row(1) =
                    ' x and RZ_Row(2) = y, and the array is trimmed to upper bound 2.
                    If InStr(UCase(Spreadsheet().Cell_value_F(row_no3015, 1)), My.Resources.F057) <> 0 Then
                        RZ_Row_No_ID = 0
                        i = 0
                        For i = row_no3015 + 1 To Spreadsheet().ActiveWorksheet.UsedRange.RowCount
                            ' The end-marker row is not stored as an entry. Entries start at
                            ' index 1, and index 0 stays unused.
                            If Len(Spreadsheet().Cell_value_F(i, 1)) <> 0 And InStr(UCase(Spreadsheet().Cell_value_F(i, 1)), My.Resources.F058) = 0 Then
                                RZ_Row_No_ID = RZ_Row_No_ID + 1
                                ReportBuilder.RZ_Row(RZ_Row_No_ID) = Trim(Spreadsheet().Cell_value_F(i, 1))
                            End If

                            If InStr(UCase(Spreadsheet().Cell_value_F(i, 1)), My.Resources.F058) <> 0 Then
                                ' The trim happens only when the end marker is found, otherwise
                                ' RZ_Row keeps its earlier size; flag 3 is raised only when at
                                ' least one entry was read.
                                ReDim Preserve ReportBuilder.RZ_Row(RZ_Row_No_ID)
                                If RZ_Row_No_ID > 0 Then
                                    ReportBuilder.Check_FormatSpec_Add(3) = 1
                                End If
                                Exit For
                            End If
                        Next
                    End If

                    ' Same pattern as RZ_Row: rows between F059 and F060 fill NZ_Row from index 1,
                    ' and flag 2 marks a non-empty list.
                    If InStr(UCase(Spreadsheet().Cell_value_F(row_no3015, 1)), My.Resources.F059) <> 0 Then
                        NZ_Row_No_ID = 0
                        i = 0
                        For i = row_no3015 + 1 To Spreadsheet().ActiveWorksheet.UsedRange.RowCount
                            If Len(Spreadsheet().Cell_value_F(i, 1)) <> 0 And InStr(UCase(Spreadsheet().Cell_value_F(i, 1)), My.Resources.F060) = 0 Then
                                NZ_Row_No_ID = NZ_Row_No_ID + 1
                                ReportBuilder.NZ_Row(NZ_Row_No_ID) = Trim(Spreadsheet().Cell_value_F(i, 1))
                            End If

                            If InStr(UCase(Spreadsheet().Cell_value_F(i, 1)), My.Resources.F060) <> 0 Then
                                ReDim Preserve ReportBuilder.NZ_Row(NZ_Row_No_ID)
                                If NZ_Row_No_ID > 0 Then
                                    ReportBuilder.Check_FormatSpec_Add(2) = 1
                                End If
                                Exit For
                            End If
                        Next
                    End If

                    ' Discharge pairs between F061 and F062 are kept only when column 1 is
                    ' non-empty and column 2 compares greater than zero, with column 2 read
                    ' through the wrapper's default indexer. DischInform is not trimmed, and
                    ' because the store test runs before the end test, the end-marker row is
                    ' stored if it meets the condition.
                    If InStr(UCase(Spreadsheet().Cell_value_F(row_no3015, 1)), My.Resources.F061) <> 0 Then
                        dischargeCount = 0
                        i = 0
                        For i = row_no3015 + 1 To Spreadsheet().ActiveWorksheet.UsedRange.RowCount
                            If Len(Spreadsheet().Cell_value_F(i, 1)) > 0 And Spreadsheet()(i, 2) > 0 Then
                                dischargeCount = dischargeCount + 1
                                ReportBuilder.DischInform(dischargeCount, 1) = Trim(Spreadsheet().Cell_value_F(i, 1))
                                ReportBuilder.DischInform(dischargeCount, 2) = Trim(Spreadsheet().Cell_value_F(i, 2))
                            End If
                            If InStr(UCase(Spreadsheet().Cell_value_F(i, 1)), My.Resources.F062) <> 0 Then
                                If dischargeCount > 0 Then
                                    ReportBuilder.Check_FormatSpec_Add(1) = 1
                                End If
                                Exit For
                            End If
                        Next
                    End If

                    ' Load pairs between F063 and F064 need both columns non-empty; as with
                    ' discharge, LoadInform keeps its size and the end-marker row is not excluded
                    ' from storage.
                    If InStr(UCase(Spreadsheet().Cell_value_F(row_no3015, 1)), My.Resources.F063) <> 0 Then
                        loadCount = 0
                        i = 0
                        For i = row_no3015 + 1 To Spreadsheet().ActiveWorksheet.UsedRange.RowCount
                            If Len(Spreadsheet().Cell_value_F(i, 1)) > 0 And Len(Spreadsheet().Cell_value_F(i, 2)) > 0 Then
                                loadCount = loadCount + 1
                                ReportBuilder.LoadInform(loadCount, 1) = Trim(Spreadsheet().Cell_value_F(i, 1))
                                ReportBuilder.LoadInform(loadCount, 2) = Trim(Spreadsheet().Cell_value_F(i, 2))
                            End If
                            If InStr(UCase(Spreadsheet().Cell_value_F(i, 1)), My.Resources.F064) <> 0 Then
                                If loadCount > 0 Then
                                    ReportBuilder.Check_FormatSpec_Add(4) = 1
                                End If
                                Exit For
                            End If
                        Next
                    End If

                    ' Rows between F065 and F068 give relocation positions, bay positions and a
                    ' length.
                    If InStr(UCase(Spreadsheet().Cell_value_F(row_no3015, 1)), My.Resources.F065) <> 0 Then
                        For i = row_no3015 + 1 To Spreadsheet().ActiveWorksheet.UsedRange.RowCount
                            ' Only the first F048 row is used, because FloorPos_MCN_Reloc(1) must
                            ' still be empty.
                            If InStr(UCase(Spreadsheet().Cell_value_F(i, 1)), My.Resources.F048) <> 0 And Len(ReportBuilder.FloorPos_MCN_Reloc(1)) = 0 Then
                                ReportBuilder.FloorPos_MCN_Reloc(1) = Spreadsheet().Cell_value_F(i, 2)
                                ReportBuilder.FloorPos_MCN_Reloc(2) = Spreadsheet().Cell_value_F(i, 3)
                                ReportBuilder.FloorPos_MCN_Reloc(3) = Spreadsheet().Cell_value_F(i, 4)
                                ' A value whose Val is 0 is taken as a column letter.
                                ' SpreadsheetGear's IRange.Column is zero-based, so adding 1 gives
                                ' the 1-based index Cell_value_F uses; for example, C becomes
                                ' Range("C1").Column + 1 = 3.
                                If Val(ReportBuilder.FloorPos_MCN_Reloc(1)) = 0 Then
                                    ReportBuilder.FloorPos_MCN_Reloc(1) = Spreadsheet().ActiveWorksheet.Range(ReportBuilder.FloorPos_MCN_Reloc(1) & 1).Column + 1
                                End If
                                If Val(ReportBuilder.FloorPos_MCN_Reloc(2)) = 0 Then
                                    ReportBuilder.FloorPos_MCN_Reloc(2) = Spreadsheet().ActiveWorksheet.Range(ReportBuilder.FloorPos_MCN_Reloc(2) & 1).Column + 1
                                End If
                                If Val(ReportBuilder.FloorPos_MCN_Reloc(3)) = 0 Then
                                    ReportBuilder.FloorPos_MCN_Reloc(3) = Spreadsheet().ActiveWorksheet.Range(ReportBuilder.FloorPos_MCN_Reloc(3) & 1).Column + 1
                                End If
                            End If
                            ' Unlike the F048 row, every F066 row overwrites Bay_Str_New, so the
                            ' last one wins; letters are converted the same way.
                            If InStr(UCase(Spreadsheet().Cell_value_F(i, 1)), My.Resources.F066) <> 0 Then
                                ReportBuilder.Bay_Str_New(1) = Spreadsheet().Cell_value_F(i, 2)
                                ReportBuilder.Bay_Str_New(2) = Spreadsheet().Cell_value_F(i, 3)
                                ReportBuilder.Bay_Str_New(3) = Spreadsheet().Cell_value_F(i, 4)
                                If Val(ReportBuilder.Bay_Str_New(1)) = 0 Then
                                    ReportBuilder.Bay_Str_New(1) = Spreadsheet().ActiveWorksheet.Range(ReportBuilder.Bay_Str_New(1) & 1).Column + 1
                                End If
                                If Val(ReportBuilder.Bay_Str_New(2)) = 0 Then
                                    ReportBuilder.Bay_Str_New(2) = Spreadsheet().ActiveWorksheet.Range(ReportBuilder.Bay_Str_New(2) & 1).Column + 1
                                End If
                                If Val(ReportBuilder.Bay_Str_New(3)) = 0 Then
                                    ReportBuilder.Bay_Str_New(3) = Spreadsheet().ActiveWorksheet.Range(ReportBuilder.Bay_Str_New(3) & 1).Column + 1
                                End If
                            End If
                            ' If several F067 rows exist, the last one sets Length_New.
                            If InStr(UCase(Spreadsheet().Cell_value_F(i, 1)), My.Resources.F067) <> 0 Then
                                ReportBuilder.Length_New = Spreadsheet().Cell_value_F(i, 2)
                            End If

                            ' At the end marker, flag 5 is raised when either first position
                            ' compares greater than zero, and Length_New then defaults to F069 if
                            ' no length was given.
                            If InStr(UCase(Spreadsheet().Cell_value_F(i, 1)), My.Resources.F068) <> 0 Then
                                If ReportBuilder.FloorPos_MCN_Reloc(1) > 0 Or ReportBuilder.Bay_Str_New(1) > 0 Then
                                    ReportBuilder.Check_FormatSpec_Add(5) = 1
                                    If Len(ReportBuilder.Length_New) = 0 Then
                                        ReportBuilder.Length_New = My.Resources.F069
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next row_no3015

            End If
            ' Restores the saved format sheet, since the sheet search left either the setup sheet
            ' or the last sheet active.
            Spreadsheet().ActiveWorksheet = formatBookSheets.Item(formatSheetName)
        End If
        ' The normal path leaves here so it does not fall into the handler.
        Exit Sub
' Resume Next returns to the statement after the one that failed, so the rest of the import still
' runs; ErrorFlag tells callers that at least one step failed.
error_handler:
        ConfigFileLoader.ErrorFlag = 1
        Resume Next

        If AF_Check_format_error = 1 Then
            Resume Next
        End If

    End Sub

#End Region
End Class
