' Stand-in for the Excel formatting, page, picture and chart objects (Font, Interior, Borders,
' PageSetup, Shapes, ChartObjects, Chart, Series, Axis) and WorksheetFunction: everything the
' program sets is kept as a plain property; WorksheetFunction counts and sums the cell values.
Imports System.Collections

Namespace Microsoft.Office.Interop.Excel

    Public Class Font
        Public Property Name As Object = "Calibri"
        Public Property Size As Object = 11
        Public Property Bold As Object = False
        Public Property Italic As Object = False
        Public Property Underline As Object = XlUnderlineStyle.xlUnderlineStyleNone
        Public Property Strikethrough As Object = False
        Public Property Color As Object = 0
        Public Property ColorIndex As Object
        Public Property FontStyle As Object = "Regular"
    End Class

    Public Class Interior
        Public Property Color As Object
        Public Property ColorIndex As Object
        Public Property Pattern As Object
        Public Property TintAndShade As Object = 0
    End Class

    Public Class Border
        Public Property LineStyle As Object
        Public Property Weight As Object = XlBorderWeight.xlThin
        Public Property Color As Object = 0
        Public Property ColorIndex As Object
    End Class

    ''' <summary>The four edges by XlBordersIndex; setting a value here sets it on all of them.</summary>
    Public Class Borders
        Private ReadOnly edges As New Dictionary(Of XlBordersIndex, Border)

        Default Public ReadOnly Property Item(ByVal Index As XlBordersIndex) As Border
            Get
                If Not edges.ContainsKey(Index) Then edges(Index) = New Border
                Return edges(Index)
            End Get
        End Property

        Private Sub SetAll(ByVal apply As Action(Of Border))
            For Each i As XlBordersIndex In {XlBordersIndex.xlEdgeLeft, XlBordersIndex.xlEdgeTop, XlBordersIndex.xlEdgeBottom, XlBordersIndex.xlEdgeRight}
                apply(Item(i))
            Next
        End Sub

        Public Property LineStyle As Object
            Get
                ' Reading gives the top edge's value even when the four edges differ, where
                ' Excel's Borders returns Null for mixed edges.
                Return Item(XlBordersIndex.xlEdgeTop).LineStyle
            End Get
            Set(ByVal value As Object)
                SetAll(Sub(b) b.LineStyle = value)
            End Set
        End Property

        Public Property Weight As Object
            Get
                Return Item(XlBordersIndex.xlEdgeTop).Weight
            End Get
            Set(ByVal value As Object)
                SetAll(Sub(b) b.Weight = value)
            End Set
        End Property

        Public Property Color As Object
            Get
                Return Item(XlBordersIndex.xlEdgeTop).Color
            End Get
            Set(ByVal value As Object)
                SetAll(Sub(b) b.Color = value)
            End Set
        End Property

        Public Property ColorIndex As Object
            Get
                Return Item(XlBordersIndex.xlEdgeTop).ColorIndex
            End Get
            Set(ByVal value As Object)
                SetAll(Sub(b) b.ColorIndex = value)
            End Set
        End Property
    End Class

    Public Class PageSetup
        Private ReadOnly sheet As _Worksheet
        Friend Sub New(ByVal ws As _Worksheet)
            sheet = ws
        End Sub
        Public ReadOnly Property Application As Application
            Get
                Return sheet.Application
            End Get
        End Property
        ''' <summary>
        ''' Margins and the other settings are only stored. The PDF writer in WorkbookFile always
        ''' lays out A4 portrait text with its own fixed margins, whatever is set here.
        ''' </summary>
        Public Property LeftMargin As Double = 50.4
        Public Property RightMargin As Double = 50.4
        Public Property TopMargin As Double = 54
        Public Property BottomMargin As Double = 54
        Public Property HeaderMargin As Double = 21.6
        Public Property FooterMargin As Double = 21.6
        Public Property Orientation As XlPageOrientation = XlPageOrientation.xlPortrait
        Public Property PaperSize As XlPaperSize = XlPaperSize.xlPaperA4
        Public Property PrintTitleRows As String = ""
        Public Property Zoom As Object = 100
        Public Property FitToPagesWide As Object = 1
        Public Property FitToPagesTall As Object = 1
    End Class

    Public Class Shape
        Public Property Name As String = ""
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property LockAspectRatio As Object
        Public Property Placement As Object
        Public Property FileName As String = ""
        Public Property Chart As Chart
        Friend Owner As Shapes
        Friend App As Application

        ''' <summary>Selecting a chart shape makes its chart the active chart.</summary>
        Public Sub [Select](Optional ByVal Replace As Object = Nothing)
            If Chart IsNot Nothing AndAlso App IsNot Nothing Then App.ActiveChart = Chart
        End Sub

        Public Sub Delete()
            Owner.List.Remove(Me)
        End Sub
    End Class

    Public Class Shapes
        Implements IEnumerable
        Friend ReadOnly List As New List(Of Shape)
        Friend Sheet As _Worksheet

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Shape
            Get
                If TypeOf Index Is String Then Return List.First(Function(s) s.Name = CStr(Index))
                Return List(CInt(Index) - 1)
            End Get
        End Property

        Public Function AddPicture(ByVal Filename As String, ByVal LinkToFile As Object, ByVal SaveWithDocument As Object,
                                   ByVal Left As Single, ByVal Top As Single, Optional ByVal Width As Single = -1, Optional ByVal Height As Single = -1) As Shape
            ' The picture file is neither read nor checked, and a Width or Height left at -1 stays
            ' -1 rather than taking the picture's size as in Excel. Names come from the current
            ' count, so after a Delete a new name can repeat one still in use.
            Dim s As New Shape With {.Name = "Picture " & (List.Count + 1).ToString(), .FileName = Filename, .Left = Left, .Top = Top, .Width = Width, .Height = Height, .Owner = Me}
            List.Add(s)
            Return s
        End Function

        Public Function AddChart2(Optional ByVal Style As Object = Nothing, Optional ByVal XlChartType As Object = Nothing,
                                  Optional ByVal Left As Object = Nothing, Optional ByVal Top As Object = Nothing,
                                  Optional ByVal Width As Object = Nothing, Optional ByVal Height As Object = Nothing,
                                  Optional ByVal NewLayout As Object = Nothing) As Shape
            Dim c As New Chart With {.ChartStyle = Style}
            If XlChartType IsNot Nothing Then c.ChartType = CType(XlChartType, XlChartType)
            Dim s As New Shape With {.Name = "Chart " & (List.Count + 1).ToString(), .Chart = c, .Owner = Me,
                                     .App = If(Sheet Is Nothing, Nothing, Sheet.Application)}
            List.Add(s)
            Return s
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public Class ChartObject
        Public Property Name As String = ""
        Public Property Left As Double
        Public Property Top As Double
        Public Property Width As Double
        Public Property Height As Double
        Public ReadOnly Property Chart As New Chart
        Friend Owner As ChartObjects

        Public Sub [Select](Optional ByVal Replace As Object = Nothing)
            Owner.Sheet.Application.ActiveChart = Chart
        End Sub

        Public Sub Delete()
            Owner.List.Remove(Me)
        End Sub
    End Class

    Public Class ChartObjects
        Implements IEnumerable
        Friend ReadOnly List As New List(Of ChartObject)
        Friend ReadOnly Sheet As Worksheet

        Friend Sub New(ByVal ws As Worksheet)
            Sheet = ws
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As ChartObject
            Get
                If TypeOf Index Is String Then Return List.First(Function(s) s.Name = CStr(Index))
                Return List(CInt(Index) - 1)
            End Get
        End Property

        Public Function Add(ByVal Left As Double, ByVal Top As Double, ByVal Width As Double, ByVal Height As Double) As ChartObject
            Dim o As New ChartObject With {.Name = "Chart " & (List.Count + 1).ToString(), .Left = Left, .Top = Top, .Width = Width, .Height = Height, .Owner = Me}
            List.Add(o)
            Return o
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public Class ChartTitle
        Public Property Text As String = ""
        Public Property Orientation As Object
    End Class

    Public Class AxisTitle
        Public Property Text As String = ""
        Public Property Orientation As Object
    End Class

    Public Class Axis
        Public Property HasTitle As Boolean
        Public ReadOnly Property AxisTitle As New AxisTitle
        Public Property DisplayUnit As XlDisplayUnit
        Public Property IsMaxCross As Boolean
    End Class

    Public Class Point
        Public Property Color As Object
    End Class

    Public Class Series
        Private ReadOnly points_v As New Dictionary(Of Integer, Point)
        Public Property Name As Object
        Public Property Values As Object
        Public Property XValues As Object
        Public Property HasDataLabels As Boolean
        Public Property SerieType As Object
        Public Property UsePrimaryAxis As Boolean = True

        ''' <summary>
        ''' Any index, including a missing one read as 0, gives a Point made on first use. Excel's
        ''' Points counts from 1, fails past the series' last point, and returns the Points
        ''' collection when no index is given.
        ''' </summary>
        Public Function Points(Optional ByVal Index As Object = Nothing) As Point
            Dim i As Integer = CInt(Index)
            If Not points_v.ContainsKey(i) Then points_v(i) = New Point
            Return points_v(i)
        End Function
    End Class

    Public Class SeriesCollection
        Implements IEnumerable
        Friend ReadOnly List As New List(Of Series)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Series
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property

        Public Function NewSeries() As Series
            Dim s As New Series With {.Name = "Series" & (List.Count + 1).ToString()}
            List.Add(s)
            Return s
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    ''' <summary>The chart members; Chart is the class the program gets.</summary>
    Public Class _Chart
        Private ReadOnly series_v As New SeriesCollection
        Private ReadOnly axes_v As New Dictionary(Of String, Axis)

        Public Property ChartType As XlChartType = XlChartType.xlColumnClustered
        Public Property ChartStyle As Object
        Public Property HasTitle As Boolean
        Public Property HasLegend As Boolean = True
        Public ReadOnly Property ChartTitle As New ChartTitle
        Public Property SourceData As Range
        Public Property DataRange As Object
        Public Property SeriesDataFromRange As Boolean = True
        Public Property LeftColumn As Integer
        Public Property TopRow As Integer
        Public Property RightColumn As Integer
        Public Property BottomRow As Integer
        Public ReadOnly Property SecondaryCategoryAxis As New Axis

        ''' <summary>One series per column of the source (per row with xlRows), the first row/column naming it.</summary>
        Public Sub SetSourceData(ByVal Source As Range, Optional ByVal PlotBy As Object = Nothing)
            SourceData = Source
            series_v.List.Clear()
            ' With no PlotBy, series are always taken from columns, while Excel chooses by the
            ' shape of the range. Only the names are filled in; each series' Values and XValues
            ' stay empty.
            Dim byRows As Boolean = PlotBy IsNot Nothing AndAlso Not TypeOf PlotBy Is System.Reflection.Missing AndAlso CInt(PlotBy) = CInt(XlRowCol.xlRows)
            If byRows Then
                For r As Integer = Source.R1 + 1 To Source.R2
                    series_v.NewSeries().Name = Source.Sheet.GetCell(r, Source.C1)
                Next
            Else
                For c As Integer = Source.C1 + 1 To Source.C2
                    series_v.NewSeries().Name = Source.Sheet.GetCell(Source.R1, c)
                Next
            End If
        End Sub

        Public Function SeriesCollection(Optional ByVal Index As Object = Nothing) As Object
            If Index Is Nothing OrElse TypeOf Index Is System.Reflection.Missing Then Return series_v
            Return series_v(Index)
        End Function

        ''' <summary>Series by 0-based position, added when first asked for.</summary>
        Public Function Series(ByVal Index As Integer) As Series
            Do While series_v.Count <= Index
                series_v.NewSeries()
            Loop
            Return series_v.List(Index)
        End Function

        Public Function Axes(Optional ByVal Type As Object = Nothing, Optional ByVal AxisGroup As XlAxisGroup = XlAxisGroup.xlPrimary) As Object
            ' With no Type, Excel returns the Axes collection, but here a single Axis stored under
            ' the key "/1" comes back.
            Dim k As String = If(Type Is Nothing, "", CInt(Type).ToString()) & "/" & CInt(AxisGroup).ToString()
            If Not axes_v.ContainsKey(k) Then axes_v(k) = New Axis
            Return axes_v(k)
        End Function
    End Class

    Public Class Chart
        Inherits _Chart
    End Class

    ''' <summary>Worksheet functions over ranges and values.</summary>
    Public Class WorksheetFunction

        Private Shared Iterator Function Flatten(ByVal args() As Object) As IEnumerable(Of Object)
            For Each a As Object In args
                If TypeOf a Is Range Then
                    For Each v As Object In DirectCast(a, Range).FilledValues()
                        Yield v
                    Next
                ElseIf a IsNot Nothing AndAlso Not TypeOf a Is System.Reflection.Missing Then
                    Yield a
                End If
            Next
        End Function

        Public Function Sum(ParamArray args() As Object) As Double
            ' IsNumeric accepts Booleans, so a TRUE cell adds -1 here and is counted by Count.
            ' Excel's Sum and Count ignore logical values in ranges.
            Return Flatten(args).Where(Function(v) Not TypeOf v Is String AndAlso IsNumeric(v)).Sum(Function(v) CDbl(v))
        End Function

        Public Function Count(ParamArray args() As Object) As Double
            Return Flatten(args).Count(Function(v) Not TypeOf v Is String AndAlso IsNumeric(v))
        End Function

        Public Function CountA(ParamArray args() As Object) As Double
            Return Flatten(args).Count()
        End Function

        Public Function CountBlank(ByVal Range As Range) As Double
            Return CDbl(Range.R2 - Range.R1 + 1) * (Range.C2 - Range.C1 + 1) - Range.FilledValues().Count
        End Function
    End Class

End Namespace
