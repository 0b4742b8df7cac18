' Supplies a design-time value type and editor for gradient blends. cBlendItems carries two
' parallel arrays: colors, and their positions along the gradient. BlendTypeEditor takes such a
' value from the property grid and paints it as a horizontal gradient swatch. The arrays go into a
' ColorBlend unchanged, so they must meet the GDI+ rules: equal length, with positions starting at
' 0 and ending at 1.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D

Namespace HisabSys
Public Class cBlendItems

#Region "Fields"
    <Description("The Color for the Point")> _
    <Category("Appearance")> _
    Public Property iColor As Color()

    <Description("The Point for the Color")> _
    <Category("Appearance")> _
    Public Property iPoint As Single()
#End Region

#Region "Ctor"
    Public Sub New()
    End Sub
    Public Sub New(ByVal Color() As Color, ByVal Pt() As Single)
        iColor = Color
        iPoint = Pt
    End Sub
#End Region
    Public Overrides Function ToString() As String
        Return "BlendItems"
    End Function
End Class

Public Class BlendTypeEditor
    Inherits UITypeEditor
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Asks for a drop-down editor only when the grid supplies a context; without one the base
    ''' style is used.
    ''' </summary>
    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        If Not (context Is Nothing) Then
            Return System.Drawing.Design.UITypeEditorEditStyle.DropDown
        End If
        Return MyBase.GetEditStyle(context)
    End Function
    Public Overloads Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Public Overloads Overrides Sub PaintValue(ByVal e As System.Drawing.Design.PaintValueEventArgs)
        ' Fill the background with white
        e.Graphics.FillRectangle(Brushes.White, e.Bounds)
        Dim items As cBlendItems = CType(e.Value, cBlendItems)
        ' The two black end colors are placeholders; setting InterpolationColors below replaces
        ' them with the multi-stop blend.
        Using g As LinearGradientBrush = New LinearGradientBrush(e.Bounds, Color.Black, Color.Black, LinearGradientMode.Horizontal)
            Dim cb As ColorBlend = New ColorBlend
            With cb
                .Colors = items.iColor
                .Positions = items.iPoint
            End With
            g.InterpolationColors = cb
            ' Paint representative preview of regions
            e.Graphics.FillRectangle(g, e.Bounds)
        End Using
    End Sub
End Class
End Namespace
