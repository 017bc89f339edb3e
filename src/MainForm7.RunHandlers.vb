' Click handlers that set shared ReportBuilder flags before calling FixDecemberRollover, and save
' settings through ConfigFileLoader when ReportBuilder reports a change.
Partial Class MainForm7
    Inherits System.Windows.Forms.Form

    Private Sub OnRunClick(sender As Object, e As System.EventArgs) Handles RunButton.Click
        ReportBuilder.RunMode = 1
        FixDecemberRollover(Nothing, New System.EventArgs())
    End Sub

    Private Sub OnRunAndMarkClick(sender As Object, e As System.EventArgs)
        ReportBuilder.RunMode = 1
        FixDecemberRollover(Nothing, New System.EventArgs())
        ' MarkMode is set only after FixDecemberRollover returns, so that call still sees the
        ' previous MarkMode value.
        ReportBuilder.MarkMode = 1
    End Sub

    Private Sub OnPlaceholderClick(sender As Object, e As System.EventArgs)
    End Sub

    Private Sub OnSaveClick(sender As Object, e As System.EventArgs) Handles SaveMenuItem.Click
        ' Saving happens only when the flag is exactly 1, so any other value skips the save.
        If ReportBuilder.SettingsChanged = 1 Then
            ConfigFileLoader.SaveSettings()
        End If
    End Sub

End Class
