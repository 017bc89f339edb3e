''' <summary>
''' A selection dialog that lists ReportBuilder.Items newest first, tags the newest with "
''' ...actual", and sets its button caption and help labels from ReportBuilder.PendingAction. One
''' shared default instance is kept: GetInstance creates it lazily, the constructor registers itself
''' while GetInstance is building it or when it is the entry point's type, and both buttons close
''' the form and clear it with SetInstance(Nothing) on their normal path. The constructor calls
''' LoadForm directly, so the list and labels are filled before the form is shown. The back button
''' turns the chosen text into ReportBuilder.SelectedIndex, logs to ReportBuilder.LogFile, opens the
''' next screen chosen by PendingAction and then resets PendingAction to 0.
''' </summary>
Public NotInheritable Class PageSelectionForm
    ''' <summary>
    ''' Shared default returned by GetInstance; it is rebuilt when it is Nothing or disposed, so a
    ''' closed form is never handed out again.
    ''' </summary>
    Private Shared defaultInstance As PageSelectionForm

    ''' <summary>
    ''' True only while GetInstance runs New, so the constructor registers the new object as the
    ''' default before LoadForm reads GetInstance.
    ''' </summary>
    Private Shared initializingDefault As Boolean

    Private alreadyDisposed As Boolean

    Public Shared Function GetInstance() As PageSelectionForm
        ' A disposed default counts as absent, so calling this after the form was closed builds a
        ' fresh one.
        If (PageSelectionForm.defaultInstance Is Nothing OrElse PageSelectionForm.defaultInstance.IsDisposed) Then
            PageSelectionForm.initializingDefault = True
            PageSelectionForm.defaultInstance = New PageSelectionForm()
            PageSelectionForm.initializingDefault = False
        End If
        Return PageSelectionForm.defaultInstance
    End Function

    ''' <summary>
    ''' Passing Nothing makes the next GetInstance build a new form, which reruns LoadForm with the
    ''' current Items and PendingAction.
    ''' </summary>
    Public Shared Sub SetInstance(ByVal form As PageSelectionForm)
        PageSelectionForm.defaultInstance = form
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        Me.alreadyDisposed = False
        Me.InitializeComponent()
        ' A form made with New outside GetInstance becomes the default only if no live default
        ' exists and its type is the entry point's declaring type; the empty Catch ignores any
        ' failure of that lookup, such as EntryPoint being Nothing.
        If (PageSelectionForm.defaultInstance Is Nothing OrElse PageSelectionForm.defaultInstance.IsDisposed) Then
            If (PageSelectionForm.initializingDefault) Then
                PageSelectionForm.defaultInstance = Me
            Else
                Try
                    If (System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is MyBase.[GetType]()) Then
                        PageSelectionForm.defaultInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        ' The caption writes in LoadForm go through GetInstance, so they reach this form only when
        ' it is the registered default.
        If (Not MyBase.DesignMode) Then
            Me.LoadForm(Nothing, Nothing)
        End If
        Return
    End Sub

    ''' <summary>
    ''' Maps the combo text to a 1-based SelectedIndex, logs state before and after, then opens the
    ''' screen for PendingAction.
    ''' </summary>
    Private Sub BackButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BackButton.Click
        ' AQUI LA IMPRESION DE PANTALLAS AL TXT'

        Dim stiValue As Object = Nothing

        Dim itemLength As Integer = 0
        Dim itemIndex As Integer = 0
        ' Any runtime error jumps to L0, which only sets ErrorFlag2 = 1; the form switch and
        ' SetInstance(Nothing) are then skipped.
        On Error GoTo L0

        PrintLine(ReportBuilder.LogFile, "Inicio: " & ReportBuilder.OperatorName & "/ " & ReportBuilder.MachineName2 & " / ", "PulsaBtn Imprimir Reporte")
        PrintLine(ReportBuilder.LogFile, "Mapeo" & ": " & ConfigFileLoader.ProductName)
        PrintLine(ReportBuilder.LogFile, "Path" & ": " & CurDir())
        PrintLine(ReportBuilder.LogFile, "ParmToken" & ": " & ReportBuilder.TargetName)
        PrintLine(ReportBuilder.LogFile, "NewTokenMap" & ": " & ReportBuilder.Tally)
        PrintLine(ReportBuilder.LogFile, "IndExiste" & ": " & ReportBuilder.Remark)
        PrintLine(ReportBuilder.LogFile, ".......................")

        ' ASIGNAR VALORES AL INDICE'

        ReportBuilder.SelectedIndex = 0
        ' Searching downward means a duplicate text resolves to its highest index, e.g. Items A,
        ' B, A with text "A" gives SelectedIndex 3.
        For itemIndex = ReportBuilder.ItemCount2 To 1 Step -1
            itemLength = Len(ReportBuilder.Items(itemIndex))
            ' The text must equal an item exactly; the newest entry also matches with the
            ' " ...actual" it is shown with, e.g. item "MAP01" matches text "MAP01 ...actual".
            If PageSelector.Text = ReportBuilder.Items(itemIndex) OrElse (itemIndex = ReportBuilder.ItemCount2 AndAlso PageSelector.Text = ReportBuilder.Items(itemIndex) & " ...actual") Then
                ReportBuilder.SelectedIndex = itemIndex
                Exit For
            End If
        Next

        ' SelectedIndex is cleared before the search, so if nothing matched it falls back to the
        ' newest item, as does a value outside 1..ItemCount2.
        If ReportBuilder.SelectedIndex <= 0 Or ReportBuilder.SelectedIndex > ReportBuilder.ItemCount2 Then
            ' For example, with ItemCount2 = 5 and unmatched typed text the result is 5; with
            ' ItemCount2 = 0 it stays 0.
            ReportBuilder.SelectedIndex = ReportBuilder.ItemCount2
        End If

        PrintLine(ReportBuilder.LogFile, "..........INDICES DE CARGA,PREPARAMOS ")
        PrintLine(ReportBuilder.LogFile, "Sti: " & Convert.ToString(stiValue))
        PrintLine(ReportBuilder.LogFile, ".......................")

        ' The handler keeps running after Close, so the log lines and the switch below still
        ' execute.
        Me.Close()

        PrintLine(ReportBuilder.LogFile, "..........INDICES DE CARGA,PREPARAMOS ")
        PrintLine(ReportBuilder.LogFile, "..........PASA A..........")
        PrintLine(ReportBuilder.LogFile, ".......................")

        ' AQUI LA DECISION'

        Select Case ReportBuilder.PendingAction
            Case 1
                MainForm14.GetInstance().Show()
                MainForm14.GetInstance().store.Focus()
                ReportBuilder.ResultCode = 0
            Case 2
                ConfigFileLoader.StatusText = "Consult"
                ConfigFileLoader.StatusCode = 15
                MainForm6.Instance().Visible = False
                MainForm6.Instance().Close()
                MainForm14.GetInstance().Show()
                MainForm14.GetInstance().store.Focus()
            Case 3
                WorkbookForm.GetInstance().Show()
            Case 4
                MainForm4.GetInstance().CheckFileAndShowStatus(Nothing, New EventArgs())
        End Select

        ' Cleared so a later opening starts with no action and its back button opens nothing.
        ReportBuilder.PendingAction = 0

        PrintLine(ReportBuilder.LogFile, "Fin: " & ReportBuilder.OperatorName & "/ " & _
                                   ReportBuilder.MachineName2 & "/" & _
                                   ReportBuilder.CurrentFolder & "......................." & Now, "")

        PrintLine(ReportBuilder.LogFile, "Mapeo" & ": " & ConfigFileLoader.ProductName)
        PrintLine(ReportBuilder.LogFile, "Path" & ": " & CurDir())
        PrintLine(ReportBuilder.LogFile, "ParmToken" & ": " & ReportBuilder.TargetName)
        PrintLine(ReportBuilder.LogFile, "NewTokenMap" & ": " & ReportBuilder.Tally)
        PrintLine(ReportBuilder.LogFile, "IndExiste" & ": " & ReportBuilder.Remark)
        PrintLine(ReportBuilder.LogFile, ".......................")

        Me.Close()

        PageSelectionForm.SetInstance(Nothing)
        Exit Sub
