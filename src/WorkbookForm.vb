' An MDI child window that hosts a spreadsheet view and lets the user print, export and save its
' workbook and copy, cut and paste cells. A shared default instance is reachable through
' GetInstance and replaced through SetInstance; CloseForm clears it, and a disposed default is
' also replaced, so the next GetInstance call builds a fresh form. Printing builds a
' SpreadsheetGear print document for either the whole workbook or only the active sheet, and holds
' the view's lock while the document is in use. Saving reformats every worksheet, asks for a file
' name built from ReportBuilder fields, writes an Open XML workbook and closes the form.
Imports System.IO
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

Public NotInheritable Class WorkbookForm
    ''' <summary>
    ''' The instance GetInstance returns; it is rebuilt whenever it is Nothing or already disposed.
    ''' </summary>
    Private Shared defaultInstance As WorkbookForm
    ''' <summary>
    ''' True only while GetInstance runs the constructor, so the new form registers itself as the
    ''' default without the entry-point check.
    ''' </summary>
    Private Shared initializingDefault As Boolean

    ''' <summary>
    ''' Receives this form on every resize through Form_Resize.
    ''' </summary>
    Private layoutRecorder As New ControlLayoutRecorder()
    Private alreadyDisposed As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Every instance, default or not, becomes a child of the AppHost default window.
        MdiParent = AppHost.GetInstance()

        ' A new form claims the default slot only when the slot is empty or disposed; otherwise
        ' the existing default is kept.
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            If initializingDefault Then
                defaultInstance = Me
            Else
                ' EntryPoint is Nothing when the process has no managed entry point, and the
                ' resulting exception is swallowed, leaving the slot unchanged.
                Try
                    ' For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        defaultInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        'Add any initialization after the InitializeComponent() call.
        If Not Me.DesignMode Then
            ' Called directly with Nothing arguments so the view setup and focus run once at
            ' construction, outside the designer.
            InitializeView(Nothing, Nothing)
            FocusWorkbook(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Lazily creates the default; the flag makes the constructor store itself, and the assignment
    ''' after it stores the same object.
    ''' </summary>
    Public Shared Function GetInstance() As WorkbookForm
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            initializingDefault = True
            defaultInstance = New WorkbookForm()
            initializingDefault = False
        End If
        Return defaultInstance
    End Function

    ''' <summary>
    ''' Passing Nothing, as CloseForm does, forces the next GetInstance call to build a new form.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal MyInstance As WorkbookForm)
        defaultInstance = MyInstance
    End Sub

    ''' <summary>
    ''' Runs on each resize and once from the constructor, returning keyboard input to the workbook
    ''' view.
    ''' </summary>
    Private Sub FocusWorkbook(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        WorkbookHost.Focus()
    End Sub

    ''' <summary>
    ''' Acts on the default instance, except that PrintActiveSheet receives this form's own view.
    ''' </summary>
    Public Sub PrintWorkbook(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        On Error GoTo ErrorHandler

        ' Selects from cell (1, 1) to the view's RowLimit and ColumnLimit and sets the sheet title
        ' before the print dialog opens.
        GetInstance().WorkbookHost.SelectRange(1, 1, GetInstance().WorkbookHost.RowLimit, GetInstance().WorkbookHost.ColumnLimit)
        GetInstance().WorkbookHost.SheetTitle(ReportBuilder.DOC_ID & ":2019.X")

        PrintActiveSheet(WorkbookHost)

        ' After printing, the selection shrinks to one cell: row 5 at ColumnLimit.
        GetInstance().WorkbookHost.SelectRange(5, GetInstance().WorkbookHost.ColumnLimit, 5, GetInstance().WorkbookHost.ColumnLimit)

        GetInstance().WorkbookHost.Focus()

        Exit Sub

' Errors end here. The loader's error fields are read and the error message is shown.
ErrorHandler:
        Dim lLine As Integer
        lLine = ConfigFileLoader.ErrorLine
        Dim errorState As Boolean = ConfigFileLoader.ErrorState
        MessageBox.Show(Me, Err.Description, "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    ''' <summary>
    ''' The default slot is cleared only after Close, and the host menus are refreshed last so they
    ''' reflect the closed child.
    ''' </summary>
    Public Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        ConfigFileLoader.StatusText = String.Empty

        MainForm4.GetInstance().WindowState = FormWindowState.Maximized
        Me.Close()
        SetInstance(Nothing)
        AppHost.GetInstance().RefreshMenus()
    End Sub

    Private Sub CopyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click
        WorkbookHost.CopySelection()
    End Sub

    Private Sub CutMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutMenuItem.Click
        WorkbookHost.CutSelection()
    End Sub

    ''' <summary>
    ''' Handles Activated rather than Load, so the default instance is maximized and the parent
    ''' caption reset on every activation.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        GetInstance().WindowState = FormWindowState.Maximized
        MdiParent.Text = "Контракты"
    End Sub

    Private Sub Form_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.layoutRecorder.ReportFormName(Me)
    End Sub

    Private Sub Form_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
    End Sub

    Private Sub ExecuteMenuItem_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles ExecuteMenuItem.Click
        ' No folder is given, so Help.exe is located through the current directory and the system
        ' search path.
        Shell("Help.exe", AppWinStyle.NormalFocus)
    End Sub

    Private Sub PasteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteMenuItem.Click
        WorkbookHost.PasteSelection()
    End Sub

    ''' <summary>
    ''' PrintFlag stays 1 for the whole save and is reset at Finish; DoEvents processes pending
    ''' window messages after it is set.
    ''' </summary>
    Public Sub SaveWorkbook(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveMenuItem.Click
        On Error GoTo ErrorHandler
        Dim startDirectory As String

        startDirectory = CurDir()
        ReportBuilder.PrintFlag = 1
        Application.DoEvents()

        Dim ActiveSheetIndex As Integer
        Dim i As Integer
        Dim theSheets As IWorksheets
        Dim theWindowInfo As IWorksheetWindowInfo

        ActiveSheetIndex = 0

        theSheets = WorkbookHost.ActiveWorkbook.Worksheets
        theWindowInfo = WorkbookHost.ActiveWorksheetWindowInfo
        ' PageNumber holds the sheet count and bounds the loop below.
        WorkbookHost.PageNumber = theSheets.Count

        ' Index is zero-based, matching the theSheets.Item call that restores the active sheet
        ' after the loop.
        ActiveSheetIndex = WorkbookHost.ActiveWorksheet.Index

        i = 0
        For i = 1 To WorkbookHost.PageNumber

            ' The counter is 1-based and sheet indexes 0-based; with 3 sheets, Item(0), Item(1)
            ' and Item(2) are visited.
            WorkbookHost.ActiveWorksheet = theSheets.Item(i - 1)
            WorkbookHost.HeadingsVisible = True
            WorkbookHost.ShowHeadings = True

            ' Selects from row 4 down to row number UsedRange.RowCount, so a sheet whose used
            ' range has 40 rows gets rows 4 to 40 set to size 11.
            WorkbookHost.SelectRange(4, -1, WorkbookHost.ActiveWorksheet.UsedRange.RowCount, -1)

            WorkbookHost.SetFontSize(11)

        Next i

        WorkbookHost.ActiveWorksheet = theSheets.Item(ActiveSheetIndex)

        SaveDialog.Title = "Выберите папку для сохранения документа"

        ' The dialog opens in the last folder saved to, or in TargetName when nothing was saved
        ' yet or the last folder was cleared.
        If Len(ReportBuilder.LastPath) <> 0 Then
            SaveDialog.InitialDirectory = ReportBuilder.LastPath
        Else
            SaveDialog.InitialDirectory = ReportBuilder.TargetName
        End If

        ' Example: DOC_ID "D1" and ReportName "R" give "D1_R00headfont ", and month text "M_1"
        ' then makes "D1_R00headfont  M_1.25.xlsx".
        SaveDialog.FileName = ReportBuilder.DOC_ID & "_" & ReportBuilder.ReportName

        ' Removes every occurrence of "АКТ_", not only a leading one.
        SaveDialog.FileName = SaveDialog.FileName.Replace("АКТ_", String.Empty)

        SaveDialog.FileName = LTrim(SaveDialog.FileName & "00headfont ")

        ' Only indexes 1 to ItemCount2 pick an item; any other index leaves MonthDocText as it
        ' was.
        If ReportBuilder.SelectedIndex > 0 And ReportBuilder.SelectedIndex <= ReportBuilder.ItemCount2 Then
            ReportBuilder.MonthDocText = ReportBuilder.Items(ReportBuilder.SelectedIndex)
            ' A slash would otherwise be read as a folder separator inside the file name.
            If InStr(ReportBuilder.MonthDocText, "/") <> 0 Then ReportBuilder.MonthDocText = ReportBuilder.MonthDocText.Replace("/"c, "_"c)
            If InStr(ReportBuilder.MonthDocText, "-") <> 0 Then ReportBuilder.MonthDocText = ReportBuilder.MonthDocText.Replace("-"c, "_"c)
        End If

        ' With empty month text the name gets no month part.
        If Len(ReportBuilder.MonthDocText) <> 0 Then SaveDialog.FileName = SaveDialog.FileName & " " & ReportBuilder.MonthDocText & ".25"

        SaveDialog.FileName = SaveDialog.FileName & ".xlsx"

        SaveDialog.Filter = "xls files (*.xlsx)|*.xlsx"

        If (SaveDialog.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
            WorkbookHost.ActiveWorkbook.SaveAs(SaveDialog.FileName, FileFormat.OpenXMLWorkbook)
            ' Keeps the path up to and including the last backslash, so "X:\Out\a.xlsx" gives
            ' "X:\Out\"; it is cleared when that folder cannot be found.
            ReportBuilder.LastPath = Strings.Left(SaveDialog.FileName, InStrRev(SaveDialog.FileName, "\"))

            If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.LastPath) Then ReportBuilder.LastPath = String.Empty

        End If

' Reached after the dialog whether or not the user saved, and from the error handler when its
' condition holds.
Finish:
        ReportBuilder.PrintFlag = 0
        Me.Close()
        Exit Sub

ErrorHandler:
        MessageBox.Show(Me, Err.Description, "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Error)
        If ConfigFileLoader.ErrorLine = CInt(ConfigFileLoader.ErrorState) Then GoTo Finish
    End Sub

    Public Sub ExportWorkbook(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        ExportWorkbookAs(False, String.Empty)
    End Sub

    ''' <summary>
    ''' True prints only the active sheet straight to a PDF path in folderPath; False shows the
    ''' print dialog for the whole workbook, which is what ExportButton passes.
    ''' </summary>
    Public Sub ExportWorkbookAs(ByVal toFile As Boolean, ByVal folderPath As String)
        If toFile Then
            PrintToFile(WorkbookHost, folderPath, ":2019.X")
            Exit Sub
        End If
        PrintWithDialog(WorkbookHost, ":2019.X")
    End Sub

    ''' <summary>
    ''' The lock is taken inside Try and released in Finally, so it is freed even when the dialog or
    ''' printing throws.
    ''' </summary>
    Private Sub PrintWithDialog(ByRef WorkbookView As WorkbookView, ByVal DocNameID As String)
        Try
            WorkbookView.GetLock()
            Using doc = GetWorkbookPrintDocument(WorkbookView.ActiveWorkbook)
                ' Create and set up the PrintDialog.  Note that the 
                ' .Net 2.0 PrintDialog control is broken in 64 bit and
                ' a Form based control is used as a workaround.
                Dim print_dialog = New PrintDialog()
                print_dialog.Document = doc
                ' IntPtr.Size above 4 means a 64-bit process, where the extended dialog is used.
                If IntPtr.Size > 4 Then print_dialog.UseEXDialog = True

                doc.DocumentName = ReportBuilder.DOC_ID & DocNameID
                If print_dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then doc.Print()
            End Using
        Catch e As Exception
            MessageBox.Show(Me, e.Message, "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            WorkbookView.ReleaseLock()
        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' No dialog appears: output goes to the printer named by PrinterNameFile with PrintToFile set,
    ''' so DOC_ID "D1" writes "D1_2019.X.pdf" in folderPath.
    ''' </summary>
    Private Sub PrintToFile(ByRef WorkbookView As WorkbookView, ByVal folderPath As String, ByVal DocNameID As String)
        Try
            WorkbookView.GetLock()
            Using doc = GetCurrentSheetPrintDocument(WorkbookView.ActiveWorkbook)
                doc.DocumentName = ReportBuilder.DOC_ID & DocNameID

                doc.PrinterSettings.PrinterName = ReportBuilder.PrinterNameFile

                doc.PrinterSettings.PrintToFile = True

                ' The file name is DocumentName, which already starts with DOC_ID, with ":" changed
                ' to "_", plus ".pdf".
                doc.PrinterSettings.PrintFileName = Path.Combine(folderPath, doc.DocumentName.Replace(":"c, "_"c) & ".pdf")

                doc.Print()
            End Using
        Catch e As Exception
            MessageBox.Show(Me, e.Message, "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            WorkbookView.ReleaseLock()
        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' GetLock sits before Try, so ReleaseLock in Finally runs only once the lock was obtained; the
    ''' document already carries its name from GetCurrentSheetPrintDocument.
    ''' </summary>
    Private Sub PrintActiveSheet(ByRef WorkbookView As WorkbookView)
        WorkbookView.GetLock()
        Try
            Using doc = GetCurrentSheetPrintDocument(WorkbookView.ActiveWorkbook)
                ' Create and set up the PrintDialog.  Note that the 
                ' .Net 2.0 PrintDialog control is broken in 64 bit and
                ' a Form based control is used as a workaround.
                Dim print_dialog = New PrintDialog()
                print_dialog.Document = doc
                If IntPtr.Size > 4 Then print_dialog.UseEXDialog = True

                If print_dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then doc.Print()
            End Using
        Catch e As Exception
            MessageBox.Show(Me, e.Message, "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            WorkbookView.ReleaseLock()
        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' Public counterpart of PrintWithDialog that always uses the ":2019.X" name suffix.
    ''' </summary>
    Public Sub PrintWorkbookView(ByRef WorkbookView As WorkbookView)
        WorkbookView.GetLock()
        Try
            ' Create the workbook print document.

            Using doc = GetWorkbookPrintDocument(WorkbookView.ActiveWorkbook)
                ' Create and set up the PrintDialog.  Note that the 
                ' .Net 2.0 PrintDialog control is broken in 64 bit and
                ' a Form based control is used as a workaround.
                Dim print_dialog = New PrintDialog()
                print_dialog.Document = doc
                If IntPtr.Size > 4 Then print_dialog.UseEXDialog = True

                doc.DocumentName = ReportBuilder.DOC_ID & ":2019.X"
                If print_dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then doc.Print()
            End Using
        Catch e As Exception
            MessageBox.Show(Me, e.Message, "Ошибка", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            WorkbookView.ReleaseLock()
        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' Wraps only the active sheet; CType throws InvalidCastException if that sheet is not a
    ''' worksheet.
    ''' </summary>
    Private Function GetCurrentSheetPrintDocument(ByVal workbook As IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        Dim printables As List(Of IPrintable) = New List(Of IPrintable)()
        Dim activeSheet As IWorksheet = CType(workbook.ActiveSheet, IWorksheet)
        printables.Add(activeSheet)

        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(printables) With {.DocumentName = ReportBuilder.DOC_ID & ":2019.X"}
    End Function

    ''' <summary>
    ''' The whole workbook is the single printable, so every sheet prints; callers set DocumentName
    ''' themselves.
    ''' </summary>
    Private Function GetWorkbookPrintDocument(ByVal workbook As IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        Dim printables As List(Of IPrintable) = New List(Of IPrintable)()
        printables.Add(workbook)

        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(printables)
    End Function

    Private Sub ZoomChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomPicker.ValueChanged
        ' Sets zoom on the active worksheet's window info only, so other sheets keep their own
        ' zoom.
        WorkbookHost.ActiveWorksheetWindowInfo.Zoom = Convert.ToInt32(ZoomPicker.Value)
    End Sub

    ''' <summary>
    ''' Routes the menu through the default instance's PrintWorkbook, sharing the PrintButton path.
    ''' </summary>
    Private Sub PrintMenuItem_Click(sender As Object, e As EventArgs) Handles PrintMenuItem.Click
        GetInstance().PrintWorkbook(Nothing, New EventArgs())
    End Sub

End Class
