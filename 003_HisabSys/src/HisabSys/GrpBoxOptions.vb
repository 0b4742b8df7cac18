' Groups the look of a group box into one object that a property grid shows as an expandable
' entry: style, caption alignment and color, border, corner radii, fill colors, padding, icon and
' image. Every setter raises OptionsChanged. The nested BorderManager and both fill color managers
' are hooked so that their own change events also surface as OptionsChanged. Replacing a nested
' object through its property unhooks the old instance before hooking the new one, so only the
' current child forwards changes. GrpBoxOptionsConverter shows the current GroupBoxStyle as the
' collapsed summary.
Imports System.ComponentModel
Namespace HisabSys
<TypeConverter(GetType(GrpBoxOptionsConverter))> _
Public Class GrpBoxOptions

    ''' <summary>
    ''' This is the single change signal for the owning control. It carries no data, so handlers
    ''' re-read whichever properties they need.
    ''' </summary>
    Public Event OptionsChanged()
    ''' <summary>
    ''' Subscribes to the child objects created by the field initializers, which run before this
    ''' body, so a nested edit bubbles up as OptionsChanged.
    ''' </summary>
    Sub New()
        AddHandler Border.BorderChanged, AddressOf BorderChanged
        AddHandler FillColor.FillColorChanged, AddressOf FillColorChanged
        AddHandler FillColorDisabled.FillColorChanged, AddressOf FillColorChanged
    End Sub

    Dim GroupBoxStyle_v As eGrpBoxStyle = eGrpBoxStyle.XpFrame
    <DefaultValue(GetType(eGrpBoxStyle), "XpFrame")> _
    Public Property GroupBoxStyle() As eGrpBoxStyle
        Get
            Return GroupBoxStyle_v
        End Get
        Set(ByVal value As eGrpBoxStyle)
            GroupBoxStyle_v = value
            ' This fires on every assignment, even when the value does not change. The other
            ' simple setters in this class behave the same way.
            RaiseEvent OptionsChanged()
        End Set
    End Property

    Dim CaptionAlign_v As eGrpBoxCaptionAlign = eGrpBoxCaptionAlign.Left
    <DefaultValue(GetType(eGrpBoxCaptionAlign), "Left")> _
    Public Property CaptionAlign() As eGrpBoxCaptionAlign
        Get
            Return CaptionAlign_v
        End Get
        Set(ByVal value As eGrpBoxCaptionAlign)
            CaptionAlign_v = value
            RaiseEvent OptionsChanged()
        End Set
    End Property

    Dim CaptionColor_v As Color = SystemColors.ActiveCaption
    <DefaultValue(GetType(Color), "ActiveCaption")>
    Public Property CaptionColor() As Color
        Get
            Return CaptionColor_v
        End Get
        Set(ByVal value As Color)
            CaptionColor_v = value
            RaiseEvent OptionsChanged()
        End Set
    End Property

    ''' <summary>
    ''' Read-only and fixed at (0, 5), with no backing field or setter, so it never raises
    ''' OptionsChanged.
    ''' </summary>
    Public ReadOnly Property CaptionLocation() As Point
        Get
            Return New Point(0, 5)
        End Get
    End Property

    Dim Border_v As New BorderManager
    ''' <summary>
    ''' Content visibility makes the designer serialize the BorderManager's own properties instead
    ''' of assigning a new object.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property Border() As BorderManager
        Get
            Return Border_v
        End Get
        Set(ByVal value As BorderManager)
            ' Unhooking first stops a discarded BorderManager from still raising OptionsChanged on
            ' this instance. A Nothing value simply leaves no border subscription.
            If Border_v IsNot Nothing Then RemoveHandler Border_v.BorderChanged, AddressOf BorderChanged
            Border_v = value
            If Border_v IsNot Nothing Then AddHandler Border_v.BorderChanged, AddressOf BorderChanged
            RaiseEvent OptionsChanged()
        End Set
    End Property

    Private Sub BorderChanged()
        RaiseEvent OptionsChanged()
    End Sub

    ''' <summary>
    ''' FillColor and FillColorDisabled share this handler because their events use the sender and
    ''' EventArgs signature. The arguments are ignored.
    ''' </summary>
    Private Sub FillColorChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent OptionsChanged()
    End Sub

    ''' <summary>
    ''' Built with the same four values as DefaultCorners, so a fresh instance starts out compared
    ''' equal to the default.
    ''' </summary>
    Dim _Corners As New CornersProperty(0, 0, 6, 6)

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
     Description("Get or Set the Corner Radii. Default 0.")>
    Public Property Corners() As CornersProperty
        Get
            Return _Corners
        End Get
        Set(ByVal value As CornersProperty)
            ' No handler is attached to the CornersProperty, so only replacing the whole object
            ' raises OptionsChanged here.
            _Corners = value
            RaiseEvent OptionsChanged()
        End Set
    End Property

    ''' <summary>
    ''' Each call builds a new instance, so no caller shares or changes a common default object.
    ''' </summary>
    Private Function DefaultCorners() As CornersProperty
        Return New CornersProperty(0, 0, 6, 6)
    End Function

    ''' <summary>
    ''' The designer finds Reset and ShouldSerialize methods named after a property through
    ''' reflection. This gives Corners a Reset command in the property grid and decides whether it
    ''' is written out.
    ''' </summary>
    Public Sub ResetCorners()
        Corners = DefaultCorners()
    End Sub

    ''' <summary>
    ''' Compares the current value with a freshly built default through CornersProperty.Equals. A
    ''' True result makes the designer serialize Corners.
    ''' </summary>
    Private Function ShouldSerializeCorners() As Boolean
        Return Not _Corners.Equals(DefaultCorners())
    End Function

    Dim FillColor_v As New FillColorNoMouseManager
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property FillColor() As FillColorNoMouseManager
        Get
            Return FillColor_v
        End Get
        Set(ByVal value As FillColorNoMouseManager)
            If FillColor_v IsNot Nothing Then RemoveHandler FillColor_v.FillColorChanged, AddressOf FillColorChanged
            FillColor_v = value
            If FillColor_v IsNot Nothing Then AddHandler FillColor_v.FillColorChanged, AddressOf FillColorChanged
            RaiseEvent OptionsChanged()
        End Set
    End Property

    Dim FillColorDisabled_v As New FillColorDisabledNoMouseManager
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property FillColorDisabled() As FillColorDisabledNoMouseManager
        Get
            Return FillColorDisabled_v
        End Get
        Set(ByVal value As FillColorDisabledNoMouseManager)
            If FillColorDisabled_v IsNot Nothing Then RemoveHandler FillColorDisabled_v.FillColorChanged, AddressOf FillColorChanged
            FillColorDisabled_v = value
            If FillColorDisabled_v IsNot Nothing Then AddHandler FillColorDisabled_v.FillColorChanged, AddressOf FillColorChanged
            RaiseEvent OptionsChanged()
        End Set
    End Property

    ''' <summary>
    ''' The DefaultValue below is the string "0, 0, 0, 5". The designer converts it to a Padding to
    ''' match this field's initial value and omits Padding while the two are equal.
    ''' </summary>
    Dim Padding_v As Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
    <DefaultValue(GetType(Padding), "0, 0, 0, 5")> _
    Public Property Padding() As Padding
        Get
            Return Padding_v
        End Get
        Set(ByVal value As Padding)
            Padding_v = value
            RaiseEvent OptionsChanged()
        End Set
    End Property

    Dim Icon_v As System.Drawing.Icon = Nothing
    <Description("Icon before the text")> _
    <DefaultValue(GetType(Icon), "Nothing")> _
    Public Property Icon As System.Drawing.Icon
        Get
            Return Icon_v
        End Get
        Set(value As System.Drawing.Icon)
            Icon_v = value
            RaiseEvent OptionsChanged()
        End Set
    End Property

    Dim Image_v As Image = Nothing
    <DefaultValue(GetType(Image), "Nothing")> _
    Public Property Image As Image
        Get
            Return Image_v
        End Get
        Set(value As Image)
            Image_v = value
            RaiseEvent OptionsChanged()
        End Set
    End Property

    Dim ImageBackColor_v As Color = System.Drawing.Color.Empty
    <DefaultValue(GetType(Color), "Empty")> _
    Public Property ImageBackColor As Color
        Get
            Return ImageBackColor_v
        End Get
        Set(value As Color)
            ImageBackColor_v = value
            RaiseEvent OptionsChanged()
        End Set
    End Property

End Class

Class GrpBoxOptionsConverter
    Inherits ExpandableObjectConverter
    Private _myClassEG As GrpBoxOptions
    Public Overrides Function ConvertTo(ByVal context As _
    ITypeDescriptorContext, ByVal culture As _
    Globalization.CultureInfo, ByVal value As _
    Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(String) AndAlso _
        TypeOf value Is GrpBoxOptions Then
            _myClassEG = DirectCast(value, GrpBoxOptions)
            ' For example, with the default style the collapsed grid entry reads "XpFrame".
            Return _myClassEG.GroupBoxStyle.ToString
        End If
        ' Non-string targets and other value types fall back to the base expandable conversion.
        Return MyBase.ConvertTo(context, culture, _
        value, destinationType)
    End Function
End Class
End Namespace
