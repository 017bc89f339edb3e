Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms
Imports System.IO

Partial Public NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    'Erforderlich für den Windows Form-Designer
    Friend WithEvents ResizeControl As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Private WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Public WithEvents SaveCopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents TitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RunButton As System.Windows.Forms.Button
    Private WithEvents FormulaInput As SpreadsheetGear.Windows.Forms.FormulaBar
    Private WithEvents PrimaryView As PrintableWorkbookView
    Private WithEvents SecondaryView As PrintableWorkbookView
    Friend WithEvents DetailView As PrintableWorkbookView
    Friend WithEvents ExportView As PrintableWorkbookView
    Friend WithEvents MainView As PrintableWorkbookView
    Friend WithEvents ScaleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents ProgressIndicator As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LimitTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents HintLabel As System.Windows.Forms.Label

#Region " Windows Form Designer generated code "
    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            If _
            disposing AndAlso Not _components Is Nothing Then
                _components.Dispose()
            End If
            Me._disposed = True
            MyBase.Dispose(disposing)
        End If
    End Sub

    Public Function Payload() As Object
        Return _payload
    End Function

    Public Sub SetPayload(ByVal value As Object)
        _payload = value
    End Sub
#End Region

    Private Sub LoadDefaults(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _dataStore.RecordControlLayout(Me)
        Me.ScaleTextBox.Text = 0.7
        Me.LimitTextBox.Text = 100000
    End Sub

    Private Sub ShowPrintDialog(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)
        view.GetLock()
        Try
            ' Get a WorkbookPrintDocument for the specified workbook.
            Using document As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = _
                Me.CreatePrintDocument(view.ActiveWorkbook)
                ' Create a PrintDialog
                Dim dialog As New PrintDialog()
                ' Assign the PrintDocument to it.
                dialog.Document = document
                'The standard PrintDialog on x64 unnecessarily disables the PrintToFile checkboxes.
                'Call UseEXDialog to use the new Vista printdialog that fixes this bug.
                If System.IntPtr.Size > 4 Then dialog.UseEXDialog = True
                ' Assign a document name which will show up in the pending print jobs.
                document.DocumentName = ReportBuilder.Entry87 & Me.PrimaryView.ActiveWorksheet.Name
                ' Show the dialog
                If dialog.ShowDialog(Me) = DialogResult.OK Then
                    ' Print the workbook using workbook settings.
                    document.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.drh(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    Private Function CreatePrintDocument(ByVal workbook As SpreadsheetGear.IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        ' Create a list of IPrintable items.
        Dim items As New List(Of SpreadsheetGear.IPrintable)()
        ' Add the workbook to our print list.
        Dim currentWorkbook As SpreadsheetGear.IWorkbook = workbook
        items.Add(currentWorkbook)
        ' Pass these IPrintable items to the WorkbookPrintDocument constructor.
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(items)
    End Function

    Public Sub PrintCurrentWorkbook(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        On Error GoTo 2
        Dim mi = GetInstance().MainView.ActiveSheetIndex
        Dim sheetToPrint As SpreadsheetGear.IWorksheet = GetInstance().MainView.ActiveWorksheet
        Dim sheetPageSetup As SpreadsheetGear.IPageSetup = sheetToPrint.PageSetup
        Dim printRange As SpreadsheetGear.IRange
        printRange = Me.MainView.ActiveWorksheet.Cells(0, 0, ReportBuilder.bwl, 11)
        Dim printAddress As String = printRange.Address
        sheetPageSetup.PrintArea = printAddress
        PrintWithDialog(GetInstance().MainView)
        Me.MainView.SelectRange(7, 2, 7, 2)
        Me.MainView.Focus()
        GoTo 2
2:      If ConfigFileLoader.zj = ConfigFileLoader.zk Then Exit Sub
        Resume Next
    End Sub

    Public Sub PrintWithDialog(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)
        view.GetLock()
        Try
            ' Get a WorkbookPrintDocument for the specified workbook.
            Using document As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = CreateWorkbookPrintDocument(view.ActiveWorkbook)
                ' Create a PrintDialog
                Dim dialog As New PrintDialog()
                ' Assign the PrintDocument to it.
                dialog.Document = document
                'The standard PrintDialog on x64 unnecessarily disables the PrintToFile checkboxes.
                'Call UseEXDialog to use the new Vista printdialog that fixes this bug.
                If System.IntPtr.Size > 4 Then dialog.UseEXDialog = True
                ' Assign a document name which will show up in the pending print jobs.
                document.DocumentName = ReportBuilder.Entry87 & StringTable.drh(1771300677)
                ' Show the dialog
                If dialog.ShowDialog(Me) = DialogResult.OK Then
                    ' Print the workbook using workbook settings.
                    document.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.drh(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    Private Function CreateWorkbookPrintDocument(ByVal workbook As SpreadsheetGear.IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        ' Create a list of IPrintable items.
        Dim items As New List(Of SpreadsheetGear.IPrintable)()
        ' Add the workbook to our print list.
        Dim currentWorkbook As SpreadsheetGear.IWorkbook = workbook
        items.Add(currentWorkbook)
        ' Pass these IPrintable items to the WorkbookPrintDocument constructor.
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(items)
    End Function

    Private Sub PrintMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        GetInstance().PrintCurrentWorkbook(Nothing, New System.EventArgs())
    End Sub

    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close() 'Fechar
    End Sub

    Public Sub SaveWorkbook(ByVal sender As System.Object, ByVal e As System.EventArgs) 'Guardar como
        Dim path As String = String.Empty
        On Error GoTo 0
        Dim cwb As IWorkbook = Me.PrimaryView.ActiveWorkbook
        'Activa Barra de Folhas de Cálculo
        Dim wss As IWorksheets = cwb.Worksheets
        Dim wv As IWorksheetWindowInfo = Me.PrimaryView.ActiveWorksheetWindowInfo
        Me.PrimaryView.HeadingsVisible = True
        Me.PrimaryView.ShowHeadings = True
        cwb.WindowInfo.DisplayWorkbookTabs = True
        Me.SaveDialog.Title = StringTable.drh(1771281948)
        Me.SaveDialog.InitialDirectory = ReportBuilder.BasePath
        Dim suggestedName As String
        If InStr(ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1), StringTable.drh(1771173437), CompareMethod.Binary) Then
            suggestedName = ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1).Replace("/"c, "-"c)
            suggestedName &= StringTable.drh(1771282032)
        Else
            suggestedName = ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1) & StringTable.drh(1771282032)
        End If
        Me.SaveDialog.FileName = suggestedName
        Me.SaveDialog.Filter = StringTable.drh(1771124008)
        If Me.SaveDialog.ShowDialog() = DialogResult.OK Then
            Me.PrimaryView.ActiveWorkbook.SaveAs(Me.SaveDialog.FileName, CType(2, SpreadsheetGear.FileFormat))
        End If
        ReportBuilder.cgj = 1
        ReportBuilder.cgj = 0
        ChDrive(path)
    End Sub

    Private Sub SaveWorkbookCopy(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveCopyMenuItem.Click
        ' Mostra o SaveFileDialog.
        Me.SaveDialog.Title = StringTable.drh(1771282012)
        Me.SaveDialog.InitialDirectory = ReportBuilder.BasePath
        Me.SaveDialog.FileName = ReportBuilder.Entry87 & StringTable.drh(1771173413) & ReportBuilder.ReportName
        Me.SaveDialog.FileName = Me.SaveDialog.FileName.Replace(StringTable.drh(1771302899), String.Empty)
        Me.SaveDialog.FileName = LTrim(Me.SaveDialog.FileName & StringTable.drh(1771282325))
        If (Len(ReportBuilder.Entry69) <> 0) Then
            Me.SaveDialog.FileName = Me.SaveDialog.FileName & StringTable.drh(1771147208) & ReportBuilder.Entry69 & StringTable.drh(1771302698)
        End If
        Me.SaveDialog.FileName = Me.SaveDialog.FileName & StringTable.drh(1771094246)
        Me.SaveDialog.Filter = StringTable.drh(1771124008)
        If Me.SaveDialog.ShowDialog() = DialogResult.OK Then
            Me.MainView.ActiveWorkbook.SaveAs(Me.SaveDialog.FileName, CType(2, SpreadsheetGear.FileFormat))
            ReportBuilder.Entry68 = Microsoft.VisualBasic.Left(Me.SaveDialog.FileName, InStrRev(Me.SaveDialog.FileName, StringTable.drh(1771165662), -1))
            If (Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.Entry68)) Then
                ReportBuilder.Entry68 = String.Empty
            End If
        End If
    End Sub

    Private Sub SaveFromMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        GetInstance().SaveWorkbook(Nothing, New System.EventArgs())  'Gravar como..
    End Sub

    Private Sub HandleNoOp(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CloseFromMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        GetInstance().CloseForm(Nothing, New System.EventArgs())
    End Sub

    Private Sub ExecuteFirstAction(ByVal sender As Object, ByVal e As System.EventArgs)
        GetInstance().PrimaryView.CopySelection()
    End Sub

    Private Sub ExecuteSecondAction(ByVal sender As Object, ByVal e As System.EventArgs)
        GetInstance().PrimaryView.CutSelection()
    End Sub

    Private Sub ExecuteThirdAction(ByVal sender As Object, ByVal e As System.EventArgs)
        GetInstance().PrimaryView.PasteSelection()
    End Sub

    Private Sub ExecuteFourthAction(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.PrimaryView.NoOpReset()
    End Sub

    Private Sub AddWorksheetAtEnd(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.PrimaryView.AddSheets(Me.PrimaryView.PageNumber + 1, 1)
    End Sub

    Private Sub SelectRangeAtLeft(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.PrimaryView.DeleteColumns2(7, 8, 7, 9, Me.Left)
    End Sub

    Private Sub SelectRangeAtLeftAlt(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.PrimaryView.DeleteColumns2(7, 8, 7, 9, Me.Left)
    End Sub

    Private Sub OpenHelpUrl(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        Dim ssProgram As String = StringTable.drh(1771153578)
        System.Diagnostics.Process.Start(ssProgram)
    End Sub
End Class
