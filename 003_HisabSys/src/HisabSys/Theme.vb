' Defines designer-editable theme data for painting form and button backgrounds. A theme groups
' two fills, three flat button colors and a label, and each fill can paint itself onto a
' GraphicsPath. A fill keeps three blend colors at fixed positions 0, 0.5 and 1. It rebuilds its
' gray disabled blend whenever a blend color or the rotation changes, and raises FillColorChanged
' after each effective property change. A theme listens to its two fill managers and re-raises
' their changes as ThemeChanged, so a host can repaint on one event, while the converters and the
' editor give both types a short property-grid label and a live preview swatch.
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace HisabSys

''' <summary>
''' Holds the colors of one theme. Everything is set in a constructor and exposed read-only, so
''' runtime changes can only come from inside the two fill managers.
''' </summary>
<TypeConverter(GetType(ThemesBaseConverter))>
Public Class ThemeBase
    ''' <summary>
    ''' Raised only from the fill managers' FillColorChanged handlers wired in the constructors. The
    ''' three flat colors and Description cannot change after construction, so they never raise it.
    ''' </summary>
    Event ThemeChanged() ' message about any Property change

    Private Description_v As String = ""
    ''' <summary>
    ''' Both constructors overwrite all six of these initial values.
    ''' </summary>
    Private FormBack_v As FillColorNoMouseManager = SystemData.Skins.Default.FormBack
    Private ButtonsBack_v As FillColorNoMouseManager = SystemData.Skins.Default.ButtonsBack
    Private FlatButtonsBack_v As Color = SystemData.Skins.Default.FlatButtonsBack
    Private FlatButtonBack_v As Color = SystemData.Skins.Default.FlatButtonBack
    Private FlatButtonBorder_v As Color = SystemData.Skins.Default.FlatButtonBorder

    ''' <summary>
    ''' Triggers ThemeChanged event
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub OnThemeChanged()
        RaiseEvent ThemeChanged()
    End Sub
    <Description("FillColor of the Form.")>
    Public ReadOnly Property FormBack As FillColorNoMouseManager
        Get
            Return FormBack_v
        End Get
    End Property
    <Description("FillColor of the back panel of Button(s).")>
    Public ReadOnly Property ButtonsBack As FillColorNoMouseManager
        Get
            Return ButtonsBack_v
        End Get
    End Property

    ''' <summary>
    ''' Compares colors only and ignores Description. VB's And evaluates every comparison instead of
    ''' stopping at the first mismatch, and clrs must not be Nothing because its members are read
    ''' directly. The two fills are compared through FillColorNoMouseManager.IsSameColors and the
    ''' flat colors by Color equality.
    ''' </summary>
    Public Function IsSameColors(ByVal clrs As ThemeBase) As Boolean
        Dim rVal As Boolean = False
        If FormBack.IsSameColors(clrs.FormBack) And ButtonsBack.IsSameColors(clrs.ButtonsBack) And _
            FlatButtonsBack = clrs.FlatButtonsBack And _
            FlatButtonBack = clrs.FlatButtonBack And _
            FlatButtonBorder = clrs.FlatButtonBorder Then

            rVal = True
        End If
        Return rVal
    End Function
    <Description("Color of the back panel of Flat Button(s).")>
    Public ReadOnly Property FlatButtonsBack As Color
        Get
            Return FlatButtonsBack_v
        End Get
    End Property
    <Description("BackColor of Flat Button(s).")>
    Public ReadOnly Property FlatButtonBack As Color
        Get
            Return FlatButtonBack_v
        End Get
    End Property
    <Description("BorderColor of Flat Button(s).")>
    Public ReadOnly Property FlatButtonBorder As Color
        Get
            Return FlatButtonBorder_v
        End Get
    End Property
    <Browsable(False)>
    Public ReadOnly Property Description As String
        Get
            Return Description_v
        End Get
    End Property

    ''' <summary>
    ''' Stores the given fill managers themselves, so later changes made to formBak or btnsBak
    ''' through any other reference also raise ThemeChanged here.
    ''' </summary>
    Public Sub New(ByVal formBak As FillColorNoMouseManager, ByVal btnsBak As FillColorNoMouseManager, _
                   ByVal flatBtnsBak As Color, ByVal flatBtnBak As Color, ByVal flatBtnBorder As Color, ByVal desc As String)


        FormBack_v = formBak
        ButtonsBack_v = btnsBak
        FlatButtonsBack_v = flatBtnsBak
        FlatButtonBack_v = flatBtnBak
        FlatButtonBorder_v = flatBtnBorder
        Description_v = desc
        ' ThemeChanged is raised when the form fill or the buttons fill reports a change.
        AddHandler formBak.FillColorChanged, Sub() OnThemeChanged()
        AddHandler btnsBak.FillColorChanged, Sub() OnThemeChanged()
    End Sub
    ''' <summary>
    ''' Converts each ThemeFillBase into a new FillColorNoMouseManager via ToFillColor and listens
    ''' only to those new objects. Later edits to the ThemeFillBase arguments therefore neither
    ''' reach this theme nor raise ThemeChanged.
    ''' </summary>
    Public Sub New(ByVal formBak As ThemeFillBase, ByVal btnsBak As ThemeFillBase, _
                   ByVal flatBtnsBak As Color, ByVal flatBtnBak As Color, ByVal flatBtnBorder As Color, ByVal desc As String)


        FormBack_v = formBak.ToFillColor
        ButtonsBack_v = btnsBak.ToFillColor
        FlatButtonsBack_v = flatBtnsBak
        FlatButtonBack_v = flatBtnBak
        FlatButtonBorder_v = flatBtnBorder
        Description_v = desc
        AddHandler FormBack_v.FillColorChanged, AddressOf OnThemeChanged
        AddHandler ButtonsBack_v.FillColorChanged, AddressOf OnThemeChanged
    End Sub
