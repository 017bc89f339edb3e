Imports SpreadsheetGear
Imports SpreadsheetGear.Drawing.Printing

Public NotInheritable Class MainForm17

#Region "STATIC_REFERENCES"
    Private Shared defaultInstance As MainForm17
    Private Shared creatingDefaultInstance As Boolean
#End Region

    Private LayoutRecorder As ControlLayoutRecorder = New ControlLayoutRecorder()
    Private disposedValue As Boolean = False

#Region "STATIC_PROPERTIES"
    Public Shared Function GetInstance() As MainForm17

        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then

            ' The flag is raised only around the constructor call, so New knows it came from here
            ' and registers itself as the default instance.
            creatingDefaultInstance = True
            defaultInstance = New MainForm17
            creatingDefaultInstance = False

        End If

        Return defaultInstance
    End Function

    Public Shared Sub SetInstance(ByVal value As MainForm17)
        defaultInstance = value
    End Sub

#End Region
#Region "CONSTRUCTORS"
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.MdiParent = CType(AppHost.GetInstance(), Form)

        ' Sets the default instance on the first construction if it hasn't been set already.
        If defaultInstance Is Nothing Then

            ' An existing default instance is never replaced here; only GetInstance or SetInstance
            ' changes it.
            If creatingDefaultInstance Then
                ' The constructor was called via GetInstance(), so this form becomes the default instance.
                defaultInstance = Me
            Else
                ' The form is the entry point of the assembly.
                Try

                    ' EntryPoint is Nothing for a library assembly. The resulting exception is
                    ' swallowed and no default instance is set.
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        defaultInstance = Me
                    End If

                Catch

                End Try

            End If
        End If

        ' If the designer is using this form, don't add your code which accesses functions and
        ' features of components which might not be present when viewing in the designer.
        If Not (Me.DesignMode) Then

            ' The sheet is filled in the constructor, so every new instance reloads all entries.
            InitializeSheet(Nothing, Nothing)

        End If

    End Sub 'New

