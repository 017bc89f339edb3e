' Prints the grid view's workbook or just its active sheet, either through a print dialog or
' straight to a file, and also holds the form's close, clipboard and edit-mode handlers plus a
' per-row totals accumulator. Each print routine takes the view's lock, builds a
' WorkbookPrintDocument from a one-item list of printables, and releases the lock in Finally.
' Shared state lives in ReportBuilder and the form's GetInstance singleton, which the handlers
' read and reset.
Imports System.IO
Imports System.Drawing.Printing
Imports LarcomAndYoung.Windows.Forms.ReSize

Partial Public NotInheritable Class MainForm14
    Inherits System.Windows.Forms.Form

#Region "印刷"

    ''' <summary>
    ''' Finds the widest column count among the active sheets, widens the selection to that many
    ''' columns, then shows the dialog for the active sheet only. For example, with three pages
    ''' where only pages 1 and 3 are active, with column counts 5 and 8, MaxW ends at 8; with no
    ''' active page it stays 0.
    ''' </summary>
    Public Sub LoadWorkbookView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles actionButton.Click
        Dim MaxW As Integer = 0
        Dim CntW As Integer = 0
        Dim i As Integer = 0

        Try
            ' Page indices are 1-based and run up to PageNumber inclusive.
            For i = 1 To GetInstance().grdFV.PageNumber
                If GetInstance().grdFV.IsSheetActive(i) Then
                    CntW = CntW + 1
                    If ReportBuilder.ColumnCounts(i) > MaxW Then
                        MaxW = ReportBuilder.ColumnCounts(i)
                    End If
                End If
            Next

            GetInstance().grdFV.SelectRange(1, 1, MaxW, GetInstance().grdFV.ColumnLimit())
            GetInstance().grdFV.AddPrintable()
            GetInstance().grdFV.SelectRange(1, 1, MaxW, GetInstance().grdFV.ColumnLimit())
            GetInstance().grdFV.AddPrintable()
            GetInstance().grdFV.SheetTitle(ReportBuilder.ReportTitle & StringTable.GetString(1771291257))
            PrintWithDialog(grdFV)
            ' After printing or cancelling, selection collapses back to a single cell and focus
            ' returns to the grid.
            GetInstance().grdFV.SelectRange(7, 2, 7, 2)
            GetInstance().grdFV.Focus()
        Catch ex As Exception
            ' Errors are written to the already-open log file number rather than shown to the
            ' user.
            PrintLine(ReportBuilder.LogFileNumber, StringTable.GetString(1771291254) & ex.Message)
            If ConfigFileLoader.SecurityLevel = CInt(ConfigFileLoader.SecurityFlag) Then Exit Sub
        End Try
    End Sub

    Public Sub OnPrintClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintItem.Click
        PrintWorkbook(False, String.Empty)
    End Sub

    ''' <summary>
    ''' PathFolder is read only when ToFile is True. The dialog path prints the whole workbook,
    ''' while the file path prints only the active sheet.
    ''' </summary>
    Public Sub PrintWorkbook(ByVal ToFile As Boolean, ByVal PathFolder As String)
        If ToFile Then
            PrintToFile(grdFV, PathFolder, StringTable.GetString(1771291257))
        Else
            PrintWithDialogAndTitle(grdFV, StringTable.GetString(1771291257))
        End If
    End Sub

    Private Sub PrintWithDialogAndTitle(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView, ByVal SheetName As String)
        Try
            ' GetLock sits inside Try here, so the Finally below calls ReleaseLock even when
            ' GetLock itself throws.
            view.GetLock()
            Using pd As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = CreateWorkbookPrintDocument(view.ActiveWorkbook)
                ' Show the print dialog
                Dim pdialog As New PrintDialog()
                pdialog.Document = pd
                ' An IntPtr size above 4 bytes means a 64-bit process.
                If IntPtr.Size > 4 Then
                    ' Use OS dialog on 64-bit OS.  The .NET PrintDialog is limited to 32-bit Windows API's
                    pdialog.UseEXDialog = True
                End If
                pd.DocumentName = ReportBuilder.ReportTitle & SheetName
                ' Cancelling the dialog skips Print, and Using still disposes the document.
                If pdialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    pd.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.GetString(1771126042), _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Prints without a dialog to the printer named in ReportBuilder, sending output to a file.
    ''' With PathFolder "C:\out" and a document name "X", the file becomes "C:\out\X" followed by
    ''' the suffix string.
    ''' </summary>
    Private Sub PrintToFile(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView, ByVal PathFolder As String, ByVal SheetName As String)
        Try
            view.GetLock()
            Using pd As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = CreateSheetPrintDocument(view.ActiveWorkbook)
                pd.DocumentName = ReportBuilder.ReportTitle & SheetName
                ' These settings must be in place before Print; PrintFileName takes effect only
                ' because PrintToFile is set.
                pd.PrinterSettings.PrinterName = ReportBuilder.FilePrinterName
                pd.PrinterSettings.PrintToFile = True
                pd.PrinterSettings.PrintFileName = System.IO.Path.Combine(PathFolder, pd.DocumentName & StringTable.GetString(1771095705))
                pd.Print()
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.GetString(1771126042), _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    Private Sub PrintWithDialog(ByRef view As SpreadsheetGear.Windows.Forms.WorkbookView)
        ' Unlike the other two print routines, the lock is taken before Try, so an exception from
        ' GetLock leaves Finally unrun.
        view.GetLock()
        ' Create a print doc for this workbook
        Try
            Using pd As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument = CreateSheetPrintDocument(view.ActiveWorkbook)
                ' Show the print dialog
                Dim pdialog As New PrintDialog()
                pdialog.Document = pd
                If IntPtr.Size > 4 Then
                    ' Use OS dialog on 64-bit OS.  The .NET PrintDialog is limited to 32-bit Windows API's
                    pdialog.UseEXDialog = True
                End If
                pd.DocumentName = ReportBuilder.ReportTitle & StringTable.GetString(1771291257)
                If pdialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    pd.Print()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, StringTable.GetString(1771126042), _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            view.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Wraps only the active sheet as the single printable. CType throws InvalidCastException when
    ''' the active sheet is not an IWorksheet, and the callers' Catch blocks show that as a message
    ''' box.
    ''' </summary>
    Private Function CreateSheetPrintDocument(ByVal workbook As SpreadsheetGear.IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        Dim data As New List(Of SpreadsheetGear.IPrintable)()
        Dim sheet As SpreadsheetGear.IWorksheet = CType(workbook.ActiveSheet, SpreadsheetGear.IWorksheet)
        data.Add(sheet)
        ' Create the document, passing in the list
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(data)
    End Function

    ''' <summary>
    ''' Passes the whole IWorkbook as the printable, so every sheet goes into the document.
    ''' </summary>
    Private Function CreateWorkbookPrintDocument(ByVal workbook As SpreadsheetGear.IWorkbook) As SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument
        Dim data As New List(Of SpreadsheetGear.IPrintable)()
        Dim sheet As SpreadsheetGear.IWorkbook = workbook
        data.Add(sheet)
        ' Create the document, passing in the list
        Return New SpreadsheetGear.Drawing.Printing.WorkbookPrintDocument(data)
    End Function

#End Region

    Public Sub ShutdownMainForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Dim flagMailBox As Integer = 0
        ' CopyItem is disabled before the question is asked, so a later click skips the prompt.
        ' Answering No closes the form at once, skipping the status update, the singleton reset
        ' and the menu refresh below.
        If CopyItem.Enabled = True Then
            CopyItem.Enabled = False
            ReportBuilder.SelectedIndex = 0
            ReportBuilder.LineBreak = StringTable.GetString(1771174187)

            ConfigFileLoader.ErrorMessage = StringTable.GetString(1771291646)
            If MessageBox.Show(ConfigFileLoader.ErrorMessage, StringTable.GetString(1771291455), MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                Me.Close()
                Exit Sub
            End If
        End If

        ' Or evaluates both existence checks every time. Finding either path makes the status
        ' label on MainForm4 show the input line at CurrentIndex + 1.
        If ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174335)) Or ReportBuilder.FileOrDirectoryExists(ReportBuilder.BasePath & StringTable.GetString(1771174287)) Then
            flagMailBox = 1
        End If
        If flagMailBox = 1 Then
            MainForm4.GetInstance().StatusLabel.Visible = True
            MainForm4.GetInstance().StatusLabel.Text = StringTable.GetString(1771174421) & ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1) & StringTable.GetString(1771174523)
        End If
        ' Clearing Scheme here also lifts the block that OnViewModeChecked applies for one
        ' particular scheme.
        ReportBuilder.Scheme = String.Empty
        If ReportBuilder.ToolBarStyle = 1 Then
            MainForm4.GetInstance().WindowState = FormWindowState.Minimized
        Else
            MainForm4.GetInstance().WindowState = FormWindowState.Maximized
        End If
        Me.Close()
        ' The stored instance is cleared only after Close, and menus are refreshed last.
        SetInstance(Nothing)
        AppHost.GetInstance().RefreshMenus()
    End Sub

    Private Sub OnIdle(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Despite the handler's name, this calls CopySelection on the grid; the zoom-out handler below
    ''' likewise calls CutSelection.
    ''' </summary>
    Private Sub OnZoomInClick(sender As Object, e As EventArgs) Handles GK12结算ToolStripMenuItem1.Click
        GetInstance().grdFV.CopySelection()
    End Sub

    Private Sub OnZoomOutClick(sender As Object, e As EventArgs) Handles ZoomOutItem.Click
        GetInstance().grdFV.CutSelection()
    End Sub

    Private Sub ResetLayout()

    End Sub

    Private Sub OnViewModeChecked(sender As Object, e As EventArgs) Handles EditMenu.Click
        ' Edit mode is refused with a message while Scheme equals one particular string; otherwise
        ' UnsupportedMode is turned off and the menu checks are swapped so EditMenu is checked and
        ' UndoItem is not.
        If ReportBuilder.Scheme = StringTable.GetString(1771157603) Then
            MessageBox.Show(StringTable.GetString(1771297931), String.Empty, MessageBoxButtons.OK)
            Exit Sub
        End If
        GetInstance().grdFV.UnsupportedMode = False
        Me.UndoItem.Checked = False
        Me.EditMenu.Checked = True
    End Sub

    ''' <summary>
    ''' The incoming R is ignored and reused as the loop variable. Rows run from ItemGroups(C)
    ''' through CurrentIndex inclusive, so nothing is added when the start row is past CurrentIndex.
    ''' The arrays are passed ByVal, but only their references are copied, so the caller's arrays
    ''' receive the sums.
    ''' </summary>
    Private Sub AccumulateStatistics(ByVal R As Integer, ByVal C As Integer, ByVal KTTot() As Double, ByVal DetzTot() As Double,
            ByVal GTTot() As Double, ByVal DetxTot() As Double)
        For R = ReportBuilder.ItemGroups(C) To ReportBuilder.CurrentIndex
            ReportBuilder.BalanceTotals(R) = ReportBuilder.BalanceTotals(R) + ReportBuilder.Balances(R)
            ' Rows whose rate factor is zero or negative add nothing to RateTotals, which also
            ' avoids a division by zero.
            If ReportBuilder.RateFactors(R) > 0 Then
                ReportBuilder.RateTotals(R) = ReportBuilder.RateTotals(R) + ReportBuilder.Balances(R) / ReportBuilder.RateFactors(R)
            End If
            KTTot(R) = KTTot(R) + ReportBuilder.FallbackPrices(R)
            ReportBuilder.DenominatorTotals(R) = ReportBuilder.DenominatorTotals(R) + ReportBuilder.Denominators(R)
            ReportBuilder.ActivityTotals(R) = ReportBuilder.ActivityTotals(R) + ReportBuilder.Activities(R)
            DetzTot(R) = DetzTot(R) + ReportBuilder.Multipliers2(R)
            ReportBuilder.PrincipalTotals(R) = ReportBuilder.PrincipalTotals(R) + ReportBuilder.PrincipalBalances(R)
            GTTot(R) = GTTot(R) + ReportBuilder.Ratios(R)
            ReportBuilder.AmountTotals(R) = ReportBuilder.AmountTotals(R) + ReportBuilder.Amounts(R)
            DetxTot(R) = DetxTot(R) + ReportBuilder.Reading10(R)
            ReportBuilder.FeeTotals(R) = ReportBuilder.FeeTotals(R) + ReportBuilder.FeeBalances(R)
            ReportBuilder.Balance2Totals(R) = ReportBuilder.Balance2Totals(R) + ReportBuilder.Balances2(R)
            ReportBuilder.PaymentTotals(R) = ReportBuilder.PaymentTotals(R) + ReportBuilder.Payments(R)
            ReportBuilder.InterestTotals(R) = ReportBuilder.InterestTotals(R) + ReportBuilder.InterestAmounts(R)
            ReportBuilder.EndingTotals(R) = ReportBuilder.EndingTotals(R) + ReportBuilder.EndingBalances(R)
            ReportBuilder.DeferredTotals(R) = ReportBuilder.DeferredTotals(R) + ReportBuilder.DeferredBalances(R)
            ReportBuilder.AccruedTotals(R) = ReportBuilder.AccruedTotals(R) + ReportBuilder.AccruedAmounts(R)
            ' Picks how ResultTotals grows. If the deferred balance and the activity differ by
            ' less than 0.5, the principal is added. Otherwise, with a nonzero amount and a
            ' positive principal, Accrued × Principal / Amount is added: accrued 30, amount 60 and
            ' principal 100 give 30 / 0.6 = 50. In all other cases nothing is added.
            If Math.Abs(ReportBuilder.DeferredBalances(R) - ReportBuilder.Activities(R)) < 0.5 Then
                ReportBuilder.ResultTotals(R) = ReportBuilder.ResultTotals(R) + ReportBuilder.PrincipalBalances(R)
            ElseIf (ReportBuilder.Amounts(R) <> 0) And (ReportBuilder.PrincipalBalances(R) > 0) Then
                ReportBuilder.ResultTotals(R) = ReportBuilder.ResultTotals(R) + ReportBuilder.AccruedAmounts(R) / (ReportBuilder.Amounts(R) / ReportBuilder.PrincipalBalances(R))
            End If
            ReportBuilder.DisposalTotals(R, 0) = ReportBuilder.DisposalTotals(R, 0) + ReportBuilder.Reading20(R)
            ' CombinedTotals receives both the accrued amount and Reading20, so it always equals
            ' the accrued part plus whatever DisposalTotals gained.
            ReportBuilder.CombinedTotals(R, 0) = ReportBuilder.CombinedTotals(R, 0) + ReportBuilder.AccruedAmounts(R) + ReportBuilder.Reading20(R)
            ' The three subtotals count only rows with positive activity, while the matching full
            ' totals above count every row in range.
            If ReportBuilder.Activities(R) > 0 Then
                ReportBuilder.ActivitySubTotals(R) = ReportBuilder.ActivitySubTotals(R) + ReportBuilder.Activities(R)
                ReportBuilder.PrincipalSubTotals(R) = ReportBuilder.PrincipalSubTotals(R) + ReportBuilder.PrincipalBalances(R)
                ReportBuilder.AmountSubTotals(R) = ReportBuilder.AmountSubTotals(R) + ReportBuilder.Amounts(R)
            End If
        Next R
    End Sub
End Class
