' Holds border settings for a control and applies them in two places: clipping the control's
' region and painting its outline. Every property setter stores the new value and raises
' BorderChanged only when the value actually differs, so listeners get no redundant events.
' OnResetRegion and OnPaint read the same settings, and their shorter overloads forward to the
' fullest one with default arguments. BorderManagerConverter shows the object in the property grid
' as its BorderStyle name and expands it to edit each setting.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports HisabSys

Namespace HisabSys
<TypeConverter(GetType(BorderManagerConverter))>
Public Class BorderManager
    Public Event BorderChanged As BorderChangedEventHandler
    ''' <summary>
    ''' Raised after the backing field is updated, so handlers read the new value; being Overridable
    ''' lets subclasses hook the change.
    ''' </summary>
    Protected Overridable Sub OnBorderChanged()
        RaiseEvent BorderChanged()
    End Sub

    Private BorderStyle_v As eBorderStyle = eBorderStyle.None
    Private Color_v As Color = Color.DarkGray
    Private Thick_v As Integer = 1
    Private LineStyle_v As DashStyle = DashStyle.Solid
    ''' <summary>
    ''' ByGp is the default; only ByRegion makes OnResetRegion cut the control's region to the
    ''' rounded shape.
    ''' </summary>
    Private ClippedBy_v As eClipBorder = eClipBorder.ByGp

    <DefaultValue(GetType(eBorderStyle), "None")>
    Public Property BorderStyle As eBorderStyle
        Get
            Return BorderStyle_v
        End Get
        Set(value As eBorderStyle)
            If BorderStyle_v = value Then Return
            BorderStyle_v = value
            OnBorderChanged()
        End Set
    End Property
    <DefaultValue(GetType(Color), "DarkGray")>
    Public Property Color As Color
        Get
            Return Color_v
        End Get
        Set(value As Color)
            If Color_v = value Then Return
            Color_v = value
            OnBorderChanged()
        End Set
    End Property
    <DefaultValue(1)>
    Public Property Thick As Integer
        Get
            Return Thick_v
        End Get
        Set(value As Integer)
            If Thick_v = value Then Return
            Thick_v = value
            OnBorderChanged()
        End Set
    End Property
    <DefaultValue(GetType(DashStyle), "Solid")>
    Public Property LineStyle As DashStyle
        Get
            Return LineStyle_v
        End Get
        Set(value As DashStyle)
            If LineStyle_v = value Then Return
            LineStyle_v = value
            OnBorderChanged()
        End Set
    End Property
    <DefaultValue(GetType(eClipBorder), "ByGp")>
    Public Property ClippedBy As eClipBorder
        Get
            Return ClippedBy_v
        End Get
        Set(value As eClipBorder)
            If ClippedBy_v = value Then Return
            ClippedBy_v = value
            OnBorderChanged()
        End Set
    End Property
    ''' <summary>
    ''' Region clipping applies only to the Custom and None styles; FixedSingle and Fixed3D keep a
    ''' rectangular region, which is reapplied only in design mode.
    ''' </summary>
    Public Sub OnResetRegion(ByVal c As Control, ByVal corners As CornersProperty, ByVal DesignMode As Boolean)
        If BorderStyle = eBorderStyle.Custom OrElse BorderStyle = eBorderStyle.None Then
            If Me.ClippedBy = eClipBorder.ByRegion Then
                ' Shrinks the control size by Thick in each dimension before AdjustRect.Rect
                ' applies the padding, e.g. a 100x50 control with Thick 2 starts from 98x48.
                Dim rect As RectangleF = AdjustRect.Rect(New RectangleF(0, 0, CSng(c.Size.Width - Thick), CSng(c.Size.Height - Thick)), c.Padding)
                Using GP As GraphicsPath = AdjustRect.GetRoundedRectPath(rect, corners)
                    c.Region = New Region(GP)
                End Using
            Else
                ' Outside ByRegion clipping, design mode resets the region to the full control
                ' bounds, so a region cut under an earlier ByRegion setting no longer hides part
                ' of the control.
                If DesignMode Then 'For the design mode set the clipped region
                    Dim rect As Rectangle = New Rectangle(0, 0, c.Width, c.Height)
                    If c.Region IsNot New Region(rect) Then c.Region = New Region(rect)
                End If
            End If
        Else
            If DesignMode Then 'For the design mode set the clipped region
                Dim rect As Rectangle = New Rectangle(0, 0, c.Width, c.Height)
                If c.Region IsNot New Region(rect) Then c.Region = New Region(rect)
            End If
        End If
    End Sub
    Public Sub OnResetRegion(ByVal c As Control, ByVal corners As CornersProperty)
        OnResetRegion(c, corners, False)
    End Sub
    Public Sub OnResetRegion(ByVal c As Control)
        ' With no corners argument, uses a CornersProperty built from 0 and runs as outside design
        ' mode.
        OnResetRegion(c, New CornersProperty(0), False)
    End Sub
    Public Delegate Sub BorderChangedEventHandler()
    Public Sub OnPaint(ByVal g As Graphics, ByVal rect As RectangleF, ByVal corners As CornersProperty, ByVal bEnabled As Boolean, ByVal bInflate As Boolean)
        If BorderStyle = eBorderStyle.Custom Then
            ' Disabled controls draw with the color passed through ColorDim.GrayTheColor; IIf
            ' evaluates both branches, so that call runs even when the control is enabled.
            Dim BorderColor As Color = CType(IIf(bEnabled, Color, ColorDim.GrayTheColor(Color)), Color)
            Using P As Pen = New Pen(BorderColor, Thick)
                P.DashStyle = LineStyle
                Dim r As RectangleF = rect
                ' Optional inset of 1 pixel per side, e.g. 100x50 at (0,0) becomes 98x48 at (1,1),
                ' keeping the pen inside the painted bounds.
                If bInflate Then r.Inflate(-1, -1) '<--------Changed to avoid being clipped
                Using GP As GraphicsPath = AdjustRect.GetRoundedRectPath(r, corners)
                    g.DrawPath(P, GP)
                End Using
            End Using
        Else
            ' Standard styles draw through ControlPaint on an integer rectangle; CInt rounds each
            ' coordinate to the nearest whole number.
            Dim r As Rectangle = New Rectangle(CInt(rect.X), CInt(rect.Y), CInt(rect.Width), CInt(rect.Height))
            rect.Inflate(-1, -1)
            Select Case BorderStyle
                Case Global.HisabSys.eBorderStyle.FixedSingle
                    ' FixedSingle is always black and ignores the Color property; None matches no
                    ' case and draws nothing.
                    Dim c As Color = Color.Black
                    ControlPaint.DrawBorder(g, r, c, ButtonBorderStyle.Solid)
                Case Global.HisabSys.eBorderStyle.Fixed3D
                    ControlPaint.DrawBorder3D(g, r, Border3DStyle.SunkenOuter)
            End Select
        End If
    End Sub
    Public Sub OnPaint(ByVal g As Graphics, ByVal rect As RectangleF, ByVal corners As CornersProperty, ByVal bEnabled As Boolean)
        OnPaint(g, rect, corners, bEnabled, False)
    End Sub
    Public Sub OnPaintEnabled(ByVal g As Graphics, ByVal rect As RectangleF, ByVal corners As CornersProperty)
        OnPaint(g, rect, corners, True)
    End Sub
End Class
Friend Class BorderManagerConverter
    Inherits ExpandableObjectConverter
    Dim _myClassEG As BorderManager
    ''' <summary>
    ''' For string conversion it shows only the BorderStyle name, e.g. Custom; any other target
    ''' falls back to the expandable converter.
    ''' </summary>
    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(System.String) AndAlso TypeOf value Is BorderManager Then
            _myClassEG = CType(value, BorderManager)
            Return _myClassEG.BorderStyle.ToString()
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class
End Namespace