End Class
''' <summary>
''' Makes a ThemeBase expandable in a property grid and shows its Description as the collapsed text.
''' Every other conversion is passed to ExpandableObjectConverter.
''' </summary>
Friend Class ThemesBaseConverter
    Inherits ExpandableObjectConverter

    Dim _myClassEG As ThemeBase

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object

        If destinationType Is GetType(String) AndAlso TypeOf value Is ThemeBase Then

            _myClassEG = CType(value, ThemeBase)

            Return _myClassEG.Description

        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class

''' <summary>
''' A fill setting that can be solid, a path gradient or a linear gradient. Every setter returns
''' early on an equal value, so FillColorChanged fires only on a real change.
''' </summary>
<TypeConverter(GetType(ThemeFillBaseConverter)), _
Editor(GetType(ThemeFillBaseEditor), GetType(UITypeEditor))> _
Public Class ThemeFillBase
    Event FillColorChanged() ' message about any Property change

    ''' <summary>
    ''' Triggers FillColorChanged event
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub OnFillColorChanged()
        RaiseEvent FillColorChanged()
    End Sub

    ''' <summary>
    ''' Calls RefreshBlend so that _DisabledBlend is built before any paint. Without it, OnPaint
    ''' would hand ColorBlend a Nothing color array when bEnabled is False.
    ''' </summary>
    Sub New()
        RefreshBlend()
    End Sub

    ''' <summary>
    ''' Writes the backing fields directly, so no FillColorChanged is raised during construction.
    ''' RefreshBlend then derives the gray blend from the three given colors.
    ''' </summary>
    Sub New(ByVal ColorA As Color, ByVal ColorB As Color, ByVal ColorC As Color)
        FillColorA_v = ColorA
        FillColorB_v = ColorB
        FillColorC_v = ColorC
        RefreshBlend()
    End Sub

    Private _FillType As eFillType = eFillType.Solid
    <DefaultValue(GetType(eFillType), "Solid")> _
    <Category("FillColors(Theme)")> _
   Public Property FillType() As eFillType
        Get
            Return _FillType
        End Get
        Set(ByVal value As eFillType)
            ' Skipping equal values stops redundant FillColorChanged events, so listeners do not
            ' repaint for no-op assignments.
            If _FillType = value Then Return
            _FillType = value
            OnFillColorChanged()
        End Set
    End Property

    Private _FillTypeLinear As LinearGradientMode = LinearGradientMode.Vertical
    <DefaultValue(GetType(LinearGradientMode), "Vertical")> _
    <Category("FillColors(Theme)")> _
   Public Property FillTypeLinear() As LinearGradientMode
        Get
            Return _FillTypeLinear
        End Get
        Set(ByVal value As LinearGradientMode)
            If _FillTypeLinear = value Then Return
            _FillTypeLinear = value
            OnFillColorChanged()
        End Set
    End Property


    Private FillColor_v As Color = Color.Empty
    <Description("Solid color used to fill the background"), _
    DefaultValue(GetType(Color), "Empty"), Category("FillColors(Theme)")> _
    Public Property FillColor() As Color
        Get
            Return FillColor_v
        End Get
        Set(ByVal value As Color)
            ' FillColor affects only the solid fill, so only UpdateDimColors runs here and not
            ' RefreshBlend.
            If FillColor_v = value Then Return
            FillColor_v = value
            UpdateDimColors()
            OnFillColorChanged()
        End Set
    End Property

    ''' <summary>
    ''' Positions for the three blend colors. ColorBlend needs the same count as there are colors,
    ''' starting at 0 and ending at 1. GetBlendPoint returns this same array, so a caller who edits
    ''' it changes every blend built afterwards.
    ''' </summary>
    Private _BlendPoint As Single() = {0.0!, 0.5!, 1.0!}
    Public Function GetBlendPoint() As Single()
        Return _BlendPoint
    End Function


    Private FillColorA_v As Color = Color.AliceBlue
    <Description("Color1 used to make the Blend color"), _
    Category("FillColors(Theme)")> _
    Public Property FillColorA() As Color
        Get
            Return FillColorA_v
        End Get
        Set(ByVal value As Color)
            If FillColorA_v = value Then Return
            FillColorA_v = value
            RefreshBlend()
            OnFillColorChanged()
        End Set
    End Property
    ''' <summary>
    ''' ResetFillColorA and ShouldSerializeFillColorA follow the designer's Reset/ShouldSerialize
    ''' naming pattern. The designer therefore writes FillColorA only when it differs from this
    ''' value and offers Reset to restore it; the same holds for B and C.
    ''' </summary>
    Protected Overridable Function DefaultFillColorA() As Color
        Return Color.AliceBlue
    End Function
    Public Sub ResetFillColorA()
        FillColorA = DefaultFillColorA()
    End Sub

    Private Function ShouldSerializeFillColorA() As Boolean
        Return Not FillColorA_v.Equals(DefaultFillColorA())
    End Function

    Private FillColorB_v As Color = Color.RoyalBlue
    <Description("Color2 used to make the Blend color"), _
    Category("FillColors(Theme)")> _
    Public Property FillColorB() As Color
        Get
            Return FillColorB_v
        End Get
        Set(ByVal value As Color)
            If FillColorB_v = value Then Return
            FillColorB_v = value
            RefreshBlend()
            OnFillColorChanged()
        End Set
    End Property
    Protected Overridable Function DefaultFillColorB() As Color
        Return Color.RoyalBlue
    End Function
    Public Sub ResetFillColorB()
        FillColorB = DefaultFillColorB()
    End Sub
    Private Function ShouldSerializeFillColorB() As Boolean
        Return Not FillColorB_v.Equals(DefaultFillColorB())
    End Function

    Private FillColorC_v As Color = Color.Navy
    <Description("Color3 used to make the Blend color"), _
    Category("FillColors(Theme)")> _
    Public Property FillColorC() As Color
        Get
            Return FillColorC_v
        End Get
        Set(ByVal value As Color)
            If FillColorC_v = value Then Return
            FillColorC_v = value
            RefreshBlend()
            OnFillColorChanged()
        End Set
    End Property
    Protected Overridable Function DefaultFillColorC() As Color
        Return Color.Navy
    End Function
    Public Sub ResetFillColorC()
        FillColorC = DefaultFillColorC()
    End Sub
    Private Function ShouldSerializeFillColorC() As Boolean
        Return Not FillColorC_v.Equals(DefaultFillColorC())
    End Function

    ''' <summary>
    ''' Used as the gradient angle only when LinearBrushType is GradientRotation.
    ''' </summary>
    Private LinearRotation_v As Single = 0F
    <Description("Angle of the color gradient in degrees."), _
  DefaultValue(0.0F), _
  Category("FillColors(Theme)")> _
  Public Property LinearRotation() As Single
        Get
            Return LinearRotation_v
        End Get
        Set(ByVal value As Single)
            If LinearRotation_v = value Then Return
            LinearRotation_v = value
            RefreshBlend()
            OnFillColorChanged()
        End Set
    End Property

    Private _LinearBrushType As eLinearBrushType = eLinearBrushType.GradientLinear
    <Description("The LinearBrush type."), _
   DefaultValue(GetType(eLinearBrushType), "GradientLinear"), Category("FillColors(Theme)")> _
       Public Property LinearBrushType() As eLinearBrushType
        Get
            Return _LinearBrushType
        End Get
        Set(ByVal value As eLinearBrushType)
            If _LinearBrushType = value Then Return
            _LinearBrushType = value
            OnFillColorChanged()
        End Set
    End Property

    ''' <summary>
    ''' Field initializers run in declaration order, so FillColorA_v, FillColorB_v, FillColorC_v and
    ''' _BlendPoint already hold their defaults when this one runs.
    ''' </summary>
    Private _FillColorBlend As cBlendItems = New cBlendItems(New Color() {FillColorA, FillColorB, FillColorC}, _BlendPoint)
    <Description("The Blend color used to fill the background"), _
    Category("FillColors(Theme)"), _
    EditorAttribute(GetType(BlendTypeEditor), GetType(UITypeEditor))> _
    Public ReadOnly Property FillColorBlend() As cBlendItems
        Get
            ' Builds a fresh cBlendItems on every read from the current three colors and
            ' _BlendPoint, so each read reflects the latest setters.
            Return New cBlendItems(New Color() {FillColorA, FillColorB, FillColorC}, _BlendPoint)
        End Get
    End Property

    ''' <summary>
    ''' Must run after any change to the three blend colors so that _DisabledBlend stays in step
    ''' with the blend OnPaint uses when enabled.
    ''' </summary>
    Public Sub RefreshBlend()
        _FillColorBlend = New cBlendItems(New Color() {FillColorA, FillColorB, FillColorC}, _BlendPoint)
        UpdateDimBlends()
        UpdateDimColors()
    End Sub

    Private _ClickColorBlend() As Color
    ''' <summary>
    ''' _DisabledBlend holds the grayed blend colors that OnPaint uses when bEnabled is False.
    ''' </summary>
    Private _DisabledBlend() As Color
    Private Sub UpdateDimBlends()
        _ClickColorBlend = CType(FillColorBlend.iColor.Clone, Color())
        _DisabledBlend = CType(FillColorBlend.iColor.Clone, Color())
        Dim NewColor As Color
        ' Each gray entry keeps the index of its source color, so the disabled blend lines up with
        ' _BlendPoint.
        For i As Integer = 0 To FillColorBlend.iColor.Length - 1
            NewColor = FillColorBlend.iColor(i)
            _DisabledBlend(i) = GrayTheColor(NewColor)
        Next
    End Sub

    Private _ColorFillSolid As Color = SystemColors.Control
    ''' <summary>
    ''' Keeps _ColorFillSolid equal to FillColor, or SystemColors.Control while FillColor is Empty.
    ''' </summary>
    Private Sub UpdateDimColors()
        _ColorFillSolid = IIf(_ColorFillSolid = Color.Empty, SystemColors.Control, _ColorFillSolid)
        If FillColor = Color.Empty Then
            _ColorFillSolid = SystemColors.Control
        Else
            _ColorFillSolid = FillColor
        End If
    End Sub
    ''' <summary>
    ''' Converts a color to gray with the luminance weights 0.3, 0.59 and 0.11 and keeps its alpha.
    ''' For opaque red (255, 0, 0) the sum is 76.5, which CInt rounds to the even value 76, giving
    ''' alpha 255 with 76, 76, 76.
    ''' </summary>
    Public Function GrayTheColor(ByVal GrayColor As Color) As Color
        Dim MidColor As Integer = CInt((GrayColor.R * 0.3) + (GrayColor.G * 0.59) + (GrayColor.B * 0.11))
        Return Color.FromArgb(GrayColor.A, MidColor, MidColor, MidColor)
    End Function

    Private _FocalPoints As cFocalPoints = New cFocalPoints(0.5!, 0.5!, 0.0!, 0.0!)
    <Description("All values are between 0 and 1. Default is 0.5, 0.5, 0, 0. (GradientPath only)"), _
    Category("FillColors(Theme)"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property FocalPoints() As cFocalPoints
        Get
            Return _FocalPoints
        End Get
        Set(ByVal value As cFocalPoints)
            ' Compares by reference, so assigning a different cFocalPoints with equal values still
            ' raises FillColorChanged.
            If _FocalPoints Is value Then Return
            _FocalPoints = value
            OnFillColorChanged()
        End Set
    End Property
    Private Function DefaultFocalPoints() As cFocalPoints
        Return New cFocalPoints(0.5!, 0.5!, 0.0!, 0.0!)
    End Function

    Public Sub ResetFocalPoints()
        FocalPoints = DefaultFocalPoints()
    End Sub

    Private Function ShouldSerializeFocalPoints() As Boolean
        Return Not _FocalPoints.Equals(DefaultFocalPoints())
    End Function

    ''' <summary>
    ''' Fills gp according to FillType. The rect argument gives the linear gradient bounds, and
    ''' parentSize is passed to FocalPoints.CenterPoint for the path gradient. When bEnabled is
    ''' False, the solid color goes through GrayTheColor and the gradients use _DisabledBlend.
    ''' </summary>
    Public Sub OnPaint(ByVal g As Graphics, ByVal parentSize As Size, ByVal rect As RectangleF, _
                        ByVal gp As GraphicsPath, ByVal bkColor As Color, ByVal bEnabled As Boolean)
        'Here we will paint the control (if there is no parent solid fill, add it )
        bkColor = IIf(bkColor = Color.Empty, SystemColors.Control, bkColor)
        ' The solid color is FillColor when set, else bkColor, else SystemColors.Control. For
        ' example, an empty FillColor with an empty bkColor paints SystemColors.Control.
        Dim solidFill As Color
        If FillColor = Color.Empty Then
            solidFill = bkColor
        Else
            solidFill = FillColor
        End If

        ' Keeps the color chosen for this paint, replacing what UpdateDimColors stored.
        _ColorFillSolid = solidFill

        ' A FillType outside the three cases paints nothing.
        Select Case FillType

            Case eFillType.Solid
                If bEnabled Then
                    Using bBrush As Brush = New SolidBrush(solidFill)
                        g.FillPath(bBrush, gp)
                    End Using
                Else
                    Using sBrush As Brush = New SolidBrush(GrayTheColor(solidFill))
                        g.FillPath(sBrush, gp)
                    End Using
                End If

            Case eFillType.GradientPath
                ' The path brush takes its shape from gp itself, with focus scales and center
                ' point taken from FocalPoints.
                Using m_PathbBrush As New PathGradientBrush(gp)
                    Dim colorBlend As New ColorBlend()

                    With colorBlend
                        If bEnabled Then .Colors = FillColorBlend.iColor Else .Colors = _DisabledBlend
                        .Positions = FillColorBlend.iPoint

                    End With
                    With m_PathbBrush
                        .FocusScales = FocalPoints.FocusScales
                        .CenterPoint = FocalPoints.CenterPoint(parentSize)
                        .InterpolationColors = colorBlend
                    End With

                    g.FillPath(m_PathbBrush, gp)
                End Using

            Case eFillType.GradientLinear
                ' A LinearBrushType outside the two cases paints nothing.
                Select Case LinearBrushType
                    Case eLinearBrushType.GradientLinear
                        ' Both end colors are placeholders; InterpolationColors below replaces
                        ' them with the three-color blend.
                        Using m_LinearBrush As New LinearGradientBrush(rect, Color.White, Color.White, Me.FillTypeLinear)
                            Dim colorBlend As New ColorBlend

                            With colorBlend
                                If bEnabled Then .Colors = FillColorBlend.iColor Else .Colors = _DisabledBlend
                                .Positions = FillColorBlend.iPoint
                            End With
                            m_LinearBrush.InterpolationColors = colorBlend

                            g.FillPath(m_LinearBrush, gp)
                        End Using
                    Case eLinearBrushType.GradientRotation
                        ' This overload takes LinearRotation as an angle in degrees, measured
                        ' clockwise from the x-axis.
                        Using m_RotationBrush As New LinearGradientBrush(rect, Color.White, Color.White, Me.LinearRotation)
                            Dim colorBlend As New ColorBlend

                            With colorBlend
                                If bEnabled Then .Colors = FillColorBlend.iColor Else .Colors = _DisabledBlend
                                .Positions = FillColorBlend.iPoint
                            End With
                            m_RotationBrush.InterpolationColors = colorBlend

                            g.FillPath(m_RotationBrush, gp)
                        End Using

                End Select
        End Select
    End Sub


    ''' <summary>
    ''' Copies each of the nine settings into a new FillColorNoMouseManager, which ThemeBase's
    ''' second constructor relies on. Later changes to this object are not carried across.
    ''' </summary>
    Public Function ToFillColor() As FillColorNoMouseManager
        Dim ObjFillColor As New FillColorNoMouseManager
        With ObjFillColor
            .FillColor = FillColor
            .FillColorA = FillColorA
            .FillColorB = FillColorB
            .FillColorC = FillColorC
            .FillType = FillType
            .FillTypeLinear = FillTypeLinear
            .FocalPoints = FocalPoints
            .LinearBrushType = LinearBrushType
            .LinearRotation = LinearRotation
        End With
        Return ObjFillColor
    End Function

    ''' <summary>
    ''' Assigning copies the same nine settings back through the setters. Each one that changes
    ''' raises its own FillColorChanged, and the three color setters each call RefreshBlend.
    ''' </summary>
    Public WriteOnly Property Clone As FillColorNoMouseManager
        Set(ByVal value As FillColorNoMouseManager)
            FillColor = value.FillColor
            FillColorA = value.FillColorA
            FillColorB = value.FillColorB
            FillColorC = value.FillColorC
            FillType = value.FillType
            FillTypeLinear = value.FillTypeLinear
            FocalPoints = value.FocalPoints
            LinearBrushType = value.LinearBrushType
            LinearRotation = value.LinearRotation
        End Set
    End Property
End Class

''' <summary>
''' Shows the FillType name, such as Solid, as the collapsed text in the property grid.
''' </summary>
Friend Class ThemeFillBaseConverter
    Inherits ExpandableObjectConverter

    Dim _myClassEG As ThemeFillBase

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object

        If destinationType Is GetType(String) AndAlso TypeOf value Is ThemeFillBase Then

            _myClassEG = CType(value, ThemeFillBase)

            Return _myClassEG.FillType.ToString

        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class

''' <summary>
''' Lets the property grid draw a preview of a ThemeFillBase in its value swatch.
''' </summary>
Public Class ThemeFillBaseEditor
    Inherits UITypeEditor
    Public Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)
        Dim rParent As ThemeFillBase = CType(e.Value, ThemeFillBase)
        ' e.Value must be a ThemeFillBase. Passing Color.Empty as bkColor makes an empty FillColor
        ' preview as SystemColors.Control, and True means the enabled colors are shown.
        rParent.OnPaint(e.Graphics, e.Bounds.Size, e.Bounds, AdjustRect.GetRectPath(e.Bounds), Color.Empty, True)
    End Sub
End Class
End Namespace
