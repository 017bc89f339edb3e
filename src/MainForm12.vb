''' <summary>
''' An MDI child form that lists paths held in ReportBuilder's buffer as a tree, then turns the
''' selected entry into folder and file settings before loading data or passing control to other
''' forms. GetInstance keeps one default instance and rebuilds it once the old one is disposed. The
''' constructor runs the load routine, which resets ReportBuilder flags, sets the two mode menu
''' items and rebuilds the tree. Clicking the start button or a tree node matches the node's path
''' against buffer prefixes and then calls ConfigFileLoader.LoadDataFile. The two mode handlers read
''' a settings file in the startup folder, copy selected parts of it into a second file and swap
''' that file in. Almost all state is held on ReportBuilder and ConfigFileLoader, so other forms see
''' what these handlers set.
''' </summary>
Public NotInheritable Class MainForm12

#Region "Form Instance Code"
    ''' <summary>
    ''' Instance handed out by GetInstance. It is replaced whenever it is Nothing or disposed, and
    ''' SetInstance can overwrite it directly.
    ''' </summary>
    Shared _defaultInstance As MainForm12
    ''' <summary>
    ''' True only while GetInstance is running the constructor, which tells the constructor to
    ''' register itself as the default instance.
    ''' </summary>
    Shared _IsCreatingDefaultInstance As Boolean

    ''' <summary>
    ''' Builds a new form when there is no instance yet or the last one was disposed, for example
    ''' after Close on a modeless form. The flag is raised around New, so the constructor stores the
    ''' form in _defaultInstance before the assignment here runs.
    ''' </summary>
    Public Shared Function GetInstance() As MainForm12
        If _defaultInstance Is Nothing OrElse _defaultInstance.IsDisposed Then
            _IsCreatingDefaultInstance = True
            _defaultInstance = New MainForm12()
            _IsCreatingDefaultInstance = False
        End If
        Return _defaultInstance
    End Function

    ''' <summary>
    ''' Replaces the default instance without checking whether it is disposed. Passing Nothing makes
    ''' the next GetInstance build a new form.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal value As MainForm12)
        _defaultInstance = value
    End Sub
#End Region

#Region "Constructors - Events - Etc"
    ''' <summary>
    ''' Captures the control layout once at load and is given the form on every resize.
    ''' </summary>
    Private LayoutRecorder As New ControlLayoutRecorder()
    Private _IsAlreadyDisposed As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set straight after InitializeComponent, so the form always opens inside the AppHost
        ' window. Building this form therefore also creates or fetches AppHost's instance.
        MdiParent = AppHost.GetInstance()

        ' This form registers itself as the default instance only when none exists or the old one is disposed. That happens
        ' either because GetInstance is constructing it or because this form's type declares the
        ' program entry point. Any failure in that check leaves the default instance unset.
        If _defaultInstance Is Nothing OrElse _defaultInstance.IsDisposed Then
            If _IsCreatingDefaultInstance Then
                _defaultInstance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        _defaultInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        ' The load logic runs from here rather than from a Load event. It is skipped at design
        ' time so the designer does not read ReportBuilder or fill the tree.
        If Not Me.DesignMode Then
            MainMenu_Load(Nothing, Nothing)
        End If

    End Sub
#End Region

