' Stand-in for LarcomAndYoung.Windows.Forms.ReSize (a resize component that cannot be had here).
' It scales the host container's child controls in proportion when the host is resized.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace LarcomAndYoung.Windows.Forms

    Public Class ReSize
        Inherits Component

        Private _host As Control
        Private ReadOnly _bounds As New Dictionary(Of Control, Rectangle)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property About As Object
        Public Property AutoCenterFormOnLoad As Boolean
        Public Property Enabled As Boolean = True
        Public Property Tag As Object
        Public Property InitialHostContainerHeight As Double
        Public Property InitialHostContainerWidth As Double

        Public Property HostContainer As Control
            Get
                Return _host
            End Get
            Set(ByVal value As Control)
                If _host IsNot Nothing Then RemoveHandler _host.Resize, AddressOf OnHostResize
                _host = value
                _bounds.Clear()
                If _host IsNot Nothing Then AddHandler _host.Resize, AddressOf OnHostResize
            End Set
        End Property

        Private Sub Remember(ByVal parent As Control)
            For Each child As Control In parent.Controls
                If Not _bounds.ContainsKey(child) Then _bounds(child) = child.Bounds
                Remember(child)
            Next
        End Sub

        Private Sub OnHostResize(ByVal sender As Object, ByVal e As EventArgs)
            If Not Enabled OrElse _host Is Nothing OrElse InitialHostContainerWidth <= 0 OrElse InitialHostContainerHeight <= 0 Then Return
            Remember(_host)
            Dim fx As Double = _host.ClientSize.Width / InitialHostContainerWidth
            Dim fy As Double = _host.ClientSize.Height / InitialHostContainerHeight
            For Each entry In _bounds
                Dim r As Rectangle = entry.Value
                entry.Key.SetBounds(CInt(r.X * fx), CInt(r.Y * fy), CInt(r.Width * fx), CInt(r.Height * fy))
            Next
        End Sub
    End Class
End Namespace
