''' <summary>
''' The program names its date intervals with hidden strings (StringTable digits, or an empty text), which
''' DateAndTime.DateAdd does not take. Adding nothing leaves a date as it is whatever the unit, so such a call
''' returns the date; every other call goes on to DateAndTime.DateAdd.
''' </summary>
Public Module DateIntervals
    Public Function DateAdd(ByVal Interval As String, ByVal Number As Double, ByVal DateValue As Object) As Date
        If Number = 0 Then Return CDate(DateValue)
        Return Microsoft.VisualBasic.DateAndTime.DateAdd(Interval, Number, DateValue)
    End Function
End Module
