' Event handlers for a spreadsheet form that append session entries to the log file number held in
' ReportBuilder.LogFile, drive a workbook view (clear, step, refresh, zoom), and save or reopen
' the workbook whose path is kept in ReportBuilder.ConfigValues(9). Both save paths scan that path
' backwards for its last separator character to split folder from file name before filling the
' shared save dialog. BackupAndSaveAs closes the log, copies it aside, reopens it under a new file
' number, and then lets the user pick a workbook, which is copied to a backup beside it and
' reopened. Four handlers step a four-digit number at the end of cell (2,1) or (2,2) up or down.
' CopyActiveRows hands a block of rows to WorkbookForm3 and then closes this form.
Imports SpreadsheetGear

Partial Public NotInheritable Class MainForm7
    Inherits Form

    ''' <summary>
    ''' Runs on every resize and passes this form to the host object.
    ''' </summary>
    Private Sub ReturnToHost(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

        _host.ReportFormName(Me)

    End Sub

    ''' <summary>
    ''' On close, writes a closing block to the log with operator, machine and time, product,
    ''' target, remark and the current workbook path, then a final line. ReportBuilder.LogFile must
    ''' still be open here. The shared instance is then hidden if it is still visible.
    ''' </summary>
    Private Sub PrintReport(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Closed

        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771066895) + ReportBuilder.OperatorName + StringTable.GetString(1771172467) + ReportBuilder.MachineName2 + StringTable.GetString(1771171357) + Now())
        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771164772) + ConfigFileLoader.ProductName)
        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771165059) + ReportBuilder.TargetName)
        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771114445) + ReportBuilder.Remark)
        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771114282) + ReportBuilder.ConfigValues(9))
        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771166221))

        If GetInstance().Visible Then
            GetInstance().Visible = False
        End If

    End Sub

    Private Sub RunCommand(ByVal sender As Object, ByVal e As EventArgs)

        ' Style 1 runs the command in a normal, focused window, and Shell returns without waiting
        ' for it to finish.
        Shell(StringTable.GetString(1771171977), 1)

    End Sub

    Private Sub ResetGrid(ByVal sender As Object, ByVal e As EventArgs) Handles ClearButton.Click

        GetWorkbookView().ClearGrid()

    End Sub

    Private Sub AdvanceStep(ByVal sender As Object, ByVal e As EventArgs)

        ' Moves the view one step past its current step.
        GetWorkbookView().GoToStep(GetWorkbookView().CurrentStep + 1, 1)

    End Sub

    ''' <summary>
    ''' Writes a summary block with the total and count, framed by blank lines, then calls
    ''' BrowseForInput directly with a null sender.
    ''' </summary>
    Private Sub PrintSummary(ByVal sender As Object, ByVal e As EventArgs)

        PrintLine(ReportBuilder.LogFile, "")
        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771067304))
        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771067761) + CStr(ReportBuilder.SummaryTotal) + StringTable.GetString(1771067331) + CStr(ReportBuilder.SummaryCount))
        PrintLine(ReportBuilder.LogFile, "")

        Call BrowseForInput(Nothing, New System.EventArgs)

    End Sub

    Private Sub ApplyChanges(ByVal sender As Object, ByVal e As EventArgs)

        GetWorkbookView().ApplyEdits()

    End Sub

    Private Sub RefreshLayout(ByVal sender As Object, ByVal e As EventArgs)

        ' A failed refresh is not reported to the user; it only sets ErrorFlag2 to 1.
        On Error GoTo er1

        GetInstance().GetWorkbookView().RefreshView()
        Exit Sub

