Partial Public Module ReportBuilder

    ''' <summary>
    ''' Writes a run's steps, each with the seconds since Start, to the access log
    ''' (LogFileNumber), under the caption given to New.
    ''' </summary>
    Public NotInheritable Class ProgressLog

        Private ReadOnly caption As String
        Private ReadOnly clock As New Stopwatch()

        Public Sub New(ByVal caption As String)
            Me.caption = caption
        End Sub

        Public Sub Start()
            clock.Restart()
            PrintLine(LogFileNumber, caption, CStr(Now))
        End Sub

        Public Sub LogStep(ByVal stepName As String)
            PrintLine(LogFileNumber, caption, stepName, clock.Elapsed.TotalSeconds)
        End Sub

        Public Sub Finish()
            clock.Stop()
            PrintLine(LogFileNumber, caption, clock.Elapsed.TotalSeconds, CStr(Now))
        End Sub
    End Class
End Module
