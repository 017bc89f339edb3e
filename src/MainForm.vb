''' <summary>
''' Shows the entries of ReportBuilder's buffer as an indented tree and lets the user pick a branch
''' before moving on to MainForm17. The form keeps one shared default instance: GetInstance creates
''' it on demand, and the constructor registers it and then builds the tree with LoadReportTree. The
''' navigation handlers close the form and call SetInstance(Nothing), so the next GetInstance builds
''' the tree again from current data. Choosing a branch, by button or by clicking the tree, runs
''' SelectMatchingPrefixes, which copies matching buffer entries into ReportBuilder.EntryNames and
''' can set ConfigFileLoader.SelectionFlag to make NextButton_Click reject the choice.
''' </summary>
Public NotInheritable Class MainForm
    Private Shared ModInstance As MainForm

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Used to decide if the form is an instance or not
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Shared by LoadReportTree, which passes this form to it once while building the tree, and the
    ''' Resize handler, which passes the form on every resize.
    ''' </summary>
    Dim Cm As ControlLayoutRecorder = New ControlLayoutRecorder
    Private m_Disposed As Boolean = False
    '************************************************************************************************************************

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MdiParent = AppHost.GetInstance()
        ' The instance is registered before LoadReportTree runs, because LoadReportTree calls
        ' GetInstance().Text; without it, that call would find no live instance.
        If ModInstance Is Nothing OrElse ModInstance.IsDisposed Then
            ' The flag is True only while GetInstance is constructing, so a form created there
            ' always becomes the shared instance.
            If m_InitializingDefInstance Then
                ModInstance = Me
            Else
                Try
                    ' EntryPoint can be Nothing, and the resulting exception is swallowed by the
                    ' empty Catch, so the form then stays unregistered.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        ModInstance = Me
                    End If

                Catch ex As Exception
                End Try
            End If
        End If

        ' The tree is only built at run time, not when the designer constructs the form.
        If Me.DesignMode = False Then
            LoadReportTree(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' A closed form is disposed, so after Close this creates and loads a new form instead of
    ''' returning the old one.
    ''' </summary>
    Public Shared Function GetInstance() As MainForm
        'Create a new instance if the form has been disposed or ModInstance is nothing
        If ModInstance Is Nothing OrElse ModInstance.IsDisposed Then
            'Used to decide if the form is an instance or not
            m_InitializingDefInstance = True
            ' The flag brackets the constructor call so that the constructor assigns ModInstance
            ' itself, before it loads the tree.
            ModInstance = New MainForm()
            m_InitializingDefInstance = False
        End If
        Return ModInstance
    End Function

    ''' <summary>
    ''' Passing Nothing makes the next GetInstance build a new form with a reloaded tree.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal Value As MainForm)
        ModInstance = Value
    End Sub

    Private Sub NextButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NextButton.Click
        ' Reallocates 201 empty slots on every attempt, so names from an earlier selection never
        ' carry over.
        ReDim ReportBuilder.EntryNames(200)
        ' Only a node after the first one that has children counts as a branch; anything else gets
        ' the error message.
        If ReportTree.GetSelectedIndex() >= 1 AndAlso ReportTree.HasChildNodes(ReportTree.GetSelectedIndex()) Then
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771126370) & ReportTree.GetSelectedIndex())
            SelectMatchingPrefixes()
            ' The flag means the first node at the child depth itself has children before any name
            ' was collected.
            If ConfigFileLoader.SelectionFlag = 1 Then
                ' SelectMatchingPrefixes advanced the selection while walking, so this steps it
                ' back by one node.
                ReportTree.SetSelectedIndex(ReportTree.GetSelectedIndex() - 1)
                ConfigFileLoader.SelectionFlag = 0
                ConfigFileLoader.ErrorMessage = StringTable.GetString(1771126659)
                MessageBox.Show(ConfigFileLoader.ErrorMessage, "", MessageBoxButtons.OK)
                Exit Sub
            End If
        Else
            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771126560)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, "", MessageBoxButtons.OK)
            Exit Sub
        End If
        ' The instance is cleared after closing so that returning here reloads the tree.
        GetInstance().Close()
        SetInstance(Nothing)
        MainForm17.GetInstance().Show()
        MainForm17.GetInstance().SheetView.Focus()
    End Sub

    Private Sub DetailsButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DetailsButton.Click
        ' Clearing first makes each click open a new DetailWindow.
        DetailWindow.SetInstance(Nothing)
        DetailWindow.GetInstance().Show()
        If ReportBuilder.ReopenSheet <> 0 Then
            MainForm17.GetInstance().Show()
            ReportBuilder.ReopenSheet = 0
        End If
    End Sub

    ''' <summary>
    ''' Walks forward from the selected branch node and, for each following leaf at the depth of its
    ''' first child, stores in EntryNames the buffer entry that prefixes the leaf's full path, plus
    ''' the separator.
    ''' </summary>
    Private Sub SelectMatchingPrefixes()
        Dim A1, C As Integer
        Dim a3 As String
        Dim d, e As Integer
        C = 0
        A1 = 0
        a3 = String.Empty
        d = 0 : e = 0

        ' Any run-time error, such as a 202nd match overflowing EntryNames, ends the walk silently
        ' with the names collected so far.
        On Error GoTo LAT01

        ' The depth of the node right after the selection is the depth every collected leaf must
        ' have.
        e = ReportTree.GetNodeOrder(ReportTree.GetSelectedIndex() + 1)
        d = 0