er1:

        ConfigFileLoader.ErrorFlag2 = 1

    End Sub

    Private Sub InvokeDefaultHandler()

        ' Takes no event arguments and forwards to SetupPrintLayout with a null sender.
        SetupPrintLayout(Nothing, New System.EventArgs)

    End Sub

    Private Sub BackupAndSaveAs(ByVal sender As Object, ByVal e As EventArgs)

        Dim fileExtension As String = String.Empty
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim savedFolder As String = String.Empty
        Dim backupPath As String = String.Empty
        Dim enteredText As String = String.Empty

        ' Whatever the user types is logged with the time, including an empty answer when the box
        ' is cancelled.
        enteredText = InputBox(StringTable.GetString(1771067170), StringTable.GetString(1771067228))
        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771065529) + enteredText + StringTable.GetString(1771171357) + Now())
        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771065573) + ReportBuilder.OperatorName + StringTable.GetString(1771172467) + ReportBuilder.MachineName2 + StringTable.GetString(1771171357) + Now())
        FileClose(ReportBuilder.LogFile)
        ' The log was closed just above so the copy holds every line written so far. Seconds and
        ' minutes are each padded to two digits, so at 10:12:05 the name part is "0512".
        backupPath = StringTable.GetString(1771065400) & ReportBuilder.OperatorName & StringTable.GetString(1771161778) & Format(Second(Now()), "00") & Format(Minute(Now()), "00") & StringTable.GetString(1771160734)
        FileCopy(ConfigFileLoader.LogFilePath, backupPath)
        ' After the copy, the log is reopened for Output under a new FreeFile number, which starts
        ' the file empty. ReportBuilder.LogFile must be updated because every later PrintLine
        ' writes through it.
        ConfigFileLoader.RotateLog()
        ReportBuilder.LogFile = FreeFile()
        FileOpen(ReportBuilder.LogFile, ConfigFileLoader.LogFilePath, OpenMode.Output)
        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771065573) + ReportBuilder.OperatorName + StringTable.GetString(1771172467) + ReportBuilder.MachineName2 + StringTable.GetString(1771171357) + Now())
        ' Only errors from here on jump to er1; failures in the log steps above are not handled
        ' here.
        On Error GoTo er1
        savedFolder = CurDir()
        ' Scans back from the last character until it finds the separator, so k ends as that
        ' separator's position and Left(path, k) is the folder including it. Example: in a
        ' 10-character path whose last separator is at position 5, k is 5 and the first 5
        ' characters become the initial folder.
        If (Len(ReportBuilder.ConfigValues(9)) > 0) And InStr(1, ReportBuilder.ConfigValues(9), StringTable.GetString(1771165662)) Then
            k = 0
            i = Len(ReportBuilder.ConfigValues(9))
            Do
                If Mid(ReportBuilder.ConfigValues(9), i, 1) = StringTable.GetString(1771165662) Then
                    k = i
                Else
                    i = i - 1
                End If
            Loop Until k > False
        End If
        GetInstance().GetSaveDialog().InitialDirectory = Strings.Left(ReportBuilder.ConfigValues(9), k)
        GetInstance().GetSaveDialog().Title = StringTable.GetString(1771062544)
        GetInstance().GetSaveDialog().Filter = StringTable.GetString(1771062650)
        GetInstance().GetSaveDialog().FileName = ReportBuilder.ConfigValues(9)
        ' If the dialog is cancelled, ConfigValues(9) keeps its old path, and that file is still
        ' backed up and reopened below.
        If GetInstance().GetSaveDialog().ShowDialog() = DialogResult.OK Then
            ReportBuilder.ConfigValues(9) = GetInstance().GetSaveDialog().FileName
        End If
        ' The last four characters are taken as the extension including its dot. "report.xls"
        ' splits into "report" and ".xls", and the backup becomes "report" plus the suffix plus
        ' ".xls". A path shorter than four characters raises an error here, which goes to er1.
        Dim pathWithoutExtension As String = Strings.Left(ReportBuilder.ConfigValues(9), Len(ReportBuilder.ConfigValues(9)) - 4)
        fileExtension = Strings.Right(ReportBuilder.ConfigValues(9), 4)
        backupPath = pathWithoutExtension + StringTable.GetString(1771062966) + fileExtension
        ' The backup is copied before the file is opened, so it holds the file as it is on disk.
        FileCopy(ReportBuilder.ConfigValues(9), backupPath)
        GetWorkbookView().OpenFile(ReportBuilder.ConfigValues(9), ReportBuilder.OpenOption)
        GetWorkbookView().SetCell(8, 2, 8, 2)
        ' Restores the drive and folder saved before the dialog, because a file dialog can change
        ' the process's current directory.
        ChDrive(savedFolder)
        ChDir(savedFolder)
        GetWorkbookView().RefreshSheet(False)
        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771065344) + Now(), "")
        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771065344) + Now(), "")
        PrintLine(ReportBuilder.LogFile, StringTable.GetString(1771065344) + Now(), "")
        ' Exit Sub keeps the success path from falling into er1.
        ReportBuilder.WriteReport3() : Exit Sub
