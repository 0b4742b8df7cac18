Imports System.ComponentModel
Imports System.Drawing.Design

Namespace HisabSys.ListViewPrinter

''' <summary>
''' Shows an IBrushData in the property grid by its kind and lets its properties expand.
''' </summary>
Public Class BrushDataConverter
    Inherits ExpandableObjectConverter

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(String) Then
            If value Is Nothing Then Return "(none)"
            If TypeOf value Is IBrushData Then Return value.GetType.Name
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class

''' <summary>
''' Paints a sample of the brush of an IBrushData in the property grid.
''' </summary>
Public Class BrushDataEditor
    Inherits UITypeEditor

    Public Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)
        Dim data As IBrushData = TryCast(e.Value, IBrushData)
        If data Is Nothing Then Return
        Using br As Brush = data.GetBrush()
            If br IsNot Nothing Then e.Graphics.FillRectangle(br, e.Bounds)
        End Using
    End Sub
End Class

End Namespace
