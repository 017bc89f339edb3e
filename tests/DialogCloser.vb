''' <summary>
''' Test helper: closes the message boxes a job shows (there is no user under Xvfb) and keeps their texts.
''' </summary>
Public NotInheritable Class DialogCloser
    Implements IDisposable

    Private ReadOnly _timer As New Timer() With {.Interval = 100}
    Public ReadOnly Texts As New List(Of String)
    ''' <summary>When set, file and print dialogs are accepted (OK pressed) instead of left open.</summary>
    Public AcceptDialogs As Boolean
    Private ReadOnly _accepted As New Dictionary(Of Form, Integer)
    ''' <summary>When set with AcceptDialogs, a save dialog saves into this folder under the proposed name.</summary>
    Public SaveFolder As String
    ''' <summary>When set, a message box gets its default (focused) button pressed, as a user pressing Enter, instead of being closed.</summary>
    Public PressDefault As Boolean

    Public Sub New()
        AddHandler _timer.Tick, AddressOf CloseDialogs
        _timer.Start()
    End Sub

    Private Sub CloseDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.GetType().Name.Contains("MessageBox") Then
                ' Mono draws the message itself: its text (a field of the box) and caption follow the buttons'.
                Dim message As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)) & If(message Is Nothing, "", " " & f.Text & " " & CStr(message.GetValue(f))))
                If PressDefault AndAlso TypeOf f.ActiveControl Is Button Then
                    ' Mono focuses the default button (MessageBoxDefaultButton); Enter presses it.
                    CType(f.ActiveControl, Button).PerformClick()
                Else
                    f.Close()
                End If
            ElseIf AcceptDialogs AndAlso f.Modal AndAlso f.GetType().Name = "DialogForm" Then
                ' A file or print dialog (Mono's CommonDialog form): press its OK button once, as a
                ' user accepting what the program filled in; a dialog still open after that is closed.
                ' The click is posted, not made here: a box it opens must be seen by the next ticks.
                If Not _accepted.ContainsKey(f) Then
                    Texts.Add(f.Text)
                    _accepted(f) = 0
                    Dim owner As Object = f.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                    If SaveFolder IsNot Nothing AndAlso TypeOf owner Is SaveFileDialog Then
                        ' The user goes to SaveFolder and keeps the name the program proposed.
                        Dim nameBox As ComboBox = CType(GetType(FileDialog).GetField("fileNameComboBox", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(owner), ComboBox)
                        Dim proposed As String = IO.Path.GetFileName(nameBox.Text)
                        Dim view As Object = GetType(FileDialog).GetField("mwfFileView", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(owner)
                        view.GetType().GetMethod("ChangeDirectory", {GetType(Object), GetType(String)}).Invoke(view, {Nothing, SaveFolder})
                        nameBox.Text = proposed
                    End If
                    If TypeOf f.AcceptButton Is Button Then f.BeginInvoke(New MethodInvoker(AddressOf CType(f.AcceptButton, Button).PerformClick))
                Else
                    _accepted(f) += 1
                    If _accepted(f) > 10 Then f.Close()
                End If
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
