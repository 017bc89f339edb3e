Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms
Imports SpreadsheetGear.Drawing.Printing
Imports System.IO

''' <summary>
''' Report window hosted as an MDI child. One instance at a time is tracked in _instance, created
''' lazily by GetInstance.
''' </summary>
Public NotInheritable Class MainForm5

    Private Shared _instance As MainForm5
    Private Shared _creatingInstance As Boolean
    Private layoutRecorder As New ControlLayoutRecorder()

    Public Sub New()
        Me.InitializeComponent()

        ' Set the parent form of the child window.
        Me.MdiParent = AppHost.GetInstance()

        ' Set as the singleton instance of this form, if it is not set already.
        If _instance Is Nothing Then
            ' _creatingInstance is only true while GetInstance runs the constructor, so a form
            ' built that way registers itself as the instance.
            If _creatingInstance Then
                _instance = Me
            Else
                ' Determine if this is the main app form.
                Try
                    ' If EntryPoint is Nothing this throws and the empty Catch swallows it,
                    ' leaving the form unregistered.
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        _instance = Me
                    End If
                Catch
                End Try
            End If
        End If

        If Not Me.DesignMode Then
            Me.MainForm5_Load(Nothing, Nothing)
        End If

    End Sub

    Public Sub CloseWindow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        ReportBuilder.Scheme = String.Empty
        ' A value of 1 minimizes the other form; any other value maximizes it.
        If ReportBuilder.MinimizeMainForm = 1 Then
            MainForm4.GetInstance().WindowState = FormWindowState.Minimized
        Else
            MainForm4.GetInstance().WindowState = FormWindowState.Maximized
        End If
        Me.Close()
        ' Clearing the reference after Close makes the next GetInstance build a fresh form.
        SetInstance(Nothing)
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        WorkbookHost.CopySelection()
    End Sub

    Private Sub mnuPrintDlg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintDlg.Click
        WorkbookHost.CutSelection()
    End Sub

    Private Sub Form2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        layoutRecorder.ReportFormName(Me)
    End Sub

    Private Sub mnuPrintPreviewjpeg(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShellMenuItem.Click
        ' With Wait set to False, Shell returns at once and the timeout is ignored. The batch file
        ' is resolved against the current directory.
        Shell("Sheet99ToPdf.bat", AppWinStyle.NormalFocus, False, -1)
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        WorkbookHost.PasteSelection()
    End Sub

    Public Sub SaveWorkbook(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Dim Currentdir As String
        Dim bookSheets As IWorksheets
        Dim SheetNr As Integer
        Dim originalSheetIndex As Integer
        Dim ActiveWin As IWorksheetWindowInfo
        Dim LastRow As Integer

        Currentdir = String.Empty
        SheetNr = 0
        originalSheetIndex = 0
        ' Any error jumps to L1. The message is shown unless ErrorMode is SkipErrors, and cleanup
        ' at L0 then runs in both cases.
        On Error GoTo L1

        ' The save dialog can change the process's current directory. It is captured here and
        ' restored at L0.
        Currentdir = CurDir()

        bookSheets = WorkbookHost.ActiveWorkbook.Worksheets
        ActiveWin = WorkbookHost.ActiveWorksheetWindowInfo
        ' PrintAllSheets later uses PageNumber as its loop bound, so it depends on this count.
        WorkbookHost.PageNumber = bookSheets.Count
        originalSheetIndex = WorkbookHost.ActiveWorksheet.Index
        LastRow = 0
        Dim lastTextRow As Integer = 0
        Dim SheetName As String = String.Empty
        For SheetNr = 1 To WorkbookHost.PageNumber
            ' The collection is zero-based while SheetNr runs from 1.
            WorkbookHost.ActiveWorksheet = bookSheets(SheetNr - 1)
            WorkbookHost.HeadingsVisible = True
            WorkbookHost.ShowHeadings = True
            WorkbookHost.ActiveWorksheet.Cells("A:A").Columns.Hidden = False
            WorkbookHost.ActiveWorksheet.Cells("1:1").Rows.Hidden = False
            LastRow = WorkbookHost.ActiveWorksheet.UsedRange.RowCount
            lastTextRow = 0
            ' This walks up to the last row with text in either of the first two columns. For
            ' example, with RowCount 80 and text last in row 42, lastTextRow becomes 42 and the
            ' sheet is set to landscape.
            While LastRow >= 1
                If Len(WorkbookHost.GetCellValueText(LastRow, 1)) > 0 Or Len(WorkbookHost.GetCellValueText(LastRow, 2)) > 0 Then
                    ' lastTextRow is reset per sheet. A sheet with no such text keeps 0.
                    lastTextRow = LastRow
                    Exit While
                End If
                LastRow -= 1
            End While
            If lastTextRow < 50 Then
                WorkbookHost.LandscapeOrientation = True
            End If
            WorkbookHost.SetFitToPages(400, True, 1, 1)
        Next
        WorkbookHost.ActiveWorksheet = bookSheets(0)
        ' Worksheet names cannot contain "/", so slashes are turned into dashes before comparing.
        SheetName = ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1).Replace("/"c, "-"c)
        ' Only the first sheet is compared. originalSheetIndex was captured before any deletion.
        If WorkbookHost.ActiveWorksheet.Name = SheetName Then
            WorkbookHost.ActiveSheet.Delete()
            WorkbookHost.ActiveWorksheet = bookSheets(0)
        Else
            WorkbookHost.ActiveWorksheet = bookSheets(originalSheetIndex)
        End If
        ' Colons are stripped because Windows file names cannot contain them. For example, "123"
        ' and "Jaar:2" with suffix "B" give "123.Jaar2.(B).xlsx". The suffix is appended after
        ' stripping, so it keeps any colon.
        Me.SaveFileDialog1.FileName = ReportBuilder.CustomerNumber & "." & ReportBuilder.ReportName
        Me.SaveFileDialog1.FileName = Me.SaveFileDialog1.FileName.Replace(":", String.Empty)
        Me.SaveFileDialog1.FileName = LTrim(Me.SaveFileDialog1.FileName & ".")
        If Len(ReportBuilder.FileNameSuffix) <> 0 Then
            Me.SaveFileDialog1.FileName = Me.SaveFileDialog1.FileName & "(" & ReportBuilder.FileNameSuffix & ")"
        End If
        Me.SaveFileDialog1.FileName = Me.SaveFileDialog1.FileName & ".xlsx"
        If Len(ReportBuilder.LastSaveDirectory) <> 0 Then
            Me.SaveFileDialog1.InitialDirectory = ReportBuilder.LastSaveDirectory
        Else
            Me.SaveFileDialog1.InitialDirectory = ReportBuilder.BasePath
        End If
        Me.SaveFileDialog1.Filter = "Excel Files| *.xlsx"
        If Me.SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            WorkbookHost.ActiveWorkbook.SaveAs(Me.SaveFileDialog1.FileName, SpreadsheetGear.FileFormat.OpenXMLWorkbook)
            If Len(Me.SaveFileDialog1.InitialDirectory) <> 0 Then
                ReportBuilder.LastSaveDirectory = Me.SaveFileDialog1.InitialDirectory
            End If
            ' This keeps the folder including its trailing backslash, so "C:\R\a.xlsx" gives
            ' "C:\R\". It overwrites the value set just above.
            ReportBuilder.LastSaveDirectory = Strings.Left(Me.SaveFileDialog1.FileName, InStrRev(Me.SaveFileDialog1.FileName, "\"))
            ' Clearing a folder that no longer exists makes the next dialog fall back to BasePath.
            If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.LastSaveDirectory) Then
                ReportBuilder.LastSaveDirectory = String.Empty
            End If
        End If

L0:
        ' Reached after a save, after a cancel, and after a skipped error.
        ReportBuilder.ReportState = 0
        If ReportBuilder.Scheme = "Rapporten" Then
            ReportBuilder.Strict = 1
        End If
        ChDrive(Currentdir)
        ChDir(Currentdir)
        Me.Close()
        SetInstance(Nothing)
        Exit Sub
L1:
        If ConfigFileLoader.ErrorMode = ConfigFileLoader.SkipErrors Then GoTo L0
        MessageBox.Show(Err.Description)
        GoTo L0
    End Sub

    Public Sub PrintWorkbook(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Call Me.PrintAllSheets(False, String.Empty)
    End Sub

    ''' <summary>
    ''' When PrintPdfFile is True, fullFilename is used as the output folder and no dialog is shown.
    ''' Errors are logged to LogFileNumber and then displayed.
    ''' </summary>
    Public Sub PrintAllSheets(ByVal PrintPdfFile As Boolean, ByVal fullFilename As String)
        Dim numberOfSheetsToPrint As Integer = 0
        Try
            For i As Integer = 1 To GetInstance().WorkbookHost.PageNumber
                If GetInstance().WorkbookHost.IsSheetActive(i) Then
                    numberOfSheetsToPrint += 1
                End If
            Next
            GetInstance().WorkbookHost.LandscapeOrientation = True
            GetInstance().WorkbookHost.SetFitToPages(400, True, 1, 1)
            If PrintPdfFile Then
                Call Me.printbookweb(WorkbookHost, fullFilename, "A")
            Else
                Call Me.printbook(WorkbookHost, "A")
            End If
            GetInstance().WorkbookHost.SelectRange(8, 3, 8, 3)
            GetInstance().WorkbookHost.Focus()
        Catch ex As Exception
            PrintLine(ReportBuilder.LogFileNumber, "" & ex.Message)
            Call MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a PDF of the active sheet to SaveFolder\DocumentName.pdf through
    ''' ReportBuilder.PrinterName, without a print dialog.
    ''' </summary>
    Private Sub printbookweb(ByRef WorkbookView As WorkbookView, ByVal SaveFolder As String, ByVal filename As String)
        ' Wrap everything in a Try-Catch so any error message can be displayed
        ' to the end user.
        Try

            ' Lock the WorkbookView so that its workbook cannot be modified while
            ' it is printing.
            WorkbookView.GetLock()

            ' Create a PrintDocument for the workbook.  If you comment "Using"
            ' from the next line, make sure you call Dispose on the PrintDocument.
            Using document As WorkbookPrintDocument = Me.GetPrintDocument(WorkbookView.ActiveWorkbook)

                If ReportBuilder.ManualPrinterSettings = 1 Then
                    If GetInstance().WorkbookHost.IsSheetActive(2) Then
                        ' For example, CustomerNumber "123", filename "A" and sheet "Blad1" give
                        ' "123A(Blad1".
                        document.DocumentName = ReportBuilder.CustomerNumber & filename & "(" & GetInstance().WorkbookHost.ActiveSheet.Name
                    Else
                        document.DocumentName = ReportBuilder.CustomerNumber & filename & "(" & GetInstance().WorkbookHost.ActiveSheet.Name
                    End If
                Else
                    document.DocumentName = ReportBuilder.CustomerNumber & filename
                End If

                document.PrinterSettings.PrinterName = ReportBuilder.PrinterName
                document.PrinterSettings.PrintToFile = True
                ' Path.Combine throws on invalid path characters. That error is caught below and
                ' shown.
                document.PrinterSettings.PrintFileName = Path.Combine(SaveFolder, document.DocumentName & ".pdf")

                ' Now call Print to send it to the printer.
                document.Print()

            End Using

        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Error", _
               MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Always remember to release the lock you took above.
            WorkbookView.ReleaseLock()
        End Try

    End Sub

    Private Sub printbook(ByRef WorkbookView As WorkbookView, ByVal filename As String)
        ' Wrap everything in a Try-Catch so any error message can be displayed
        ' to the end user.
        Try

            ' Lock the WorkbookView so that its workbook cannot be modified while
            ' it is printing.
            WorkbookView.GetLock()

            ' Create a PrintDocument for the workbook.  If you comment "Using"
            ' from the next line, make sure you call Dispose on the PrintDocument.
            Using document As WorkbookPrintDocument = Me.GetPrintDocument(WorkbookView.ActiveWorkbook)

                ' Normally before printing you will want to show the Windows Print
                ' Dialog.  If the user selects Print, you will then call Print on
                ' the PrintDocument.  If the user selects Cancel, you don't call
                ' anything.
                Dim printDialog As PrintDialog = New PrintDialog()

                printDialog.Document = document

                ' If supported, set the UseEXDialog property of PrintDialog to true
                ' so that the enhanced Window print dialog will be used.
                If (IntPtr.Size > 4) Then
                    printDialog.UseEXDialog = True
                End If

                If ReportBuilder.ManualPrinterSettings = 1 Then
                    If GetInstance().WorkbookHost.IsSheetActive(2) Then
                        document.DocumentName = ReportBuilder.CustomerNumber & filename & "(" & GetInstance().WorkbookHost.ActiveSheet.Name
                    Else
                        document.DocumentName = ReportBuilder.CustomerNumber & filename & "(" & GetInstance().WorkbookHost.ActiveSheet.Name
                    End If
                Else
                    document.DocumentName = ReportBuilder.CustomerNumber & filename
                End If

                ' Show the PrintDialog with this form as owner.
                If printDialog.ShowDialog(Me) = DialogResult.OK Then
                    ' Now call Print to send it to the printer.
                    document.Print()

                End If
            End Using

        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Error", _
               MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Always remember to release the lock you took above.
            WorkbookView.ReleaseLock()
        End Try

    End Sub

    Public Sub PrintBook_Click(ByRef WorkbookView As WorkbookView)
        ' Lock the WorkbookView so that its workbook cannot be modified while
        ' it is printing.
        WorkbookView.GetLock()

        Try
            ' Create a PrintDocument for the workbook.  If you comment "Using"
            ' from the next line, make sure you call Dispose on the PrintDocument.
            Using document As WorkbookPrintDocument = Me.GetPrintDocumentOneSingleWorksheet(WorkbookView.ActiveWorkbook)

                ' Normally before printing you will want to show the Windows Print
                ' Dialog.  If the user selects Print, you will then call Print on
                ' the PrintDocument.  If the user selects Cancel, you don't call
                ' anything.
                Dim printDialog As PrintDialog = New PrintDialog()

                printDialog.Document = document

                ' If supported, set the UseEXDialog property of PrintDialog to true
                ' so that the enhanced Window print dialog will be used.
                If (IntPtr.Size > 4) Then
                    printDialog.UseEXDialog = True
                End If

                document.DocumentName = ReportBuilder.CustomerNumber & " Rapport LIFO"

                ' Show the PrintDialog with this form as owner.
                If printDialog.ShowDialog(Me) = DialogResult.OK Then
                    ' Now call Print to send it to the printer.
                    document.Print()

                End If
            End Using

        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Error", _
               MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Always remember to release the lock you took above.
            WorkbookView.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Only the workbook's active sheet goes into the document.
    ''' </summary>
    Private Function GetPrintDocument(ByVal book As IWorkbook) As WorkbookPrintDocument
        ' Create a list of objects implementing the IPrintable interface
        ' and add the active worksheet to it.
        Dim books As New List(Of IPrintable)()
        Dim sh As SpreadsheetGear.IWorksheet = book.ActiveSheet
        books.Add(sh)

        ' Return a new WorkbookPrintDocument from the list.
        Return New WorkbookPrintDocument(books)
    End Function

    ''' <summary>
    ''' The whole workbook is added here, not a single sheet.
    ''' </summary>
    Private Function GetPrintDocumentOneSingleWorksheet(ByVal book As IWorkbook) As WorkbookPrintDocument
        ' Create a list of objects implementing the IPrintable interface
        ' and add the whole workbook to it.
        Dim books As New List(Of IPrintable)()
        Dim sh As SpreadsheetGear.IWorkbook = book
        books.Add(sh)
        ' Return a new WorkbookPrintDocument from the list.
        Return New WorkbookPrintDocument(books)
    End Function

    Public Shared Function GetInstance() As MainForm5
        ' A disposed instance is replaced, so a closed form is never returned.
        If _instance Is Nothing OrElse _instance.IsDisposed Then
            _creatingInstance = True
            _instance = New MainForm5()
            _creatingInstance = False
        End If
        Return _instance
    End Function

    Public Shared Sub SetInstance(ByVal form As MainForm5)
        _instance = form
    End Sub

    Private Sub ZoomUpDown_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ZoomUpDown.ValueChanged
        ' The control is limited to 50–150 in steps of 5, so zoom stays in that range.
        WorkbookHost.ActiveWorksheetWindowInfo.Zoom = Convert.ToInt32(ZoomUpDown.Value)
    End Sub

    Private Sub txtScale_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtScale.TextChanged
    End Sub

    Private Sub V21w32OnOffToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteToolStripMenuItem.Click
        ' This toggles between 0 and 1. Any other value becomes 0.
        If ReportBuilder.CompactFlag = 0 Then ReportBuilder.CompactFlag = 1 Else ReportBuilder.CompactFlag = 0
    End Sub

    Private Sub DeleteColumnToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NewCellRangeToolStripMenuItem.Click
        ' Deletes the active worksheet immediately, with no confirmation.
        WorkbookHost.ActiveWorksheet.Delete()
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteCellRangeToolStripMenuItem.Click
        GetInstance().PrintWorkbook(Nothing, New EventArgs())
    End Sub

    Private Sub PrintPreviewpdfToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintPreviewPDFToolStripMenuItem.Click
        ' ReportMode is set before the other form is shown.
        ReportBuilder.ReportMode = 1.0
        MainForm10.GetInstance().Show()
    End Sub

    Private Sub Form2_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Me.MdiParent.Text = "Lifopro Rapportmodus"
    End Sub

End Class
