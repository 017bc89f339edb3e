Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

''' <summary>
''' Company report window opened from the work panel (MainForm4.OpenHelp) and by the batch runs:
''' one row per item with its number, name, first period and the balance of the current period.
''' </summary>
Public NotInheritable Class ReportForm2
    Private Shared defaultInstance As ReportForm2
    Private Shared initializingDefault As Boolean

    Private layoutRecorder As New ControlLayoutRecorder()
    Private alreadyDisposed As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        MdiParent = AppHost.GetInstance()

        ' A form becomes the default while GetInstance is building it, or when its type declares
        ' the assembly entry point. Any failure in that check is ignored.
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            If initializingDefault Then
                defaultInstance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        defaultInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        ' The report is built at construction, so a batch run can save it without showing it.
        If Not Me.DesignMode Then
            layoutRecorder.RecordControlLayout(Me)
            GenerateReport(Nothing, Nothing)
        End If
    End Sub

    Public Shared Function GetInstance() As ReportForm2
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            initializingDefault = True
            defaultInstance = New ReportForm2()
            initializingDefault = False
        End If
        Return defaultInstance
    End Function

    Public Shared Sub SetInstance(ByVal value As ReportForm2)
        defaultInstance = value
    End Sub

    ''' <summary>
    ''' Row 1 holds the company and the current period; each non-blank item follows on its own row.
    ''' </summary>
    Public Sub GenerateReport(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As Integer
        Dim row As Integer = 1

        On Error GoTo ErrorHandler

        ReportView.ActiveWorksheet.Cells.Clear()
        ReportView.SetFormattedCell(1, 1, ReportBuilder.ReportName)
        ReportView.SetFormattedCell(1, 2, ReportBuilder.InputLines(ReportBuilder.CurrentIndex))
        For item = 1 To ReportBuilder.ItemCount
            If Len(Trim(ReportBuilder.ItemTexts(item))) <> 0 Then
                ReportBuilder.ActiveIndex = item
                ReportBuilder.LoadRecords()
                row = row + 1
                ReportView(row, 1) = item
                ReportView.SetFormattedCell(row, 2, Trim(ReportBuilder.ItemTexts(item)))
                ReportView.SetFormattedCell(row, 3, ReportBuilder.InputLines(ReportBuilder.ItemGroups(item)))
                ReportView(row, 4) = ReportBuilder.Balances(ReportBuilder.CurrentIndex)
            End If
        Next item
        ReportView.AutoFitRange(1, 1, row, 4, False)
        Exit Sub

ErrorHandler:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    Public Sub OnSaveAsClick(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
        ' Len gives 0 for an empty or Nothing folder, which falls back to BasePath.
        If Len(ReportBuilder.LastSaveFolder) Then
            SaveDialog.InitialDirectory = ReportBuilder.LastSaveFolder
        Else
            SaveDialog.InitialDirectory = ReportBuilder.BasePath
        End If
        SaveDialog.FileName = ReportBuilder.ReportName
        If SaveDialog.ShowDialog() = DialogResult.OK Then
            ReportView.ActiveWorkbook.SaveAs(SaveDialog.FileName, SpreadsheetGear.FileFormat.OpenXMLWorkbook)
        End If
    End Sub

    Public Sub OnPrintClick(ByVal sender As Object, ByVal e As EventArgs) Handles PrintButton.Click
        PrintWorkbook(False, String.Empty)
    End Sub

    ''' <summary>
    ''' Prints the report with the print dialog, or with ToFile set into PathFolder without one.
    ''' </summary>
    Public Sub PrintWorkbook(ByVal ToFile As Boolean, ByVal PathFolder As String)
        Dim data As New List(Of SpreadsheetGear.IPrintable)()
        Try
            ReportView.GetLock()
            data.Add(CType(ReportView.ActiveWorkbook.ActiveSheet, SpreadsheetGear.IWorksheet))
            Using pd As New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(data)
                pd.DocumentName = ReportBuilder.ReportTitle & ReportBuilder.ReportName
                If ToFile Then
                    pd.PrinterSettings.PrinterName = ReportBuilder.FilePrinterName
                    pd.PrinterSettings.PrintToFile = True
                    pd.PrinterSettings.PrintFileName = System.IO.Path.Combine(PathFolder, pd.DocumentName & StringTable.GetString(1771095705))
                    pd.Print()
                Else
                    Dim pdialog As New PrintDialog()
                    pdialog.Document = pd
                    If pdialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                        pd.Print()
                    End If
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ReportView.ReleaseLock()
        End Try
    End Sub

    Public Sub OnCancelClick(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        MainForm4.GetInstance().WindowState = FormWindowState.Maximized
        Me.Close()
        SetInstance(Nothing)
    End Sub

End Class
