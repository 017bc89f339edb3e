''' <summary>
''' Companion of MainForm10: a status line for the month being built and a text box whose value
''' MainForm10 keeps in ConfigValues(23).
''' </summary>
Public NotInheritable Class FormType17
    Private Shared defaultInstance As FormType17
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

    Public Shared Function GetInstance() As FormType17
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            initializingDefault = True
            defaultInstance = New FormType17()
            initializingDefault = False
        End If
        Return defaultInstance
    End Function

    Public Shared Sub SetInstance(ByVal value As FormType17)
        defaultInstance = value
    End Sub

    Public Shared Function dip() As FormType17
        Return GetInstance()
    End Function

    Public Shared Sub dip(ByVal value As FormType17)
        SetInstance(value)
    End Sub

    ' Shows the window before MainForm10's month loop, which writes each month's message into
    ' the status line.
    Public Sub diu(ByVal sender As Object, ByVal e As EventArgs)
        Me.Show()
    End Sub

End Class
