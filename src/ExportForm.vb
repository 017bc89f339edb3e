''' <summary>
''' Shown after a calculation run that found no price-index folder: the folder the study files go
''' to (ReportBuilder.PathTable(0, 0)) is shown and may be changed.
''' </summary>
Public Class ExportForm
    Private Shared defaultInstance As ExportForm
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

    Public Shared Function GetInstance() As ExportForm
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            initializingDefault = True
            defaultInstance = New ExportForm()
            initializingDefault = False
        End If
        Return defaultInstance
    End Function

    Public Shared Sub SetInstance(ByVal value As ExportForm)
        defaultInstance = value
    End Sub

    ''' <summary>The folder this dialog shows and changes.</summary>
    Protected Overridable Property Folder As String
        Get
            Return ReportBuilder.PathTable(0, 0)
        End Get
        Set(ByVal value As String)
            ReportBuilder.PathTable(0, 0) = value
        End Set
    End Property

    ''' <summary>Lets the next GetInstance build a new dialog.</summary>
    Protected Overridable Sub ClearInstance()
        SetInstance(Nothing)
    End Sub

    Private Sub ExportForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        PathTextBox.Text = Folder
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseButton.Click
        FolderDialog.SelectedPath = PathTextBox.Text
        If FolderDialog.ShowDialog() = DialogResult.OK Then
            PathTextBox.Text = FolderDialog.SelectedPath
        End If
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        Folder = Trim(PathTextBox.Text)
        Me.Close()
        ClearInstance()
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        Me.Close()
        ClearInstance()
    End Sub

End Class
