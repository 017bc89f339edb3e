''' <summary>
''' Pairs a text label with an integer index, both read and written through getter and setter
''' methods, and shows the label as its string form.
''' </summary>
Public NotInheritable Class ControlTag

    Private varID As Integer
    Private varString As String

    ''' <summary>
    ''' The index defaults to 0 when only a label is given.
    ''' </summary>
    Sub New(ByVal value As String)

        Me.New(value, 0)

    End Sub

    Sub New(ByVal value As String, ByVal id As Integer)

        SetIndex(id)
        SetLabel(value)

    End Sub

    Public Function GetIndex() As Integer

        Return varID

    End Function

    Public Sub SetIndex(ByVal id As Integer)

        varID = id

    End Sub

    Public Function GetLabel() As String

        Return varString

    End Function

    Public Sub SetLabel(ByVal value As String)

        varString = value

    End Sub

    Public Overrides Function ToString() As String
        Return GetLabel()
    End Function

End Class
