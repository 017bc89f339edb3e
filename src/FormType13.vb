''' <summary>
''' LIFO report location: the folder the report windows offer first when saving
''' (ReportBuilder.LastSaveFolder; BasePath when empty). The same dialog as ExportForm, on another folder.
''' </summary>
Public NotInheritable Class FormType13
    Inherits ExportForm

    Private Shared defaultInstance As FormType13
    Private Shared initializingDefault As Boolean

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        Name = "FormType13"
        Text = "FormType13"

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

    Public Shared Shadows Function GetInstance() As FormType13
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            initializingDefault = True
            defaultInstance = New FormType13()
            initializingDefault = False
        End If
        Return defaultInstance
    End Function

    Public Shared Shadows Sub SetInstance(ByVal value As FormType13)
        defaultInstance = value
    End Sub

    Protected Overrides Property Folder As String
        Get
            Return ReportBuilder.LastSaveFolder
        End Get
        Set(ByVal value As String)
            ReportBuilder.LastSaveFolder = value
        End Set
    End Property

    Protected Overrides Sub ClearInstance()
        SetInstance(Nothing)
    End Sub
End Class