er1:
        ' On error, the folder is reset to DefaultFolder only when RestoreMode equals
        ' RestoreEnabled. Otherwise the current directory stays wherever the failure left it.
        If ConfigFileLoader.RestoreMode = ConfigFileLoader.RestoreEnabled Then ChDrive(ConfigFileLoader.DefaultFolder) : ChDir(ConfigFileLoader.DefaultFolder)

    End Sub

    Private Sub AutoBackupFile(ByVal sender As Object, ByVal e As EventArgs)

        ' Resume Next discards any error from SaveWorkbookAs, so this path never shows a message.
        On Error Resume Next

        SaveWorkbookAs(Nothing, New System.EventArgs)

    End Sub

    Private Sub ForwardSave(ByVal sender As Object, ByVal e As EventArgs)

        ' Unlike AutoBackupFile, a failure here is shown to the user with Err.Description.
        On Error GoTo er

        GetInstance().SaveWorkbookAs(sender, e)
        Exit Sub

er:

        Dim mn As Integer = ConfigFileLoader.RestoreMode
        Dim mo As Boolean = Not ConfigFileLoader.RestoreEnabled
        MessageBox.Show(Err.Description)

    End Sub

    ''' <summary>
    ''' Reads the last four characters of cell (2,1) as a number. If that is below 1940, it uses
    ''' cell (2,2) instead. If the chosen number is above 1940, those four characters are replaced
    ''' by the number minus one, so "Rev 2023" becomes "Rev 2022". Text that ends in non-digits
    ''' gives 0 from Val and is left unchanged, and so is exactly 1940.
    ''' </summary>
    Private Sub PreviousVersionTag(ByVal sender As Object, ByVal e As EventArgs)

        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim j As Integer = 0
        Dim m As Integer = 0
        Dim d As String = String.Empty
        Dim c As String = String.Empty

        j = 0 : k = 0 : m = 0
        m = (Val(Strings.Right(GetWorkbookView().GetCellText(2, 1), 4)))
        k = 1
        j = Len(GetWorkbookView().GetCellText(2, 1))
        If m < 1940 Then
            m = (Val(Strings.Right(GetWorkbookView().GetCellText(2, 2), 4)))
            k = 2 : j = Len(GetWorkbookView().GetCellText(2, 2))
        End If
        If m > 1940 Then
            i = m - 1
            c = Strings.Left(GetWorkbookView().GetCellText(2, k), j - 4)
            d = Trim(Str(i))
            GetWorkbookView().SetCell(2, k, c + d)
        End If

    End Sub

    ''' <summary>
    ''' Same rule as PreviousVersionTag but adds one, so "Rev 2023" becomes "Rev 2024". From 9999
    ''' the result has five digits, so the text then ends in "10000".
    ''' </summary>
    Private Sub NextVersionTag(ByVal sender As Object, ByVal e As EventArgs)

        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim j As Integer = 0
        Dim m As Integer = 0
        Dim d As String = String.Empty
        Dim c As String = String.Empty

        j = 0 : k = 0 : m = 0
        m = (Val(Strings.Right(GetWorkbookView().GetCellText(2, 1), 4)))
        k = 1
        j = Len(GetWorkbookView().GetCellText(2, 1))
        If m < 1940 Then
            m = (Val(Strings.Right(GetWorkbookView().GetCellText(2, 2), 4)))
            k = 2 : j = Len(GetWorkbookView().GetCellText(2, 2))
        End If
        If m > 1940 Then
            i = m + 1
            c = Strings.Left(GetWorkbookView().GetCellText(2, k), j - 4)
            d = Trim(Str(i))
            GetWorkbookView().SetCell(2, k, c + d)
        End If

    End Sub

    Private Sub OnLoadComplete(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Commits the pending edit and presets the save dialog either from the fixed save path or from
    ''' the current workbook's folder and name. It unprotects the active sheet, then saves on OK.
    ''' </summary>
    Public Sub SaveWorkbookAs(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click

        GetWorkbookView().CommitEdit(1)
        ' nfm keeps NewFileMode as it was before the branch below may reset it, so the sheet-name
        ' check after the dialog sees the original mode.
        Dim nfm As Integer = ReportBuilder.NewFileMode

        Dim j As Integer = 0
        Dim k As Integer = 0

        If (Len(ReportBuilder.ConfigValues(9)) > False) And (InStr(1, ReportBuilder.ConfigValues(9), StringTable.GetString(1771165662)) > False) Then
            j = 0
            k = Len(ReportBuilder.ConfigValues(9))
            Do
                If Mid(ReportBuilder.ConfigValues(9), k, 1) = StringTable.GetString(1771165662) Then
                    j = k
                Else
                    k = k - 1
                End If
            Loop Until j > False
        End If
        ' In fixed-path mode the dialog is preset only when FixedSavePath exists. ConfigValues(9)
        ' is not updated afterwards, and WriteReport3 is not called.
        If ReportBuilder.UseFixedSavePath <> 0 Then
            GetSaveDialog().Title = (StringTable.GetString(1771065435))
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.FixedSavePath) Then
                GetSaveDialog().InitialDirectory = (ReportBuilder.FixedSavePath)
                GetSaveDialog().FileName = ReportBuilder.FixedSavePath
            End If
        Else
            GetSaveDialog().Title = (StringTable.GetString(1771065756))
            GetSaveDialog().InitialDirectory = Strings.Left(ReportBuilder.ConfigValues(9), j)
            ' New-file mode lasts one save: the name box starts empty this time, and the mode is
            ' then cleared.
            If ReportBuilder.NewFileMode Then
                GetSaveDialog().FileName = String.Empty
                ReportBuilder.NewFileMode = False
            Else
                ' Right(path, Len - j) is the part after the last separator. With a 10-character
                ' path and j = 5, that is the last 5 characters.
                GetSaveDialog().FileName = (Strings.Right(ReportBuilder.ConfigValues(9), Len(ReportBuilder.ConfigValues(9)) - j))
            End If

        End If
        ' The lock is taken before the sheet is touched, and Finally releases it even if the
        ' dialog or SaveAs throws.
        GetWorkbookView().GetLock()
        Try

        If GetWorkbookView().ActiveWorksheet.ProtectContents = True Then

            GetWorkbookView().ActiveWorksheet.Unprotect("")

        End If

        GetSaveDialog().Filter = StringTable.GetString(1771124008)
        If GetSaveDialog().ShowDialog() = DialogResult.OK Then
            If ReportBuilder.UseFixedSavePath = False Then
                ReportBuilder.ConfigValues(9) = GetSaveDialog().FileName
            End If
            ' Modes 3 and 4 skip recording the sheet name. Other modes store it in
            ' ConfigValues(11) when it is non-empty.
            If nfm = 3 Or nfm = 4 Then
            Else
                If Len(GetWorkbookView().ActiveWorksheet.Name) Then
                    ReportBuilder.ConfigValues(11) = GetWorkbookView().ActiveWorksheet.Name
                End If
            End If
            ' FileFormat.Excel8 writes the Excel 97-2003 workbook format to the name chosen in the
            ' dialog.
            GetWorkbookView().ActiveWorkbook.SaveAs(GetSaveDialog().FileName, FileFormat.Excel8, CStr(GetSaveDialog().OverwritePrompt))
            If ReportBuilder.UseFixedSavePath = False Then
                ReportBuilder.WriteReport3()
            End If

        End If
        Finally
        GetWorkbookView().ReleaseLock()
        End Try

    End Sub

    Private Sub OnResizeEnd(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub OnActivatedHandler(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub OnDeactivatedHandler(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub ApplyZoomFromTrackBar(ByVal sender As Object, ByVal e As EventArgs) Handles NumericInput.ValueChanged

        ' CInt rounds the control's decimal value to a whole zoom percentage, with halves going to
        ' even, so 112.5 gives 112.
        GetWorkbookView().ActiveWorksheetWindowInfo.Zoom = CInt(GetNumericInput().Value)

    End Sub

    ''' <summary>
    ''' Public form of the increment rule, so "Build 1999" becomes "Build 2000". Neither cell
    ''' changes unless its last four characters read as a number above 1940.
    ''' </summary>
    Public Sub BumpVersionUp(ByVal sender As Object, ByVal e As EventArgs)

        Dim i As Integer = (Val(Strings.Right(GetWorkbookView().GetCellText(2, 1), 4)))
        Dim k As Integer = 1
        Dim j As Integer = Len(GetWorkbookView().GetCellText(2, 1))
        If i < 1940 Then
            i = (Val(Strings.Right(GetWorkbookView().GetCellText(2, 2), 4)))
            k = 2 : j = Len(GetWorkbookView().GetCellText(2, 2))
        End If
        If i > 1940 Then
            Dim c As Integer = i + 1
            Dim d As String = Strings.Left(GetWorkbookView().GetCellText(2, k), j - 4)
            Dim fnl1 As String = Trim(Str(c))
            GetWorkbookView().SetCell(2, k, d + fnl1)
        End If

    End Sub

    ''' <summary>
    ''' Public form of the decrement rule, so "Build 2000" becomes "Build 1999", with the same 1940
    ''' threshold and cell choice.
    ''' </summary>
    Public Sub BumpVersionDown(ByVal sender As Object, ByVal e As EventArgs)

        Dim i As Integer = (Val(Strings.Right(GetWorkbookView().GetCellText(2, 1), 4)))
        Dim k As Integer = 1
        Dim j As Integer = Len(GetWorkbookView().GetCellText(2, 1))
        If i < 1940 Then
            i = (Val(Strings.Right(GetWorkbookView().GetCellText(2, 2), 4)))
            k = 2 : j = Len(GetWorkbookView().GetCellText(2, 2))
        End If
        If i > 1940 Then
            Dim c As Integer = i - 1
            Dim d As String = Strings.Left(GetWorkbookView().GetCellText(2, k), j - 4)
            Dim fnl1 As String = Trim(Str(c))
            GetWorkbookView().SetCell(2, k, d + fnl1)
        End If

    End Sub

    Private Sub OnPaintBackground(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub OnGotFocusHandler(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Acts only when the active cell's value reads as a nonzero number. Copying starts on the row
    ''' below the active cell and takes the column to its right and the next one.
    ''' </summary>
    Private Sub CopyActiveRows(ByVal sender As Object, ByVal e As EventArgs) Handles ExportButton.Click

        If Val(GetWorkbookView().ActiveCell.Value) <> 0 Then

            Dim s As Long = GetWorkbookView().ActiveCell.Row + 1
            Dim c As Long = GetWorkbookView().ActiveCell.Column + 1
            Dim copyRow As Long = 0
            ' The loop runs extraRows + 1 rows, because both bounds are included. Example: ItemCount 10
            ' and SelectedCount 3 copy 8 rows.
            Dim extraRows As Integer = ReportBuilder.ItemCount - ReportBuilder.SelectedCount
            ' targetRow is increased before each write, so the first copied row lands in row 7 of
            ' WorkbookForm3's grid, in columns 4 and 6.
            Dim targetRow As Integer = 6
            ReportBuilder.TransferMode = 1
            WorkbookForm3.GetInstance().Show()
            For copyRow = s To s + extraRows
                targetRow = targetRow + 1
                WorkbookForm3.GetInstance().GetGrid()(targetRow, 4) = GetWorkbookView()(copyRow, c)
                WorkbookForm3.GetInstance().GetGrid()(targetRow, 6) = GetWorkbookView()(copyRow, c + 1)
            Next copyRow
            ' After closing, both this form's and Calculator's shared references are cleared, so
            ' neither still points at the closed form.
            Close()
            SetInstance(Nothing)
            Calculator.SetInstance(Nothing)

        End If

    End Sub

    Private Sub MarkDirty(ByVal sender As Object, ByVal e As EventArgs)

        ' Any change handled here sets DirtyFlag to 1; nothing in this file clears it.
        ReportBuilder.DirtyFlag = 1

    End Sub

    Private Sub OnLeaveHandler(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub OnEnterHandler(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub OnValidatedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.CursorChanged

    End Sub

End Class
