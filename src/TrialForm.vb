Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32
Imports System.Configuration

Partial Public NotInheritable Class TrialForm
    Inherits Form

    Dim Dzm As String = StringTable.drh(1771272496)
    ''' <summary>
    ''' The UTF-8 bytes of Dpswd become the DES key and those of DIv the IV, because CreateEncryptor
    ''' and CreateDecryptor take the key first. DES needs each of them to be 8 bytes long.
    ''' </summary>
    Dim Dpswd As String = StringTable.drh(1771272451)
    Dim DIv As String = StringTable.drh(1771272464)
    Dim ds As Short = 180
    ''' <summary>
    ''' This is the usage counter. CheckTrialPeriod loads it from the decrypted setting, increments
    ''' it and writes it back through SaveUsageCount. It stays 0 when any of the trial values is
    ''' missing.
    ''' </summary>
    Dim DS1 As Short = 0

    Dim DDosyaYolu As String = StringTable.drh(1771272548)

    ''' <summary>
    ''' Only the cancel button sets this, to 2. ShowLicenseDialog checks for that value after each
    ''' ShowDialog returns.
    ''' </summary>
    Public Result As String
    Private Dwebler As List(Of String)

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns True after running the trial check, with isValid holding its outcome, when the
    ''' setting differs from Dzm. It returns False when the setting matches Dzm, or when DSifereOku
    ''' throws ConfigurationException because the config file is missing. Any other error is shown
    ''' in a message box and the method returns True with isValid left unchanged.
    ''' </summary>
    Public Function CheckLicense(ByRef isValid As Boolean) As Boolean
        Try


            If DSifereOku().ToLower <> Dzm.ToLower Then
                isValid = CheckTrialPeriod()
                CheckLicense = True
                Exit Function
            End If
            CheckLicense = False

        Catch ex1 As ConfigurationException
            CheckLicense = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            CheckLicense = True
        End Try

    End Function
    ''' <summary>
    ''' A date parsed by Date.Parse has a midnight time. For an end date ten days ahead and a
    ''' current time of 18:00 today, Now minus the end date is -9.25 days, and CInt(-9.25) gives -9,
    ''' so 9 is shown.
    ''' </summary>
    Private Shared Sub KalanGunHesapla(ByVal DBitmes As DateTime)


        If DBitmes >= Today Then
            Dim SaatAraligi As TimeSpan = Now.Subtract(DBitmes)
            Dim KalanZaman As Short = -CInt(SaatAraligi.TotalDays)

            MessageBox.Show(String.Format(StringTable.drh(1771260534), KalanZaman))
        Else
            MessageBox.Show(StringTable.drh(1771260690))
        End If
    End Sub

    ''' <summary>
    ''' The end date is taken from the registry value if there is one. Otherwise it comes from the
    ''' decrypted config setting, and otherwise from a built-in date string. An end date earlier
    ''' than today stops the trial. Otherwise the counter is increased and saved, and either the
    ''' license dialog or the remaining-days message is shown.
    ''' </summary>
    Private Function CheckTrialPeriod() As Boolean
        Dim DVPlogic As Boolean = False
        ' The one-argument Key overload reads this value from the registry and decrypts it. The
        ' same name is also used as an app setting below.
        Dim dVersiyonNo As String = Key(StringTable.drh(1771259103))
        Dim DVPLisansSuresi As Date
        Dim DVPLogic1 As Date
        Dim DVPLogik As String = ConfigurationManager.AppSettings(StringTable.drh(1771258912))
        Dim DVPSGun As String = ConfigurationManager.AppSettings(StringTable.drh(1771259103))
        Dim ds As String = ConfigurationManager.AppSettings(StringTable.drh(1771258929))

        ' If any of the three values is missing, the stored counter is not loaded and the license
        ' dialog is shown instead of the remaining days.
        If String.IsNullOrEmpty(DVPLogik) Or String.IsNullOrEmpty(DVPSGun) Or String.IsNullOrEmpty(dVersiyonNo) Then
            DVPlogic = True
        Else
            DVPLogik = DecryptText(DVPLogik)
            ' A value that is not numeric makes Short.Parse throw. CheckLicense's general catch
            ' handles it by showing the message and returning True.
            DS1 = Short.Parse(DVPLogik)
        End If
        If String.IsNullOrEmpty(DVPSGun) Then
            If String.IsNullOrEmpty(dVersiyonNo) Then
                DVPLisansSuresi = Date.Parse(StringTable.drh(1771258890))
            End If
        Else
            DVPSGun = DecryptText(DVPSGun)

            DVPLisansSuresi = Date.Parse(DVPSGun)
        End If
        If Not String.IsNullOrEmpty(dVersiyonNo) Then
            DVPLogic1 = Date.Parse(dVersiyonNo)


            DVPLisansSuresi = DVPLogic1
        End If

        ' An end date equal to today still counts as within the trial.
        If DVPLisansSuresi < Today Then
            MessageBox.Show(StringTable.drh(1771258909) & DVPLisansSuresi.ToShortDateString)
            CheckTrialPeriod = False
        Else
            ' For example, a stored count of 4 is saved back as 5.
            DS1 += 1
            If DVPlogic Then
                ShowLicenseDialog()
            Else
                KalanGunHesapla(DVPLisansSuresi)
            End If
            SaveUsageCount(DS1)
            CheckTrialPeriod = True
        End If

    End Function

    ''' <summary>
    ''' The dialog is a new modal TrialForm. Cancelling once shows a message and opens it again.
    ''' Cancelling a second time ends the whole process through End.
    ''' </summary>
    Private Shared Sub ShowLicenseDialog()

        Dim Flis As New TrialForm
        Flis.ShowDialog()
        If Flis.Result = 2 Then
            MessageBox.Show(StringTable.drh(1771259171))
            Flis.ShowDialog()
            If Flis.Result = 2 Then
                MessageBox.Show(StringTable.drh(1771259249))
                End
            End If
        End If
    End Sub

    ''' <summary>
    ''' If the setting is absent, AppSettings returns Nothing and ToLower throws. The catch then
    ''' returns Dzm, so CheckLicense sees a match and returns False.
    ''' </summary>
    Private Shared Function DSifereOku() As String

        Dim DMapList As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        If File.Exists(DMapList) = False Then
            Throw New ConfigurationException(DMapList & StringTable.drh(1771259470))
        End If
        Try
            DSifereOku = ConfigurationManager.AppSettings(StringTable.drh(1771258929)).ToLower
        Catch
            DSifereOku = StringTable.drh(1771272496)
        End Try


    End Function
    ''' <summary>
    ''' Reads the same setting that SaveLicenseKey writes. It returns an empty string when that
    ''' setting is absent.
    ''' </summary>
    Public Shared Function ReadConfigSetting() As String


        Dim Dfooldur As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        If File.Exists(Dfooldur) = False Then
            Throw New ConfigurationException(Dfooldur & StringTable.drh(1771259470))
        End If
        Try
            ReadConfigSetting = ConfigurationManager.AppSettings(StringTable.drh(1771259477)).ToLower
        Catch
            ReadConfigSetting = String.Empty
        End Try
    End Function
    ''' <summary>
    ''' This handles OK and is also called by cancel. When ReportBuilder.cjz is 0, it appends the
    ''' report name, machine name and time to the file open under ReportBuilder.LogFileNumber. It
    ''' then shows a message, calls AppHost.aje().ajg() and exits with code 0. Otherwise only this
    ''' form closes, so ShowDialog returns to its caller.
    ''' </summary>
    Public Sub ExitApplication() Handles OkButton.Click

        Dim EdID As String = StringTable.drh(1771259808)

        Dim Index As String = 1

        If ReportBuilder.cjz = 0 Then
            PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771306646) & ReportBuilder.ReportName & StringTable.drh(1771172467) & ReportBuilder.MachineName & StringTable.drh(1771171357) & Now)
            MessageBox.Show(StringTable.drh(1771259780), EdID)
            AppHost.aje().ajg()
            Environment.Exit(0)
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' The Short is converted to a string before encryption, so 5 becomes "5". The setting must
    ''' already exist in the file, because Settings returns Nothing for an unknown key. After
    ''' saving, the section is refreshed so that later reads reload it from disk instead of using
    ''' the cached copy.
    ''' </summary>
    Private Sub SaveUsageCount(ByVal value As Short)

        Dim DBir As String = EncryptText(value)
        Dim ksm As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        ksm.AppSettings.Settings(StringTable.drh(1771258912)).Value = DBir
        ksm.Save(ConfigurationSaveMode.Modified)
        ConfigurationManager.RefreshSection(StringTable.drh(1771257995))
    End Sub

    ''' <summary>
    ''' The value is stored encrypted under the setting name that ReadConfigSetting reads.
    ''' </summary>
    Public Sub SaveLicenseKey(ByVal value As String)
        Dim DBir As String = EncryptText(value)
        Dim ksm As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        ksm.AppSettings.Settings(StringTable.drh(1771259477)).Value = DBir
        ksm.Save(ConfigurationSaveMode.Modified)
        ConfigurationManager.RefreshSection(StringTable.drh(1771257995))
    End Sub
    ''' <summary>
    ''' Result is set before ExitApplication so that ShowLicenseDialog sees it once the form closes.
    ''' </summary>
    Private Sub CancelButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton1.Click
        Result = 2
        ExitApplication()
    End Sub
    Private Sub TrialForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' Uses DES with its default mode and padding, then Base64-encodes the result. For example, 5
    ''' ASCII characters pad to one 8-byte block, which gives 12 Base64 characters. Exactly 8 bytes
    ''' gain a full padding block, giving 16 bytes and 24 characters.
    ''' </summary>
    Public Function EncryptText(ByVal value As String) As String
        Dim encrypted As String
        Try
            encrypted = String.Empty
            Dim keyBytes(-1) As Byte
            Dim IV(-1) As Byte
            keyBytes = ASCIIEncoding.UTF8.GetBytes(DIv)
            IV = ASCIIEncoding.UTF8.GetBytes(Dpswd)
            Dim strm As MemoryStream = Nothing
            Dim buffer() As Byte = ASCIIEncoding.UTF8.GetBytes(value)
            Using DcService As New DESCryptoServiceProvider
                strm = New MemoryStream
                Dim encryptor As New CryptoStream(strm, DcService.CreateEncryptor(IV, keyBytes), CryptoStreamMode.Write)
                encryptor.Write(buffer, 0, buffer.Length)
                encryptor.FlushFinalBlock()
                encrypted = System.Convert.ToBase64String(strm.ToArray)
            End Using
            Return encrypted
        Catch ex As Exception
            ' Callers receive a plain Exception that carries the same message.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Null or empty input is returned unchanged. This lets Key pass through a registry value that
    ''' doesn't exist.
    ''' </summary>
    Public Function DecryptText(ByVal value As String) As String

        Try
            If String.IsNullOrEmpty(value) Then
                DecryptText = value
            Else


                Dim unEncrypted As String = String.Empty
                Dim keyBytes(-1) As Byte
                Dim IV(-1) As Byte
                keyBytes = ASCIIEncoding.UTF8.GetBytes(DIv)
                IV = ASCIIEncoding.UTF8.GetBytes(Dpswd)
                Dim strm As MemoryStream = Nothing
                ' Spaces are turned back into '+' before decoding. The array sized here is
                ' replaced by FromBase64String's result on the next line.
                Dim buffer(value.Replace(" "c, "+"c).Length - 1) As Byte
                buffer = System.Convert.FromBase64String(value.Replace(" "c, "+"c))
                Using DcService As New DESCryptoServiceProvider
                    strm = New MemoryStream
                    Dim decryptor As New CryptoStream(strm, DcService.CreateDecryptor(IV, keyBytes), CryptoStreamMode.Write)
                    decryptor.Write(buffer, 0, buffer.Length)
                    decryptor.FlushFinalBlock()
                    unEncrypted = ASCIIEncoding.UTF8.GetString(strm.ToArray)
                End Using
                DecryptText = unEncrypted

            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function


    ''' <summary>
    ''' When the code box, lowercased, matches a stored string, both text boxes are filled with
    ''' stored text and the form's height is doubled.
    ''' </summary>
    Private Sub go(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogoPictureBox.Click
        If CodeTextBox.Text.ToLower = StringTable.drh(1771258013) Then
            TopTextBox.Text = StringTable.drh(1771258089)
            CodeTextBox.Text = StringTable.drh(1771258096)
            Me.Height = Me.Height * 2
        End If
    End Sub
    ''' <summary>
    ''' Writes the encrypted value under the current user's registry key. The one-argument Key
    ''' overload reads it back and decrypts it.
    ''' </summary>
    Private Sub Key(ByVal SubkeyName As String, ByVal value As String)
        Dim Seviye As RegistryKey
        Try
            Seviye = Registry.CurrentUser.CreateSubKey(StringTable.drh(1771257901))
            Seviye.SetValue(SubkeyName, EncryptText(value))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Seviye.Close()
        End Try
    End Sub

    ''' <summary>
    ''' CreateSubKey creates the key if it is absent. GetValue returns Nothing for a missing value,
    ''' which DecryptText passes through, so the callers' IsNullOrEmpty checks treat it as missing.
    ''' </summary>
    Private Function Key(ByVal SubkeyName As String) As String
        Dim Seviye As RegistryKey
        Dim SKI As String = String.Empty

        Try
            Seviye = Registry.CurrentUser.CreateSubKey(StringTable.drh(1771257901))
            If Seviye IsNot Nothing Then
                SKI = Seviye.GetValue(SubkeyName)
                SKI = DecryptText(SKI)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Seviye.Close()
        End Try
        Return SKI
    End Function

    ''' <summary>
    ''' This button and the next one run the same cipher on the input box. Any error is shown
    ''' instead of being thrown.
    ''' </summary>
    Private Sub EncryptButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EncryptButton.Click
        Try
            OutputTextBox.Text = EncryptText(InputTextBox.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub DecryptButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DecryptButton.Click
        Try
            OutputTextBox.Text = DecryptText(InputTextBox.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub ValueLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValueLabel.Click
    End Sub

    Private Sub ValueTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValueTextBox.TextChanged
    End Sub
    ''' <summary>
    ''' An empty input only sets ReportBuilder.cjk. Otherwise the input is stored in cjj, SkipPurge
    ''' is set to 1, and ConfigFileLoader.aaf() runs.
    ''' </summary>
    Private Sub RegisterButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegisterButton.Click
        If InputTextBox.Text = String.Empty Then
            ReportBuilder.cjk = StringTable.drh(1771162482)
        Else
            ReportBuilder.cjk = StringTable.drh(1771162994)
            ReportBuilder.cjj = InputTextBox.Text
            ReportBuilder.SkipPurge = 1
            ConfigFileLoader.aaf()

            ' cjk is tested again after aaf returns. Only if it still holds the value set above
            ' are the settings saved, the input cleared, and the form from AppModule.Forms.ejc()
            ' closed and shown again.
            If ReportBuilder.cjk = StringTable.drh(1771162994) Then
                ConfigFileLoader.SaveSettings()
                InputTextBox.Text = String.Empty
                AppModule.Forms.ejc().Close()
                AppModule.Forms.ejc().Show()
            End If
        End If

    End Sub

End Class
