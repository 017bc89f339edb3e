Imports System.IO

Public NotInheritable Class ExpiryNoticeForm
#Region "variables"
    ''' <summary>
    ''' Shared across all instances; ThisExp compares it with the second comma field of the settings
    ''' record, and it is echoed in the messages and the log line.
    ''' </summary>
    Public Shared UserId As String
    'name of the saved startup file
    Private sStartupFileName As String = ""
    ''' <summary>
    ''' Full path of the startup file, built in the Shown handler from the application folder;
    ''' WriteString writes to it, so it must be set before any WriteString call.
    ''' </summary>
    Private sEncodedStartUpToSave As String
    ''' <summary>
    ''' Second line of the startup file, or the raw text fetched from the server; both paths also
    ''' copy it to ReportBuilder.
    ''' </summary>
    Public SecondaryRecord As String = ""
    Public PrimaryRecord As String = ""
    ''' <summary>
    ''' Comma fields of the settings record; index 1 is compared with UserId, index 2 is the trial
    ''' code and index 3 is parsed as the expiry date.
    ''' </summary>
    Dim ExpSettings() As String
    ''' <summary>
    ''' Comma fields of the startup file's first line; filled only when that line exists.
    ''' </summary>
    Dim arrTrialCodeData() As String

    ''' <summary>
    ''' Expiry date parsed from the fourth field of the second line.
    ''' </summary>
    Dim ExpD As Date
    ''' <summary>
    ''' Start date parsed from the fourth field of the first line.
    ''' </summary>
    Dim ExpStartDate As Date
#End Region
#Region "Managing the Code"
    ' Check the registration code against this user
    Private Function ThisExp() As String
        Dim sThisExp As String = Nothing
        Try
            ' Fewer than four fields means the record can't hold identity, code and date, so the
            ' user only sees an error.
            If ExpSettings.Length < 4 Then
                MessageBox.Show("This item is not part of the " & UserId & " Series " & arrTrialCodeData(0), "Registration Code Failure", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                Dim ExpPublic As String = ExpSettings(1)
                Dim ExpYear As String = ExpSettings(2)
                ' A mismatched identity falls through to the trial-code checks; a match stops the
                ' timer and closes the form at once.
                If ExpPublic <> UserId Then

                    Select Case UCase(ExpYear)
                        Case UCase("TRL1000")
                            MessageBox.Show("THIS DEMO/ TRIAL WILL EXPIRE AS OF 01/01/3001", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case UCase("")
                            MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case UCase("")
                            MessageBox.Show("" & UserId, "Registration Code Failure", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Case Else
                            StatusLabel.Text = ""
                    End Select
                Else 'happy legal users. This is the outward user part.
                    PrimaryRecord = ""
                    StatusLabel.Text = ""
                    ExpiryTimer.Stop()
                    Me.Close()
                End If

            End If

        Catch ex As Exception
            ' Any exception here is shown to the user rather than raised, so the Shown handler
            ' still carries on to log and pass the records on.
            MessageBox.Show("This item is not part of the " & UserId & " Series " & ex.Message, "Registration Code Failure", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sThisExp
    End Function
#End Region
#Region "Show Form Events"
    Private Sub SplashScreen_Show(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Must run before the load and every WriteString call, which both use this path.
            sEncodedStartUpToSave = Application.StartupPath & "\" & sStartupFileName

            LoadSavedStartupCodeFromFile(sEncodedStartUpToSave)

            ' The server is consulted only when the stored expiry lies more than 10000 days ahead
            ' or the stored start is over 30 days old; a start 40 days back takes this branch, one
            ' 5 days back goes straight to logging.
            If ExpD > Date.Now.AddDays(10000) Or ExpStartDate < Date.Now.AddDays(-30) Then

                ' The interval is 30 seconds while the server read and check run, then restarts at
                ' one second, so the form closes shortly after the check.
                ExpiryTimer.Interval = 30000
                ExpiryTimer.Start()

                'get the code from the server and split it into ExpSettings
                ExpSettings = GetTrialStartupSettings()

                ThisExp()

                Dim strOutput As String = " Version " & UserId & " Started on " & Date.Now.ToShortDateString & "--- " & SecondaryRecord
                WriteString(strOutput)
                ' Passes the fetched record and the first line on to ReportBuilder, replacing what
                ' the file load set.
                ReportBuilder.sEncodedCodeTrial = SecondaryRecord
                ReportBuilder.sEncodedTrialStart = PrimaryRecord

                ExpiryTimer.Stop()
                ExpiryTimer.Interval = 1000
                ExpiryTimer.Start()

            Else
                '-------well, it hasn't expired yet. just show info normally-------------
                Dim strOutput As String = " Version " & UserId & " Started on " & Date.Now.ToShortDateString & "--- " & SecondaryRecord
                WriteString(strOutput)
            End If
        Catch ex As Exception

            ' Errors not handled lower down, including non-IO errors from the load, are written to
            ' the startup file in place of the summary line.
            WriteString(ex.Message)
        End Try

    End Sub
#End Region

    Private Sub WriteString(ByVal strOutput As String)
        ' A StreamWriter opened on a path replaces any existing content, so after each call the
        ' file holds only this one line.
        Dim pth As String = sEncodedStartUpToSave

        Try
            ' Create or open a file for writing.
            Using sw As New StreamWriter(pth)
                sw.WriteLine(strOutput)
            End Using

            Console.WriteLine("0-writing a string to a file via writestring")
        Catch ex As Exception
            ' Let the user know what went wrong.
            Console.WriteLine("The file could not be written:" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the two-line startup file: line one gives PrimaryRecord and ExpStartDate, line two
    ''' gives SecondaryRecord, ExpSettings and ExpD, each date taken from the fourth comma field.
    ''' </summary>
    Private Sub LoadSavedStartupCodeFromFile(ByVal pth As String)
        Date.TryParse("", ExpStartDate)
        Date.TryParse("", ExpD)

        ' Stays as this marker when the file is missing or has no first line.
        PrimaryRecord = "vacated"
        If File.Exists(pth) Then
            ' The using statement also closes the StreamReader.
            Try

                Using sr As New StreamReader(pth)
                    Dim line As String
                    'read in the first line to capture the start date
                    line = sr.ReadLine()

                    If line IsNot Nothing Then
                        PrimaryRecord = line
                        ReportBuilder.sEncodedTrialStart = PrimaryRecord

                        arrTrialCodeData = PrimaryRecord.Split(CChar(","))

                        If arrTrialCodeData.Length >= 4 Then
                            ' A field that doesn't parse leaves ExpStartDate as it was set above.
                            If DateTime.TryParse(arrTrialCodeData(3).Trim(), ExpStartDate) Then

                                Console.WriteLine("1-READING File Line 1: " & ExpStartDate.ToShortDateString)
                            Else
                                Console.WriteLine("11-string startup tryparse failed.")
                            End If
                        Else
                            Console.WriteLine("111-line 1 startup file not read ")
                        End If
                    Else
                        Console.WriteLine("1111-first line read from startup was empty ")
                    End If

                    ' Read the next line (the code)
                    line = sr.ReadLine()
                    ' In VB an empty string compares equal to Nothing with <>, so an empty second
                    ' line is skipped as well as a missing one.
                    If line <> Nothing Then
                        SecondaryRecord = line
                        ExpSettings = SecondaryRecord.Split(","c)
                        ReportBuilder.sEncodedCodeTrial = SecondaryRecord

                        If ExpSettings.Length >= 4 Then
                            If DateTime.TryParse(ExpSettings(3).Trim(), ExpD) Then

                                Console.WriteLine("2-READING File Line 2: " & ExpD.ToShortDateString)
                            Else
                                Console.WriteLine("")
                            End If
                        End If
                    End If
                End Using
            Catch ex As IOException
                ' Only IOException is handled here; other errors reach the Shown handler's catch.
                Console.WriteLine("1111-1The file could not be read: " & ex.Message)
            End Try


        Else
            Console.WriteLine("1111-1The file startup does not exist ")
        End If

    End Sub

    ''' <summary>
    ''' Fetches the settings record over SFTP on port 22 from the configured host, keeps the raw
    ''' text in SecondaryRecord and returns its comma fields.
    ''' </summary>
    Private Function GetTrialStartupSettings() As String()
        Dim sHost As String = SettingsAccess.AppSettings.TrialCodeHost
        Dim sUser As String = "SFTP_USER_PLACEHOLDER"
        Dim sPassword As String = "SFTP_PASSWORD_PLACEHOLDER"
        Dim sRemotePath As String = "" & sStartupFileName

        SecondaryRecord = SftpReader.ReadRemoteText(sHost, sRemotePath, sUser, sPassword, 22)
        ExpSettings = SecondaryRecord.Split(CChar(","))

        Return ExpSettings

    End Function

    ''' <summary>
    ''' Load runs before Shown, so this first timer start sets a default display time that the Shown
    ''' handler may change.
    ''' </summary>
    Private Sub ManageRegistrationTime(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' find the number of days to expire...
        Dim dtmExpirationDate As Date = CDate(ReportBuilder.sThisApp)
        ' The expiry comes from ReportBuilder.sThisApp through CDate, which throws if that text
        ' isn't a date; whole days left come from subtracting today.
        Dim dtsts As TimeSpan = dtmExpirationDate.Subtract(DateAndTime.Today)
        ' With 45 days left the text is black and the form closes after 3.5 seconds; with 12 days
        ' left it is red and stays 5 seconds.
        If Convert.ToInt32(dtsts.Days) >= 30 Then
            DaysRemainingLabel.ForeColor = Color.Black
            ExpiryTimer.Interval = 3500
        Else
            DaysRemainingLabel.ForeColor = Color.Red
            ExpiryTimer.Interval = 5000
        End If
        StatusLabel.Text = "Choose Help or Read Me Files from the Help/ Product Manager Ribbon"

        DaysRemainingLabel.Text = "TRIAL Will Expire on: " & ReportBuilder.sThisApp & " " & " And you have Days left: " & Convert.ToInt32(dtsts.Days)

        ExpiryTimer.Start()
    End Sub

    ''' <summary>
    ''' Every tick closes the form, so whichever interval is current sets how long the notice stays
    ''' up.
    ''' </summary>
    Private Sub StopThread(ByVal sender As Object, ByVal e As EventArgs) Handles ExpiryTimer.Tick
        Me.Close()
    End Sub
End Class
