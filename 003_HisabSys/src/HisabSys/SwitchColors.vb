' Holds the colours for a switch-style control: two background colours, three switch colours and a
' border colour. Every property setter stores the new value and then calls OnColorChanged, so
' whatever is listening to ColorChanged can redraw after any single change. The class attributes
' tie the type to an editor and to SwitchColorsConverter, which lets a property grid expand the
' object into its six colour entries. Each DefaultValue string repeats its field's initial ARGB
' values, so the designer can tell which colours were left unchanged.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Windows.Forms
Namespace HisabSys

<Editor(GetType(SwitchColorsEditor), GetType(UITypeEditor))> _
<TypeConverter(GetType(SwitchColorsConverter))> _
Public Class SwitchColors


    Public Delegate Sub ColorChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ColorChanged As SwitchColors.ColorChangedEventHandler
    ''' <summary>
    ''' Overridable so a derived class can react to a change or filter it; the event always carries
    ''' this instance as sender.
    ''' </summary>
    Protected Overridable Sub OnColorChanged(ByVal e As EventArgs)
        RaiseEvent ColorChanged(Me, e)
    End Sub


#Region "Variables and Properties"

    ''' <summary>
    ''' The initial value here and the DefaultValue text below must stay equal; otherwise the
    ''' designer would treat the default as a change and write it out, and Reset would restore a
    ''' different colour.
    ''' </summary>
    Private BackSelected_v As Color = Color.FromArgb(201, 224, 235)

#Region "BackGradient"

    <DefaultValue(GetType(System.Drawing.Color), "201, 224, 235")> _
    Public Property BackSelected() As System.Drawing.Color
        Get
            Return BackSelected_v
        End Get
        Set(ByVal value As System.Drawing.Color)
            BackSelected_v = value
            ' Raised on every assignment, even when the colour is the same as before.
            OnColorChanged(New EventArgs())
        End Set
    End Property

    Private BackUnselect_v As Color = Color.FromArgb(211, 234, 248)
    ''' <summary>
    ''' Overridable, so a derived class may supply its own getter and setter; an override that skips
    ''' OnColorChanged stops the event for this colour.
    ''' </summary>
    <DefaultValue(GetType(System.Drawing.Color), "211, 234, 248")> _
    Public Overridable Property BackUnselect() As System.Drawing.Color
        Get
            Return BackUnselect_v
        End Get
        Set(ByVal value As System.Drawing.Color)
            BackUnselect_v = value
            OnColorChanged(New EventArgs())
        End Set
    End Property
#End Region

#Region ""
    Private SwitchForMouse_v As Color = Color.FromArgb(24, 141, 211)
    <DefaultValue(GetType(System.Drawing.Color), "24, 141, 211")> _
    Public Property SwitchForMouse() As System.Drawing.Color
        Get
            Return SwitchForMouse_v
        End Get
        Set(ByVal value As System.Drawing.Color)
            SwitchForMouse_v = value
            OnColorChanged(New EventArgs())
        End Set
    End Property

    Private SwitchSelected_v As Color = Color.FromArgb(14, 134, 201)
    <DefaultValue(GetType(System.Drawing.Color), "14, 134, 201")> _
    Public Overridable Property SwitchSelected() As System.Drawing.Color
        Get
            Return SwitchSelected_v
        End Get
        Set(ByVal value As System.Drawing.Color)
            SwitchSelected_v = value
            OnColorChanged(New EventArgs())
        End Set
    End Property

    Private SwitchUnselect_v As Color = Color.FromArgb(34, 151, 221)
    <DefaultValue(GetType(System.Drawing.Color), "34, 151, 221")> _
    Public Property SwitchUnselect() As System.Drawing.Color
        Get
            Return SwitchUnselect_v
        End Get
        Set(ByVal value As System.Drawing.Color)
            SwitchUnselect_v = value
            OnColorChanged(New EventArgs())
        End Set
    End Property

#End Region

#Region "Border"
    Private Border_v As Color = Color.FromArgb(106, 185, 232)
    <DefaultValue(GetType(System.Drawing.Color), "106, 185, 232")> _
    Public Overridable Property Border() As System.Drawing.Color
        Get
            Return Border_v
        End Get
        Set(ByVal value As System.Drawing.Color)
            Border_v = value
            OnColorChanged(New EventArgs())
        End Set
    End Property
#End Region

#End Region

End Class

Friend Class SwitchColorsConverter

    Inherits ExpandableObjectConverter
    ''' <summary>
    ''' Keeps the last SwitchColors instance that was converted to text.
    ''' </summary>
    Private _myClassEG As SwitchColors

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        ' A SwitchColors shown as text becomes an empty string, so the grid row has no summary
        ' while the expandable sub-properties still appear; any other conversion is left to the
        ' base converter.
        If destinationType Is GetType(String) AndAlso TypeOf value Is SwitchColors Then
            _myClassEG = DirectCast(value, SwitchColors)
            Return ""
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)

    End Function
End Class


End Namespace
