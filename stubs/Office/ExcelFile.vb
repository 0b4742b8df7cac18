' Stand-in for Excel's file loading and saving: writes a workbook's cell values as CSV, tab
' separated text or an HTML table, and as a small text PDF for ExportAsFixedFormat; reads CSV
' and tab separated text, and the sheet names and cell values of an Excel package (.xlsx/.xlsm).
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Excel

    Friend Module WorkbookFile

        Friend Function CellText(ByVal v As Object) As String
            If v Is Nothing Then Return ""
            If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
            ' Dates are written in the current culture's short date form, whatever number format
            ' the cell has, where Excel writes the cell's displayed text.
            If TypeOf v Is Date Then Return CDate(v).ToString("d")
            Return Convert.ToString(v)
        End Function

        ''' <summary>Rows 1..last written row, columns 1..last written column, as text.</summary>
        Friend Function RowsOf(ByVal ws As _Worksheet) As List(Of String())
            Dim rows As New List(Of String())
            For r As Integer = 1 To ws.UsedRows
                Dim cells(ws.UsedCols - 1) As String
                For c As Integer = 1 To ws.UsedCols
                    cells(c - 1) = CellText(ws.GetCell(r, c))
                Next
                rows.Add(cells)
            Next
            Return rows
        End Function

        Private Function CsvField(ByVal s As String) As String
            If s.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then Return """" & s.Replace("""", """""") & """"
            Return s
        End Function

        Private Function Html(ByVal s As String) As String
            Return s.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;")
        End Function

        ''' <summary>
        ''' CSV (xlCSV, xlCSVMSDOS or a .csv name) holds the active sheet; HTML (xlHtml or .htm/.html)
        ''' and tab separated text (every other format) hold every sheet, each under its name when
        ''' there are several. xlUnicodeText is written as UTF-16.
        ''' </summary>
        Friend Sub Write(ByVal wb As Workbook, ByVal target As String, ByVal format As Object)
            Dim ext As String = Path.GetExtension(target).ToLowerInvariant()
            Dim fmt As Integer = If(format Is Nothing, 0, CInt(format))
            Dim sb As New StringBuilder
            Dim enc As Encoding = New UTF8Encoding(False)
            If fmt = XlFileFormat.xlCSV OrElse fmt = XlFileFormat.xlCSVMSDOS OrElse (fmt = 0 AndAlso ext = ".csv") Then
                For Each r As String() In RowsOf(wb.ActiveSheet)
                    sb.Append(String.Join(",", r.Select(Function(x) CsvField(x)))).Append(vbCrLf)
                Next
            ElseIf fmt = XlFileFormat.xlHtml OrElse (fmt = 0 AndAlso (ext = ".htm" OrElse ext = ".html")) Then
                ' Unlike Excel's xlHtml output, which keeps formatting and writes a folder of
                ' supporting files for several sheets, this writes one file of plain tables.
                sb.Append("<html><body>").Append(vbCrLf)
                For Each ws As Worksheet In wb.Sheets
                    sb.Append("<h3>").Append(Html(ws.Name)).Append("</h3><table border=""1"">").Append(vbCrLf)
                    For Each r As String() In RowsOf(ws)
                        sb.Append("<tr>").Append(String.Concat(r.Select(Function(x) "<td>" & Html(x) & "</td>"))).Append("</tr>").Append(vbCrLf)
                    Next
                    sb.Append("</table>").Append(vbCrLf)
                Next
                sb.Append("</body></html>").Append(vbCrLf)
            Else
                If fmt = XlFileFormat.xlUnicodeText Then enc = Encoding.Unicode
                ' Excel saves only the active sheet in its text formats, while here every sheet
                ' goes into the file.
                Dim several As Boolean = wb.Sheets.Count > 1
                For Each ws As Worksheet In wb.Sheets
                    If several Then sb.Append("[").Append(ws.Name).Append("]").Append(vbCrLf)
                    For Each r As String() In RowsOf(ws)
                        sb.Append(String.Join(vbTab, r.Select(Function(x) x.Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")))).Append(vbCrLf)
                    Next
                Next
            End If
            Dim dir As String = Path.GetDirectoryName(Path.GetFullPath(target))
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            File.WriteAllText(target, sb.ToString(), enc)
        End Sub

        Friend Sub Read(ByVal wb As Workbook, ByVal fileName As String)
            wb.FullName = Path.GetFullPath(fileName)
            Dim head(1) As Byte
            Using fs As FileStream = File.OpenRead(fileName)
                fs.Read(head, 0, 2)
            End Using
            ' Only a zip package is told apart here, so a binary .xls file would be split into
            ' lines as if it were tab separated text.
            If head(0) = AscW("P"c) AndAlso head(1) = AscW("K"c) Then
                ReadPackage(wb, fileName)
                wb.FromPackage = True
                Return
            End If
            Dim ws As Worksheet = wb.Sheets.Add()
            ws.Name = Path.GetFileNameWithoutExtension(fileName)
            Dim csv As Boolean = Path.GetExtension(fileName).Equals(".csv", StringComparison.OrdinalIgnoreCase)
            Dim r As Integer = 0
            For Each line As String In File.ReadAllLines(fileName)
                r += 1
                ' Every field stays a String, where Excel's text import turns numbers and dates
                ' into values. A quoted field that spans lines is broken up here, because each
                ' line is split on its own.
                Dim fields As List(Of String) = If(csv, SplitCsv(line), line.Split(ControlChars.Tab).ToList())
                For c As Integer = 0 To fields.Count - 1
                    ws.SetCell(r, c + 1, fields(c))
                Next
            Next
        End Sub

        Private Function SplitCsv(ByVal line As String) As List(Of String)
            Dim list As New List(Of String)
            Dim sb As New StringBuilder
            Dim quoted As Boolean = False
            Dim i As Integer = 0
            Do While i < line.Length
                Dim ch As Char = line(i)
                If quoted Then
                    If ch = """"c AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                        sb.Append(""""c) : i += 1
                    ElseIf ch = """"c Then
                        quoted = False
                    Else
                        sb.Append(ch)
                    End If
                ElseIf ch = """"c Then
                    quoted = True
                ElseIf ch = ","c Then
                    list.Add(sb.ToString()) : sb.Clear()
                Else
                    sb.Append(ch)
                End If
                i += 1
            Loop
            list.Add(sb.ToString())
            Return list
        End Function

        ''' <summary>Sheets in workbook order, with their sharedStr, inline and number cell values.</summary>
        Private Sub ReadPackage(ByVal wb As Workbook, ByVal fileName As String)
            Using zip As ZipArchive = ZipFile.OpenRead(fileName)
                Dim load = Function(name As String) As XDocument
                               Dim e As ZipArchiveEntry = zip.GetEntry(name)
                               If e Is Nothing Then Return Nothing
                               Using s As Stream = e.Open()
                                   Return XDocument.Load(s)
                               End Using
                           End Function
                Dim sharedStr As New List(Of String)
                Dim sst As XDocument = load("xl/sharedStrings.xml")
                If sst IsNot Nothing Then
                    For Each si As XElement In sst.Root.Elements().Where(Function(x) x.Name.LocalName = "si")
                        sharedStr.Add(String.Concat(si.Descendants().Where(Function(x) x.Name.LocalName = "t").Select(Function(x) x.Value)))
                    Next
                End If
                Dim rels As New Dictionary(Of String, String)
                Dim relDoc As XDocument = load("xl/_rels/workbook.xml.rels")
                If relDoc IsNot Nothing Then
                    For Each rel As XElement In relDoc.Root.Elements()
                        rels(CStr(rel.Attribute("Id"))) = CStr(rel.Attribute("Target")).TrimStart("/"c).Replace("xl/", "")
                    Next
                End If
                Dim book As XDocument = load("xl/workbook.xml")
                If book Is Nothing Then Return
                For Each sh As XElement In book.Descendants().Where(Function(x) x.Name.LocalName = "sheet")
                    Dim ws As Worksheet = wb.Sheets.Add(After:=If(wb.Sheets.Count = 0, Nothing, wb.Sheets(wb.Sheets.Count)))
                    ws.Name = CStr(sh.Attribute("name"))
                    Dim rid As XAttribute = sh.Attributes().FirstOrDefault(Function(a) a.Name.LocalName = "id")
                    If rid Is Nothing OrElse Not rels.ContainsKey(rid.Value) Then Continue For
                    Dim sheetDoc As XDocument = load("xl/" & rels(rid.Value))
                    If sheetDoc Is Nothing Then Continue For
                    ' Only values are read: formulas, styles and number formats are skipped. A
                    ' date cell therefore gives its serial number as a Double, where Excel's Value
                    ' gives a Date.
                    For Each c As XElement In sheetDoc.Descendants().Where(Function(x) x.Name.LocalName = "c")
                        Dim ref As Range = Address.Parse(ws, CStr(c.Attribute("r")))
                        Dim t As String = CStr(c.Attribute("t"))
                        Dim v As XElement = c.Elements().FirstOrDefault(Function(x) x.Name.LocalName = "v")
                        Dim value As Object = Nothing
                        If t = "inlineStr" Then
                            value = String.Concat(c.Descendants().Where(Function(x) x.Name.LocalName = "t").Select(Function(x) x.Value))
                        ElseIf v IsNot Nothing Then
                            Select Case t
                                Case "s" : value = sharedStr(CInt(v.Value))
                                Case "b" : value = v.Value = "1"
                                Case "str", "e" : value = v.Value
                                Case Else
                                    Dim d As Double
                                    value = If(Double.TryParse(v.Value, NumberStyles.Float, CultureInfo.InvariantCulture, d), CObj(d), v.Value)
                            End Select
                        End If
                        ws.SetCell(ref.R1, ref.C1, value)
                    Next
                Next
                If wb.Sheets.Count > 0 Then wb.Sheets.Active = wb.Sheets(1)
            End Using
        End Sub

        ''' <summary>A PDF of the lines: Helvetica 9 pt on A4 pages, 66 lines a page.</summary>
        Friend Function Pdf(ByVal text As List(Of String)) As Byte()
            Const perPage As Integer = 66
            Dim pageCount As Integer = Math.Max(1, CInt(Math.Ceiling(text.Count / perPage)))
            Dim objs As New List(Of String)
            Dim kids As New StringBuilder
            For p As Integer = 0 To pageCount - 1
                kids.Append((4 + p * 2).ToString() & " 0 R ")
            Next
            objs.Add("<< /Type /Catalog /Pages 2 0 R >>")
            objs.Add("<< /Type /Pages /Kids [" & kids.ToString().Trim() & "] /Count " & pageCount.ToString() & " >>")
            objs.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>")
            For p As Integer = 0 To pageCount - 1
                ' Unlike Excel's export, formatting, page setup and charts play no part. Only the
                ' given lines are printed, and characters outside 32 to 255 are shown as a
                ' question mark.
                Dim content As New StringBuilder("BT /F1 9 Tf 11 TL 36 806 Td" & vbLf)
                For Each line As String In text.Skip(p * perPage).Take(perPage)
                    Dim esc As New StringBuilder
                    For Each ch As Char In line
                        If ch = "("c OrElse ch = ")"c OrElse ch = "\"c Then esc.Append("\"c)
                        esc.Append(If(AscW(ch) > 255 OrElse AscW(ch) < 32, "?"c, ch))
                    Next
                    content.Append("(" & esc.ToString() & ") Tj T*" & vbLf)
                Next
                content.Append("ET")
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + p * 2).ToString() & " 0 R >>")
                objs.Add("<< /Length " & content.Length.ToString() & " >>" & vbLf & "stream" & vbLf & content.ToString() & vbLf & "endstream")
            Next
            Dim sb As New StringBuilder("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Integer)
            For i As Integer = 0 To objs.Count - 1
                offsets.Add(sb.Length)
                sb.Append((i + 1).ToString() & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
            Next
            Dim xref As Integer = sb.Length
            sb.Append("xref" & vbLf & "0 " & (objs.Count + 1).ToString() & vbLf & "0000000000 65535 f " & vbLf)
            For Each o As Integer In offsets
                sb.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            sb.Append("trailer" & vbLf & "<< /Size " & (objs.Count + 1).ToString() & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref.ToString() & vbLf & "%%EOF" & vbLf)
            Return sb.ToString().Select(Function(c) CByte(AscW(c) And &HFF)).ToArray()
        End Function

    End Module

End Namespace
