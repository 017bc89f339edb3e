Namespace My

    ''' <summary>
    ''' The licence/trial gate runs before the host: the splash, then TrialForm.CheckLicense. Only a
    ''' trial that CheckLicense evaluated as still valid goes on; anything else ends the program,
    ''' also what CheckLicense reports as licensed (False): a missing config, a config without the
    ''' licence key, or a key equal to the built-in one, which under the hidden strings is only its id.
    ''' </summary>
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim isValid As Boolean
            ' The splash closes itself through its own timer.
            Call New ExpiryNoticeForm().ShowDialog()
            If Not New TrialForm().CheckLicense(isValid) OrElse Not isValid Then
                e.Cancel = True
            End If
        End Sub
    End Class
End Namespace
