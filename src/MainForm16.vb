Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

''' <summary>
''' Company definition ("User Details"): sheet 1 of ReportView lists the items (number in column 1,
''' text in column 2, from row 2), and ConfigFileLoader.BuildWorkbook lays out sheet 2 with the
''' periods and one column per item. ConfigFileLoader.ReadWorkbook reads the items back on save.
''' </summary>
Partial Public NotInheritable Class MainForm16
    Private Shared defaultInstance As MainForm16
    Private Shared initializingDefault As Boolean

    Private layoutRecorder As New ControlLayoutRecorder()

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
    End Sub

    Public Shared Function GetInstance() As MainForm16
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            initializingDefault = True
            defaultInstance = New MainForm16()
            initializingDefault = False
        End If
        Return defaultInstance
    End Function

    Public Shared Sub SetInstance(ByVal value As MainForm16)
        defaultInstance = value
    End Sub

    Public Shared Function ho() As MainForm16
        Return GetInstance()
    End Function

    ' The form's only sheet view.
    Public ReadOnly Property ReportView() As PrintableWorkbookView
        Get
            Return WorkbookView1
        End Get
    End Property

    Private Sub MainForm16_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        layoutRecorder.RecordControlLayout(Me)
        LoadDetails(sender, e)
    End Sub

    ''' <summary>
    ''' Writes the item list into sheet 1 and lets BuildWorkbook read it and lay out sheet 2.
    ''' </summary>
    Private Sub LoadDetails(ByVal sender As Object, ByVal e As EventArgs) Handles OpenToolStripMenuItem.Click
        Dim item As Integer
        WorkbookView1.ActiveSheetIndex = 1
        WorkbookView1.ActiveWorksheet.Cells.Clear()
        WorkbookView1.ColumnLimit = 2
        WorkbookView1.RowLimit(ReportBuilder.ItemCount + 1)
        For item = 1 To ReportBuilder.ItemCount
            WorkbookView1(item + 1, 1) = item
            WorkbookView1.SetFormattedCell(item + 1, 2, Trim(ReportBuilder.ItemTexts(item)))
        Next item
        ConfigFileLoader.BuildWorkbook()
    End Sub

    ''' <summary>
    ''' Reads the items back from sheet 1, writes the company file, and returns to the work panel.
    ''' An item number with no item slot is shown, and nothing is written.
    ''' </summary>
    Private Sub SaveDetails(ByVal sender As Object, ByVal e As EventArgs) Handles txteradd.Click
        On Error GoTo BadNumber
        WorkbookView1.RowLimit(UBound(ReportBuilder.ItemTexts) - 1)
        ConfigFileLoader.ReadWorkbook()
        ReportBuilder.WriteReport()
        Me.Close()
        SetInstance(Nothing)
        MainForm4.GetInstance().Show()
        MainForm4.GetInstance().WindowState = FormWindowState.Maximized
        Exit Sub
BadNumber:
        MessageBox.Show(Me, Err.Description, "", MessageBoxButtons.OK)
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CutToolStripMenuItem.Click
        WorkbookView1.CutSelection()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyToolStripMenuItem.Click
        WorkbookView1.CopySelection()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteToolStripMenuItem.Click
        WorkbookView1.PasteSelection()
    End Sub

End Class
