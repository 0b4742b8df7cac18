' Stand-in for the Crystal rendering engine: turns what a ReportDocument holds (file, title,
' selection formula, parameters, formulas, texts, logon, data) into text lines, and prints,
' exports (text, CSV, or a small PDF with those lines) and shows them.
Imports System.Collections
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Friend Module ReportData

        ''' <summary>The tables in a data source: DataSet, DataTable, DataView, rows or plain objects.</summary>
        Friend Function ToTables(ByVal source As Object) As List(Of DataTable)
            Dim list As New List(Of DataTable)
            If source Is Nothing Then Return list
            If TypeOf source Is DataSet Then
                list.AddRange(DirectCast(source, DataSet).Tables.Cast(Of DataTable)())
            ElseIf TypeOf source Is DataTable Then
                list.Add(DirectCast(source, DataTable))
            ElseIf TypeOf source Is DataView Then
                list.Add(DirectCast(source, DataView).ToTable())
            ElseIf TypeOf source Is IEnumerable AndAlso Not TypeOf source Is String Then
                Dim t As DataTable = Nothing
                Dim props() As System.Reflection.PropertyInfo = Nothing
                For Each item As Object In DirectCast(source, IEnumerable)
                    If TypeOf item Is DataRowView Then item = DirectCast(item, DataRowView).Row
                    If TypeOf item Is DataRow Then
                        Dim r As DataRow = DirectCast(item, DataRow)
                        If t Is Nothing Then t = r.Table.Clone()
                        t.ImportRow(r)
                    ElseIf item IsNot Nothing Then
                        If t Is Nothing Then
                            t = New DataTable(item.GetType().Name)
                            props = item.GetType().GetProperties().Where(Function(p) p.CanRead AndAlso p.GetIndexParameters().Length = 0).ToArray()
                            For Each p In props
                                t.Columns.Add(p.Name, GetType(Object))
                            Next
                        End If
                        If props IsNot Nothing Then t.Rows.Add(props.Select(Function(p) p.GetValue(item, Nothing)).ToArray())
                    End If
                Next
                If t IsNot Nothing Then list.Add(t)
            End If
            Return list
        End Function

    End Module

    Friend Module ReportText

        Private Function Str(ByVal v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Return v.ToString()
        End Function

        ''' <summary>The report's content as text lines; data rows are tab separated.</summary>
        Friend Function Lines(ByVal rpt As ReportDocument) As List(Of String)
            Dim l As New List(Of String)
            l.Add("Report: " & rpt.FileName)
            If Len(rpt.SummaryInfo.ReportTitle) > 0 Then l.Add("Title: " & rpt.SummaryInfo.ReportTitle)
            If Len(rpt.RecordSelectionFormula) > 0 Then l.Add("Selection: " & rpt.RecordSelectionFormula)
            If Len(rpt.LogOn.ServerName) > 0 OrElse Len(rpt.LogOn.DatabaseName) > 0 Then
                l.Add("Database: " & rpt.LogOn.ServerName & " / " & rpt.LogOn.DatabaseName)
            End If
            For Each p As ParameterFieldDefinition In rpt.DataDefinition.ParameterFields
                l.Add("Parameter " & p.Name & " = " & p.CurrentValues.ToString())
            Next
            For Each f As FormulaFieldDefinition In rpt.DataDefinition.FormulaFields
                l.Add("Formula " & f.Name & " = " & f.Text)
            Next
            For Each o As ReportObject In rpt.ReportDefinition.ReportObjects
                If TypeOf o Is TextObject Then l.Add("Text " & o.Name & " = " & DirectCast(o, TextObject).Text)
            Next
            For Each s As Section In rpt.ReportDefinition.Sections
                For Each o As ReportObject In s.ReportObjects
                    If TypeOf o Is TextObject Then l.Add("Text " & o.Name & " = " & DirectCast(o, TextObject).Text)
                Next
            Next
            For Each t As DataTable In rpt.DataTables
                l.Add("")
                l.Add("Data: " & t.TableName & " (" & t.Rows.Count.ToString() & " rows)")
                l.Add(String.Join(vbTab, t.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName)))
                For Each r As DataRow In t.Rows
                    l.Add(String.Join(vbTab, r.ItemArray.Select(Function(v) Str(v))))
                Next
            Next
            Return l
        End Function

        Private Function Csv(ByVal s As String) As String
            If s.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then Return """" & s.Replace("""", """""") & """"
            Return s
        End Function

        Friend Sub WriteFile(ByVal rpt As ReportDocument, ByVal format As ExportFormatType, ByVal fileName As String)
            Select Case format
                Case ExportFormatType.PortableDocFormat
                    ' The PDF holds only the text lines on plain pages, not a rendered report as
                    ' Crystal's PDF export does.
                    File.WriteAllBytes(fileName, Pdf(Lines(rpt)))
                Case ExportFormatType.CharacterSeparatedValues
                    Dim sb As New StringBuilder
                    For Each t As DataTable In rpt.DataTables
                        sb.AppendLine(String.Join(",", t.Columns.Cast(Of DataColumn)().Select(Function(c) Csv(c.ColumnName))))
                        For Each r As DataRow In t.Rows
                            sb.AppendLine(String.Join(",", r.ItemArray.Select(Function(v) Csv(Str(v)))))
                        Next
                    Next
                    File.WriteAllText(fileName, sb.ToString())
                ' Any other format, such as Word or Excel, gets the text lines as a plain text
                ' file under the given name, whatever its extension, unlike Crystal, which writes
                ' that format.
                Case Else
                    File.WriteAllLines(fileName, Lines(rpt))
            End Select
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
                Dim content As New StringBuilder("BT /F1 9 Tf 11 TL 36 806 Td" & vbLf)
                For Each line As String In text.Skip(p * perPage).Take(perPage)
                    content.Append("(" & PdfEscape(line.Replace(vbTab, "    ")) & ") Tj T*" & vbLf)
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

        ''' <summary>Escapes PDF string characters; characters outside Latin-1 become "?".</summary>
        Private Function PdfEscape(ByVal s As String) As String
            Dim sb As New StringBuilder
            For Each c As Char In s
                Select Case c
                    Case "("c, ")"c, "\"c : sb.Append("\"c).Append(c)
                    Case Else : sb.Append(If(AscW(c) > 255 OrElse AscW(c) < 32, "?"c, c))
                End Select
            Next
            Return sb.ToString()
        End Function

        ''' <summary>A print document printing the report lines, pages startPage..endPage (0 = all).</summary>
        Friend Function CreatePrintDocument(ByVal rpt As ReportDocument, ByVal startPage As Integer, ByVal endPage As Integer) As PrintDocument
            Dim text As List(Of String) = Lines(rpt)
            Dim doc As New PrintDocument
            doc.DocumentName = If(Len(rpt.SummaryInfo.ReportTitle) > 0, rpt.SummaryInfo.ReportTitle, Path.GetFileName(rpt.FileName))
            ' Only the orientation is taken from PrintOptions; PaperSize and PageMargins are not
            ' used here, though Crystal prints with them.
            doc.DefaultPageSettings.Landscape = rpt.PrintOptions.PaperOrientation = PaperOrientation.Landscape
            Dim index As Integer = 0
            Dim page As Integer = 1
            Dim font As New Font(FontFamily.GenericMonospace, 8)
            AddHandler doc.BeginPrint, Sub(s, e)
                                           index = 0
                                           page = 1
                                       End Sub
            AddHandler doc.PrintPage, Sub(s, e)
                                          Dim lineH As Single = font.GetHeight(e.Graphics)
                                          Dim perPage As Integer = Math.Max(1, CInt(Math.Floor(e.MarginBounds.Height / lineH)))
                                          Do While page < startPage AndAlso index < text.Count
                                              index += perPage
                                              page += 1
                                          Loop
                                          Dim y As Single = e.MarginBounds.Top
                                          For n As Integer = 1 To perPage
                                              If index >= text.Count Then Exit For
                                              e.Graphics.DrawString(text(index).Replace(vbTab, "  "), font, Brushes.Black, e.MarginBounds.Left, y)
                                              y += lineH
                                              index += 1
                                          Next
                                          e.HasMorePages = index < text.Count AndAlso (endPage <= 0 OrElse page < endPage)
                                          page += 1
                                      End Sub
            AddHandler doc.Disposed, Sub(s, e) font.Dispose()
            Return doc
        End Function

    End Module

End Namespace
