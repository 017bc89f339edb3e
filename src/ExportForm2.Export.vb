' Exports a block of the active worksheet as a new, dated workbook and keeps the related form
' settings in the shared ReportBuilder state. RunExport finds the block with FindTargetRange and
' pastes it into a sheet of the workbook at ReportBuilder.Entry73 through CopyRangeToNewWorkbook.
' It then writes that sheet to a new file with SaveSheetAs and points Entry73 at the new file
' through ApplySourcePath, so each export starts from the previous result. The check box and menu
' handlers copy their states into ReportBuilder fields, and SanitizeNameText cleans the name text
' that RunExport puts into the file name.
Option Strict Off
Imports System.IO
Imports SpreadsheetGear
Imports StringTable

Partial Public NotInheritable Class ExportForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by UpdateVersionSuffix to Entry73 with the next version number appended.
    ''' </summary>
    Private _versionedName As String

    Private Sub OnModeOneClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReportBuilder.bzn = 1
    End Sub

    ''' <summary>
    ''' Cleans the name text that RunExport embeds in the output file name. Each step checks for a
    ''' looked-up string, then removes or replaces it in place. Some steps test a looked-up string
    ''' but replace a literal character ('/' or '@' to '-', '\' to '_'), so the replacement depends
    ''' only on that literal.
    ''' </summary>
    Private Sub SanitizeNameText(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If InStr(GetTextBox9().Text, drh(1771173437)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace("/"c, "-"c)
        End If

        If InStr(GetTextBox9().Text, drh(1771172251)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace("@"c, "-"c)
        End If

        If InStr(GetTextBox9().Text, drh(1771153695)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace(drh(1771153695), String.Empty)
        End If

        If InStr(GetTextBox9().Text, drh(1771150234)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace(drh(1771150234), drh(1771071516))
        End If

        If InStr(GetTextBox9().Text, drh(1771150081)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace(drh(1771150081), String.Empty)
        End If

        If InStr(GetTextBox9().Text, drh(1771165662)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace("\"c, "_"c)
        End If

        If InStr(GetTextBox9().Text, drh(1771146998)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace(drh(1771146998), String.Empty)
        End If

        If InStr(GetTextBox9().Text, drh(1771146887)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace(drh(1771146887), String.Empty)
        End If

        If InStr(GetTextBox9().Text, drh(1771147204)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace(drh(1771147204), String.Empty)
        End If

        If InStr(GetTextBox9().Text, drh(1771146903)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace(drh(1771146903), String.Empty)
        End If

        If InStr(GetTextBox9().Text, drh(1771146991)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace(drh(1771146991), String.Empty)
        End If

        ' This looked-up string is also the marker that GetHeaderRowIndex and FindTargetRange
        ' search for, so it never survives into the name.
        If InStr(GetTextBox9().Text, drh(1771149919)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace(drh(1771149919), String.Empty)
        End If

        If InStr(GetTextBox9().Text, drh(1771146911)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace(drh(1771146911), String.Empty)
        End If

        If InStr(GetTextBox9().Text, drh(1771160615)) <> 0 Then
            GetTextBox9().Text = GetTextBox9().Text.Replace(drh(1771160615), String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Flips the menu item and stores the result in Marker43 as 1 or 0, then saves the settings
    ''' right away by calling the SaveSettings handler directly with no sender.
    ''' </summary>
    Private Sub OnToggleCheckClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If GetThirdMenuItem().CheckState = CheckState.Checked Then
            GetThirdMenuItem().CheckState = CheckState.Unchecked
            ReportBuilder.Marker43 = 0
        Else
            GetThirdMenuItem().CheckState = CheckState.Checked
            ReportBuilder.Marker43 = 1
        End If


        SaveSettings(Nothing, New EventArgs())
    End Sub


    ''' <summary>
    ''' Runs only while auto-versioning is checked. Any exception ends the export and shows its
    ''' message.
    ''' </summary>
    Private Sub RunExport()

        Dim OrigName As String
        Dim targetRange As IRange
        Dim wbFile As String
        Dim copiedSheet As IWorksheet

        Try

            If GetAutoVersionCheck().Checked Then

                _activeSheet2 = Spreadsheet().ActiveWorksheet

                ' A Nothing result means no block could be formed, and only a status message is
                ' shown.
                targetRange = FindTargetRange(_activeSheet2)

                If targetRange Is Nothing Then
                    Application.DoEvents()
                    GetTextBox8().Text = drh(1771075267)
                    GetTextBox8().Refresh()

                Else

                    ' Pastes the block into the current source workbook's sheet, at a cell address
                    ' built from _copyNumber.
                    copiedSheet = CopyRangeToNewWorkbook(targetRange, _copyNumber, _activeSheet2)

                    Dim DirName As String
                    Dim baseFileName As String
                    Dim Extension As String
                    Dim newFileName As String

                    OrigName = ReportBuilder.Entry73

                    DirName = Path.GetDirectoryName(OrigName)
                    baseFileName = Path.GetFileNameWithoutExtension(OrigName)

                    ' Cuts the name back to the part before the first separator, so an earlier
                    ' export's suffix is not carried into the new name.
                    If baseFileName.Contains(drh(1771075242)) Then
                        Dim stampPos As Integer = baseFileName.IndexOf(drh(1771075242))
                        baseFileName = baseFileName.Substring(0, stampPos)
                    End If
                    Extension = Path.GetExtension(OrigName)

                    Dim dateStamp As String = Date.Now.ToString(drh(1771075259))
                    ' The new name is the base name, then the separator, the combo box text, the
                    ' name text and the date stamp, then the original extension.
                    newFileName = baseFileName & drh(1771075242) & GetComboBox1().Text & drh(1771152581) & GetTextBox9().Text & drh(1771152581) & dateStamp & Extension

                    wbFile = Path.Combine(DirName, newFileName)

                    If copiedSheet IsNot Nothing Then
                        SaveSheetAs(copiedSheet, wbFile)
                    End If

                    ' The new file becomes the source only if the paste worked and the file was
                    ' actually written.
                    If copiedSheet IsNot Nothing AndAlso File.Exists(wbFile) Then
                        ApplySourcePath(wbFile)
                        Application.DoEvents()
                        GetTextBox8().Text = drh(1771075210)
                        GetTextBox8().Refresh()
                    End If

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the zero-based row of the last marker match, minus one. If there is no match, R
    ''' stays 0 and the result is -1.
    ''' </summary>
    Public Shared Function GetHeaderRowIndex(ByVal wb As IWorksheet) As Long

        Dim rng As IRange
        Dim WBRng As IRange
        Dim ws As IWorksheet
        Dim R As Integer
        Dim C As Integer

        ws = wb
        WBRng = ws.UsedRange

        ' Searching backwards from the first used cell wraps around to the last match in row
        ' order.
        rng = WBRng.Find(drh(1771149919), WBRng(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByRows, SearchDirection.Previous, False)
        R = If(rng Is Nothing, 0, rng.Row)

        rng = WBRng.Find(drh(1771149919), WBRng(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByColumns, SearchDirection.Previous, False)
        C = If(rng Is Nothing, 0, rng.Column)


        Return R - 1

    End Function


    ''' <summary>
    ''' Builds the block to export. It starts five rows below the top of the used range at its first
    ''' column, and ends three rows above the last marker row, in the last marker column. For
    ''' example, with the used range starting at row 0 and column 0 and the last marker at row 40
    ''' and column 8, the block is rows 5 to 37 and columns 0 to 8.
    ''' </summary>
    Public Shared Function FindTargetRange(ByVal wb As IWorksheet) As IRange

        Dim rng As IRange
        Dim WBRng As IRange
        Dim ws As IWorksheet
        Dim LR0 As Integer
        Dim LC0 As Integer

        ws = wb
        WBRng = ws.UsedRange
        Dim MTotal As IRange
        Dim top As Short = 5
        Dim LRtop As Short = 3

        Try

            rng = WBRng.Find(drh(1771149919), WBRng(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByRows, SearchDirection.Previous, False)
            LR0 = If(rng Is Nothing, 0, rng.Row)

            rng = WBRng.Find(drh(1771149919), WBRng(0, 0), FindLookIn.Formulas, LookAt.Part, SearchOrder.ByColumns, SearchDirection.Previous, False)
            LC0 = If(rng Is Nothing, 0, rng.Column)

            MTotal = ws.Cells(ws.UsedRange.Row + top, ws.UsedRange.Column, LR0 - LRtop, LC0)

        Catch

            MTotal = Nothing

        End Try

        Return MTotal

    End Function

    ''' <summary>
    ''' Pastes into ws at a cell address made from the looked-up prefix and RNo, while holding both
    ''' workbook-set locks. On an exception it shows the message and returns Nothing.
    ''' </summary>
    Private Function CopyRangeToSheets(ByVal rng As IRange, ByVal RNo As Long, ByVal ws As IWorksheet, ByVal buwb As IWorksheet) As IWorksheet

        Dim sheetName As String

        Try

            sheetName = drh(1771161730) & RNo.ToString

            ws.WorkbookSet.GetLock()
            buwb.WorkbookSet.GetLock()

            rng.Copy(ws.Cells(sheetName))
            Return ws

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally
            ws.WorkbookSet.ReleaseLock()
            buwb.WorkbookSet.ReleaseLock()
        End Try

    End Function

    ''' <summary>
    ''' Opens the workbook stored at Entry73 and pastes the block into its named sheet. The flags
    ''' ensure that Finally releases only locks that were actually taken, in reverse order. On
    ''' failure it shows the message and returns Nothing.
    ''' </summary>
    Private Function CopyRangeToNewWorkbook(ByVal rng As IRange, ByVal RNo As Long, ByVal ws As IWorksheet) As IWorksheet

        Dim sheetName As String
        Dim wb As IWorkbook
        Dim buwb As IWorksheet
        Dim wsLocked As Boolean = False
        Dim buwbLocked As Boolean = False

        Try

            sheetName = drh(1771161730) & RNo.ToString

            wb = Factory.GetWorkbook(ReportBuilder.Entry73)
            buwb = wb.Worksheets(drh(1771093352))

            ws.WorkbookSet.GetLock()
            wsLocked = True
            buwb.WorkbookSet.GetLock()
            buwbLocked = True

            rng.Copy(buwb.Cells(sheetName))

            Return buwb

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally
            If buwbLocked Then buwb.WorkbookSet.ReleaseLock()
            If wsLocked Then ws.WorkbookSet.ReleaseLock()
        End Try

    End Function

    ''' <summary>
    ''' The copy is placed after the new workbook's default sheet before that sheet is deleted, so
    ''' the workbook always has at least one sheet. The copy is renamed to the sheet name that
    ''' CopyRangeToNewWorkbook reads, so the saved file works as the next source. The file is saved
    ''' in the Excel 97-2003 format.
    ''' </summary>
    Private Sub SaveSheetAs(ByVal ws As IWorksheet, ByVal wbFile As String)

        Try
            Dim wb As IWorkbook
            wb = Factory.GetWorkbook

            Dim copiedSheet As IWorksheet

            copiedSheet = ws.CopyAfter(wb.Worksheets(drh(1771075128)))
            copiedSheet.Name = drh(1771093352)
            wb.Worksheets(drh(1771075128)).Delete()
            wb.SaveAs(wbFile, FileFormat.Excel8)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the saved file the new source: it updates the text box and Entry73, then writes the
    ''' report file so the change persists.
    ''' </summary>
    Private Sub ApplySourcePath(ByVal wbFile As String)
        GetTextBox14().Text = wbFile
        ReportBuilder.Entry73 = wbFile
        ConfigFileLoader.WriteReportFile()
    End Sub



    ''' <summary>
    ''' Numbers the next version from the last three characters of Entry73, so Entry73 must have at
    ''' least three characters. For example, an ending of "007" gives 8, and "007" &amp; "8" is
    ''' appended. A non-numeric ending gives 1.
    ''' </summary>
    Private Sub UpdateVersionSuffix(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If GetAutoVersionCheck().Checked Then

            If GetCheckBox3().Checked = False Then
                ' This is only a warning; the version is still computed.
                MessageBox.Show(drh(1771075127))
            End If

            Dim lastChar As String = ReportBuilder.Entry73.Substring(ReportBuilder.Entry73.Length - 3, 3)

            If IsNumeric(lastChar) Then
                _selectedIndex = Short.Parse(lastChar) + 1
            Else
                _selectedIndex = 1
            End If

            _versionedName = ReportBuilder.Entry73 & _selectedIndex.ToString
        End If

        ' Runs whether or not the box is checked, so Switch1 always matches the check box.
        ReportBuilder.Switch1 = GetAutoVersionCheck().Checked

    End Sub

    ''' <summary>
    ''' On load, restores the auto-version check box from the stored Switch1.
    ''' </summary>
    Private Sub RestoreCheckedState(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ReportBuilder.Switch1 Then
            GetAutoVersionCheck().Checked = True
        Else
            GetAutoVersionCheck().Checked = False
        End If

    End Sub

    Private Sub ToggleAutoVersion(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If GetAutoVersionCheck().Checked Then
            GetAutoVersionCheck().Checked = False
        Else
            GetAutoVersionCheck().Checked = True
        End If

        ReportBuilder.Switch1 = GetAutoVersionCheck().Checked

    End Sub


    ''' <summary>
    ''' Checks run in order, and the first failure shows its own message and returns False.
    ''' </summary>
    Public Function IsValidOutputPath(ByVal fileName As String) As Boolean
        If fileName.Length > 218 Then
            MessageBox.Show(drh(1771075490))
            Return False
        End If
        If fileName.IndexOfAny(Path.GetInvalidPathChars()) >= 0 Then
            MessageBox.Show(drh(1771075346))
            Return False
        End If
        Dim file As String = Path.GetFileName(fileName)
        If file.Length > 207 Then
            MessageBox.Show(drh(1771075397))
            Return False
        End If
        If file.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then
            MessageBox.Show(drh(1771073765))
            Return False
        End If
        Dim ext As String() = {drh(1771094246), drh(1771071607), drh(1771071568), drh(1771073748), drh(1771114496)}
        ' GetExtension keeps the leading dot and the value is lowercased, so ".XLS" is compared as
        ' ".xls". The allowed entries must match exactly, because Contains does an exact
        ' comparison.
        Dim _ext As String = Path.GetExtension(fileName).ToLower()
        If Not ext.Contains(_ext) Then
            MessageBox.Show(drh(1771073568))
            Return False
        End If
        ' Only the folder must exist; the file itself may be new.
        If Directory.Exists(Path.GetDirectoryName(fileName)) = False Then
            MessageBox.Show(drh(1771073645))
            Return False
        End If
        Return True
    End Function

End Class