LAT02:
        ' The walk stops at the last node of the tree.
        If ReportTree.GetSelectedIndex() = ReportTree.GetNodeCount2() - 1 Then GoTo LAT01
        ReportTree.SetSelectedIndex(ReportTree.GetSelectedIndex() + 1)

        If ReportTree.GetSelectedIndex() = 7 Then
            ReportTree.ForeColor = Color.Thistle
        Else
            ReportTree.ForeColor = Color.Turquoise
        End If

        ' A node at any other depth, shallower or deeper, ends the walk because control falls
        ' through to the end.
        If ReportTree.GetNodeOrder(ReportTree.GetSelectedIndex()) = e Then
            ' A node with children found after at least one match also ends the walk, since this
            ' branch is empty.
            If ReportTree.HasChildNodes(ReportTree.GetSelectedIndex()) And d > 0 Then
            ElseIf ReportTree.HasChildNodes(ReportTree.GetSelectedIndex()) Then
                ConfigFileLoader.SelectionFlag = 1
            Else
                a3 = ReportTree.GetNodeFullPath(ReportTree.GetSelectedIndex())
                ' Scanning from the upper bound down means the highest-index matching entry is the
                ' one stored.
                A1 = UBound(ReportBuilder.GetBuffer())

                While A1 >= 0

                    ' A nonzero length converts to True, so empty buffer slots are skipped.
                    If Len(ReportBuilder.GetBuffer()(A1)) Then
                        C = Len(ReportBuilder.GetBuffer()(A1))

                        ' Example: for a path "ABC-1" and an entry "ABC", Left(a3, 3) equals
                        ' "ABC", so the entry is stored.
                        If Strings.Left(a3, C) = ReportBuilder.GetBuffer()(A1) Then
                            ReportBuilder.EntryNames(d) = ReportBuilder.GetBuffer()(A1) & StringTable.GetString(1771165662)
                            d = d + 1
                            ' After a match the walk continues with the next node.
                            GoTo LAT02
                        End If
                    End If
                    ' If no entry prefixes the leaf, the loop ends and the walk stops at that
                    ' leaf.
                    A1 = A1 - 1
                End While
            End If
        End If