#End Region
#Region "GUI_HANDLERS"
    ' RETURNS TO THE MENU FORM THAT MATCHES THE USER ROLE
    Private Sub HomeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomeButton.Click
        Me.MdiParent.Text = "CB4_APPDATA"
        MainForm17.GetInstance().Text = String.Empty
        Me.Close()
        ' A non-zero UserRole returns to ReportForm2, and role 0 returns to MainForm11.
        If ReportBuilder.UserRole <> 0 Then
            ReportForm2.GetInstance().Show()
        Else
            MainForm11.GetInstance().Show()
        End If
    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        ' The role is cleared first, so the next screen opens as role 0.
        ReportBuilder.UserRole = 0
        Me.Close()
        MainForm.SetInstance(Nothing)
        MainForm12.GetInstance().Visible = True
    End Sub

    Private Sub CopyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click
        SheetView.CopySelection()
    End Sub

    Private Sub CutMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutMenuItem.Click
        SheetView.CutSelection()
    End Sub

    ' WRITES A VALUE TO A SPREADSHEET CELL
    Private Sub FillCell(ByVal CELL_VALUE As String, ByVal ROW_NO As Integer, ByVal COLUMN_NO As Integer)
        ' InStr returns a position or 0, so the Or is non-zero when the text holds "#" or "4h".
        ' Such text is stored as plain text in a cell with the format "0" instead of going through
        ' SetFormattedCell. The cell is selected first so the format set next goes to it.
        If (InStr(1, CELL_VALUE, "#") Or InStr(1, CELL_VALUE, "4h")) <> 0 Then
            SheetView.SelectRange(ROW_NO, COLUMN_NO, ROW_NO, COLUMN_NO)
            SheetView.NumberFormat = "0"
            SheetView.SetCellText(ROW_NO, COLUMN_NO, CELL_VALUE)

            Exit Sub

        End If
        SheetView.SetFormattedCell(ROW_NO, COLUMN_NO, CELL_VALUE)

    End Sub

    ' FILLS THE SPREADSHEET WITH ONE ROW PER ENTRY
    Private Sub InitializeSheet(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ROW_COUNT As Integer
        Dim CELL_COLUMN As Integer
        Dim CELL_ROW As Integer
        Dim CELL_TEXT As String
        Dim SPACE_TEXT As String
        Dim ENTRY_INDEX As Integer
        Dim PAGE_NO As Integer = 0
        Dim MAX_GROUP As Integer
        Dim MAX_INDEX As Integer = 0

        CELL_COLUMN = 0
        CELL_ROW = 0
        CELL_TEXT = String.Empty
        MAX_GROUP = 0
        ROW_COUNT = 0
        ENTRY_INDEX = 0

        Me.MdiParent = CType(AppHost.GetInstance(), Form)

        ' Any failure below jumps to APPPREPERR, which only sets ErrorFlag. The sheet is left part
        ' filled and SheetReady stays 0.
        On Error GoTo APPPREPERR

        LayoutRecorder.RecordControlLayout(Me)
        ' SheetReady stays 0 while the sheet is filled, so SheetView_RangeChanged ignores the
        ' writes made here. It becomes 1 only at the end of a run without error.
        ReportBuilder.SheetReady = 0
        Dim SHEETLIST As IWorksheets = SheetView.ActiveWorkbook.Worksheets
        Dim WINDOWINFO As IWorksheetWindowInfo = SheetView.ActiveWorksheetWindowInfo
        SheetView.Height = 546

        SheetView.Width = 1225

        SheetView.ActiveWorksheet.Cells("7:7").RowHeight = 45
        SheetView.SelectRange(1, 2, 1, 6)
        SheetView.ApplyAlignment(HAlign.Center, False, VAlign.Center, 0)

        SheetView.SelectRange(1, 1, 1, 7)
        SheetView.SetFontBold(True)
        SPACE_TEXT = " "
        SheetView.SetFormattedCell(1, 1, "INPUT DATE")
        SheetView.GetCellText(1, 9000)

        SheetView.SetFormattedCell(1, 2, "Missing" & SPACE_TEXT & "Lot" & SPACE_TEXT & "No")
        SheetView.GetCellText(2, 2500)

        SheetView.SetFormattedCell(1, 3, StringTable.GetString(1771140422) & SPACE_TEXT & "Lot" & SPACE_TEXT & "No")
        SheetView.GetCellText(3, 2500)

        SheetView.SetFormattedCell(1, 4, StringTable.GetString(1771119041) & SPACE_TEXT & "No" & SPACE_TEXT & StringTable.GetString(1771119066))
        SheetView.GetCellText(4, 2500)

        SheetView.SetFormattedCell(1, 5, StringTable.GetString(1771118889) & SPACE_TEXT & "Tot" & SPACE_TEXT & StringTable.GetString(1771119066))
        SheetView.GetCellText(5, 2500)

        SheetView.SetFormattedCell(1, 6, "Running" & SPACE_TEXT & "Tot" & SPACE_TEXT & "Hrs")
        SheetView.GetCellText(6, 2500)

        SheetView.SetFormattedCell(1, 7, "TERMINATION DATE")
        SheetView.GetCellText(7, 18000)
        SheetView.ShowHeadings = True
        SheetView.PrintRepeatRows(1100)
        SheetView.HeadingsVisible = False
        SheetView.ColumnLimit = 7
        SheetView.RowLimit(200)
        SheetView.PageNumber = 1
        SheetView.FrozenRows = 1
        SheetView.ShowWorkbookTabs(0)
        Me.MdiParent.Text = "Dispatch Selections"
        ' LineBreak stays empty until the list is built, and PageListBox_Click does nothing while
        ' it is empty.
        ReportBuilder.LineBreak = String.Empty
        ' Slots 0 to 200, so at most 201 entries fit.
        ReportBuilder.PageIndexes = New Integer(200) {}

        ENTRY_INDEX = 0
        ROW_COUNT = 0
        MAX_GROUP = 0
        ' Entry i is written to sheet row i + 2, because ROW_COUNT is i + 1 and row 1 holds the
        ' headers. The loop ends at the first empty name, so EntryNames must hold an empty slot
        ' after the last entry.
        While Len(ReportBuilder.EntryNames(ENTRY_INDEX)) > 0
            ROW_COUNT = ROW_COUNT + 1
            ' ReportName and CurrentIndex are cleared before each load. A load that does not set
            ' them leaves them empty rather than carrying over the previous entry's values.
            ReportBuilder.BasePath = ReportBuilder.EntryNames(ENTRY_INDEX)
            ReportBuilder.CurrentEntry = ReportBuilder.EntryNames(ENTRY_INDEX)
            ReportBuilder.CurrentIndex = 0
            ReportBuilder.ReportName = String.Empty
            ConfigFileLoader.LoadDataFile()
            SheetView.SetFormattedCell(ROW_COUNT + 1, 1, ReportBuilder.ReportName)
            ' Column 6 starts at the entry's own CurrentIndex, matching the value stored here.
            ReportBuilder.PageIndexes(ENTRY_INDEX) = ReportBuilder.CurrentIndex
            CELL_TEXT = ReportBuilder.InputLines(1)
            CELL_ROW = ROW_COUNT + 1
            CELL_COLUMN = 2
            FillCell(CELL_TEXT, CELL_ROW, CELL_COLUMN)

            MAX_GROUP = 0

            ' Only items with non-blank text count. If none do, MAX_GROUP stays 0 and column 3
            ' reads InputLines(0).
            For ConfigFileLoader.Index = 1 To ReportBuilder.ItemCount

                If Len(Trim(ReportBuilder.ItemTexts(ConfigFileLoader.Index))) <> 0 Then

                    If ReportBuilder.ItemGroups(ConfigFileLoader.Index) > MAX_GROUP Then
                        MAX_GROUP = ReportBuilder.ItemGroups(ConfigFileLoader.Index)

                    End If
                End If
            Next

            CELL_TEXT = ReportBuilder.InputLines(MAX_GROUP)
            CELL_ROW = ROW_COUNT + 1
            CELL_COLUMN = 3
            FillCell(CELL_TEXT, CELL_ROW, CELL_COLUMN)

            CELL_TEXT = ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
            CELL_ROW = ROW_COUNT + 1
            CELL_COLUMN = 4
            FillCell(CELL_TEXT, CELL_ROW, CELL_COLUMN)

            CELL_TEXT = ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1)
            CELL_ROW = ROW_COUNT + 1
            CELL_COLUMN = 5
            FillCell(CELL_TEXT, CELL_ROW, CELL_COLUMN)

            CELL_TEXT = ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
            CELL_ROW = ROW_COUNT + 1
            CELL_COLUMN = 6
            FillCell(CELL_TEXT, CELL_ROW, CELL_COLUMN)

            ' Column 7 shows FileName when BasePath and FileName joined as written exist,
            ' otherwise "STILL_REMAINS".
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & ReportBuilder.FileName) Then
                SheetView.SetFormattedCell(ROW_COUNT + 1, 7, ReportBuilder.FileName)
            Else
                SheetView.SetFormattedCell(ROW_COUNT + 1, 7, "STILL_REMAINS")
            End If

            ' MAX_INDEX is the largest CurrentIndex over all entries and sets how many numbered
            ' pages the list offers.
            If ReportBuilder.CurrentIndex > MAX_INDEX Then
                MAX_INDEX = ReportBuilder.CurrentIndex

            End If

            ENTRY_INDEX = ENTRY_INDEX + 1
        End While

        PageListBox.Items.Add(StringTable.GetString(1771119325))
        PageListBox.Items.Add(StringTable.GetString(1771119162))
        ' The list holds two fixed items, then numbered pages 1 to MAX_INDEX - 2, then one last
        ' fixed item. Example: MAX_INDEX 5 gives pages 1 to 3 and six items in all. With MAX_INDEX
        ' 2 or less no numbered page is added.
        For PAGE_NO = 1 To MAX_INDEX - 2
            PageListBox.Items.Add(StringTable.GetString(1771119109) & Trim(Str(PAGE_NO)))
        Next
        PageListBox.Items.Add(StringTable.GetString(1771119205))
        PageListBox.Text = StringTable.GetString(1771119162)
        ReportBuilder.LineBreak = " "
        HintLabel.Text = StringTable.GetString(1771119182)
        InfoLabel.Text = StringTable.GetString(1771119509)
        HeaderLabel.Text = StringTable.GetString(1771119455)

        SheetView.NoOpSetting(True)
        SheetView.FitToWidth(True)
        SheetView.LeftMargin = 0.5
        SheetView.RightMargin = 0.5
        SheetView.TopMargin = 0.6
        SheetView.PrintScale(0.6)
        SheetView.CenterHeader = String.Empty
        SheetView.CenterFooter = String.Empty

        SheetView.SelectRange(1, 1, ROW_COUNT + 1, 7)
        SheetView.PrintArea(SheetView.CellText)
        SheetView.SetFitToPages(400, True, 1, 1)
        SheetView.SelectRange(1, 1, 1, 1)
        SheetView.FormulaBarVisible = True
        SheetView.RowLimit(SheetView.DefaultSpacing())

        SheetView.ColumnLimit = 7

        If ReportBuilder.UserRole <> 0 Then
            CaptionLabel.Text = "CHECKS ENTRY"

        End If

        ' From here on, edits are handled by SheetView_RangeChanged.
        ReportBuilder.SheetReady = 1
        Exit Sub

