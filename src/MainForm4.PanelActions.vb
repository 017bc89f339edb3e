' Acts as a hub panel: its click handlers set shared fields on ReportBuilder and ConfigFileLoader,
' then open another form through that form's GetInstance or Instance accessor. Most handlers copy
' CurrentFolder into BasePath, build CurrentFileName from it, and check two files under BasePath;
' if neither exists, they show an error, set AbortFlag to 1 and open nothing. Each handler sets
' the shared fields before calling Show, so the next form starts with them in place.
' ValidateAndProcess checks item balances, asks the user before continuing, logs the run's timing
' and generates the report. EndSession, WriteStatusLog and WriteDiagnostics all write to the log
' file at LogFileNumber.
Partial Public NotInheritable Class MainForm4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind these controls' Click events to the handler
    ''' methods.
    ''' </summary>
    Private WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Public WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ExitMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents StartMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents CancelActionButton As System.Windows.Forms.Button
    Public WithEvents CheckoutButton As System.Windows.Forms.Button
    Public WithEvents StatusLabel As System.Windows.Forms.Label
    Public WithEvents LoadButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The _disposed guard turns a second Dispose call into a no-op, so _components is released
        ' at most once and the base Dispose runs only once.
        If Not _disposed Then
            ' Owned components are released only on an explicit dispose (disposing True), not on a
            ' finalizer pass.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
            _disposed = True
            MyBase.Dispose(disposing)
        End If
    End Sub

    Private Sub ShowLicense(sender As Object, e As EventArgs) Handles StartMenuItem.Click
        ExportForm3.GetInstance().Show()
    End Sub

    Public Sub StartSession(sender As Object, e As EventArgs) Handles StartButton.Click
        ' Scheme is cleared here, while StartNewRun, RunSetup, OpenCheckout and EndSession set it
        ' from the string table.
        ReportBuilder.Scheme = String.Empty
        ReportBuilder.BasePath = ReportBuilder.CurrentFolder
        ReportBuilder.CurrentFileName = ReportBuilder.BasePath & StringTable.GetString(1771174335)
        ' Either file is enough to pass. AndAlso skips the second check when the first file
        ' exists, and the error appears only when both are absent.
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174287)) AndAlso Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174335)) Then
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771299068)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, String.Empty, MessageBoxButtons.OK)
            ' A failed guard leaves AbortFlag at 1; no handler in this class sets it back.
            ConfigFileLoader.AbortFlag = 1
            Exit Sub
        End If
        MainForm5.GetInstance().Show()
    End Sub

    Public Sub ClearData(sender As Object, e As EventArgs) Handles ThirdButton.Click
        ReportBuilder.RunAnalysis()
    End Sub

    Public Sub OpenSettings(sender As Object, e As EventArgs) Handles SecondaryButton.Click
        ReportBuilder.Scheme = String.Empty
        WorkbookForm3.GetInstance().Show()
        ' Show runs before Focus so that InputView is visible when it is asked to take keyboard
        ' focus.
        WorkbookForm3.GetInstance().InputView.Focus()
    End Sub

    Public Sub OpenReports(sender As Object, e As EventArgs) Handles ReportButton5.Click
        ' ReportMode is assigned before the form is shown.
        ReportBuilder.ReportMode = 1
        MainForm13.GetInstance().Show()
    End Sub

    Public Sub OpenHelp(sender As Object, e As EventArgs) Handles ReportButton6.Click
        ReportForm2.GetInstance().Show()
    End Sub

    Public Sub ResetCounters(sender As Object, e As EventArgs) Handles FifthButton.Click
        ReportBuilder.SelectedIndex = 0
        ReportBuilder.PendingAction = 5
        ' After SelectedIndex and PendingAction are set, StartTimedRun is called directly with a
        ' Nothing sender and a new EventArgs.
        StartTimedRun(Nothing, New EventArgs())
        ' The menu check states are set only after StartTimedRun returns: Edit ends checked and
        ' Undo unchecked.
        MainForm14.GetInstance().GetEditMenu.Checked = True
        MainForm14.GetInstance().GetUndoItem.Checked = False
    End Sub

    Public Sub StartNewRun(sender As Object, e As EventArgs) Handles ReportButton3.Click
        ReportBuilder.Scheme = StringTable.GetString(1771157603)
        ConfigFileLoader.StatusCode = 16
        ' MainForm6 is hidden and closed before the file guard runs, so it stays closed even when
        ' the guard later aborts.
        MainForm6.Instance().Visible = False
        MainForm6.Instance().Close()
        ReportBuilder.BasePath = ReportBuilder.CurrentFolder
        ReportBuilder.CurrentFileName = ReportBuilder.BasePath & StringTable.GetString(1771174335)
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174287)) AndAlso Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174335)) Then
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771299068)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, String.Empty, MessageBoxButtons.OK)
            ConfigFileLoader.AbortFlag = 1
            Exit Sub
        End If
        MainForm15.GetInstance().Show()
    End Sub

    Public Sub OpenLoader(sender As Object, e As EventArgs) Handles LoadButton.Click
        ReportBuilder.Scheme = String.Empty
        ReportBuilder.BasePath = ReportBuilder.CurrentFolder
        ReportBuilder.CurrentFileName = ReportBuilder.BasePath & StringTable.GetString(1771174335)
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174287)) AndAlso Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174335)) Then
            ' The guard matches StartSession's, but the failure message comes from a different
            ' string-table entry.
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771298872)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, String.Empty, MessageBoxButtons.OK)
            ConfigFileLoader.AbortFlag = 1
            Exit Sub
        End If
        ' PendingAction 3 and SelectedIndex 0 are set only once the guard has passed, so an abort
        ' leaves both unchanged.
        ReportBuilder.PendingAction = 3
        ReportBuilder.SelectedIndex = 0
        WorkbookForm.GetInstance().Show()
    End Sub

    Public Sub ValidateAndProcess(sender As Object, e As EventArgs) Handles ReportButton1.Click
        Dim title As String = String.Empty
        Dim prompted As Integer = 0
        Dim j As Integer = 0
        Dim isLast As Integer = 0
        Dim allZero As Integer = 0
        Dim hasFile As Integer = 0
        ' The Calculator reference and ProcessState are reset before any check, so even an early
        ' exit leaves both cleared.
        Calculator.SetInstance(Nothing)
        ReportBuilder.ProcessState = 0
        ' Or, not OrElse, evaluates both existence checks. hasFile becomes 1 if either file
        ' exists.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174335)) Or ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174287)) Then
            hasFile = 1
        End If
        ' ReportPath is set whether or not a file was found.
        ConfigFileLoader.ReportPath = ReportBuilder.BasePath & StringTable.GetString(1771174335)
        If hasFile = 1 Then
            ' The loop variable is the shared ConfigFileLoader.Index, so other code sees the
            ' current item. After a full pass it holds ItemCount + 1. If ItemCount is below 1, the
            ' body never runs and Index stays 1.
            For ConfigFileLoader.Index = 1 To ReportBuilder.ItemCount
                ReportBuilder.ActiveIndex = ConfigFileLoader.Index
                ' The Integer length is combined bitwise with the Boolean, which counts as -1 or
                ' 0. For example, a length of 4 And True gives 4 (true), and any length And False
                ' gives 0. So an item qualifies only if its text is non-blank and its group is at
                ' most CurrentIndex.
                If Len(Trim(ReportBuilder.ItemTexts(ConfigFileLoader.Index))) And ReportBuilder.ItemGroups(ConfigFileLoader.Index) <= ReportBuilder.CurrentIndex Then
                    ReportBuilder.LoadRecords()
                    ' allZero starts at 1 and any nonzero balance in the range
                    ' ItemGroups(i)..CurrentIndex clears it. With group 3, CurrentIndex 5 and
                    ' balances 0, 0, 0, allZero stays 1 and isLast stays 0. With group 5 equal to
                    ' CurrentIndex and a zero balance, isLast becomes 1.
                    allZero = 1
                    isLast = 0
                    For j = ReportBuilder.ItemGroups(ConfigFileLoader.Index) To ReportBuilder.CurrentIndex
                        If ReportBuilder.Balances(j) = 0 Then
                            If ReportBuilder.ItemGroups(ConfigFileLoader.Index) = ReportBuilder.CurrentIndex Then
                                isLast = 1
                            End If
                        Else
                            allZero = 0
                        End If
                    Next
                    ' prompted limits the dialog to the first all-zero item; later all-zero items
                    ' pass silently.
                    If allZero And prompted = 0 Then
                        prompted = 1
                        ReportBuilder.LineBreak = StringTable.GetString(1771173447)
                        ' LineBreak is joined to itself, so each separator in the message is two
                        ' copies of that string.
                        ReportBuilder.LineBreak &= ReportBuilder.LineBreak
                        title = StringTable.GetString(1771158119)
                        ConfigFileLoader.ErrorMessage = StringTable.GetString(1771158106) & Trim(Str(ConfigFileLoader.Index)) & StringTable.GetString(1771158102) & Trim(ReportBuilder.ItemTexts(ConfigFileLoader.Index)) & StringTable.GetString(1771158433) & ReportBuilder.InputLines(ReportBuilder.ItemGroups(ConfigFileLoader.Index)) & StringTable.GetString(1771158524)
                        ' isLast picks the wording for a one-entry range, which names only the
                        ' current line, over the wording that names both the group's line and the
                        ' current line.
                        If isLast <> 0 Then
                            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & ReportBuilder.LineBreak & StringTable.GetString(1771158299) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex) & StringTable.GetString(1771298915)
                        Else
                            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & ReportBuilder.LineBreak & StringTable.GetString(1771158299) & ReportBuilder.InputLines(ReportBuilder.ItemGroups(ConfigFileLoader.Index)) & StringTable.GetString(1771158357) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex) & StringTable.GetString(1771298910)
                        End If
                        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & ReportBuilder.LineBreak & StringTable.GetString(1771299210)
                        ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & ReportBuilder.LineBreak & StringTable.GetString(1771299076)
                        ' No is the default button. Answering No leaves the whole handler before
                        ' any counter is reset or any report is generated.
                        If MessageBox.Show(ConfigFileLoader.ErrorMessage, title, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
            Next
            ' A box with only an OK button returns OK when closed, so Mode other than 1 in
            ' practice ends the handler here once a file exists.
            If ReportBuilder.Mode <> 1 Then
                ReportBuilder.LineBreak = StringTable.GetString(1771173447)
                ReportBuilder.LineBreak &= ReportBuilder.LineBreak
                title = StringTable.GetString(1771299198)
                ConfigFileLoader.ErrorMessage = StringTable.GetString(1771299514)
                ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage & ReportBuilder.LineBreak & StringTable.GetString(1771299382)
                If MessageBox.Show(ConfigFileLoader.ErrorMessage, title, MessageBoxButtons.OK, MessageBoxIcon.None) = DialogResult.OK Then
                    Exit Sub
                End If
            End If
        End If
        ' The counters and both VersionParts entries are reset before the calculator is shown and
        ' the report is generated.
        ReportBuilder.ProcessedCount = 0
        ReportBuilder.HasFailed = 0
        ReportBuilder.VersionParts(0) = 0
        ReportBuilder.VersionParts(1) = 0
        ' StartTime and EndTime bracket only the calculator show/visibility step.
        ' FormatDuration(..., False) turns the difference into the text written to the log line.
        ConfigFileLoader.StartTime = Now
        ' The first time, the calculator is shown maximized; after that, it is only made visible
        ' again.
        If ConfigFileLoader.CalculatorOpened = 0 Then
            Calculator.GetInstance().Show()
            Calculator.GetInstance().WindowState = FormWindowState.Maximized
        Else
            Calculator.GetInstance().Visible = True
        End If
        ConfigFileLoader.EndTime = Now
        ConfigFileLoader.Elapsed = ConfigFileLoader.EndTime - ConfigFileLoader.StartTime
        ConfigFileLoader.ElapsedText = ConfigFileLoader.FormatDuration(ConfigFileLoader.Elapsed, False)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771299739) & ConfigFileLoader.StartTime & StringTable.GetString(1771299823) & ConfigFileLoader.EndTime & StringTable.GetString(1771299825) & ConfigFileLoader.ElapsedText)
        ReportBuilder.GenerateReport()
        ' Len of an unset string is 0, so an unassigned PathTable(0, 0) also triggers the default
        ' path. ExportForm opens only when no active items exist as well.
        If ReportBuilder.ActiveCount = 0 AndAlso Len(ReportBuilder.PathTable(0, 0)) = 0 Then
            ReportBuilder.PathTable(0, 0) = ConfigFileLoader.DefaultFolder & StringTable.GetString(1771134859)
            ExportForm.GetInstance().Show()
        End If
        ' PendingFlag is cleared before the second calculator step. On this pass, an already
        ' opened calculator is also recalculated.
        ConfigFileLoader.PendingFlag = 0
        If ConfigFileLoader.CalculatorOpened = 0 Then
            Calculator.GetInstance().Show()
            Calculator.GetInstance().WindowState = FormWindowState.Maximized
        Else
            Calculator.GetInstance().Visible = True
            Calculator.GetInstance().Recalculate(Nothing, Nothing)
        End If
    End Sub

    Public Sub OpenDataEntry(sender As Object, e As EventArgs) Handles BrowseButton.Click
        ReportBuilder.Scheme = String.Empty
        ' Remark is used as the working value and keeps the chosen folder afterward;
        ' WriteDiagnostics logs it.
        ReportBuilder.Remark = ReportBuilder.BasePath
        ' A blank BasePath falls back to buffer entry 0 plus a fixed suffix. If both are blank,
        ' CurrentFolder becomes blank.
        If Len(Trim(ReportBuilder.Remark)) = 0 AndAlso Len(Trim(ReportBuilder.GetBuffer()(0))) <> 0 Then
            ReportBuilder.Remark = ReportBuilder.GetBuffer()(0) & StringTable.GetString(1771165662)
        End If
        ' The other handlers copy CurrentFolder into BasePath, so the folder chosen here feeds
        ' their file guards.
        ReportBuilder.CurrentFolder = ReportBuilder.Remark
        MainForm.GetInstance().Show()
    End Sub

    ''' <summary>
    ''' Shuts MainForm6 down the same way StartNewRun does, but also clears its stored reference
    ''' through SetInstance(Nothing). It then shows MainForm14 and resets ErrorCode last, after the
    ''' form has been shown.
    ''' </summary>
    Public Sub EndSession()
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771299782))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771299636))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771299608))
        ReportBuilder.Scheme = StringTable.GetString(1771157603)
        ConfigFileLoader.StatusCode = 16
        MainForm6.Instance().Visible = False
        MainForm6.Instance().Close()
        MainForm6.SetInstance(Nothing)
        ReportBuilder.SelectedIndex = 0
        MainForm14.GetInstance().Show()
        MainForm14.GetInstance().MainView.Focus()
        ReportBuilder.ErrorCode = 0
    End Sub

    Public Sub WriteStatusLog(sender As Object, e As EventArgs) Handles EighthButton.Click
        ReportBuilder.BasePath = ReportBuilder.CurrentFolder
        ReportBuilder.CurrentFileName = ReportBuilder.BasePath & StringTable.GetString(1771174335)
        ' Strict is cleared before the status block is written to the log.
        ReportBuilder.Strict = 0
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771299658) & ReportBuilder.ReportName & StringTable.GetString(1771172467) & ReportBuilder.MachineName & StringTable.GetString(1771145401) & Now)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164772) & ConfigFileLoader.ReferenceFile)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164750) & CurDir())
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771165059) & ReportBuilder.BasePath)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771306113) & ReportBuilder.CurrentFolder)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))
        ' Only CurrentFileName is checked here, not the second file the other guards accept.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.CurrentFileName) Then
            ' PendingAction 2 is set before either path. AutoContinue 1 goes straight to
            ' EndSession whatever SkipFlag holds; otherwise SkipFlag 0 opens ChoiceForm and any
            ' other SkipFlag value goes to EndSession.
            ReportBuilder.PendingAction = 2
            If ReportBuilder.AutoContinue = 1 Then
                EndSession()
            ElseIf ReportBuilder.SkipFlag = 0 Then
                ChoiceForm.GetInstance().Show()
            Else
                EndSession()
            End If
        Else
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771306133)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771306031), MessageBoxButtons.OK, MessageBoxIcon.None)
        End If
    End Sub

    Public Sub RunSetup(sender As Object, e As EventArgs) Handles NinthButton.Click
        ReportBuilder.Scheme = StringTable.GetString(1771157603)
        ReportBuilder.Strict = 0
        ConfigFileLoader.StatusCode = 16
        MainForm6.Instance().Visible = False
        MainForm6.Instance().Close()
        ReportBuilder.BasePath = ReportBuilder.CurrentFolder
        ReportBuilder.CurrentFileName = ReportBuilder.BasePath & StringTable.GetString(1771174335)
        ' The guard runs after MainForm6 has already been closed, as in StartNewRun.
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174287)) AndAlso Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174335)) Then
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771298872)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, String.Empty, MessageBoxButtons.OK)
            ConfigFileLoader.AbortFlag = 1
            Exit Sub
        End If
        ReportBuilder.PendingAction = 3
        ReportBuilder.SelectedIndex = 0
        ' Branches the same way as WriteStatusLog, but the non-choice paths open WorkbookForm
        ' instead of ending the session.
        If ReportBuilder.AutoContinue = 1 Then
            WorkbookForm.GetInstance().Show()
        ElseIf ReportBuilder.SkipFlag = 0 Then
            ChoiceForm.GetInstance().Show()
        Else
            WorkbookForm.GetInstance().Show()
        End If
    End Sub

    Public Sub OpenCheckout(sender As Object, e As EventArgs) Handles CheckoutButton.Click
        ' Strict is 1 only until MainForm5.Show returns. If the guard aborts, Exit Sub skips the
        ' reset and Strict stays 1.
        ReportBuilder.Strict = 1
        ReportBuilder.Scheme = StringTable.GetString(1771157603)
        ConfigFileLoader.StatusCode = 16
        MainForm6.Instance().Visible = False
        MainForm6.Instance().Close()
        ReportBuilder.BasePath = ReportBuilder.CurrentFolder
        ReportBuilder.CurrentFileName = ReportBuilder.BasePath & StringTable.GetString(1771174335)
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174287)) AndAlso Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174335)) Then
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771298872)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, String.Empty, MessageBoxButtons.OK)
            ConfigFileLoader.AbortFlag = 1
            Exit Sub
        End If
        MainForm5.GetInstance().Show()
        ReportBuilder.Strict = 0
    End Sub

    Public Sub ReturnToMenu(sender As Object, e As EventArgs) Handles SixthButton.Click
        ' The panel closes before ConfigFileLoader.ReturnToMenu runs.
        Close()
        ConfigFileLoader.ReturnToMenu()
    End Sub

    Public Sub ExitToLobby(sender As Object, e As EventArgs) Handles SeventhButton.Click
        ' ReturnFlag and both saved values are stored before the panel closes and MainForm opens.
        ' Basis is saved as text through Convert.ToString.
        ReportBuilder.ReturnFlag = 1
        ReportBuilder.SavedValues(1) = ReportBuilder.BasePath
        ReportBuilder.SavedValues(2) = Convert.ToString(ReportBuilder.Basis)
        Close()
        MainForm.GetInstance().Show()
    End Sub

    Public Sub OpenMaximized(sender As Object, e As EventArgs) Handles FourthButton.Click
        MainForm16.GetInstance().Show()
        MainForm16.GetInstance().WindowState = FormWindowState.Maximized
    End Sub

    Private Sub WriteDiagnostics()
        ' MainForm14 is shown before the log block is written. The block starts and ends with the
        ' same string-table entry, and ErrorCode is logged before it is reset to 0.
        ReportBuilder.SelectedIndex = 0
        MainForm14.GetInstance().Show()
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771305999) & ReportBuilder.ReportName & StringTable.GetString(1771166221) & Now)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095912) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095926) & ConfigFileLoader.DefaultFolder)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164772) & ConfigFileLoader.ReferenceFile)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771165059) & ReportBuilder.BasePath)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164990) & ReportBuilder.CurrentFileName)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771120905) & ReportBuilder.Tally)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771120913) & ReportBuilder.Remark)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095888) & CStr(ReportBuilder.ErrorCode))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))
        ReportBuilder.ErrorCode = 0
    End Sub

    ' Runs from the constructor: the layout is recorded once, before any caption changes it.
    Private Sub RecordLayout(sender As Object, e As EventArgs)
        _state.RecordControlLayout(Me)
    End Sub

    ' Ends a run from the panel: an open calculator window finishes its run, and the panel is shown
    ' again maximized.
    Public Sub FinishRun(sender As Object, e As EventArgs) Handles FinishButton.Click
        If ConfigFileLoader.CalculatorOpened <> 0 Then
            Calculator.GetInstance().FinishRun(sender, e)
        End If
        ' WindowState is set before Show, so the panel reappears maximized.
        Me.WindowState = FormWindowState.Maximized
        Me.Show()
    End Sub
End Class