L0:
        ConfigFileLoader.ErrorFlag2 = 1
    End Sub 'BackButton_Click

    ''' <summary>
    ''' Leaves SelectedIndex and PendingAction untouched, so the pending action is still set when
    ''' the form is next opened.
    ''' </summary>
    Private Sub ContinueButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ContinueButton.Click
        Me.Close()

        PageSelectionForm.SetInstance(Nothing)

        AppHost.GetInstance().RefreshMenus()

    End Sub 'ContinueButton_Click

    ''' <summary>
    ''' Fills PageSelector and the help labels from ReportBuilder; any exception is logged as
    ''' "Err23:" and shown in a message box.
    ''' </summary>
    Private Sub LoadForm(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Ingresamos al Form que nos pide la App'

        Dim reminderText As String = String.Empty

        Dim closingText As String = String.Empty

        Dim accessText As String = String.Empty

        Dim actionsText As String = String.Empty

        Dim formatsText As String = String.Empty
        Dim optionText As String = String.Empty

        Dim reportKind As String = String.Empty

        Dim currentMap As String = String.Empty

        Dim currentItem As String = String.Empty

        Dim index As Integer = 0


        Try
            MyBase.Text = "Selección de Aplicaciones "

            ' When this form is the default, this blanks the caption just set, and it stays blank
            ' unless PendingAction is 1 to 4.
            PageSelectionForm.GetInstance().Text = String.Empty

            ' Separator is used only to join the sentences for OptionsLabel below.
            ReportBuilder.Separator = vbCrLf

            ' With Items M1, M2, M3 the list reads "M3 ...actual", "M2", "M1"; BackButton_Click
            ' accepts that suffix only on the top item.
            For index = (ReportBuilder.ItemCount2) To 1 Step -1
                If (index = ReportBuilder.ItemCount2) Then
                    currentItem = (ReportBuilder.Items(index) & " ...actual")
                    Me.PageSelector.Items.Add(currentItem)
                Else
                    Me.PageSelector.Items.Add(ReportBuilder.Items(index))
                End If
            Next index


            ' Shows the tagged newest entry; currentItem is set only on the first pass, so with
            ' ItemCount2 = 0 the text is empty.
            Me.PageSelector.Text = currentItem

            currentMap = ReportBuilder.Items(ReportBuilder.ItemCount2)

            ' Cases 1 and 2 set the same texts here and differ only in BackButton_Click; other
            ' values leave reportKind empty in the sentences.
            Select Case ReportBuilder.PendingAction
                Case 1
                    Me.BackButton.Text = "I&mprimir"
                    PageSelectionForm.GetInstance().Text = "Reporte de Indices de Carga actual"
                    reportKind = "ListarIndices"

                Case 2
                    Me.BackButton.Text = "I&mprimir"
                    PageSelectionForm.GetInstance().Text = "Reporte de Indices de Carga actual"
                    reportKind = "ListarIndices"

                Case 3
                    Me.BackButton.Text = "Guardar Indice"
                    PageSelectionForm.GetInstance().Text = "Guardar Indice Actual"
                    reportKind = "GuardarIndice"


                Case 4
                    Me.BackButton.Text = "Cargar Indice"
                    PageSelectionForm.GetInstance().Text = "Cargar Indice"
                    reportKind = "CargaIndice"

            End Select

            optionText = "Esta opción lo llevará a Listar reporte de " & reportKind & " para el mapeo."
            formatsText = "Puede salvarlo en cualquier formato disponible (par06s10.txt). Aquí los envíos de e-mail, impresora y formatos."
            actionsText = "         para realizar algunas acciones dentro del mapeo " & currentMap & "."
            accessText = "... y acceder directamente al mapeo ------> " & currentMap & "."
            closingText = "Una vez finalizado el reporte " & reportKind & " del mapeo " & currentMap & ". Cierre esta pantalla y siga trabajando."

            reminderText = "Recuerde...(NopudeolvidarlsTemp.Outputs )..., las ordenes en uso, se imprimen"


            Me.OptionsLabel.Text = optionText & ReportBuilder.Separator & formatsText & ReportBuilder.Separator & actionsText & ReportBuilder.Separator & accessText & ReportBuilder.Separator & closingText


            ' Each sentence gets its own label; this replaces the joined text written above, so
            ' OptionsLabel shows only optionText.
            Me.OptionsLabel.Text = optionText
            Me.SummaryLabel.Text = formatsText
            Me.ChoicesLabel.Text = actionsText
            Me.DetailsLabel.Text = accessText
            Me.TitleLabel.Text = closingText


            Me.InfoLabel.Text = reminderText


        Catch excep As Exception
            ' Labels set before the failure keep their text; the error is logged before the
            ' message box blocks.
            PrintLine(ReportBuilder.LogFile, "Err23:" & excep.Message)
            MessageBox.Show(excep.Message)
        End Try

    End Sub

End Class
