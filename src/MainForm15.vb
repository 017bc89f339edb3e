' Hosts a workbook viewer as a child of the application's main window, and lets the user copy,
' cut, paste, zoom, delete sheets, save the workbook and print it. One instance is kept in a
' shared field. GetInstance builds a form when that field is empty or disposed, and CloseClick and
' SaveAs clear the field after closing so the next request builds a fresh form. SaveAs first walks
' every worksheet to show headings, unhide fixed rows and columns and set page fitting, then saves
' as an Open XML workbook and remembers the folder in ReportBuilder. PrintOrExport sets a title on
' the singleton's viewer and prints only the active sheet, either through a print dialog or
' straight to a file, and each print path holds the viewer's lock while it prints.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection
Imports SpreadsheetGear
Imports SpreadsheetGear.Drawing.Printing

Public NotInheritable Class MainForm15
    ''' <summary>
    ''' The single shared form; both Nothing and a disposed form make GetInstance build a new one.
    ''' </summary>
    Private Shared instance As MainForm15
    ''' <summary>
    ''' True only while GetInstance runs the constructor, so the constructor can tell a GetInstance
    ''' call from a plain New.
    ''' </summary>
    Private Shared instanceCreationInProgress As Boolean
    Private layoutRecorder As New ControlLayoutRecorder()
    Private disposedValue As Boolean = False

    <DebuggerNonUserCode()> _
    Public Sub New()
        ' This call is required by the Windows Form Designer.

        InitializeComponent()

        MdiParent = AppHost.GetInstance()

        ' Capture the first instance created as our singleton instance.
        If instance Is Nothing Then
            ' Setting the field here means that code run later in this constructor that calls
            ' GetInstance gets this form instead of starting another New.
            If instanceCreationInProgress Then
                ' We're currently inside the constructor of the first instance.  Note
                ' that it may be worthwhile to include some thread synchronization here,
                ' but ignore that for STA Windows Forms.
                instance = Me
            Else
                ' Without GetInstance, a form becomes the singleton only if its class declares the
                ' program's entry point; an error from this check, such as a missing entry point,
                ' leaves the field unset.
                Try
                    ' Check to see if this form is the startup form, and if so,
                    ' capture it as the singleton instance.
                    If Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        instance = Me
                    End If
                Catch
                    ' Ignore failure.
                End Try
            End If
        End If

        ' Skipped in the designer; otherwise the resize handler runs once with null arguments and
        ' the viewer takes focus.
        If Not Me.DesignMode Then
            MainForm15_Resize(Nothing, Nothing)
            Me.FocusViewer(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The flag is reset once New returns, and the field is then set to the new form whatever the
    ''' constructor stored.
    ''' </summary>
    Public Shared Function GetInstance() As MainForm15
        ' Observe singleton instances to enforce uniqueness.
        If instance Is Nothing OrElse instance.IsDisposed Then
            ' Create the instance in a critical section to enforce uniqueness.
            instanceCreationInProgress = True
            instance = New MainForm15()
            instanceCreationInProgress = False
        End If
        Return instance
    End Function
    ''' <summary>
    ''' Passing Nothing makes the next GetInstance create a new form.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal val As MainForm15)
        instance = val
    End Sub

    Public Sub CloseClick(ByVal sender As Object,
                          ByVal e As EventArgs) Handles CloseButton.Click

        ReportBuilder.Scheme = String.Empty

        ' A MainWindowMode of 1 minimizes the other main form; any other value maximizes it.
        If ReportBuilder.MainWindowMode = 1 Then
            MainForm4.GetInstance().WindowState = FormWindowState.Minimized
        Else
            MainForm4.GetInstance().WindowState = FormWindowState.Maximized
        End If

        Me.Close()

        ' Cleared after Close so GetInstance cannot hand back this closing form.
        MainForm15.SetInstance(Nothing)

        AppHost.GetInstance().WriteINIfile()
    End Sub

    Private Sub CopyMenuItem_Click(ByVal sender As Object,
                                   ByVal e As EventArgs) Handles CopyMenuItem.Click

        Viewer.CopySelection()

    End Sub

    Private Sub CutMenuItem_Click(ByVal sender As Object,
                                  ByVal e As EventArgs) Handles CutMenuItem.Click

        Me.Viewer.CutSelection()

    End Sub

    ''' <summary>
    '''   Resizing
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub RecordLayout(ByVal sender As Object,
                             ByVal e As EventArgs) Handles Me.Resize
        layoutRecorder.ReportFormName(Me)
    End Sub


    ''' <summary>
    '''   SetFocus on WorkbookView
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FocusViewer(ByVal sender As Object,
                            ByVal e As EventArgs) Handles Me.Resize
        ' Both this and RecordLayout handle Resize, and the constructor also calls this directly.
        Viewer.Focus()
    End Sub

    Private Sub RunMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RunMenuItem.Click

        ' Starts the command held in the StringTable entry in a normal focused window and returns
        ' without waiting for it to exit.
        Shell(StringTable.GetString(1771171977), AppWinStyle.NormalFocus, False)

    End Sub

    Private Sub PasteMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteMenuItem.Click

        Viewer.PasteSelection()

    End Sub

    Public Sub SaveAs(ByVal sender As Object, ByVal e As EventArgs) Handles SaveMenuItem.Click

        Dim workbook1 As SpreadsheetGear.IWorksheets
        Dim windowInfo As IWorksheetWindowInfo
        Dim wbNAME As String
        Dim savedDirectory As String = String.Empty
        Dim lastSHEET As Integer = 0

        On Error GoTo ErrorHandler

        ' Saved so CloseForm can restore the drive and directory, since the save dialog can change
        ' the current directory.
        savedDirectory = CurDir()
        workbook1 = Viewer.ActiveWorkbook.Worksheets
        windowInfo = Viewer.ActiveWorksheetWindowInfo

        ' PageNumber becomes the worksheet count, and PrintOrExport later loops over sheets 1 to
        ' PageNumber.
        Viewer.PageNumber = workbook1.Count

        ' Index is zero-based, the same as the workbook1 lookup that restores this sheet at the
        ' end.
        lastSHEET = Viewer.ActiveWorksheet.Index

        Dim sheetIND As Integer

        ' Each sheet is activated in turn so the heading, unhide and fit settings apply to it;
        ' with 3 sheets the loop activates items 0, 1 and 2.
        For sheetIND = 1 To Viewer.PageNumber

            Viewer.ActiveWorksheet = workbook1(sheetIND - 1)
            Viewer.HeadingsVisible = True
            Viewer.ShowHeadings = True

            Viewer.ActiveWorksheet.Cells("K:L").Columns.Hidden = False
            Viewer.ActiveWorksheet.Cells("3:5").Rows.Hidden = False

            Viewer.SetFitToPages(400, True, 1, 1)

        Next sheetIND

        Viewer.ActiveWorksheet = workbook1(0)

        wbNAME = String.Empty
        ' The input line after the current one is a sheet name, and '/' is not allowed in sheet
        ' names, so the line is compared in its dash form. If the first sheet has that name it is
        ' deleted before saving and the new first sheet is shown; otherwise the sheet active
        ' before the loop is restored.
        wbNAME = ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1).Replace("/"c, "-"c)

        If Viewer.ActiveWorksheet.Name = wbNAME Then
            Viewer.ActiveSheet.Delete()

            Viewer.ActiveWorksheet = workbook1(0)
        Else
            Viewer.ActiveWorksheet = workbook1(lastSHEET)
        End If
        SaveDialog.Title = StringTable.GetString(1771273420)
        ' Len of a non-empty string is nonzero and so counts as True; an empty last folder falls
        ' back to BasePath.
        If Len(ReportBuilder.LastSaveFolder) Then
            SaveDialog.InitialDirectory = ReportBuilder.LastSaveFolder
        Else
            SaveDialog.InitialDirectory = ReportBuilder.BasePath
        End If

        SaveDialog.FileName = ReportBuilder.FilePrefix & StringTable.GetString(1771173413) & ReportBuilder.ReportName
        ' '@' characters are stripped from the built name, and LTrim then drops any leading
        ' spaces.
        SaveDialog.FileName = SaveDialog.FileName.Replace("@", String.Empty)

        SaveDialog.FileName = LTrim(SaveDialog.FileName & StringTable.GetString(1771273248))

        ' The suffix part, wrapped by two StringTable strings, is added only when FileSuffix is
        ' non-empty, and always before the final extension string.
        If Len(ReportBuilder.FileSuffix) Then
            SaveDialog.FileName = SaveDialog.FileName & StringTable.GetString(1771147208) & ReportBuilder.FileSuffix & StringTable.GetString(1771302698)
        End If

        SaveDialog.FileName = SaveDialog.FileName & StringTable.GetString(1771094246)

        SaveDialog.Filter = StringTable.GetString(1771124008)

        If SaveDialog.ShowDialog() = DialogResult.OK Then

            Viewer.ActiveWorkbook.SaveAs(SaveDialog.FileName,
                                         SpreadsheetGear.FileFormat.OpenXMLWorkbook)

            ' The saved path is cut after the last occurrence of the StringTable string; a result
            ' that does not exist as a path is cleared, so the next save starts in BasePath.
            ReportBuilder.LastSaveFolder = Strings.Left(SaveDialog.FileName, InStrRev(SaveDialog.FileName, StringTable.GetString(1771165662)))

            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.LastSaveFolder) = False Then
                ReportBuilder.LastSaveFolder = String.Empty
            End If
        End If

' Reached after a save, after a cancelled dialog, or after an error flagged by ConfigFileLoader;
' in each case the form closes.
CloseForm:
        Me.Close()
        MainForm15.SetInstance(Nothing)
        ' ChDrive uses the first letter of the saved path, and ChDir then restores the full
        ' directory.
        ChDrive(savedDirectory)
        ChDir(savedDirectory)
        Exit Sub


ErrorHandler:
        ' Any other error is shown, and the sub ends with the form still open.
        If ConfigFileLoader.ErrorCode = ConfigFileLoader.ErrorFlag Then
            GoTo CloseForm
        Else
            MessageBox.Show(Me, Err.Description, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Public Sub PrintClick(ByVal sender As Object, ByVal e As EventArgs) Handles PrintButton.Click

        Me.PrintOrExport(False, String.Empty)

    End Sub

    ''' <summary>
    ''' targetFolder is used only when printToFile is True.
    ''' </summary>
    Public Sub PrintOrExport(ByVal printToFile As Boolean,
                             ByVal targetFolder As String)
        Dim k As Integer
        Dim maxRowCount As Integer = 0

        k = 0

        On Error GoTo PrintOrExportEnd

        ' maxRowCount ends as the largest row count among active sheets, or 0 if none are active.
        For k = 1 To Viewer.PageNumber
            If Viewer.IsSheetActive(k) Then

                If ReportBuilder.SheetRowCounts(k) > maxRowCount Then
                    maxRowCount = ReportBuilder.SheetRowCounts(k)
                End If

            End If
        Next k

        If maxRowCount > 60 Then
            Math.Round((maxRowCount / 60) + 0.5)
        End If

        ' GetInstance builds a new form if the field was cleared or disposed, so these lines act
        ' on the singleton's viewer, which need not be Me.
        MainForm15.GetInstance.Viewer.SheetTitle(ReportBuilder.FilePrefix & StringTable.GetString(1771273229))
        ' True prints to a file in the folder targetFolder. False shows the print dialog.
        If printToFile Then
            ' PrintActiveSheet catches and shows its own exceptions, so PrintOrExportEnd only sees
            ' errors raised by the lines in this method.
            Me.PrintActiveSheet(Viewer, targetFolder, StringTable.GetString(1771283662))
        Else
            Me.PrintActiveSheet(Viewer)
        End If
        MainForm15.GetInstance.Viewer.SelectRange(7, 2, 7, 2)
        MainForm15.GetInstance.Viewer.Focus()
        Exit Sub