#Region "Procedures and Functions"

    ''' <summary>
    ''' Clears FileNames and GetBuffer() from index 1 up to FileNames' upper bound, so the buffer
    ''' must have at least that many entries or the loop raises. Index 0 survives in both arrays.
    ''' RefreshPageTree stops at the first empty buffer entry, so a later refresh would show at most
    ''' entry 0.
    ''' </summary>
    Private Sub mnuLifoDirectory_Click(sender As Object, e As EventArgs) Handles HomeMenuItem.Click
        Dim LoopIndex As Integer = 0

        For LoopIndex = 1 To UBound(ReportBuilder.FileNames)

            ReportBuilder.FileNames(LoopIndex) = String.Empty
            ReportBuilder.GetBuffer()(LoopIndex) = String.Empty

        Next

        ' Also clears the value the resume handler writes to the log as its last field.
        ReportBuilder.ConfigValues(9) = String.Empty

        ' Both calls return the same picker instance, because GetInstance only builds a new form
        ' when the old one is missing or disposed.
        DirectoryPickerForm.GetInstance().Show()
        DirectoryPickerForm.GetInstance().WindowState = FormWindowState.Maximized

        ' Minimized, not closed, so this instance stays alive and keeps its tree.
        Me.WindowState = FormWindowState.Minimized

    End Sub

    ''' <summary>
    ''' Hides the form instead of closing it, so it is not disposed and GetInstance later returns
    ''' the same form with its tree intact.
    ''' </summary>
    Private Sub btnsubmit_Click(sender As Object, e As EventArgs) Handles BackMenuItem.Click
        GetInstance().Hide()
        MainForm2.GetDefaultInstance().Show()
    End Sub

    ''' <summary>
    ''' Runs for the start button and also for single and double clicks on the tree. A non-empty
    ''' Descriptions(0) selects the path-matching branch; an empty one asks whether to reset first.
    ''' Both branches that go on end by minimizing the form and loading the data file.
    ''' </summary>
    Private Sub SV_APPENDTS_Click(sender As Object, e As EventArgs) Handles StartButton.Click
        Dim AV_DRIVE As String = String.Empty
        Dim AV_LENGTH As Integer = 0
        Dim LoopIndex As Integer = 0
        Dim AV_CODE As String = String.Empty

        ReportBuilder.ConfigValues(9) = String.Empty

        If Len(ReportBuilder.Descriptions(0)) <> 0 Then

            ' The full path of the selected node is compared character by character against each
            ' buffer entry below.
            AV_CODE = Me.PageTree.GetNodeFullPath(Me.PageTree.GetSelectedIndex())

            '   SEARCH CODE FOR DRIVE NUMBER

            For LoopIndex = UBound(ReportBuilder.GetBuffer()) To 0 Step -1

                ' Empty entries are skipped. Left(path, 0) is "" and would equal an empty entry,
                ' so without this test every path would match it.
                If Len(ReportBuilder.GetBuffer()(LoopIndex)) <> 0 Then

                    AV_LENGTH = Len(ReportBuilder.GetBuffer()(LoopIndex))

                    ' Left returns the whole string when it is shorter than the entry. A path
                    ' shorter than the entry therefore differs in length from it and never
                    ' matches.
                    AV_DRIVE = Strings.Left(AV_CODE, AV_LENGTH)

                    If AV_DRIVE = ReportBuilder.GetBuffer()(LoopIndex) Then

                        ' The folder is the matched entry plus a table string. The file name is
                        ' built from that folder, not from the selected node's text.
                        ReportBuilder.CurrentFolder = AV_DRIVE & StringTable.GetString(1771165662)
                        ReportBuilder.BasePath = ReportBuilder.CurrentFolder
                        ReportBuilder.CurrentFileName = ReportBuilder.CurrentFolder & StringTable.GetString(1771113747)

                        Exit For
                    End If

                End If

            Next LoopIndex

            ' A For loop that ends without Exit For leaves its counter one step past the last
            ' value. Counting down to 0, that is -1, which means nothing matched. An empty buffer
            ' (UBound -1) also gives -1, because the body never runs.
            If LoopIndex = -1 Then
                ConfigFileLoader.ErrorMessage = StringTable.GetString(1771113829)
                MessageBox.Show(ConfigFileLoader.ErrorMessage, String.Empty, MessageBoxButtons.OK)
                Exit Sub
            End If

        Else

            ' Reached when Descriptions(0) is empty. The user confirms before the reset routine
            ' runs.
            Dim AV_MYVAR As String = String.Empty

            AV_MYVAR = StringTable.GetString(1771114121)

            ReportBuilder.LineBreak = StringTable.GetString(1771174187)

            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771114221)
            ConfigFileLoader.ErrorMessage &= ReportBuilder.LineBreak & StringTable.GetString(1771114021)

            ' Button2 makes No the default, so pressing Enter cancels and leaves the sub.
            If MessageBox.Show(ConfigFileLoader.ErrorMessage, AV_MYVAR, MessageBoxButtons.YesNo,
                MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = vbNo Then
                Exit Sub
            End If

            ' The reset handler shows ConfigFileLoader.ErrorMessage again. That still holds the
            ' text built just above, and pressing OK there runs the resume handler.
            ProductCodeDelToolStripMenuItem_Click(Nothing, New System.EventArgs())

        End If

        ' Runs after a matched path or an accepted reset. The status text is set before
        ' LoadDataFile runs.
        GetInstance().WindowState = FormWindowState.Minimized
        ReportBuilder.CurrentStatus = StringTable.GetString(1771114052)

        ConfigFileLoader.LoadDataFile()
        ' PromptShown is read after LoadDataFile, so whatever that call leaves in it decides
        ' whether MainForm4 opens.
        If ReportBuilder.PromptShown = 0 Then
            MainForm4.GetInstance().Show()
        End If

    End Sub

    ''' <summary>
    ''' Writes a header block to the log, works out the folder and file from the selected node, and
    ''' then either loads data or clears the selection. The log file number must already be open for
    ''' output. These first PrintLine calls come before On Error, so a failure in them goes straight
    ''' to the caller.
    ''' </summary>
    Private Sub SV_DELETE_TS_Click(sender As Object, e As EventArgs) Handles ResumeButton.Click
        Dim AV_CODE As String
        Dim LoopIndex As Integer = 0
        Dim AV_LOCATION As Integer = 0

        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771114408) & ReportBuilder.ReportName & StringTable.GetString(1771172467) & ReportBuilder.MachineName & StringTable.GetString(1771171357) & Now)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164772) & ConfigFileLoader.ReferenceFile)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771165059) & ReportBuilder.BasePath)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771114445) & ReportBuilder.Remark)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771114282) & ReportBuilder.ConfigValues(9))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))

        ' From here on, any runtime error jumps to ErrorHandler with AV_LOCATION still 0.
        On Error GoTo ErrorHandler

        ' ChDrive uses only the first character of its argument, so the same folder string serves
        ' for both the drive and the directory change.
        ChDrive(ConfigFileLoader.DefaultFolder)
        ChDir(ConfigFileLoader.DefaultFolder)

        AV_CODE = Me.PageTree.GetNodeFullPath(Me.PageTree.GetSelectedIndex())

        ' Scans backward for the last separator, so the folder keeps everything up to and
        ' including it. For a 12-character path with separators at 3 and 8, the scan stops at 8
        ' and keeps 8 characters. With no separator, CurrentFolder and BasePath keep their earlier
        ' values.
        For LoopIndex = Len(AV_CODE) To 1 Step -1
            If Mid(AV_CODE, LoopIndex, 1) = StringTable.GetString(1771165662) Then
                ReportBuilder.CurrentFolder = Strings.Left(AV_CODE, LoopIndex)
                ReportBuilder.BasePath = Strings.Left(AV_CODE, LoopIndex)
                Exit For
            End If
        Next LoopIndex

        ' The whole node path becomes the file name, unlike the start routine, which builds the
        ' name from the folder.
        ReportBuilder.CurrentFileName = AV_CODE

        ' Or, not OrElse, so both tests always run. The name is upper-cased and compared in binary
        ' mode, so only an upper-case marker can ever be found.
        If Not ReportBuilder.FileOrDirectoryExists(ReportBuilder.CurrentFileName) Or
            InStr(1, UCase(ReportBuilder.CurrentFileName), StringTable.GetString(1771114299), CompareMethod.Binary) = 0 Then

            Dim AV_TITLE As String = String.Empty

            AV_TITLE = StringTable.GetString(1771114253)

            ReportBuilder.LineBreak = StringTable.GetString(1771174187)
            ReportBuilder.MessageType = 1
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771114360)
            ConfigFileLoader.ErrorMessage &= ReportBuilder.LineBreak & StringTable.GetString(1771112621)

            ' Any answer other than No jumps to ClearSelection. Answering No does not return:
            ' control leaves the If and falls through into the ErrorHandler code below.
            If MessageBox.Show(ConfigFileLoader.ErrorMessage, AV_TITLE, MessageBoxButtons.YesNo,
                   MessageBoxIcon.None, MessageBoxDefaultButton.Button1) <> vbNo Then
                GoTo ClearSelection
            End If

        Else

            ' The form is closed first, but the rest of this handler still runs and works only
            ' through ReportBuilder, ConfigFileLoader and MainForm4.
            Me.Close()

            ReportBuilder.CurrentStatus = StringTable.GetString(1771112581)

            ConfigFileLoader.LoadDataFile()

            MainForm4.GetInstance().Show()
            MainForm4.GetInstance().WindowState = FormWindowState.Maximized

            ' A second log block with the same fields as the opening one records the completed
            ' load.
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771112681) & ReportBuilder.ReportName & StringTable.GetString(1771172467) & ReportBuilder.MachineName & StringTable.GetString(1771171357) & Now)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771164772) & ConfigFileLoader.ReferenceFile)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771165059) & ReportBuilder.BasePath)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771114445) & ReportBuilder.Remark)
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771114282) & ReportBuilder.ConfigValues(9))
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771166221))

            ' Exits here so the success path never reaches the labels below.
            Exit Sub

        End If

' Reached by a runtime error and also by the No answer above. AV_LOCATION is only ever 0 in this
' sub, so this returns exactly when CInt(KeepFolder) is 0. Any other value falls into
' ClearSelection, and a KeepFolder that cannot convert raises from inside the handler.
ErrorHandler:
        If AV_LOCATION = CInt(ConfigFileLoader.KeepFolder) Then
            ChDrive(ConfigFileLoader.DefaultFolder)
            ChDir(ConfigFileLoader.DefaultFolder)
            Exit Sub
        End If

' Resets the selection index, the counter and both names, then opens MainForm16. Reached by a Yes
' answer or when the KeepFolder test fails.
ClearSelection:
        ReportBuilder.CurrentIndex = 0
        ReportBuilder.GroupCounter = 0
        ReportBuilder.ReportName = String.Empty
        ReportBuilder.FileName = String.Empty
        MainForm16.GetInstance().Show()
    End Sub

    ''' <summary>
    ''' AppHost shuts down first, and Environment.Exit then ends the process whatever Shutdown
    ''' leaves open.
    ''' </summary>
    Private Sub SV_KILLTS_Click(sender As Object, e As System.EventArgs) Handles ExitButton.Click
        AppHost.GetInstance().Shutdown()
        Environment.Exit(0)
    End Sub

    Private Sub ExitToolStripMenuItem_Click()
    End Sub

    Private Sub FormatListBox()
    End Sub

    Private Sub Form_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Carries BasePath forward as Remark and CurrentFolder before MainForm opens. Trim is used
    ''' only in the test, so a BasePath of only spaces is replaced, while buffer(0) is copied
    ''' untrimmed with a separator added. If both are blank, Remark stays as BasePath was.
    ''' </summary>
    Private Sub ProductCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContinueMenuItem.Click
        ReportBuilder.Scheme = String.Empty
        ReportBuilder.Remark = ReportBuilder.BasePath

        If Len(Trim(ReportBuilder.Remark)) = 0 AndAlso Len(Trim(ReportBuilder.GetBuffer()(0))) <> 0 Then
            ReportBuilder.Remark = ReportBuilder.GetBuffer()(0) & StringTable.GetString(1771165662)
        End If

        ReportBuilder.CurrentFolder = ReportBuilder.Remark

        Me.Close()

        MainForm.GetInstance().Show()

    End Sub

    ''' <summary>
    ''' Unlike the exit button, this ends the process without calling AppHost's Shutdown.
    ''' </summary>
    Private Sub QuitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitMenuItem.Click
        Environment.Exit(0)
    End Sub

    ''' <summary>
    ''' Layout is recorded before anything else changes. The AppHost caption follows IsTestServer.
    ''' ModuleActive is held at 0 while the flags are reset and is set to 1 just before the tree is
    ''' rebuilt.
    ''' </summary>
    Private Sub MainMenu_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        LayoutRecorder.RecordControlLayout(Me)

        If ConfigFileLoader.IsTestServer Then
            AppHost.GetInstance().Text = StringTable.GetString(1771162770)
        Else
            AppHost.GetInstance().Text = StringTable.GetString(1771162831)
        End If

        ReportBuilder.DayOffset = 0
        ReportBuilder.ModuleActive = 0
        ReportBuilder.ReportKind = 1
        ReportBuilder.ModifyChangeType = 0
        ReportBuilder.LotLoadControl = 0
        System.Windows.Forms.Cursor.Current = Cursors.Default

        ' Only a DisableUpdates value of exactly 1 checks the On item. Any other value checks the
        ' Off item, so exactly one of the two is always checked.
        If ReportBuilder.DisableUpdates = 1 Then
            Me.ModeOnMenuItem.Checked = True
            Me.ModeOffMenuItem.Checked = False
        Else

            Me.ModeOnMenuItem.Checked = False
            Me.ModeOffMenuItem.Checked = True

        End If

        ReportBuilder.ModuleActive = 1

        RefreshPageTree()

    End Sub

    ''' <summary>
    ''' Fires together with the empty Form_Resize, since both handle Me.Resize.
    ''' </summary>
    Private Sub MainMenu_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        LayoutRecorder.ReportFormName(Me)
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from buffer entries 0, 1, 2... until the first empty entry, so entries
    ''' after a gap are never shown. Without an empty entry the index runs past the end and raises.
    ''' Each entry is split at a separator character. Every segment before the last becomes a node
    ''' at the level given by its position, and the last segment becomes a leaf.
    ''' </summary>
    Public Sub RefreshPageTree()
        Dim StartIndex As Integer = 0
        Dim ItemIndex As Integer = 0
        Dim AV_LOTPRF_TOKEN As String = String.Empty
        ' Local, so each refresh starts with 21 slots of Nothing. Each slot holds the last text
        ' added at that level. VB string comparison treats Nothing as "", so an empty segment at a
        ' level not yet set counts as present and is not added.
        Dim node(20) As String
        Dim RowIndex As Integer = 0
        Dim LoopIndex As Integer = 0
        Dim nodeIndex As String = String.Empty

        Me.PageTree.ClearAll()

        LoopIndex = 0

        ' Example, writing S for the separator: "ASBSx" adds A at level 0, B at level 1 and leaf x
        ' at level 2. A following "ASCSy" skips A, adds C at level 1 and leaf y at level 2.
        While Len(ReportBuilder.GetBuffer()(LoopIndex)) > 0
            ' An entry that is exactly that one-character table string is skipped and does not end
            ' the loop.
            If Len(ReportBuilder.GetBuffer()(LoopIndex)) = 1 And ReportBuilder.GetBuffer()(LoopIndex) = StringTable.GetString(1771157357) Then
                LoopIndex += 1
                Continue While
            End If

            AV_LOTPRF_TOKEN = ReportBuilder.GetBuffer()(LoopIndex)

            StartIndex = 1
            RowIndex = 0
            ItemIndex = StartIndex

            Dim ItemCount As Integer = Len(AV_LOTPRF_TOKEN)

            While ItemIndex <= ItemCount
                If Mid(AV_LOTPRF_TOKEN, ItemIndex, 1) = StringTable.GetString(1771165662) Then

                    ' RowIndex counts the separators seen so far in this entry, which is the
                    ' segment's depth. Mid from StartIndex over ItemIndex - StartIndex characters
                    ' is the text between the previous separator and this one.
                    Select Case RowIndex
                        Case 0
                            ' A segment is added only when it differs from the last text at the
                            ' same level. Consecutive entries that share leading segments
                            ' therefore share nodes.
                            If Not Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex) = node(0) Then
                                Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex), 0)
                                Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

                                node(0) = Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex)
                                ' Levels 1 to 6 are set to a table string, so the next segments
                                ' there are compared against it. A segment equal to that string
                                ' would still be treated as already present.
                                node(1) = StringTable.GetString(1771173413)
                                node(2) = StringTable.GetString(1771173413)
                                node(3) = StringTable.GetString(1771173413)
                                node(4) = StringTable.GetString(1771173413)
                                node(5) = StringTable.GetString(1771173413)
                                node(6) = StringTable.GetString(1771173413)
                            End If
                        Case 1
                            If Not Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex) = node(1) Then
                                Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex), 0)
                                Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

                                node(1) = Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex)
                                ' A new level-1 text resets levels 2 to 6, so their next segments
                                ' are added even if equal to the old ones. Levels 7 to 11 are
                                ' never reset.
                                node(2) = StringTable.GetString(1771173413)
                                node(3) = StringTable.GetString(1771173413)
                                node(4) = StringTable.GetString(1771173413)
                                node(5) = StringTable.GetString(1771173413)
                                node(6) = StringTable.GetString(1771173413)
                            End If

                        Case 2
                            If Not Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex) = node(2) Then
                                Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex), 0)
                                Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

                                node(2) = Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex)
                                node(3) = StringTable.GetString(1771173413)
                                node(4) = StringTable.GetString(1771173413)
                                node(5) = StringTable.GetString(1771173413)
                                node(6) = StringTable.GetString(1771173413)
                            End If

                        Case 3
                            If Not Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex) = node(3) Then
                                Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex), 0)
                                Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

                                node(3) = Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex)
                                node(4) = StringTable.GetString(1771173413)
                                node(5) = StringTable.GetString(1771173413)
                                node(6) = StringTable.GetString(1771173413)
                            End If

                        Case 4
                            If Not Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex) = node(4) Then
                                Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex), 0)
                                Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

                                node(4) = Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex)
                                node(5) = StringTable.GetString(1771173413)
                                node(6) = StringTable.GetString(1771173413)

                            End If

                        Case 5
                            If Not Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex) = node(5) Then
                                Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex), 0)
                                Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

                                node(5) = Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex)
                                node(6) = StringTable.GetString(1771173413)
                            End If

                        Case 6
                            If Not Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex) = node(6) Then
                                Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex), 0)
                                Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

                                node(6) = Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex)
                            End If

                        ' Because levels 7 to 11 are not reset, a segment equal to the previous
                        ' entry's text at the same level is not added again, even under a new
                        ' parent.
                        Case 7
                            If Not Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex) = node(7) Then
                                Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex), 0)
                                Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

                                node(7) = Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex)
                            End If

                        Case 8
                            If Not Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex) = node(8) Then
                                Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex), 0)
                                Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

                                node(8) = Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex)
                            End If

                        Case 9
                            If Not Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex) = node(9) Then
                                Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex), 0)
                                Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

                                node(9) = Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex)
                            End If

                        Case 10
                            If Not Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex) = node(10) Then
                                Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex), 0)
                                Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

                                node(10) = Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex)
                            End If

                        Case 11
                            If Not Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex) = node(11) Then
                                Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex), 0)
                                Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

                                node(11) = Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex)
                            End If

                        ' Levels from 12 up are always added, with no duplicate check. node has
                        ' slots up to 20, so an entry with more than 21 separators raises here.
                        Case Else
                            Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex), 0)
                            Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

                            node(RowIndex) = Mid(AV_LOTPRF_TOKEN, StartIndex, ItemIndex - StartIndex)

                    End Select

                    ' The next segment starts just after this separator.
                    StartIndex = ItemIndex + 1
                    RowIndex += 1

                End If
                ItemIndex += 1
            End While

            Dim AV_NODE_NAME As String = UCase(ReportBuilder.Titles(LoopIndex))
            nodeIndex = String.Empty

            ' Captions is read one index ahead of Titles and Descriptions. A non-empty caption is
            ' wrapped in two table strings and appended to the leaf.
            If Len(ReportBuilder.Captions(LoopIndex + 1)) <> 0 Then
                nodeIndex = ReportBuilder.Captions(LoopIndex + 1)
                nodeIndex = StringTable.GetString(1771124890) & nodeIndex & StringTable.GetString(1771124973)
            End If

            ' The leaf text is the rest of the entry after its last separator, then a table string
            ' and the trimmed title, then the same string and the description, then the optional
            ' caption. Its level is the separator count, and an entry ending in a separator gives
            ' an empty first part.
            Me.PageTree.AddNode(Mid(AV_LOTPRF_TOKEN, StartIndex, Len(AV_LOTPRF_TOKEN) - StartIndex + 1) _
            & StringTable.GetString(1771124959) & Trim(ReportBuilder.Titles(LoopIndex)) _
            & StringTable.GetString(1771124959) & ReportBuilder.Descriptions(LoopIndex) & nodeIndex, 0)
            Me.PageTree.SetNodeOrder(Me.PageTree.GetNodeCount2() - 1, RowIndex)

            LoopIndex += 1

        End While

        ' Everything is expanded first, and FIFO_HANDLING then sets each parent node individually.
        Me.PageTree.ExpandAllNodes()

        ReportBuilder.CurrentIndex = 0
        ReportBuilder.ItemCount = 0

        Call FIFO_HANDLING()

    End Sub

    ''' <summary>
    ''' Goes over the node indexes that existed when it started. Nodes without children are skipped;
    ''' parents at index 5000 or below are expanded.
    ''' </summary>
    Private Sub FIFO_HANDLING()

        Dim I_LOOP_INDEX As Integer = 0
        ' The count is read once. Nodes added during the loop are not visited.
        Dim I_LAST_VALUE_INCREMENT As Integer = PageTree.GetNodeCount2() - 1

        For I_LOOP_INDEX = 0 To I_LAST_VALUE_INCREMENT

            If Not PageTree.HasChildNodes(I_LOOP_INDEX) Then Continue For

            ' Any index above 5000 means the tree has more than 5000 nodes, so the count test is
            ' then always above 5 and such parents are collapsed.
            If I_LOOP_INDEX > 5000 Then
                If PageTree.GetNodeCount2() > 5 Then

                    PageTree.SetNodeExpanded(I_LOOP_INDEX, False)
                Else
                    PageTree.SetNodeExpanded(I_LOOP_INDEX, True)

                End If

            Else

                PageTree.SetNodeExpanded(I_LOOP_INDEX, True)
            End If

        Next

    End Sub

    Private Sub LotProfileBrowser()
    End Sub

    Private Sub ResetLayout()
    End Sub

    ''' <summary>
    ''' Has no Handles clause; when called, it runs the same code as the start button.
    ''' </summary>
    Private Sub PageTree_NodeMouseDoubleClick(ByVal iIndex As Integer)

        SV_APPENDTS_Click(Nothing, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Switches mode off. It reads the settings file to update FetchSwitch, DisableUpdates and
    ''' ProxyHost, then writes a filtered copy and swaps that copy in for the original.
    ''' </summary>
    Private Sub DirectoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModeOffMenuItem.Click

        Const AV_USE_FIFO As Integer = 0

        Dim OpenFile1 As Integer = 0
        Dim OpenFile2 As Integer = 0
        Dim MStr As String = String.Empty

        On Error GoTo ErrorHandler

        ModeOnMenuItem.Checked = False
        ModeOffMenuItem.Checked = True

        ReportBuilder.DisableUpdates = AV_USE_FIFO

        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771112459))

        If ReportBuilder.FileOrDirectoryExists(Application.StartupPath & StringTable.GetString(1771172896)) Then

            ReportBuilder.FileHandle = FreeFile()

            FileOpen(ReportBuilder.FileHandle, Application.StartupPath & StringTable.GetString(1771172896),
            OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

            ' The body runs at least once. For an empty file MStr stays empty and nothing is set.
            ' Empty lines are skipped by the length test.
            Do
                If Not EOF(ReportBuilder.FileHandle) Then
                    MStr = LineInput(ReportBuilder.FileHandle)
                End If

                If Len(MStr) <> 0 Then

                    ' The tests run in order, so within one line a later match overrides an
                    ' earlier one, and later lines override earlier ones.
                    If InStr(1, UCase(MStr), StringTable.GetString(1771172917), CompareMethod.Binary) > 0 And
                        InStr(1, UCase(MStr), StringTable.GetString(1771172869), CompareMethod.Binary) > 0 Then
                        ReportBuilder.FetchSwitch = 1
                    End If

                    If InStr(1, UCase(MStr), StringTable.GetString(1771172917), CompareMethod.Binary) > 0 And
                        InStr(1, UCase(MStr), StringTable.GetString(1771170788), CompareMethod.Binary) > 0 Then
                        ReportBuilder.FetchSwitch = 0
                    End If

                    If InStr(1, UCase(MStr), StringTable.GetString(1771172886), CompareMethod.Binary) > 0 And
                        InStr(1, UCase(MStr), StringTable.GetString(1771172964), CompareMethod.Binary) > 0 And
                        InStr(1, UCase(MStr), StringTable.GetString(1771172869), CompareMethod.Binary) > 0 Then
                        ReportBuilder.DisableUpdates = 1
                    End If

                    If InStr(1, UCase(MStr), StringTable.GetString(1771172886), CompareMethod.Binary) > 0 And
                        InStr(1, UCase(MStr), StringTable.GetString(1771172964), CompareMethod.Binary) > 0 And
                        InStr(1, UCase(MStr), StringTable.GetString(1771172895), CompareMethod.Binary) > 0 Then
                        ReportBuilder.DisableUpdates = 0
                    End If

                    If InStr(1, UCase(MStr), StringTable.GetString(1771155405), CompareMethod.Binary) > 0 Then
                        ' The separator is searched for in the line as read, not the upper-cased
                        ' copy. For a 20-character line with it at 6, ProxyHost becomes characters
                        ' 7 to 20, trimmed. With no separator the position is 0 and the whole
                        ' trimmed line is used.
                        ReportBuilder.SeparatorPosition = InStr(1, MStr, StringTable.GetString(1771160615), CompareMethod.Binary)
                        If Len(MStr) > ReportBuilder.SeparatorPosition Then
                            ReportBuilder.ProxyHost = Trim(Mid(MStr, ReportBuilder.SeparatorPosition + 1, Len(MStr) - ReportBuilder.SeparatorPosition))
                        End If
                    End If

                End If

            Loop Until EOF(ReportBuilder.FileHandle)

            FileClose(ReportBuilder.FileHandle)

        Else

            ModeOnMenuItem.Checked = False
            ModeOffMenuItem.Checked = True
            ReportBuilder.DisableUpdates = 0
            ReportBuilder.FetchSwitch = 0
            ReportBuilder.CompactFlag = 0

        End If

        ' Any DisableUpdates value read from the file is overwritten here, while FetchSwitch and
        ' ProxyHost keep what was read.
        ReportBuilder.DisableUpdates = AV_USE_FIFO

        OpenFile1 = FreeFile()

        ' When the settings file is absent, this open raises and control goes to ErrorHandler.
        ' That handler sets ConfigFileLoader.ErrorFlag and closes the files, and the file is not
        ' created.
        FileOpen(OpenFile1, Application.StartupPath & StringTable.GetString(1771172896),
        OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

        OpenFile2 = FreeFile()

        FileOpen(OpenFile2, Application.StartupPath & StringTable.GetString(1771172980),
        OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

        Do
            ' Input reads one comma- or newline-delimited field and strips surrounding quotes, so
            ' a line containing commas is handled as several fields.
            Input(OpenFile1, MStr)

            ' Each field is tested against every marker, so a field holding several markers is
            ' written once for each. A field matching none of them is dropped. A mode field is
            ' replaced by one of two fixed table lines chosen by DisableUpdates.
            If InStr(1, UCase(MStr), StringTable.GetString(1771172917), CompareMethod.Binary) > 0 Then
                PrintLine(OpenFile2, MStr)
            End If

            If InStr(1, UCase(MStr), StringTable.GetString(1771172886), CompareMethod.Binary) > 0 Then

                If ReportBuilder.DisableUpdates = 1 Then
                    PrintLine(OpenFile2, StringTable.GetString(1771155008))

                Else
                    PrintLine(OpenFile2, StringTable.GetString(1771155342))
                End If

            End If

            If InStr(1, UCase(MStr), StringTable.GetString(1771173256), CompareMethod.Binary) > 0 Then
                PrintLine(OpenFile2, MStr)

            End If

            If InStr(1, UCase(MStr), StringTable.GetString(1771155405), CompareMethod.Binary) > 0 Then
                PrintLine(OpenFile2, MStr)

            End If

            ' This runs for every field read, so a non-empty ProfileSetting is written once per
            ' field, not once per file.
            If ReportBuilder.ProfileSetting <> String.Empty Then
                PrintLine(OpenFile2, StringTable.GetString(1771173276) & ReportBuilder.ProfileSetting)
            End If

        Loop Until EOF(OpenFile1)

        ' Both files are closed before Kill and Rename touch them. Kill runs first, so if Rename
        ' fails the handler runs with only the new file left on disk.
        FileClose(OpenFile1, OpenFile2)

        Kill(Application.StartupPath & StringTable.GetString(1771172896))

        Rename(Application.StartupPath & StringTable.GetString(1771172980), Application.StartupPath & StringTable.GetString(1771172896))
        Exit Sub

ErrorHandler:
        ' The failure is reported only through ErrorFlag; nothing is shown to the user here.
        ConfigFileLoader.ErrorFlag = 1
        ' A number is nonzero only once FreeFile gave it; closing file 0 would close every file.
        If OpenFile1 <> 0 Then FileClose(OpenFile1)
        If OpenFile2 <> 0 Then FileClose(OpenFile2)

    End Sub

    ''' <summary>
    ''' Switches mode on. It follows the same steps as the off handler but forces DisableUpdates to
    ''' 1. It clears FetchSwitch on a different marker and does not read ProxyHost.
    ''' </summary>
    Private Sub mnuFifoDirectory_Click(sender As Object, e As EventArgs) Handles ModeOnMenuItem.Click

        Const AV_USE_LIFO As Integer = 1

        Dim OpenFile1 As Integer = 0
        Dim OpenFile2 As Integer = 0
        Dim MStr As String = String.Empty

        On Error GoTo ErrorHandler

        ModeOnMenuItem.Checked = True
        ModeOffMenuItem.Checked = False

        ReportBuilder.DisableUpdates = AV_USE_LIFO

        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771112868))

        If ReportBuilder.FileOrDirectoryExists(Application.StartupPath & StringTable.GetString(1771172896)) Then

            ReportBuilder.FileHandle = FreeFile()

            FileOpen(ReportBuilder.FileHandle, Application.StartupPath & StringTable.GetString(1771172896),
            OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

            Do
                If Not EOF(ReportBuilder.FileHandle) Then
                    MStr = LineInput(ReportBuilder.FileHandle)
                End If

                If Len(MStr) <> 0 Then

                    If InStr(1, UCase(MStr), StringTable.GetString(1771172917), CompareMethod.Binary) > 0 And
                        InStr(1, UCase(MStr), StringTable.GetString(1771172869), CompareMethod.Binary) > 0 Then
                        ReportBuilder.FetchSwitch = 1
                    End If

                    If InStr(1, UCase(MStr), StringTable.GetString(1771172917), CompareMethod.Binary) > 0 And
                        InStr(1, UCase(MStr), StringTable.GetString(1771172895), CompareMethod.Binary) > 0 Then
                        ReportBuilder.FetchSwitch = 0
                    End If

                    If InStr(1, UCase(MStr), StringTable.GetString(1771172886), CompareMethod.Binary) > 0 And
                        InStr(1, UCase(MStr), StringTable.GetString(1771172964), CompareMethod.Binary) > 0 And
                        InStr(1, UCase(MStr), StringTable.GetString(1771172869), CompareMethod.Binary) > 0 Then
                        ReportBuilder.DisableUpdates = 1
                    End If

                    If InStr(1, UCase(MStr), StringTable.GetString(1771172886), CompareMethod.Binary) > 0 And
                        InStr(1, UCase(MStr), StringTable.GetString(1771172964), CompareMethod.Binary) > 0 And
                        InStr(1, UCase(MStr), StringTable.GetString(1771172895), CompareMethod.Binary) > 0 Then
                        ReportBuilder.DisableUpdates = 0
                    End If

                End If

            Loop Until EOF(ReportBuilder.FileHandle)

            FileClose(ReportBuilder.FileHandle)

        Else

            ModeOnMenuItem.Checked = False
            ModeOffMenuItem.Checked = True
            ReportBuilder.DisableUpdates = 0
            ReportBuilder.FetchSwitch = 0
            ReportBuilder.CompactFlag = 0

        End If

        ' Overwrites any DisableUpdates value read from the file, so the rewritten mode line is
        ' always the one for 1.
        ReportBuilder.DisableUpdates = AV_USE_LIFO

        OpenFile1 = FreeFile()

        FileOpen(OpenFile1, Application.StartupPath & StringTable.GetString(1771172896),
        OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

        OpenFile2 = FreeFile()

        FileOpen(OpenFile2, Application.StartupPath & StringTable.GetString(1771172980),
        OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

        Do
            ' As in the off handler, each Input call reads a single comma-delimited field.
            Input(OpenFile1, MStr)

            If InStr(1, UCase(MStr), StringTable.GetString(1771172917), CompareMethod.Binary) > 0 Then
                PrintLine(OpenFile2, MStr)
            End If

            If InStr(1, UCase(MStr), StringTable.GetString(1771172886), CompareMethod.Binary) > 0 Then

                If ReportBuilder.DisableUpdates = 1 Then
                    PrintLine(OpenFile2, StringTable.GetString(1771155008))

                Else
                    PrintLine(OpenFile2, StringTable.GetString(1771155342))
                End If

            End If

            If InStr(1, UCase(MStr), StringTable.GetString(1771173256), CompareMethod.Binary) > 0 Then
                PrintLine(OpenFile2, MStr)
            End If

            If InStr(1, UCase(MStr), StringTable.GetString(1771155405), CompareMethod.Binary) > 0 Then
                PrintLine(OpenFile2, MStr)
            End If

            If ReportBuilder.ProfileSetting <> String.Empty Then
                PrintLine(OpenFile2, StringTable.GetString(1771173276) & ReportBuilder.ProfileSetting)
            End If
        Loop Until EOF(OpenFile1)

        ' Both files are closed before the original is deleted and the new file is renamed over
        ' it.
        FileClose(OpenFile1, OpenFile2)

        Kill(Application.StartupPath & StringTable.GetString(1771172896))

        Rename(Application.StartupPath & StringTable.GetString(1771172980), Application.StartupPath & StringTable.GetString(1771172896))
        Exit Sub

ErrorHandler:
        ConfigFileLoader.ErrorFlag = 1
        ' A number is nonzero only once FreeFile gave it; closing file 0 would close every file.
        If OpenFile1 <> 0 Then FileClose(OpenFile1)
        If OpenFile2 <> 0 Then FileClose(OpenFile2)

    End Sub

    ''' <summary>
    ''' Shell is called with Wait False, so it returns as soon as the program starts. There is no
    ''' error handler here, so a missing program raises to the caller.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpMenuItem.Click
        ConfigFileLoader.HelpHandle = CType(784, IntPtr)
        Shell(StringTable.GetString(1771171977), AppWinStyle.NormalFocus, False, -1)
    End Sub

    ''' <summary>
    ''' Shows whatever ConfigFileLoader.ErrorMessage currently holds, with a title from the table.
    ''' OK runs the resume handler; Cancel does nothing.
    ''' </summary>
    Private Sub ProductCodeDelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetMenuItem.Click

        If MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771112926), MessageBoxButtons.OKCancel,
        MessageBoxIcon.None, MessageBoxDefaultButton.Button1) = vbOK Then

            SV_DELETE_TS_Click(Nothing, New System.EventArgs())

        End If

    End Sub

    ''' <summary>
    ''' A click on the tree runs the full start routine straight away, including its prompt or data
    ''' load.
    ''' </summary>
    Private Sub PageTree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageTree.Click
        SV_APPENDTS_Click(Nothing, New System.EventArgs())
    End Sub

    Private Sub PageTree_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageTree.DoubleClick
        SV_APPENDTS_Click(Nothing, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Opens the settings form without closing or hiding this one.
    ''' </summary>
    Private Sub BtnLIFOReeportLocation_Click(sender As Object, e As EventArgs) Handles SettingsMenuItem.Click
        FormType13.GetInstance().Show()
    End Sub

    ''' <summary>
    ''' Clears FileNames and the buffer from index 1, as the home item does, then closes the form.
    ''' GlobalExit is set before ReturnToMenu runs.
    ''' </summary>
    Public Sub CloseToMenu(sender As Object, e As EventArgs) Handles CloseMenuItem.Click

        Dim LoopIndex As Integer = 0

        For LoopIndex = 1 To UBound(ReportBuilder.FileNames)

            ReportBuilder.FileNames(LoopIndex) = String.Empty
            ReportBuilder.GetBuffer()(LoopIndex) = String.Empty

        Next LoopIndex

        Me.Close()

        ReportBuilder.GlobalExit = 1

        ConfigFileLoader.ReturnToMenu()

    End Sub

    Private Sub Form_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' The only action for an empty tree is a call to LoadToolStripMenuItem_Click, whose body is
    ''' empty.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If PageTree.GetNodeCount2() = 0 Then
            LoadToolStripMenuItem_Click(sender, e)
        End If
    End Sub

    Private Sub AboutButton_Click(sender As Object, e As EventArgs) Handles AboutButton.Click
        MessageBox.Show(Me.ParentForm.Name)
    End Sub

    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub LoadToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub MenuExit_Click(sender As Object, e As EventArgs)

    End Sub

#End Region

End Class
