' Hosts a SpreadsheetGear workbook view as an MDI child window and lets the user print it, export
' it and edit its cells. A shared default instance, reached through GetInstance and cleared
' through SetInstance, is the object most handlers act on. Printing methods lock the view, build a
' print document from the active sheet or the whole workbook, and release the lock in Finally. The
' export and recompute handlers read and write shared ReportBuilder state, and their error paths
' branch on ConfigFileLoader.ErrorNumber.
Imports SpreadsheetGear
Imports System.Runtime.InteropServices
Imports System.IO

Partial Public NotInheritable Class WorkbookForm4

#Region "Declaration Section"

    ''' <summary>
    ''' Default instance shared by all callers; GetInstance rebuilds it after disposal, and
    ''' OnCloseClick clears it with SetInstance(Nothing).
    ''' </summary>
    Shared m_vb6FormDefInstance As WorkbookForm4
    ''' <summary>
    ''' True only while GetInstance is running New, so the constructor can register the new object
    ''' as the default instance.
    ''' </summary>
    Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Builds a new form only when there is no default instance or the old one is disposed;
    ''' otherwise every call returns the same object.
    ''' </summary>
    Shared Function GetInstance() As WorkbookForm4
        If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
            m_InitializingDefInstance = True
            m_vb6FormDefInstance = New WorkbookForm4()
            m_InitializingDefInstance = False
        End If
        GetInstance = m_vb6FormDefInstance
    End Function

    ''' <summary>
    ''' Passing Nothing makes the next GetInstance call construct a fresh form.
    ''' </summary>
    Shared Sub SetInstance(oFrm As WorkbookForm4)
        m_vb6FormDefInstance = oFrm
    End Sub

#End Region 'Declaration Section

#Region "Initialization of Form"

    Dim layoutRecorder As ControlLayoutRecorder = New ControlLayoutRecorder
    Dim disposedValue As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        MdiParent = AppHost.GetInstance()
        ' A form built outside GetInstance becomes the default only if it is the entry point's
        ' type; any exception in that check, such as a missing entry point, leaves the default
        ' unset.
        If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        ' LoadForm runs during construction rather than on the Load event, and is skipped in the
        ' designer.
        If Not Me.DesignMode Then
            LoadForm(Nothing, Nothing)
        End If
    End Sub

#End Region

#Region "Form Event"
    Private Sub form_activate(sender As Object, e As EventArgs) Handles Me.Activated
        ' Each activation retitles the MDI host and maximizes the default instance, which is not
        ' necessarily Me.
        Me.MdiParent.Text = "Trial Balance"
        GetInstance().WindowState = FormWindowState.Maximized

    End Sub

    Private Sub Form_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        layoutRecorder.ReportFormName(Me)
    End Sub

    ''' <summary>
    ''' A second Resize handler; both run on every resize, and this one returns keyboard focus to
    ''' the workbook view.
    ''' </summary>
    Private Sub Form_ResizeFocus(sender As Object, e As EventArgs) Handles Me.Resize
        WorkbookPanel.Focus()
    End Sub

    Private Sub Form_Closed(sender As Object, e As EventArgs) Handles Me.Closed
    End Sub

    ''' <summary>
    ''' Handles ReloadButton and is also run by the Print menu. It finds the first row whose column
    ''' 1 text contains a marker string, passes that row to NoOpIntSetting, sets the sheet title,
    ''' selects the whole grid, sets the print area and page fitting, then shows the print dialog
    ''' for the active sheet.
    ''' </summary>
    Public Sub LoadWorkbook(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReloadButton.Click
        Dim i As Integer
        On Error GoTo LoadWorkbook_err
        ' Binary comparison makes the match case-sensitive; if no row matches, NoOpIntSetting is
        ' not called.
        For i = 1 To WorkbookPanel.RowLimit
            If InStr(1, WorkbookPanel.GetCellValueText(i, 1), StringTable.GetText(1771297286), CompareMethod.Binary) > 0 Then
                GetInstance().WorkbookPanel.NoOpIntSetting(i)
                Exit For
            End If
        Next
        GetInstance().WorkbookPanel.SheetTitle(ReportBuilder.TypedTitle & StringTable.GetText(1771297384))
        GetInstance().WorkbookPanel.SelectRange(1, 1, GetInstance().WorkbookPanel.RowLimit, GetInstance().WorkbookPanel.ColumnLimit)
        GetInstance().WorkbookPanel.PrintArea(GetInstance().WorkbookPanel.CellText)
        GetInstance().WorkbookPanel.SetFitToPages(400, True, 1, 1)
        ' PrintActiveSheet catches its own exceptions, so they never reach LoadWorkbook_err; the
        ' steps below run after the dialog closes, printed or cancelled.
        PrintActiveSheet(WorkbookPanel)
        ' Leaves a single cell selected, at row 5 in the last column.
        GetInstance().WorkbookPanel.SelectRange(5, GetInstance().WorkbookPanel.ColumnLimit, 5, GetInstance().WorkbookPanel.ColumnLimit)
        GetInstance().WorkbookPanel.Focus()
        Exit Sub

' Any error ends the method with the error message.
LoadWorkbook_err:
        MessageBox.Show(Me, Err.Description, StringTable.GetText(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        If ConfigFileLoader.ErrorNumber = ConfigFileLoader.ErrorHandled Then
            Exit Sub
        End If
    End Sub
#End Region

#Region "Button Event"
    ''' <summary>
    ''' Restores the main form from SavedWindowState (1 means minimized, any other value maximized),
    ''' closes this form, then clears the default instance so a later GetInstance builds a new one.
    ''' </summary>
    Public Sub OnCloseClick(ByVal sender As Object, _
                              ByVal e As System.EventArgs) Handles CloseButton.Click
        ReportBuilder.Scheme = String.Empty
        If ReportBuilder.SavedWindowState = 1 Then
            MainForm4.GetInstance().WindowState = FormWindowState.Minimized
        Else
            MainForm4.GetInstance().WindowState = FormWindowState.Maximized
        End If
        Me.Close()
        SetInstance(Nothing)
        Call AppHost.GetInstance().RefreshMenus()

    End Sub

    Private Sub CopyMenuItem_Click(sender As Object, e As EventArgs) Handles CopyMenuItem.Click
        WorkbookPanel.CopySelection()
    End Sub

    Private Sub PasteMenuItem_Click(sender As Object, e As EventArgs) Handles PasteMenuItem.Click
        WorkbookPanel.PasteSelection()
    End Sub


#End Region

#Region "MenuStrip Event"

    Private Sub RunMenuItem_Click(sender As Object, e As EventArgs) Handles RunMenuItem.Click
        ' Starts Windows Explorer and returns at once without waiting for it.
        Shell("explorer.exe", AppWinStyle.NormalFocus)
    End Sub

    Private Sub CutMenuItem_Click(sender As Object, e As EventArgs) Handles CutMenuItem.Click
        WorkbookPanel.CutSelection()
    End Sub
#End Region

#Region "Export Event"
    ''' <summary>
    ''' Turns headings on for every worksheet, suggests a file name built from report state, and
    ''' saves as an OpenXML workbook if the user confirms. The form closes afterwards whether the
    ''' dialog was confirmed or cancelled.
    ''' </summary>
    Public Sub SaveWorkbook(ByVal sender As Object, _
                            ByVal e As System.EventArgs) Handles OptionsMenuItem.Click
        Dim iActiveSheet As Integer
        Dim strCurrentDirectory As String
        Dim i As Integer

        On Error GoTo exportSPG2_err

        Dim errorNum As Single = 0

        ' The working directory is captured so it can be restored at exit, since the save dialog
        ' can change it.
        strCurrentDirectory = CurDir()
        System.Windows.Forms.Application.DoEvents()

        On Error GoTo exportSPG2_err

        strCurrentDirectory = CurDir()

        iActiveSheet = 0


        Dim worksheets As IWorksheets = WorkbookPanel.ActiveWorkbook.Worksheets
        Dim wi As IWorksheetWindowInfo = WorkbookPanel.ActiveWorksheetWindowInfo
        ' PageNumber holds the sheet count and bounds the loop below.
        WorkbookPanel.PageNumber = worksheets.Count
        ' Index is zero-based, matching the worksheets(i - 1) lookups, so it can be used directly
        ' to restore the active sheet.
        iActiveSheet = WorkbookPanel.ActiveWorksheet.Index

        i = 0
        ' Each sheet is made active in turn so the heading settings are applied while every sheet
        ' is active.
        For i = 1 To WorkbookPanel.PageNumber
            WorkbookPanel.ActiveWorksheet = worksheets(i - 1)
            WorkbookPanel.HeadingsVisible = True
            WorkbookPanel.ShowHeadings = True
        Next
        WorkbookPanel.ActiveWorksheet = worksheets(iActiveSheet)
        SaveDialog.Title = "Trial Balance Sheet Export"

        ' Starts in the last folder the user saved to, or BasePath when none is recorded.
        If Len(ReportBuilder.LastSelectedBrowseDir) <> 0 Then
            SaveDialog.InitialDirectory = ReportBuilder.LastSelectedBrowseDir
        Else
            SaveDialog.InitialDirectory = ReportBuilder.BasePath
        End If

        SaveDialog.FileName = ReportBuilder.TypedTitle + StringTable.GetText(1771173413) + ReportBuilder.ReportName
        SaveDialog.FileName = SaveDialog.FileName.Replace(StringTable.GetText(1771302899), String.Empty)

        SaveDialog.FileName = LTrim(SaveDialog.FileName + StringTable.GetText(1771296474))

        ' WarehouseName is refreshed only when SelectedIndex lies in 1 to CurrentIndex; otherwise
        ' its earlier value is used. Slashes and dashes become underscores, so "North/East-2"
        ' becomes "North_East_2".
        If ReportBuilder.SelectedIndex > 0 And ReportBuilder.SelectedIndex <= ReportBuilder.CurrentIndex Then
            ReportBuilder.WarehouseName = ReportBuilder.InputLines(ReportBuilder.SelectedIndex)
            If (InStr(ReportBuilder.WarehouseName, "/")) Then
                ReportBuilder.WarehouseName = ReportBuilder.WarehouseName.Replace("/"c, "_"c)
            End If
            If (InStr(ReportBuilder.WarehouseName, "-")) Then
                ReportBuilder.WarehouseName = ReportBuilder.WarehouseName.Replace("-"c, "_"c)
            End If
        End If

        ' A non-empty warehouse name goes after a space with a trailing dot, before the suffix
        ' text appended next, for example "TB" becomes "TB North_East_2." plus the suffix.
        If Len(ReportBuilder.WarehouseName) <> 0 Then
            SaveDialog.FileName = SaveDialog.FileName + " " + ReportBuilder.WarehouseName + "."
        End If

        SaveDialog.FileName = SaveDialog.FileName + StringTable.GetText(1771094246)

        SaveDialog.Filter = StringTable.GetText(1771124008)

        If (SaveDialog.ShowDialog() = DialogResult.OK) Then
            WorkbookPanel.ActiveWorkbook.SaveAs(SaveDialog.FileName, SpreadsheetGear.FileFormat.OpenXMLWorkbook)
            ' Keeps the path up to and including the last backslash, so "C:\Reports\TB.xlsx" gives
            ' "C:\Reports\"; with no backslash InStrRev returns 0 and the result is empty.
            ReportBuilder.LastSelectedBrowseDir = Microsoft.VisualBasic.Left(SaveDialog.FileName, InStrRev(SaveDialog.FileName, "\", -1, CompareMethod.Binary))
            If (ReportBuilder.FileOrDirectoryExists(ReportBuilder.LastSelectedBrowseDir) = False) Then
                ReportBuilder.LastSelectedBrowseDir = String.Empty
            End If
        End If

exportExit:
        ReportBuilder.PrintToFileFlag = 0
        Me.Close()

        ' ChDrive uses only the drive letter of the saved path; ChDir then restores the folder
        ' itself.
        ChDrive(strCurrentDirectory)
        ChDir(strCurrentDirectory)
        Exit Sub

exportSPG2_err:
        ' The number is kept in a Single and converted with CInt for ErrorToString.
        errorNum = Err.Number
        ' Every error shows this message. The handled one then closes the form and restores the
        ' directory at exportExit; the others restore the directory and skip the close.
        MessageBox.Show(StringTable.GetText(1771061197) + ErrorToString(CInt(errorNum)) + StringTable.GetText(1771296295) + CStr(errorNum), "", MessageBoxButtons.OK)
        If ConfigFileLoader.ErrorNumber = ConfigFileLoader.ErrorHandled Then
            GoTo exportExit
        End If
        ChDrive(strCurrentDirectory)
        ChDir(strCurrentDirectory)
    End Sub
#End Region


#Region "Print/Print Preview Function"

    Public Sub OnPrintButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintPreback.Click
        ' The toolbar print button prints the whole workbook through the dialog.
        PrintOrExport(False)
    End Sub
    ''' <summary>
    ''' When usesFileName is True, the active sheet goes straight to a file and the fileName
    ''' argument is used as the output folder; otherwise the whole workbook is printed through the
    ''' dialog.
    ''' </summary>
    Public Sub PrintOrExport(ByVal usesFileName As Boolean, Optional ByVal fileName As String = "")

        If usesFileName Then
            PrintSheetToFile(WorkbookPanel, fileName, StringTable.GetText(1771297384))
        Else
            PrintWithDialog(WorkbookPanel, StringTable.GetText(1771297384))
        End If

    End Sub

    ''' <summary>
    ''' Lock, build the document, ask for a printer and print; the Return in Catch still runs
    ''' Finally, so the lock is released on error, cancel or success.
    ''' </summary>
    Private Sub PrintWithDialog(ByRef wb As SpreadsheetGear.Windows.Forms.WorkbookView, ByVal format As String)
        Try
            wb.GetLock()
            Using document As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = GetPrintDocumentsForWorkbook(wb.ActiveWorkbook)
                Dim printDialog As New PrintDialog()
                printDialog.Document = document
                ' IntPtr.Size is 8 in a 64-bit process, where the newer-style print dialog is
                ' used.
                If IntPtr.Size > 4 Then
                    printDialog.UseEXDialog = True
                End If
                document.DocumentName = ReportBuilder.TypedTitle + format
                If printDialog.ShowDialog(Me) = DialogResult.OK Then
                    document.Print()
                End If
            End Using
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, StringTable.GetText(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        Finally
            wb.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Prints the active sheet with no dialog to LocalPrinter, redirected to a file at inputDir
    ''' combined with DocumentName plus a suffix text, for example "C:\Out" and "TB" plus the name
    ''' text give "C:\Out\TB…" with that suffix.
    ''' </summary>
    Private Sub PrintSheetToFile(ByRef wb As SpreadsheetGear.Windows.Forms.WorkbookView, ByVal inputDir As String, ByVal fileName As String)
        Try
            wb.GetLock()
            Using document As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = GetPrintDocument(wb.ActiveWorkbook)
                document.DocumentName = ReportBuilder.TypedTitle + fileName
                document.PrinterSettings.PrinterName = ReportBuilder.LocalPrinter
                document.PrinterSettings.PrintToFile = True
                document.PrinterSettings.PrintFileName = System.IO.Path.Combine(inputDir, document.DocumentName + StringTable.GetText(1771095705))
                document.Print()
            End Using
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, StringTable.GetText(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        Finally
            wb.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Prints the active sheet.
    ''' </summary>
    ''' <param name="wb">The wb.</param>
    Public Sub PrintActiveSheet(ByRef wb As SpreadsheetGear.Windows.Forms.WorkbookView)
        ' GetLock runs before Try, so if it throws, Finally does not call ReleaseLock on a lock
        ' that was never taken.
        wb.GetLock()

        Try
            Using document As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = GetPrintDocument(wb.ActiveWorkbook)
                Dim printDialog As New PrintDialog()
                printDialog.Document = document
                If IntPtr.Size > 4 Then
                    printDialog.UseEXDialog = True
                End If
                document.DocumentName = ReportBuilder.TypedTitle + StringTable.GetText(1771297384)
                If printDialog.ShowDialog(Me) = DialogResult.OK Then
                    document.Print()
                End If
            End Using
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, StringTable.GetText(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        Finally
            wb.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Prints the whole workbook.
    ''' </summary>
    ''' <param name="wb">The wb.</param>
    Public Sub PrintActiveWorkbook(ByRef wb As SpreadsheetGear.Windows.Forms.WorkbookView)
        ' Same flow as PrintActiveSheet, but the document covers every sheet of the workbook.
        wb.GetLock()

        Try
            Using document As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = GetPrintDocumentsForWorkbook(wb.ActiveWorkbook)
                Dim printDialog As New PrintDialog()
                printDialog.Document = document
                If IntPtr.Size > 4 Then
                    printDialog.UseEXDialog = True
                End If
                document.DocumentName = ReportBuilder.TypedTitle + StringTable.GetText(1771297384)
                If printDialog.ShowDialog(Me) = DialogResult.OK Then
                    document.Print()
                End If
            End Using
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, StringTable.GetText(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        Finally
            wb.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' Gets the print document for the active sheet of a workbook.
    ''' </summary>
    ''' <param name="workbook">The workbook.</param>
    ''' <returns>SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument.</returns>
    Private Function GetPrintDocument(ByVal workbook As SpreadsheetGear.IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        ' The only printable is the active sheet, so other sheets are left out.
        Dim printables As New List(Of SpreadsheetGear.IPrintable)()
        Dim sheet As SpreadsheetGear.IWorksheet = workbook.ActiveSheet
        printables.Add(sheet)
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(printables)
    End Function
    ''' <summary>
    ''' Gets the print document for workbook.
    ''' </summary>
    ''' <param name="workbook">The workbook.</param>
    ''' <returns>SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument.</returns>
    Private Function GetPrintDocumentsForWorkbook(ByVal workbook As SpreadsheetGear.IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        Dim printables As New List(Of SpreadsheetGear.IPrintable)()
        ' Passing the workbook itself as the printable prints all of its sheets.
        printables.Add(workbook)
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(printables)
    End Function
#End Region


#Region "Utility functions"
    Private Sub c_vScroll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoomUpDown.ValueChanged
        ' CInt rounds the up-down control's Decimal value to a whole zoom percentage.
        WorkbookPanel.ActiveWorksheetWindowInfo.Zoom = CInt(ZoomUpDown.Value)
    End Sub

    Private Sub c_hScroll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintPreback.Click

    End Sub

    Private Sub PrintMenuItem_Click(sender As Object, e As EventArgs) Handles PrintMenuItem.Click
        ' Runs LoadWorkbook on the default instance, not necessarily on Me.
        GetInstance().LoadWorkbook(Nothing, New System.EventArgs())
    End Sub

    Private Sub RunButton_Click(sender As Object, e As EventArgs) Handles RunButton.Click
        ' The prompt defaults to the second button, so pressing Enter picks No and skips the
        ' recompute.
        ConfigFileLoader.ErrorMessage = StringTable.GetText(1771296267)
        If CStr(MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetText(1771296649), MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2)) <> MsgBoxResult.No Then
            Dim i As Int16
            Dim itemIndex As Int16
            Dim dScale As Double
            ' dScale is reset to 1 for each item, so an item whose last denominator is zero keeps
            ' its values unscaled.
            dScale = 0
            ' Items are numbered from 1; an item with empty text is skipped, because a zero length
            ' converts to False.
            For itemIndex = 1 To ReportBuilder.ItemCount
                ReportBuilder.ActiveIndex = itemIndex
                If Len(ReportBuilder.ItemTexts(itemIndex)) Then
                    ' LoadRecords and SaveRecords bracket the row updates for the item set in
                    ' ActiveIndex.
                    ReportBuilder.LoadRecords()
                    dScale = 1
                    ' Rows ItemGroups(itemIndex) to CurrentIndex form one item's layers.
                    ' Denominators holds running totals and the last row carries the book total.
                    For i = ReportBuilder.ItemGroups(itemIndex) To ReportBuilder.CurrentIndex

                        ' The factor comes from the item's last row, which is scaled only in the
                        ' final pass, so every row uses the same factor. Example: last balance 500
                        ' and last denominator 400 give 1.25, so totals 100, 250, 400 become 125,
                        ' 312.5, 500.
                        If ReportBuilder.Denominators(ReportBuilder.CurrentIndex) <> 0 Then
                            dScale = (ReportBuilder.Balances(ReportBuilder.CurrentIndex) / ReportBuilder.Denominators(ReportBuilder.CurrentIndex))
                        End If
                        ReportBuilder.Denominators(i) = (ReportBuilder.Denominators(i) * dScale)

                        If i = ReportBuilder.ItemGroups(itemIndex) Then
                            ReportBuilder.Activities(i) = ReportBuilder.Denominators(i)
                        Else
                            ' Activity is the change between consecutive running totals; with the
                            ' example above it is 125, 187.5 and 187.5.
                            ReportBuilder.Activities(i) = ReportBuilder.Denominators(i) - ReportBuilder.Denominators(i - 1)
                        End If
                        ' With a zero denominator FallbackPrices keeps its earlier value, and a
                        ' zero activity likewise leaves Multipliers2 unchanged.
                        If ReportBuilder.Denominators(i) <> 0 Then
                            ReportBuilder.FallbackPrices(i) = (ReportBuilder.Balances(i) / ReportBuilder.Denominators(i))
                        End If

                        If ReportBuilder.Activities(i) <> 0 Then
                            ReportBuilder.Multipliers2(i) = (ReportBuilder.PrincipalBalances(i) / ReportBuilder.Activities(i))
                        End If
                        ' Deferred balances get the same factor as the denominators.
                        ReportBuilder.DeferredBalances(i) = ReportBuilder.DeferredBalances(i) * dScale
                    Next i
                    ReportBuilder.SaveRecords()
                End If
            Next itemIndex
        End If
    End Sub
#End Region

End Class
