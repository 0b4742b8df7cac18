' Paints a shape or rectangle with a solid color, a three-color path gradient or a three-color
' linear gradient, and picks hover, pressed and disabled variants from the mouse state of an
' optional attached control. Color, fill-type and focal-point setters store the value, rebuild
' derived colors where needed and raise FillColorChanged. RefreshBlend and UpdateDimColors push
' lightened, darkened and grayed copies into the MouseColor object. The mouse and focus handlers
' only move MouseDrawState among Up, Over and Down, and GetFill and GetFillBlend read that state
' at paint time. OnPaint and PaintFill set the cached solid color before choosing a brush, and the
' GetLinearBrush and GetPathBrush helpers hand out brushes built by the same rules.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Namespace HisabSys

#Region "NameSpaces"
#End Region

    ''' <summary>
    ''' The designer shows this object through FillColorEditor and converts it through
    ''' FillColorManagerConverter. The Reset and ShouldSerialize methods below follow the designer's
    ''' naming pattern for per-property reset and persistence.
    ''' </summary>
    <Editor(GetType(FillColorEditor), GetType(UITypeEditor))> _
    <TypeConverter(GetType(FillColorManagerConverter))> _
    Public Class FillColorManager
#Region "Events"
        ''' <summary>
        ''' Fired when the Fill Color is changed.
        ''' </summary>
        Public Shadows Event FillColorChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ''' <summary>
        ''' Raises the FillColorChanged event.
        ''' </summary>
        Protected Overridable Sub OnFillColorChanged(ByVal e As EventArgs)
            ' Every setter that changes a fill setting routes through here. The MouseColor,
            ' MouseDimerHover and MouseDimerClick setters do not, so listeners are not told about
            ' those changes.
            RaiseEvent FillColorChanged(Me, e)
        End Sub
#End Region

#Region "Enumeration"
        ''' <summary>
        ''' Pointer state of the attached control: Over selects the hover colors, Down the pressed
        ''' colors and Up the normal fill.
        ''' </summary>
        Public Enum eMouseDrawState
            Over = 0
            Down = 1
            Up = 2
        End Enum

#End Region

#Region "Nested Declarations"
#End Region

#Region "Shared|ReadOnly"
#End Region

#Region "Constants"
#End Region

#Region "Structures"
#End Region

#Region "Declarations"
        'Default Values
        Private _FillType As eFillType = eFillType.Solid
        ''' <summary>
        ''' Direction used for GradientLinear fills when LinearBrushType is GradientLinear, and by
        ''' the GetLinearBrush overload that takes no mode.
        ''' </summary>
        Private _FillTypeLinear As LinearGradientMode = _
                                LinearGradientMode.Vertical
        ''' <summary>
        ''' Color.Empty means no solid color is chosen. Painting then falls back to the passed
        ''' background color, and the derived solids fall back to SystemColors.Control.
        ''' </summary>
        Private FillColor_v As Color = Color.Empty
        Private Const DEFAULT_COLOR_GRADIENT_ROTATION As Single = 0.0F

        ''' <summary>
        ''' Shared positions for the three blend colors: A at the start, B in the middle and C at
        ''' the end. Every ColorBlend built here uses them, and GDI+ requires as many positions as
        ''' colors, starting at 0 and ending at 1.
        ''' </summary>
        Private _BlendPoint As Single() = {0.0F, 0.5F, 1.0F}
        ''' <summary>
        ''' These starting colors equal DefaultFillColorA, B and C, so a fresh instance has nothing
        ''' to serialize for them.
        ''' </summary>
        Private FillColorA_v As Color = Color.AliceBlue
        Private FillColorB_v As Color = Color.RoyalBlue
        Private FillColorC_v As Color = Color.Navy
        ''' <summary>
        ''' Field initializers run in declaration order, so the three color fields above are already
        ''' set when this blend is built.
        ''' </summary>
        Private _FillColorBlend As _
                    cBlendItems = New cBlendItems({FillColorA, FillColorB, _
                                                   FillColorC}, _BlendPoint)

        ''' <summary>
        ''' Same values as DefaultFocalPoints, which ShouldSerializeFocalPoints compares against.
        ''' </summary>
        Private _FocalPoints As New cFocalPoints(0.5F, 0.5F, 0F, 0F)
        Private LinearRotation_v As Single = DEFAULT_COLOR_GRADIENT_ROTATION
        Private _LinearBrushType As eLinearBrushType = eLinearBrushType.GradientLinear
        ''' <summary>
        ''' WithEvents lets the Handles clauses below follow this control's mouse and focus events.
        ''' It stays Nothing with the parameterless and color constructors, and painting then
        ''' ignores mouse state.
        ''' </summary>
        Private WithEvents oO As Control
        ' Control to Embed
        Private MouseColor_v As New MouseColor
        ''' <summary>
        ''' Added to each RGB channel to make the hover colors; 50 lightens.
        ''' </summary>
        Private MouseDimerHover_v As Integer = 50
        'Positive (to Lighten).
        Private MouseDimerClick_v As Integer = -25
        ''' <summary>
        ''' Cached derived colors, rebuilt by UpdateDimBlends and UpdateDimColors and handed to
        ''' MouseColor.
        ''' </summary>
        Private _DisabledBlend As Color()
        Private _HoverColorBlend As Color()
        Private _ClickColorBlend As Color()
        Private _ColorFillSolid As Color = SystemColors.Control
        Private _HoverColorSolid As Color
        Private _ClickColorSolid As Color
        Private _DisabledSolid As Color

        ''' <summary>
        ''' Starts Up, so the normal fill is drawn until the attached control sees the pointer or
        ''' gets focus.
        ''' </summary>
        Private MouseDrawState As eMouseDrawState = eMouseDrawState.Up

        ''' <summary>
        ''' Empty until OnPaint or SetFillRectangle stores the bounds of the last filled shape.
        ''' </summary>
        Private FillRectangle_v As Rectangle = Rectangle.Empty

