' Makes restricted versions of the border, fill-color and rotation managers for the designer, plus
' a holder for mouse-state colors and two expandable converters. Each version redeclares base
' properties with Overloads and Browsable(False), passes the getter through to the base and drops
' any value given to the setter. The property grid then shows only the settings that version
' keeps. The border versions are driven by a ModeOn flag that calls OnBorderChanged. The disabled
' fill manager keeps its own three colors and rebuilds a three-stop blend when any of them
' changes, then calls RefreshBlend and OnFillColorChanged in that order.
#Region "BorderCustomOnly"
Namespace HisabSys
''' <summary>
''' Limits a border manager to two states chosen by ModeOn: Custom when on, None when off.
''' BorderStyle itself cannot be set through this type.
''' </summary>
Public Class BorderCustomOnlyManager
    Inherits BorderManager

#Region "Private"

    ''' <summary>
    ''' Starts False, so the first OnBorderChanged call maps it to eBorderStyle.None.
    ''' </summary>
    Private ModeOn_v As Boolean = False

    ''' <summary>
    ''' Every call to OnBorderChanged on this type first forces the base BorderStyle to match
    ''' ModeOn, wherever the change started.
    ''' </summary>
    Protected Overrides Sub OnBorderChanged()
        If Me.ModeOn Then
            MyBase.BorderStyle = eBorderStyle.Custom
        Else
            MyBase.BorderStyle = eBorderStyle.None
        End If
        ' The base handler runs last so it sees the style already set from ModeOn.
        MyBase.OnBorderChanged()
    End Sub

#End Region

#Region "Public"

    <System.ComponentModel.DefaultValue(False)> _
    Public Overridable Property ModeOn() As Boolean
        Get
            Return Me.ModeOn_v
        End Get
        Set(ByVal value As Boolean)
            ' Returns early on an unchanged value, so setting ModeOn to its current value raises
            ' no border change.
            If Me.ModeOn_v = value Then Return
            Me.ModeOn_v = value
            Me.OnBorderChanged()
        End Set
    End Property

    ''' <summary>
    ''' The setter discards any value, which leaves ModeOn as the only way to pick the style through
    ''' this type. Because this overloads rather than overrides, a BorderManager reference still
    ''' reaches the base setter.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property BorderStyle() As eBorderStyle
        Get
            Return MyBase.BorderStyle
        End Get
        Set(ByVal value As eBorderStyle)
            'GET LOST!!
        End Set
    End Property

#End Region

End Class
End Namespace
#End Region


#Region "BorderOnoffNoclip"


Namespace HisabSys
''' <summary>
''' Border manager whose ClippedBy can be read but not changed through this type, and is hidden from
''' both the property grid and editor code completion.
''' </summary>
Public Class BorderManagerNoClipBy
    Inherits BorderManager

#Region "Public"

    ''' <summary>
    ''' The getter returns the base value and the setter drops whatever is assigned.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overloads Property ClippedBy() As eClipBorder
        Get
            Return MyBase.ClippedBy
        End Get
        Set(ByVal value As eClipBorder)
            'GET LOST!!
        End Set
    End Property

#End Region

End Class
End Namespace
#End Region


#Region "BorderNoclip"
Namespace HisabSys
''' <summary>
''' The converter makes the property grid show the instance's ModeOn value (True or False) as its
''' summary text, while the entry can still be expanded.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(BorderOnoffNoclipConverter))> _
Public Class BorderManagerOnoffNoclip
    Inherits BorderManager

