' RowHeader gathers the row-header display settings for a DataGridView into one object that the
' designer shows as a single expandable property. Every setter stores its value and raises
' RowHeaderChanged, so a listener can read the settings back and apply them to a grid. ForeColor
' is the only setter that stays silent when the new value matches the old one. RowHeaderConverter
' builds a one-line summary of the object for the property grid. RowHeaderEditor paints a small
' preview glyph beside that summary.
Imports System.ComponentModel
Imports System.Windows.Forms.DataGridView
Imports System.Design
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D

Namespace HisabSys
''' <summary>
''' The converter lets the property expand into its sub-properties in the designer. The editor
''' supplies the thumbnail drawn next to the value.
''' </summary>
<TypeConverter(GetType(RowHeaderConverter)), [Editor](GetType(RowHeaderEditor), GetType(UITypeEditor))> _
Public Class RowHeader
    Implements IDisposable
    ''' <summary>
    ''' The event carries no arguments, so handlers must read the properties back to find out what
    ''' changed.
    ''' </summary>
    Public Event RowHeaderChanged()
    ''' <summary>
    ''' Each instance creates its own font, which Dispose releases.
    ''' </summary>
    Private _f As Font = New Font("Tahoma", 9, FontStyle.Regular)
    Private _fa As eFontApply = eFontApply.GridDefaultFont
    Private _fci As Color = SystemColors.WindowText
    Private _fca As Boolean = False
    Private _bs As DataGridViewHeaderBorderStyle = DataGridViewHeaderBorderStyle.Raised
    Private _hw As Integer = 30
    Private _wsm As DataGridViewRowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
    Private _hv As Boolean = True
    Private _rno As Boolean = False
    Private _hr As Boolean = True

    ''' <summary>
    ''' The font is disposed only when disposing is True. The field is cleared in both cases, so
    ''' Font returns Nothing afterwards.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _f IsNot Nothing Then
            _f.Dispose()
        End If
        _f = Nothing
    End Sub
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Because this hook is Overridable, a derived class can act on every change before, or instead
    ''' of, raising the event.
    ''' </summary>
    Protected Overridable Sub OnRowHeaderChanged()
        RaiseEvent RowHeaderChanged()
    End Sub
    <DefaultValue(GetType(Font), "Tahoma, 9pt, style=Regular")> _
    Property Font As Font
        Get
            Return _f
        End Get
        Set(value As Font)
            _f = value
            OnRowHeaderChanged()
        End Set
    End Property

    <DefaultValue(GetType(eFontApply), "GridDefaultFont")> _
    Public Property FontApply As eFontApply
        Get
            Return _fa
        End Get
        Set(value As eFontApply)
            _fa = value
            OnRowHeaderChanged()
        End Set
    End Property

    <DefaultValue(GetType(Color), "WindowText")> _
    Property ForeColor As Color
        Get
            Return _fci
        End Get
        Set(value As Color)
            ' This check skips redundant notifications. The other setters raise the event even
            ' when the value is unchanged.
            If _fci = value Then Exit Property
            _fci = value
            OnRowHeaderChanged()
        End Set
    End Property
    <DefaultValue(False)> Property ForeColorApply As Boolean
        Get
            Return _fca
        End Get
        Set(value As Boolean)
            _fca = value
            OnRowHeaderChanged()
        End Set
    End Property

    <DefaultValue(GetType(DataGridViewHeaderBorderStyle), "Raised")> _
    Public Property BorderStyle As DataGridViewHeaderBorderStyle
        Get
            Return _bs
        End Get
        Set(value As DataGridViewHeaderBorderStyle)
            _bs = value
            OnRowHeaderChanged()
        End Set
    End Property

    <DefaultValue(30)> Public Property HeadersWidth As Integer
        Get
            Return _hw
        End Get
        Set(value As Integer)
            _hw = value
            OnRowHeaderChanged()
        End Set
    End Property

    <DefaultValue(GetType(DataGridViewRowHeadersWidthSizeMode), "DisableResizing")> _
    Public Property WidthSizeMode As DataGridViewRowHeadersWidthSizeMode
        Get
            Return _wsm
        End Get
        Set(value As DataGridViewRowHeadersWidthSizeMode)
            _wsm = value
            OnRowHeaderChanged()
        End Set
    End Property

    <DefaultValue(True)> Public Property HeadersVisible As Boolean
        Get
            Return _hv
        End Get
        Set(value As Boolean)
            _hv = value
            OnRowHeaderChanged()
        End Set
    End Property
    <DefaultValue(False)> Public Property RowNumbersOn As Boolean
        Get
            Return _rno
        End Get
        Set(value As Boolean)
            _rno = value
            OnRowHeaderChanged()
        End Set
    End Property

    <Description("True - User can resize all rows height by RowHeader (AllowUserToResizeRows)."), DefaultValue(True)> Public Property HeightResizeable As Boolean
        Get
            Return _hr
        End Get
        Set(value As Boolean)
            _hr = value
            OnRowHeaderChanged()
        End Set
    End Property