APPPREPERR:

        ConfigFileLoader.ErrorFlag = 1

    End Sub

    Private Sub MainForm17_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        LayoutRecorder.ReportFormName(Me)
    End Sub

    Private Sub HelpMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenu.Click
        Shell(StringTable.GetString(1771171977), AppWinStyle.NormalFocus)
    End Sub

    ' WRITES A VALUE TO A SPREADSHEET CELL FOR THE PAGE LIST
    Private Sub FillListCell(ByVal CELL_VALUE As String, ByVal ROW_NO As Integer, ByVal COLUMN_NO As Integer)
        If (InStr(1, CELL_VALUE, "#") Or InStr(1, CELL_VALUE, "4h")) <> 0 Then
            SheetView.SelectRange(ROW_NO, COLUMN_NO, ROW_NO, COLUMN_NO)
            SheetView.NumberFormat = "0"
            SheetView.SetCellText(ROW_NO, COLUMN_NO, CELL_VALUE)

            Exit Sub

        End If
        ' Unlike FillCell, text without "#" or "4h" passes through FormHelpers.FormatValue before
        ' it is written.
        SheetView.SetFormattedCell(ROW_NO, COLUMN_NO, FormHelpers.FormatValue(CELL_VALUE, String.Empty))

    End Sub

    ' SETS THE SELECTED PAGE FOR EVERY ROW AFTER A USER HAS SELECTED A ROW IN THE LISTBOX
    Private Sub PageListBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageListBox.Click
        Dim ENTRY_INDEX As Integer
        Dim ROW_COUNT As Integer
        Dim CELL_COLUMN As Integer = 0
        Dim CELL_ROW As Integer = 0
        Dim CELL_TEXT As String = String.Empty

        ROW_COUNT = 0
        ENTRY_INDEX = 0

        If Len(ReportBuilder.LineBreak) <> 0 Then

            ENTRY_INDEX = 0
            ROW_COUNT = 0

            While Len(ReportBuilder.EntryNames(ENTRY_INDEX)) > 0
                ROW_COUNT = ROW_COUNT + 1
                ReportBuilder.BasePath = ReportBuilder.EntryNames(ENTRY_INDEX)
                ReportBuilder.CurrentIndex = 0
                ReportBuilder.CurrentStatus = StringTable.GetString(1771125815)
                ConfigFileLoader.LoadDataFile()

                ' Maps the list choice to a line index for each entry. Index 1, the item shown by
                ' default, keeps CurrentIndex. Numbered page N (list index N + 1) goes N lines
                ' back. Index 0 gives CurrentIndex + 1. Example: CurrentIndex 5 and page 2 (index
                ' 3) gives 3.
                ReportBuilder.PageIndexes(ENTRY_INDEX) = ReportBuilder.CurrentIndex - (Me.PageListBox.SelectedIndex - 1)

                ' Same bounds as the step buttons, but with no upper check: any result other than
                ' 0 or less and CurrentIndex + 1 reads that input line directly.
                If ReportBuilder.PageIndexes(ENTRY_INDEX) <= 0 Then
                    SheetView.SetFormattedCell(ROW_COUNT + 1, 6, FormHelpers.FormatValue(StringTable.GetString(1771125766), String.Empty))
                ElseIf ReportBuilder.PageIndexes(ENTRY_INDEX) = ReportBuilder.CurrentIndex + 1 Then

                    If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & ReportBuilder.FileName) Then
                        SheetView.SetFormattedCell(ROW_COUNT + 1, 6, FormHelpers.FormatValue(StringTable.GetString(1771125766), String.Empty))
                    Else
                        CELL_TEXT = ReportBuilder.InputLines(ReportBuilder.PageIndexes(ENTRY_INDEX))
                        CELL_ROW = ROW_COUNT
                        CELL_COLUMN = 6
                        FillListCell(CELL_TEXT, CELL_ROW + 1, CELL_COLUMN)
                    End If
                Else
                    CELL_TEXT = ReportBuilder.InputLines(ReportBuilder.PageIndexes(ENTRY_INDEX))
                    CELL_ROW = ROW_COUNT
                    CELL_COLUMN = 6
                    FillListCell(CELL_TEXT, CELL_ROW + 1, CELL_COLUMN)
                End If

                ENTRY_INDEX = ENTRY_INDEX + 1
            End While
        End If

        If Len(ReportBuilder.LineBreak) <> 0 Then
            SheetView.Focus()
        End If

    End Sub

    Private Sub PasteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteMenuItem.Click
        SheetView.PasteSelection()
    End Sub

    ' PRINTS THE WORKBOOK
    Private Sub FormatMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatMenu.Click

        On Error GoTo ERRORWORKBOOK
        SheetView.SheetTitle(ReportBuilder.TitlePrefix & StringTable.GetString(1771125783))

        Dim PRINTVIEW As SpreadsheetGear.Windows.Forms.WorkbookView = SheetView
        PrintWorkbookView(PRINTVIEW)

        ' PRINTVIEW is passed ByRef, so SheetView is taken back from it. The cast fails if
        ' anything but a PrintableWorkbookView is left there.
        SheetView = CType(PRINTVIEW, PrintableWorkbookView)
        SheetView.Focus()
        Exit Sub

