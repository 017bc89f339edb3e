' Collects which outputs to produce and, on Run, walks through each checked option, driving other
' forms' default instances to save or print their workbooks. Before returning the focus to
' MainForm4, it stores the choices back into ReportBuilder's shared fields. The constructor calls
' LoadChoices, which restores the toggles from those same 1/0 choice fields after
' ConfigFileLoader.LoadSettingsFile runs, then enables or forces some toggles from the item count,
' file presence and MainForm4 state. One default instance lives in a shared field, handed out by
' GetInstance and cleared with SetInstance(Nothing) when the form closes. In most branches
' CompactToggle picks a call followed by releasing the target form's instance, and otherwise a
' print-then-close sequence.
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

Partial Public NotInheritable Class PrintForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Default instance returned by GetInstance. It is replaced whenever it is Nothing or disposed,
    ''' so clearing it with SetInstance(Nothing) makes the next GetInstance build a fresh form,
    ''' which runs LoadChoices again.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As PrintForm
    ''' <summary>
    ''' True only while GetInstance is constructing a form, so the constructor knows to register
    ''' that new form as the default instance.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Captures the control layout once in LoadChoices, and is told the form name on every Resize.
    ''' </summary>
    Private layoutRecorder As New ControlLayoutRecorder()
    Private m_IsDisposed As Boolean = False

    ''' <summary>
    ''' A new form registers itself as the default only when no live default exists and either
    ''' GetInstance is building it or it is the entry point's declaring type. Any other form created
    ''' while a live default exists stays separate, yet still runs LoadChoices.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint is Nothing when the executing assembly has no entry point, so
                ' DeclaringType would throw; the empty Catch then leaves the default unset.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        ' LoadChoices reads the settings file and queries MainForm4, so it is skipped in design
        ' mode. It is called here rather than from a Load handler, so the toggles are set before
        ' the caller gets the form.
        If Not Me.DesignMode Then
            LoadChoices(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Lazily creates the default instance. The flag around the constructor makes the new form
    ''' store itself in the shared field, which is then returned.
    ''' </summary>
    Public Shared Function GetInstance() As PrintForm
        If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
            m_InitializingDefInstance = True
            m_vb6FormDefInstance = New PrintForm()
            m_InitializingDefInstance = False
        End If
        GetInstance = m_vb6FormDefInstance
    End Function

    ''' <summary>
    ''' Passing Nothing forces the next GetInstance to build and load a new form; both RunButton and
    ''' PrintButton do this when the form closes.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal value As PrintForm)
        m_vb6FormDefInstance = value
    End Sub

    ''' <summary>
    ''' Runs every checked output in a fixed order, then the always-run MainForm14 step, then saves
    ''' the toggle states and restores the shared run state. For Log, Sync, Validate, Backup and the
    ''' MainForm14 step, a MainForm4 method runs first; ExportToggle picks which one. DoEvents calls
    ''' between steps let pending window messages be processed before the next call.
    ''' </summary>
    Private Sub RunButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RunButton.Click

        Dim s As String = String.Empty
        Dim savedReportKind As Integer

        ' Any runtime error jumps to Err_Handler. That handler resumes at the next statement only
        ' when ConfigFileLoader.ErrorNumber equals ResumeFlag; otherwise the sub ends there, and
        ' the later restore, save and close steps do not run.
        On Error GoTo Err_Handler

        ReportBuilder.TaskNumber = 1
        ' Saved so that SecondaryToggle affects this run only; it is restored after WriteReport.
        savedReportKind = ReportBuilder.ReportKind
        If SecondaryToggle.CheckState = System.Windows.Forms.CheckState.Checked Then
            ReportBuilder.ReportKind = 1
        Else
            ReportBuilder.ReportKind = 0
        End If

        ' ChoiceMode stays 1 for the whole run and is reset to 0 near the end.
        ReportBuilder.ChoiceMode = 1
        ' The note becomes the document title; Print and PrintView use it as the DocumentName
        ' prefix, and it is cleared once all outputs are done.
        ReportBuilder.DocumentTitle = NoteBox.Text
        ' The preview sheet prints only for Primary checked with Compact unchecked. Their
        ' CheckedChanged handlers keep the two from both being checked.
        If PrimaryToggle.CheckState = System.Windows.Forms.CheckState.Checked And CompactToggle.Checked = False Then
            PreviewView.Name = StringTable.GetString(1771278142)
            PreviewView.SetFormattedCell(1, 1, StringTable.GetString(1771278101))
            Print(PreviewView)
        End If

        If LogToggle.CheckState = System.Windows.Forms.CheckState.Checked Then

            ' ExportToggle Unchecked calls one MainForm4 method and Checked another; the same
            ' split is used in the Sync, Validate and Backup branches and in the MainForm14 step.
            If ExportToggle.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                MainForm4.GetInstance().OpenOptions(Nothing, New EventArgs())
            Else
                MainForm4.GetInstance().StartNewRun(Nothing, New EventArgs())
            End If

            If CompactToggle.Checked Then
                MainForm15.GetInstance().SaveAs(Nothing, New EventArgs())
                ' Releasing the instance makes any later GetInstance build a new MainForm15
                ' instead of reusing this one.
                MainForm15.SetInstance(Nothing)
            Else
                System.Windows.Forms.Application.DoEvents()
                MainForm15.GetInstance().PrintClick(Nothing, New EventArgs())
                System.Windows.Forms.Application.DoEvents()
                MainForm15.GetInstance().CloseClick(Nothing, New EventArgs())
            End If

        End If

        If SyncToggle.CheckState = System.Windows.Forms.CheckState.Checked Then

            If ExportToggle.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                MainForm4.GetInstance().StartSession(Nothing, New EventArgs())
            Else
                MainForm4.GetInstance().OpenCheckout(Nothing, New EventArgs())
            End If

            If CompactToggle.Checked Then
                MainForm5.GetInstance().SaveWorkbook(Nothing, New EventArgs())
                MainForm5.SetInstance(Nothing)
            Else
                ' Prints the sheet at index 2 and, when the workbook has at least three sheets,
                ' the sheet at index 3. Each print is preceded by NoOpHiddenSetting on the same
                ' index.
                MainForm5.GetInstance().WorkbookHost.ActiveSheetIndex = 2
                MainForm5.GetInstance().WorkbookHost.NoOpHiddenSetting(2, True)
                MainForm5.GetInstance().PrintWorkbook(Nothing, New EventArgs())
                Dim w As IWorkbook = MainForm5.GetInstance().WorkbookHost.ActiveWorkbook
                Dim ws As IWorksheets = w.Worksheets
                Dim ActiveWorksheetWindowInfo As IWorksheetWindowInfo = MainForm5.GetInstance().WorkbookHost.ActiveWorksheetWindowInfo
                If ws.Count >= 3 Then
                    MainForm5.GetInstance().WorkbookHost.ActiveSheetIndex = 3
                    MainForm5.GetInstance().WorkbookHost.NoOpHiddenSetting(3, True)
                    MainForm5.GetInstance().PrintWorkbook(Nothing, New EventArgs())
                End If
                System.Windows.Forms.Application.DoEvents()
                MainForm5.GetInstance().CloseWindow(Nothing, New EventArgs())
                ' Unlike the Log branch, the print path here also releases MainForm5's default
                ' instance after closing its window.
                MainForm5.SetInstance(Nothing)
            End If

        End If

        ' Writes a block of lines to the already-open log file number, framed by the same
        ' separator line at the start and end. The block holds the report name with the current
        ' date and time, the current input line, folder and file settings, the current directory,
        ' BasePath, Tally, Remark, ErrorCode, and the ExportToggle state as its enum name.
        If MailToggle.CheckState = System.Windows.Forms.CheckState.Checked Then
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771096014) & ReportBuilder.ReportName & StringTable.GetString(1771166221) & Now)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095912) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex))
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095926) & ConfigFileLoader.DefaultFolder)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164772) & ConfigFileLoader.ReferenceFile)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164750) & CurDir())
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771165059) & ReportBuilder.BasePath)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771120905) & ReportBuilder.Tally)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771120913) & ReportBuilder.Remark)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095888) & ReportBuilder.ErrorCode)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771094181) & Convert.ToString(ExportToggle.CheckState))
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))
        End If

        ' Runs whatever toggles are checked; only ExportToggle and CompactToggle shape it.
        If ExportToggle.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            MainForm4.GetInstance().StartTimedRun(Nothing, New EventArgs())
        Else
            MainForm4.GetInstance().WriteStatusLog(Nothing, New EventArgs())
        End If

        System.Windows.Forms.Application.DoEvents()

        If CompactToggle.Checked Then
            MainForm14.GetInstance().ExportWorkbook(Nothing, New EventArgs())
            MainForm14.SetInstance(Nothing)
        Else
            MainForm14.GetInstance().OnPrintClick(Nothing, New EventArgs())
            System.Windows.Forms.Application.DoEvents()
            MainForm14.GetInstance().ShutdownMainForm(Nothing, New EventArgs())
        End If

        If ValidateToggle.CheckState = System.Windows.Forms.CheckState.Checked Then

            If ExportToggle.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                MainForm4.GetInstance().OpenSelectedFolder(Nothing, New EventArgs())
            Else
                MainForm4.GetInstance().OpenAfterClosingSplash(Nothing, New EventArgs())
            End If

            System.Windows.Forms.Application.DoEvents()

            If CompactToggle.Checked Then
                WorkbookForm4.GetInstance().SaveWorkbook(Nothing, New EventArgs())
                WorkbookForm4.SetInstance(Nothing)
            Else
                WorkbookForm4.GetInstance().OnPrintButtonClick(Nothing, New EventArgs())
                System.Windows.Forms.Application.DoEvents()
                WorkbookForm4.GetInstance().OnCloseClick(Nothing, New EventArgs())
            End If

        End If

        If BackupToggle.CheckState = System.Windows.Forms.CheckState.Checked Then

            If ExportToggle.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                MainForm4.GetInstance().OpenLoader(Nothing, New EventArgs())
            Else
                MainForm4.GetInstance().RunSetup(Nothing, New EventArgs())
            End If

            System.Windows.Forms.Application.DoEvents()

            If CompactToggle.Checked Then
                WorkbookForm.GetInstance().SaveWorkbook(Nothing, New EventArgs())
                WorkbookForm.SetInstance(Nothing)
            Else
                WorkbookForm.GetInstance().ExportWorkbook(Nothing, New EventArgs())
                System.Windows.Forms.Application.DoEvents()
                WorkbookForm.GetInstance().CloseForm(Nothing, New EventArgs())
            End If

        End If

        ' This branch has no ExportToggle split. MainForm4.OpenHelp runs only on the print path,
        ' before the report is generated, printed and cancelled.
        If ReportToggle.CheckState = System.Windows.Forms.CheckState.Checked Then
            If CompactToggle.Checked Then
                ReportForm2.GetInstance().OnSaveAsClick(Nothing, New EventArgs())
                ReportForm2.SetInstance(Nothing)
            Else
                MainForm4.GetInstance().OpenHelp(Nothing, New EventArgs())
                ReportForm2.GetInstance().GenerateReport(Nothing, New EventArgs())
                System.Windows.Forms.Application.DoEvents()
                ReportForm2.GetInstance().OnPrintClick(Nothing, New EventArgs())
                System.Windows.Forms.Application.DoEvents()
                ReportForm2.GetInstance().OnCancelClick(Nothing, New EventArgs())
            End If
        End If

        ' The print path writes the same log block as MailToggle, with a different label in front
        ' of the report name, before MainForm4 checks the file and ReportForm prints each sheet.
        If ArchiveToggle.CheckState = System.Windows.Forms.CheckState.Checked Then
            If CompactToggle.Checked Then
                ReportForm.GetInstance().SaveWorkbookClick(Nothing, New EventArgs())
                ReportForm.SetInstance(Nothing)
            Else
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771094258) & ReportBuilder.ReportName & StringTable.GetString(1771166221) & Now)
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095912) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex))
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095926) & ConfigFileLoader.DefaultFolder)
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164772) & ConfigFileLoader.ReferenceFile)
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164750) & CurDir())
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771165059) & ReportBuilder.BasePath)
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771120905) & ReportBuilder.Tally)
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771120913) & ReportBuilder.Remark)
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771095888) & ReportBuilder.ErrorCode)
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771094181) & Convert.ToString(ExportToggle.CheckState))
                PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))
                MainForm4.GetInstance().CheckFileAndShowStatus(Nothing, New EventArgs())
                ReportForm.GetInstance().PrintEachSheet(Nothing, New EventArgs())
                System.Windows.Forms.Application.DoEvents()
                ' Closed with Close rather than SetInstance(Nothing); GetInstance replaces the
                ' stored form once it reports IsDisposed.
                ReportForm.GetInstance().Close()
            End If
        End If

        ' Processes the current item once, then every item index from 2 to ItemCount whose text is
        ' non-empty, calling Bal before each repeat. ReportBuilder.ActiveIndex is itself the loop
        ' variable, so MainForm13 can read it. Example: ItemCount 3, ItemTexts(2) empty and
        ' ItemTexts(3) "x" gives the first call, skips 2, then Bal plus the call for 3, and
        ' ActiveIndex ends at 4.
        If ConfirmToggle.CheckState = System.Windows.Forms.CheckState.Checked Then
            If CompactToggle.Checked Then
                MainForm13.GetInstance().OnSaveClick(Nothing, New EventArgs())
                If ReportBuilder.ItemCount > 1 Then
                    For ReportBuilder.ActiveIndex = 2 To ReportBuilder.ItemCount
                        If Len(ReportBuilder.ItemTexts(ReportBuilder.ActiveIndex)) > 0 Then
                            MainForm13.GetInstance().Bal()
                            MainForm13.GetInstance().OnSaveClick(Nothing, New EventArgs())
                        End If
                    Next
                End If
                MainForm13.SetInstance(Nothing)
            Else
                MainForm4.GetInstance().OpenReports(Nothing, New EventArgs())
                MainForm13.GetInstance().OnRunClick(Nothing, New EventArgs())
                System.Windows.Forms.Application.DoEvents()
                If ReportBuilder.ItemCount > 1 Then
                    For ReportBuilder.ActiveIndex = 2 To ReportBuilder.ItemCount
                        If Len(ReportBuilder.ItemTexts(ReportBuilder.ActiveIndex)) > 0 Then
                            MainForm13.GetInstance().Bal()
                            MainForm13.GetInstance().OnRunClick(Nothing, New EventArgs())
                        End If
                    Next
                End If
                MainForm13.GetInstance().OnApplyClick(Nothing, New EventArgs())
            End If
        End If

        ' Clears the note and title only after every output has used them.
        NoteBox.Text = String.Empty
        ReportBuilder.DocumentTitle = String.Empty

        ' Each toggle is stored as 1 for checked and 0 otherwise; LoadChoices treats only 1 as
        ' checked when it restores them.
        If ConfirmToggle.Checked = True Then
            ReportBuilder.ConfirmChoice = 1
        Else
            ReportBuilder.ConfirmChoice = 0
        End If

        If ItemToggleFour.Checked = True Then
            ReportBuilder.ItemFourChoice = 1
        Else
            ReportBuilder.ItemFourChoice = 0
        End If

        If MailToggle.Checked = True Then
            ReportBuilder.MailChoice = 1
        Else
            ReportBuilder.MailChoice = 0
        End If

        If ValidateToggle.Checked = True Then
            ReportBuilder.ValidateChoice = 1
        Else
            ReportBuilder.ValidateChoice = 0
        End If

        If BackupToggle.Checked = True Then
            ReportBuilder.BackupChoice = 1
        Else
            ReportBuilder.BackupChoice = 0
        End If

        If SyncToggle.Checked = True Then
            ReportBuilder.SyncChoice = 1
        Else
            ReportBuilder.SyncChoice = 0
        End If

        If LogToggle.Checked = True Then
            ReportBuilder.LogChoice = 1
        Else
            ReportBuilder.LogChoice = 0
        End If

        If ReportToggle.Checked = True Then
            ReportBuilder.ReportChoice = 1
        Else
            ReportBuilder.ReportChoice = 0
        End If

        If ItemToggleFive.Checked = True Then
            ReportBuilder.ItemFiveChoice = 1
        Else
            ReportBuilder.ItemFiveChoice = 0
        End If

        If ItemToggleThree.Checked = True Then
            ReportBuilder.ItemThreeChoice = 1
        Else
            ReportBuilder.ItemThreeChoice = 0
        End If

        If ItemToggleTwo.Checked = True Then
            ReportBuilder.ItemTwoChoice = 1
        Else
            ReportBuilder.ItemTwoChoice = 0
        End If

        If ItemToggleOne.Checked = True Then
            ReportBuilder.ItemOneChoice = 1
        Else
            ReportBuilder.ItemOneChoice = 0
        End If

        If ArchiveToggle.Checked = True Then
            ReportBuilder.ArchiveChoice = 1
        Else
            ReportBuilder.ArchiveChoice = 0
        End If

        ' Called only after all choice fields hold this run's values.
        ReportBuilder.WriteReport()

        ' Undoes the run-only settings made at the start.
        ReportBuilder.ReportKind = savedReportKind
        ReportBuilder.TaskNumber = 0

        MainForm4.GetInstance().WindowState = System.Windows.Forms.FormWindowState.Maximized
        ReportBuilder.ChoiceMode = 0
        MainForm4.GetInstance().Show()

        ' The instance is cleared before Close, so the next GetInstance builds a new form that
        ' reloads the saved choices.
        SetInstance(Nothing)
        Me.Close()

        s = CStr(1)

        If CDbl(s) = 2 Then
            ReportBuilder.TaskNumber = 3
            MainForm4.GetInstance().FinishRun(Nothing, New EventArgs())
            System.Windows.Forms.Application.DoEvents()
        End If
        Exit Sub
' Without a matching ResumeFlag, execution falls through to End Sub, leaving whatever was set
' before the error.
Err_Handler:
        If ConfigFileLoader.ErrorNumber = CInt(ConfigFileLoader.ResumeFlag) Then Resume Next
    End Sub

    ''' <summary>
    ''' Copies HiddenToggle's CheckState into ChoiceMode as 0, 1 or 2 (Unchecked, Checked,
    ''' Indeterminate). It then sets up SheetView on the default instance, which may be a different
    ''' form from this one. The final step selects a one-cell range, with the same start and end,
    ''' and gives the view focus. An error at any step jumps to the label and skips the rest.
    ''' </summary>
    Private Sub OkButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkButton.Click
        On Error GoTo Err_Handler
        ReportBuilder.ChoiceMode = CShort(HiddenToggle.CheckState)
        GetInstance().SheetView.SheetTitle(StringTable.GetString(1771278142))
        GetInstance().SheetView.NoOpFlagSetting(True)
        GetInstance().SheetView.SelectRange(7, 2, 7, 2)
        GetInstance().SheetView.Focus()
Err_Handler:
    End Sub

    ''' <summary>
    ''' Leaves without running anything: resets ChoiceMode, closes and releases this form, then has
    ''' AppHost refresh its menus.
    ''' </summary>
    Private Sub PrintButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PrintButton.Click
        ReportBuilder.ChoiceMode = 0
        Me.Close()
        SetInstance(Nothing)
        AppHost.GetInstance().RefreshMenus()
    End Sub

    ''' <summary>
    ''' Builds the form's starting state. The layout is recorded before fonts and texts change, then
    ''' the choice fields are restored after the settings file loads. Item-count, file and MainForm4
    ''' rules follow and can override those restored choices. Finally the form is sized and centred.
    ''' </summary>
    Private Sub LoadChoices(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        layoutRecorder.RecordControlLayout(Me)

        DocumentNameBox.Font = FormHelpers.ChangeFontSize(DocumentNameBox.Font, 14)
        DocumentNameBox.TextAlign = HorizontalAlignment.Center

        FilePathBox.Text = StringTable.GetString(1771306583) & ReportBuilder.BasePath

        SyncToggle.CheckState = System.Windows.Forms.CheckState.Checked
        LogToggle.CheckState = System.Windows.Forms.CheckState.Checked
        MailToggle.CheckState = System.Windows.Forms.CheckState.Checked
        ValidateToggle.CheckState = System.Windows.Forms.CheckState.Checked
        BackupToggle.CheckState = System.Windows.Forms.CheckState.Checked
        ReportToggle.CheckState = System.Windows.Forms.CheckState.Checked
        ArchiveToggle.CheckState = System.Windows.Forms.CheckState.Checked

        ' The choice fields are read only after this call.
        ConfigFileLoader.LoadSettingsFile()

        ' Any value other than 1, such as 0 or an unset field, leaves the toggle unchecked.
        If ReportBuilder.ConfirmChoice = 1 Then ConfirmToggle.CheckState = System.Windows.Forms.CheckState.Checked Else ConfirmToggle.CheckState = System.Windows.Forms.CheckState.Unchecked
        If ReportBuilder.ItemFourChoice = 1 Then ItemToggleFour.CheckState = System.Windows.Forms.CheckState.Checked Else ItemToggleFour.CheckState = System.Windows.Forms.CheckState.Unchecked
        If ReportBuilder.MailChoice = 1 Then MailToggle.CheckState = System.Windows.Forms.CheckState.Checked Else MailToggle.CheckState = System.Windows.Forms.CheckState.Unchecked
        If ReportBuilder.ValidateChoice = 1 Then ValidateToggle.CheckState = System.Windows.Forms.CheckState.Checked Else ValidateToggle.CheckState = System.Windows.Forms.CheckState.Unchecked
        If ReportBuilder.BackupChoice = 1 Then BackupToggle.CheckState = System.Windows.Forms.CheckState.Checked Else BackupToggle.CheckState = System.Windows.Forms.CheckState.Unchecked
        If ReportBuilder.SyncChoice = 1 Then SyncToggle.CheckState = System.Windows.Forms.CheckState.Checked Else SyncToggle.CheckState = System.Windows.Forms.CheckState.Unchecked
        If ReportBuilder.LogChoice = 1 Then LogToggle.CheckState = System.Windows.Forms.CheckState.Checked Else LogToggle.CheckState = System.Windows.Forms.CheckState.Unchecked
        If ReportBuilder.ReportChoice = 1 Then ReportToggle.CheckState = System.Windows.Forms.CheckState.Checked Else ReportToggle.CheckState = System.Windows.Forms.CheckState.Unchecked
        If ReportBuilder.ItemFiveChoice = 1 Then ItemToggleFive.CheckState = System.Windows.Forms.CheckState.Checked Else ItemToggleFive.CheckState = System.Windows.Forms.CheckState.Unchecked
        If ReportBuilder.ItemThreeChoice = 1 Then ItemToggleThree.CheckState = System.Windows.Forms.CheckState.Checked Else ItemToggleThree.CheckState = System.Windows.Forms.CheckState.Unchecked
        If ReportBuilder.ItemTwoChoice = 1 Then ItemToggleTwo.CheckState = System.Windows.Forms.CheckState.Checked Else ItemToggleTwo.CheckState = System.Windows.Forms.CheckState.Unchecked
        If ReportBuilder.ItemOneChoice = 1 Then ItemToggleOne.CheckState = System.Windows.Forms.CheckState.Checked Else ItemToggleOne.CheckState = System.Windows.Forms.CheckState.Unchecked
        If ReportBuilder.ArchiveChoice = 1 Then ArchiveToggle.CheckState = System.Windows.Forms.CheckState.Checked Else ArchiveToggle.CheckState = System.Windows.Forms.CheckState.Unchecked

        ' These rules override the restored choices. With exactly one item, Confirm is checked and
        ' enabled, and Sync follows MainForm4.FinishButton's visibility. With any other count,
        ' Confirm is forced off and disabled and Sync is forced on.
        If ReportBuilder.ItemCount = 1 Then

            ConfirmToggle.CheckState = System.Windows.Forms.CheckState.Checked
            ConfirmToggle.Visible = True
            ConfirmToggle.Enabled = True
            If MainForm4.GetInstance().FinishButton.Visible Then
                SyncToggle.CheckState = System.Windows.Forms.CheckState.Checked
                SyncToggle.Visible = True
                SyncToggle.Enabled = True
            Else
                SyncToggle.CheckState = System.Windows.Forms.CheckState.Unchecked
                SyncToggle.Visible = True
                SyncToggle.Enabled = False
            End If
        Else
            ConfirmToggle.CheckState = System.Windows.Forms.CheckState.Unchecked
            ConfirmToggle.Visible = True
            ConfirmToggle.Enabled = False
            SyncToggle.CheckState = System.Windows.Forms.CheckState.Checked
            SyncToggle.Visible = True
            SyncToggle.Enabled = True
        End If

        ' Dir returns an empty string when no file matches BasePath plus the suffix. In that case
        ' Archive is unchecked and disabled; when the file exists, Archive stays enabled and keeps
        ' its restored state.
        If Dir(ReportBuilder.BasePath & StringTable.GetString(1771059286)) <> "" Then
            ArchiveToggle.Visible = True
            ArchiveToggle.Enabled = True
        Else
            ArchiveToggle.CheckState = System.Windows.Forms.CheckState.Unchecked
            ArchiveToggle.Enabled = False
        End If

        StatusLabel.Font = FormHelpers.ChangeFontSize(StatusLabel.Font, 14)

        ' ExportToggle always starts unchecked; it is enabled only while MainForm4's FinishButton
        ' is visible.
        If MainForm4.GetInstance().FinishButton.Visible = False Then
            ExportToggle.Visible = True
            ExportToggle.Enabled = False
            ExportToggle.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            ExportToggle.Visible = True
            ExportToggle.Enabled = True
            ExportToggle.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        ReportBuilder.ChoiceMode = 0

        ' OkButton copies this toggle's state into ChoiceMode, so it starts from 0.
        HiddenToggle.CheckState = System.Windows.Forms.CheckState.Unchecked

        ' Sizes the form to 55% of the primary screen and centres it. Example: a 1920x1080 screen
        ' gives 1056x594, with Left (1920-1056)/2 = 432 and Top (1080-594)/2 = 243.
        Me.Width = CInt(Screen.PrimaryScreen.Bounds.Width * 0.55)
        Me.Height = CInt(Screen.PrimaryScreen.Bounds.Height * 0.55)
        Me.Left = CInt((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2.0F)
        Me.Top = CInt((Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2.0F)

    End Sub

    ''' <summary>
    ''' Runs on every resize, including the size changes made in LoadChoices.
    ''' </summary>
    Private Sub PrintForm_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        layoutRecorder.ReportFormName(Me)
    End Sub

    ''' <summary>
    ''' Prints only the active sheet of the view's workbook through a print dialog. The workbook
    ''' lock is taken first and released in Finally, so it is freed after printing, after a
    ''' cancelled dialog or after an error. Errors are shown in a message box and not rethrown.
    ''' </summary>
    Private Sub Print(ByRef WorkbookView As WorkbookView)

        WorkbookView.GetLock()

        Try
            Using wdp As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = GetPrintDocument(WorkbookView.ActiveWorkbook)
                Dim printDialog As PrintDialog = New PrintDialog

                printDialog.Document = wdp
                ' IntPtr.Size is 8 in a 64-bit process; only then is the newer dialog style
                ' switched on.
                If IntPtr.Size > 4 Then printDialog.UseEXDialog = True

                wdp.DocumentName = ReportBuilder.DocumentTitle & StringTable.GetString(1771278165)

                ' Prints only when the user confirms; Using disposes the document either way.
                If printDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    wdp.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            WorkbookView.ReleaseLock()
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as Print, but the document covers the whole workbook and uses its own DocumentName
    ''' suffix.
    ''' </summary>
    Public Sub PrintView(ByRef WorkbookView As WorkbookView)

        WorkbookView.GetLock()

        Try
            Using wdp As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = GetPrintDocument2(WorkbookView.ActiveWorkbook)
                Dim printDialog As PrintDialog = New PrintDialog

                printDialog.Document = wdp
                If IntPtr.Size > 4 Then printDialog.UseEXDialog = True

                wdp.DocumentName = ReportBuilder.DocumentTitle & StringTable.GetString(1771291257)

                If printDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    wdp.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.GetString(1771126042), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            WorkbookView.ReleaseLock()
        End Try

    End Sub

    ''' <summary>
    ''' If the active sheet is not a worksheet, the cast throws, and Print's Catch shows the
    ''' message.
    ''' </summary>
    Private Function GetPrintDocument(ByVal v_workbook As IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument

        Dim printables As New List(Of IPrintable)
        Dim worksheet As IWorksheet = CType(v_workbook.ActiveSheet, IWorksheet)
        printables.Add(worksheet)
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(printables)

    End Function

    ''' <summary>
    ''' Adds the workbook itself as a single printable, so every sheet it holds is printed.
    ''' </summary>
    Private Function GetPrintDocument2(ByVal v_workbook As IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument

        Dim printables As New List(Of IPrintable)
        Dim workbook As IWorkbook = v_workbook
        printables.Add(workbook)
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(printables)

    End Function

    Private Sub StatusLabel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles StatusLabel.Click

    End Sub

    ''' <summary>
    ''' Primary and Compact exclude each other. Unchecking the other toggle raises its handler,
    ''' which acts only on True, so the two handlers do not loop. Both toggles may still be
    ''' unchecked.
    ''' </summary>
    Private Sub PrimaryToggle_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PrimaryToggle.CheckedChanged

        If PrimaryToggle.Checked = True Then
            CompactToggle.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Mirror of PrimaryToggle_CheckedChanged: checking Compact clears Primary.
    ''' </summary>
    Private Sub CompactToggle_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CompactToggle.CheckedChanged

        If CompactToggle.Checked = True Then
            PrimaryToggle.Checked = False
        End If
    End Sub
End Class
