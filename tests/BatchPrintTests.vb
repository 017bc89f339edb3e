Imports System.IO
Imports Xunit

''' <summary>The batch "print / save all reports" run, in its two variants (PrintForm and ExportForm3),
''' and the company report ReportForm2 that both run.</summary>
Public Class BatchPrintTests
    Inherits CompanyFixture

    Public Sub New()
        closer.AcceptDialogs = True
        closer.SaveFolder = root
    End Sub

    Private Shared Function Field(Of T)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), T)
    End Function

    ' ReportForm2: one row per item with its number, name and the balance of the current period.
    <Fact>
    Public Sub ReportForm2_ListsEachItemWithItsCurrentBalance()
        Dim report As ReportForm2 = ReportForm2.GetInstance()
        For item As Integer = 1 To 3
            Assert.Equal(CDbl(item), report.ReportView.ActiveWorksheet.Cells(item, 0).Value)
            Assert.Equal("POOL " & item, report.ReportView.ActiveWorksheet.Cells(item, 1).Text)
            Assert.Equal(CompanyData.Balance(item, 4), report.ReportView.ActiveWorksheet.Cells(item, 3).Value)
        Next
        Assert.Equal(CompanyData.CompanyName, report.ReportView.ActiveWorksheet.Cells(0, 0).Text)
    End Sub

    ' PrintForm (host menu): a save run with the company report chosen saves it, then closes and shows the panel.
    <Fact>
    Public Sub PrintForm_SaveRunSavesTheChosenReportAndReturnsToThePanel()
        AppHost.GetInstance().PrintMenuItem.PerformClick()
        Dim batch As PrintForm = PrintForm.GetInstance()
        For Each toggle As CheckBox In {batch.SyncToggle, batch.LogToggle, batch.MailToggle, batch.ValidateToggle, batch.BackupToggle, batch.ArchiveToggle, batch.ConfirmToggle}
            toggle.Checked = False
        Next
        batch.ReportToggle.Checked = True
        batch.CompactToggle.Checked = True
        batch.RunButton.PerformClick()
        Assert.True(File.Exists(Path.Combine(root, CompanyData.CompanyName)), String.Join("|", closer.Texts))
        Assert.True(batch.IsDisposed)
        Assert.True(MainForm4.GetInstance().Visible)
    End Sub

    ' ExportForm3 (panel menu Start): a save run saves the chosen report and stores the choice in the company file.
    <Fact>
    Public Sub ExportForm3_SaveRunSavesTheChosenReportAndStoresTheChoice()
        MainForm4.GetInstance().StartMenuItem.PerformClick()
        Dim batch As ExportForm3 = ExportForm3.GetInstance()
        Assert.True(batch.Visible)
        For Each option1 As CheckBox In batch.OptionsGroup.Controls.OfType(Of CheckBox)()
            option1.Checked = False
        Next
        batch.UnderlineCheck.Checked = True
        Field(Of CheckBox)(batch, "GetVerbose").Checked = True
        batch.RunButton.PerformClick()
        Assert.True(File.Exists(Path.Combine(root, CompanyData.CompanyName)), String.Join("|", closer.Texts))
        Assert.True(batch.IsDisposed)
        Dim definition() As String = File.ReadAllLines(basePath & StringTable.GetString(1771166345))
        Assert.Contains(StringTable.GetString(1771151837), definition)        ' option 9 (the company report) on
        Assert.DoesNotContain(StringTable.GetString(1771151493), definition)  ' option 1 (the balance report) off
    End Sub

    ' ExportForm3: a save run with only the GetCheckTwo report chosen prints nothing (no print dialog, no message).
    <Fact>
    Public Sub ExportForm3_SaveRunWithGetCheckTwoPrintsNothing()
        MainForm4.GetInstance().StartMenuItem.PerformClick()
        Dim batch As ExportForm3 = ExportForm3.GetInstance()
        For Each option1 As CheckBox In batch.OptionsGroup.Controls.OfType(Of CheckBox)()
            option1.Checked = False
        Next
        Field(Of CheckBox)(batch, "GetCheckTwo").Checked = True
        Field(Of CheckBox)(batch, "GetVerbose").Checked = True
        batch.RunButton.PerformClick()
        Assert.True(batch.IsDisposed)
        Assert.Empty(closer.Texts)
    End Sub

    ' ExportForm3: Next with a font size that is not a number fails, but leaves the sheet unlocked.
    <Fact>
    Public Sub ExportForm3_NextWithANonNumericFontSizeLeavesTheSheetUnlocked()
        MainForm4.GetInstance().StartMenuItem.PerformClick()
        Dim batch As ExportForm3 = ExportForm3.GetInstance()
        batch.BoldHeadersCheck.Checked = False
        Field(Of TextBox)(batch, "GetPort").Text = "large"
        batch.ApplyButton.PerformClick()
        ' The lock is re-entrant on this thread, so another thread tries to take it.
        Dim sheets As SpreadsheetGear.IWorkbookSet = Field(Of PrintableWorkbookView)(batch, "GetPrimaryRule").ActiveWorkbookSet
        Dim other As Task = Task.Run(Sub()
                                         sheets.GetLock()
                                         sheets.ReleaseLock()
                                     End Sub)
        Assert.True(other.Wait(3000), "the sheet is still locked")
    End Sub

    ' ExportForm3: Save As onto a name a folder already holds shows the failure.
    <Fact>
    Public Sub ExportForm3_SaveAsOntoAFolderShowsTheFailure()
        ' The company lists a label past the current period; the save proposes it as the file name.
        Dim name As String = CompanyData.PeriodLabel(ReportBuilder.CurrentIndex + 1)
        ReportBuilder.InputLines(ReportBuilder.CurrentIndex + 1) = name
        Directory.CreateDirectory(Path.Combine(root, name))
        MainForm4.GetInstance().StartMenuItem.PerformClick()
        ExportForm3.GetInstance().GetSave.PerformClick()
        Assert.Contains(closer.Texts, Function(t) t.Contains(Path.Combine(root, name)))
    End Sub
End Class