ERRORWORKBOOK:
        ' Errors from SheetTitle or the cast end here with no message. Print failures are shown
        ' inside PrintWorkbookView.
        Dim ERRORCODE As Integer = ConfigFileLoader.ErrorCode
        Dim ERRORACTIVE As Boolean = ConfigFileLoader.ErrorActive
    End Sub

    ' SAVES THE WORKBOOK
    Private Sub SheetMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SheetMenu.Click
        Dim SAVE_WORKBOOK As Object = Nothing
        Dim LAST_USED_COLUMN As Integer = 0
        Dim CHKSAVEDIR As String = String.Empty

        On Error GoTo ERRWORKBOOK

        ' The working drive and directory are saved here and put back at NRWORKBOOK.
        CHKSAVEDIR = CurDir()

        LAST_USED_COLUMN = SheetView.ColumnLimit
        While LAST_USED_COLUMN >= 3
            If Len(SheetView.GetCellValueText(3, LAST_USED_COLUMN)) <> 0 Then
                Exit While
            End If
            LAST_USED_COLUMN += -1

        End While
        ReportBuilder.SaveFileName = ReportBuilder.TitlePrefix & StringTable.GetString(1771125861)

        CallByName(SAVE_WORKBOOK, StringTable.GetString(1771125836), CallType.Set, ReportBuilder.BasePath)
        CallByName(SAVE_WORKBOOK, StringTable.GetString(1771125855), CallType.Set, StringTable.GetString(1771126188))
        CallByName(SAVE_WORKBOOK, StringTable.GetString(1771126144), CallType.Set, StringTable.GetString(1771126175))
        CallByName(SAVE_WORKBOOK, StringTable.GetString(1771126221), CallType.Set, ReportBuilder.SaveFileName)
        CallByName(SAVE_WORKBOOK, StringTable.GetString(1771126234), CallType.Set, 2)

        SheetView.SaveWorkbookAs(Convert.ToString(CallByName(SAVE_WORKBOOK, StringTable.GetString(1771126221), CallType.Get)), ReportBuilder.SaveFormat)

