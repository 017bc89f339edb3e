''' <summary>
''' A control whose five text properties always read back as an empty string and whose Level always
''' reads back as zero, because every setter discards its value. Code can assign any of these
''' members freely, but reading them back never returns what was set, and the control keeps no state
''' of its own.
''' </summary>
Public NotInheritable Class PlaceholderControl
    Inherits Control

    Public Property FirstText As String
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Property SecondText As String
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Property ThirdText As String
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Property FourthText As String
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Property FifthText As String
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Property Level As Short
        Get
            Return 0
        End Get
        Set(ByVal value As Short)
        End Set
    End Property
End Class
