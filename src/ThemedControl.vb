''' <summary>
''' A sealed Windows Forms control that keeps its change listeners in a single multicast delegate
''' field. The add and remove methods update that field with compare-and-swap loops, so callers on
''' different threads don't lose each other's handlers. Each appearance or state setting has two
''' members with the same name: a Sub that takes a value and a parameterless Function of the same
''' type.
''' </summary>
Public NotInheritable Class ThemedControl
    Inherits Control

    ''' <summary>
    ''' Combined change-listener delegate. It is Nothing while no handler is registered, and only
    ''' AddChangeListener and RemoveChangeListener write it.
    ''' </summary>
    Private changeHandlers As EventHandler

    Public Overrides Property BackColor As Drawing.Color
        Get
            Return Drawing.Color.Black
        End Get
        Set(value As Drawing.Color)
        End Set
    End Property

    Public Sub Spacing(value As Int16)
        'do nothing
    End Sub

    Public Function Spacing() As Int16
        Return 0
    End Function

    Public Sub AccentColor(value As Drawing.Color)
        'do nothing
    End Sub

    Public Function AccentColor() As Drawing.Color
        Return Drawing.Color.Black
    End Function

    Public Sub Gutter(value As Int16)
        'do nothing
    End Sub

    Public Function Gutter() As Int16
        Return 0
    End Function

    Public Sub Inset(value As Int16)
        'do nothing
    End Sub

    Public Function Inset() As Int16
        Return 0
    End Function

    Public Sub Offset(value As Integer)
        'do nothing
    End Sub

    Public Function Offset() As Integer
        Return 0
    End Function

    Public Sub CaptionFace(value As System.Drawing.Font)
        'do nothing
    End Sub

    Public Function CaptionFace() As System.Drawing.Font
        Return Nothing
    End Function

    Public Sub BorderColor(value As System.Drawing.Color)
        'do nothing
    End Sub

    Public Function BorderColor() As System.Drawing.Color
        Return Drawing.Color.Black
    End Function

    Public Sub HighlightColor(value As System.Drawing.Color)
        'do nothing
    End Sub

    Public Function HighlightColor() As System.Drawing.Color
        Return Drawing.Color.Black
    End Function

    Public Sub Rank(value As Int16)
        'do nothing
    End Sub

    Public Function Rank() As Int16
        Return 0
    End Function

    Public Sub Weight(value As Int16)
        'do nothing
    End Sub

    Public Function Weight() As Int16
        Return 0
    End Function

    Public Sub Collapsed(value As Boolean)
        'do nothing
    End Sub

    Public Function Collapsed() As Boolean
        Return Nothing
    End Function

    Public Sub Locked(value As Boolean)
        'do nothing
    End Sub

    Public Function Locked() As Boolean
        Return Nothing
    End Function

    Public Sub Pinned(value As Boolean)
        'do nothing
    End Sub

    Public Function Pinned() As Boolean
        Return Nothing
    End Function

    Public Sub Dimmed(value As Boolean)
        'do nothing
    End Sub

    Public Function Dimmed() As Boolean
        Return Nothing
    End Function

    Public Sub Frozen(value As Boolean)
        'do nothing
    End Sub

    Public Function Frozen() As Boolean
        Return Nothing
    End Function

    Public Sub HeaderFont(value As System.Drawing.Font)
        'do nothing
    End Sub

    Public Function HeaderFont() As System.Drawing.Font
        Return Nothing
    End Function

    Public Sub ShadowColor(value As System.Drawing.Color)
        'do nothing
    End Sub

    Public Function ShadowColor() As System.Drawing.Color
        Return Drawing.Color.Black
    End Function

    Public Sub Payload(value As Object)
        'do nothing
    End Sub

    Public Function Payload() As Object
        Return Nothing
    End Function

    Public Sub Flagged(value As Boolean)
        'do nothing
    End Sub

    Public Function Flagged() As Boolean
        Return Nothing
    End Function

    Public Sub Ordinal(value As Int16)
        'do nothing
    End Sub

    Public Function Ordinal() As Int16
        Return 0
    End Function

    Public Sub AddChangeListener(value As EventHandler)
        ' Take a snapshot of the field. On each pass the loop builds a new delegate from the
        ' snapshot and installs it only if the field has not moved since the snapshot was taken.
        Dim current As EventHandler = changeHandlers
        Dim expected As EventHandler
        Do
            expected = current
            ' Combine returns a new delegate and leaves expected untouched, so a retry can discard
            ' this result without harm. Combining with Nothing simply yields value.
            Dim combined As EventHandler = CType([Delegate].Combine(expected, value), EventHandler)
            ' The exchange writes combined only if the field still holds expected, and it returns
            ' whatever the field held. For example, threads A and B both read Nothing and A
            ' installs handler a first. B's exchange then returns a, which is not Nothing, so B
            ' loops and builds a+b.
            current = Threading.Interlocked.CompareExchange(changeHandlers, combined, expected)
        Loop While current IsNot expected
    End Sub

    Public Sub RemoveChangeListener(value As EventHandler)
        Dim current As EventHandler = changeHandlers
        Dim expected As EventHandler
        Do
            expected = current
            ' Remove drops the last occurrence of value's invocation list. If value is absent,
            ' expected comes back unchanged. Removing the only handler yields Nothing.
            Dim remaining As EventHandler = CType([Delegate].Remove(expected, value), EventHandler)
            ' This uses the same retry as adding, so a concurrent add or remove between the read
            ' and the write is kept rather than overwritten.
            current = Threading.Interlocked.CompareExchange(changeHandlers, remaining, expected)
        Loop While current IsNot expected
    End Sub

End Class 'ThemedControl
