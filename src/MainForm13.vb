' Runs an MDI child form that shows a SpreadsheetGear workbook view for one selected company, with
' zoom, copy, cut and paste, save to xlsx and printing. GetInstance creates a shared default
' instance on demand, and the exit handler clears it. Setup fills the company list from ItemTexts.
' Each selection change goes through UpdateZoom, which reads the company number out of the list
' text into ActiveIndex and calls Bal when rebuildFlags(0) is 1. ExportSheets selects every list
' entry in turn, rebuilds it with Bal and prints it, while exportingSheets stops UpdateZoom from
' calling Bal itself.
Imports System.IO
Imports System.Reflection
Imports SpreadsheetGear
Imports SpreadsheetGear.Drawing.Printing
Imports SpreadsheetGear.Windows.Forms

Partial Public NotInheritable Class MainForm13

#Region "Fields"
    ''' <summary>
    ''' The shared form that GetInstance returns; it is Nothing or disposed until one is built, and
    ''' the exit handler sets it back to Nothing.
    ''' </summary>
    Private Shared defaultInstance As MainForm13
    ''' <summary>
    ''' True only while GetInstance is running New, so the constructor knows to register itself as
    ''' the default instance.
    ''' </summary>
    Private Shared creatingDefaultInstance As Boolean
    ''' <summary>
    ''' Takes the control layout once in Form_Setup, after the view size is fixed, and is passed the
    ''' form on every resize.
    ''' </summary>
    Private gWindowLayout As New ControlLayoutRecorder
#End Region


#Region "Constructor"
    <DebuggerNonUserCode()>
    Public Sub New()
        ' GetInstance may call this while creatingDefaultInstance is set; that case is handled
        ' further down.
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The form always opens as a child of the application's host window.
        Me.MdiParent = AppHost.GetInstance()
        ' Defensively initialize Instance if constructor is called by 
        ' InitializeComponent or some other method.
        If MainForm13.defaultInstance Is Nothing OrElse MainForm13.defaultInstance.IsDisposed Then
            If MainForm13.creatingDefaultInstance Then
                ' Here we know that the Instance property was used to get us to this point
                MainForm13.defaultInstance = Me
            Else
                Try
                    ' EntryPoint is Nothing when no managed entry assembly exists, for example
                    ' under the designer, so the lookup can throw; the empty Catch then leaves defaultInstance
                    ' unset.
                    Dim entryPointType As Type = Assembly.GetExecutingAssembly.EntryPoint.DeclaringType
                    If entryPointType Is Me.GetType Then
                        ' Here we know that somone used the Sub New to create this object.
                        MainForm13.defaultInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        ' Add any initialization after the InitializeComponent() call.
        If Not Me.DesignMode Then
            ' Setup runs from the constructor itself, so the list, view and first Bal call are
            ' ready before the form is shown.
            Form_Setup(Nothing, Nothing)
        End If
    End Sub
#End Region

#Region "Instance"
    ''' <summary>
    ''' Builds a new form when none exists or the last one was disposed, for example after Close in
    ''' the exit handler; otherwise it returns the same form.
    ''' </summary>
    Public Shared Function GetInstance() As MainForm13
        If (MainForm13.defaultInstance Is Nothing) OrElse (MainForm13.defaultInstance.IsDisposed = True) Then
            ' Setting the flag before New lets the constructor assign defaultInstance = Me, so any
            ' GetInstance call made during setup returns this same form rather than starting
            ' another.
            MainForm13.creatingDefaultInstance = True
            MainForm13.defaultInstance = New MainForm13
            MainForm13.creatingDefaultInstance = False
        End If
        Return MainForm13.defaultInstance
    End Function
    Public Shared Sub SetInstance(ByVal newInstance As MainForm13)
        MainForm13.defaultInstance = newInstance
    End Sub
