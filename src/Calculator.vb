Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

''' <summary>
''' The LIFO calculation window. ReportBuilder.GenerateReport writes the price-index catalogue into
''' MasterSheet; the LIFO worksheets and the balance-out sheet are hidden when a run does not use
''' them. One shared default instance, reached under every spelling the callers use.
''' </summary>
Public NotInheritable Class Calculator
    Private Shared defaultInstance As Calculator
    Private Shared initializingDefault As Boolean

    Private layoutRecorder As New ControlLayoutRecorder()
    Private alreadyDisposed As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        MdiParent = AppHost.GetInstance()

        ' A form becomes the default while GetInstance is building it, or when its type declares
        ' the assembly entry point. Any failure in that check is ignored.
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            If initializingDefault Then
                defaultInstance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        defaultInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        If Not Me.DesignMode Then
            layoutRecorder.RecordControlLayout(Me)
        End If
    End Sub

    Public Shared Function GetInstance() As Calculator
        If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
            initializingDefault = True
            defaultInstance = New Calculator()
            initializingDefault = False
        End If
        Return defaultInstance
    End Function

    Public Shared Sub SetInstance(ByVal value As Calculator)
        defaultInstance = value
    End Sub

    Public Shared Function Instance() As Calculator
        Return GetInstance()
    End Function

    Public Shared Function getDefInstance() As Calculator
        Return GetInstance()
    End Function

    Public Shared Function dxc() As Calculator
        Return GetInstance()
    End Function

    Public Shared Sub dxc(ByVal value As Calculator)
        SetInstance(value)
    End Sub

    Public Shared ReadOnly Property ResultsForm() As Calculator
        Get
            Return GetInstance()
        End Get
    End Property

    Public Function MasterSheet() As PrintableWorkbookView
        Return MasterSheetView
    End Function

    Public Function LifoXaWorksheets() As PrintableWorkbookView
        Return LifoXaView
    End Function

    Public Function LifoXxWorksheets() As PrintableWorkbookView
        Return LifoXxView
    End Function

    Public Function LifoYaWorksheets() As PrintableWorkbookView
        Return LifoYaView
    End Function

    Public Function LifoYyWorksheets() As PrintableWorkbookView
        Return LifoYyView
    End Function

    Public Function BalanceOutSheet() As PrintableWorkbookView
        Return BalanceOutView
    End Function

    ' MainForm4 reads CalculatorOpened to choose between showing a new window and making the open
    ' one visible again.
    Private Sub Calculator_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ConfigFileLoader.CalculatorOpened = 1
    End Sub

    Private Sub Calculator_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ConfigFileLoader.CalculatorOpened = 0
    End Sub

    ''' <summary>
    ''' Redraws every sheet, so the window shows what the last report run wrote into them.
    ''' </summary>
    Public Sub Recalculate(ByVal sender As Object, ByVal e As EventArgs)
        MasterSheetView.Refresh()
        LifoXaView.Refresh()
        LifoXxView.Refresh()
        LifoYaView.Refresh()
        LifoYyView.Refresh()
        BalanceOutView.Refresh()
    End Sub

    ''' <summary>
    ''' Pass 1 of a run; ProcessState counts the passes until FinishRun sets it back to 0.
    ''' </summary>
    Public Sub RunFirstPass(ByVal sender As Object, ByVal e As EventArgs)
        ReportBuilder.ProcessState = 1
        ReportBuilder.ProcessedCount = 1
        Recalculate(sender, e)
    End Sub

    Public Sub RunNextPass(ByVal sender As Object, ByVal e As EventArgs)
        ReportBuilder.ProcessState = ReportBuilder.ProcessState + 1
        ReportBuilder.ProcessedCount = ReportBuilder.ProcessedCount + 1
        Recalculate(sender, e)
    End Sub

    ' The month loop of MainForm10 starts a run with dxh and continues it with dxd.
    Public Sub dxh(ByVal sender As Object, ByVal e As EventArgs)
        RunFirstPass(sender, e)
    End Sub

    Public Sub dxd(ByVal sender As Object, ByVal e As EventArgs)
        RunNextPass(sender, e)
    End Sub

    ''' <summary>
    ''' Ends a run: the window closes, the default is cleared and the main panel is restored.
    ''' </summary>
    Public Sub FinishRun(ByVal sender As Object, ByVal e As EventArgs)
        ReportBuilder.ProcessState = 0
        CloseCalculator(sender, e)
    End Sub

    Public Sub CloseCalculator(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        MainForm4.GetInstance().WindowState = FormWindowState.Maximized
        Me.Close()
        SetInstance(Nothing)
    End Sub

    ' MainForm18 shows the calculator again when it closes.
    Private Sub SettingsButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SettingsButton.Click
        MainForm18.getDefInstance().Show()
    End Sub

End Class