PrintOrExportEnd:
        If ConfigFileLoader.ErrorCode = ConfigFileLoader.ErrorFlag Then
            Exit Sub
        Else
            MessageBox.Show(Me, Err.Description, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub


    ''' <summary>
    ''' Prints only the active sheet to a file, on the printer named in ReportBuilder, with the
    ''' document named from FilePrefix and documentSuffix. The lock is held from before the document
    ''' is built until printing ends or fails.
    ''' </summary>
    Private Sub PrintActiveSheet(ByRef sheetView As SpreadsheetGear.Windows.Forms.WorkbookView,
                       ByVal targetFolder As String,
                       ByVal documentSuffix As String)

        Try

            sheetView.GetLock()

            Dim pd As WorkbookPrintDocument = CreateDocument(sheetView.ActiveWorkbook)

            Using (pd)
                pd.DocumentName = ReportBuilder.FilePrefix & documentSuffix
                pd.PrinterSettings.PrinterName = ReportBuilder.PrinterName

                ' Output goes to a file at targetFolder\DocumentName plus the extension, not to
                ' paper.
                pd.PrinterSettings.PrintToFile = True

                pd.PrinterSettings.PrintFileName = Path.Combine(targetFolder,
                                                                pd.DocumentName & StringTable.GetString(1771095705))

                pd.Print()
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            sheetView.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' Dialog version of the active-sheet print; the user picks the printer, and the document is
    ''' still built from the active sheet alone.
    ''' </summary>
    Private Sub PrintActiveSheet(ByRef sheetView As SpreadsheetGear.Windows.Forms.WorkbookView)

        Try
            sheetView.GetLock()
            Dim pd As WorkbookPrintDocument = CreateDocument(sheetView.ActiveWorkbook)
            Using (pd)
                Dim d As New PrintDialog()
                d.Document = CType(pd, PrintDocument)
                ' An IntPtr of more than 4 bytes means a 64-bit process, where the dialog is
                ' switched to its newer style.
                If (IntPtr.Size > 4) Then
                    d.UseEXDialog = True
                End If

                pd.DocumentName = ReportBuilder.FilePrefix & StringTable.GetString(1771283662)

                ' Cancelling the dialog disposes the document without printing.
                If (d.ShowDialog(Me) = DialogResult.OK) Then
                    pd.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            sheetView.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike PrintActiveSheet, this prints the whole workbook, and it takes the lock before Try,
    ''' so Finally releases only a lock that GetLock returned.
    ''' </summary>
    Public Sub ShowPrintDialog(ByRef sheetView As SpreadsheetGear.Windows.Forms.WorkbookView)

        sheetView.GetLock()
        Try
            Dim pd As WorkbookPrintDocument = CreateWorkbookDocument(sheetView.ActiveWorkbook)
            Using (pd)
                Dim d As New PrintDialog()
                d.Document = CType(pd, PrintDocument)
                If (IntPtr.Size > 4) Then
                    d.UseEXDialog = True
                End If

                pd.DocumentName = ReportBuilder.FilePrefix & StringTable.GetString(1771273229)

                If (d.ShowDialog(Me) = DialogResult.OK) Then
                    pd.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            sheetView.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' The list holds only the active sheet, so a document built here prints one sheet.
    ''' </summary>
    Private Function CreateDocument(ByVal wb As SpreadsheetGear.IWorkbook) As WorkbookPrintDocument
        Dim printables As New List(Of IPrintable)

        Dim PrinWS As IWorksheet = wb.ActiveSheet

        printables.Add(PrinWS)

        Return New WorkbookPrintDocument(printables)

    End Function

    ''' <summary>
    ''' The workbook itself is the single printable, so the document covers all of its sheets.
    ''' </summary>
    Private Function CreateWorkbookDocument(ByVal wb As SpreadsheetGear.IWorkbook) As WorkbookPrintDocument

        Dim printables As New List(Of IPrintable)
        Dim newPrint As WorkbookPrintDocument
        Dim PrinWS As IWorkbook = wb

        printables.Add(PrinWS)
        newPrint = New WorkbookPrintDocument(printables)

        Return newPrint

    End Function

    Private Sub ZoomUpDown_ValueChanged(ByVal sender As Object,
                                        ByVal e As EventArgs) Handles ZoomUpDown.ValueChanged
        ' Zoom is set only on the active worksheet's window; CInt rounds the decimal value to the
        ' nearest integer, taking halves to even.
        Viewer.ActiveWorksheetWindowInfo.Zoom = CInt(ZoomUpDown.Value)
    End Sub

    Private Sub DeleteSheetMenuItem_Click(ByVal sender As Object,
                                          ByVal e As EventArgs) Handles DeleteSheetMenuItem.Click

        ' Deletes the sheet now shown, without asking.
        Me.Viewer.ActiveWorksheet.Delete()

    End Sub

    ''' <summary>
    ''' Not wired to the Edit menu header, whose click only opens the menu. Its Ctrl+P is the same
    ''' shortcut as PrintMenuItem, which prints.
    ''' </summary>
    Private Sub EditMenu_Click(ByVal sender As Object, ByVal e As EventArgs)

        MainForm15.GetInstance.PrintClick(Nothing, New EventArgs)

    End Sub

    Private Sub PrintMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintMenuItem.Click

        ' Routed through GetInstance, so it prints from the singleton form.
        MainForm15.GetInstance.PrintClick(Nothing, New EventArgs)

    End Sub

End Class