#Region "Public"

    ''' <summary>
    ''' Kept only here: this class has no OnBorderChanged override, so ModeOn is not mapped onto the
    ''' base style as in BorderCustomOnlyManager.
    ''' </summary>
    Private ModeOn_v As Boolean = False
    <System.ComponentModel.DefaultValue(False)> _
    Public Property ModeOn() As Boolean
        Get
            Return Me.ModeOn_v
        End Get
        Set(ByVal value As Boolean)
            If Me.ModeOn_v = value Then Return
            Me.ModeOn_v = value
            ' Calls the base border-change handler only when the value actually changes.
            Me.OnBorderChanged()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
   Public Overloads Property BorderStyle() As eBorderStyle
        Get
            ' Through this type the getter always reports None, whatever the base BorderStyle
            ' holds, and assignments are dropped.
            Return eBorderStyle.None
        End Get
        Set(ByVal value As eBorderStyle)
            'GET LOST!!
        End Set
    End Property

    ''' <summary>
    ''' ClippedBy is read-only through this type and hidden from the designer and from code
    ''' completion.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
  System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Overloads Property ClippedBy() As eClipBorder
        Get
            Return MyBase.ClippedBy
        End Get
        Set(ByVal value As eClipBorder)
            'GET LOST!!
        End Set
    End Property

#End Region

End Class
End Namespace
#End Region

#Region "BorderNoclip Converter"
Namespace HisabSys
''' <summary>
''' Expandable converter whose string form for a BorderManagerOnoffNoclip is its ModeOn flag. All
''' other conversions fall to ExpandableObjectConverter.
''' </summary>
Friend Class BorderOnoffNoclipConverter
    Inherits System.ComponentModel.ExpandableObjectConverter

    ''' <summary>
    ''' Holds the last instance converted to text. It is overwritten on each such call and read only
    ''' within that call.
    ''' </summary>
    Private _myClassEG As BorderManagerOnoffNoclip   'Instance being converted 

    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        ' Example: an instance with ModeOn = True becomes the text True. Any other value or target
        ' type goes to the base converter.
        If destinationType Is GetType(String) AndAlso TypeOf value Is BorderManagerOnoffNoclip Then
            _myClassEG = value  'set reference to class to be converted
            Return _myClassEG.ModeOn.ToString
        Else
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End If
    End Function

End Class
End Namespace
#End Region

#Region "FillColorDisabledManager"
Namespace HisabSys
''' <summary>
''' Fill manager with a separate color set for the disabled state: a solid FillColor, three blend
''' colors, a blend built from them, and the ApplyMe switch. Fill type, linear mode, focal points
''' and mouse colors are hidden and read-only through this type.
''' </summary>
Public Class FillColorDisabledManager
    Inherits FillColorManager

#Region "Private"

    Private ApplyMe_v As Boolean = False
    Private FillColor_v As Color = Color.Empty
    Private FillColorA_v As Color = Color.White
    Private FillColorB_v As Color = Color.Gray
    Private FillColorC_v As Color = Color.Black
    ''' <summary>
    ''' Field initializers run in textual order, so the three color fields above already hold White,
    ''' Gray and Black here. The starting blend is therefore White at 0, Gray at 0.5 and Black at 1.
    ''' </summary>
    Private _FillColorBlend As cBlendItems = ThreeColorBlend()
    ''' <summary>
    ''' Builds a new three-stop blend from the current FillColorA, B and C at positions 0, 0.5 and
    ''' 1. Callers replace the stored blend with it rather than editing the old one.
    ''' </summary>
    Private Function ThreeColorBlend() As cBlendItems
        Return New cBlendItems({FillColorA, FillColorB, FillColorC}, {0F, 0.5F, 1.0F})
    End Function

#End Region

