Namespace My

    ''' <summary>
    ''' The licence/trial gate runs before the host: the splash, then TrialForm.CheckLicense. A refusal ends the program.
    ''' </summary>
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim isValid As Boolean
            ' The splash closes itself through its own timer.
            Call New ExpiryNoticeForm().ShowDialog()
            If New TrialForm().CheckLicense(isValid) AndAlso Not isValid Then
                e.Cancel = True
            End If
        End Sub
    End Class
End Namespace
