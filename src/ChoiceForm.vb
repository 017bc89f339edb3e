''' <summary>
''' Lets the user pick one entry of ReportBuilder.InputLines, stores its index in
''' ReportBuilder.SelectedIndex, then opens a follow-up form chosen by ReportBuilder.PendingAction
''' and writes a block of log lines. A shared default instance is built lazily by GetInstance and
''' cleared through SetInstance(Nothing) on every close path, so the next GetInstance builds a fresh
''' form. The constructor runs PrepareForm, which fills the combo box and sets the texts from
''' PendingAction, and ConfirmButton_Click reads that same value before resetting it to zero.
''' PendingAction, CurrentIndex and InputLines must therefore be set before the form is constructed.
''' </summary>
Public NotInheritable Class ChoiceForm

    Private Shared defaultInstance As ChoiceForm
    ''' <summary>
    ''' True only while GetInstance is running the constructor, which tells the constructor to
    ''' register itself as the default instance at once.
    ''' </summary>
    Private Shared creatingInstance As Boolean
    Private alreadyDisposed As Boolean = False

    Public Shared Function GetInstance() As ChoiceForm
        ' A disposed form is treated like a missing one, so a closed form is never handed out
        ' again.
        If ((defaultInstance Is Nothing) OrElse defaultInstance.IsDisposed) Then
            creatingInstance = True
            defaultInstance = New ChoiceForm()
            creatingInstance = False
        End If
        Return defaultInstance
    End Function

    ''' <summary>
    ''' The close handlers pass Nothing here, so the following GetInstance call constructs a new
    ''' form.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal instance As ChoiceForm)
        defaultInstance = instance
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        MdiParent = AppHost.GetInstance()
        ' The default instance is set here, not only in GetInstance, because PrepareForm below
        ' calls GetInstance and must get this same form back instead of building another.
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            If creatingInstance Then
                defaultInstance = Me
            Else
                Try
                    ' A form built directly with New becomes the default only when the program's
                    ' entry point is declared in this class. Any exception from this check, such
                    ' as a Nothing EntryPoint, is swallowed.
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        defaultInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        ' PrepareForm is skipped in the designer.
        If Not Me.DesignMode Then PrepareForm(Nothing, Nothing)
    End Sub

    Private Sub ConfirmButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConfirmButton.Click
        Dim entryLength As Integer = 0L
        Dim index As Integer = 0L
        ' Any runtime error below jumps to err_order, which skips the dispatch, the PendingAction
        ' reset and the log.
        On Error GoTo err_order

        ' Example: with CurrentIndex 3 and the combo showing InputLines(2), index 3 fails both
        ' tests, index 2 matches, and SelectedIndex becomes 2.
        index = ReportBuilder.CurrentIndex
        ReportBuilder.SelectedIndex = 0L
        ' Searches from the newest entry down, matching the combo text against each entry exactly,
        ' and the current entry also with its added suffix, so the preselected entry still matches.
        ' The first match from the top wins.
        While index >= 1L

            entryLength = Len(ReportBuilder.InputLines(index))

            If (Me.ComboBoxPATIENT_LIST.Text = ReportBuilder.InputLines(index)) OrElse ((index = ReportBuilder.CurrentIndex) AndAlso (Me.ComboBoxPATIENT_LIST.Text = ReportBuilder.InputLines(index) + StringTable.GetString(1771121592))) Then
                ReportBuilder.SelectedIndex = index
                Exit While
            End If

            index -= 1L
        End While

        ' SelectedIndex is cleared before the search, so if nothing matches, it stays zero. Only
        ' zero, negative or too-high values fall back to the current entry.
        If (ReportBuilder.SelectedIndex <= 0L) Or (ReportBuilder.SelectedIndex > ReportBuilder.CurrentIndex) Then ReportBuilder.SelectedIndex = ReportBuilder.CurrentIndex
        ' Actions 1 and 2 both show MainForm14 and focus its store control. Only 1 clears
        ' ErrorCode, and only 2 sets Scheme and StatusCode and closes MainForm6 first. Any other
        ' value opens no form.
        Select Case ReportBuilder.PendingAction
            Case 1L
                MainForm14.GetInstance().Show()
                MainForm14.GetInstance().store.Focus()
                ReportBuilder.ErrorCode = 0L

            Case 2L
                ReportBuilder.Scheme = StringTable.GetString(1771157603)
                ConfigFileLoader.StatusCode = 16L
                MainForm6.Instance().Visible = False
                MainForm6.Instance().Close()
                MainForm14.GetInstance().Show()
                MainForm14.GetInstance().store.Focus()

            Case 3L
                WorkbookForm.GetInstance().Show()

            Case 4L
                WorkbookForm4.GetInstance().Show()

        End Select

        ' Cleared after the dispatch, so a later form reads zero unless the caller sets it again.
        ReportBuilder.PendingAction = 0L
        ' Writes to the file number held in LogFileNumber, so that file must already be open.
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771120404) + ReportBuilder.ReportName + StringTable.GetString(1771172467) + ReportBuilder.MachineName + StringTable.GetString(1771172768) + ReportBuilder.RawInput + StringTable.GetString(1771166221) + CStr(Now), String.Empty)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164772) + ConfigFileLoader.ReferenceFile)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164750) + CurDir())
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771165059) + ReportBuilder.BasePath)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771120905) + ReportBuilder.Tally)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771120913) + ReportBuilder.Remark)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))

        Me.Close()
        SetInstance(Nothing)
        Exit Sub

