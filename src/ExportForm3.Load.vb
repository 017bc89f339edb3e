' Loads saved export settings into the form's controls and later writes those controls, plus
' period details read from a monthly workbook, into a formatted cover sheet on the primary
' spreadsheet. FormLoad clears the shared ReportBuilder fields with ResetState, reloads them
' through ConfigFileLoader, then mirrors them into text boxes (LoadLabels) and check boxes.
' ExportWorkbook reads the controls back and fills fixed cells in column 1 of the sheet at
' ActiveSheetIndex 1, optionally parsing a secondary workbook first. GetBrowse's back colour links
' the two: FormLoad sets it to DarkSlateGray, and ExportWorkbook runs its period lookup only when
' it is not DimGray. Failures in either path set ConfigFileLoader.ErrorFlag to 1.
Imports SpreadsheetGear

Partial Public NotInheritable Class ExportForm3
    Inherits Form


    ''' <summary>
    ''' Runs for both the Load event and every ControlRemoved event, so the _closing flag is what
    ''' keeps the body to a single run; once set, later events skip everything unless other code
    ''' clears it.
    ''' </summary>
    Private Sub FormLoad(sender As Object, e As EventArgs) Handles MyBase.Load, Me.ControlRemoved
        If _closing = False Then
            _closing = True
            ' These three controls are hidden before anything else, and no later step in this
            ' method shows them again.
            GetLog.Visible = False : ExtraNoteTextBox.Visible = False : GetRefresh.Visible = False
            Try
                _configStore.RecordControlLayout(Me)
                ' ResetState runs before LoadSettingsFile, so whatever the loader assigns is what
                ' the controls below display; swapping the two would blank the Text and Option
                ' fields that ResetState clears. GetLog is checked here only provisionally and is
                ' overwritten from IsEnabled further down, after the loader has had a chance to
                ' change it.
                GetLog.Checked = True : ReportBuilder.IsEnabled = True : ResetState() : ConfigFileLoader.LoadSettingsFile()
                PrefixComboBox.Height = 19
                ' The seventh entry added uses the same string id that ExportWorkbook compares
                ' against PrefixComboBox.Text to decide that no prefix is written in front of the
                ' title in row 2.
                PrefixComboBox.Items.Add(StringTable.GetString(1771114661))
                PrefixComboBox.Items.Add(StringTable.GetString(1771114673))
                PrefixComboBox.Items.Add(StringTable.GetString(1771114634))
                PrefixComboBox.Items.Add(StringTable.GetString(1771114651))
                PrefixComboBox.Items.Add(StringTable.GetString(1771114735))
                PrefixComboBox.Items.Add(StringTable.GetString(1771114736))
                PrefixComboBox.Items.Add(StringTable.GetString(1771117605))
                ' LoadLabels must come after LoadSettingsFile, because it copies the freshly
                ' loaded Text fields into the text boxes.
                LoadLabels() : GetPrimaryRule.ActiveSheetIndex = 1
                ' A LoadMode of 3 restores only options 17, 19 and 21 and leaves every other check
                ' box in its current state; any other mode restores the full set. Each option maps
                ' to Checked only when it equals exactly 1, so 0, 2 or any other value gives
                ' Unchecked.
                If ReportBuilder.LoadMode <> 3 Then
                    If ReportBuilder.Option01 = 1 Then
                        FreezePanesCheck.CheckState = CheckState.Checked
                    Else
                        FreezePanesCheck.CheckState = CheckState.Unchecked
                    End If

                    If ReportBuilder.Option02 = 1 Then
                        RightToLeftCheck.CheckState = CheckState.Checked
                    Else
                        RightToLeftCheck.CheckState = CheckState.Unchecked
                    End If
                    If ReportBuilder.Option03 = 1 Then
                        Option03Check.CheckState = CheckState.Checked
                    Else
                        Option03Check.CheckState = CheckState.Unchecked
                    End If
                    If ReportBuilder.Option04 = 1 Then
                        WrapCellsCheck.CheckState = CheckState.Checked
                    Else
                        WrapCellsCheck.CheckState = CheckState.Unchecked
                    End If
                    If ReportBuilder.Option05 = 1 Then
                        ItalicCheck.CheckState = CheckState.Checked
                    Else
                        ItalicCheck.CheckState = CheckState.Unchecked
                    End If
                    If ReportBuilder.Option06 = 1 Then
                        WrapTextCheck.CheckState = CheckState.Checked
                    Else
                        WrapTextCheck.CheckState = CheckState.Unchecked
                    End If
                    If ReportBuilder.Option07 = 1 Then
                        ShowGridCheck.CheckState = CheckState.Checked
                    Else
                        ShowGridCheck.CheckState = CheckState.Unchecked
                    End If
                    If ReportBuilder.Option08 = 1 Then
                        ShowHeadersCheck.CheckState = CheckState.Checked
                    Else
                        ShowHeadersCheck.CheckState = CheckState.Unchecked
                    End If

                    If ReportBuilder.Option09 = 1 Then
                        UnderlineCheck.CheckState = CheckState.Checked
                    Else
                        UnderlineCheck.CheckState = CheckState.Unchecked
                    End If

                    If ReportBuilder.Option10 = 1 Then
                        HiddenRowsCheck.CheckState = CheckState.Checked
                    Else
                        HiddenRowsCheck.CheckState = CheckState.Unchecked
                    End If

                    If ReportBuilder.Option11 = 1 Then
                        PrintGridCheck.CheckState = CheckState.Checked
                    Else
                        PrintGridCheck.CheckState = CheckState.Unchecked
                    End If

                    If ReportBuilder.Option12 = 1 Then
                        Option12Check.CheckState = CheckState.Checked
                    Else
                        Option12Check.CheckState = CheckState.Unchecked
                    End If
                    If ReportBuilder.FilterOption = 1 Then
                        GetEnableFilter.CheckState = CheckState.Checked
                    Else
                        GetEnableFilter.CheckState = CheckState.Unchecked
                    End If

                    If ReportBuilder.ObjectFlag1 = 1 Then
                        GetDelete.CheckState = CheckState.Checked
                    Else
                        GetDelete.CheckState = CheckState.Unchecked
                    End If

                    If ReportBuilder.ObjectFlag2 = 1 Then
                        GetArchive.CheckState = CheckState.Checked
                    Else
                        GetArchive.CheckState = CheckState.Unchecked
                    End If

                    If ReportBuilder.ObjectFlag3 = 1 Then
                        GetFlag.CheckState = CheckState.Checked
                    Else
                        GetFlag.CheckState = CheckState.Unchecked
                    End If

                    ' The merge, lock and GetCheckTwo boxes are shown only when this file exists
                    ' under BasePath; ExportWorkbook tests the same path to pick its
                    ' ReportValues(6) text.
                    If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771160830)) Then
                        MergeCellsCheck.Visible = True
                        If ReportBuilder.Option13 = 1 Then
                            MergeCellsCheck.CheckState = CheckState.Checked
                        Else
                            MergeCellsCheck.CheckState = CheckState.Unchecked
                        End If
                        LockCellsCheck.Visible = True
                        If ReportBuilder.Option14 = 1 Then
                            LockCellsCheck.CheckState = CheckState.Checked
                        Else
                            LockCellsCheck.CheckState = CheckState.Unchecked
                        End If
                        GetCheckTwo.Visible = True
                        If ReportBuilder.Option15 = 1 Then
                            GetCheckTwo.CheckState = CheckState.Checked
                        Else
                            GetCheckTwo.CheckState = CheckState.Unchecked
                        End If
                    Else
                        MergeCellsCheck.Visible = False : LockCellsCheck.Visible = False : GetCheckTwo.Visible = False
                    End If
                    If ReportBuilder.Option16 = 1 Then
                        EnabledCheck.CheckState = CheckState.Checked
                    Else
                        EnabledCheck.CheckState = CheckState.Unchecked
                    End If

                    If ReportBuilder.Option17 = 1 Then
                        GetHideOnClose.CheckState = CheckState.Checked
                    Else
                        GetHideOnClose.CheckState = CheckState.Unchecked
                    End If
                    If ReportBuilder.Option18 = 1 Then
                        BoldHeadersCheck.CheckState = CheckState.Checked
                    Else
                        BoldHeadersCheck.CheckState = CheckState.Unchecked
                    End If
                    If ReportBuilder.Option19 = 1 Then
                        Option19Check.CheckState = CheckState.Checked
                    Else
                        Option19Check.CheckState = CheckState.Unchecked
                    End If

                    If ReportBuilder.Option21 = 1 Then
                        Option21Check.CheckState = CheckState.Checked
                    Else
                        Option21Check.CheckState = CheckState.Unchecked
                    End If
                Else
                    ' The reduced path still restores these three options, then resets LoadMode to
                    ' 0 so the next load goes through the full branch.
                    If ReportBuilder.Option17 = 1 Then
                        GetHideOnClose.CheckState = CheckState.Checked
                    Else
                        GetHideOnClose.CheckState = CheckState.Unchecked
                    End If
                    If ReportBuilder.Option19 = 1 Then
                        Option19Check.CheckState = CheckState.Checked
                    Else
                        Option19Check.CheckState = CheckState.Unchecked
                    End If

                    If ReportBuilder.Option21 = 1 Then
                        Option21Check.CheckState = CheckState.Checked
                    Else
                        Option21Check.CheckState = CheckState.Unchecked
                    End If
                    ReportBuilder.LoadMode = 0
                End If

                ' NotifyAvailable records whether the main form's options panel is visible;
                ' ExportWorkbook reads it to decide what goes into ColorTextBox. When the panel is
                ' hidden, the notify box is also forced unchecked and both text boxes are emptied,
                ' so no stale text reaches rows 6 and 7.
                If MainForm4.GetInstance().OptionsPanel.Visible = False Then
                    GetNotify.Visible = False : GetNotify.Enabled = False
                    NotifyCaption.Visible = False : MaxValueTextBox.Visible = False
                    ColorTextBox.Visible = False : FontSizeTextBox.Visible = False
                    GetNotify.CheckState = CheckState.Unchecked
                    ColorTextBox.Text = String.Empty : FontSizeTextBox.Text = String.Empty
                    ReportBuilder.NotifyAvailable = 0
                Else
                    ReportBuilder.NotifyAvailable = 1
                    GetNotify.Visible = True : GetNotify.Enabled = True
                    NotifyCaption.Visible = True : MaxValueTextBox.Visible = True
                    ColorTextBox.Visible = True : FontSizeTextBox.Visible = True
                    If ReportBuilder.Option23 = 1 Then
                        GetNotify.CheckState = CheckState.Checked
                    Else
                        GetNotify.CheckState = CheckState.Unchecked
                    End If
                End If
                ' Mirrors IsEnabled after loading, which may differ from the True assigned at the
                ' start of the method.
                If ReportBuilder.IsEnabled Then
                    GetLog.Checked = True
                Else
                    GetLog.Checked = False
                End If

                If ReportBuilder.ExtraNote.Length > 0 Then
                    ExtraNoteTextBox.Text = ReportBuilder.ExtraNote
                Else
                    ExtraNoteTextBox.Text = String.Empty
                End If
                GetPrimaryRule.ActiveSheetIndex = 1
                ' The back colour is set to DarkSlateGray here, so the next ExportWorkbook call
                ' takes its period lookup branch; that branch runs only while the colour is not
                ' DimGray.
                GetBrowse.BackColor = System.Drawing.Color.DarkSlateGray
                If GetBrowse.BackColor = System.Drawing.Color.DarkSlateGray Then
                    ' Chooses between two suffixes for the item count, one for a count of exactly
                    ' 1 and one for every other value, including 0.
                    If ReportBuilder.ItemCount = 1 Then
                        ShowGridCheck.Text = StringTable.GetString(1771114690) & ReportBuilder.ItemCount & StringTable.GetString(1771114536)
                    Else
                        ShowGridCheck.Text = StringTable.GetString(1771114690) & ReportBuilder.ItemCount & StringTable.GetString(1771114532)
                    End If
                End If
                GetPrimaryRule.GetCellText(1, 800)
                GetPrimaryRule.GetCellText(1, 800)
                ' Leaves the primary sheet focused with a fixed cell active once loading ends.
                GetPrimaryRule.ActivateCell(4, 2)
                GetPrimaryRule.Focus()
            Catch z As Exception
                ' Any exception shows its message and raises ErrorFlag; the remaining steps are
                ' skipped and _closing stays set, so the body does not run again.
                MessageBox.Show(z.Message)
                ConfigFileLoader.ErrorFlag = 1
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the shared Text fields into their text boxes. AlignTextBox takes ReportName rather
    ''' than Text1.
    ''' </summary>
    Private Sub LoadLabels()
        ' Updating is held at 1 for the duration of these writes and dropped back to 0 afterwards,
        ' so anything that reads the flag during the copy sees 1.
        ReportBuilder.Updating = 1
        IndentTextBox.Text = ReportBuilder.Text0
        AlignTextBox.Text = ReportBuilder.ReportName
        BorderTextBox.Text = ReportBuilder.Text2
        ColorTextBox.Text = ReportBuilder.Text3
        FontSizeTextBox.Text = ReportBuilder.Text4
        SummaryTextBox.Text = ReportBuilder.Text5
        GetTime.Text = ReportBuilder.Text6
        GetDate.Text = ReportBuilder.Text7
        GetSize.Text = ReportBuilder.Text8
        GetComment.Text = ReportBuilder.Text9
        GetTitle.Text = ReportBuilder.Text10
        GetName.Text = ReportBuilder.Text11
        HeaderTextBox.Text = ReportBuilder.Text12
        SheetNameTextBox.Text = ReportBuilder.Text13
        ColumnTextBox.Text = ReportBuilder.Text14
        RowTextBox.Text = ReportBuilder.Text15
        HeightTextBox.Text = ReportBuilder.Text16
        WidthTextBox.Text = ReportBuilder.Text17
        LabelTextBox.Text = ReportBuilder.Text18
        NoteTextBox.Text = ReportBuilder.Text19
        ReportBuilder.Updating = 0
    End Sub

    ''' <summary>
    ''' Shared, so it acts only on the ReportBuilder fields and never touches controls. It clears
    ''' every period string and Text0 to Text19, and sets Busy to 0.
    ''' </summary>
    Private Shared Sub ResetState()
        ReportBuilder.PeriodDate = String.Empty : ReportBuilder.PeriodType = String.Empty : ReportBuilder.PeriodCode = String.Empty : ReportBuilder.PeriodEndDate = String.Empty
        ReportBuilder.PeriodNote = String.Empty : ReportBuilder.PeriodCode2 = String.Empty : ReportBuilder.PeriodFile = String.Empty : ReportBuilder.Busy = 0
        ReportBuilder.Text0 = String.Empty : ReportBuilder.Text1 = String.Empty : ReportBuilder.Text2 = String.Empty : ReportBuilder.Text3 = String.Empty : ReportBuilder.Text4 = String.Empty
        ReportBuilder.Text5 = String.Empty : ReportBuilder.Text6 = String.Empty : ReportBuilder.Text7 = String.Empty : ReportBuilder.Text8 = String.Empty : ReportBuilder.Text9 = String.Empty
        ReportBuilder.Text10 = String.Empty : ReportBuilder.Text11 = String.Empty : ReportBuilder.Text12 = String.Empty : ReportBuilder.Text13 = String.Empty : ReportBuilder.Text14 = String.Empty
        ReportBuilder.Text15 = String.Empty : ReportBuilder.Text16 = String.Empty : ReportBuilder.Text17 = String.Empty : ReportBuilder.Text18 = String.Empty : ReportBuilder.Text19 = String.Empty
        ' Only options 01–05, 07, 09, 10, 12, 13, 14, 18 and 23 are zeroed; options 06, 08, 11,
        ' 15, 16, 17, 19 and 21 keep whatever values they held before.
        ReportBuilder.ExtraText = String.Empty : ReportBuilder.Option01 = 0 : ReportBuilder.Option02 = 0 : ReportBuilder.Option03 = 0 : ReportBuilder.Option04 = 0
        ReportBuilder.Option05 = 0 : ReportBuilder.Option07 = 0 : ReportBuilder.Option09 = 0 : ReportBuilder.Option10 = 0 : ReportBuilder.Option12 = 0 : ReportBuilder.Option18 = 0 : ReportBuilder.Option13 = 0 : ReportBuilder.Option14 = 0 : ReportBuilder.Option23 = 0
    End Sub

    ''' <summary>
    ''' First, when GetBrowse is not DimGray, works out the period and optionally parses a monthly
    ''' workbook into the period fields. Then it locks the primary sheet, writes the cover cells,
    ''' releases the lock and calls OptionChanged01.
    ''' </summary>
    Public Sub ExportWorkbook()
        ' Any runtime error, including CInt on a non-numeric GetPort text, jumps to L1. L1 only
        ' sets ErrorFlag, so every step after the failing one is skipped. While the primary sheet
        ' is locked, an error goes through L2, which releases the lock first.
        On Error GoTo L1
        ReportBuilder.Busy = 1
        Dim i As Integer
        Dim rel_File As String = String.Empty
        Dim J As Short
        Dim fs As String
        Dim yr As Integer
        ' Turning GetBrowse DimGray up front means a second call skips this whole block until
        ' something, such as FormLoad, sets another colour.
        If Not GetBrowse.BackColor = System.Drawing.Color.DimGray Then
            GetBrowse.BackColor = System.Drawing.Color.DimGray
            If ReportBuilder.Busy = 1 Then
                If BoldHeadersCheck.CheckState = CheckState.Checked Then
                    ' Takes the first month, January to December, whose name appears anywhere in
                    ' ConfigValues(5), ignoring case. If no month name matches, Flags(10) keeps
                    ' whatever value it already had.
                    For J = 1 To 12
                        If InStr(1, UCase(ReportBuilder.ConfigValues(5)), UCase(MonthName(J))) > 0 Then
                            ReportBuilder.Flags(10) = J
                            Exit For
                        End If
                    Next J
                    fs = ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
                    ' Val reads the last four characters of the current input line, so a line
                    ' ending in 2024 gives 2024; a non-numeric ending gives 0.
                    yr = Val(Strings.Right(fs, 4))
                    ' For December only: when the line contains the separator string and does not
                    ' start with the given two characters, the year steps back by one, so 2024
                    ' becomes 2023.
                    If ReportBuilder.Flags(10) = 12 Then
                        If InStr(fs, StringTable.GetString(1771173437)) <> 0 Then
                            J = InStr(fs, StringTable.GetString(1771173437))
                            If Strings.Left(fs, 2) <> StringTable.GetString(1771152618) Then yr -= 1
                        End If
                    End If
                    ' Trim strips the leading space that Str puts before positive numbers, and the
                    ' month is not zero-padded. For example, month 3 and year 2024 give prefix &
                    ' "32024" & suffix, while December 2024 gives "122024".
                    rel_File = StringTable.GetString(1771114547) & Trim(Str(ReportBuilder.Flags(10))) & Trim(Str(yr)) & StringTable.GetString(1771114496)
                    rel_File = ReportBuilder.BasePath & rel_File
                    If ReportBuilder.FileOrDirectoryExists(rel_File) Then
                        GetSecondaryRule.OpenWorkbook(rel_File, ReportBuilder.OpenResult)
                        ReportBuilder.PeriodFile = rel_File
                    End If
                    ' Falls back to the file dialog when the built name led to no file or when
                    ' GetCheckOne asks for manual selection. Cancelling sets both the period file
                    ' and rel_File to Nothing.
                    If ReportBuilder.PeriodFile = String.Empty Or GetCheckOne.CheckState = CheckState.Checked Then
                        OpenDialog.Title = StringTable.GetString(1771114525)
                        OpenDialog.InitialDirectory = ReportBuilder.BasePath
                        OpenDialog.Filter = StringTable.GetString(1771114567)
                        If OpenDialog.ShowDialog() = DialogResult.OK Then
                            GetSecondaryRule.OpenWorkbook(OpenDialog.FileName, ReportBuilder.OpenResult)
                            ReportBuilder.PeriodFile = OpenDialog.FileName : rel_File = OpenDialog.FileName
                        Else
                            ReportBuilder.PeriodFile = Nothing : rel_File = Nothing
                        End If
                    End If
                    GetSecondaryRule.ActiveSheetIndex = 1
                    ' The existence test is joined by And with an InStr position, so any nonzero
                    ' position counts as true. Parsing happens only when row 2, column 1 contains
                    ' the marker.
                    If ReportBuilder.FileOrDirectoryExists(rel_File) = True And InStr(GetSecondaryRule.GetCellValueText(2, 1), StringTable.GetString(1771114880)) Then
                        ' Scans column 1 from row DefaultSpacing upward and stops at the first
                        ' matching period row. HiddenRowsCheck can therefore only be set by rows
                        ' at or below that row.
                        For i = GetSecondaryRule.DefaultSpacing To 1 Step -1
                            If InStr(GetSecondaryRule.GetCellValueText(i, 1), StringTable.GetString(1771116806)) <> 0 Then : HiddenRowsCheck.Checked = True : End If
                            If InStr(1, GetSecondaryRule.GetCellValueText(i, 1), StringTable.GetString(1771114979)) > 0 Then
                                ' Fields are cut at fixed 1-based character positions: the date is
                                ' characters 21–28, the code 30–32 and the type 34–39.
                                ReportBuilder.PeriodDate = Mid(GetSecondaryRule.GetCellValueText(i, 1), 21, 8) : ReportBuilder.PeriodCode = Mid(GetSecondaryRule.GetCellValueText(i, 1), 30, 3)
                                ReportBuilder.PeriodType = Mid(GetSecondaryRule.GetCellValueText(i, 1), 34, 6)
                                If InStr(GetSecondaryRule.GetCellValueText(i, 1), StringTable.GetString(1771144363)) > 0 Then
                                    ' The end date is taken from character 53 when this marker is
                                    ' present, otherwise from 60. A further marker moves it to 59
                                    ' and also replaces the type.
                                    ReportBuilder.PeriodEndDate = Mid(GetSecondaryRule.GetCellValueText(i, 1), 53, 8)
                                Else
                                    ReportBuilder.PeriodEndDate = Mid(GetSecondaryRule.GetCellValueText(i, 1), 60, 8)
                                    If InStr(GetSecondaryRule.GetCellValueText(i, 1), StringTable.GetString(1771150472)) > 0 Then : ReportBuilder.PeriodEndDate = Mid(GetSecondaryRule.GetCellValueText(i, 1), 59, 8) : ReportBuilder.PeriodType = StringTable.GetString(1771150472) : End If
                                End If
                                ReportBuilder.PeriodCode2 = ReportBuilder.PeriodCode
                                ' One specific type value is renamed, and its end date is re-read
                                ' from position 53 whichever end-date rule applied above.
                                If ReportBuilder.PeriodType = StringTable.GetString(1771114957) Then : ReportBuilder.PeriodType = StringTable.GetString(1771150468) : ReportBuilder.PeriodEndDate = Mid(GetSecondaryRule.GetCellValueText(i, 1), 53, 8) : ReportBuilder.PeriodCode2 = ReportBuilder.PeriodCode : End If
                                ReportBuilder.Updating = 1
                                ' The summary text is built as label & start date & separator &
                                ' end date & closing text, with the dates taken from the parsed
                                ' fields above.
                                GetInstance().SummaryTextBox.Text = StringTable.GetString(1771114968) & ReportBuilder.PeriodDate & StringTable.GetString(1771173437) & ReportBuilder.PeriodEndDate & StringTable.GetString(1771174429)
                                ReportBuilder.Updating = 0
                                ' ReportValues 3 to 5 receive the same date, code and final type
                                ' as the Period fields.
                                ReportBuilder.ReportValues(3) = Mid(GetSecondaryRule.GetCellValueText(i, 1), 21, 8)
                                ReportBuilder.ReportValues(4) = Mid(GetSecondaryRule.GetCellValueText(i, 1), 30, 3)
                                ReportBuilder.ReportValues(5) = ReportBuilder.PeriodType
                                Exit For
                            End If
                        Next
                    End If
                Else
                    ' With BoldHeadersCheck unchecked, every period field and the summary are
                    ' cleared, so no values from an earlier run reach row 9.
                    GetInstance().SummaryTextBox.Text = String.Empty : ReportBuilder.Text5 = String.Empty : ReportBuilder.PeriodFile = String.Empty
                    ReportBuilder.PeriodDate = String.Empty : ReportBuilder.PeriodCode = String.Empty : ReportBuilder.PeriodType = String.Empty
                    ReportBuilder.PeriodEndDate = String.Empty : ReportBuilder.PeriodCode2 = String.Empty
                    ' This default is replaced whenever the same BasePath file that FormLoad
                    ' checks for the merge and lock boxes is present.
                    ReportBuilder.ReportValues(6) = StringTable.GetString(1771114786)
                    If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771160830)) Then
                        SummaryTextBox.Text = StringTable.GetString(1771114762)
                        ReportBuilder.Text5 = StringTable.GetString(1771114762)
                        ReportBuilder.ReportValues(6) = StringTable.GetString(1771114762)
                    End If
                End If
                ' Busy goes back to 0 only inside this branch, and GetCheckOne is unchecked so the
                ' next run uses the built file name again unless the user re-checks it.
                ReportBuilder.Busy = 0
                GetCheckOne.CheckState = CheckState.Unchecked
                GetBrowse.BackColor = System.Drawing.Color.DimGray
            End If
        End If

        ' The lock is taken before the handler switches to L2, so an error from here to
        ' ReleaseLock releases it on the way out.
        GetInstance().GetPrimaryRule.GetLock()
        On Error GoTo L2
        Me.GetPrimaryRule.ActiveSheetIndex = 1
        ' SpreadsheetGear's Cells(row1, col1, row2, col2) is zero-based, so this left-aligns
        ' A2:A35.
        GetInstance().GetPrimaryRule.ActiveWorksheet.Cells(1, 0, 34, 0).HorizontalAlignment = HAlign.Left
        ' Each SetFont call that follows acts together with the SelectRange placed just before it.
        Me.GetPrimaryRule.SelectRange(1, 1, 35, 1)
        GetPrimaryRule.SetFontSize(11)
        GetPrimaryRule.GetCellText(1, 20000)
        GetPrimaryRule.LeftMargin = 0.6
        AddLogoPicture(GetPrimaryRule)
        GetPrimaryRule.ActiveWorksheet.Cells(1, 1, 35, 1).EntireRow.AutoFit()
        GetPrimaryRule.ActiveWorksheet.Cells(StringTable.GetString(1771114857)).Interior.Color = SpreadsheetGear.Colors.AntiqueWhite
        GetPrimaryRule.SelectRange(2, 1, 4, 1)
        GetPrimaryRule.SetFontBold(True)
        ' Rows 2 to 4 use a bold font of size 16 when GetPort is empty; otherwise they use
        ' GetPort's integer value, so "12" gives 12.
        If GetPort.Text = String.Empty Then
            GetPrimaryRule.SetFontSize(16)
        Else
            GetPrimaryRule.SetFontSize(CInt(GetPort.Text))
        End If
        ' When the no-prefix entry is selected, row 2 holds only IndentTextBox; any other
        ' selection is written in front of it.
        If PrefixComboBox.Text = StringTable.GetString(1771117605) Then
            GetPrimaryRule.SetFormattedCell(2, 1, IndentTextBox.Text)
        Else
            GetPrimaryRule.SetFormattedCell(2, 1, PrefixComboBox.Text & IndentTextBox.Text)
        End If
        GetPrimaryRule.SetFormattedCell(3, 1, ReportBuilder.ReportName)
        ' Len(ConfigValues(5)) acts as true whenever it is nonzero. A current line of at most four
        ' characters, such as "2024", with a month text present gives label & month text &
        ' separator & line; otherwise the month text is left out.
        If Len(ReportBuilder.InputLines(ReportBuilder.CurrentIndex)) <= 4 And Len(ReportBuilder.ConfigValues(5)) Then
            GetPrimaryRule.SetFormattedCell(4, 1, StringTable.GetString(1771114852) & ReportBuilder.ConfigValues(5) & StringTable.GetString(1771153644) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex))
            ' BorderTextBox is filled from the written cell, so it shows exactly what row 4
            ' contains.
            BorderTextBox.Text = GetPrimaryRule.GetCellValueText(4, 1)
        Else
            GetPrimaryRule.SetFormattedCell(4, 1, StringTable.GetString(1771114852) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex))
            BorderTextBox.Text = GetPrimaryRule.GetCellValueText(4, 1)
        End If
        ' NotifyAvailable comes from FormLoad. Without it both text boxes are emptied; with it,
        ' ColorTextBox gets one of two fixed texts depending on GetNotify, and FontSizeTextBox is
        ' cleared only when GetNotify is unchecked.
        If ReportBuilder.NotifyAvailable = 1 Then
            If GetNotify.CheckState = CheckState.Unchecked Then
                ReportBuilder.Updating = 1
                ColorTextBox.Text = StringTable.GetString(1771114826) : FontSizeTextBox.Text = String.Empty
            Else
                ReportBuilder.Updating = 1
                ColorTextBox.Text = StringTable.GetString(1771115178)
            End If
        Else
            ReportBuilder.Updating = 1
            ColorTextBox.Text = String.Empty : FontSizeTextBox.Text = String.Empty
        End If
        ' The cell map is fixed: rows 6–7 notify, 9 summary, 12–17 the Get* fields, 24–27 header,
        ' sheet, column and row, 29–30 height and width, 32–33 label and note, and 35 the
        ' timestamp.
        ReportBuilder.Updating = 1
        GetPrimaryRule.SetFormattedCell(6, 1, ColorTextBox.Text)
        GetPrimaryRule.SetFormattedCell(7, 1, FontSizeTextBox.Text)
        GetPrimaryRule.SetFormattedCell(12, 1, GetTime.Text)
        GetPrimaryRule.SetFormattedCell(13, 1, GetDate.Text)
        GetPrimaryRule.SetFormattedCell(14, 1, GetSize.Text)
        GetPrimaryRule.SetFormattedCell(15, 1, GetComment.Text)
        GetPrimaryRule.SetFormattedCell(16, 1, GetTitle.Text)
        GetPrimaryRule.SetFormattedCell(17, 1, GetName.Text)
        GetPrimaryRule.SetFormattedCell(9, 1, SummaryTextBox.Text)
        GetPrimaryRule.SetFormattedCell(24, 1, HeaderTextBox.Text)
        ' Row 25 is always bold at size 16, whatever GetPort holds.
        GetPrimaryRule.SelectRange(25, 1, 25, 1) : GetPrimaryRule.SetFontBold(True) : GetPrimaryRule.SetFontSize(16)
        GetPrimaryRule.SetFormattedCell(25, 1, SheetNameTextBox.Text)
        GetPrimaryRule.SetFormattedCell(26, 1, ColumnTextBox.Text)
        GetPrimaryRule.SetFormattedCell(27, 1, RowTextBox.Text)
        GetPrimaryRule.SetFormattedCell(29, 1, HeightTextBox.Text)
        GetPrimaryRule.SetFormattedCell(30, 1, WidthTextBox.Text)
        GetPrimaryRule.SetFormattedCell(32, 1, LabelTextBox.Text)
        GetPrimaryRule.SetFormattedCell(33, 1, NoteTextBox.Text)
        ' StartTime is recorded just before row 35 is written, so the cell and the field hold the
        ' same moment.
        ReportBuilder.StartTime = Now
        GetPrimaryRule.SetFormattedCell(35, 1, ReportBuilder.StartTime.ToString(StringTable.GetString(1771115239)))
        GetPrimaryRule.ActivateCell(1, 1)
        ' The handler is set back to L1 right after the release, so an error raised in
        ' OptionChanged01 does not release the lock a second time.
        GetPrimaryRule.ReleaseLock()
        On Error GoTo L1
        OptionChanged01(Nothing, New EventArgs)
        ' Exit Sub keeps a successful run from falling into the handlers below.
        Exit Sub
' L2 releases the lock and then falls through to L1, so errors raised while the sheet is locked
' also set ErrorFlag.
L2:     GetPrimaryRule.ReleaseLock()
L1:     ConfigFileLoader.ErrorFlag = 1
    End Sub

End Class