#Region "Public"

    <System.ComponentModel.Description("True - Use these colors when control is not Enabled."), _
     System.ComponentModel.DefaultValue(False)> _
    Public Property ApplyMe() As Boolean
        Get
            Return Me.ApplyMe_v
        End Get
        Set(ByVal value As Boolean)
            ' There is no equality check, so every assignment, even of the same value, raises
            ' OnFillColorChanged.
            Me.ApplyMe_v = value
            Me.OnFillColorChanged(New EventArgs())
        End Set
    End Property

    <System.ComponentModel.Description("Solid color used to fill the background"), _
    System.ComponentModel.DefaultValue(GetType(Color), "Empty")> _
    Public Property [FillColor]() As Color
        Get
            Return Me.FillColor_v
        End Get
        Set(ByVal value As Color)
            ' Kept in this class's own FillColor_v field, and each assignment raises
            ' OnFillColorChanged.
            Me.FillColor_v = value
            Me.OnFillColorChanged(New EventArgs())
        End Set
    End Property

    <System.ComponentModel.Description("Color1 used to make the Blend color"), _
   System.ComponentModel.DefaultValue(GetType(Color), "White")> _
    Public Property [FillColorA]() As Color
        Get
            Return Me.FillColorA_v
        End Get
        Set(ByVal value As Color)
            Me.FillColorA_v = value
            ' Rebuilding from all three colors throws away any blend assigned earlier through
            ' FillColorBlend. For example, a custom two-stop blend becomes A, B, C at 0, 0.5 and 1
            ' again.
            Me._FillColorBlend = Me.ThreeColorBlend()
            ' The blend is replaced first, then RefreshBlend runs, then listeners are told of the
            ' change. The B and C setters keep the same order.
            Me.RefreshBlend()
            Me.OnFillColorChanged(New EventArgs())
        End Set
    End Property

    <System.ComponentModel.Description("Color2 used to make the Blend color"), _
 System.ComponentModel.DefaultValue(GetType(Color), "Gray")> _
    Public Property [FillColorB]() As Color
        Get
            Return Me.FillColorB_v
        End Get
        Set(ByVal value As Color)
            Me.FillColorB_v = value
            Me._FillColorBlend = Me.ThreeColorBlend()
            Me.RefreshBlend()
            Me.OnFillColorChanged(New EventArgs())
        End Set
    End Property

    <System.ComponentModel.Description("Color3 used to make the Blend color"), _
 System.ComponentModel.DefaultValue(GetType(Color), "Black")> _
    Public Property [FillColorC]() As Color
        Get
            Return Me.FillColorC_v
        End Get
        Set(ByVal value As Color)
            Me.FillColorC_v = value
            Me._FillColorBlend = Me.ThreeColorBlend()
            Me.RefreshBlend()
            Me.OnFillColorChanged(New EventArgs())
        End Set
    End Property

    <System.ComponentModel.Description("The Blend color used to fill the background"), _
     System.ComponentModel.Editor(GetType(BlendTypeEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property FillColorBlend() As cBlendItems
        Get
            ' Returns the blend kept in _FillColorBlend, which starts as FillColorA, B and C at
            ' 0, 0.5 and 1, is replaced by any blend assigned through the setter, and is built
            ' again from FillColorA, B and C when one of them is set.
            Return Me._FillColorBlend
        End Get
        Set(ByVal value As cBlendItems)
            ' Stores the value as given, with no check for Nothing. It stays until another blend
            ' is assigned or one of FillColorA, B or C is set.
            Me._FillColorBlend = value
            Me.RefreshBlend()
            Me.OnFillColorChanged(New EventArgs())
        End Set
    End Property

    ''' <summary>
    ''' The four properties from here on are hidden from the grid. Each getter passes the base value
    ''' through and each setter drops its value, so through this type they keep whatever the base
    ''' holds.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property FillType() As eFillType
        Get
            Return MyBase.FillType
        End Get
        Set(ByVal value As eFillType)
            'GET LOST
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property FillTypeLinear() As System.Drawing.Drawing2D.LinearGradientMode
        Get
            Return MyBase.FillTypeLinear
        End Get
        Set(ByVal value As System.Drawing.Drawing2D.LinearGradientMode)
            'GET LOST
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property FocalPoints() As cFocalPoints
        Get
            Return MyBase.FocalPoints
        End Get
        Set(ByVal value As cFocalPoints)
            'GET LOST!
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property MouseColor() As MouseColor
        Get
            Return MyBase.MouseColor
        End Get
        Set(ByVal value As MouseColor)
            'GET LOST!
        End Set
    End Property
#End Region

End Class
End Namespace
#End Region

#Region "FillColorDisabledNoMouseManager"
Namespace HisabSys
''' <summary>
''' Disabled-fill manager that also hides the mouse colors, mouse dimming, the fill rectangle and
''' the solid FillColor from the property grid.
''' </summary>
Public Class FillColorDisabledNoMouseManager
    Inherits FillColorDisabledManager

#Region "Public"

    ''' <summary>
    ''' Runs after the base constructors and field initializers, so RefreshBlend is called once the
    ''' inherited fields hold their starting values.
    ''' </summary>
    Public Sub New()
        Me.RefreshBlend()
    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property MouseColor() As MouseColor
        Get
            Return MyBase.MouseColor
        End Get
        Set(ByVal value As MouseColor)
            'GET LOST!
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property MouseDimerHover() As Integer
        Get
            Return MyBase.MouseDimerHover
        End Get
        Set(ByVal value As Integer)
            'GET LOST!
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property MouseDimerClick() As Integer
        Get
            Return MyBase.MouseDimerClick
        End Get
        Set(ByVal value As Integer)
            'GET LOST!
        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property [FillRectangle]() As Rectangle
        Get
            Return MyBase.FillRectangle
        End Get
    End Property

    ''' <summary>
    ''' The getter returns the FillColor kept by FillColorDisabledManager, and the empty setter
    ''' leaves it unchanged through this type.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
        Public Overloads Property [FillColor]() As Color
        Get
            Return MyBase.FillColor
        End Get
        Set(ByVal value As Color)
        End Set
    End Property

#End Region

End Class
End Namespace
#End Region

#Region "NoMouseFillColorManager"
Namespace HisabSys
''' <summary>
''' Fill manager whose mouse colors, mouse dimming and fill rectangle are hidden and read-only
''' through this type. Each constructor ends by calling RefreshBlend after applying its settings.
''' </summary>
Public Class FillColorNoMouseManager
    Inherits FillColorManager

#Region "Public"

    Public Sub New()
        Me.RefreshBlend()
    End Sub

    ''' <summary>
    ''' The three colors are assigned before RefreshBlend, so the refresh runs with the new set
    ''' already in place.
    ''' </summary>
    Public Sub New(ByVal ColorA As Object, ByVal ColorB As Object, ByVal ColorC As Object)
        Me.FillColorA = ColorA
        Me.FillColorB = ColorB
        Me.FillColorC = ColorC
        Me.RefreshBlend()
    End Sub

    ''' <summary>
    ''' Sets the fill type first, then refreshes the blend.
    ''' </summary>
    Public Sub New(ByVal fillType As eFillType)
        Me.FillType = fillType
        Me.RefreshBlend()
    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property MouseColor() As MouseColor
        Get
            Return MyBase.MouseColor
        End Get
        Set(ByVal value As MouseColor)
            'GET LOST!
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property MouseDimerHover() As Integer
        Get
            Return MyBase.MouseDimerHover
        End Get
        Set(ByVal value As Integer)
            'GET LOST!
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property MouseDimerClick() As Integer
        Get
            Return MyBase.MouseDimerClick
        End Get
        Set(ByVal value As Integer)
            'GET LOST!
        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property [FillRectangle]() As Rectangle
        Get
            Return MyBase.FillRectangle
        End Get
    End Property

#End Region

End Class
End Namespace
#End Region

#Region "MouseColor"
Namespace HisabSys
''' <summary>
''' Plain holder for the disabled, hover and click colors, each kept both as a blend array and as a
''' solid color. The converter lets the grid expand it.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(MouseColorConverter))> _
Public Class MouseColor

#Region "Public"

    Public ReadOnly Property DisabledBlend() As Color()
        Get
            Return Me._DisabledBlend
        End Get
    End Property
    Public ReadOnly Property HoverColorBlend() As Color()
        Get
            Return Me._HoverColorBlend
        End Get
    End Property

    Public ReadOnly Property ClickColorBlend() As Color()
        Get
            Return Me._ClickColorBlend
        End Get
    End Property

    ''' <summary>
    ''' Sets all three blend arrays at once. Arrays are kept by reference, so later changes the
    ''' caller makes to their elements show through these properties.
    ''' </summary>
    Public Sub Set3MouseBlendColors(ByVal _DisabledBlend As Color(), ByVal _HoverColorBlend As Color(), ByVal _ClickColorBlend As Color())
        Me._DisabledBlend = _DisabledBlend
        Me._HoverColorBlend = _HoverColorBlend
        Me._ClickColorBlend = _ClickColorBlend
    End Sub

    Public ReadOnly Property DisabledSolid() As Color
        Get
            Return Me._DisabledSolid
        End Get
    End Property

    Public ReadOnly Property HoverColorSolid() As Color
        Get
            Return Me._HoverColorSolid
        End Get
    End Property

    Public ReadOnly Property ClickColorSolid() As Color
        Get
            Return Me._ClickColorSolid
        End Get
    End Property

    ''' <summary>
    ''' Sets the three solid colors together; no member sets one alone.
    ''' </summary>
    Public Sub Set3MouseSolidColors(ByVal _DisabledSolid As Color, ByVal _HoverColorSolid As Color, ByVal _ClickColorSolid As Color)
        Me._DisabledSolid = _DisabledSolid
        Me._HoverColorSolid = _HoverColorSolid
        Me._ClickColorSolid = _ClickColorSolid
    End Sub

#End Region

#Region "Private"

    ''' <summary>
    ''' The arrays stay Nothing and the solid colors stay Color.Empty until the matching Set3 method
    ''' is called.
    ''' </summary>
    Private _DisabledBlend As Color()
    Private _HoverColorBlend As Color()
    Private _ClickColorBlend As Color()
    Private _HoverColorSolid As Color
    Private _ClickColorSolid As Color
    Private _DisabledSolid As Color

#End Region

End Class

''' <summary>
''' Expandable converter for MouseColor whose text form is MouseColor.ToString().
''' </summary>
Friend Class MouseColorConverter
    Inherits System.ComponentModel.ExpandableObjectConverter

#Region "Private"

    Private _myClassEG As MouseColor   'Instance being converted 

#End Region


#Region "Public"

    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object

        ' MouseColor does not override ToString, so the text shown is Object.ToString's result,
        ' the type's full name.
        If destinationType Is GetType(String) AndAlso TypeOf value Is MouseColor Then
            _myClassEG = value  'set reference to class to be converted
            Return _myClassEG.ToString()
        Else
            Return MyBase.ConvertTo(context, culture, value, destinationType)

        End If

    End Function

#End Region

End Class
End Namespace
#End Region

#Region "RotationManager"
Namespace HisabSys
''' <summary>
''' Rotation manager with TextQuadrant hidden from the grid and fixed at the base value through this
''' type.
''' </summary>
Public Class ImageRotationManager
    Inherits RotationManager

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property TextQuadrant() As eTextPaintAlign
        Get
            Return MyBase.TextQuadrant
        End Get
        Set(ByVal value As eTextPaintAlign)
            'GET LOST!!
        End Set
    End Property
End Class
End Namespace

#End Region
