Imports System.IO
Imports System.Reflection
Imports SpreadsheetGear
Imports SpreadsheetGear.Drawing.Printing
Imports SpreadsheetGear.Windows.Forms

Partial Public NotInheritable Class MainForm13

#Region "Fields"
    Private Shared pCq As MainForm13
    Private Shared pCqIsCreating As Boolean
    Private gWindowLayout As New ControlLayoutRecorder
#End Region


#Region "Constructor"
    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.MdiParent = AppHost.GetInstance()
        ' Defensively initialize Instance if constructor is called by 
        ' InitializeComponent or some other method.
        If MainForm13.pCq Is Nothing OrElse MainForm13.pCq.IsDisposed Then
            If MainForm13.pCqIsCreating Then
                ' Here we know that the Instance property was used to get us to this point
                MainForm13.pCq = Me
            Else
                Try
                    ' EntryPoint is Nothing when no managed entry assembly exists, for example
                    ' under the designer, so the lookup can throw; the empty Catch then leaves pCq
                    ' unset.
                    Dim entryPointType As Type = Assembly.GetExecutingAssembly.EntryPoint.DeclaringType
                    If entryPointType Is Me.GetType Then
                        ' Here we know that somone used the Sub New to create this object.
                        MainForm13.pCq = Me
                    End If
                Catch
                End Try
            End If
        End If
        ' Add any initialization after the InitializeComponent() call.
        If Not Me.DesignMode Then
            ' Setup runs from the constructor rather than on Load, and is skipped in the designer.
            Form_Setup(Nothing, Nothing)
        End If
    End Sub
#End Region

#Region "Instance"
    Public Shared Function GetInstance() As MainForm13
        ' A closed form is disposed, so the next caller gets a fresh form instead of the dead one.
        If (MainForm13.pCq Is Nothing) OrElse (MainForm13.pCq.IsDisposed = True) Then
            ' The flag tells the constructor it is being built through GetInstance, so it
            ' registers itself as the shared instance.
            MainForm13.pCqIsCreating = True
            MainForm13.pCq = New MainForm13
            MainForm13.pCqIsCreating = False
        End If
        Return MainForm13.pCq
    End Function
    Public Shared Sub SetInstance(ByVal pCq2 As MainForm13)
        MainForm13.pCq = pCq2
    End Sub
