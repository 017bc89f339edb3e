' This form keeps one shared instance, which is rebuilt once the current one is disposed, and
' attaches itself as an MDI child of the host form. Outside design mode its constructor calls the
' load routine directly; that routine writes environment details to the log file and, for one
' scheme and status code, opens a workbook and copies cell values into the shared rate matrix.
' Menu handlers pass clipboard actions to the workbook view of the shared instance, open a help
' console, and prepare the export path. Load and export handle failures with On Error jumps rather
' than exceptions.
Partial Public NotInheritable Class MainForm6
  Private Shared singleInstance As MainForm6
  ''' <summary>
  ''' True only while Instance() runs the constructor, so the new form knows to store itself as the
  ''' shared instance.
  ''' </summary>
  Private Shared initializing As Boolean
#Region "Singleton implementation"
  ' This class is not a true singleton: a new instance is created
  ' when the current instance has been disposed.
  Public Shared Function Instance() As MainForm6
    ' After the form is closed and disposed, callers get a fresh form instead of the dead one.
    If singleInstance Is Nothing OrElse singleInstance.IsDisposed Then
      initializing = True
      singleInstance = New MainForm6
      initializing = False
    End If
    Return singleInstance
  End Function

  ''' <summary>
  ''' No checks are made here; passing Nothing makes the next Instance() call build a new form.
  ''' </summary>
  Public Shared Sub SetInstance(ByVal form As MainForm6)
    singleInstance = form
  End Sub
#End Region

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    Me.MdiParent = AppHost.GetInstance()

    ' set the instance of the object to the current instantiated object.
    If singleInstance Is Nothing OrElse singleInstance.IsDisposed Then
      ' A form built through Instance() always claims the slot; any other form claims it only when
      ' its type declares the assembly entry point.
      If initializing Then
        singleInstance = Me
      Else
        ' Any exception from the entry point lookup is swallowed, so the shared slot stays as it
        ' was.
        Try
          If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
            singleInstance = Me
          End If
        Catch
        End Try
      End If
    End If
    ' Load runs from the constructor with Nothing arguments instead of through a Load event, and
    ' the designer skips it.
    If Not Me.DesignMode Then
      Me.MainForm6_Load(Nothing, Nothing)
    End If
  End Sub

  Private layoutRecorder As ControlLayoutRecorder = New ControlLayoutRecorder
  Private alreadyDisposed As Boolean = False

  ''' <summary>
  ''' Steps back from January to December of the previous year when value is 1 to 12; for example,
  ''' month 1, value 5 and year 10 become month 12 and year 9. Every other input leaves both
  ''' unchanged.
  ''' </summary>
  Private Sub AdjustPeriod(ByRef month As Int32, ByVal value As Int32, ByRef year As Int32)
    If month = 1 Then
      If (value > 0) And (value < 13) Then
        month = 12
        year -= 1
      End If
    End If
  End Sub

  Private Sub MainForm6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Dim sheetCount As Int32 = 0
    Dim column As Int32 = 0
    Dim lastColumn As Int32 = 0
    Dim row As Int32 = 0
    Dim rowOffset As Int32 = 0
    Dim firstRow As Int32 = 0
    Dim cellText As String = String.Empty
    Dim cellFormat As String = String.Empty
    Dim itemIndex As Double = 0
    Dim itemRow As Int32 = 0
    Dim itemColumn As Int32 = 0
    Dim itemCount As Int32 = 0
    Dim openedBook As Object = Nothing
    Me.MdiParent = AppHost.GetInstance()
    ' Any runtime error, including an array index that is out of range, jumps to vxerr, sets the
    ' error flag, and skips all remaining logging.
    On Error GoTo vxerr
    layoutRecorder.RecordControlLayout(Me)
    PrintLine(ReportBuilder.LogFileNumber, "EXCEL RECORD : " & ReportBuilder.ReportName & ReportBuilder.FieldSeparator & ReportBuilder.MachineName & Now)
    PrintLine(ReportBuilder.LogFileNumber, "Application.Path  : " & ConfigFileLoader.ReferenceFile)
    PrintLine(ReportBuilder.LogFileNumber, "Application.Directory  : " & CurDir())
    PrintLine(ReportBuilder.LogFileNumber, "Application.DataBaseFileName  : " & ReportBuilder.BasePath)
    PrintLine(ReportBuilder.LogFileNumber, "Application.DataBaseFileType  : " & ReportBuilder.ConfigValues(9))
    PrintLine(ReportBuilder.LogFileNumber, "")
    ' Both conditions are always evaluated, because And does not short-circuit.
    If ReportBuilder.Scheme = ReportBuilder.ExcelScheme And ConfigFileLoader.StatusCode = 16 Then
      Dim fileName As String = String.Empty
      fileName = ReportBuilder.BasePath & "LIFOEX.xls"
      ' If the file is missing, no import happens and only the closing log lines are written.
      If ReportBuilder.FileOrDirectoryExists(fileName) Then
        WorkbookView.OpenWorkbook(fileName, ReportBuilder.OpenResult)
        PrintLine(ReportBuilder.LogFileNumber, "")
        PrintLine(ReportBuilder.LogFileNumber, "")
        PrintLine(ReportBuilder.LogFileNumber, "Application.Path  : " & fileName)
        PrintLine(ReportBuilder.LogFileNumber, "Application.Path  : " & Convert.ToString(openedBook))
        PrintLine(ReportBuilder.LogFileNumber, "")
        PrintLine(ReportBuilder.LogFileNumber, "____________________________________________________________________")
        PrintLine(ReportBuilder.LogFileNumber, "____________________________________________________________________")
        PrintLine(ReportBuilder.LogFileNumber, "____________________________________________________________________")
        PrintLine(ReportBuilder.LogFileNumber, "____________________________________________________________________")
        ' Row 4 holds an item index for each column. For example, if row 4, column 3 reads 7, then
        ' the value at row 6, column 3 goes into RateMatrix(7, 2).
        If ReportBuilder.Category = 2 Then
          Dim columnCount As Int32 = 0
          columnCount = WorkbookView.ActiveWorksheet.UsedRange.ColumnCount
          ' At most ItemCount + 1 columns are read.
          If columnCount > ReportBuilder.ItemCount + 1 Then columnCount = ReportBuilder.ItemCount + 1
          For row = (5 + rowOffset) To WorkbookView.ActiveWorksheet.UsedRange.RowCount
            ' Stops once row - 4 would pass the upper bound of the matrix's second dimension.
            If row > (UBound(ReportBuilder.RateMatrix, 2) + 4) Then Exit For
            For column = 1 To columnCount
              itemIndex = ReportBuilder.ParseNumber(WorkbookView.GetCellValueText(4 + rowOffset, column))
              ' Leaves only the column loop, and the next row still runs. CInt rounds a fractional
              ' index to the nearest integer.
              If itemIndex > UBound(ReportBuilder.RateMatrix, 1) Then Exit For
              ReportBuilder.RateMatrix(CInt(itemIndex), row - (4 + rowOffset)) = WorkbookView(row, column)
            Next
          Next
        Else
          ' Each item with nonblank text gets column 2 of the row; for example, row 5, column 2
          ' fills RateMatrix(c, 1) for every such item c.
          For row = (5 + rowOffset) To WorkbookView.ActiveWorksheet.UsedRange.RowCount
            If (row - (4 + rowOffset)) > UBound(ReportBuilder.RateMatrix, 2) Then Exit For
            For column = 1 To ReportBuilder.ItemCount
              ' A nonzero length converts to True.
              If Len(Trim$(ReportBuilder.ItemTexts(column))) Then
                If column > UBound(ReportBuilder.RateMatrix, 1) Then Exit For
                ReportBuilder.RateMatrix(column, row - (4 + rowOffset)) = WorkbookView(row, 2)
              End If
            Next
          Next
        End If
      End If
    End If
    ' These lines are written whether or not a workbook was read.
    PrintLine(ReportBuilder.LogFileNumber, "____________________________________________________________________")
    PrintLine(ReportBuilder.LogFileNumber, "Application.Format  : " & ConfigFileLoader.StatusCode)
    PrintLine(ReportBuilder.LogFileNumber, "____________________________________________________________________")
    PrintLine(ReportBuilder.LogFileNumber, "")
    PrintLine(ReportBuilder.LogFileNumber, "____________________________________________________________________")
    PrintLine(ReportBuilder.LogFileNumber, "")
    Exit Sub
