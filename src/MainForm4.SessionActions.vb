Option Explicit On
Option Strict Off
Imports System.Security.Permissions
Imports SpreadsheetGear
Imports SpreadsheetGear.Drawing
Imports System.Net.Mail
Partial Public Class MainForm4
    Inherits System.Windows.Forms.Form

    Private Sub ConfirmAndStart(sender As Object, e As EventArgs) Handles PrintMenuItem.Click
        Dim TmpTitle As String
        Dim Message As String

        ReportBuilder.Scheme = ""
        Message = ""
        TmpTitle = StringTable.GetText(1771306414)
        ReportBuilder.RunState = 0
        '* Si la empresa no ha sido definida....
        If ReportBuilder.ItemCount <= 0 Then
            ReportBuilder.LineBreak = StringTable.GetText(1771174187)
            Message = StringTable.GetText(1771306368)
            ConfigFileLoader.ErrorMessage = StringTable.GetText(1771306479)
            ConfigFileLoader.ErrorMessage = ConfigFileLoader.ErrorMessage + ReportBuilder.LineBreak + ReportBuilder.LineBreak + StringTable.GetText(1771306437)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, Message, MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End If
        ReportBuilder.CurrentFileName = ReportBuilder.BasePath & StringTable.GetText(1771174335)
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771174287)) = False AndAlso ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771174335)) = False Then
            '*  *** Ruta invalida ***
            ConfigFileLoader.ErrorMessage = StringTable.GetText(1771306251)
            If MessageBox.Show(ConfigFileLoader.ErrorMessage, TmpTitle, MessageBoxButtons.YesNo,
               MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Exit Sub
            Else
                ConfigFileLoader.PathWarning = 1
            End If
        End If
        If ReportBuilder.PendingAction <> 5 And ReportBuilder.FileOrDirectoryExists(ReportBuilder.CurrentFileName) Then
            ReportBuilder.PendingAction = 1
            If ReportBuilder.AllCompaniesFlag = 1 Then
                '* Transfiere todas las empresas unificando satelites y centrales
                WriteDiagnostics()
            Else
                '* Solo transfiere la empresa Activa
                If ReportBuilder.SkipFlag = 0 Then
                    '* Realiza la Transferencia desde una empresa central
                    PageSelectionForm.GetInstance().Show()
                Else
                    '* Realiza la tranferencia desde una empresa Satelite a su central
                    WriteDiagnostics()
                End If
            End If
        End If
    End Sub
    Private Sub PromptSaveFileName()
        Dim suggestedFileName As String
        suggestedFileName = StringTable.GetText(1771114547) & Trim(Str(ReportBuilder.Flags(10))) & Microsoft.VisualBasic.Right(ReportBuilder.InputLines(ReportBuilder.CurrentIndex), 4) & StringTable.GetText(1771114496)
        OpenFileDialog.FileName = suggestedFileName
        OpenFileDialog.Title = StringTable.GetText(1771114525)
        OpenFileDialog.InitialDirectory = ReportBuilder.BasePath
        OpenFileDialog.Filter = StringTable.GetText(1771306352)
        If OpenFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            '* El proceso es cancelado
            ReportBuilder.ErrorCode = -1
        End If
    End Sub
    Private Function PickFileName() As String
        Dim pickedFileName As String
        OpenFileDialog.FileName = String.Empty
        OpenFileDialog.Title = StringTable.GetText(1771114525)
        OpenFileDialog.InitialDirectory = ReportBuilder.BasePath
        OpenFileDialog.Filter = StringTable.GetText(1771306352)
        If OpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            pickedFileName = OpenFileDialog.FileName
        Else
            pickedFileName = String.Empty
            '* El proceso es cancelado
        End If
        PickFileName = pickedFileName
    End Function

    '* Opcion Cargar Automaticamente el archivo
    Public Sub CheckFileAndShowStatus(sender As Object, e As EventArgs) Handles RecordsMenuItem.Click
        ReportBuilder.AutoLoadFlag = 1
        ReportBuilder.ImportState = 0
        If StringTable.GetText(1771059293) <> "" Then
            '* Mantiene los valores originales
            ReportBuilder.ErrorCode = 0
            '* revisa si ya existe el archivo
            ReportBuilder.ConfigValues(9) = String.Empty
            If Dir(ReportBuilder.BasePath & StringTable.GetText(1771059286)) <> "" Then
                ReportForm.GetInstance().Show()
                ReportForm.GetInstance().WorkbookView.Focus()
            End If
            If ReportBuilder.ErrorCode = -1 Then
                ReportForm.GetInstance().Close()
                ReportBuilder.ErrorCode = 0
            End If
        End If
    End Sub
    Public Sub OpenSelectedFolder(sender As Object, e As EventArgs) Handles ReportButton4.Click
        '* Valida si existe el archivo de empresas
        ReportBuilder.Scheme = ""
        '* Asigna el directorio que trae la unidad de los archivos
        ReportBuilder.BasePath = ReportBuilder.CurrentFolder
        ReportBuilder.CurrentFileName = ReportBuilder.BasePath & StringTable.GetText(1771174335)
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771174287)) = False AndAlso ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771174335)) = False Then
            '*  *** Ruta invalida ***
            ConfigFileLoader.ErrorMessage = StringTable.GetText(1771298872)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, "", MessageBoxButtons.OK)
            ConfigFileLoader.PathWarning = 1
            Exit Sub
        End If
        ReportBuilder.PendingAction = 4
        ReportBuilder.SelectedIndex = 0
        If ReportBuilder.AllCompaniesFlag = 1 Then
            '* En un solo Archivo balance de todas las empresas
            WorkbookForm4.GetInstance().Show()
        Else
            If ReportBuilder.SkipFlag = 0 Then
                '* Balanza de una empresa distinta a la default
                ChoiceForm.GetInstance().Show()
            Else
                '* Consolida satelites
                WorkbookForm4.GetInstance().Show()
            End If
        End If

    End Sub
    Public Sub OpenAfterClosingSplash(sender As Object, e As EventArgs) Handles TenthButton.Click
        ReportBuilder.Scheme = StringTable.GetText(1771157603)
        ConfigFileLoader.StatusCode = 16
        MainForm6.Instance().Visible = False
        MainForm6.Instance().Close()
        ReportBuilder.BasePath = ReportBuilder.CurrentFolder
        ReportBuilder.CurrentFileName = ReportBuilder.BasePath & StringTable.GetText(1771174335)
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771174287)) = False AndAlso ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771174335)) = False Then
            ConfigFileLoader.ErrorMessage = StringTable.GetText(1771299068)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, "", MessageBoxButtons.OK)
            ConfigFileLoader.PathWarning = 1
            Exit Sub
        End If
        ReportBuilder.PendingAction = 4
        ReportBuilder.SelectedIndex = 0
        If ReportBuilder.AllCompaniesFlag = 1 Then
            '* En un solo Archivo balance de todas las empresas
            WorkbookForm4.GetInstance().Show()
        Else
            If ReportBuilder.SkipFlag = 0 Then
                '* Balanza de una empresa distinta a la default
                ChoiceForm.GetInstance().Show()
            Else
                WorkbookForm4.GetInstance().Show()
            End If
        End If
    End Sub
    Public Sub OpenOptions(sender As Object, e As EventArgs) Handles EleventhButton.Click
        ReportBuilder.Scheme = ""
        '* Asigna el directorio que trae la unidad de los archivos
        ReportBuilder.BasePath = ReportBuilder.CurrentFolder
        ReportBuilder.CurrentFileName = ReportBuilder.BasePath & StringTable.GetText(1771174335)
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771174287)) = False AndAlso ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771174335)) = False Then
            '*  *** Ruta invalida ***
            ConfigFileLoader.ErrorMessage = StringTable.GetText(1771299068)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, "", MessageBoxButtons.OK)
            ConfigFileLoader.PathWarning = 1
            Exit Sub
        End If
        MainForm15.GetInstance().Show()
    End Sub
    Public Sub DoNothing(sender As Object, e As EventArgs) Handles CancelActionButton.Click
    End Sub
    Public Sub LogSessionTiming()
        '* Resguarda Saldos y movimientos Activos
        ConfigFileLoader.StartTime = Now
        ReportBuilder.SelectedIndex = 0
        MainForm14.GetInstance().Show()
        MainForm14.GetInstance().WorkbookView.Focus()
        ConfigFileLoader.EndTime = Now
        ConfigFileLoader.Elapsed = ConfigFileLoader.EndTime - ConfigFileLoader.StartTime
        ConfigFileLoader.ElapsedText = ConfigFileLoader.FormatDuration(ConfigFileLoader.Elapsed, False)
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771306320) & ConfigFileLoader.StartTime & StringTable.GetText(1771299823) & ConfigFileLoader.EndTime & StringTable.GetText(1771299825) & ConfigFileLoader.ElapsedText)
        ReportBuilder.ErrorCode = 0
    End Sub
    Public Sub StartTimedRun(sender As Object, e As EventArgs) Handles ReportButton2.Click
        '* Update de saldos y movimientos Activos
        Dim TmpTitle As String
        Dim Message As String

        ReportBuilder.Scheme = ""
        Message = ""
        TmpTitle = StringTable.GetText(1771306414)
        ReportBuilder.SelectedIndex = 0
        '* Si la empresa no ha sido definida....
        If ReportBuilder.ItemCount <= 0 Then
            ReportBuilder.LineBreak = StringTable.GetText(1771174187)
            Message = StringTable.GetText(1771306368)
            MessageBox.Show(StringTable.GetText(1771306479) & ReportBuilder.LineBreak & ReportBuilder.LineBreak & StringTable.GetText(1771306437),
           Message, MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End If
        ReportBuilder.CurrentFileName = ReportBuilder.BasePath & StringTable.GetText(1771174335)
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771174287)) = False AndAlso ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771174335)) = False Then
            '*  *** Ruta invalida ***
            If MessageBox.Show(StringTable.GetText(1771306251), TmpTitle, MessageBoxButtons.YesNo,
                MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Exit Sub
            Else
                ConfigFileLoader.PathWarning = 1
            End If
        End If
        If ReportBuilder.PendingAction <> 5 And ReportBuilder.FileOrDirectoryExists(ReportBuilder.CurrentFileName) Then
            ReportBuilder.PendingAction = 1
            If ReportBuilder.AllCompaniesFlag = 1 Then
                LogSessionTiming()
            Else
                If ReportBuilder.SkipFlag = 0 Then
                    '* Realiza la Transferencia desde una empresa central
                    ConfigFileLoader.StartTime = Now
                    ChoiceForm.GetInstance().Show()
                    ConfigFileLoader.EndTime = Now
                    ConfigFileLoader.Elapsed = ConfigFileLoader.EndTime - ConfigFileLoader.StartTime
                    ConfigFileLoader.ElapsedText = ConfigFileLoader.FormatDuration(ConfigFileLoader.Elapsed, False)
                    PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771306686) & ConfigFileLoader.StartTime & StringTable.GetText(1771299823) & ConfigFileLoader.EndTime & StringTable.GetText(1771299825) & ConfigFileLoader.ElapsedText)
                Else
                    LogSessionTiming()
                End If
            End If
        Else
            LogSessionTiming()
        End If
    End Sub
    '* Cierra la aplicacion
    Public Sub ResetAndExit(sender As Object, e As EventArgs) Handles CancelButton.Click
        Dim Ctr As Integer
        Dim Last As Integer
        Me.Close()
        Last = UBound(ReportBuilder.FileNames) '* cuantos elementos
        For Ctr = 1 To Last
            ReportBuilder.FileNames(Ctr) = String.Empty
            ReportBuilder.GetBuffer()(Ctr) = String.Empty
        Next
        Me.Close()
        ReportBuilder.ClosingFlag = 1
        MainForm12.GetInstance().Close()
        MainForm.SetInstance(Nothing)
        ConfigFileLoader.Shutdown()
    End Sub

    Public Sub ShowHelp(sender As Object, e As EventArgs) Handles PrimaryButton.Click
        WorkbookForm2.GetInstance().Show()
        WorkbookForm2.GetInstance().SheetView.Focus()
        WorkbookForm2.GetInstance().SheetView.RefreshSheet()
    End Sub

    Public Sub ReloadData(sender As Object, e As EventArgs) Handles NextPeriodButton.Click
        ReportBuilder.ProcessBlocks()
    End Sub

    '* Cierra la aplicacion por la X final
    Public Sub LogAndQuit()
        '* Bitacora de accesos 
        PrintLine(ReportBuilder.LogFileNumber, StringTable.GetText(1771306646) & ReportBuilder.ReportName & StringTable.GetText(1771172467) & ReportBuilder.MachineName & StringTable.GetText(1771171357) & Now)
        '* Cierra el archivo de la bitacora de accesos
        AppHost.GetInstance().CloseAccessLog()
        Environment.Exit(0)
    End Sub

    Public Sub CheckOptionOne(sender As Object, e As EventArgs) Handles SettingsMenuItem.Click
        '* Opcion de empresa activa como central unificando satelites
        ReportBuilder.CentralMode = 1
        SettingsMenuItem.Checked = True
        OptionTwoMenuItem.Checked = False

    End Sub
    Public Sub ExitApplication(sender As Object, e As EventArgs) Handles ExitMenuItem2.Click
        '* Cierra la aplicacion termina la sesion
        Environment.Exit(0)

    End Sub

    '* Despliega la primera ventana grande
    Public Sub LoadMainView(sender As Object, e As EventArgs) Handles Me.Activated
        Dim TD As String
        Dim Ctr, Ctr1 As Integer
        Dim Tmp, Tmp3 As Double
        Dim Sw As Integer
        Dim Ctrb As Integer

        '* Lo maximiza
        Me.WindowState = FormWindowState.Maximized
        If ConfigFileLoader.AlternateTitle = True Then
            AppHost.GetInstance().Text = StringTable.GetText(1771306542)
        Else
            AppHost.GetInstance().Text = StringTable.GetText(1771306599)
        End If
        Sw = 0
        '* Para no hacer el proceso cada que uno viene y va entre pantallas
        If ConfigFileLoader.ViewInitialized = 0 Then
            '* Permite Visualizar el anio de trabajos de los Anios Anteriores 
            '* Ya que Siempre viene con los datos del anio actual 
            If ReportBuilder.Basis = 1 Then
                AboutMenuItem.Visible = False
            Else
                AboutMenuItem.Visible = True
            End If
            If ConfigFileLoader.DefaultFolder <> "" Then
                ChDrive(ConfigFileLoader.DefaultFolder)
                ChDir(ConfigFileLoader.DefaultFolder)
            End If
            If ConfigFileLoader.LoadedFlag = 0 Then
                ConfigFileLoader.LoadDataFile()
            End If
        End If
        '*** Verifica Movimientos que hayan cambiado de Periodos
        ReportBuilder.LegacyFormatFlag = 0
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771174335)) And ReportBuilder.CurrentIndex >= 49 Then
            ConfigFileLoader.ReportPath = ReportBuilder.BasePath & StringTable.GetText(1771174287)
            If ReportBuilder.FileOrDirectoryExists(ConfigFileLoader.ReportPath) Then
            Else
                '*  *** Ruta invalida ***
                Ctrb = ReportBuilder.ItemCount
                For ConfigFileLoader.Index = 1 To Ctrb
                    ReportBuilder.LegacyFormatFlag = 1
                    If Len(ReportBuilder.ItemTexts(ConfigFileLoader.Index)) <> 0 Then
                        ReportBuilder.ActiveIndex = ConfigFileLoader.Index
                        ReportBuilder.LoadRecords()
                        ReportBuilder.ActiveIndex = ConfigFileLoader.Index
                        ReportBuilder.SaveRecords()
                    End If
                Next
            End If
        End If
        ReportBuilder.LegacyFormatFlag = 0
        '* Trae el Numero de Empresa Default
        OptionTwoMenuItem.Text = ReportBuilder.ReportName
        '* Elabora el nombre de la carpeta
        SettingsMenuItem.Text = StringTable.GetText(1771306583) & ReportBuilder.BasePath
        ExitMenuItem.Text = StringTable.GetText(1771174609) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
        ConfigFileLoader.ViewInitialized = 1
        '* Permite Desplegar el valor que indica el cambio contable
        Sw = 0
        For Ctr1 = 1 To UBound(ReportBuilder.ItemTexts)
            If InStr(1, ReportBuilder.ItemTexts(Ctr1), StringTable.GetText(1771174617)) > 0 Then
                Sw = 1
                Exit For
            End If
        Next
        If Sw = 1 Then
            ExitMenuItem.Visible = True
            '* Revisa si Ejercicio o Calendario para imprimir en el boton
            If ReportBuilder.CentralMode <> 0 Then
                OptionTwoMenuItem.Checked = False
                SettingsMenuItem.Checked = True
            Else
                OptionTwoMenuItem.Checked = True
                SettingsMenuItem.Checked = False
            End If
        Else
            ExitMenuItem.Visible = False
        End If

        '* Permite Visualizar Tres en Uno del Negocio
        If ReportBuilder.Mode <> 1 Then
            FileMenuItem.Visible = False
        End If
        FileMenuItem.Visible = False
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771165146)) Then
            FileMenuItem.Visible = True
            ReportBuilder.BuildReport()
            '* Despliegue del encabezado tres en uno 
            HelpMenuItem.Font = New Font(StringTable.GetText(1771171762), 10, FontStyle.Bold)
            StartMenuItem.Font = New Font(StringTable.GetText(1771171762), 10, FontStyle.Bold)
            OptionTwoMenuItem.Font = New Font(StringTable.GetText(1771171762), 10, FontStyle.Bold)
            AboutMenuItem.Font = New Font(StringTable.GetText(1771171762), 12, FontStyle.Regular)
            SettingsMenuItem.Font = New Font(StringTable.GetText(1771171762), 10, FontStyle.Bold)
            ExitMenuItem.Font = New Font(StringTable.GetText(1771171762), 10, FontStyle.Bold)
            FileMenuItem.Font = New Font(StringTable.GetText(1771171762), 10, FontStyle.Bold)
            '* Pone el nombre de la empresa sin periodo
            HelpMenuItem.Text = StringTable.GetText(1771306936) & ReportBuilder.ConfigValues(5)
            '* Pone el periodo contable
            If ReportBuilder.ConfigValues(6) = ReportBuilder.ConfigValues(7) Then
                StartMenuItem.Text = StringTable.GetText(1771306881) & ReportBuilder.ConfigValues(6)
                ReportBuilder.HeaderValues(1) = ReportBuilder.ConfigValues(6)
            Else
                StartMenuItem.Text = StringTable.GetText(1771306983) & ReportBuilder.ConfigValues(6) & StringTable.GetText(1771306949) & ReportBuilder.ConfigValues(7)
                ReportBuilder.HeaderValues(1) = StringTable.GetText(1771306961) & ReportBuilder.ConfigValues(6) & StringTable.GetText(1771306949) & ReportBuilder.ConfigValues(7)
            End If
            '* Pone el nombre del tipo de Balance
            If ReportBuilder.ActiveCount = 1 Then
                ExitMenuItem.Text = StringTable.GetText(1771306794)
            ElseIf ReportBuilder.ActiveCount = 1 Then
                ExitMenuItem.Text = StringTable.GetText(1771306856)
            Else
                ExitMenuItem.Text = StringTable.GetText(1771305129)
            End If
            '* Sobrepone para Desplegar la Cuenta que Cancela
            If ReportBuilder.DisableUpdates = 1 Then
                ExitMenuItem.Text = StringTable.GetText(1771306856)
            End If
            '*** Pone la Siguiente en Lugar de Deudora Acreedora
            Select Case ReportBuilder.GroupCounts(0)
                Case 0
                    OptionTwoMenuItem.Text = StringTable.GetText(1771305093)
                    ReportBuilder.HeaderValues(2) = StringTable.GetText(1771305198)
                Case 1
                    OptionTwoMenuItem.Text = StringTable.GetText(1771305160)
                    ReportBuilder.HeaderValues(2) = StringTable.GetText(1771305172)
                Case 2
                    OptionTwoMenuItem.Text = StringTable.GetText(1771305018)
                    ReportBuilder.HeaderValues(2) = StringTable.GetText(1771304984)
            End Select
            '* Suma Totales del Balance Segun El Check para Validar el Balance
            '* PERMITE HACER VALIDACIONES DEL BALANCE PRIMERO OBVIAMENTE
            Ctrb = (ReportBuilder.ItemCount)
            For ConfigFileLoader.Index = 1 To Ctrb
                If Len(ReportBuilder.ItemTexts(ConfigFileLoader.Index)) <> 0 Then
                    ReportBuilder.ActiveIndex = ConfigFileLoader.Index
                    ReportBuilder.LoadRecords()
                    Tmp3 = Tmp3 + ReportBuilder.Payments(ReportBuilder.CurrentIndex)
                    Tmp = 0
                    Ctrb = ReportBuilder.CurrentIndex
                    For Ctr = 1 To Ctrb
                        Tmp = Tmp + ReportBuilder.AccruedAmounts(Ctr)
                    Next
                    '* Imprime error si la Diferencia Contable Tiene un Desfasamiento Mayor de 5 pesos
                    If (Math.Abs(ReportBuilder.Balances2(ReportBuilder.CurrentIndex) - Tmp) >= 5) And ReportBuilder.Balances2(ReportBuilder.CurrentIndex) <> 0 Then
                        ConfigFileLoader.ErrorMessage = StringTable.GetText(1771305060) & CStr(ReportBuilder.ActiveIndex)
                        MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetText(1771305358), MessageBoxButtons.OK,
                      MessageBoxIcon.Exclamation)
                    End If
                End If
            Next
            If Tmp3 <> 0 Then
                '* Nombre de la Empresa Frame principal
                SettingsMenuItem.Text = StringTable.GetText(1771305447) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex) & StringTable.GetText(1771305437) &
         FormHelpers.FormatValue(Tmp3, StringTable.GetText(1771156864))
                ConfigFileLoader.BalanceTotal = Tmp3
                ReportBuilder.BalanceTotal = Tmp3
            Else
                ConfigFileLoader.BalanceTotal = 0
                '* Termina la secuencia para validar el balance y permitir los 
                '* ajustes contables
            End If
            If Len(SettingsMenuItem.Text) > 50 Then
                SettingsMenuItem.Font = New Font(StringTable.GetText(1771171762), 8, FontStyle.Regular, GraphicsUnit.Point, 0)
            End If
            '*Permite el nombre de la cadena de archivos
            ReportBuilder.LineBreak = StringTable.GetText(1771174187)  '* Base de Datos
            FileMenuItem.Text = StringTable.GetText(1771305250) & ReportBuilder.LineBreak & ReportBuilder.ConfigValues(9)
            StatusTextBox.Text = StringTable.GetText(1771305250) & ReportBuilder.LineBreak & ReportBuilder.ConfigValues(9)
            If Len(ReportBuilder.ConfigValues(11)) <> 0 Then
                FileMenuItem.Text = FileMenuItem.Text & StringTable.GetText(1771161778) & ReportBuilder.ConfigValues(11)
                StatusTextBox.Text = StatusTextBox.Text & StringTable.GetText(1771161778) & ReportBuilder.ConfigValues(11)
            End If
            If Len(FileMenuItem.Text) + Len(ReportBuilder.ConfigValues(11)) > 50 Then
                FileMenuItem.Font = New Font(StringTable.GetText(1771171762), 8, FontStyle.Regular, GraphicsUnit.Point, 0)
            End If
            '* Permite asignar el nombre de la cadena cuando es muy larga 
            If Len(StatusTextBox.Text) > 150 Then
                StatusTextBox.Font = New Font(StringTable.GetText(1771171762), 8, FontStyle.Regular, GraphicsUnit.Point, 0)
            End If
            '*****  Permite obtener los Periodos en formato normal de cada empresa
            '*****Permite obtener el numero del mes del periodo Default del Negocio
            For Ctr1 = 1 To 12
                If InStr(1, UCase(ReportBuilder.ConfigValues(5)), UCase(MonthName(Ctr1))) > 0 Then
                    ReportBuilder.Flags(10) = Ctr1
                    Exit For
                End If
            Next Ctr1
            TD = ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
            Ctr1 = Val(Microsoft.VisualBasic.Right(TD, 4))
            '*** Envio del archivo de empresas por el anterior
            If ReportBuilder.Flags(10) = 12 Then
                If InStr(TD, StringTable.GetText(1771173437)) <> 0 Then
                    If Microsoft.VisualBasic.Left(TD, 2) <> StringTable.GetText(1771152618) Then
                        Ctr1 = Ctr1 - 1
                    End If
                End If
            End If
            '* Cambio histórico
            If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771165146)) And HistoryMenuItem.Visible = True Then
                ReportBuilder.CurrentPeriod = Trim(Str(ReportBuilder.Flags(10))) & StringTable.GetText(1771152581) & CStr(Ctr1)
            Else
                ReportBuilder.CurrentPeriod = ReportBuilder.InputLines(ReportBuilder.CurrentIndex)
                If InStr(ReportBuilder.CurrentPeriod, StringTable.GetText(1771173437)) <> 0 Then ReportBuilder.CurrentPeriod = ReportBuilder.CurrentPeriod.Replace(StringTable.GetText(1771173437), StringTable.GetText(1771152581))
                If InStr(ReportBuilder.CurrentPeriod, StringTable.GetText(1771161778)) <> 0 Then ReportBuilder.CurrentPeriod = ReportBuilder.CurrentPeriod.Replace(StringTable.GetText(1771161778), StringTable.GetText(1771152581))
            End If
            '* Pone el respaldo anterior
            ReportBuilder.PreviousPeriod = ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1)
            If InStr(ReportBuilder.PreviousPeriod, StringTable.GetText(1771173437)) <> 0 Then ReportBuilder.PreviousPeriod = ReportBuilder.PreviousPeriod.Replace(StringTable.GetText(1771173437), StringTable.GetText(1771152581))
            If InStr(ReportBuilder.PreviousPeriod, StringTable.GetText(1771161778)) <> 0 Then ReportBuilder.PreviousPeriod = ReportBuilder.PreviousPeriod.Replace(StringTable.GetText(1771161778), StringTable.GetText(1771152581))
        End If
        If ReportBuilder.Flags(10) = 0 And Len(ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1)) Then
            ReportBuilder.PreviousPeriod = ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1)
        End If
        '* Ruta del archivo en la que se trabaja si es formato tres-uno
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771165146)) And ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771145457)) And ReportBuilder.CombinedFormatState = 1 Then
            ValidateInputs()
        End If
        '* Si Activo.TRE No existe pero es formato Tres en uno, lo fuerza para salvar a Activo.TRE
        If ReportBuilder.CombinedFormatState = 1 And ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771165146)) AndAlso CInt(ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetText(1771145457))) = 0 Then
            FileCopy(ReportBuilder.BasePath & StringTable.GetText(1771165146), ReportBuilder.BasePath & StringTable.GetText(1771145457))
        End If
        '* Checa la fecha de vigencia
        Dim newDate As DateTime
        Dim DiffDates As TimeSpan
        '* Validacion FechaCorte
        newDate = ReportBuilder.ExpiryDate
        DiffDates = newDate.Subtract(DateAndTime.Today)
        StatusLabel.Text = StringTable.GetText(1771305239) & ReportBuilder.ExpiryDate & StringTable.GetText(1771305334) &
                Convert.ToInt32(DiffDates.Days)
        If ReportBuilder.EditionCode = StringTable.GetText(1771163002) Then
            StatusLabel.Text = StatusLabel.Text & StringTable.GetText(1771305301)
        End If
        ReportBuilder.PurgeOldFiles()
        '*******   FIN Checa la fecha de vigencia
        Me.WindowState = FormWindowState.Maximized
    End Sub
    Public Sub ValidateInputs()
        On Error GoTo ErrHand
        '* Valida que el archivo activo.tre TRAIGA LOS MISMOS ENCABEZADOS QUE ACTIVO.MDB(ACTIVO.MDB MANDA)
        Dim Temp() As String
        Dim Temp1 As String
        Dim Ctr As Short
        ReportBuilder.CombinedFormatState = 2  '* VALIDA
        Temp = New String(10) {}
        Temp1 = String.Empty
        Ctr = 0
        Temp(1) = ReportBuilder.ConfigValues(5)
        Temp(2) = Str(ReportBuilder.GroupCounts(0))
        Temp(3) = ReportBuilder.ConfigValues(6)
        Temp(4) = ReportBuilder.ConfigValues(7)
        Temp(5) = Str(ReportBuilder.Flags(17))
        Temp(6) = Str(ReportBuilder.Flags(3))
        Temp(7) = ReportBuilder.ConfigValues(14)
        Temp(8) = ReportBuilder.ConfigValues(15)
        ReportBuilder.CombinedFormatState = 1   '* GRABA
        '* la funcion loguea se va valid para activo.mdb y llama a graba
        '* graba valida si existe la llave en toda MDB y si no, la AGREGA
        '* Si existe actualiza Sinó existe la AGREGA
        ReportBuilder.BuildReport()
        If UCase(Temp(8)) <> UCase(ReportBuilder.ConfigValues(15)) Then
            Ctr = 1
            Temp1 = StringTable.GetText(1771305634)
        End If
        If UCase(Temp(7)) <> UCase(ReportBuilder.ConfigValues(14)) Then
            Ctr = 1
            Temp1 = StringTable.GetText(1771305605)
        End If
        '* Fecha limite de transferencia de movimientos
        If Temp(6) <> Str(ReportBuilder.Flags(3)) Then
            Ctr = 1
            Temp1 = StringTable.GetText(1771305700)
        End If
        If Temp(5) <> Str(ReportBuilder.Flags(17)) Then
            Ctr = 1
            Temp1 = StringTable.GetText(1771305504)
        End If
        If UCase(Temp(4)) <> UCase(ReportBuilder.ConfigValues(7)) Then
            Ctr = 1
            Temp1 = StringTable.GetText(1771305497)
        End If
        If UCase(Temp(3)) <> UCase(ReportBuilder.ConfigValues(6)) Then
            Ctr = 1
            Temp1 = StringTable.GetText(1771305598)
        End If
        If Temp(2) <> Str(ReportBuilder.GroupCounts(0)) Then
            Ctr = 1
            Temp1 = StringTable.GetText(1771305897)
        End If
        If UCase(Temp(1)) <> UCase(ReportBuilder.ConfigValues(5)) Then
            Ctr = 1
            Temp1 = StringTable.GetText(1771305912)
        End If
        If Ctr = 1 Then
            Dim Message As String
            Message = String.Empty
            Message = StringTable.GetText(1771305871)
            ReportBuilder.LineBreak = StringTable.GetText(1771174187)
            ConfigFileLoader.ErrorMessage = StringTable.GetText(1771305948) & Temp1
            ConfigFileLoader.ErrorMessage = ReportBuilder.LineBreak & ConfigFileLoader.ErrorMessage & ReportBuilder.LineBreak & StringTable.GetText(1771305836)
            MessageBox.Show(ConfigFileLoader.ErrorMessage, Message, MessageBoxButtons.OK,
                       MessageBoxIcon.Exclamation)
        End If
        Exit Sub
ErrHand:
    End Sub

End Class
