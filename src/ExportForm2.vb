' Fills a Windows Forms export dialog from shared ReportBuilder state and prepares a spreadsheet
' template for printing. RefreshFormState, an event handler, first resets many ReportBuilder
' fields to defaults. It then calls ConfigFileLoader.LoadSettings so loaded values replace those
' defaults, opens a template workbook if one exists, and copies the resulting state into the
' form's controls before writing a log header. Errors raised after each routine's error handler is
' set are not passed to callers; they set ConfigFileLoader.ErrorFlag to 1 instead.
' RemoveDuplicateRows deletes worksheet rows whose text in a one-column range repeats an earlier
' row, and OnRemoveDuplicatesClick sends the active worksheet to a print dialog.
Imports SpreadsheetGear

Partial Public NotInheritable Class ExportForm2
    Inherits System.Windows.Forms.Form

    'Required by Windows Form Designer

    Friend WithEvents TitleTextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Declaring these controls WithEvents lets handlers elsewhere in the partial class bind to
    ''' their events with Handles clauses.
    ''' </summary>
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents PathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResultLabel As System.Windows.Forms.Label
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents ReplaceCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FlagCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ThirdMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A SpreadsheetGear FormulaBar for editing cell formulas, held beside the standard WinForms
    ''' controls.
    ''' </summary>
    Friend WithEvents FormulaEditor As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents ToggleMenuItem As System.Windows.Forms.ToolStripMenuItem

    'Dispose Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The IsDisposed guard runs the body once, so a second Dispose call does not dispose
        ' Components or the base form again.
        If Not IsDisposed Then
            If disposing AndAlso Not Components Is Nothing Then
                Components.Dispose()
            End If
            IsDisposed = True
            MyBase.Dispose(disposing)
        End If
    End Sub

    ''' <summary>
    ''' The order matters: fields are reset, then settings are loaded over them, then the controls
    ''' are filled from the result. Moving LoadSettings earlier would let the resets wipe out loaded
    ''' values.
    ''' </summary>
    Private Sub RefreshFormState(ByVal sender As Object, ByVal e As EventArgs)
        ' This call runs before On Error is set, so an error here reaches the caller instead of
        ' setting ErrorFlag.
        Presenter.RecordControlLayout(Me)
        ' From here on, any failing statement sets ErrorFlag and execution resumes at the next
        ' statement, so one bad value does not stop the rest of the form from filling.
        On Error GoTo ex
        MdiParent.Text = StringTable.drh(1771086881) & ReportBuilder.ReportName
        GetInstance().Text = String.Empty

        ' ReDim without Preserve discards the old contents; the array gets ItemCount + 1 elements,
        ' indexed 0 to ItemCount.
        ReDim ReportBuilder.cbs(ReportBuilder.ItemCount)

        ReportBuilder.bxo = 0
        ReportBuilder.bzc = 0
        ReportBuilder.Factor2 = 0.0
        ReportBuilder.Counter96 = 0

        ReportBuilder.Entry46 = String.Empty
        ReportBuilder.Marker41 = 0
        ReportBuilder.car = 0

        ReportBuilder.Entry42 = String.Empty
        ReportBuilder.Entry47 = String.Empty
        ReportBuilder.Entry48 = String.Empty
        ReportBuilder.Entry40 = String.Empty
        ReportBuilder.Entry41 = String.Empty

        ReportBuilder.Entry43 = String.Empty
        ReportBuilder.Entry44 = String.Empty
        ReportBuilder.Entry45 = String.Empty
        ReportBuilder.Entry46 = String.Empty

        ReportBuilder.Entry54 = String.Empty
        ReportBuilder.LongValue1 = 0
        ReportBuilder.bzd = String.Empty
        ReportBuilder.bzk = String.Empty

        ReportBuilder.Entry62 = StringTable.drh(1771172869)
        ReportBuilder.Entry77 = StringTable.drh(1771086871)

        ReportBuilder.Counter96 = 0
        ReportBuilder.Factor2 = 0.0
        ReportBuilder.cbt = 1
        ReportBuilder.Marker43 = 0

        ReportBuilder.byv = String.Empty
        ReportBuilder.Counter96 = 0
        ReportBuilder.Factor2 = 0.0

        ReportBuilder.bxz = String.Empty

        ConfigFileLoader.LoadSettings()
        ' If no nonzero LongValue1 was loaded, Entry77 goes back to its default whatever the settings held.
        If ReportBuilder.LongValue1 = 0 Then ReportBuilder.Entry77 = StringTable.drh(1771086871)

        If ReportBuilder.Marker43 = 1 Then
            ThirdMenuItem.CheckState = CheckState.Checked
        Else
            ThirdMenuItem.CheckState = CheckState.Unchecked
        End If
        ' The second path is tried only when the first does not exist. If neither exists, no
        ' workbook is opened and Counter97 stays 0.
        Dim sheetPath As String = ReportBuilder.BasePath + StringTable.drh(1771086958)
        If Not ReportBuilder.FileOrDirectoryExists(sheetPath) Then
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath + StringTable.drh(1771086925)) Then sheetPath = ReportBuilder.BasePath + StringTable.drh(1771086925)
        End If

        If ReportBuilder.FileOrDirectoryExists(sheetPath) Then
            ' Counter97 stays 0 unless a column from 1 to 20 on row 5 contains either marker text.
            ReDim ReportBuilder.byo(250, 20)
            ReportBuilder.Counter97 = 0
            Spreadsheet.OpenWorkbook(sheetPath, ReportBuilder.Counter109)
            ' The active sheet is switched to index 1 when the current sheet's upper-cased name
            ' matches the marker, so the scan below reads that sheet instead.
            If UCase(Spreadsheet.ActiveSheet.Name) = StringTable.drh(1771087273) Then Spreadsheet.ActiveSheetIndex = 1
            Dim i As Integer
            For i = 1 To 20
                ' Both tests compare upper-cased cell text, so a marker in any letter case within
                ' the cell counts. Only row 5, columns 1 to 20, is examined, and the scan stops at
                ' the first hit.
                If InStr(UCase(Spreadsheet.GetCellValueText(5, i)), StringTable.drh(1771087269)) > 0 Or InStr(UCase(Spreadsheet.GetCellValueText(5, i)), StringTable.drh(1771087241)) > 0 Then
                    ReportBuilder.Counter97 = 1
                    Exit For
                End If
            Next
            ' Page setup: landscape, fit to one page wide and tall, the sheet name as centre
            ' footer, and gridlines printed.
            Spreadsheet.LandscapeOrientation = True
            Spreadsheet.SetFitToPages(400, True, 1, 1)
            Spreadsheet.CenterFooter = Spreadsheet.ActiveWorksheet.Name
            Spreadsheet.SetPrintReady(True)
            Spreadsheet.PrintGridlines = True
            ' Called after all page-setup calls, so those changes are made before the workbook's
            ' modified state is set to False.
            Spreadsheet.WorkbookModified(False)
        End If

        DescriptionTextBox.Text = String.Empty
        TextBox2.Text = String.Empty
        ' The button caption wraps the trimmed input line at CurrentIndex + 1; for CurrentIndex 0
        ' it shows InputLines(1).
        GetButton6.Text = StringTable.drh(1771087261) & Trim(ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1)) & StringTable.drh(1771087355)

        ' The two mode check boxes are always set opposite to each other, and the result label and
        ' GetCheckBox4 caption follow the same choice.
        If ReportBuilder.bxy = StringTable.drh(1771160639) Then
            CheckBox5.Checked = True
            SecondModeCheckBox.Checked = False
            ResultLabel.Text = StringTable.drh(1771087307)
            GetCheckBox4.Text = StringTable.drh(1771087298)
        Else
            CheckBox5.Checked = False
            SecondModeCheckBox.Checked = True
            ResultLabel.Text = StringTable.drh(1771100674)
            GetCheckBox4.Text = StringTable.drh(1771087547)
        End If

        If ReportBuilder.Entry74 <> StringTable.drh(1771172869) Then
            GetLabel14.Text = StringTable.drh(1771087379)
            GetTextBox14.Text = ReportBuilder.BasePath
        End If

        ReplaceCheckBox.Visible = False
        ' The replace option is shown only when Counter92 or bye is set and LongValue1 is nonzero. If Entry77
        ' matches neither value, the designer's check state is kept.
        If ReportBuilder.Counter92 Or ReportBuilder.bye Then
            If ReportBuilder.LongValue1 <> 0 Then
                ReplaceCheckBox.Visible = True
                If ReportBuilder.Entry77 = StringTable.drh(1771087484) Then
                    ReplaceCheckBox.Checked = True
                ElseIf ReportBuilder.Entry77 = StringTable.drh(1771086871) Then
                    ReplaceCheckBox.Checked = False
                End If
            End If
        End If

        If ReportBuilder.Marker41 = 1 Then
            FlagCheckBox.Checked = True
        Else
            FlagCheckBox.Checked = False
        End If

        ' Each branch checks exactly one of the three boxes. An unmatched bxz value behaves like
        ' the second case, and CheckBox4 turns red only when the first bxz case and the bxy match
        ' coincide.
        Select Case ReportBuilder.bxz
            Case StringTable.drh(1771160684)
                CheckBox4.Checked = True
                CheckBox3.Checked = False
                CheckBox2.Checked = False
                If ReportBuilder.bxy = StringTable.drh(1771160639) Then CheckBox4.ForeColor = System.Drawing.Color.Red
            Case StringTable.drh(1771160698)
                CheckBox4.Checked = False
                CheckBox3.Checked = True
                CheckBox2.Checked = False
            Case StringTable.drh(1771160648)
                CheckBox4.Checked = False
                CheckBox3.Checked = False
                CheckBox2.Checked = True
            Case Else
                CheckBox4.Checked = False
                CheckBox3.Checked = True
                CheckBox2.Checked = False
        End Select

        If ReportBuilder.byb = StringTable.drh(1771160648) Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

        ' Len as a condition is True for any non-empty string; an empty bxp leaves the box's
        ' existing text in place.
        If Len(ReportBuilder.bxp) Then GetTextBox11.Text = ReportBuilder.bxp
        ' Counter92 is shown only when positive, so zero or a negative value leaves the box
        ' unchanged.
        If ReportBuilder.Counter92 > 0 Then GetTextBox15.Text = Convert.ToString(ReportBuilder.Counter92)
        If ReportBuilder.Entry46 <> String.Empty Then GetTextBox10.Text = ReportBuilder.Entry46

        ' Items.Add appends to any entries already in the list.
        GetComboBox4.Items.Add(StringTable.drh(1771160052))
        GetComboBox4.Items.Add(StringTable.drh(1771160002))
        GetComboBox4.Items.Add(StringTable.drh(1771160166))
        GetComboBox4.Items.Add(StringTable.drh(1771160016))
        GetComboBox4.Items.Add(StringTable.drh(1771160202))
        GetComboBox4.Items.Add(StringTable.drh(1771087478))

        GetComboBox3.Items.Add(StringTable.drh(1771087799))
        GetComboBox3.Items.Add(StringTable.drh(1771087765))
        GetComboBox3.Items.Add(StringTable.drh(1771087817))
        GetComboBox3.Items.Add(StringTable.drh(1771087831))


        ' Only these four byw/Entry62 pairs choose a GetComboBox3 entry; any other pair leaves its
        ' text unchanged.
        If ReportBuilder.byw = StringTable.drh(1771172895) Then
            If ReportBuilder.Entry62 = StringTable.drh(1771172895) Then
                GetComboBox3.Text = StringTable.drh(1771087831)
            ElseIf ReportBuilder.Entry62 = StringTable.drh(1771172869) Then
                GetComboBox3.Text = StringTable.drh(1771087765)
            End If
        ElseIf ReportBuilder.byw = StringTable.drh(1771172869) Then
            If ReportBuilder.Entry62 = StringTable.drh(1771172895) Then
                GetComboBox3.Text = StringTable.drh(1771087817)
            ElseIf ReportBuilder.Entry62 = StringTable.drh(1771172869) Then
                GetComboBox3.Text = StringTable.drh(1771087799)
            End If
        End If

        ' The entry depends on Marker41, and for Marker41 1 also on car. Values outside the listed cases
        ' leave GetComboBox4's text unchanged.
        If UCase(ReportBuilder.Entry54) = StringTable.drh(1771160648) Then
            If ReportBuilder.Marker41 = 0 Then
                GetComboBox4.Text = StringTable.drh(1771160052)
            ElseIf ReportBuilder.Marker41 = 1 Then
                Select Case ReportBuilder.car
                    Case 0
                        GetComboBox4.Text = StringTable.drh(1771160016)
                    Case 1
                        GetComboBox4.Text = StringTable.drh(1771160202)
                    Case 2
                        GetComboBox4.Text = StringTable.drh(1771160166)
                End Select
            ElseIf ReportBuilder.Marker41 = 2 Then
                GetComboBox4.Text = StringTable.drh(1771160528)
            End If
        ElseIf UCase(ReportBuilder.Entry54) = StringTable.drh(1771160698) Then
            GetComboBox4.Text = StringTable.drh(1771160002)
        End If

        ' When Entry74 does not match, the toggle is disabled and forced unchecked regardless of
        ' Switch1.
        If ReportBuilder.Entry74 = StringTable.drh(1771172869) Then
            GetCheckBox3.Checked = True
            ToggleMenuItem.Enabled = True
            ToggleMenuItem.Checked = ReportBuilder.Switch1
        Else
            GetCheckBox3.Checked = False
            ToggleMenuItem.Enabled = False
            ToggleMenuItem.Checked = False
        End If

        ' These fields are cleared when empty, while TextBox8, TextBox4 and TextBox3 below keep
        ' their previous text when their source is empty.
        If Len(ReportBuilder.Entry42) > 0 Then
            DescriptionTextBox.Text = ReportBuilder.Entry42
        Else
            DescriptionTextBox.Text = String.Empty
        End If

        If Len(ReportBuilder.bxe) Then TextBox8.Text = ReportBuilder.bxe
        If Len(ReportBuilder.Entry44) > 0 Then
            TextBox6.Text = ReportBuilder.Entry44
        Else
            TextBox6.Text = String.Empty
        End If
        If Len(ReportBuilder.Entry45) > 0 Then
            TextBox5.Text = ReportBuilder.Entry45
        Else
            TextBox5.Text = String.Empty
        End If
        If Len(ReportBuilder.Entry40) Then TextBox4.Text = ReportBuilder.Entry40
        If Len(ReportBuilder.Entry41) Then TextBox3.Text = ReportBuilder.Entry41

        If Len(ReportBuilder.Entry43) > 0 Then
            TextBox2.Text = ReportBuilder.Entry43
        Else
            TextBox2.Text = String.Empty
        End If

        If Len(ReportBuilder.Entry47) > 0 Then
            GetTextBox16.Text = ReportBuilder.Entry47
        Else
            GetTextBox16.Text = String.Empty
        End If
        If Len(ReportBuilder.Entry48) > 0 Then
            TitleTextBox.Text = ReportBuilder.Entry48
        Else
            TitleTextBox.Text = String.Empty
        End If
        If ReportBuilder.LongValue1 <> 0 Then
            Dim formattedCount As String
            ' The loaded count is formatted with a pattern taken from StringTable before display.
            formattedCount = Format(ReportBuilder.LongValue1, StringTable.drh(1771165852))
            GetTextBox17.Text = formattedCount
        Else
            GetTextBox17.Text = String.Empty
        End If

        ' bxo is treated as a Boolean: any nonzero value checks the box. It was reset to 0 above,
        ' so only LoadSettings can make it nonzero.
        If ReportBuilder.bxo Then
            GetCheckBox4.Checked = True
        Else
            GetCheckBox4.Checked = False
        End If
        If ReportBuilder.cbt = 1 Then
            FirstMenuItem.CheckState = CheckState.Checked
        Else
            FirstMenuItem.CheckState = CheckState.Unchecked
        End If
        ' Counter96 and Factor2 are shown only when the template scan found no marker column, and only when
        ' their value is above zero.
        If ReportBuilder.Counter97 = 0 Then
            If Val(ReportBuilder.Counter96) > 0 Then TextBox1.Text = Convert.ToString(ReportBuilder.Counter96)
            If Val(ReportBuilder.Factor2) > 0 Then GetTextBox13.Text = Convert.ToString(ReportBuilder.Factor2)
        End If

        GetTextBox1.Text = ReportBuilder.byv
        ' Text longer than 70 characters switches the box to a 6 point font so it fits. Shorter
        ' text keeps the current font.
        If Len(GetTextBox1.Text) > 70 Then GetTextBox1.Font = New System.Drawing.Font(StringTable.drh(1771171762), 6, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        GetTextBox9.Text = ReportBuilder.bzd
        If Len(GetTextBox9.Text) > 70 Then GetTextBox9.Font = New System.Drawing.Font(StringTable.drh(1771171762), 6, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        ' The saved path is used only when it is non-empty and Entry74 matches; otherwise BasePath is
        ' shown. This replaces any text set earlier in this routine.
        If Len(ReportBuilder.Entry73) And (ReportBuilder.Entry74 = StringTable.drh(1771172869)) Then
            GetTextBox14.Text = ReportBuilder.Entry73
        Else
            GetTextBox14.Text = ReportBuilder.BasePath
        End If
        ' Unlike the other path boxes, this one also gets an explicit 9 point font when short. For
        ' a 71-character path, the box gets the 6 point font, word wrap and a height of 25.
        If Len(GetTextBox14.Text) > 70 Then
            GetTextBox14.Font = New System.Drawing.Font(StringTable.drh(1771171762), 6, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            GetTextBox14.WordWrap = True
            GetTextBox14.Height = 25
        Else
            GetTextBox14.Font = New System.Drawing.Font(StringTable.drh(1771171762), 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            GetTextBox14.WordWrap = True
        End If
        GetTextBox12.Text = ReportBuilder.bzk
        If Len(GetTextBox12.Text) > 70 Then
            GetTextBox12.Font = New System.Drawing.Font(StringTable.drh(1771171762), 6, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            GetTextBox12.WordWrap = True
            GetTextBox12.Height = 25
        End If

        ReportBuilder.bzn = 0
        ' On a match, the extra inputs and their labels are hidden. Otherwise only GetTextBox7 and
        ' ExtraTextBox are made visible, and the other controls keep their designer visibility.
        If ReportBuilder.bxy = StringTable.drh(1771160630) Then
            GetTextBox7.Visible = False
            ExtraTextBox.Visible = False
            GetTextBox5.Visible = False
            GetTextBox4.Visible = False
            GetTextBox3.Visible = False
            GetTextBox2.Visible = False
            GetLabel6.Visible = False
            GetLabel5.Visible = False
            GetLabel4.Visible = False
            ExtraLabel.Visible = False
            GetLabel2.Visible = False
            GetButton4.Visible = False
            GetCheckBox2.Visible = False
            GetCheckBox1.Visible = False
        Else
            GetTextBox7.Visible = True
            ExtraTextBox.Visible = True
        End If
        ' Exactly one of the two boxes is checked: byz = 1 selects GetCheckBox2, and any other
        ' value selects GetCheckBox1.
        If ReportBuilder.byz = 1 Then
            GetCheckBox2.Checked = True
            GetCheckBox1.Checked = False
        Else
            GetCheckBox1.Checked = True
            GetCheckBox2.Checked = False
        End If
        GetMenuItem4.Visible = False
        ' TextList10 entries 1 to 6 map to the boxes in this fixed, non-sequential order (3 to
        ' ExtraTextBox, 5 to GetTextBox2, 6 to GetTextBox3). Each value is trimmed, and an empty
        ' entry leaves the box untouched.
        If Len(ReportBuilder.TextList10(1)) Then GetTextBox7.Text = Trim(ReportBuilder.TextList10(1))
        If Len(ReportBuilder.TextList10(2)) Then GetTextBox5.Text = Trim(ReportBuilder.TextList10(2))
        If Len(ReportBuilder.TextList10(3)) Then ExtraTextBox.Text = Trim(ReportBuilder.TextList10(3))
        If Len(ReportBuilder.TextList10(4)) Then GetTextBox4.Text = Trim(ReportBuilder.TextList10(4))
        If Len(ReportBuilder.TextList10(5)) Then GetTextBox2.Text = Trim(ReportBuilder.TextList10(5))
        If Len(ReportBuilder.TextList10(6)) Then GetTextBox3.Text = Trim(ReportBuilder.TextList10(6))
        Dim itemIndex As Int16
        ' Reads InputLines(1) through InputLines(100), so the array must reach index 100. A
        ' shorter array raises an error, which the handler absorbs, and later iterations continue.
        For itemIndex = 1 To 100
            GetComboBox1.Items.Add(ReportBuilder.InputLines(itemIndex))
        Next
        ' Shows the same entry the GetButton6 caption uses, but untrimmed.
        GetComboBox1.Text = ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1)

        ' Writes to a file number that must already be open; the header lists the report, the
        ' machine, the time, the reference file, the current directory, BasePath and
        ' ConfigValues(9).
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771087627) & ReportBuilder.ReportName & StringTable.drh(1771172467) & ReportBuilder.MachineName & StringTable.drh(1771145401) & Now())
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771164772) & ConfigFileLoader.ReferenceFile)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771164750) & CurDir())
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771165059) & ReportBuilder.BasePath)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771114282) & ReportBuilder.ConfigValues(9))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771166221))

        ' Keeps normal flow from falling into the handler.
        Exit Sub
ex:
        ' ErrorFlag is only ever set to 1 here, never reset, so it stays 1 after any failure in
        ' this run.
        ConfigFileLoader.ErrorFlag = 1
        Resume Next
    End Sub

    ''' <summary>
    ''' Comparison is case-insensitive and the first occurrence is kept. For the values "A", "a",
    ''' "B", the row holding "a" is deleted and the first two rows are then selected.
    ''' </summary>
    Public Sub RemoveDuplicateRows(ByVal range As IRange)
        'this routine deletes duplicate entries in a column.
        'just provide the range of the column desired ,may
        'include  the column heading
        Dim i As Integer
        Dim remainingRows As Integer
        Dim activeBook As IWorkbook
        Dim seenValues As List(Of String)
        Dim cellText As String
        On Error GoTo paster
        activeBook = Spreadsheet.ActiveWorkbook
        ' Because On Error is already active, this Throw is caught by the paster handler, so a
        ' multi-column range only sets ErrorFlag and deletes nothing.
        If range.ColumnCount > 1 Then
            Throw New NotImplementedException(StringTable.drh(1771085986))
        End If
        seenValues = New List(Of String)
        remainingRows = range.RowCount
        For i = 0 To remainingRows - 1
            ' The For bound was fixed when the loop started, so this check stops the loop once
            ' deletions have shrunk remainingRows below the original row count.
            If i > remainingRows - 1 Then Exit For
            ' Lets pending window messages run between rows, keeping the UI responsive on long
            ' columns.
            Application.DoEvents()

            cellText = range(i, 0).Text.ToLower
            If Not seenValues.Contains(cellText) Then
                seenValues.Add(cellText)
            Else
                ' EntireRow.Delete removes the whole worksheet row, including data in other
                ' columns. Rows below shift up, so i is stepped back to re-read the same index on
                ' the next pass.
                range(i, 0).EntireRow.Delete()
                remainingRows -= 1
                i -= 1
            End If
        Next
        ' Selects what is left of the column, from the first row to remainingRows - 1.
        range(0, 0, remainingRows - 1, 0).Select()
        Exit Sub
paster:
        ' There is no Resume, so the routine ends here, and any rows already deleted stay deleted.
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    ''' <summary>
    ''' Opens the print dialog for the active worksheet, passing its name; any exception only sets
    ''' ErrorFlag.
    ''' </summary>
    Public Sub OnRemoveDuplicatesClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ShowPrintDialogAndPrint(Spreadsheet, Spreadsheet.ActiveWorksheet.Name)
        Catch ex As Exception
            ConfigFileLoader.ErrorFlag = 1
        End Try
    End Sub
End Class
