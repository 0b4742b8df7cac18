' Stand-in for Microsoft.Office.Interop.Word: Word is a host program, so this is a plain
' in-memory document model holding the table cells, paragraphs and ranges the program formats,
' with their fonts, alignment, borders, shading, pasted text and pictures kept as plain values.
' There is no COM here; the ProgId attribute lets a lookup by "Word.Application" find the class.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    Public Enum WdLineStyle
        wdLineStyleSingle = 1
        wdLineStyleDot
        wdLineStyleDashSmallGap
        wdLineStyleDashDot
        wdLineStyleDashDotDot
        wdLineStyleDouble
    End Enum

    Public Enum WdLineWidth
        wdLineWidth050pt = 1
        wdLineWidth100pt
        wdLineWidth150pt
        wdLineWidth225pt
    End Enum

    Public Enum WdPaperSize
        wdPaperA4 = 1
        wdPaperA5
        wdPaperLetter
        wdPaperLegal
        wdPaperExecutive
        wdPaperCustom
    End Enum

    Public Enum WdBorderType
        wdBorderTop = 1
        wdBorderLeft
        wdBorderBottom
        wdBorderRight
    End Enum

    Public Enum WdParagraphAlignment
        wdAlignParagraphLeft
        wdAlignParagraphCenter
        wdAlignParagraphRight
    End Enum

    Public Enum WdOrientation
        wdOrientPortrait
        wdOrientLandscape
    End Enum

    Public Enum WdWrapType
        wdWrapInline = 1
    End Enum

    <ProgId("Word.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Documents As New Documents
        ''' <summary>
        ''' Does nothing here; Word's Quit ends the Word application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Documents
        Public Function Add() As Document
            Return New Document
        End Function
    End Class

    Public Class PageSetup
        Public Property Orientation As WdOrientation
        Public Property PaperSize As WdPaperSize = WdPaperSize.wdPaperA4
    End Class

    Public Class Font
        Public Property Name As String = ""
        Public Property Size As Single = 11
        Public Property Bold As Integer
        Public Property Italic As Integer
        Public Property Underline As Object
        Public Property StrikeThrough As Integer
        Public Property Color As Object
    End Class

    Public Class ParagraphFormat
        Public Property Alignment As WdParagraphAlignment = WdParagraphAlignment.wdAlignParagraphLeft
    End Class

    Public Class Border
        Public Property LineStyle As WdLineStyle
        Public Property LineWidth As WdLineWidth
        Public Property Color As Object
    End Class

    Public Class Borders
        Private ReadOnly edges As New Dictionary(Of WdBorderType, Border)
        Default Public ReadOnly Property Item(ByVal Index As WdBorderType) As Border
            Get
                If Not edges.ContainsKey(Index) Then edges(Index) = New Border
                Return edges(Index)
            End Get
        End Property
    End Class

    Public Class Shading
        Public Property BackgroundPatternColor As Object
    End Class

    Public Class WrapFormat
        Public Property Type As WdWrapType = WdWrapType.wdWrapInline
    End Class

    Public Class Shape
        Public Property Height As Single
        Public Property Width As Single
        Public ReadOnly Property WrapFormat As New WrapFormat
    End Class

    ''' <summary>A picture in the text: from a file, or an image pasted from the clipboard.</summary>
    Public Class InlineShape
        Public Property FileName As String = ""
        Public Property Picture As System.Drawing.Image
        Private shape_v As Shape
        Public ReadOnly Property ConvertToShape As Shape
            Get
                If shape_v Is Nothing Then shape_v = New Shape
                Return shape_v
            End Get
        End Property
    End Class

    Public Class InlineShapes
        Friend ReadOnly List As New List(Of InlineShape)
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        Public Function AddPicture(ByVal FileName As String, Optional ByVal LinkToFile As Object = Nothing,
                                   Optional ByVal SaveWithDocument As Object = Nothing, Optional ByVal Range As Object = Nothing) As InlineShape
            ' The file is not read and the other arguments are ignored, where Word puts the
            ' picture into the document and fails on a missing file.
            Dim s As New InlineShape With {.FileName = FileName}
            List.Add(s)
            Return s
        End Function
    End Class

    Public Class Range
        Public Property Text As String = ""
        Public ReadOnly Property Font As New Font
        Public ReadOnly Property ParagraphFormat As New ParagraphFormat
        Public ReadOnly Property InlineShapes As New InlineShapes
        ''' <summary>The table cells in the range; a range made outside a table holds none.</summary>
        Public ReadOnly Property Cells As New List(Of Cell)

        ''' <summary>Pastes the clipboard: a picture becomes an inline shape, text becomes the range text.</summary>
        Public Sub Paste()
            Try
                If System.Windows.Forms.Clipboard.ContainsImage() Then
                    PasteObject(System.Windows.Forms.Clipboard.GetImage())
                ElseIf System.Windows.Forms.Clipboard.ContainsText() Then
                    Text = System.Windows.Forms.Clipboard.GetText()
                End If
            Catch ex As System.Runtime.InteropServices.ExternalException
            End Try
        End Sub

        Friend Sub PasteObject(ByVal o As Object)
            If TypeOf o Is System.Drawing.Image Then
                InlineShapes.List.Add(New InlineShape With {.Picture = DirectCast(o, System.Drawing.Image)})
            ElseIf o IsNot Nothing Then
                Text = o.ToString()
            End If
        End Sub
    End Class

    ''' <summary>A table cell. An interface, as in Word.</summary>
    Public Interface Cell
        ReadOnly Property Range As Range
        ReadOnly Property Borders As Borders
        ReadOnly Property Shading As Shading
    End Interface

    Friend Class TableCell
        Implements Cell
        Public ReadOnly Property Range As New Range Implements Cell.Range
        Public ReadOnly Property Borders As New Borders Implements Cell.Borders
        Public ReadOnly Property Shading As New Shading Implements Cell.Shading
    End Class

    Public Class Table
        Friend ReadOnly cells As New Dictionary(Of String, Cell)
        Public Function Cell(ByVal Row As Integer, ByVal Column As Integer) As Cell
            Dim k As String = Row.ToString() & "," & Column.ToString()
            If Not cells.ContainsKey(k) Then cells(k) = New TableCell
            Return cells(k)
        End Function
    End Class

    ''' <summary>The document's tables, made when first reached by position or added.</summary>
    Public Class Tables
        Friend ReadOnly items As New SortedDictionary(Of Integer, Table)
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Table
            Get
                ' Any index makes a new empty table, where Word throws for a table that does not
                ' exist.
                If Not items.ContainsKey(Index) Then items(Index) = New Table
                Return items(Index)
            End Get
        End Property
        Public Function Add(ByVal Range As Range, ByVal NumRows As Integer, ByVal NumColumns As Integer) As Table
            ' Range, NumRows and NumColumns are ignored and no cells are made, where Word inserts
            ' a table of that size at the range.
            Return Item(items.Count + 1)
        End Function
    End Class

    Public Class Paragraph
        Public ReadOnly Property Range As New Range
        Public ReadOnly Property Format As New ParagraphFormat
        Public ReadOnly Property Shading As New Shading
    End Class

    Public Class Paragraphs
        Private ReadOnly items As New Dictionary(Of Integer, Paragraph)
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Paragraph
            Get
                ' Any index makes a new empty paragraph, where Word throws for one past the last.
                If Not items.ContainsKey(Index) Then items(Index) = New Paragraph
                Return items(Index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
    End Class

    ''' <summary>Tables and paragraphs are made when first reached by position.</summary>
    Public Class Document
        Private ReadOnly ranges As New Dictionary(Of String, Range)
        Public ReadOnly Property Paragraphs As New Paragraphs
        Public ReadOnly Property Tables As New Tables
        Public ReadOnly Property PageSetup As New PageSetup

        ''' <summary>Writes the text of every table, a line a row with the cells tab-separated, then of the ranges.</summary>
        Public Sub SaveAs(ByVal FileName As Object)
            ' Writes plain text whatever FileName names, where Word saves a document.
            Dim sb As New System.Text.StringBuilder
            For Each t As Table In Tables.items.Values
                Dim rows As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, String))
                For Each kv As KeyValuePair(Of String, Cell) In t.cells
                    Dim rc() As String = kv.Key.Split(","c)
                    If Not rows.ContainsKey(CInt(rc(0))) Then rows(CInt(rc(0))) = New SortedDictionary(Of Integer, String)
                    rows(CInt(rc(0)))(CInt(rc(1))) = kv.Value.Range.Text
                Next
                For Each r As SortedDictionary(Of Integer, String) In rows.Values
                    sb.AppendLine(String.Join(vbTab, r.Values))
                Next
            Next
            For Each r As Range In ranges.Values
                If r.Text.Length > 0 Then sb.AppendLine(r.Text)
            Next
            System.IO.File.WriteAllText(CStr(FileName), sb.ToString())
        End Sub

        ''' <summary>
        ''' Does nothing here; Word closes the document.
        ''' </summary>
        Public Sub Close()
        End Sub

        Public Function Range(Optional ByVal Start As Object = Nothing, Optional ByVal [End] As Object = Nothing) As Range
            ' Ranges are kept by the Start and End arguments, not laid over the document's text,
            ' so each pair is its own separate range, unlike Word.
            Dim k As String = Convert.ToString(Start) & "-" & Convert.ToString([End])
            If Not ranges.ContainsKey(k) Then ranges(k) = New Range
            Return ranges(k)
        End Function
    End Class

End Namespace