#End Region

#Region "Initialization"
        ''' <summary>
        ''' Derives the hover, pressed and disabled variants from the default colors. Without this
        ''' call, MouseColor would get no variants until a color setter runs.
        ''' </summary>
        Sub New()
            RefreshBlend()
        End Sub

#End Region

#Region "Constructors"
        ''' <summary>
        ''' Press wins over hover: once the state is Down, MouseMove leaves it alone until MouseUp,
        ''' MouseLeave or LostFocus returns it to Up. While the control is disabled, every handler
        ''' leaves the state unchanged.
        ''' </summary>
        Private Sub oO_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles oO.MouseDown
            If oO.Enabled Then
                MouseDrawState = eMouseDrawState.Down

            End If
        End Sub

        Private Sub oO_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles oO.MouseMove
            If oO.Enabled AndAlso MouseDrawState <> eMouseDrawState.Down Then
                MouseDrawState = eMouseDrawState.Over

            End If
        End Sub

        Private Sub oO_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles oO.MouseLeave
            If oO.Enabled Then
                MouseDrawState = eMouseDrawState.Up

            End If
        End Sub
        Private Sub oO_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles oO.MouseUp
            If oO.Enabled Then
                MouseDrawState = eMouseDrawState.Up

            End If
        End Sub


        ''' <summary>
        ''' Focus counts as hover, so keyboard focus draws the hover colors.
        ''' </summary>
        Private Sub oO_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles oO.GotFocus
            If oO.Enabled Then
                MouseDrawState = eMouseDrawState.Over

            End If
        End Sub



        Private Sub oO_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles oO.LostFocus
            If oO.Enabled Then
                MouseDrawState = eMouseDrawState.Up

            End If

        End Sub
        ''' <summary>
        ''' The argument is never reassigned, so ByRef changes nothing for the caller. The instance
        ''' keeps the control and starts receiving its events through the WithEvents field.
        ''' </summary>
        Sub New(ByRef o As Control)
            oO = o
            RefreshBlend()
        End Sub
        ''' <summary>
        ''' Compares only the solid color and the three blend colors; fill type, rotation, focal
        ''' points and dimmer values are ignored. And evaluates all four comparisons, and clrs must
        ''' not be Nothing.
        ''' </summary>
        Public Function IsSameColors(ByVal clrs As FillColorManager) As Boolean
            Dim bSame As Boolean = False
            If Me.FillColor = clrs.FillColor And Me.FillColorA = clrs.FillColorA And Me.FillColorB = clrs.FillColorB And Me.FillColorC = clrs.FillColorC Then bSame = True
            Return bSame
        End Function
        'Modified 2007-May-1

        'Modified 2007-May-1
        Sub New(ByVal ColorA As Color, ByVal ColorB As Color, _
                ByVal ColorC As Color)
            ' Sets the backing fields directly, so no FillColorChanged is raised during
            ' construction. RefreshBlend then derives the variants from these colors.
            FillColorA_v = ColorA
            FillColorB_v = ColorB
            FillColorC_v = ColorC
            RefreshBlend()
        End Sub

#End Region

#Region "Properties|Methods|Functions|Classes"
#Region "Properties"
        <Category("FillColors")> _
             <System.ComponentModel.DefaultValue(GetType(eFillType), "Solid")> _
        Public Property FillType() As eFillType
            Get
                Return _FillType
            End Get
            Set(ByVal Value As eFillType)
                ' Assigning the current value returns early, so no event fires for a no-op
                ' assignment.
                If _FillType = Value Then Exit Property
                _FillType = Value
                OnFillColorChanged(New EventArgs)
            End Set
        End Property
        <Category("FillColors")> _
        <System.ComponentModel.DefaultValue(GetType(LinearGradientMode), "Vertical")> _
        Public Property FillTypeLinear() As LinearGradientMode
            Get
                Return _FillTypeLinear
            End Get
            Set(ByVal Value As LinearGradientMode)
                If _FillTypeLinear = Value Then Exit Property
                _FillTypeLinear = Value
                OnFillColorChanged(New EventArgs)
            End Set
        End Property

        <Category("FillColors"), _
        Description("Solid color used to fill the background"), _
        System.ComponentModel.DefaultValue(GetType(Color), "Empty")> _
        Public Property FillColor() As Color
            Get
                Return FillColor_v
            End Get
            Set(ByVal Value As Color)
                ' Only the solid variants depend on FillColor, so UpdateDimColors is called here
                ' and the blend variants are left as they are.
                If FillColor_v = Value Then Exit Property
                FillColor_v = Value
                UpdateDimColors()
                OnFillColorChanged(New EventArgs)
            End Set
        End Property

        ''' <summary>
        ''' Returns the field itself, not a copy. Changing its entries changes the positions that
        ''' every later blend uses.
        ''' </summary>
        Public Function GetBlendPoint() As Single()
            Return _BlendPoint
        End Function
        <Category("FillColors"), _
        Description("Color1 used to make the Blend color")> _
        Public Property FillColorA() As Color
            Get
                Return FillColorA_v
            End Get
            Set(ByVal Value As Color)
                ' Each change to A, B or C rebuilds the blend and solid variants through
                ' RefreshBlend before listeners hear of it.
                If FillColorA_v = Value Then Exit Property
                FillColorA_v = Value
                RefreshBlend()
                OnFillColorChanged(New EventArgs)
            End Set
        End Property

        ''' <summary>
        ''' Overridable, so a derived class can change the default that Reset and ShouldSerialize
        ''' use. The field's starting value is set separately, at its declaration.
        ''' </summary>
        Protected Overridable Function DefaultFillColorA() As Color
            Return Color.AliceBlue
        End Function 'DefaultFillColorA


        Public Sub ResetFillColorA()
            ' Goes through the property, so the variants are rebuilt and the event is raised only
            ' if the color actually differs.
            Me.FillColorA = DefaultFillColorA()
        End Sub 'ResetFillColorA


        ''' <summary>
        ''' Private access is enough here because the designer looks this method up by name through
        ''' reflection.
        ''' </summary>
        Private Function ShouldSerializeFillColorA() As Boolean
            Return (Not Me.FillColorA_v.Equals(Me.DefaultFillColorA()))
        End Function 'ShouldSerializeFillColorA


        <Category("FillColors"), _
        Description("Color2 used to make the Blend color")> _
        Public Property FillColorB() As Color
            Get
                Return FillColorB_v
            End Get
            Set(ByVal Value As Color)
                If FillColorB_v = Value Then Exit Property
                FillColorB_v = Value
                RefreshBlend()
                OnFillColorChanged(New EventArgs)
            End Set
        End Property

        Protected Overridable Function DefaultFillColorB() As Color
            Return Color.RoyalBlue
        End Function 'DefaultFillColorB


        Public Sub ResetFillColorB()
            Me.FillColorB = DefaultFillColorB()
        End Sub 'ResetFillColorB


        Private Function ShouldSerializeFillColorB() As Boolean
            Return (Not Me.FillColorB_v.Equals(Me.DefaultFillColorB()))
        End Function 'ShouldSerializeFillColorB


        <Category("FillColors"), _
        Description("Color3 used to make the Blend color")> _
        Public Property FillColorC() As Color
            Get
                Return FillColorC_v
            End Get
            Set(ByVal Value As Color)
                If FillColorC_v = Value Then Exit Property
                FillColorC_v = Value
                RefreshBlend()
                OnFillColorChanged(New EventArgs)
            End Set
        End Property

        Protected Overridable Function DefaultFillColorC() As Color
            Return Color.Navy
        End Function 'DefaultFillColorC


        Public Sub ResetFillColorC()
            Me.FillColorC = DefaultFillColorC()
        End Sub 'ResetFillColorC


        Private Function ShouldSerializeFillColorC() As Boolean
            Return (Not Me.FillColorC_v.Equals(Me.DefaultFillColorC()))
        End Function 'ShouldSerializeFillColorC


        <Category("FillColors"), _
        Description("The Blend color used to fill the background"), _
        Editor(GetType(BlendTypeEditor), GetType(UITypeEditor))> _
        Public ReadOnly Property FillColorBlend() As cBlendItems
            Get
                ' Built anew on each read from the current A, B and C and the shared positions.
                ' The property is read-only, so SetFillColorBlend is the way to assign a blend.
                Return New cBlendItems({FillColorA, FillColorB, _
                                        FillColorC}, _BlendPoint)
            End Get
        End Property

        Public Sub SetFillColorBlend(ByVal ColoBlnd As cBlendItems)
            ' The exact-type check rejects subclasses of cBlendItems. Only the first three colors
            ' are read, and each assignment runs its own setter, so up to three refreshes and
            ' three events follow.
            If ColoBlnd.GetType IsNot GetType(cBlendItems) Then Throw New Exception("Should be cBlendItems type.")
            Me.FillColorA = ColoBlnd.iColor(0)
            Me.FillColorB = ColoBlnd.iColor(1)
            Me.FillColorC = ColoBlnd.iColor(2)
        End Sub

        ''' <summary>
        ''' Public, so callers can force the derived colors to be rebuilt. The blend variants are
        ''' rebuilt first, then the solid variants from FillColor.
        ''' </summary>
        Public Sub RefreshBlend()
            _FillColorBlend = New cBlendItems({FillColorA, FillColorB, _
                                         FillColorC}, _BlendPoint)
            UpdateDimBlends()
            UpdateDimColors()
        End Sub

        <Category("FillColors"), _
        Description("All values are between 0 and 1. Default is 0.5, 0.5, 0, 0  (GradientPath only)")> _
        Public Property FocalPoints() As cFocalPoints
            Get
                Return _FocalPoints
            End Get
            Set(ByVal Value As cFocalPoints)
                ' Compared by reference, so assigning a different but equal instance still raises
                ' the event.
                If Me._FocalPoints Is Value Then Exit Property
                Me._FocalPoints = Value
                OnFillColorChanged(New EventArgs)
            End Set
        End Property
        Private Function DefaultFocalPoints() As cFocalPoints
            Return New cFocalPoints(0.5F, 0.5F, 0F, 0F)
        End Function 'DefaultFocalPoints

        Public Sub ResetFocalPoints()
            Me.FocalPoints = Me.DefaultFocalPoints()
        End Sub 'ResetFocalPoints

        Private Function ShouldSerializeFocalPoints() As Boolean
            ' Compared with Equals against a freshly built default, so the result follows how
            ' cFocalPoints defines equality.
            Return (Not Me._FocalPoints.Equals(Me.DefaultFocalPoints()))
        End Function 'ShouldSerializeFocalPoints

        <Category("FillColors"), _
        Description("Angle of the color gradient in degrees."), _
        DefaultValue(DEFAULT_COLOR_GRADIENT_ROTATION)> _
        Public Property LinearRotation() As Single
            Get
                ' Angle in degrees, used only when LinearBrushType is GradientRotation.
                Return LinearRotation_v
            End Get
            Set(ByVal Value As Single)
                If LinearRotation_v = Value Then Exit Property
                LinearRotation_v = Value
                RefreshBlend()
                OnFillColorChanged(New EventArgs)
            End Set
        End Property


        <Category("FillColors"), _
         System.ComponentModel.DefaultValue(GetType(eLinearBrushType), "GradientLinear"), _
        Description("The LinearBrush type.")> _
        Public Property LinearBrushType() As eLinearBrushType
            Get
                Return _LinearBrushType
            End Get
            Set(ByVal Value As eLinearBrushType)
                ' Chooses between a fixed LinearGradientMode direction and a free LinearRotation
                ' angle for GradientLinear fills.
                If _LinearBrushType = Value Then Exit Property
                _LinearBrushType = Value
                OnFillColorChanged(New EventArgs)
            End Set
        End Property

        ''' <summary>
        ''' Content visibility makes the designer write out the members of the MouseColor object
        ''' rather than a new instance. The setter raises no event and does not refresh, so a
        ''' replacement object gets no variants from this manager until RefreshBlend or a color
        ''' setter runs.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property MouseColor() As MouseColor
            Get
                Return MouseColor_v
            End Get
            Set(ByVal value As MouseColor)
                MouseColor_v = value
            End Set
        End Property


        <System.ComponentModel.DefaultValue(50), _
        Description("Positive (to Lighten).")> _
        Public Property MouseDimerHover() As Integer
            Get
                Return MouseDimerHover_v
            End Get
            Set(ByVal Value As Integer)
                ' Changing a dimmer rebuilds all variants but raises no FillColorChanged.
                If MouseDimerHover_v = Value Then Exit Property
                MouseDimerHover_v = Value
                RefreshBlend()
            End Set
        End Property

        <System.ComponentModel.DefaultValue(-25), _
        Description("Positive (to Lighten).")> _
        Public Property MouseDimerClick() As Integer
            Get
                Return MouseDimerClick_v
            End Get
            Set(ByVal Value As Integer)
                If MouseDimerClick_v = Value Then Exit Property
                MouseDimerClick_v = Value
                RefreshBlend()
            End Set
        End Property