#End Region

    Private Sub Form_Setup(sender As Object, e As EventArgs)

        Dim COCnt As String = String.Empty
        Dim SCnt As Integer = 0

        ' Any failure in setup jumps to ErrorCatch, which sets ErrorFlag to 1 and skips the
        ' remaining steps.
        On Error GoTo ErrorCatch

        Me.ViewHost.Height = 516
        Me.ViewHost.Width = 1204

        If ItemCount = 1 Then
            ReloadButton.Visible = False
        End If

        gWindowLayout.RecordControlLayout(Me)

        MdiParent.Text = "LIFO LOG PRO"      'APPLICATION TITLE
        GetInstance.Text = String.Empty

        For Index = 1 To ItemCount

            ' And is bitwise here: Not(...) gives -1 or 0, so the result is either the trimmed
            ' length or zero, which works as the logical test.
            If Len(Trim(ItemTexts(Index))) And Not (InStr(1, ItemTexts(Index), " - ", CompareMethod.Binary) + pnuMainBegin = 2) Then

                ' The first company that passes the filter becomes the default selection.
                If SCnt = 0 Then
                    SCnt = Index
                    COCnt = "Company: " + Trim(Str(Index)) + " - " + Trim(ItemTexts(Index))
                End If

                SheetList.Items.Add("Company: " + Trim(Str(Index)) + " - " + Trim(ItemTexts(Index)))

            End If
        Next Index
        SheetList.Text = COCnt

        ActiveIndex = SCnt

        ' A preset pdbCompany overrides the default only when there is more than one company.
        If ItemCount > 1 And pdbCompany > 0 Then
            ActiveIndex = pdbCompany
        Else
            ActiveIndex = SCnt
        End If

        ViewHost.ShowWorkbookTabs(0)

        Bal()
        ' Flag 0 lets a later UpdateZoom call rebuild through Bal.
        bKSel(0) = 1

        ' 95 lies within the control's 50 to 150 range; the change raises ValueChanged, which
        ' applies the zoom to the sheet.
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
        ViewHost.SheetTitle(pamMainASPSettings & " ")
        PrintWithDialog(ViewHost)
        ViewHost.Focus()
    End Sub

    Public Sub OnExitClick(sender As Object, e As EventArgs) Handles ExitButton.Click

        Dim kx As Integer = 0
        For kx = 0 To 4
            bKSel(kx) = 0
        Next kx

        ' EXIT && FREE
        Me.Close()
        ' Clearing the shared instance makes the next GetInstance call build a new form.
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

    Public Sub UpdateZoom()

        Dim CGSt As String
        Dim snoy As Integer
        ' The company number is read from the 8 characters after "Company: " of the list text (as
        ' Form_Setup builds it); shorter text is taken whole.
        If Len(SheetList.Text) >= 8 Then
            snoy = 8
        Else
            snoy = Len(SheetList.Text)
        End If

        CGSt = Mid(SheetList.Text, Len("Company: ") + 1, snoy)

        ' Choosing a different company clears the four input boxes and flags 1 to 4, while flag 0
        ' is kept.
        If ActiveIndex > 0 AndAlso ActiveIndex <> ParseNumber(CGSt) Then
            ColumnEndBox.Text = String.Empty : ColumnStartBox.Text = String.Empty : EndRowBox.Text = String.Empty : SheetList.Text = String.Empty

            For I = 1 To 4 : bKSel(I) = 0 : Next I
        End If

        If Len(CGSt) >= 7 Then CGSt = Strings.Left(CGSt, 7)
        ActiveIndex = CInt(ParseNumber(CGSt))

        If pnuFMasterReload = 1 Then bKSel(0) = 1

        ' While ExportSheets runs, pnuFMasterLoad is 1, so Bal is skipped here; ExportSheets calls
        ' Bal itself once ActiveIndex is set.
        If pnuFMasterLoad = 0 AndAlso bKSel(0) = 1 Then
            Bal()
            pnuFMasterReload = 0
        End If

    End Sub

    Private Sub PasteMenuItem_Click(sender As Object, e As EventArgs) Handles PasteMenuItem.Click
        ViewHost.PasteSelection()
    End Sub

    Public Sub OnSaveClick(sender As Object, e As EventArgs) Handles SaveMenuItem.Click

        Dim iCounter1 As Integer = 0
        Dim cDir As String = String.Empty

        ' An error resumes at the statement after the one that failed, so the tabs are still
        ' hidden again and the directory is restored.
        On Error GoTo ErrOut

        ' The save dialog can change the current directory, so it is saved here and restored
        ' afterwards.
        cDir = CurDir()

        Dim workbook As IWorkbook = ViewHost.ActiveWorkbook
        Dim worksheets As IWorksheets = workbook.Worksheets
        Dim activeWorksheetInfo As IWorksheetWindowInfo = ViewHost.ActiveWorksheetWindowInfo

        ViewHost.ShowWorkbookTabs(1)
        Dim getReport As String = "LIFO: " & CStr(ActiveIndex) & " - " & ItemTexts(ActiveIndex)

        ' Excel limits sheet names to 31 characters; "LIFO: 12 - " uses 11, leaving 20 for the
        ' company name.
        If Len(getReport) > 31 Then getReport = Strings.Left(getReport, 31)
        Me.ViewHost.ActiveWorksheet.Name = getReport

        Dim colCount As Integer = Me.ViewHost.ActiveWorksheet.UsedRange.ColumnCount
        ' Cells is zero-based, so this widens column indexes 1 to colCount-1 by 10 percent; a
        ' width of 8 becomes 8.8.
        For iCounter1 = 2 To colCount
            Me.ViewHost.ActiveWorksheet.Cells(1, iCounter1 - 1).EntireColumn.ColumnWidth = (Me.ViewHost.ActiveWorksheet.Cells(1, iCounter1 - 1).EntireColumn.ColumnWidth) * 1.1
        Next iCounter1

        Me.ViewHost.ActiveWorksheet.Cells("A:B").Columns.Hidden = False
        Me.ViewHost.ActiveWorksheet.Cells("1:16384").Rows.Hidden = False

        SaveDialog.Title = "Save LIFO File"
        If Len(pamCallingEXCELFOLDER) <> 0 Then
            SaveDialog.InitialDirectory = pamCallingEXCELFOLDER
        Else
            SaveDialog.InitialDirectory = BasePath
        End If

        SaveDialog.FileName = String.Concat(pamMainASPSettings, " - ", ReportName)
        ' A colon cannot appear in a Windows file name; only the colon-space pair is removed.
        SaveDialog.FileName = SaveDialog.FileName.Replace(": ", String.Empty)

        SaveDialog.FileName = LTrim(SaveDialog.FileName + " EXCEL Report Data Save File")
        If Len(PAMCALLLINGCHARGEFILE) <> 0 Then SaveDialog.FileName = SaveDialog.FileName + " CS-" + PAMCALLLINGCHARGEFILE + "-TO-LIFO"
        SaveDialog.FileName = SaveDialog.FileName + ".xlsx"
        SaveDialog.Filter = "Excel XLSX|*.XLSX|All Files(*.*)|*.*"

        If SaveDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            Dim ItsBook As IWorkbook = Me.ViewHost.ActiveWorkbook
            ItsBook.SaveAs(SaveDialog.FileName, FileFormat.OpenXMLWorkbook)
            ' Keeps the folder with its trailing backslash for the next save; with no backslash,
            ' the result is empty.
            pamCallingEXCELFOLDER = Strings.Left(SaveDialog.FileName, InStrRev(SaveDialog.FileName, "\", -1, CompareMethod.Binary))

            ' An empty folder makes the next save start in BasePath.
            If Not FileOrDirectoryExists(pamCallingEXCELFOLDER) Then pamCallingEXCELFOLDER = String.Empty
        End If
        ViewHost.ShowWorkbookTabs(0)
        ChDrive(cDir)
        ChDir(cDir)

ErrOut:
        Resume Next
    End Sub

    Private Sub ColumnEndBox_TextChanged(sender As Object, e As EventArgs) Handles ColumnEndBox.TextChanged
        bKSel(1) = 1
    End Sub

    Private Sub ColumnStartBox_TextChanged(sender As Object, e As EventArgs) Handles ColumnStartBox.TextChanged
        bKSel(2) = 1
    End Sub

    Private Sub EndRowBox_TextChanged(sender As Object, e As EventArgs) Handles EndRowBox.TextChanged
        bKSel(3) = 1
    End Sub

    Private Sub StartRowBox_TextChanged(sender As Object, e As EventArgs) Handles StartRowBox.TextChanged
        bKSel(4) = 1
    End Sub

    Public Sub OnRunClick(sender As Object, e As EventArgs) Handles ReloadButton.Click

        Me.ExportSheets(False, String.Empty)

    End Sub


    Public Sub ExportSheets(EIB As Boolean, FNT As String)

        Dim WIXCA As Integer = 0

        On Error GoTo ECZ

        ' Setting SelectedIndex below raises SelectedIndexChanged; this flag keeps that UpdateZoom
        ' call from running Bal.
        pnuFMasterLoad = 1
        For WIXCA = 0 To ItemCount - 1 'Companies
            Me.Cursor = Cursors.WaitCursor
            UseWaitCursor = True
            GetInstance.ViewHost.NoOpHiddenSetting(WIXCA, True)
            Me.SheetList.SelectedIndex = WIXCA

            If WIXCA = 1 Then
                PurgeStatus = CStr(1)
            End If

            ' The list index is zero-based, while company numbers start at 1.
            ActiveIndex = WIXCA + 1
            UpdateZoom()
            Bal()

            If EIB = True Then
                PrintSheetToFile(ViewHost, FNT)
            Else
                PrintActiveSheet(ViewHost)
            End If

        Next

        GetInstance.ViewHost.SelectRange(7, 2, 7, 2)
        GetInstance.ViewHost.Focus()


        UseWaitCursor = False
        Cursor = Cursors.Default
        pnuFMasterLoad = 0

        Exit Sub

ECZ:
        Dim Err2 As Integer = ErrorNumber
        Dim Err3 = ErrorText


    End Sub
    Public Sub PrintActiveSheet(ByRef view As WorkbookView)

        Try

            view.GetLock()

            ' This prints the whole workbook, whereas the other two print routines print only the
            ' active sheet.
            Using Document As WorkbookPrintDocument = Me.PrintCreateWorkbookDocument(view.ActiveWorkbook)


                ' Create, configure and show the PrintDialog.
                Dim printDialog As System.Windows.Forms.PrintDialog = New System.Windows.Forms.PrintDialog
                printDialog.Document = Document
                ' A 64-bit process needs the extended dialog, or PrintDialog does not appear.
                If IntPtr.Size > 4 Then printDialog.UseEXDialog = True
                If ItemCount = 1 Then
                    Document.DocumentName = pamMainASPSettings & " "
                Else
                    Document.DocumentName = pamMainASPSettings & " Company: " & CStr(ActiveIndex) & " - " & ItemTexts(ActiveIndex)
                End If
                If printDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then Document.Print()
            End Using

        Catch e As Exception
            MessageBox.Show(Me, e.Message, "Error Printing", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            view.ReleaseLock()

        End Try

    End Sub
    Public Sub PrintSheetToFile(ByRef view As WorkbookView, ByVal cDir As String)

        Try

            view.GetLock()
            Using Document As WorkbookPrintDocument = Me.PrintCreateDocument(view.ActiveWorkbook)

                If ItemCount = 1 Then
                    Document.DocumentName = pamMainASPSettings & " "
                Else
                    Document.DocumentName = pamMainASPSettings & " Company: " & CStr(ActiveIndex) & " - " & ItemTexts(ActiveIndex)
                End If
                ' PrintToFile with a file name sends the output straight to that path without
                ' showing any dialog.
                Document.PrinterSettings.PrinterName = pamPDFPrinter

                Document.PrinterSettings.PrintToFile = True
                Document.PrinterSettings.PrintFileName = Path.Combine(cDir, Document.DocumentName & ".pdf")
                Document.Print()
            End Using

        Catch e As Exception
            MessageBox.Show(Me, e.Message, "Error Printing", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            view.ReleaseLock()
        End Try

    End Sub
    Private Sub PrintWithDialog(ByRef view As WorkbookView)

        ' The lock is held through the dialog and the print, and it is released in Finally even
        ' when printing fails.
        view.GetLock()

        Try

            Using Document As WorkbookPrintDocument = Me.PrintCreateDocument(view.ActiveWorkbook)
                ' Create, configure and show the PrintDialog.
                Dim printDialog As System.Windows.Forms.PrintDialog = New System.Windows.Forms.PrintDialog
                printDialog.Document = Document
                If IntPtr.Size > 4 Then printDialog.UseEXDialog = True
                ' The document name depends on pdbCompany here, but on ItemCount in the other
                ' print routines.
                If ItemCount > 1 And pdbCompany > 0 Then
                    Document.DocumentName = pamMainASPSettings & " Company: " & CStr(ActiveIndex) & " - " & ItemTexts(ActiveIndex)
                Else
                    Document.DocumentName = pamMainASPSettings & " "

                End If
                If printDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then Document.Print()
            End Using

        Catch e As Exception
            MessageBox.Show(Me, e.Message, "Error Printing", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            view.ReleaseLock()


        End Try

    End Sub


    Private Function PrintCreateDocument(ByVal workbook As IWorkbook) As WorkbookPrintDocument
        Dim printables As List(Of IPrintable) = New List(Of IPrintable)
        Dim IWork As IWorksheet = workbook.ActiveSheet
        printables.Add(IWork)
        Return New WorkbookPrintDocument(printables)
    End Function

    Private Function PrintCreateWorkbookDocument(ByVal workbook As IWorkbook) As WorkbookPrintDocument
        Dim printables As List(Of IPrintable) = New List(Of IPrintable)
        Dim IWork As IWorkbook = workbook
        printables.Add(IWork)
        Return New WorkbookPrintDocument(printables)
    End Function

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ZoomUpDown_ValueChanged(sender As Object, e As EventArgs) Handles ZoomUpDown.ValueChanged
        ViewHost.ActiveWorksheetWindowInfo.Zoom = Convert.ToInt32(ZoomUpDown.Value)
    End Sub

    Private Sub PrintMenuItem_Click(sender As Object, e As EventArgs) Handles PrintMenuItem.Click
        ' The menu item reuses the Print button handler, including the sheet title it sets.
        GetInstance.OnApplyClick(Nothing, New EventArgs)
    End Sub

    Private Sub SheetList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SheetList.SelectedIndexChanged
        PurgeStatus = CStr(1)
        UpdateZoom()
    End Sub


End Class
