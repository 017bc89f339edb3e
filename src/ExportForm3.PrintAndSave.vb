' Prints and saves the workbook shown in the GetPrimaryRule view, fills the form's controls from
' shared ReportBuilder state, and connects button and menu handlers to these routines.
' PrintWorkbook prepares sheets on the view and then hands it to PrintToFile or ShowPrintDialog,
' chosen by ReportBuilder.IsEnabled. Both printing routines lock the view, wrap its active
' workbook through CreatePrintDocument2, and release the lock in Finally. SaveWorkbookAs and
' PopulateControls read the entry of ReportBuilder.InputLines picked by CurrentIndex, and
' ResetAndClose clears ReportBuilder's text and option fields before closing the form.
Option Strict Off
Option Explicit On

Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms
Imports SpreadsheetGear.Drawing.Printing
Imports SpreadsheetGear.Advanced.Cells
Imports System.Drawing.Printing
Imports System.Math
Imports System.Collections.Generic

Partial Public Class ExportForm3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares two sheet indices on the view, marks each one printable, then sends the workbook to
    ''' a file or to the print dialog and returns the selection to a single cell.
    ''' </summary>
    Public Sub PrintWorkbook(sender As Object, e As EventArgs)

        Dim I As Integer = 0
        Dim j As Integer = 0

        ' Any runtime error jumps to L2, which ends the routine when ConfigFileLoader.LastError
        ' matches RetryFlag converted to an integer, and otherwise resumes at the statement after
        ' the one that failed.
        On Error GoTo L2

        GetPrimaryRule.PageNumber = 2

        For I = 1 To GetPrimaryRule.PageNumber
            GetInstance().GetPrimaryRule.NoOpHiddenSetting(I, True)
            ' Only the first index gets the column selection (rows 1 to 34) and the white
            ' backgrounds.
            If I = 1 Then
                GetPrimaryRule.ActiveSheetIndex = 1
                GetPrimaryRule.SelectRange(1, 1, 34, 1)
                GetPrimaryRule.BackColor = System.Drawing.Color.White
                With GetPrimaryRule.ActiveWorksheet.Cells
                    .Item("").Interior.Color = Colors.White
                End With
            End If
        Next
        Dim K As Integer = GetInstance().GetPrimaryRule.ActiveSheetIndex
        ' The loop runs downward, so index 1 is the active sheet when output starts.
        For j = GetInstance().GetPrimaryRule.PageNumber To 1 Step -1
            GetInstance().GetPrimaryRule.ActiveSheetIndex = j
            GetInstance().GetPrimaryRule.SelectRange(1, 1, GetInstance().GetPrimaryRule.RowLimit(), 2)

            GetInstance().GetPrimaryRule.AddPrintable()

        Next

        ' IsEnabled sends the output to a printer file without asking; otherwise the user picks
        ' the printer in a dialog.
        If ReportBuilder.IsEnabled = True Then
            PrintToFile(GetPrimaryRule, "")
        Else
            ShowPrintDialog(GetPrimaryRule)
        End If
        ' After output the selection shrinks to one cell (row 7, column 2) and focus goes back to
        ' the view.
        GetPrimaryRule.SelectRange(7, 2, 7, 2)
        GetPrimaryRule.Focus()
        GoTo L2
        Dim I1 As Integer = 0
        On Error GoTo L2

        PrintLine(ReportBuilder.LogFileNumber, " PRINTING ALL " + ConfigFileLoader.SessionName)

        Dim ReportBook As IWorkbook = GetPrimaryRule.ActiveWorkbook
        Dim ReportBookSheets As IWorksheets = ReportBook.Worksheets
        Dim Mywinfo As IWorksheetWindowInfo = GetPrimaryRule.ActiveWorksheetWindowInfo

        GetPrimaryRule.PageNumber = ReportBookSheets.Count()
        For I1 = GetPrimaryRule.PageNumber To 1 Step -1

            GetPrimaryRule.ActiveWorksheet = ReportBookSheets(I1 - 1)
            PrintWorkbook(GetPrimaryRule, New EventArgs())

        Next
        PrintLine(ReportBuilder.LogFileNumber, " COMPLETELY DONE")

        GetPrimaryRule.Focus()
        PrintLine(ReportBuilder.LogFileNumber, " DONE PRINTING ALL " + ConfigFileLoader.SessionName)
        Exit Sub