#End Region

    ''' <summary>
    ''' Sizes the view, fills the company list, picks the starting company and runs Bal. Any error
    ''' jumps to ErrorCatch, which only sets ErrorFlag to 1 and skips the rest of setup.
    ''' </summary>
    Private Sub Form_Setup(sender As Object, e As EventArgs)

        Dim defaultCompanyText As String = String.Empty
        Dim firstCompanyIndex As Integer = 0

        On Error GoTo ErrorCatch

        ' The view gets a fixed size before gWindowLayout records the layout, so the recording
        ' holds these dimensions.
        Me.ViewHost.Height = 516
        Me.ViewHost.Width = 1204

        ' With a single company there is nothing to step through, so the reload button is hidden.
        If ItemCount = 1 Then
            ReloadButton.Visible = False
        End If

        gWindowLayout.RecordControlLayout(Me)

        MdiParent.Text = "LIFO LOG PRO"      'APPLICATION TITLE
        ' Form_Setup runs inside the constructor, and by then defaultInstance is normally this
        ' form, so this clears this form's own caption.
        GetInstance.Text = String.Empty

        For Index = 1 To ItemCount

            ' An index is listed only when its text is not blank and the " - " position plus
            ' companyFilterOffset is not 2. Skipped indexes leave gaps, so list position and
            ' company number can differ.
            If Len(Trim(ItemTexts(Index))) And Not (InStr(1, ItemTexts(Index), " - ", CompareMethod.Binary) + companyFilterOffset = 2) Then

                ' The first index that passes becomes the default selection text and the starting
                ' ActiveIndex.
                If firstCompanyIndex = 0 Then
                    firstCompanyIndex = Index
                    defaultCompanyText = "Company: " + Trim(Str(Index)) + " - " + Trim(ItemTexts(Index))
                End If

                ' The "Company: N - name" format is what UpdateZoom and ExportSheets later parse
                ' back into a number.
                SheetList.Items.Add("Company: " + Trim(Str(Index)) + " - " + Trim(ItemTexts(Index)))

            End If
        Next Index
        SheetList.Text = defaultCompanyText

        ActiveIndex = firstCompanyIndex

        ' A positive presetCompany overrides the default only when there is more than one company.
        If ItemCount > 1 And presetCompany > 0 Then
            ActiveIndex = presetCompany
        Else
            ActiveIndex = firstCompanyIndex
        End If

        ViewHost.ShowWorkbookTabs(0)

        Bal()
        ' Setting the flag after the first Bal means the next UpdateZoom, for example on the first
        ' list selection, runs Bal again.
        rebuildFlags(0) = 1

        ' Changing the value raises ZoomUpDown_ValueChanged, which applies 95 percent to the
        ' active sheet window.
        Me.ZoomUpDown.Value = 95

        ViewHost.ActivateCell(7, 2)

        Exit Sub