LAT01:
    End Sub

    Private Sub ExitButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitButton.Click
        GetInstance().Close()
        AppHost.GetInstance().ShowMainWindow()
    End Sub

    Private Sub ReturnButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ReturnButton.Click
        ' Clearing CompareMode selects the other MdiParent caption the next time the tree is
        ' loaded.
        ReportBuilder.CompareMode = 0
        GetInstance().Close()
        SetInstance(Nothing)
        MainForm12.GetInstance().Visible = True
    End Sub

    ''' <summary>
    ''' Splits each buffer entry on the separator character into path segments and adds one node per
    ''' segment at depth B. A segment is skipped when it equals the last segment seen at that depth,
    ''' so consecutive entries share their common prefix. Example with "/" standing for the
    ''' separator: "P/Q/R" adds P, Q and leaf R; then "P/S/T" skips P and adds S and T.
    ''' </summary>
    Private Sub LoadReportTree(ByVal sender As Object, ByVal e As EventArgs)
        Dim H, Extra As String
        Dim A1, B, C As Integer
        Dim F() As String
        C = 0
        B = 0
        A1 = 0
        Dim d As Integer = 0
        MdiParent = AppHost.GetInstance()
        H = String.Empty
        ' F(B) holds the last segment added at depth B, for depths 0 to 11.
        ReDim F(11)
        ' An error, such as reading past the buffer's upper bound when it has no empty entry,
        ' jumps to the end, where nodes are still expanded.
        On Error GoTo LAT01
        Cm.RecordControlLayout(Me)

        If ReportBuilder.CompareMode Then
            MdiParent.Text = StringTable.GetString(1771126602)
            GetInstance().Text = String.Empty
        Else
            MdiParent.Text = StringTable.GetString(1771124898)
            GetInstance().Text = String.Empty
        End If

        d = 0
        ' Loading stops at the first empty buffer entry.
        While Len(ReportBuilder.GetBuffer()(d)) > 0
            H = ReportBuilder.GetBuffer()(d)
            A1 = 1
            B = 0

LAT02:
            For C = A1 To Len(H)
                ' Mid returns one character, so the separator matches only as a single character.
                If Mid(H, C, 1) = StringTable.GetString(1771165662) Then
                    Select Case B

                        Case 0
                            ' A new segment at depth 0 starts a new branch.
                            If Mid(H, A1, C - A1) <> F(0) Then
                                ReportTree.AddNode(Mid(H, A1, C - A1), 0)
                                ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)
                                F(0) = Mid(H, A1, C - A1)
                                ' Deeper slots are reset to a fixed table value, so a child with
                                ' the same name under a new parent is still added.
                                F(1) = StringTable.GetString(1771173413)
                                F(2) = StringTable.GetString(1771173413)
                                F(3) = StringTable.GetString(1771173413)
                                F(4) = StringTable.GetString(1771173413)
                                F(5) = StringTable.GetString(1771173413)
                                F(6) = StringTable.GetString(1771173413)
                            End If

                        Case 1

                            If Mid(H, A1, C - A1) <> F(1) Then
                                ReportTree.AddNode(Mid(H, A1, C - A1), 0)
                                ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)
                                F(1) = Mid(H, A1, C - A1)
                                F(2) = StringTable.GetString(1771173413)
                                F(3) = StringTable.GetString(1771173413)
                                F(4) = StringTable.GetString(1771173413)
                                F(5) = StringTable.GetString(1771173413)
                                F(6) = StringTable.GetString(1771173413)
                            End If

                        Case 2

                            If Mid(H, A1, C - A1) <> F(2) Then
                                ReportTree.AddNode(Mid(H, A1, C - A1), 0)
                                ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)
                                F(2) = Mid(H, A1, C - A1)

                                F(3) = StringTable.GetString(1771173413)
                                F(4) = StringTable.GetString(1771173413)
                                F(5) = StringTable.GetString(1771173413)
                                F(6) = StringTable.GetString(1771173413)
                            End If

                        Case 3

                            If Mid(H, A1, C - A1) <> F(3) Then
                                ReportTree.AddNode(Mid(H, A1, C - A1), 0)
                                ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)
                                F(3) = Mid(H, A1, C - A1)

                                F(4) = StringTable.GetString(1771173413)
                                F(5) = StringTable.GetString(1771173413)
                                F(6) = StringTable.GetString(1771173413)
                            End If

                        Case 4

                            If Mid(H, A1, C - A1) <> F(4) Then
                                ReportTree.AddNode(Mid(H, A1, C - A1), 0)
                                ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)
                                F(4) = Mid(H, A1, C - A1)

                                F(5) = StringTable.GetString(1771173413)
                                F(6) = StringTable.GetString(1771173413)
                            End If

                        Case 5

                            If Mid(H, A1, C - A1) <> F(5) Then
                                ReportTree.AddNode(Mid(H, A1, C - A1), 0)
                                ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)
                                F(5) = Mid(H, A1, C - A1)

                                F(6) = StringTable.GetString(1771173413)
                            End If

                        Case 6

                            If Mid(H, A1, C - A1) <> F(6) Then
                                ReportTree.AddNode(Mid(H, A1, C - A1), 0)
                                ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)
                                F(6) = Mid(H, A1, C - A1)

                            End If

                        Case 7

                            If Mid(H, A1, C - A1) <> F(7) Then
                                ReportTree.AddNode(Mid(H, A1, C - A1), 0)
                                ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)
                                F(7) = Mid(H, A1, C - A1)
                            End If

                        Case 8

                            If Mid(H, A1, C - A1) <> F(8) Then
                                ReportTree.AddNode(Mid(H, A1, C - A1), 0)
                                ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)
                                F(8) = Mid(H, A1, C - A1)
                            End If

                        Case 9

                            If Mid(H, A1, C - A1) <> F(9) Then
                                ReportTree.AddNode(Mid(H, A1, C - A1), 0)
                                ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)
                                F(9) = Mid(H, A1, C - A1)
                            End If

                        Case 10

                            If Mid(H, A1, C - A1) <> F(10) Then
                                ReportTree.AddNode(Mid(H, A1, C - A1), 0)
                                ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)
                                F(10) = Mid(H, A1, C - A1)

                            End If

                        Case 11

                            If Mid(H, A1, C - A1) <> F(11) Then
                                ReportTree.AddNode(Mid(H, A1, C - A1), 0)
                                ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)
                                F(11) = Mid(H, A1, C - A1)
                            End If

                        ' Segments deeper than 11 are always added, with no duplicate check.
                        Case Else
                            ReportTree.AddNode(Mid(H, A1, C - A1), 0)
                            ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)
                            F(6) = Mid(H, A1, C - A1)

                    End Select
                    ' Scanning resumes just after the separator, one level deeper; the GoTo
                    ' restarts the For from the new A1.
                    A1 = C + 1
                    B += 1
                    GoTo LAT02
                End If
            Next

            Extra = String.Empty

            ' The caption is read at d + 1, while the title and description use d.
            If Len(ReportBuilder.Captions(d + 1)) Then
                Extra = ReportBuilder.Captions(d + 1)
                Extra = StringTable.GetString(1771124890) & Extra & StringTable.GetString(1771124973)
            End If

            ' The text after the last separator becomes the leaf, followed by the entry's title,
            ' description and the optional bracketed caption.
            ReportTree.AddNode(Mid(H, A1, Len(H) - A1 + 1) & _
                  StringTable.GetString(1771124931) & Trim(ReportBuilder.Titles(d)) & _
                  StringTable.GetString(1771124959) & _
                  ReportBuilder.Descriptions(d) & Extra, 0)

            ' The leaf's depth equals the number of separators in the entry.
            ReportTree.SetNodeOrder(ReportTree.GetNodeCount2() - 1, B)

            d = d + 1
        End While

