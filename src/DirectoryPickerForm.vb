' Lets the user pick a folder and apply it as ConfigFileLoader.ReferenceFile. The user can type
' the folder into a combo box or browse to it with drive and directory lists, and the form is
' shown as an MDI child of the AppHost instance. Applying a folder trims it, adjusts its trailing
' separator and checks that it exists. It then puts the folder at the front of
' ReportBuilder.SourceLines, writes the list file, clears the file names and buffer, rescans the
' folder and refreshes AppHost. Pressing Enter in the text boxes or clicking Save both lead into
' the same apply routine. The handlers reach controls through GetInstance, so they act on the
' shared default instance.
Imports System.IO

Public NotInheritable Class DirectoryPickerForm
    ''' <summary>
    ''' Shared default instance returned by GetInstance. It is rebuilt when it is Nothing or
    ''' disposed.
    ''' </summary>
    Private Shared vbPobInst As DirectoryPickerForm                         ' Default instance of Form.
    ''' <summary>
    ''' True only while GetInstance is running the constructor, so that the new form registers
    ''' itself before Form_Load calls GetInstance.
    ''' </summary>
    Private Shared vbPobCreatingDefInst As Boolean                          ' Prevents recursion when the default instance is created. 

    ''' <summary>
    ''' Captures the control layout once at load. Form_Resize reports to it later.
    ''' </summary>
    Private layoutRecorder As New ControlLayoutRecorder()

    Private vbPgbDisposed As Boolean = False

    ''' <summary>
    ''' Creates the instance lazily. The flag makes the constructor store Me at once, so the
    ''' GetInstance calls inside Form_Load return this form instead of building another one.
    ''' </summary>
    Public Shared Function GetInstance() As DirectoryPickerForm
        ' Create a new instance of the form if no instance exists or if the existing instance was disposed.
        If vbPobInst Is Nothing OrElse vbPobInst.IsDisposed Then
            vbPobCreatingDefInst = True
            vbPobInst = New DirectoryPickerForm()
            vbPobCreatingDefInst = False
        End If
        Return vbPobInst
    End Function
    ''' <summary>
    ''' Replaces the default instance with no check. A later GetInstance rebuilds it only if the new
    ''' value is Nothing or disposed.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal inst As DirectoryPickerForm)
        vbPobInst = inst
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.MdiParent = AppHost.GetInstance()

        ' Or evaluates both sides. A form registers itself when no default exists or when
        ' GetInstance is creating it.
        If vbPobInst Is Nothing Or vbPobCreatingDefInst Then
            If vbPobCreatingDefInst Then
                vbPobInst = Me
            Else
                ' This code is used for visual inheritance when the base default instance is created before the derived class
                ' instance. The console application should call SetDefInstance for the startup form.
                Try
                    ' Outside GetInstance, a form becomes the default only if its type declares
                    ' the entry point. An exception here is swallowed and leaves the default
                    ' unset.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        vbPobInst = Me
                    End If
                Catch
                    ' An exception indicates there is no entry point.
                End Try
            End If
        End If

        ' Form_Load has no Handles clause, so loading runs here, during construction.
        If Not Me.DesignMode Then
            Form_Load(Nothing, Nothing)
        End If

    End Sub

    Private Sub ApplyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        Dim x, i As Integer
        Dim TEMP_PATH_NAME() As String = Nothing
        Dim keepTrailingSeparator As Integer
        Try

            ' Reads the text from the default instance, not from Me. ReferenceFile is changed
            ' before validation, so a rejected path stays stored.
            ConfigFileLoader.ReferenceFile = DirectoryPickerForm.GetInstance().PathComboBox.Text

            ConfigFileLoader.ReferenceFile = Trim(ConfigFileLoader.ReferenceFile)

            ' A path ending in this marker gets a separator appended, so the check below then
            ' decides whether that separator stays.
            If ConfigFileLoader.ReferenceFile.EndsWith(StringTable.drh(1771160615)) Then
                ConfigFileLoader.ReferenceFile += StringTable.drh(1771165662)
            End If

            ' keepTrailingSeparator = 1 when the last two characters equal drh(1771274347). That form keeps its
            ' final drh(1771165662); any other path loses one trailing drh(1771165662).
            keepTrailingSeparator = 0
            ' The length guard stops Right from comparing paths shorter than two characters. Those
            ' keep the flag at 0.
            If Len(ConfigFileLoader.ReferenceFile) >= 2 Then
                If Strings.Right(ConfigFileLoader.ReferenceFile, 2) = StringTable.drh(1771274347) Then
                    keepTrailingSeparator = 1
                End If
            End If
            If ConfigFileLoader.ReferenceFile.EndsWith(StringTable.drh(1771165662)) And keepTrailingSeparator = 0 Then
                ' Only one character is removed. For example, a 10-character path ending in a
                ' separator and not in the kept form becomes 9 characters long.
                ConfigFileLoader.ReferenceFile = Strings.Left(ConfigFileLoader.ReferenceFile, Len(ConfigFileLoader.ReferenceFile) - 1)
            End If

            ' For a missing folder, only the message is shown. The source list, the list file and
            ' the scan are left untouched.
            If Not Directory.Exists(ConfigFileLoader.ReferenceFile) Then
                ConfigFileLoader.ErrorMessage = StringTable.drh(1771274338) & ConfigFileLoader.ReferenceFile & StringTable.drh(1771274352)
                MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.drh(1771274663), MessageBoxButtons.OK, MessageBoxIcon.None)
                Exit Sub
            End If

            ' The arrays are used from index 1. The copy keeps the old order so the shift below
            ' can read it.
            ReDim TEMP_PATH_NAME(UBound(ReportBuilder.SourceLines))
            For x = 1 To UBound(ReportBuilder.SourceLines)
                TEMP_PATH_NAME(x) = ReportBuilder.SourceLines(x)
            Next x
            ' Inserts the new path at slot 1 and moves the older entries down one slot, dropping
            ' the last. With A, B, C in slots 1 to 3 the result is new, A, B. A path already in
            ' the list is not removed, so it can appear twice.
            ReportBuilder.SourceLines(1) = Trim(ConfigFileLoader.ReferenceFile)

            For x = 2 To UBound(ReportBuilder.SourceLines)
                ReportBuilder.SourceLines(x) = TEMP_PATH_NAME(x - 1)
            Next x

            ' Runs after the shift, so it sees the reordered SourceLines.
            ConfigFileLoader.WriteListFile()

            i = 0
            ' Clears slots 1 to UBound(FileNames) in both FileNames and the buffer, so the buffer
            ' must be at least as long. Slot 0 is untouched.
            For i = 1 To UBound(ReportBuilder.FileNames)
                ReportBuilder.FileNames(i) = String.Empty
                ReportBuilder.GetBuffer()(i) = String.Empty
            Next i

            ' The rescan happens before AppHost refreshes, so the refresh sees the new scan.
            ConfigFileLoader.ScanFolder(ConfigFileLoader.ReferenceFile)
            Call AppHost.GetInstance().ajg()
        Catch ex As Exception
            PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771274636) & ex.Message)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub PathComboBox_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles PathComboBox.KeyPress
        ' Character 13 is Enter. Pressing it applies the path the same way as the Apply button.
        If Asc(eventArgs.KeyChar) = 13 Then
            ApplyButton_Click(Nothing, New System.EventArgs())
        End If
    End Sub

    Private Sub ChooseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChooseButton.Click
        Dim temp_file_name As String = String.Empty
        Dim temp_path_name As String = String.Empty
        On Error GoTo ErrHandler

        ' A blank box is seeded from ReferenceFile. Text equal to the string below is cleared
        ' instead, which makes browsing start from CurDir.
        If Len(Trim(PathComboBox.Text)) = 0 Then
            PathComboBox.Text = ConfigFileLoader.ReferenceFile
        End If

        If Trim(PathComboBox.Text) = StringTable.drh(1771274556) Then
            PathComboBox.Text = String.Empty
        End If

        temp_path_name = DirectoryPickerForm.GetInstance().PathComboBox.Text

        If Len(temp_path_name) = 0 Then
            DirectoryPickerForm.GetInstance().DirectoryList.Path = CurDir()
        Else
            ' A separator is added only for the Dir probe. The directory list still gets the text
            ' without it.
            If Not Strings.Right(temp_path_name, 1) = StringTable.drh(1771165662) Then
                temp_file_name = temp_path_name & StringTable.drh(1771165662)
            Else
                temp_file_name = temp_path_name
            End If

            ' Dir returns an empty string when nothing matches, so a path that cannot be probed
            ' falls back to CurDir.
            If Not Dir(temp_file_name & StringTable.drh(1771274510)) = String.Empty Then
                DirectoryPickerForm.GetInstance().DirectoryList.Path = temp_path_name
            Else
                DirectoryPickerForm.GetInstance().DirectoryList.Path = CurDir()
            End If

        End If

        ' Keeps the drive list in step with whichever directory was chosen above.
        DriveList.Drive = DirectoryList.Path

        If Trim(PathComboBox.Text) = String.Empty Then
            PathComboBox.Text = DirectoryList.Path
        End If

        ' Shows the browsing controls. Save and Open hide them again.
        DirectoryPickerForm.GetInstance().PathComboBox.Visible = True
        DirectoryPickerForm.GetInstance().DirectoryList.Visible = True
        DirectoryPickerForm.GetInstance().DirectoryList.Enabled = True
        DirectoryPickerForm.GetInstance().DriveList.Visible = True
        DirectoryPickerForm.GetInstance().DriveList.Enabled = True

        ' Logs the previous ReferenceFile next to the browse start path.
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771274520) & ConfigFileLoader.ReferenceFile & StringTable.drh(1771166221) & DirectoryPickerForm.GetInstance().DirectoryList.Path)
        Exit Sub

