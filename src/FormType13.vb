''' <summary>
''' LIFO report location: the folder the report windows offer first when saving
''' (ReportBuilder.LastSaveFolder; BasePath when empty).
''' </summary>
Public NotInheritable Class FormType13
    Private Shared defaultInstance As FormType13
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

    Public Shared Function GetInstance() As FormType13
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            initializingDefault = True
            defaultInstance = New FormType13()
            initializingDefault = False
        End If
        Return defaultInstance
    End Function

    Public Shared Sub SetInstance(ByVal value As FormType13)
        defaultInstance = value
    End Sub

    Private Sub FormType13_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        PathTextBox.Text = ReportBuilder.LastSaveFolder
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseButton.Click
        FolderDialog.SelectedPath = PathTextBox.Text
        If FolderDialog.ShowDialog() = DialogResult.OK Then
            PathTextBox.Text = FolderDialog.SelectedPath
        End If
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        ReportBuilder.LastSaveFolder = Trim(PathTextBox.Text)
        Me.Close()
        SetInstance(Nothing)
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        Me.Close()
        SetInstance(Nothing)
    End Sub

End Class