ErrorCatch:
        ErrorFlag = 1

    End Sub

    Private Sub Startuebersicht_Click(sender As Object, e As EventArgs) Handles RefreshButton.Click
        Bal()
    End Sub

    Public Sub OnApplyClick(sender As Object, e As EventArgs) Handles PrintButton.Click
        ' The view's sheet title is set before printing, so the printed page carries the prefix.
        ViewHost.SheetTitle(reportTitlePrefix & " ")
        PrintWithDialog(ViewHost)
        ViewHost.Focus()
    End Sub

    Public Sub OnExitClick(sender As Object, e As EventArgs) Handles ExitButton.Click

        Dim flagIndex As Integer = 0
        ' All five rebuild flags are cleared, so a new form made by GetInstance starts with no
        ' pending rebuild.
        For flagIndex = 0 To 4
            rebuildFlags(flagIndex) = 0
        Next flagIndex

        ' EXIT && FREE
        Me.Close()
        ' Clearing the shared reference after Close makes the next GetInstance build a fresh form,
        ' not return the closed one.
        SetInstance(Nothing)
        AppHost.GetInstance().RefreshMenus()

    End Sub

    Private Sub CopyMenuItem_Click(sender As Object, e As EventArgs) Handles CopyMenuItem.Click
        GetInstance.ViewHost.CopySelection()
    End Sub

    Private Sub CutMenuItem_Click(sender As Object, e As EventArgs) Handles CutMenuItem.Click
        GetInstance.ViewHost.CutSelection()
    End Sub

    Private Sub MainForm13_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        gWindowLayout.ReportFormName(Me)
    End Sub

    Private Sub HelpMenuItem_Click(sender As Object, e As EventArgs) Handles HelpMenuItem.Click

    End Sub

    ''' <summary>
    ''' Syncs ActiveIndex with the company shown in the list and runs Bal when a rebuild is pending.
    ''' It is called on each selection change and once per company by ExportSheets.
    ''' </summary>
    Public Sub UpdateZoom()

        Dim companyNumberText As String
        Dim numberLength As Integer
        ' The company number is read from the 8 characters after "Company: " of the list text (as
        ' Form_Setup builds it); shorter text is taken whole.
        If Len(SheetList.Text) >= 8 Then
            numberLength = 8
        Else
            numberLength = Len(SheetList.Text)
        End If

        ' For "Company: 12 - Acme", the text from position 10 onward, up to 8 characters, is "12 -
        ' Acm".
        companyNumberText = Mid(SheetList.Text, Len("Company: ") + 1, numberLength)

        ' The company changed, so the four range boxes are emptied. Emptying them raises their
        ' TextChanged handlers, which set flags 1 to 4; the loop after this runs later and clears
        ' them again.
        If ActiveIndex > 0 AndAlso ActiveIndex <> ParseNumber(companyNumberText) Then
            ColumnEndBox.Text = String.Empty : ColumnStartBox.Text = String.Empty : EndRowBox.Text = String.Empty : StartRowBox.Text = String.Empty

            For I = 1 To 4 : rebuildFlags(I) = 0 : Next I
        End If

        ' Only the first 7 characters are kept for parsing; "12 - Acm" becomes "12 - Ac".
        If Len(companyNumberText) >= 7 Then companyNumberText = Strings.Left(companyNumberText, 7)
        ActiveIndex = CInt(ParseNumber(companyNumberText))

        ' A pending reload request is turned into a rebuild request here; reloadRequested is reset
        ' only after Bal actually runs.
        If reloadRequested = 1 Then rebuildFlags(0) = 1

        ' While ExportSheets runs, exportingSheets is 1, so Bal is skipped here; ExportSheets calls
        ' Bal itself once ActiveIndex is set.
        If exportingSheets = 0 AndAlso rebuildFlags(0) = 1 Then
            Bal()
            reloadRequested = 0
        End If

    End Sub

    Private Sub PasteMenuItem_Click(sender As Object, e As EventArgs) Handles PasteMenuItem.Click
        ViewHost.PasteSelection()
    End Sub

    Public Sub OnSaveClick(sender As Object, e As EventArgs) Handles SaveMenuItem.Click

        Dim columnNumber As Integer = 0
        Dim savedDirectory As String = String.Empty

        On Error GoTo ErrOut

        savedDirectory = CurDir()

        ' workbook, worksheets and activeWorksheetInfo are read but not used again in this
        ' routine.
        Dim workbook As IWorkbook = ViewHost.ActiveWorkbook
        Dim worksheets As IWorksheets = workbook.Worksheets
        Dim activeWorksheetInfo As IWorksheetWindowInfo = ViewHost.ActiveWorksheetWindowInfo

        ' The tabs setting is switched to 1 for the save and back to 0 after the dialog, whether
        ' or not the user saved.
        ViewHost.ShowWorkbookTabs(1)
        Dim worksheetName As String = "LIFO: " & CStr(ActiveIndex) & " - " & ItemTexts(ActiveIndex)

        ' Excel sheet names allow at most 31 characters, so a longer "LIFO: N - name" is cut to
        ' fit.
        If Len(worksheetName) > 31 Then worksheetName = Strings.Left(worksheetName, 31)
        Me.ViewHost.ActiveWorksheet.Name = worksheetName

        Dim colCount As Integer = Me.ViewHost.ActiveWorksheet.UsedRange.ColumnCount
        ' Widens each column at zero-based indexes 1 through colCount - 1 by 10 percent; a width
        ' of 10 becomes 11.
        For columnNumber = 2 To colCount
            Me.ViewHost.ActiveWorksheet.Cells(1, columnNumber - 1).EntireColumn.ColumnWidth = (Me.ViewHost.ActiveWorksheet.Cells(1, columnNumber - 1).EntireColumn.ColumnWidth) * 1.1
        Next columnNumber

        Me.ViewHost.ActiveWorksheet.Cells("A:B").Columns.Hidden = False
        ' All hidden rows in the range are shown again before saving, along with columns A and B.
        Me.ViewHost.ActiveWorksheet.Cells("1:16384").Rows.Hidden = False

        SaveDialog.Title = "Save LIFO File"
        If Len(lastExcelFolder) <> 0 Then
            SaveDialog.InitialDirectory = lastExcelFolder
        Else
            SaveDialog.InitialDirectory = BasePath
        End If

        SaveDialog.FileName = String.Concat(reportTitlePrefix, " - ", ReportName)
        ' Every ": " pair is removed, because a colon is not allowed in a Windows file name.
        SaveDialog.FileName = SaveDialog.FileName.Replace(": ", String.Empty)

        SaveDialog.FileName = LTrim(SaveDialog.FileName + " EXCEL Report Data Save File")
        If Len(chargeFileName) <> 0 Then SaveDialog.FileName = SaveDialog.FileName + " CS-" + chargeFileName + "-TO-LIFO"
        SaveDialog.FileName = SaveDialog.FileName + ".xlsx"
        SaveDialog.Filter = "Excel XLSX|*.XLSX|All Files(*.*)|*.*"

        If SaveDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            Dim activeBook As IWorkbook = Me.ViewHost.ActiveWorkbook
            activeBook.SaveAs(SaveDialog.FileName, FileFormat.OpenXMLWorkbook)
            ' Keeps the folder part up to and including the last backslash. A name with no
            ' backslash gives an empty string, because InStrRev returns 0.
            lastExcelFolder = Strings.Left(SaveDialog.FileName, InStrRev(SaveDialog.FileName, "\", -1, CompareMethod.Binary))

            If Not FileOrDirectoryExists(lastExcelFolder) Then lastExcelFolder = String.Empty
        End If
        ViewHost.ShowWorkbookTabs(0)
        ' The working directory saved at the start is put back, since the save dialog may have
        ' changed it.
        ChDrive(savedDirectory)
        ChDir(savedDirectory)

ErrOut:
        ' On an error, execution continues at the statement after the one that failed.
        Resume Next
    End Sub

    ''' <summary>
    ''' Each range box has its own rebuild flag (1 to 4), which UpdateZoom clears when the company
    ''' changes.
    ''' </summary>
    Private Sub ColumnEndBox_TextChanged(sender As Object, e As EventArgs) Handles ColumnEndBox.TextChanged
        rebuildFlags(1) = 1
    End Sub

    Private Sub ColumnStartBox_TextChanged(sender As Object, e As EventArgs) Handles ColumnStartBox.TextChanged
        rebuildFlags(2) = 1
    End Sub

    Private Sub EndRowBox_TextChanged(sender As Object, e As EventArgs) Handles EndRowBox.TextChanged
        rebuildFlags(3) = 1
    End Sub

    Private Sub StartRowBox_TextChanged(sender As Object, e As EventArgs) Handles StartRowBox.TextChanged
        rebuildFlags(4) = 1
    End Sub

    Public Sub OnRunClick(sender As Object, e As EventArgs) Handles ReloadButton.Click

        Me.ExportSheets(False, String.Empty)

    End Sub


    ''' <summary>
    ''' Steps through every list entry, rebuilds that company and prints it, either with a dialog
    ''' per company or straight to PDF files in targetFolder. Errors go to ECZ, which restores the
    ''' cursor, clears exportingSheets and shows the message.
    ''' </summary>
    Public Sub ExportSheets(printToFile As Boolean, targetFolder As String)

        Dim listIndex As Integer = 0

        On Error GoTo ECZ

        ' Set before the loop, so the UpdateZoom calls raised by changing SelectedIndex skip Bal
        ' and only this loop's own Bal runs.
        exportingSheets = 1
        For listIndex = 0 To SheetList.Items.Count - 1 'Companies
            Me.Cursor = Cursors.WaitCursor
            UseWaitCursor = True
            GetInstance.ViewHost.NoOpHiddenSetting(listIndex, True)
            ' Changing the selection raises SheetList_SelectedIndexChanged, which sets PurgeStatus
            ' and calls UpdateZoom.
            Me.SheetList.SelectedIndex = listIndex

            If listIndex = 1 Then
                PurgeStatus = CStr(1)
            End If

            ' A company filtered out in setup has no list entry, so the number is read from the
            ' chosen entry's text ("Company: N - name"), not from the list index.
            ActiveIndex = CInt(Val(Mid(SheetList.Text, Len("Company: ") + 1)))
            ' UpdateZoom is called again directly, because setting SelectedIndex to the value it
            ' already has raises no change event.
            UpdateZoom()
            Bal()

            If printToFile = True Then
                PrintSheetToFile(ViewHost, targetFolder)
            Else
                PrintActiveSheet(ViewHost)
            End If

        Next

        GetInstance.ViewHost.SelectRange(7, 2, 7, 2)
        GetInstance.ViewHost.Focus()


        UseWaitCursor = False
        Cursor = Cursors.Default
        exportingSheets = 0

        Exit Sub

ECZ:
        Dim Err2 As Integer = ErrorNumber
        Dim Err3 = ErrorText
        UseWaitCursor = False
        Cursor = Cursors.Default
        exportingSheets = 0
        MessageBox.Show(Me, Err3, "Error Printing", MessageBoxButtons.OK, MessageBoxIcon.Error)


    End Sub
    Public Sub PrintActiveSheet(ByRef view As WorkbookView)

        Try

            ' The view's lock is taken for the whole print and released in Finally, even when
            ' printing fails.
            view.GetLock()

            ' Unlike the other two print routines, this prints the whole workbook, not just the
            ' active sheet.
            Using Document As WorkbookPrintDocument = Me.PrintCreateWorkbookDocument(view.ActiveWorkbook)


                ' Create, configure and show the PrintDialog.
                Dim printDialog As System.Windows.Forms.PrintDialog = New System.Windows.Forms.PrintDialog
                printDialog.Document = Document
                ' In a 64-bit process (pointer size above 4 bytes), the dialog is shown with
                ' UseEXDialog set, as the older dialog style may fail to appear there.
                If IntPtr.Size > 4 Then printDialog.UseEXDialog = True
                If ItemCount = 1 Then
                    Document.DocumentName = reportTitlePrefix & " "
                Else
                    Document.DocumentName = reportTitlePrefix & " Company: " & CStr(ActiveIndex) & " - " & ItemTexts(ActiveIndex)
                End If
                If printDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then Document.Print()
            End Using

        Catch e As Exception
            MessageBox.Show(Me, e.Message, "Error Printing", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            view.ReleaseLock()

        End Try

    End Sub
    ''' <summary>
    ''' Prints the active sheet with no dialog, to the printer named by pdfPrinterName, writing a
    ''' .pdf file named after the document.
    ''' </summary>
    Public Sub PrintSheetToFile(ByRef view As WorkbookView, ByVal targetFolder As String)

        Try

            view.GetLock()
            Using Document As WorkbookPrintDocument = Me.PrintCreateDocument(view.ActiveWorkbook)

                If ItemCount = 1 Then
                    Document.DocumentName = reportTitlePrefix & " "
                Else
                    Document.DocumentName = reportTitlePrefix & " Company: " & CStr(ActiveIndex) & " - " & ItemTexts(ActiveIndex)
                End If
                ' The printer is chosen by name, so pdfPrinterName must match an installed
                ' printer; otherwise the print error is shown in the message box.
                Document.PrinterSettings.PrinterName = pdfPrinterName

                Document.PrinterSettings.PrintToFile = True
                ' A colon is not allowed in a Windows file name, so the file name has "_" for it.
                Document.PrinterSettings.PrintFileName = Path.Combine(targetFolder, Document.DocumentName.Replace(":"c, "_"c) & ".pdf")
                Document.Print()
            End Using

        Catch e As Exception
            MessageBox.Show(Me, e.Message, "Error Printing", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            view.ReleaseLock()
        End Try

    End Sub
    Private Sub PrintWithDialog(ByRef view As WorkbookView)

        ' The lock is taken before the Try block, so only failures after this point reach the
        ' Finally that releases it.
        view.GetLock()

        Try

            Using Document As WorkbookPrintDocument = Me.PrintCreateDocument(view.ActiveWorkbook)
                ' Create, configure and show the PrintDialog.
                Dim printDialog As System.Windows.Forms.PrintDialog = New System.Windows.Forms.PrintDialog
                printDialog.Document = Document
                If IntPtr.Size > 4 Then printDialog.UseEXDialog = True
                ' The document name depends on presetCompany here, but on ItemCount in the other
                ' print routines.
                If ItemCount > 1 And presetCompany > 0 Then
                    Document.DocumentName = reportTitlePrefix & " Company: " & CStr(ActiveIndex) & " - " & ItemTexts(ActiveIndex)
                Else
                    Document.DocumentName = reportTitlePrefix & " "

                End If
                If printDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then Document.Print()
            End Using

        Catch e As Exception
            MessageBox.Show(Me, e.Message, "Error Printing", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            view.ReleaseLock()


        End Try

    End Sub


    ''' <summary>
    ''' Wraps only the workbook's active sheet as the single printable item.
    ''' </summary>
    Private Function PrintCreateDocument(ByVal workbook As IWorkbook) As WorkbookPrintDocument
        Dim printables As List(Of IPrintable) = New List(Of IPrintable)
        Dim printSheet As IWorksheet = workbook.ActiveSheet
        printables.Add(printSheet)
        Return New WorkbookPrintDocument(printables)
    End Function

    ''' <summary>
    ''' Wraps the whole workbook as the single printable item, so every sheet is printed.
    ''' </summary>
    Private Function PrintCreateWorkbookDocument(ByVal workbook As IWorkbook) As WorkbookPrintDocument
        Dim printables As List(Of IPrintable) = New List(Of IPrintable)
        Dim printBook As IWorkbook = workbook
        printables.Add(printBook)
        Return New WorkbookPrintDocument(printables)
    End Function

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ZoomUpDown_ValueChanged(sender As Object, e As EventArgs) Handles ZoomUpDown.ValueChanged
        ' The spinner value is rounded to a whole percentage before it is applied to the active
        ' sheet window.
        ViewHost.ActiveWorksheetWindowInfo.Zoom = Convert.ToInt32(ZoomUpDown.Value)
    End Sub

    Private Sub PrintMenuItem_Click(sender As Object, e As EventArgs) Handles PrintMenuItem.Click
        ' Printing from the menu goes through the shared instance's print-button handler, so both
        ' print the same way.
        GetInstance.OnApplyClick(Nothing, New EventArgs)
    End Sub

    Private Sub SheetList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SheetList.SelectedIndexChanged
        ' Every selection change sets PurgeStatus to "1" before UpdateZoom syncs ActiveIndex and
        ' possibly runs Bal.
        PurgeStatus = CStr(1)
        UpdateZoom()
    End Sub


End Class