End Class

Class RowHeaderConverter
    Inherits ExpandableObjectConverter

    ''' <summary>
    ''' This field holds the most recent value converted to a string and is overwritten on each such
    ''' call.
    ''' </summary>
    Private _myClassEG As RowHeader

    Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destType As Type) As Object
        If (destType Is GetType(System.String)) AndAlso _
           (TypeOf value Is RowHeader) Then
            _myClassEG = DirectCast(value, RowHeader)
            ' With the default settings this returns "Show, DisableResizing, Height Resizeable".
            Return If(_myClassEG.HeadersVisible, "Show", "Hide") + ", " + _myClassEG.WidthSizeMode.ToString + ", Height " + If(_myClassEG.HeightResizeable, "Resizeable", "NotResizeable")
        End If
        ' Any target type other than String falls back to the base behaviour.
        Return MyBase.ConvertTo(context, culture, value, destType)
    End Function
End Class

Public Class RowHeaderEditor
    Inherits UITypeEditor

    ''' <summary>
    ''' Returning True for every context makes the property grid reserve a thumbnail box for each
    ''' RowHeader value.
    ''' </summary>
    Public Overloads Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)
        Dim m As RowHeader = DirectCast(e.Value, RowHeader)
        'Set SmoothingMode to AntiAlias.
        Dim sm As SmoothingMode = e.Graphics.SmoothingMode
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        'Draw Triangle
        Dim r As Rectangle = e.Bounds
        ' The triangle fills the right third of the box. For a box 20 wide, 20/3 = 6.67 rounds to
        ' 7 when stored in the Integer field, so X becomes 13. The points are then (13,Y),
        ' (20,Y+H/2) and (13,Y+H).
        r.Width = e.Bounds.Width / 3
        r.X = e.Bounds.Width - r.Width
        Dim pts As PointF() = {New PointF(r.X, r.Y), New PointF(r.X + r.Width, r.Y + r.Height / 2), New PointF(r.X, r.Y + r.Height)}
        ' The triangle is black when headers are visible and dark gray when they are hidden.
        e.Graphics.FillPolygon(IIf(m.HeadersVisible, Brushes.Black, Brushes.DarkGray), pts)

        'Draw Text 
        Using sf As New StringFormat()
            With sf
                ' The text is placed at the left, centred vertically, and kept on one line so it
                ' does not wrap inside the small box.
                .Alignment = StringAlignment.Near
                .LineAlignment = StringAlignment.Center
                .FormatFlags = StringFormatFlags.NoWrap
            End With
            Using fnt As New Font("Arial", 6)
                ' The text is empty unless RowNumbersOn is True. In that case HeadersWidth is
                ' shown in a temporary 6-point font.
                e.Graphics.DrawString(IIf(m.RowNumbersOn, m.HeadersWidth.ToString, ""), fnt, Brushes.Black, e.Bounds, sf)
            End Using
        End Using
        'Restore the SmoothingMode.
        e.Graphics.SmoothingMode = sm
    End Sub
End Class
End Namespace