LAT01:
        ' This runs after normal completion and after an error alike.
        ExpandNodes()

    End Sub

    Private Sub MainForm_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Cm.ReportFormName(Me)

    End Sub

    ''' <summary>
    ''' Expands every node that has children, apart from the case below for indices above 4000.
    ''' </summary>
    Private Sub ExpandNodes()
        Dim A1, C As Integer
        C = ReportTree.GetNodeCount2() - 1
        A1 = 0
        While A1 <= C

            If ReportTree.HasChildNodes(A1) Then
                If A1 > 4000 Then
                    If ReportTree.GetNodeCount2() > 7 Then
                        ReportTree.SetNodeExpanded(A1, False)
                    Else
                        ReportTree.SetNodeExpanded(A1, True)
                    End If
                Else
                    ReportTree.SetNodeExpanded(A1, True)
                End If
            End If
            A1 = A1 + 1
        End While
    End Sub

    Private Sub mToolStripButton14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mToolStripButton14.Click

        ' Shell starts the command from the string table with a focused normal window and returns
        ' without waiting for it.
        Shell(StringTable.GetString(1771171977), AppWinStyle.NormalFocus)

    End Sub

    Private Sub ReportTree_Click(sender As Object, e As EventArgs) Handles ReportTree.Click
        ' Both a click and a double click on the tree act like pressing Next on the current
        ' selection.
        NextButton_Click(Nothing, New EventArgs())
    End Sub

    Private Sub ReportTree_DoubleClick(sender As Object, e As EventArgs) Handles ReportTree.DoubleClick
        NextButton_Click(Nothing, New EventArgs())
    End Sub
End Class