NRWORKBOOK:
        ChDrive(CHKSAVEDIR)
        ChDir(CHKSAVEDIR)
        Exit Sub

ERRWORKBOOK:
        ' CInt(True) is -1 and CInt(False) is 0. The directory is restored only when ErrorCode
        ' equals that value; any other code leaves the sub without restoring it.
        If ConfigFileLoader.ErrorCode = CInt(ConfigFileLoader.ErrorActive) Then
            GoTo NRWORKBOOK
        End If
    End Sub 'SheetMenu_Click

    ' WRITES A VALUE TO A SPREADSHEET CELL FOR THE PREVIOUS PAGE
    Private Sub FillPreviousCell(ByVal CELL_VALUE As String, ByVal ROW_NO As Integer, ByVal COLUMN_NO As Integer)
        If (InStr(1, CELL_VALUE, "#") Or InStr(1, CELL_VALUE, "4h")) <> 0 Then
            SheetView.SelectRange(ROW_NO, COLUMN_NO, ROW_NO, COLUMN_NO)
            SheetView.NumberFormat = "0"
            SheetView.SetCellText(ROW_NO, COLUMN_NO, CELL_VALUE)

            Exit Sub

        End If
        SheetView.SetFormattedCell(ROW_NO, COLUMN_NO, FormHelpers.FormatValue(CELL_VALUE, String.Empty))

    End Sub

    Private Sub EmptyHandler1(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ' WRITES A VALUE TO A SPREADSHEET CELL FOR THE NEXT PAGE
    Private Sub FillNextCell(ByVal CELL_VALUE As String, ByVal ROW_NO As Integer, ByVal COLUMN_NO As Integer)
        If (InStr(1, CELL_VALUE, "#") Or InStr(1, CELL_VALUE, "4h")) <> 0 Then
            SheetView.SelectRange(ROW_NO, COLUMN_NO, ROW_NO, COLUMN_NO)
            SheetView.NumberFormat = "0"
            SheetView.SetCellText(ROW_NO, COLUMN_NO, CELL_VALUE)

            Exit Sub

        End If
        SheetView.SetFormattedCell(ROW_NO, COLUMN_NO, FormHelpers.FormatValue(CELL_VALUE, String.Empty))

    End Sub

    Private Sub EmptyHandler2(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub PageListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageListBox.SelectedIndexChanged
    End Sub

    Private Sub EmptyHandler3(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ' STEPS THE PAGE OF THE ACTIVE ROW BACK BY ONE
    Private Sub PreviousButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousButton.Click
        Dim ENTRY_INDEX As Integer
        Dim ACTIVE_ROW As Integer
        Dim CELL_COLUMN As Integer = 0
        Dim CELL_ROW As Integer = 0
        Dim CELL_TEXT As String = String.Empty

        ENTRY_INDEX = 0
        ' The row arithmetic here matches the fill loop only if ActiveCell.Row counts from zero,
        ' as SpreadsheetGear ranges do. Entry i sits at helper row i + 2, which is zero-based row
        ' i + 1. So the entry is ActiveCell.Row - 1 and column 6 is written at ActiveCell.Row + 1.
        ' Example: entry 0 is helper row 2 with ActiveCell.Row 1.
        ACTIVE_ROW = SheetView.ActiveCell.Row

        ' Errors set ErrorFlag and Resume Next carries on with the following statement, so the
        ' handler still reaches Focus. NextButton_Click has no such handler and lets errors out.
        On Error GoTo LAB1

        ReportBuilder.BasePath = ReportBuilder.EntryNames(ACTIVE_ROW - 1)

        ENTRY_INDEX = 0
        ' The first entry whose name equals BasePath wins, so with duplicate names every duplicate
        ' row steps the first one's index.
        While Len(ReportBuilder.EntryNames(ENTRY_INDEX)) > 0
            If ReportBuilder.EntryNames(ENTRY_INDEX) = ReportBuilder.BasePath Then
                Exit While
            End If
            ENTRY_INDEX = ENTRY_INDEX + 1
        End While

        ' The entry is reloaded so the checks below compare against its own CurrentIndex,
        ' InputLines and FileName rather than those of the entry loaded last.
        ReportBuilder.CurrentIndex = 0
        ReportBuilder.CurrentStatus = StringTable.GetString(1771126057)
        ConfigFileLoader.LoadDataFile()

        ' The index is not clamped, so it can run below 0 or above CurrentIndex + 1, and the same
        ' number of clicks the other way is needed to come back. Values of 0 or less, or above
        ' CurrentIndex + 1, show the placeholder text. CurrentIndex + 1 shows a line only if the
        ' entry's file exists. Example: with CurrentIndex 5, index 6 shows InputLines(6) only when
        ' the file exists, and 7 shows the placeholder.
        ReportBuilder.PageIndexes(ENTRY_INDEX) = ReportBuilder.PageIndexes(ENTRY_INDEX) - 1

        If ReportBuilder.PageIndexes(ENTRY_INDEX) <= 0 Then
            SheetView.SetFormattedCell(ACTIVE_ROW + 1, 6, StringTable.GetString(1771125766))
        ElseIf ReportBuilder.PageIndexes(ENTRY_INDEX) > ReportBuilder.CurrentIndex + 1 Then
            SheetView.SetFormattedCell(ACTIVE_ROW + 1, 6, StringTable.GetString(1771125766))
        ElseIf ReportBuilder.PageIndexes(ENTRY_INDEX) = ReportBuilder.CurrentIndex + 1 Then
            If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & ReportBuilder.FileName) Then
                SheetView.SetFormattedCell(ACTIVE_ROW + 1, 6, StringTable.GetString(1771125766))
            Else
                CELL_TEXT = ReportBuilder.InputLines(ReportBuilder.PageIndexes(ENTRY_INDEX))
                CELL_ROW = ACTIVE_ROW
                CELL_COLUMN = 6
                FillPreviousCell(CELL_TEXT, CELL_ROW + 1, CELL_COLUMN)
            End If
        Else
            CELL_TEXT = ReportBuilder.InputLines(ReportBuilder.PageIndexes(ENTRY_INDEX))
            CELL_ROW = ACTIVE_ROW
            CELL_COLUMN = 6
            FillPreviousCell(CELL_TEXT, CELL_ROW + 1, CELL_COLUMN)
        End If

        SheetView.Focus()
        Exit Sub

LAB1:
        ConfigFileLoader.ErrorFlag = 1
        Resume Next
    End Sub

    ' STEPS THE PAGE OF THE ACTIVE ROW FORWARD BY ONE
    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Dim ENTRY_INDEX As Integer
        Dim ACTIVE_ROW As Integer
        Dim CELL_COLUMN As Integer = 0
        Dim CELL_ROW As Integer = 0
        Dim CELL_TEXT As String = String.Empty

        ENTRY_INDEX = 0
        ACTIVE_ROW = SheetView.ActiveCell.Row

        ReportBuilder.BasePath = ReportBuilder.EntryNames(ACTIVE_ROW - 1)

        ENTRY_INDEX = 0
        While Len(ReportBuilder.EntryNames(ENTRY_INDEX)) > 0
            If ReportBuilder.EntryNames(ENTRY_INDEX) = ReportBuilder.BasePath Then
                Exit While
            End If
            ENTRY_INDEX = ENTRY_INDEX + 1
        End While

        ReportBuilder.CurrentIndex = 0
        ReportBuilder.CurrentStatus = StringTable.GetString(1771126072)
        ConfigFileLoader.LoadDataFile()

        ReportBuilder.PageIndexes(ENTRY_INDEX) = ReportBuilder.PageIndexes(ENTRY_INDEX) + 1

        If ReportBuilder.PageIndexes(ENTRY_INDEX) <= 0 Then
            SheetView.SetFormattedCell(ACTIVE_ROW + 1, 6, StringTable.GetString(1771125766))
        ElseIf ReportBuilder.PageIndexes(ENTRY_INDEX) > ReportBuilder.CurrentIndex + 1 Then
            SheetView.SetFormattedCell(ACTIVE_ROW + 1, 6, StringTable.GetString(1771125766))
        ElseIf ReportBuilder.PageIndexes(ENTRY_INDEX) = ReportBuilder.CurrentIndex + 1 Then
            If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & ReportBuilder.FileName) Then
                SheetView.SetFormattedCell(ACTIVE_ROW + 1, 6, StringTable.GetString(1771125766))
            Else
                CELL_TEXT = ReportBuilder.InputLines(ReportBuilder.PageIndexes(ENTRY_INDEX))
                CELL_ROW = ACTIVE_ROW
                CELL_COLUMN = 6
                FillNextCell(CELL_TEXT, CELL_ROW + 1, CELL_COLUMN)
            End If
        Else
            CELL_TEXT = ReportBuilder.InputLines(ReportBuilder.PageIndexes(ENTRY_INDEX))
            CELL_ROW = ACTIVE_ROW
            CELL_COLUMN = 6
            FillNextCell(CELL_TEXT, CELL_ROW + 1, CELL_COLUMN)
        End If

        SheetView.Focus()
    End Sub

    ' PRINTS THE ACTIVE WORKSHEET
    Private Sub PrintActiveSheet(ByRef VIEW_TO_PRINT As SpreadsheetGear.Windows.Forms.WorkbookView)
        VIEW_TO_PRINT.GetLock() 'Gets a read lock to protect the workbook
        Try
            Using PRINTDOC As WorkbookPrintDocument = CreateSheetPrintDocument(VIEW_TO_PRINT.ActiveWorkbook)
                Dim PRINTDLG As New PrintDialog()
                PRINTDLG.Document = PRINTDOC
                ' A 64-bit process has IntPtr.Size 8, and there the classic print dialog may not
                ' appear, so the extended one is used.
                If IntPtr.Size > 4 Then
                    PRINTDLG.UseEXDialog = True
                End If
                PRINTDOC.DocumentName = ReportBuilder.TitlePrefix & StringTable.GetString(1771126027)
                If PRINTDLG.ShowDialog(Me) = DialogResult.OK Then
                    PRINTDOC.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Print", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            VIEW_TO_PRINT.ReleaseLock() 'Always release the lock
        End Try
    End Sub

    ' PRINTS THE WHOLE WORKBOOK
    Public Sub PrintWorkbookView(ByRef VIEW_TO_PRINT As SpreadsheetGear.Windows.Forms.WorkbookView)
        VIEW_TO_PRINT.GetLock() 'Gets a read lock to protect the workbook
        Try
            Using PRINTDOC As WorkbookPrintDocument = CreateWorkbookPrintDocument(VIEW_TO_PRINT.ActiveWorkbook)
                Dim PRINTDLG As New PrintDialog()
                PRINTDLG.Document = PRINTDOC
                If IntPtr.Size > 4 Then
                    PRINTDLG.UseEXDialog = True
                End If
                PRINTDOC.DocumentName = ReportBuilder.TitlePrefix & StringTable.GetString(1771126027)
                If PRINTDLG.ShowDialog(Me) = DialogResult.OK Then
                    PRINTDOC.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Print", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            VIEW_TO_PRINT.ReleaseLock() 'Always release the lock
        End Try
    End Sub

    ' CREATES A PRINT DOCUMENT FOR THE ACTIVE WORKSHEET
    Private Function CreateSheetPrintDocument(ByVal SOURCE_BOOK As IWorkbook) As WorkbookPrintDocument
        ' Create a list of IPrintable.
        Dim iprintablePrinting As New List(Of IPrintable)
        Dim XLSHEET As IWorksheet = CType(SOURCE_BOOK.ActiveSheet, IWorksheet)

        ' Add the objects you want to print to the list.
        iprintablePrinting.Add(CType(XLSHEET, IPrintable))

        ' Create the workbook print document.
        Return New WorkbookPrintDocument(iprintablePrinting)
    End Function

    ' CREATES A PRINT DOCUMENT FOR THE WHOLE WORKBOOK
    Private Function CreateWorkbookPrintDocument(ByVal SOURCE_BOOK As IWorkbook) As WorkbookPrintDocument
        ' Create a list of IPrintable.
        Dim iprintablePrinting As New List(Of IPrintable)
        Dim iXWORKBOOK As IWorkbook = SOURCE_BOOK

        ' Add the objects you want to print to the list.
        iprintablePrinting.Add(CType(iXWORKBOOK, IPrintable))

        ' Create the workbook print document.
        Return New WorkbookPrintDocument(iprintablePrinting)
    End Function

    ' MARKS ROWS WITHOUT A PAGE AFTER A CELL HAS CHANGED
    Private Sub SheetView_RangeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SheetView.RangeChanged
        If ReportBuilder.SheetReady = 1 Then
            Dim ACTIVE_ROW As Integer = SheetView.ActiveCell.Row
            ' ACTIVE_ROW > 0 skips the header row. Once the active entry's column 6 is emptied,
            ' every used row with an empty column 6 gets the placeholder and PageIndexes 100.
            If ACTIVE_ROW > 0 AndAlso Len(SheetView.GetCellValueText(ACTIVE_ROW + 1, 6)) = 0 Then
                SheetView.SetFormattedCell(ACTIVE_ROW + 1, 6, StringTable.GetString(1771125766))
                ReportBuilder.PageIndexes(ACTIVE_ROW - 1) = 100
                Dim ROW_NO As Short = 0
                ' Row ROW_NO belongs to entry ROW_NO - 2, the mapping the fill loop uses. CShort
                ' throws above 32767 rows.
                For ROW_NO = 2 To CShort(SheetView.ActiveWorksheet.UsedRange.RowCount)
                    If Len(SheetView.GetCellValueText(ROW_NO, 6)) = 0 Then
                        SheetView.SetFormattedCell(ROW_NO, 6, StringTable.GetString(1771125766))
                        ReportBuilder.PageIndexes(ROW_NO - 2) = 100
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub OnSheetRangeChanged(ByVal sender As System.Object, ByVal e As SpreadsheetGear.Windows.Forms.RangeChangedEventArgs) Handles SheetView.RangeChanged

    End Sub
#End Region
End Class