' Any error in the routine ends here with a fixed message. Controls stay as they were when the
' error happened.
ErrHandler:
        MessageBox.Show(StringTable.drh(1771274598), String.Empty, MessageBoxButtons.OK)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Copies the browsed path into both text controls before applying, because ApplyButton_Click
    ''' reads the combo box text.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        DirectoryPickerForm.GetInstance().PathInput.Text = DirectoryPickerForm.GetInstance().DirectoryList.Path
        DirectoryPickerForm.GetInstance().PathComboBox.Text = DirectoryPickerForm.GetInstance().DirectoryList.Path
        DirectoryPickerForm.GetInstance().DirectoryList.Visible = False
        DirectoryPickerForm.GetInstance().DirectoryList.Enabled = False
        DirectoryPickerForm.GetInstance().PathComboBox.Visible = False
        DirectoryPickerForm.GetInstance().DriveList.Visible = False
        DirectoryPickerForm.GetInstance().DriveList.Enabled = False
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771166221))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771274583))
        PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771166221))
        ApplyButton_Click(Nothing, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Hides the browsing controls without applying anything.
    ''' </summary>
    Private Sub OpenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        DirectoryPickerForm.GetInstance().DirectoryList.Visible = False
        DirectoryPickerForm.GetInstance().DirectoryList.Enabled = False
        DirectoryPickerForm.GetInstance().PathComboBox.Visible = False
        DirectoryPickerForm.GetInstance().DriveList.Visible = False
        DirectoryPickerForm.GetInstance().DriveList.Enabled = False
    End Sub

    ''' <summary>
    ''' Keeps the combo box text in step with the directory list while the user browses.
    ''' </summary>
    Private Sub DirectoryList_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DirectoryList.Change
        DirectoryPickerForm.GetInstance().PathComboBox.Text = DirectoryPickerForm.GetInstance().DirectoryList.Path
    End Sub

    Private Sub DirectoryList_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles DirectoryList.KeyPress
        ' Enter copies the browsed path into the text controls but does not apply it.
        If Asc(eventArgs.KeyChar) = 13 Then
            DirectoryPickerForm.GetInstance().PathInput.Text = DirectoryPickerForm.GetInstance().DirectoryList.Path
            DirectoryPickerForm.GetInstance().PathComboBox.Text = DirectoryPickerForm.GetInstance().DirectoryList.Path
        End If
    End Sub

    ''' <summary>
    ''' An error from a drive that cannot be read skips the assignment and leaves the directory list
    ''' unchanged, with no message.
    ''' </summary>
    Private Sub DriveList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DriveList.SelectedIndexChanged
        On Error GoTo ErrHandler

        DirectoryList.Path = DriveList.Drive

ErrHandler:

    End Sub

    ''' <summary>
    ''' Runs on every activation, resetting the parent title and refreshing the entry list.
    ''' </summary>
    Private Sub Form_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        MdiParent.Text = StringTable.drh(1771274997)
        ReportBuilder.RefreshEntryList()
    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.MdiParent = AppHost.GetInstance()

        ' Records the layout after InitializeComponent has created the controls.
        layoutRecorder.RecordControlLayout(Me)

        MdiParent.Text = StringTable.drh(1771274997)
        DirectoryPickerForm.GetInstance().Text = String.Empty

        ReportBuilder.RefreshEntryList()

        If Not Len(ConfigFileLoader.ReferenceFile) = 0 Then
            ' When the second character matches this marker, the first character is treated as a
            ' drive letter. The directory path is then set even if ReferenceFile is empty.
            If Mid(ConfigFileLoader.ReferenceFile, 2, 1) = StringTable.drh(1771160615) Then
                DriveList.Drive = Strings.Left(ConfigFileLoader.ReferenceFile, 1)
            End If
        End If
        DirectoryList.Path = ConfigFileLoader.ReferenceFile
    End Sub

    Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        layoutRecorder.ReportFormName(Me)

    End Sub

    Private Sub ShellMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShellMenuItem.Click

        ' Wait is False, so the handler returns without waiting for the started process.
        Shell(StringTable.drh(1771171977), AppWinStyle.NormalFocus, False)

    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click

        Dim temp_path_name As String
        Dim i As Integer
        Dim TEST_NEW_DRIVE As Integer

        ' The confirmation text is whatever ErrorMessage currently holds. Nothing happens on
        ' Cancel.
        If MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.drh(1771112926), MessageBoxButtons.OKCancel, MessageBoxIcon.None) = DialogResult.OK Then

            TEST_NEW_DRIVE = 0
            ' From here on, any error jumps to ERROR_ROUTINE.
            On Error GoTo ERROR_ROUTINE
            ChDrive(ConfigFileLoader.DefaultFolder)
            ChDir(ConfigFileLoader.DefaultFolder)

            temp_path_name = PathComboBox.Text
            ' Scans from the right for the last separator. brf and BasePath get the text up to and
            ' including it, so a 6-character path with a separator at position 3 gives its first 3
            ' characters. Without a separator, both keep their old values.
            For i = Len(temp_path_name) To 1 Step -1 ' loop from end of var.
                If Mid(temp_path_name, i, 1) = StringTable.drh(1771165662) Then ' find first char from right
                    ReportBuilder.brf = Strings.Left(temp_path_name, i) ' derive substring of var
                    ReportBuilder.BasePath = Strings.Left(temp_path_name, i)
                    Exit For
                End If
            Next i 'end of for i statement for strings
            ReportBuilder.CurrentFileName = temp_path_name ' reset check sumstring for next loop

            ' And evaluates both sides. The branch runs only for an existing path whose upper-case
            ' form contains this string.
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.CurrentFileName) And InStr(1, UCase(ReportBuilder.CurrentFileName), StringTable.drh(1771114299)) > 0 Then

                ReportBuilder.cdm = 1 'need to refresh top half
                ' Any answer except No closes the form, loads the data file and shows MainForm4
                ' maximized, then returns.
                If MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.drh(1771274794), MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1) <> DialogResult.No Then

                    Me.Close()

                    ReportBuilder.CurrentStatus = StringTable.drh(1771274858)
                    ConfigFileLoader.LoadDataFile()

                    Call MainForm4.GetInstance().Show()
                    MainForm4.GetInstance().WindowState = FormWindowState.Maximized

                    Exit Sub
                End If