vxerr:
    ConfigFileLoader.ErrorFlag = 1
  End Sub

  Private Sub MainForm6_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    layoutRecorder.ReportFormName(Me)
  End Sub

  Private Sub CopyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click
    MainForm6.Instance().WorkbookView.CopySelection()
  End Sub

  Private Sub CutMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutMenuItem.Click
    MainForm6.Instance().WorkbookView.CutSelection()
  End Sub

  Private Sub PasteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteMenuItem.Click
    MainForm6.Instance().WorkbookView.PasteSelection()
  End Sub

  Private Sub HelpMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenuItem.Click
    Shell("cmd.exe /k help Dalvavia", AppWinStyle.NormalFocus)
  End Sub


  Private Sub ExportMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportMenuItem.Click
    Dim lastColumn As Int32 = 0
    Dim currentDirectory As String = String.Empty
    On Error GoTo zyerr
    ' The directory is saved so that both the normal exit and a resumed error return to it.
    currentDirectory = CurDir()
    lastColumn = WorkbookView.ColumnLimit
    ' Scans row 3 from ColumnLimit down to column 3 and stops at the first nonempty cell; for
    ' example, a limit of 10 with data up to column 6 gives 6. If all cells are empty, the result
    ' is 2.
    While lastColumn >= 3
      If Len(WorkbookView.GetCellValueText(3, lastColumn)) <> 0 Then
        Exit While
      End If
      lastColumn -= 1
    End While

    ReportBuilder.OutputPath = ReportBuilder.OutputFolder & ReportBuilder.OutputSuffix
RestoreDirectory:
    ChDrive(currentDirectory)
    ChDir(currentDirectory)
    Exit Sub
zyerr:
    ' Unless resume mode matches, the error exits without restoring the directory.
    If ConfigFileLoader.ResumeMode = CInt(ConfigFileLoader.ResumeEnabled) Then GoTo RestoreDirectory
  End Sub

End Class
