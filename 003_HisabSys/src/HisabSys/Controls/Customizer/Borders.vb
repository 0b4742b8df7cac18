' Draws a custom outline on a Windows Forms control. The constructor hooks the given control's
' Paint event. Each repaint strokes a rounded path built from Corners, over the control's bounds,
' with the pen settings in Border. In the designer the class shows as an expandable property, and
' the contents of Corners and Border are serialized.
Option Explicit On
Option Infer Off
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports HisabSys.Controls.Customizer

Namespace HisabSys.Controls.Customizer
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>
Public Class Borders
    Private TmpO() As Object
    Private _Corners As CornersProperty = New CornersProperty(6)
    Private Border_v As BorderManager = New BorderManager()
    Private ButtonArea As RectangleF
    Public Event BorderCustomChanged()
    Private WithEvents oO As Control
    ''' <summary>
    ''' With Nothing, no Paint handler is attached, so the instance never draws and setting Corners
    ''' causes no invalidate.
    ''' </summary>
    Sub New(ByVal o As Control)
        If o IsNot Nothing Then oO = o
    End Sub
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    <System.ComponentModel.TypeConverter(GetType(CornersProperty))>
    Public Property Corners As CornersProperty
        Get
            Return _Corners
        End Get
        Set(ByVal value As CornersProperty)
            _Corners = value
            ' When a control is attached, it forces a repaint so the new corners appear.
            If oO IsNot Nothing Then oO.Invalidate()
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public Property Border As BorderManager
        Get
            Return Border_v
        End Get
        Set(ByVal value As BorderManager)
            ' Unlike Corners, replacing Border does not invalidate the control, so the new
            ' settings appear only at its next repaint.
            Border_v = value
        End Set
    End Property

    Private Sub BackgroundChanged()
        oO.Invalidate()
    End Sub
    Private Sub oO_Paint(sender As Object, e As PaintEventArgs) Handles oO.Paint
        Using pen As Pen = New Pen(Border.Color, Border.Thick)
            pen.DashStyle = Border.LineStyle
            ' Width and height are reduced by 1 so the right and bottom strokes stay on drawable
            ' pixels; for example, a 100x30 control gives 99x29 before Padding is applied.
            ButtonArea = AdjustRect.Rect(New RectangleF(0, 0, oO.Size.Width - 1, oO.Size.Height - 1), oO.Padding)
            Using path As GraphicsPath = AdjustRect.GetRoundedRectPath(ButtonArea, Corners)
                e.Graphics.DrawPath(pen, path)
            End Using
        End Using
    End Sub
End Class
End Namespace
