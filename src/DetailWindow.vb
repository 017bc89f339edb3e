''' <summary>
''' Details of the category selected in MainForm's tree (its DetailsButton).
''' </summary>
Public NotInheritable Class DetailWindow
    Private Shared defaultInstance As DetailWindow
    Private Shared initializingDefault As Boolean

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
    End Sub

    Public Shared Function GetInstance() As DetailWindow
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            initializingDefault = True
            defaultInstance = New DetailWindow()
            initializingDefault = False
        End If
        Return defaultInstance
    End Function

    Public Shared Sub SetInstance(ByVal value As DetailWindow)
        defaultInstance = value
    End Sub

    ''' <summary>
    ''' Lists the entries under the category selected in MainForm's tree: every node after it that
    ''' lies deeper than it, up to the next node at its own depth or above.
    ''' </summary>
    Private Sub DetailWindow_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim tree As NodeIndexTreeView = MainForm.GetInstance().ReportTree
        Dim selected As Integer = tree.GetSelectedIndex()
        Dim index As Integer
        DetailList.Items.Clear()
        If selected < 0 Then Exit Sub
        TitleLabel.Text = tree.GetNodeFullPath(selected)
        For index = selected + 1 To tree.GetNodeCount2() - 1
            If tree.GetNodeOrder(index) <= tree.GetNodeOrder(selected) Then Exit For
            DetailList.Items.Add(tree.GetNodeFullPath(index))
        Next index
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        Me.Close()
        SetInstance(Nothing)
    End Sub

End Class