err_order:
        ' ErrorFlag is how the failure is reported outward, since the error itself is not shown.
        ConfigFileLoader.ErrorFlag = 1L
        Me.Close()
        SetInstance(Nothing)

    End Sub

    Private Sub ButtonCANCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCANCEL.Click
        ' Cancel leaves SelectedIndex and PendingAction as they were.
        Me.Close()
        SetInstance(Nothing)

    End Sub

    Private Sub PrepareForm(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim actionText, descriptionText, headingText, promptText As String
        Dim summaryText, secondaryText, footerText, defaultEntry, patientName As String
        actionText = String.Empty
        descriptionText = String.Empty
        headingText = String.Empty
        promptText = String.Empty
        summaryText = String.Empty
        secondaryText = String.Empty
        footerText = String.Empty
        defaultEntry = String.Empty
        patientName = String.Empty
        Dim index As Integer = 0L

        '*** DEFINE THE MDI PARENT OF THE PRINT FORM
        MdiParent = AppHost.GetInstance()
        Me.MdiParent.Text = StringTable.GetString(1771118764)
        ' This form's caption starts empty and is only filled for actions 1 to 4.
        ChoiceForm.GetInstance().Text = String.Empty
        ReportBuilder.LineBreak = StringTable.GetString(1771174187)

        'POPULATE PATIENTLIST DROP DOWN LIST
        index = ReportBuilder.CurrentIndex
        While index >= 1L
            If index = ReportBuilder.CurrentIndex Then
                defaultEntry = ReportBuilder.InputLines(index) + StringTable.GetString(1771121592)
                Me.ComboBoxPATIENT_LIST.Items.Add(defaultEntry)
            Else
                Me.ComboBoxPATIENT_LIST.Items.Add(ReportBuilder.InputLines(index))
            End If
            index -= 1L
        End While

        ' Preselects the current entry in its suffixed form, which ConfirmButton_Click accepts as
        ' a match.
        Me.ComboBoxPATIENT_LIST.Text = defaultEntry
        patientName = ReportBuilder.InputLines(ReportBuilder.CurrentIndex)

        ' Actions 1 and 2 share one set of texts. For any other value, actionText stays empty and
        ' the button keeps its designer text.
        Select Case ReportBuilder.PendingAction
            Case 1L, 2L
                Me.ConfirmButton.Text = StringTable.GetString(1771120606)
                ChoiceForm.GetInstance().Text = StringTable.GetString(1771118735)
                actionText = StringTable.GetString(1771118817)

            Case 3L
                Me.ConfirmButton.Text = StringTable.GetString(1771121649)
                ChoiceForm.GetInstance().Text = StringTable.GetString(1771121604)
                actionText = StringTable.GetString(1771121446)

            Case 4L
                Me.ConfirmButton.Text = StringTable.GetString(1771121457)
                ChoiceForm.GetInstance().Text = StringTable.GetString(1771121415)
                actionText = StringTable.GetString(1771121528)

        End Select

        ' actionText and patientName are spliced into fixed string-table pieces, so all the labels
        ' reflect the pending action and the current entry.
        headingText = StringTable.GetString(1771121522) + actionText + StringTable.GetString(1771121472)
        promptText = StringTable.GetString(1771119854)
        descriptionText = StringTable.GetString(1771119629) + patientName + StringTable.GetString(1771119638)
        secondaryText = StringTable.GetString(1771120046) + patientName + StringTable.GetString(1771120075)
        summaryText = StringTable.GetString(1771119891) + actionText + StringTable.GetString(1771120297) + patientName + StringTable.GetString(1771158524)
        footerText = StringTable.GetString(1771120276)

        Me.HeadingLabel.Text = headingText + ReportBuilder.LineBreak + promptText + ReportBuilder.LineBreak + descriptionText + ReportBuilder.LineBreak + secondaryText + ReportBuilder.LineBreak + summaryText
        ' Each piece of text goes to its own label, and Label1 gets the footer.
        Me.HeadingLabel.Text = headingText
        Me.PromptLabel.Text = promptText
        Me.DescriptionLabel.Text = descriptionText
        Me.SecondaryLabel.Text = secondaryText
        Me.SummaryLabel.Text = summaryText
        Me.Label1.Text = footerText

    End Sub
End Class
