' Stand-in for Microsoft.VisualBasic.Compatibility.VB6 DriveListBox and DirListBox (the VB6 compatibility
' library is not on this machine): a combo of drives and a list of the folders of Path.
Imports System.IO
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            For Each d As DriveInfo In DriveInfo.GetDrives()
                Items.Add(d.Name)
            Next
            If Items.Count > 0 Then SelectedIndex = 0
        End Sub

        Public Property Drive As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Dim i As Integer = Items.IndexOf(value)
                If i < 0 Then i = Items.Add(value)
                SelectedIndex = i
            End Set
        End Property
    End Class

    Public Class DirListBox
        Inherits ListBox

        Private _path As String = Directory.GetCurrentDirectory()

        Public Event Change As EventHandler

        Public Sub New()
            Fill()
        End Sub

        Public Property Path As String
            Get
                Return _path
            End Get
            Set(ByVal value As String)
                If String.Equals(value, _path) Then Return
                _path = value
                Fill()
                RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub Fill()
            Items.Clear()
            Try
                For Each d As String In Directory.GetDirectories(_path)
                    Items.Add(d)
                Next
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedItem IsNot Nothing Then Path = CStr(SelectedItem)
        End Sub
    End Class
End Namespace
