' Supplies property-grid support for FillColorManager values. The converter shows a value's
' FillType as its one-line text, and the editor paints a small preview swatch by handing the
' grid's bounds to the manager's own OnPaint.
Imports System.ComponentModel
Imports System.Drawing.Design

Namespace HisabSys
Class FillColorManagerConverter
    Inherits ExpandableObjectConverter
    Dim _myClassEG As FillColorManager
    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        ' Only string conversion of a FillColorManager is handled here. Anything else falls
        ' through to the expandable converter, so nested properties stay editable.
        If destinationType Is GetType(System.String) AndAlso TypeOf value Is FillColorManager Then
            _myClassEG = CType(value, FillColorManager)
            Return _myClassEG.FillType.ToString
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class
Public Class FillColorEditor
    Inherits UITypeEditor
    Public Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Returning True above makes the grid call this for every swatch. The value is assumed to be a
    ''' FillColorManager, and the cast throws otherwise.
    ''' </summary>
    Public Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)
        Dim obFillColor As FillColorManager = CType(e.Value, FillColorManager)
        obFillColor.OnPaint(e.Graphics, e.Bounds.Size, e.Bounds, AdjustRect.GetRectPath(e.Bounds), Color.Empty, True)
    End Sub
End Class
End Namespace