' Reached both by trapped errors and by answering No. TEST_NEW_DRIVE stays 0 in this method, so
' the early return happens only when CInt(zk) is 0. Otherwise the code falls through to the reset
' below.
ERROR_ROUTINE: '************************ ERROR TRAPPED IN THIS ROUTINE ***************************
                If TEST_NEW_DRIVE = CInt(ConfigFileLoader.zk) Then
                    ChDrive(ConfigFileLoader.DefaultFolder)
                    ChDir(ConfigFileLoader.DefaultFolder)
                    Exit Sub
                End If
            End If ' end of if necessary to refresh part of screen

            ' Clears the current report state before closing and switching to MainForm16. cdm is
            ' set after the new form is shown.
            ReportBuilder.CurrentIndex = 0
            ReportBuilder.GroupCounter = 0
            ReportBuilder.ReportName = String.Empty
            ReportBuilder.FileName = String.Empty
            Me.Close()
            MainForm16.ho().Show()
            ReportBuilder.cdm = 1

        End If

    End Sub

    Private Sub PathInput_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles PathInput.KeyPress
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Apply reads the combo box, not PathInput, so text typed here takes effect only once
            ' it is also in the combo box.
            ApplyButton_Click(Nothing, New System.EventArgs())
        End If
    End Sub

End Class
