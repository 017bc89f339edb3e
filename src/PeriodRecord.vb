''' <summary>
''' One period of an item in the random-access data files (FilePut in SaveRecords, FileGet in
''' LoadRecords). Fields are written in this order with no padding: 12 Doubles and 5 Singles,
''' so Len gives a record length of 116 bytes.
''' </summary>
Public Structure PeriodRecord
    Public Balance As Double
    Public RateFactor As Single
    Public FallbackPrice As Single
    Public Denominator As Double
    Public Activity As Double
    Public Multiplier2 As Single
    Public PrincipalBalance As Double
    Public Ratio As Single
    Public Amount As Double
    Public Balance2 As Double
    Public Payment As Double
    Public InterestAmount As Double
    Public EndingBalance As Double
    Public DeferredBalance As Double
    Public Accrual As Double
    Public AccruedAmount As Double
    Public AccruedTotal As Double
End Structure
