''' <summary>
''' Test helper: closes the message boxes a job shows (there is no user under Xvfb) and keeps their texts.
''' </summary>
Public NotInheritable Class DialogCloser
    Implements IDisposable

    Private ReadOnly _timer As New Timer() With {.Interval = 100}
    Public ReadOnly Texts As New List(Of String)

    Public Sub New()
        AddHandler _timer.Tick, AddressOf CloseDialogs
        _timer.Start()
    End Sub

    Private Sub CloseDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.GetType().Name.Contains("MessageBox") Then
                Texts.Add(String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