L2:
        If ConfigFileLoader.LastError = CInt(ConfigFileLoader.RetryFlag) Then
            Exit Sub
        End If
        Resume Next

    End Sub
    ' Printing a workbook specified as an argument with a handle to a form 
    ' taken from http://www.spreadsheetgear.com/support/help/dev-guide/printing/printing-in-vb-net.aspx
    Public Sub PrintToFile(ByRef gw As WorkbookView, fn As String)
        ' The view stays locked for the whole print, and Finally releases the lock whether
        ' printing works or throws.
        Try
            gw.GetLock()
            Dim printDoc As PrintDocument = CreatePrintDocument2(gw.ActiveWorkbook)
            ' Using disposes the print document once Print returns or fails.
            Using printDoc
            printDoc.PrinterSettings.PrinterName = ReportBuilder.UseInPrintsDefaultPrinterName
            ' PrintToFile sends the printer's output to a file instead of the device. The path
            ' joins the ExtraNote folder with fn plus ".PCL6", so folder "Out" and fn "Report"
            ' give "Out\Report.PCL6".
            printDoc.PrinterSettings.PrintToFile = True
            printDoc.PrinterSettings.PrintFileName = System.IO.Path.Combine(ReportBuilder.ExtraNote, fn + ".PCL6")

            printDoc.Print()
            End Using
        Catch ex As Exception
            ' Exceptions are shown in a message box owned by this form and are not rethrown, so
            ' callers carry on.
            MessageBox.Show(Me, ex.Message, "SpreadsheetGear Sample", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            gw.ReleaseLock()
        End Try
    End Sub

    Public Sub ShowPrintDialog(ByRef gw As WorkbookView)
        Try
            gw.GetLock()
            Dim printDoc As WorkbookPrintDocument = CreatePrintDocument2(gw.ActiveWorkbook)
            Using printDoc
                Dim printDlg As New PrintDialog()
                printDlg.Document = printDoc
                If IntPtr.Size > 4 Then
                    ' EXDialog works great but not in 32 bit .NET process
                    printDlg.UseEXDialog = True
                End If
                ' The document name gets a trailing space appended before the dialog opens.
                printDoc.DocumentName = ReportBuilder.DocumentName + " "
                ' Printing happens only when the user confirms with OK; cancelling just disposes
                ' the document.
                If printDlg.ShowDialog(Me) = DialogResult.OK Then
                    printDoc.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "SpreadsheetGear Sample", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            gw.ReleaseLock()
        End Try
    End Sub


    ''' <summary>
    ''' Wraps the entire workbook as the single printable item, giving both printing routines one
    ''' WorkbookPrintDocument for all output.
    ''' </summary>
    Private Function CreatePrintDocument2(ByVal workbook As IWorkbook) As WorkbookPrintDocument
        Dim printableObjects As New List(Of IPrintable)
        printableObjects.Add(workbook)
        Return New WorkbookPrintDocument(printableObjects)
    End Function

    ''' <summary>
    ''' Calls PrintWorkbook through GetInstance() with no sender.
    ''' </summary>
    Private Sub PrintAllClicked(sender As Object, e As EventArgs)
        GetInstance().PrintWorkbook(Nothing, New EventArgs())
    End Sub
    ''' <summary>
    ''' Empties the ReportBuilder text fields and zeroes fourteen Option fields, then closes the
    ''' form, so the reset is done before the form goes away.
    ''' </summary>
    Private Sub ResetAndClose(sender As Object, e As EventArgs)
        ReportBuilder.Text0 = String.Empty
        ReportBuilder.Text1 = String.Empty
        ReportBuilder.Text2 = String.Empty
        ReportBuilder.Text3 = String.Empty
        ReportBuilder.Text4 = String.Empty
        ReportBuilder.Text5 = String.Empty
        ReportBuilder.Text6 = String.Empty
        ReportBuilder.Text7 = String.Empty
        ReportBuilder.Text8 = String.Empty
        ReportBuilder.Text9 = String.Empty
        ReportBuilder.Text10 = String.Empty
        ReportBuilder.Text11 = String.Empty
        ReportBuilder.TextExtra = String.Empty
        ReportBuilder.Text12 = String.Empty
        ReportBuilder.Text13 = String.Empty
        ReportBuilder.Text14 = String.Empty
        ReportBuilder.Text15 = String.Empty
        ReportBuilder.Text16 = String.Empty
        ReportBuilder.Text17 = String.Empty
        ReportBuilder.Text18 = String.Empty
        ReportBuilder.Text19 = String.Empty
        ReportBuilder.Text20 = String.Empty
        ReportBuilder.Text21 = String.Empty
        ReportBuilder.Text22 = String.Empty
        ReportBuilder.Text23 = String.Empty
        ReportBuilder.Text24 = String.Empty
        ReportBuilder.Text25 = String.Empty
        ReportBuilder.Text26 = String.Empty
        ReportBuilder.Text27 = String.Empty
        ReportBuilder.Option01 = 0
        ReportBuilder.Option02 = 0
        ReportBuilder.Option03 = 0
        ReportBuilder.Option04 = 0
        ReportBuilder.Option05 = 0
        ReportBuilder.Option07 = 0
        ReportBuilder.Option06 = 0
        ReportBuilder.Option09 = 0
        ReportBuilder.Option10 = 0
        ReportBuilder.Option12 = 0
        ReportBuilder.Option18 = 0
        ReportBuilder.Option13 = 0
        ReportBuilder.Option14 = 0
        ReportBuilder.Option23 = 0

        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds a default file name from the InputLines entry after CurrentIndex, shows the save
    ''' dialog in ReportBuilder.BasePath, and saves only on OK.
    ''' </summary>
    Public Sub SaveWorkbookAs(sender As Object, e As EventArgs)
        Dim curDrive As String = String.Empty
        ' Any error, including an out-of-range InputLines index or a failed save, jumps to L0,
        ' which shows it and ends the routine.
        On Error GoTo L0
        Dim book As IWorkbook = GetPrimaryRule.ActiveWorkbook
        Dim sheets As IWorksheets = book.Worksheets
        Dim winInfo As IWorksheetWindowInfo = GetPrimaryRule.ActiveWorksheetWindowInfo
        ' Headings and workbook tabs are switched on in the view and the workbook window before
        ' the dialog opens.
        GetPrimaryRule.HeadingsVisible = True
        GetPrimaryRule.ShowHeadings = True
        book.WindowInfo.DisplayWorkbookTabs = True
        SaveDialog.Title = ""
        SaveDialog.InitialDirectory = ReportBuilder.BasePath
        Dim fileName As String
        ' The first branch turns every "/" into "-" because a slash cannot appear in a Windows
        ' file name, so "A/B" becomes "A-B".
        If InStr(ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1), "") <> 0 Then
            fileName = ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1).Replace("/"c, "-"c) & ""
        Else
            fileName = ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1) & ""
        End If
        SaveDialog.FileName = fileName
        SaveDialog.Filter = ""
        If SaveDialog.ShowDialog() = DialogResult.OK Then
            GetPrimaryRule.ActiveWorkbook.SaveAs(SaveDialog.FileName, CType(2, FileFormat))
        End If
        ReportBuilder.SaveFlag = 1
        ReportBuilder.SaveFlag = 0
        ChDrive(curDrive)
        Exit Sub
L0:
        MessageBox.Show(Me, Err.Description, "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Sub

    ''' <summary>
    ''' Both Save As handlers make the same call through GetInstance().
    ''' </summary>
    Private Sub SaveAsClicked(sender As Object, e As EventArgs)
        GetInstance().SaveWorkbookAs(Nothing, New EventArgs())
    End Sub

    Private Sub SaveAsMenuClick(sender As Object, e As EventArgs)
        GetInstance().SaveWorkbookAs(Nothing, New EventArgs())
    End Sub

    Private Sub EmptyClick(sender As Object, e As EventArgs)

    End Sub

    Private Sub ResetAndCloseClick(sender As Object, e As EventArgs)
        GetInstance().ResetAndClose(Nothing, New EventArgs())
    End Sub

    ''' <summary>
    ''' This handler and the two after it run clipboard actions on the view's selection: copy, cut
    ''' and paste in turn.
    ''' </summary>
    Private Sub ZoomInClick(sender As Object, e As EventArgs)
        GetInstance().GetPrimaryRule.CopySelection()
    End Sub

    Private Sub ZoomOutClick(sender As Object, e As EventArgs)
        GetInstance().GetPrimaryRule.CutSelection()
    End Sub

    Private Sub ZoomResetClick(sender As Object, e As EventArgs)
        GetInstance().GetPrimaryRule.PasteSelection()
    End Sub

    Private Sub FreezePanesClick(sender As Object, e As EventArgs)
        GetPrimaryRule.NoOpReset()
    End Sub

    ''' <summary>
    ''' The insert position comes from PageNumber, so after PrintWorkbook has set it to 2 this call
    ''' is AddSheets(3, 1).
    ''' </summary>
    Private Sub AddSheetClick(sender As Object, e As EventArgs)
        GetPrimaryRule.AddSheets(GetPrimaryRule.PageNumber + 1, 1)
    End Sub

    ''' <summary>
    ''' Both layout handlers make the same DeleteColumns2 call with fixed numbers and the form's
    ''' Left position.
    ''' </summary>
    Private Sub LayoutClick(sender As Object, e As EventArgs)
        GetPrimaryRule.DeleteColumns2(7, 8, 7, 9, Me.Left)
    End Sub

    Private Sub LayoutMenuClick(sender As Object, e As EventArgs)
        GetPrimaryRule.DeleteColumns2(7, 8, 7, 9, Me.Left)
    End Sub

    ''' <summary>
    ''' Runs ExportWorkbook, not PrintWorkbook.
    ''' </summary>
    Private Sub PrintClick(sender As Object, e As EventArgs)
        ExportWorkbook()
    End Sub

    ''' <summary>
    ''' SpreadsheetGear's Cells(row1, col1, row2, col2) uses zero-based indices, so this aligns rows
    ''' 2 to 31 of column D. PopulatingFlag is set to 1 before the controls are filled and to 0
    ''' afterwards.
    ''' </summary>
    Private Sub PopulateControls(sender As Object, e As EventArgs)
        GetPrimaryRule.ActiveWorksheet.Cells(1, 3, 30, 3).HorizontalAlignment = CType(2, HAlign)
        ReportBuilder.PopulatingFlag = 1
        IndentTextBox.Text = ""
        AlignTextBox.Text = ReportBuilder.ReportName
        ' With Option Strict Off, And here is bitwise: True (-1) And Len keeps the length, and
        ' False gives 0. For a 4-character entry and a 3-character ConfigValues(5), -1 And 3 = 3,
        ' which is nonzero, so the prefixed text is used.
        If Len(ReportBuilder.InputLines(ReportBuilder.CurrentIndex)) <= 4 And Len(ReportBuilder.ConfigValues(5)) Then
            BorderTextBox.Text = "" & ReportBuilder.ConfigValues(5) & "" & ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
        Else
            BorderTextBox.Text = "" & ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
        End If
        ColorTextBox.Text = ""
        HeaderTextBox.Text = ""
        GetTime.Text = String.Empty
        GetDate.Text = String.Empty
        GetSize.Text = String.Empty
        GetComment.Text = String.Empty
        GetTitle.Text = String.Empty
        GetTitle.Text = String.Empty
        SubtitleTextBox.Text = ""
        SheetNameTextBox.Text = ""
        ColumnTextBox.Text = ""
        RowTextBox.Text = ""
        HeightTextBox.Text = ""
        WidthTextBox.Text = ""
        LabelTextBox.Text = ""
        NoteTextBox.Text = ""
        ' Each check box starts out checked, and the blocks below switch some of them.
        WrapTextCheck.Checked = True
        ShowGridCheck.Checked = True
        AutoFitCheck.Checked = True
        WrapCellsCheck.Checked = True
        ItalicCheck.Checked = True
        UnderlineCheck.Checked = True
        BoldHeadersCheck.Checked = True
        ' The extra check boxes are ticked only when FileOrDirectoryExists reports that the built
        ' path exists.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & "") Then
            MergeCellsCheck.Checked = True
            LockCellsCheck.Checked = True
            GetCheckTwo.Checked = True
        End If
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & "") Then
            BoldHeadersCheck.Checked = True
        End If
        ' With exactly one item, the grid is hidden and headers and freeze panes are checked. Any
        ' other count, including 0, reverses all three.
        If ReportBuilder.ItemCount = 1 Then
            ShowGridCheck.Checked = False
            ShowHeadersCheck.Checked = True
            FreezePanesCheck.Checked = True
            If ReportBuilder.Scheme = "" Then
                WrapTextCheck.Checked = True
            End If
        Else
            ShowGridCheck.Checked = True
            ShowHeadersCheck.Checked = False
            FreezePanesCheck.Checked = False
        End If
        ReportBuilder.PopulatingFlag = 0
    End Sub

End Class