#End Region 'Properties

#Region "Methods"

        ''' <summary>
        ''' Same as assigning MouseDimerClick, including the early return and the refresh.
        ''' </summary>
        Public Sub SetMouseDimerClick(ByVal dimFactor As Integer)
            Me.MouseDimerClick = dimFactor
        End Sub
        ''' <summary>
        ''' Clones the base blend three times so that each variant owns its own array, then replaces
        ''' each entry. Hover adds MouseDimerHover, pressed adds MouseDimerClick and disabled is
        ''' grayed. With the defaults, AliceBlue (240,248,255) becomes white for hover and
        ''' (215,223,230) when pressed.
        ''' </summary>
        Private Sub UpdateDimBlends()
            _HoverColorBlend = CType( _
                    FillColorBlend.iColor.Clone, _
                    Color())
            _ClickColorBlend = CType( _
                FillColorBlend.iColor.Clone, _
                Color())
            _DisabledBlend = CType( _
                FillColorBlend.iColor.Clone, _
                Color())

            Dim Original As Color
            Dim i As Integer
            For i = 0 To FillColorBlend.iColor.Length - 1
                Original = FillColorBlend.iColor(i)
                _HoverColorBlend(i) = _
                    DimTheColor(Original, MouseDimerHover)
                _ClickColorBlend(i) = _
                    DimTheColor(Original, MouseDimerClick)
                _DisabledBlend(i) = GrayTheColor(Original)
            Next
            ' GetFillBlend and the disabled paint paths read these arrays back through MouseColor.
            Me.MouseColor.Set3MouseBlendColors(_DisabledBlend, _
                _HoverColorBlend, _
                _ClickColorBlend)
        End Sub


        ''' <summary>
        ''' The solid base is FillColor, or SystemColors.Control when FillColor is Empty. The hover,
        ''' pressed and disabled solids are derived from that base and passed to MouseColor.
        ''' </summary>
        Private Sub UpdateDimColors()
            If oO IsNot Nothing Then
                _ColorFillSolid = oO.BackColor
            End If
            _ColorFillSolid = IIf(_ColorFillSolid = Color.Empty, SystemColors.Control, _ColorFillSolid)
            If Me.FillColor = Color.Empty Then
                _ColorFillSolid = SystemColors.Control
            Else
                _ColorFillSolid = Me.FillColor
            End If
            _HoverColorSolid = _
                DimTheColor(_ColorFillSolid, MouseDimerHover)
            _ClickColorSolid = _
                DimTheColor(_ColorFillSolid, MouseDimerClick)
            _DisabledSolid = GrayTheColor(_ColorFillSolid)
            Me.MouseColor.Set3MouseSolidColors(_DisabledSolid, _
                                    _HoverColorSolid, _
                                    _ClickColorSolid)
        End Sub
        ''' <summary>
        ''' Without an attached control, the base colors are returned whatever the state. With one,
        ''' a disabled control takes precedence; otherwise Over gives hover, Down gives pressed and
        ''' Up gives the base colors.
        ''' </summary>
        Public Function GetFillBlend() As Color()


            If oO Is Nothing Then
                Return FillColorBlend.iColor
            Else
                If oO.Enabled Then
                    If MouseDrawState = eMouseDrawState.Over Then

                        Return MouseColor.HoverColorBlend
                    ElseIf MouseDrawState = eMouseDrawState.Down Then
                        Return MouseColor.ClickColorBlend

                    Else
                        Return FillColorBlend.iColor
                    End If
                Else
                    Return MouseColor.DisabledBlend
                End If
            End If
        End Function
        ''' <summary>
        ''' Makes the same choice as GetFillBlend for the solid color. For Up and for no control it
        ''' returns _ColorFillSolid, which OnPaint and PaintFill set just before calling here.
        ''' </summary>
        Private Function GetFill() As Color
            Dim c As Color = SystemColors.Control
            If oO Is Nothing Then Return _ColorFillSolid

            If oO.Enabled Then
                If MouseDrawState = eMouseDrawState.Over Then

                    c = MouseColor.HoverColorSolid
                ElseIf MouseDrawState = eMouseDrawState.Down Then
                    c = MouseColor.ClickColorSolid

                Else
                    c = _ColorFillSolid
                End If
            Else
                c = MouseColor.DisabledSolid
            End If
            Return c
        End Function
        ''' <summary>
        ''' Adds DimDegree to each channel and clamps the result to 0..255; for example, Navy
        ''' (0,0,128) with -25 gives (0,0,103). Transparent or a zero degree returns the input
        ''' unchanged. Otherwise the result is fully opaque, because FromArgb with three values sets
        ''' alpha to 255.
        ''' </summary>
        Function DimTheColor(ByVal DimColor As Color, _
                                ByVal DimDegree As Integer) As Color

            If DimColor = Color.Transparent Or DimDegree = 0 Then Return DimColor

            Dim red As Integer = DimColor.R + DimDegree
            Dim green As Integer = DimColor.G + DimDegree
            Dim blue As Integer = DimColor.B + DimDegree

            If red > 255 Then red = 255
            If green > 255 Then green = 255
            If blue > 255 Then blue = 255

            If red < 0 Then red = 0
            If green < 0 Then green = 0
            If blue < 0 Then blue = 0

            Return Color.FromArgb(red, green, blue)
        End Function

        ''' <summary>
        ''' Weighted luminance 0.3 R + 0.59 G + 0.11 B, keeping alpha. RoyalBlue (65,105,225) gives
        ''' 19.5 + 61.95 + 24.75 = 106.2, so gray 106. The weights sum to 1, so graying a gray
        ''' returns the same gray.
        ''' </summary>
        Function GrayTheColor(ByVal GrayColor As Color) As Color

            Dim grayScale As Integer = CInt((GrayColor.R * 0.3 + _
                    GrayColor.G * 0.59 + GrayColor.B * 0.11))
            Return Color.FromArgb(GrayColor.A, grayScale, _
                                    grayScale, grayScale)
        End Function

        Public ReadOnly Property FillRectangle() As Rectangle
            Get
                Return FillRectangle_v
            End Get
        End Property

        Public Sub SetFillRectangle(ByVal rect As Rectangle)
            FillRectangle_v = rect
        End Sub
        ''' <summary>
        ''' CInt rounds to the nearest integer with ties to even, so an X of 10.5 becomes 10 and
        ''' 11.5 becomes 12. Width and height are rounded on their own, not computed from the
        ''' rounded edges.
        ''' </summary>
        Public Sub SetFillRectangle(ByVal rect As RectangleF)
            FillRectangle_v = New Rectangle(CInt(rect.X), CInt(rect.Y), CInt(rect.Width), CInt(rect.Height))
        End Sub
        ''' <summary>
        ''' Fills the path gp on g. _ColorFillSolid is set from FillColor or bkColor first, because
        ''' GetFill returns it for the Up state and when no control is attached. bEnabled is
        ''' separate from the attached control's Enabled: a false bEnabled selects gray or disabled
        ''' colors even for an enabled control.
        ''' </summary>
        Public Sub OnPaint(ByVal g As Graphics, _
                                    ByVal parentSize As Size, _
                                    ByVal rect As RectangleF, _
                                    ByVal gp As Drawing2D.GraphicsPath, _
                                    ByVal bkColor As Color, _
                                    ByVal bEnabled As Boolean)

            ' An empty background falls back to SystemColors.Control.
            bkColor = IIf(bkColor = Color.Empty, SystemColors.Control, bkColor)
            Dim cfill As Color

            If Me.FillColor = Color.Empty Then
                cfill = bkColor
            Else
                cfill = Me.FillColor
            End If
            _ColorFillSolid = cfill
            ' Records the path bounds for FillRectangle; fractional bounds are rounded by the
            ' RectangleF overload.
            SetFillRectangle(gp.GetBounds)
            Select Case Me.FillType
                Case eFillType.Solid
                    ' Hover and pressed solids come from the values cached by UpdateDimColors, not
                    ' from bkColor.
                    cfill = GetFill()
                    If bEnabled Then
                        Using cb As New SolidBrush(cfill)
                            g.FillPath(cb, gp)
                        End Using

                    Else
                        ' When the attached control is disabled, GetFill has already returned a
                        ' gray, and graying it again leaves it unchanged.
                        Using cb As New SolidBrush(GrayTheColor(cfill))
                            g.FillPath(cb, gp)
                        End Using
                    End If
                Case eFillType.GradientPath
                    ' A path brush runs the blend from the path's boundary toward its center
                    ' point: with positions 0, 0.5 and 1, A sits at the edge and C at the center.
                    Using LGBEN As New PathGradientBrush(gp)
                        Dim CBE As New ColorBlend
                        With CBE
                            If bEnabled Then
                                .Colors = GetFillBlend()

                            Else
                                .Colors = MouseColor.DisabledBlend

                            End If
                            .Positions = FillColorBlend.iPoint
                        End With

                        With LGBEN
                            ' FocusScales and the center come from FocalPoints. Here the center is
                            ' computed from parentSize, while GetPathBrush uses the overload
                            ' without a size.
                            .FocusScales = FocalPoints.FocusScales
                            .CenterPoint = _
                                FocalPoints.CenterPoint(parentSize)
                            .InterpolationColors = CBE

                        End With
                        g.FillPath(LGBEN, gp)
                    End Using
                Case eFillType.GradientLinear
                    Select Case Me.LinearBrushType
                        Case eLinearBrushType.GradientLinear
                            ' The two White arguments are overwritten by InterpolationColors. The
                            ' gradient spans rect rather than the path bounds, so rect sets its
                            ' length.
                            Using LGBEN As New LinearGradientBrush(rect, _
                                Color.White, _
                                Color.White, _
                                Me.FillTypeLinear)

                                Dim CBE As New ColorBlend
                                With CBE
                                    If bEnabled Then
                                        .Colors = GetFillBlend()

                                    Else
                                        .Colors = MouseColor.DisabledBlend

                                    End If
                                    ' Positions and colors must have the same count, with the
                                    ' first position 0 and the last 1, or setting
                                    ' InterpolationColors throws.
                                    .Positions = FillColorBlend.iPoint
                                End With
                                LGBEN.InterpolationColors = CBE
                                g.FillPath(LGBEN, gp)
                            End Using
                        Case eLinearBrushType.GradientRotation
                            ' In this overload, LinearRotation is an angle in degrees measured
                            ' clockwise from the x-axis.
                            Using LGBEN As New LinearGradientBrush(rect, _
                                Color.White, _
                                Color.White, _
                                                      Me.LinearRotation)

                                Dim CBE As New ColorBlend
                                With CBE
                                    If bEnabled Then
                                        .Colors = GetFillBlend()

                                    Else
                                        .Colors = MouseColor.DisabledBlend

                                    End If
                                    .Positions = FillColorBlend.iPoint
                                End With
                                LGBEN.InterpolationColors = CBE
                                g.FillPath(LGBEN, gp)
                            End Using
                    End Select

            End Select
        End Sub

        ''' <summary>
        ''' Rectangle counterpart of OnPaint: it uses the same color choice but does not update
        ''' FillRectangle_v. Solid and path fills cover rect directly. The two linear cases fill a
        ''' path built from rect by AdjustRect.GetRectPath.
        ''' </summary>
        Public Sub PaintFill(ByVal g As Graphics, _
                                        ByVal rect As RectangleF, _
                                        ByVal bkColor As Color, _
                                        ByVal bEnabled As Boolean)
            bkColor = IIf(bkColor = Color.Empty, SystemColors.Control, bkColor)
            Dim cfill As Color

            If Me.FillColor = Color.Empty Then
                cfill = bkColor
            Else
                cfill = Me.FillColor
            End If
            _ColorFillSolid = cfill
            Select Case Me.FillType
                Case eFillType.Solid
                    cfill = GetFill()
                    If bEnabled Then
                        Using cb As New SolidBrush(cfill)
                            g.FillRectangle(cb, rect)
                        End Using
                    Else
                        Using cb As New SolidBrush(GrayTheColor(cfill))
                            g.FillRectangle(cb, rect)
                        End Using
                    End If
                Case eFillType.GradientPath
                    ' The path exists only to shape the path gradient and is disposed together
                    ' with the brush.
                    Using gp As Drawing2D.GraphicsPath = AdjustRect.GetRectPath(rect)
                    Using LGBEN As New PathGradientBrush(gp)
                        Dim CBE As New ColorBlend
                        With CBE
                            If bEnabled Then
                                .Colors = GetFillBlend()

                            Else
                                .Colors = MouseColor.DisabledBlend

                            End If
                            .Positions = FillColorBlend.iPoint
                        End With

                        With LGBEN
                            .FocusScales = FocalPoints.FocusScales
                            ' The center is computed from the size of rect after conversion by
                            ' ModuleSystem.ToRectangle.
                            .CenterPoint = FocalPoints.CenterPoint(ModuleSystem.ToRectangle(rect).Size)
                            .InterpolationColors = CBE

                        End With
                        g.FillRectangle(LGBEN, rect)
                    End Using
                    End Using
                Case eFillType.GradientLinear
                    Select Case Me.LinearBrushType
                        Case eLinearBrushType.GradientLinear
                            Using gp As Drawing2D.GraphicsPath = AdjustRect.GetRectPath(rect)
                            Using LGBEN As New LinearGradientBrush(rect, _
                                Color.White, _
                                Color.White, _
                                Me.FillTypeLinear)

                                Dim CBE As New ColorBlend
                                With CBE
                                    If bEnabled Then
                                        .Colors = GetFillBlend()

                                    Else
                                        .Colors = MouseColor.DisabledBlend
                                    End If
                                    .Positions = FillColorBlend.iPoint
                                End With
                                LGBEN.InterpolationColors = CBE
                                g.FillPath(LGBEN, gp)
                            End Using
                            End Using
                        Case eLinearBrushType.GradientRotation
                            Using gp As Drawing2D.GraphicsPath = AdjustRect.GetRectPath(rect)
                            Using LGBEN As New LinearGradientBrush(rect, _
                                Color.White, _
                                Color.White, _
                                                      Me.LinearRotation)

                                Dim CBE As New ColorBlend
                                With CBE
                                    If bEnabled Then
                                        .Colors = GetFillBlend()

                                    Else
                                        .Colors = MouseColor.DisabledBlend

                                    End If
                                    .Positions = FillColorBlend.iPoint
                                End With
                                LGBEN.InterpolationColors = CBE
                                g.FillPath(LGBEN, gp)
                            End Using
                            End Using
                    End Select

            End Select
        End Sub
        ''' <summary>
        ''' The caller owns the returned brush and must dispose it. Colors follow the same state
        ''' rules as painting, so a brush taken while hovered keeps the hover colors after the
        ''' pointer leaves.
        ''' </summary>
        Public Function GetLinearBrush(ByVal rect As RectangleF, ByVal linMode As Drawing2D.LinearGradientMode, _
                                       ByVal bEnabled As Boolean) As Drawing2D.LinearGradientBrush
            Dim lgb As New Drawing2D.LinearGradientBrush(rect, _
                                Color.White, Color.White, linMode)

            Dim CBE As New ColorBlend
            With CBE
                If bEnabled Then
                    .Colors = GetFillBlend()

                Else
                    .Colors = MouseColor.DisabledBlend

                End If
                .Positions = FillColorBlend.iPoint
            End With

            lgb.InterpolationColors = CBE

            Return lgb
        End Function
        Public Function GetLinearBrush(ByVal rect As RectangleF, _
                                    ByVal bEnabled As Boolean) As Drawing2D.LinearGradientBrush
            ' Uses FillTypeLinear as the gradient direction.
            Return GetLinearBrush(rect, Me.FillTypeLinear, bEnabled)
        End Function
        ''' <summary>
        ''' Angle variant: linRotation is in degrees, and LinearRotation is not consulted.
        ''' </summary>
        Public Function GetLinearBrush(ByVal rect As RectangleF, ByVal linRotation As Single, _
                                       ByVal bEnabled As Boolean) As Drawing2D.LinearGradientBrush
            Dim lgb As New Drawing2D.LinearGradientBrush(rect, _
                                Color.White, Color.White, linRotation)

            Dim CBE As New ColorBlend
            With CBE
                If bEnabled Then
                    .Colors = GetFillBlend()

                Else
                    .Colors = MouseColor.DisabledBlend

                End If
                .Positions = FillColorBlend.iPoint
            End With

            lgb.InterpolationColors = CBE

            Return lgb
        End Function
        ''' <summary>
        ''' Returns a disposable brush owned by the caller. Its center comes from the CenterPoint
        ''' overload without a size, unlike the painting paths, which pass one.
        ''' </summary>
        Public Function GetPathBrush(ByVal gp As Drawing2D.GraphicsPath, ByVal bEnabled As Boolean) As Drawing2D.PathGradientBrush
            Dim LGBEN As New PathGradientBrush(gp)

            Dim CBE As New ColorBlend
            With CBE
                If bEnabled Then
                    .Colors = GetFillBlend()

                Else
                    .Colors = MouseColor.DisabledBlend

                End If
                .Positions = FillColorBlend.iPoint
            End With

            With LGBEN
                .FocusScales = FocalPoints.FocusScales
                .CenterPoint = FocalPoints.CenterPoint()
                .InterpolationColors = CBE

            End With
            Return LGBEN
        End Function

#End Region 'Methods

#Region "Functions"

#End Region 'Functions

#Region "Classes"

#End Region 'Classes

#End Region 'Properties|Methods|Functions|Classes
    End Class

End Namespace
