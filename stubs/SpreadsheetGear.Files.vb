' Stand-in for SpreadsheetGear (cannot be had here): reads and writes workbooks: .xls and .xlsx through NPOI, .csv as text.
Imports System.IO
Imports System.Globalization
Imports NP = NPOI.SS.UserModel

Namespace SpreadsheetGear
    Friend Module WorkbookFiles

        ' ---- reading -----------------------------------------------------------------------------
        Friend Sub Load(ByVal wb As IWorkbook, ByVal fileName As String)
            Dim ext As String = Path.GetExtension(fileName).ToLowerInvariant()
            If ext = ".csv" OrElse ext = ".txt" Then
                LoadCsv(wb, fileName)
                Return
            End If
            Dim book As NP.IWorkbook
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                book = NP.WorkbookFactory.Create(fs)
            End Using
            For i As Integer = 0 To book.NumberOfSheets - 1
                Dim src As NP.ISheet = book.GetSheetAt(i)
                Dim ws As New IWorksheet(wb, src.SheetName)
                wb.Sheets_.Add(ws)
                For r As Integer = Math.Max(0, src.FirstRowNum) To src.LastRowNum
                    Dim row As NP.IRow = src.GetRow(r)
                    If row Is Nothing Then Continue For
                    If row.ZeroHeight Then ws.RowHidden.Add(r)
                    If row.IsFormatted OrElse Math.Abs(row.HeightInPoints - src.DefaultRowHeightInPoints) > 0.1 Then ws.RowH(r) = row.HeightInPoints
                    For Each c As NP.ICell In row.Cells
                        Dim cell As Cell = ws.CellAt(r, c.ColumnIndex, True)
                        ReadValue(c, c.CellType, cell)
                        If c.CellType = NP.CellType.Formula Then
                            cell.Formula = "=" & c.CellFormula
                            ReadValue(c, c.CachedFormulaResultType, cell)
                        End If
                        ReadStyle(book, c.CellStyle, cell.F)
                    Next
                Next
                Dim lastCol As Integer = ws.Cells_.Keys.Select(Function(k) CInt(k Mod IWorksheet.MaxCols)).DefaultIfEmpty(0).Max()
                For c As Integer = 0 To lastCol + 1
                    Dim w As Double = CDbl(src.GetColumnWidth(c)) / 256
                    If Math.Abs(w - CDbl(src.DefaultColumnWidth)) > 0.01 Then ws.ColW(c) = w
                    If src.IsColumnHidden(c) Then ws.ColHidden.Add(c)
                Next
                For m As Integer = 0 To src.NumMergedRegions - 1
                    Dim a As NPOI.SS.Util.CellRangeAddress = src.GetMergedRegion(m)
                    ws.Merged.Add(New Rect(a.FirstRow, a.FirstColumn, a.LastRow, a.LastColumn))
                Next
                ws.ProtectContents = src.Protect
                ws.PageSetup.Orientation = If(src.PrintSetup.Landscape, PageOrientation.Landscape, PageOrientation.Portrait)
            Next
            wb.ActiveIndex = Math.Max(0, book.ActiveSheetIndex)
        End Sub
        Private Sub ReadValue(ByVal c As NP.ICell, ByVal type As NP.CellType, ByVal cell As Cell)
            Select Case type
                Case NP.CellType.Numeric : cell.Value = c.NumericCellValue
                Case NP.CellType.String : cell.Value = c.StringCellValue
                Case NP.CellType.Boolean : cell.Value = c.BooleanCellValue
            End Select
        End Sub
        Private Sub ReadStyle(ByVal book As NP.IWorkbook, ByVal st As NP.ICellStyle, ByVal f As Fmt)
            If st Is Nothing Then Return
            f.NumberFormat = If(st.GetDataFormatString(), "General")
            Dim font As NP.IFont = st.GetFont(book)
            f.FontName = font.FontName
            f.FontSize = font.FontHeightInPoints
            f.Bold = font.IsBold
            f.Underline = If(font.Underline = NP.FontUnderlineType.None, UnderlineStyle.None, UnderlineStyle.Single)
            Select Case st.Alignment
                Case NP.HorizontalAlignment.Left : f.HAlign = HAlign.Left
                Case NP.HorizontalAlignment.Center, NP.HorizontalAlignment.CenterSelection : f.HAlign = HAlign.Center
                Case NP.HorizontalAlignment.Right : f.HAlign = HAlign.Right
            End Select
            f.VAlign = If(st.VerticalAlignment = NP.VerticalAlignment.Top, VAlign.Top, If(st.VerticalAlignment = NP.VerticalAlignment.Center, VAlign.Center, VAlign.Bottom))
            f.Wrap = st.WrapText
            f.Locked = st.IsLocked
            Select Case st.BorderBottom
                Case NP.BorderStyle.None : f.Border = LineStyle.None
                Case NP.BorderStyle.Double : f.Border = LineStyle.Double
                Case NP.BorderStyle.Medium : f.Border = LineStyle.Continuous : f.BorderWeight = BorderWeight.Medium
                Case NP.BorderStyle.Hair : f.Border = LineStyle.Continuous : f.BorderWeight = BorderWeight.Hairline
                Case Else : f.Border = LineStyle.Continuous
            End Select
            If st.FillPattern = NP.FillPattern.SolidForeground Then
                Dim rgb As Byte() = Nothing
                Dim xc = TryCast(st.FillForegroundColorColor, NPOI.XSSF.UserModel.XSSFColor)
                If xc IsNot Nothing Then rgb = xc.RGB
                Dim hc = TryCast(st.FillForegroundColorColor, NPOI.HSSF.Util.HSSFColor)
                If hc IsNot Nothing Then rgb = hc.RGB
                If rgb IsNot Nothing AndAlso rgb.Length >= 3 Then f.Interior = Color.FromArgb(rgb(0), rgb(1), rgb(2))
            End If
        End Sub

        Private Sub LoadCsv(ByVal wb As IWorkbook, ByVal fileName As String)
            Dim ws As New IWorksheet(wb, Path.GetFileNameWithoutExtension(fileName))
            wb.Sheets_.Add(ws)
            Dim r As Integer = 0
            For Each line As String In File.ReadAllLines(fileName)
                Dim fields As New List(Of String)
                Dim sb As New Text.StringBuilder()
                Dim quoted As Boolean = False
                For i As Integer = 0 To line.Length - 1
                    Dim ch As Char = line(i)
                    If quoted Then
                        If ch = """"c AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                            sb.Append(ch) : i += 1
                        ElseIf ch = """"c Then
                            quoted = False
                        Else
                            sb.Append(ch)
                        End If
                    ElseIf ch = """"c Then
                        quoted = True
                    ElseIf ch = ","c Then
                        fields.Add(sb.ToString()) : sb.Clear()
                    Else
                        sb.Append(ch)
                    End If
                Next
                fields.Add(sb.ToString())
                For c As Integer = 0 To fields.Count - 1
                    If fields(c) = "" Then Continue For
                    Dim d As Double
                    ws.CellAt(r, c, True).Value = If(Double.TryParse(fields(c), NumberStyles.Float, CultureInfo.InvariantCulture, d), CObj(d), fields(c))
                Next
                r += 1
            Next
        End Sub

        ' ---- writing -----------------------------------------------------------------------------
        Friend Sub Save(ByVal wb As IWorkbook, ByVal fileName As String, ByVal format As FileFormat)
            If format = FileFormat.CSV Then
                SaveCsv(wb.ActiveWorksheet, fileName)
                Return
            End If
            Dim book As NP.IWorkbook = If(format = FileFormat.Excel8, CType(New NPOI.HSSF.UserModel.HSSFWorkbook(), NP.IWorkbook), New NPOI.XSSF.UserModel.XSSFWorkbook())
            Dim styles As New Dictionary(Of String, NP.ICellStyle)
            Dim names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each ws In wb.Sheets_
                Dim name As String = SheetName(ws.Name, names)
                Dim dst As NP.ISheet = book.CreateSheet(name)
                For Each kv In ws.Cells_.OrderBy(Function(x) x.Key)
                    Dim r As Integer = CInt(kv.Key \ IWorksheet.MaxCols), c As Integer = CInt(kv.Key Mod IWorksheet.MaxCols)
                    If format = FileFormat.Excel8 AndAlso (r > 65535 OrElse c > 255) Then Continue For     ' beyond an .xls sheet
                    Dim row As NP.IRow = If(dst.GetRow(r), dst.CreateRow(r))
                    Dim cell As NP.ICell = row.CreateCell(c)
                    WriteValue(cell, kv.Value)
                    cell.CellStyle = StyleFor(book, styles, kv.Value.F)
                Next
                For Each kv In ws.RowH
                    If kv.Key < 65536 OrElse format <> FileFormat.Excel8 Then CType(If(dst.GetRow(kv.Key), dst.CreateRow(kv.Key)), NP.IRow).HeightInPoints = CSng(kv.Value)
                Next
                For Each r In ws.RowHidden.Where(Function(x) x < 65536 OrElse format <> FileFormat.Excel8).ToList()
                    CType(If(dst.GetRow(r), dst.CreateRow(r)), NP.IRow).ZeroHeight = True
                Next
                For Each kv In ws.ColW.Where(Function(x) x.Key < 256 OrElse format <> FileFormat.Excel8)
                    dst.SetColumnWidth(kv.Key, CInt(Math.Min(255, kv.Value) * 256))
                Next
                For Each c In ws.ColHidden.Where(Function(x) x < 256 OrElse format <> FileFormat.Excel8)
                    dst.SetColumnHidden(c, True)
                Next
                For Each m In ws.Merged.Distinct()
                    If (m.R2 > m.R1 OrElse m.C2 > m.C1) AndAlso (format <> FileFormat.Excel8 OrElse (m.R2 < 65536 AndAlso m.C2 < 256)) Then
                        Try
                            dst.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(m.R1, m.R2, m.C1, m.C2))
                        Catch ex As Exception     ' overlapping merges are skipped
                        End Try
                    End If
                Next
                dst.PrintSetup.Landscape = ws.PageSetup.Orientation = PageOrientation.Landscape
                dst.PrintSetup.PaperSize = CShort(ws.PageSetup.PaperSize)
                If ws.ProtectContents Then dst.ProtectSheet("")
            Next
            If wb.Sheets_.Count > 0 Then book.SetActiveSheet(wb.ActiveWorksheet.Index) : book.SetSelectedTab(wb.ActiveWorksheet.Index)
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                book.Write(fs)
            End Using
        End Sub
        ''' <summary>A sheet name Excel accepts: no []:*?/\, at most 31 characters, unique in the book.</summary>
        Private Function SheetName(ByVal name As String, ByVal used As HashSet(Of String)) As String
            Dim s As String = System.Text.RegularExpressions.Regex.Replace(If(name, ""), "[\[\]:*?/\\]", "_")
            If s = "" Then s = "Sheet"
            If s.Length > 31 Then s = s.Substring(0, 31)
            Dim n As Integer = 2, baseName As String = s
            While used.Contains(s)
                s = Left(baseName, 27) & "(" & n & ")" : n += 1
            End While
            used.Add(s)
            Return s
        End Function
        Private Sub WriteValue(ByVal cell As NP.ICell, ByVal src As Cell)
            If src.Formula IsNot Nothing Then
                Try
                    cell.SetCellFormula(src.Formula.Substring(1))
                    Return
                Catch ex As Exception           ' a formula NPOI cannot parse is kept as its text
                    cell.SetCellValue(src.Formula)
                    Return
                End Try
            End If
            Dim v As Object = src.Value
            If TypeOf v Is Double Then
                cell.SetCellValue(CDbl(v))
            ElseIf TypeOf v Is Boolean Then
                cell.SetCellValue(CBool(v))
            ElseIf TypeOf v Is Date Then
                cell.SetCellValue(CDate(v))
            ElseIf v IsNot Nothing Then
                cell.SetCellValue(Convert.ToString(v))
            End If
        End Sub
        Private Function StyleFor(ByVal book As NP.IWorkbook, ByVal styles As Dictionary(Of String, NP.ICellStyle), ByVal f As Fmt) As NP.ICellStyle
            Dim key As String = String.Join("|", f.NumberFormat, f.FontName, f.FontSize, f.Bold, f.Underline, f.FontColor.ToArgb(), f.HAlign, f.VAlign, f.Wrap, f.Locked,
                                            If(f.Interior.HasValue, f.Interior.Value.ToArgb(), 0), f.Border, f.BorderWeight)
            Dim st As NP.ICellStyle = Nothing
            If styles.TryGetValue(key, st) Then Return st
            st = book.CreateCellStyle()
            If f.NumberFormat <> "" AndAlso f.NumberFormat <> "General" Then st.DataFormat = book.CreateDataFormat().GetFormat(f.NumberFormat)
            Dim font As NP.IFont = book.CreateFont()
            font.FontName = f.FontName
            font.FontHeightInPoints = f.FontSize
            font.IsBold = f.Bold
            If f.Underline <> UnderlineStyle.None Then font.Underline = NP.FontUnderlineType.Single
            st.SetFont(font)
            st.Alignment = If(f.HAlign = HAlign.Left, NP.HorizontalAlignment.Left, If(f.HAlign = HAlign.Center, NP.HorizontalAlignment.Center, If(f.HAlign = HAlign.Right, NP.HorizontalAlignment.Right, NP.HorizontalAlignment.General)))
            st.VerticalAlignment = If(f.VAlign = VAlign.Top, NP.VerticalAlignment.Top, If(f.VAlign = VAlign.Center, NP.VerticalAlignment.Center, NP.VerticalAlignment.Bottom))
            st.WrapText = f.Wrap
            st.IsLocked = f.Locked
            If f.Border <> LineStyle.None Then
                Dim b As NP.BorderStyle = If(f.Border = LineStyle.Double, NP.BorderStyle.Double, If(f.BorderWeight = BorderWeight.Medium, NP.BorderStyle.Medium, If(f.BorderWeight = BorderWeight.Hairline, NP.BorderStyle.Hair, NP.BorderStyle.Thin)))
                st.BorderTop = b : st.BorderBottom = b : st.BorderLeft = b : st.BorderRight = b
            End If
            If f.Interior.HasValue Then
                Dim c As Color = f.Interior.Value
                If TypeOf book Is NPOI.HSSF.UserModel.HSSFWorkbook Then
                    Dim pal = DirectCast(book, NPOI.HSSF.UserModel.HSSFWorkbook).GetCustomPalette()
                    Dim hc = If(pal.FindColor(c.R, c.G, c.B), pal.FindSimilarColor(c.R, c.G, c.B))
                    st.FillForegroundColor = hc.Indexed
                Else
                    DirectCast(st, NPOI.XSSF.UserModel.XSSFCellStyle).SetFillForegroundColor(New NPOI.XSSF.UserModel.XSSFColor(New Byte() {c.R, c.G, c.B}))
                End If
                st.FillPattern = NP.FillPattern.SolidForeground
            End If
            styles(key) = st
            Return st
        End Function

        Private Sub SaveCsv(ByVal ws As IWorksheet, ByVal fileName As String)
            Dim used As Rect = ws.UsedRange.A
            Dim sb As New Text.StringBuilder()
            If ws.Cells_.Values.Any(Function(c) Not c.IsEmpty) Then
                For r As Integer = 0 To used.R2
                    For c As Integer = 0 To used.C2
                        If c > 0 Then sb.Append(",")
                        Dim t As String = IRange.CellText(ws.CellAt(r, c, False))
                        If t.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then t = """" & t.Replace("""", """""") & """"
                        sb.Append(t)
                    Next
                    sb.AppendLine()
                Next
            End If
            File.WriteAllText(fileName, sb.ToString())
        End Sub
    End Module
End Namespace
