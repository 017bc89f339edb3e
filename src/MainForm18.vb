' Edits three groups of integer settings stored in ReportBuilder.KeywordFlags on a spreadsheet
' control. Each group has its own sheet, with labels in column 1 and values in column 2 from row 2
' down. Loading checks which files exist to decide which sheets to build, fills the value cells
' from the array, and deletes the sheets that are not needed. The close handler and the
' preferences handler read the same cells back into the array, identify each sheet by its top-left
' cell text, and call ReportBuilder.WriteReport3. A single shared instance is handed out by
' getDefInstance, and closing clears it so the next request builds a new form.
Imports SpreadsheetGear

Partial Public NotInheritable Class MainForm18
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared form returned by getDefInstance. It is rebuilt whenever it is Nothing or disposed,
    ''' and set to Nothing when the close handler finishes.
    ''' </summary>
    Private Shared DefInstance As MainForm18
    ''' <summary>
    ''' True only while getDefInstance runs New, so the constructor knows to store itself as the
    ''' default instance.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Captures the control layout during load; the Resize handler passes the form to it again.
    ''' </summary>
    Private layoutRecorder As New ControlLayoutRecorder
    Dim disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Besides the default-instance bookkeeping, the constructor calls the load routine directly,
    ''' so the sheets are built as soon as the form object exists rather than on a Load event.
    ''' Design mode skips that call.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = AppHost.GetInstance()
        ' The form becomes the default instance only when no live one exists and either
        ' getDefInstance is building it or its type declares the assembly's entry point.
        If DefInstance Is Nothing OrElse DefInstance.IsDisposed Then
            If m_InitializingDefInstance Then
                DefInstance = Me
            Else
                ' EntryPoint is Nothing for an assembly without one, so reading DeclaringType
                ' throws; the empty Catch leaves DefInstance unchanged in that case.
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        DefInstance = Me
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
        ' Runs after the DefInstance assignment. So when getDefInstance is the caller, its call
        ' inside the load routine returns this form instead of constructing another.
        If Not Me.DesignMode Then
            tbfsectmain_Load(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Raises the flag around New so the constructor stores the new form as DefInstance before its
    ''' load routine runs.
    ''' </summary>
    Public Shared Function getDefInstance() As MainForm18
        If DefInstance Is Nothing OrElse DefInstance.IsDisposed Then
            m_InitializingDefInstance = True
            DefInstance = New MainForm18
            m_InitializingDefInstance = False
        End If
        getDefInstance = DefInstance
    End Function
    ''' <summary>
    ''' Passing Nothing, as the close handler does, makes the next getDefInstance build a new form.
    ''' </summary>
    Public Shared Sub setDefInstance(ByVal value As MainForm18)
        DefInstance = value
    End Sub

    ''' <summary>
    ''' Handler of cmdOwnH. Copies the edited cells back into KeywordFlags, fills gaps in group 0
    ''' from group 1, writes the report and closes. Cell (1,1) text containing table string
    ''' 1771144363 maps to group 0 when its uppercase form also contains string 1771144357, and to
    ''' group 1 otherwise. Text containing string 1771146065 maps to group 2. Column-2 rows 2 to 13,
    ''' 2 to 12 and 2 to 16 feed indices 1 to 12, 1 to 11 and 1 to 15.
    ''' </summary>
    Public Sub Handles_Close(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles cmdOwnH.Click
        Dim iRow As Int32
        Dim vshtcount As Int32
        ' Any failure, such as a column-2 cell that CInt cannot convert, jumps to ErrorHandler. A
        ' failure before WriteReport3 leaves the report unwritten and the form open, and the array
        ' keeps whatever was copied up to that point.
        On Error GoTo ErrorHandler

        ' Makes each sheet active in turn, so GetCellValueText and the indexer read from that
        ' sheet.
        For vshtcount = 1 To WSGearShtW.PageNumber
            WSGearShtW.ActiveSheetIndex = vshtcount
            If InStr(1, WSGearShtW.GetCellValueText(1, 1), StringTable.GetString(1771144363)) > 0 Then
                If InStr(1, WSGearShtW.GetCellValueText(1, 1), StringTable.GetString(1771144363)) > 0 And InStr(1, UCase(WSGearShtW.GetCellValueText(1, 1)), StringTable.GetString(1771144357)) > 0 Then
                    ' Example: the value in row 5, column 2 goes to KeywordFlags(0, 4), the
                    ' reverse of the load step that wrote KeywordFlags(0, 4) into row 5.
                    For iRow = 1 To 12
                        ReportBuilder.KeywordFlags(0, iRow) = CInt(WSGearShtW(iRow + 1, 2))
                    Next iRow
                Else
                    For iRow = 1 To 11
                        ReportBuilder.KeywordFlags(1, iRow) = CInt(WSGearShtW(iRow + 1, 2))
                    Next iRow
                End If
            End If
            If InStr(1, WSGearShtW.GetCellValueText(1, 1), StringTable.GetString(1771146065)) > 0 Then
                For iRow = 1 To 15
                    ReportBuilder.KeywordFlags(2, iRow) = CInt(WSGearShtW(iRow + 1, 2))
                Next iRow
            End If
        Next
        ' Each group-0 entry still at 0 takes a positive value from a fixed group-1 slot. Indices
        ' 1 to 7 map to 1, 3, 4, 5, 6, 7, 8; indices 8, 9 and 12 map to 11; 10 maps to 9; 11 maps
        ' to 10. Example: with KeywordFlags(0, 2) = 0 and KeywordFlags(1, 3) = 4, entry (0, 2)
        ' becomes 4. A zero or negative source leaves it at 0, and a non-zero group-0 value is
        ' kept.
        For iRow = 1 To 12
            If ReportBuilder.KeywordFlags(0, iRow) = 0 Then
                Select Case iRow

                    Case 1
                        If ReportBuilder.KeywordFlags(1, 1) > 0 Then
                            ReportBuilder.KeywordFlags(0, iRow) = ReportBuilder.KeywordFlags(1, 1)
                        End If
                    Case 2
                        If ReportBuilder.KeywordFlags(1, 3) > 0 Then
                            ReportBuilder.KeywordFlags(0, iRow) = ReportBuilder.KeywordFlags(1, 3)
                        End If
                    Case 3
                        If ReportBuilder.KeywordFlags(1, 4) > 0 Then
                            ReportBuilder.KeywordFlags(0, iRow) = ReportBuilder.KeywordFlags(1, 4)
                        End If
                    Case 4
                        If ReportBuilder.KeywordFlags(1, 5) > 0 Then
                            ReportBuilder.KeywordFlags(0, iRow) = ReportBuilder.KeywordFlags(1, 5)
                        End If
                    Case 5
                        If ReportBuilder.KeywordFlags(1, 6) > 0 Then
                            ReportBuilder.KeywordFlags(0, iRow) = ReportBuilder.KeywordFlags(1, 6)
                        End If
                    Case 6
                        If ReportBuilder.KeywordFlags(1, 7) > 0 Then
                            ReportBuilder.KeywordFlags(0, iRow) = ReportBuilder.KeywordFlags(1, 7)
                        End If
                    Case 7
                        If ReportBuilder.KeywordFlags(1, 8) > 0 Then
                            ReportBuilder.KeywordFlags(0, iRow) = ReportBuilder.KeywordFlags(1, 8)
                        End If
                    Case 8
                        If ReportBuilder.KeywordFlags(1, 11) > 0 Then
                            ReportBuilder.KeywordFlags(0, iRow) = ReportBuilder.KeywordFlags(1, 11)
                        End If
                    Case 9
                        If ReportBuilder.KeywordFlags(1, 11) > 0 Then
                            ReportBuilder.KeywordFlags(0, iRow) = ReportBuilder.KeywordFlags(1, 11)
                        End If
                    Case 10
                        If ReportBuilder.KeywordFlags(1, 9) > 0 Then
                            ReportBuilder.KeywordFlags(0, iRow) = ReportBuilder.KeywordFlags(1, 9)
                        End If
                    Case 11
                        If ReportBuilder.KeywordFlags(1, 10) > 0 Then
                            ReportBuilder.KeywordFlags(0, iRow) = ReportBuilder.KeywordFlags(1, 10)
                        End If
                    Case 12
                        If ReportBuilder.KeywordFlags(1, 11) > 0 Then
                            ReportBuilder.KeywordFlags(0, iRow) = ReportBuilder.KeywordFlags(1, 11)
                        End If
                End Select
            End If
        Next

        ' Runs after both the cell copy and the gap filling, so the report sees the merged values.
        Call ReportBuilder.WriteReport3()
        Me.Close()
        ' Cleared after Close so a later getDefInstance builds a new form.
        Call MainForm18.setDefInstance(Nothing)
        ' A value of 99 is reset to 0 and the Calculator form stays hidden; any other value shows
        ' the Calculator maximized.
        If ReportBuilder.iExitThisPrgmV = 99 Then
            ReportBuilder.iExitThisPrgmV = 0
        Else
            Call Calculator.getDefInstance().Show()
            Calculator.getDefInstance().WindowState = FormWindowState.Maximized
        End If
        Exit Sub

ErrorHandler:
        ' Sets ErrorFlag to 1 for other code to read, then shows the error description with an
        ' empty caption.
        ConfigFileLoader.ErrorFlag = 1
        MessageBox.Show(Err.Description, String.Empty, MessageBoxButtons.OK)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Handler of cmdOwnV, which the load routine hides at the end; the Save As menu routes here
    ''' too.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOwnV.Click
        Call AppHost.GetInstance().ShowMainWindow()

    End Sub

    ''' <summary>
    ''' The copy, cut and paste menus each pass straight through to the matching selection command
    ''' of the spreadsheet control.
    ''' </summary>
    Private Sub mnuCop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyEM.Click
        Call WSGearShtW.CopySelection()
    End Sub

    Private Sub mnuCutCop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCutEM.Click
        Call WSGearShtW.CutSelection()

    End Sub

    ''' <summary>
    ''' Calls the cmdOwnV handler with a fresh EventArgs, so it has the same effect of asking
    ''' AppHost to show its main window.
    ''' </summary>
    Private Sub mnuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click
        Call cmdClose_Click(Nothing, New EventArgs())
    End Sub

    Public Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Shows cmdOwnH only while the active sheet's name equals table string 1771144363, the name
    ''' the load routine gives sheet 1. This variant also sets ErrorFlag to 1 on every call.
    ''' </summary>
    Private Sub ShowSegmentsButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ConfigFileLoader.ErrorFlag = 1
        If WSGearShtW.GetSheetName(WSGearShtW.ActiveSheetIndex) = StringTable.GetString(1771144363) Then
            cmdOwnH.Visible = True
        Else
            cmdOwnH.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same visibility rule as ShowSegmentsButton, without touching ErrorFlag.
    ''' </summary>
    Private Sub UpdateSegmentsButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If WSGearShtW.GetSheetName(WSGearShtW.ActiveSheetIndex) = StringTable.GetString(1771144363) Then
            cmdOwnH.Visible = True
        Else
            cmdOwnH.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Called from the constructor with Nothing arguments rather than through a Handles clause. Any
    ''' error jumps to a handler that only sets ErrorFlag to 1, so a failure partway through leaves
    ''' the workbook partly built with no message.
    ''' </summary>
    Public Sub tbfsectmain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim iRow As Integer
        Dim ShtCount As Integer
        Dim used_rng As Long
        Dim sUsedRngStart As String
        Dim sUsedRng As String

        ' MdiParent must be set before the lines below write MdiParent.Text.
        Me.MdiParent = AppHost.GetInstance()
        On Error GoTo ErrorHandler
        layoutRecorder.RecordControlLayout(Me)
        Me.MdiParent.Text = StringTable.GetString(1771057275)
        MainForm18.getDefInstance().Text = String.Empty
        ' Both flags are reset on every load and stay 0 unless a probe below finds a file; later
        ' code treats any non-zero value as set.
        ReportBuilder.IsExtended = 0
        ReportBuilder.HasGroups = 0
        ' Each probe uses five paths: one suffix under BasePath, and two suffixes each under
        ' DefaultFolder and ReferenceFile. Dir$ returns a non-empty name only when a path matches
        ' an existing file, so one hit among the five is enough.
        Dim sHorzDecLifoPro As String = ReportBuilder.BasePath & StringTable.GetString(1771145241)
        Dim sHorzDecADD1 As String = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771145237)
        Dim sHorzDecORG1 As String = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771145316)
        Dim sHorzDecADD2 As String = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771145237)
        Dim sHorzDecORG2 As String = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771145316)

        If (Dir$(sHorzDecLifoPro) <> String.Empty) _
                                  Or (Dir$(sHorzDecADD1) <> String.Empty) _
                                  Or (Dir$(sHorzDecORG1) <> String.Empty) _
                                  Or (Dir$(sHorzDecADD2) <> String.Empty) _
                                  Or (Dir$(sHorzDecORG2) <> String.Empty) Then
            ' Adds 2 because this group fills sheets 1 and 2. IIf(True, -1, 0) always yields -1,
            ' which is the value the later sheet-3 deletion check compares against.
            ShtCount += 2
            ReportBuilder.IsExtended = CInt(IIf(True, -1, 0))
        End If
        Select Case CStr(1)
        End Select

        ' ConfigValues(14) or (15) matching table string 1771150472 chooses which second probe
        ' runs. Both branches set HasGroups for sheet 3, but only this one stops the load when no
        ' file is found.
        If ReportBuilder.ConfigValues(14) = StringTable.GetString(1771150472) Or ReportBuilder.ConfigValues(15) = StringTable.GetString(1771150472) Then
            Dim sAssumDecLifoPro As String = ReportBuilder.BasePath & StringTable.GetString(1771058537)
            Dim sAssumDecADD1 As String = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771058552)
            Dim sAssumDecORG1 As String = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771058510)
            Dim sAssumDecADD2 As String = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771058552)
            Dim sAssumDecORG2 As String = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771058510)
            If (Dir$(sAssumDecLifoPro) <> String.Empty) _
                                 Or (Dir$(sAssumDecADD1) <> String.Empty) _
                                 Or (Dir$(sAssumDecORG1) <> String.Empty) _
                                 Or (Dir$(sAssumDecADD2) <> String.Empty) _
                                 Or (Dir$(sAssumDecORG2) <> String.Empty) Then
                ShtCount += 1
                ReportBuilder.HasGroups = CInt(IIf(True, -1, 0))
            Else
                ' Shows the message and leaves before any sheet is set up, even if IsExtended was
                ' already set.
                MessageBox.Show(StringTable.GetString(1771057244), String.Empty, MessageBoxButtons.OK)
                Exit Sub
            End If
        Else
            Dim sVertDecLifoPro As String = ReportBuilder.BasePath & StringTable.GetString(1771145263)
            Dim sVertDecADD1 As String = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771145275)
            Dim sVertDecORG1 As String = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771145226)
            Dim sVertDecADD2 As String = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771145275)
            Dim sVertDecORG2 As String = ConfigFileLoader.ReferenceFile & StringTable.GetString(1771145226)
            If (Dir$(sVertDecLifoPro) <> String.Empty) _
                                 Or (Dir$(sVertDecADD1) <> String.Empty) _
                                 Or (Dir$(sVertDecORG1) <> String.Empty) _
                                 Or (Dir$(sVertDecADD2) <> String.Empty) _
                                 Or (Dir$(sVertDecORG2) <> String.Empty) Then
                ShtCount += 1
                ReportBuilder.HasGroups = CInt(IIf(True, -1, 0))
            End If
        End If
        ' Zero means no probe matched, so the sheets are left untouched. Example: hits on both
        ' probes give 3; a hit only on the groups probe gives 1.
        If ShtCount = 0 Then
            Exit Sub
        End If

        Me.MdiParent.Text = StringTable.GetString(1771057661) & ReportBuilder.ReportName
        ' All three sheets are first named and given a 12-point font; the ones not needed are
        ' deleted further down.
        WSGearShtW.PageNumber = 3
        WSGearShtW.ShowWorkbookTabs(1)
        WSGearShtW.ActiveSheetIndex = 1
        WSGearShtW.SetSheetName(1, StringTable.GetString(1771144363))
        ' Selects the used rows so the font size applies to them; sheet 3 uses a fixed 50 rows
        ' instead.
        WSGearShtW.SelectRange(1, -1, WSGearShtW.ActiveWorksheet.UsedRange.RowCount, -1)
        WSGearShtW.SetFontSize(12)

        WSGearShtW.ActiveSheetIndex = 2
        WSGearShtW.SetSheetName(2, StringTable.GetString(1771057454))
        WSGearShtW.SelectRange(1, -1, WSGearShtW.ActiveWorksheet.UsedRange.RowCount, -1)
        WSGearShtW.SetFontSize(12)
        WSGearShtW.ActiveSheetIndex = 3
        WSGearShtW.SetSheetName(3, StringTable.GetString(1771146065))
        WSGearShtW.SelectRange(1, -1, 50, -1)
        WSGearShtW.SetFontSize(12)


        cmdOwnH.Text = StringTable.GetString(1771112986)
        cmdOwnV.Text = StringTable.GetString(1771057401)
        ' Sheet 1 holds group 0 in four columns: label, value, a narrow third column and a fourth
        ' text column. Sheet 2 holds group 1 in two columns.
        If (ReportBuilder.IsExtended) <> 0 Then

            WSGearShtW.ActiveSheetIndex = 1
            WSGearShtW.FrozenRows = 1
            WSGearShtW.HeadingsVisible = False
            WSGearShtW.ColumnLimit = 4
            WSGearShtW.SetColumnWidthPixels(1, 1, 11000, False)
            WSGearShtW.SetColumnWidthPixels(2, 2, 1800, False)
            WSGearShtW.SetColumnWidthPixels(3, 3, 300, False)
            WSGearShtW.SetColumnWidthPixels(4, 4, 9000, False)
            WSGearShtW.SetFormattedCell(2, 1, StringTable.GetString(1771146319))
            WSGearShtW.SetFormattedCell(3, 1, StringTable.GetString(1771057462))
            WSGearShtW.SetFormattedCell(4, 1, StringTable.GetString(1771057507))
            WSGearShtW.SetFormattedCell(5, 1, StringTable.GetString(1771156291))
            WSGearShtW.SetFormattedCell(6, 1, StringTable.GetString(1771057499))
            WSGearShtW.SetFormattedCell(7, 1, StringTable.GetString(1771146697))
            WSGearShtW.SetFormattedCell(8, 1, StringTable.GetString(1771146418))
            WSGearShtW.SetFormattedCell(9, 1, StringTable.GetString(1771146710))
            WSGearShtW.SetFormattedCell(10, 1, StringTable.GetString(1771146507))
            WSGearShtW.SetFormattedCell(11, 1, StringTable.GetString(1771146596))
            WSGearShtW.SetFormattedCell(12, 1, StringTable.GetString(1771146567))
            WSGearShtW.SetFormattedCell(13, 1, StringTable.GetString(1771146914))
            WSGearShtW.SetFormattedCell(2, 4, StringTable.GetString(1771057802))
            WSGearShtW.SetFormattedCell(3, 4, StringTable.GetString(1771057812))
            WSGearShtW.SetFormattedCell(4, 4, StringTable.GetString(1771057812))
            WSGearShtW.SetFormattedCell(5, 4, StringTable.GetString(1771057895))
            WSGearShtW.SetFormattedCell(6, 4, StringTable.GetString(1771057910))
            WSGearShtW.SetFormattedCell(7, 4, StringTable.GetString(1771057886))
            WSGearShtW.SetFormattedCell(8, 4, StringTable.GetString(1771057700))
            WSGearShtW.SetFormattedCell(9, 4, StringTable.GetString(1771057672))
            WSGearShtW.SetFormattedCell(10, 4, StringTable.GetString(1771057672))
            WSGearShtW.SetFormattedCell(11, 4, StringTable.GetString(1771057775))
            WSGearShtW.SetFormattedCell(12, 4, StringTable.GetString(1771057775))
            WSGearShtW.SetFormattedCell(13, 4, StringTable.GetString(1771057775))
            WSGearShtW.SetFormattedCell(1, 1, StringTable.GetString(1771057743))
            WSGearShtW.SetFormattedCell(1, 2, StringTable.GetString(1771058057))
            WSGearShtW.SetFormattedCell(1, 4, StringTable.GetString(1771058054))
            ' Row limits match the data: one header row plus 12 values gives 13 here, 11 values
            ' give 12 on sheet 2, and 15 values give 16 on sheet 3.
            WSGearShtW.RowLimit(13)
            WSGearShtW.ColumnLimit = 4
            WSGearShtW.SelectRange(1, 1, 1, 4)
            WSGearShtW.SetFontBold(True)
            WSGearShtW.ApplyAlignment(HAlign.Center, False, VAlign.Center, 0)

            ' Row iRow + 1 in column 2 holds KeywordFlags(0, iRow), the same cells the close
            ' handler reads back. Example: index 12 goes to row 13, the last row under
            ' RowLimit(13).
            For iRow = 1 To 12
                WSGearShtW(iRow + 1, 2) = ReportBuilder.KeywordFlags(0, iRow)
                With WSGearShtW(iRow + 1, 2)
                End With
            Next
            WSGearShtW.ActiveSheetIndex = 2
            WSGearShtW.SetColumnWidthPixels(1, 1, 10000, False)
            WSGearShtW.SetColumnWidthPixels(2, 2, 1800, False)
            WSGearShtW.SetFormattedCell(1, 1, StringTable.GetString(1771058123))
            WSGearShtW.SetFormattedCell(1, 2, StringTable.GetString(1771058057))
            WSGearShtW.ColumnLimit = 2

            WSGearShtW.SetFormattedCell(2, 1, StringTable.GetString(1771146319))
            WSGearShtW.SetFormattedCell(3, 1, StringTable.GetString(1771058129))
            WSGearShtW.SetFormattedCell(4, 1, StringTable.GetString(1771057934))
            WSGearShtW.SetFormattedCell(5, 1, StringTable.GetString(1771058017))
            WSGearShtW.SetFormattedCell(6, 1, StringTable.GetString(1771058001))
            WSGearShtW.SetFormattedCell(7, 1, StringTable.GetString(1771057499))
            WSGearShtW.SetFormattedCell(8, 1, StringTable.GetString(1771146697))
            WSGearShtW.SetFormattedCell(9, 1, StringTable.GetString(1771048123))
            WSGearShtW.SetFormattedCell(10, 1, StringTable.GetString(1771048091))
            WSGearShtW.SetFormattedCell(11, 1, StringTable.GetString(1771048160))
            WSGearShtW.SetFormattedCell(12, 1, StringTable.GetString(1771048158))
            WSGearShtW.FrozenRows = 1
            WSGearShtW.RowLimit(12)
            WSGearShtW.SelectRange(1, 1, 1, 2)
            WSGearShtW.SetFontBold(True)
            WSGearShtW.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0)
            WSGearShtW.ShowHeadings = True
            WSGearShtW.HeadingsVisible = False

            ' Group 1 has 11 entries, written to rows 2 to 12.
            For iRow = 1 To 11
                WSGearShtW(iRow + 1, 2) = ReportBuilder.KeywordFlags(1, iRow)
                With WSGearShtW(iRow + 1, 2)
                End With
            Next
        End If
        If ReportBuilder.HasGroups <> 0 Then

            WSGearShtW.ActiveSheetIndex = 3
            WSGearShtW.ShowHeadings = False
            WSGearShtW.HeadingsVisible = False
            WSGearShtW.SetFormattedCell(1, 1, StringTable.GetString(1771047996))
            WSGearShtW.SetFormattedCell(1, 2, StringTable.GetString(1771058057))
            WSGearShtW.SetColumnWidthPixels(1, 1, 10000, False)
            WSGearShtW.SetColumnWidthPixels(2, 2, 1800, False)
            WSGearShtW.SetFormattedCell(2, 1, StringTable.GetString(1771047941))
            WSGearShtW.SetFormattedCell(3, 1, StringTable.GetString(1771048045))
            WSGearShtW.SetFormattedCell(4, 1, StringTable.GetString(1771048014))
            WSGearShtW.SetFormattedCell(5, 1, StringTable.GetString(1771048359))
            WSGearShtW.SetFormattedCell(6, 1, StringTable.GetString(1771048428))
            WSGearShtW.SetFormattedCell(7, 1, StringTable.GetString(1771048409))
            WSGearShtW.SetFormattedCell(8, 1, StringTable.GetString(1771048255))
            WSGearShtW.SetFormattedCell(9, 1, StringTable.GetString(1771048210))
            WSGearShtW.SetFormattedCell(10, 1, StringTable.GetString(1771048309))
            WSGearShtW.SetFormattedCell(11, 1, StringTable.GetString(1771048621))
            WSGearShtW.SetFormattedCell(12, 1, StringTable.GetString(1771048591))
            WSGearShtW.SetFormattedCell(13, 1, StringTable.GetString(1771048687))
            WSGearShtW.SetFormattedCell(14, 1, StringTable.GetString(1771048646))
            WSGearShtW.SetFormattedCell(15, 1, StringTable.GetString(1771048511))
            WSGearShtW.SetFormattedCell(16, 1, StringTable.GetString(1771048464))
            WSGearShtW.RowLimit(16)
            WSGearShtW.ColumnLimit = 2
            WSGearShtW.SelectRange(1, 1, 1, 2)
            WSGearShtW.SetFontBold(True)
            WSGearShtW.ApplyAlignment(HAlign.Center, False, VAlign.Bottom, 0)
            ' Group 2 has 15 entries, written to rows 2 to 16.
            For iRow = 1 To 15
                WSGearShtW(iRow + 1, 2) = ReportBuilder.KeywordFlags(2, iRow)
                With WSGearShtW(iRow + 1, 2)
                End With
            Next
        End If

        lblDecisionsNotComplete.Text = StringTable.GetString(1771048563)
        lblRunPrimeV.Text = StringTable.GetString(1771048894)
        ' With ShtCount above 0 and IsExtended still 0, HasGroups must be set, so only sheet 3 is
        ' kept. Sheet 2 is deleted before sheet 1 so that index 1 still refers to the original
        ' sheet 1 when it is removed.
        If (ReportBuilder.IsExtended = 0) Then
            cmdOwnH.Visible = False
            WSGearShtW.ActiveSheetIndex = 2
            WSGearShtW.ActiveSheet.Delete()
            WSGearShtW.ActiveSheetIndex = 1
            WSGearShtW.ActiveSheet.Delete()
            WSGearShtW.PageNumber = 1
        End If

        ' Without the groups sheet, sheet 3 is dropped and two sheets remain.
        If (ReportBuilder.IsExtended) = -1 And Not (ReportBuilder.HasGroups <> 0) Then
            WSGearShtW.ActiveSheetIndex = 3
            WSGearShtW.ActiveSheet.Delete()
            WSGearShtW.PageNumber = 2
        End If

        ' PageNumber is reset from the actual worksheet count, so the loop below and the close
        ' handler see exactly the remaining sheets.
        Dim sheets As IWorksheets = WSGearShtW.ActiveWorkbook.Worksheets
        WSGearShtW.PageNumber = sheets.Count()

        ' For each remaining sheet, builds a column reference from the last used column and a row
        ' reference from the row after the last used row, then hides those columns and rows. The
        ' sheets collection is zero-based, hence SheetCount - 1.
        For SheetCount As Integer = 1 To WSGearShtW.PageNumber
            WSGearShtW.ActiveWorksheet = sheets(SheetCount - 1)
            used_rng = WSGearShtW.ActiveWorksheet.UsedRange.ColumnCount
            sUsedRngStart = WSGearShtW.ActiveWorksheet.Cells(1, CInt(used_rng)).Address
            ' The address of row 1 in the last used column is split on a table-string separator
            ' and element 1 is kept. That piece is joined with another table string to form the
            ' column range.
            sUsedRngStart = Split(WSGearShtW.ActiveWorksheet.Cells(1, CInt(used_rng)).Address, StringTable.GetString(1771146887))(1)
            sUsedRng = (sUsedRngStart & StringTable.GetString(1771124106))
            WSGearShtW.ActiveWorksheet.Cells(sUsedRng).Columns.Hidden = True
            ' Str of the used row count plus 1 gives the first row past the data; example: 16 used
            ' rows give 17. On the third sheet a fixed table reference replaces it.
            sUsedRng = Str(WSGearShtW.ActiveWorksheet.UsedRange.RowCount + 1) & StringTable.GetString(1771048704)
            If SheetCount = 3 Then sUsedRng = StringTable.GetString(1771048721)
            WSGearShtW.ActiveWorksheet.Cells(sUsedRng).Rows.Hidden = True
        Next
        ' Ends on sheet 1 at cell (1, 2), with cmdOwnV hidden.
        WSGearShtW.ActiveSheetIndex = 1
        cmdOwnV.Visible = False
        WSGearShtW.ActivateCell(1, 2)
        Exit Sub

' Only ErrorFlag is set; no message is shown.
ErrorHandler:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    ''' <summary>
    ''' Each resize passes the form to the layout recorder that captured its layout during load.
    ''' </summary>
    Private Sub tbfsectmain_ReSize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Call layoutRecorder.ReportFormName(Me)

    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        ' Starts the help command from the table with normal focus and does not wait for it to
        ' finish.
        Shell(StringTable.GetString(1771171977), AppWinStyle.NormalFocus, False, -1)
    End Sub

    Private Sub cmdPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPreview.Click
        Call WSGearShtW.NoOpAction()
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPasteEM.Click
        Call WSGearShtW.PasteSelection()
    End Sub

    ''' <summary>
    ''' Sets print options on the spreadsheet control: gridlines on, portrait orientation, a 0.75
    ''' top margin, a print area, and a title built from ReportBuilder.PrintTitle. Errors end the
    ''' routine without a message.
    ''' </summary>
    Private Sub SetupPageLayout()
        On Error GoTo ErrorHandler
        WSGearShtW.UnsupportedPrintTitles(String.Empty)
        WSGearShtW.PrintArea(StringTable.GetString(1771048800))
        WSGearShtW.CenterFooter = String.Empty
        WSGearShtW.LandscapeOrientation = False
        WSGearShtW.PrintGridlines = True
        WSGearShtW.TopMargin = 0.75
        WSGearShtW.NoOpSetting(True)
        WSGearShtW.SheetTitle(ReportBuilder.PrintTitle & StringTable.GetString(1771048819))
        If ReportBuilder.PrintOption = 1 Then
            WSGearShtW.NoOpFlags(True, False)
        Else
            WSGearShtW.NoOpFlags(True, False)
        End If
        WSGearShtW.Focus()
        Exit Sub

ErrorHandler:
        Dim errorNumber As Integer = ConfigFileLoader.ErrorNumber
        Dim errorHandled As Boolean = ConfigFileLoader.ErrorHandled
    End Sub

    ''' <summary>
    ''' Bound to Ctrl+S. Unlike the close handler, entries of KeywordFlags(0, ...) are not filled
    ''' in from KeywordFlags(1, ...). There is no error handler, so
    ''' a cell CInt cannot convert raises out of this click.
    ''' </summary>
    Private Sub mnuPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPreferences.Click
        Dim iRow As Integer
        Dim iSheet As Integer
        ' Uses the same sheet walk and cell-to-index mapping as the close handler, but identifies
        ' sheets by UnsupportedCellText(1) instead of GetCellValueText(1, 1).
        For iSheet = 1 To WSGearShtW.PageNumber
            WSGearShtW.ActiveSheetIndex = iSheet
            If InStr(1, WSGearShtW.UnsupportedCellText(1), StringTable.GetString(1771144363)) > 0 Then
                If InStr(1, UCase(WSGearShtW.UnsupportedCellText(1)), StringTable.GetString(1771144357)) > 0 Then
                    For iRow = 1 To 12
                        ReportBuilder.KeywordFlags(0, iRow) = CInt(WSGearShtW(iRow + 1, 2))
                    Next iRow
                Else
                    For iRow = 1 To 11
                        ReportBuilder.KeywordFlags(1, iRow) = CInt(WSGearShtW(iRow + 1, 2))
                    Next iRow
                End If
            End If
            If InStr(1, WSGearShtW.UnsupportedCellText(1), StringTable.GetString(1771146065)) > 0 Then
                For iRow = 1 To 15
                    ReportBuilder.KeywordFlags(2, iRow) = CInt(WSGearShtW(iRow + 1, 2))
                Next iRow
            End If
        Next
        ' Writes the report while leaving the form open and the default instance in place.
        Call ReportBuilder.WriteReport3()
    End Sub

    ''' <summary>
    ''' Saves the whole workbook to a path chosen in SaveFileDialog1, starting in BasePath, in the
    ''' Excel 97-2003 binary format named by FileFormat.Excel8.
    ''' </summary>
    Private Sub mnuWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWindow.Click
        Dim sCurDir As String = String.Empty
        On Error GoTo ErrorHandler
        ' The working directory is captured first because the save dialog can change the process's
        ' current directory.
        sCurDir = CurDir()
        Dim sheets As IWorksheets = WSGearShtW.ActiveWorkbook.Worksheets
        Dim windowInfo As IWorksheetWindowInfo = WSGearShtW.ActiveWorksheetWindowInfo
        SaveFileDialog1.Title = StringTable.GetString(1771048795)
        SaveFileDialog1.InitialDirectory = ReportBuilder.BasePath
        SaveFileDialog1.FileName = StringTable.GetString(1771047051)
        SaveFileDialog1.Filter = StringTable.GetString(1771124008)
        ' Only an OK result saves; Cancel falls through to Cleanup.
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            WSGearShtW.ActiveWorkbook.SaveAs(SaveFileDialog1.FileName, FileFormat.Excel8)
        End If
Cleanup:
        ' ChDrive uses the first letter of the captured path, then ChDir restores the folder.
        ChDrive(sCurDir)
        ChDir(sCurDir)
        Exit Sub

ErrorHandler:
        ' Control returns through Cleanup, so the directory is put back.
        MessageBox.Show(Err.Description, String.Empty, MessageBoxButtons.OK)
        GoTo Cleanup
    End Sub

End Class
