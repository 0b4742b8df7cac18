' Shrinks rectangles by padding and builds GraphicsPath outlines: plain, rounded with one or four
' radii, ellipse and six triangle shapes. It also holds two designer property bags and a
' masked-text editing control for DataGridView cells. The shape paths all funnel into a few core
' builders: the Rect and RoundedRectPath/RoundedPath aliases forward to dm and GetRoundedRectPath,
' and GetShapedPath sends its Rectangle case to GetRoundedRectPath and one triangle case to
' GetPolygonPointsF. AemPropertyManager and AlphaManager store settings whose
' ExpandableObjectConverter subclasses show one summary value in the collapsed property-grid row,
' and AlphaManager raises AlphaChanged when its settings are assigned. DVG_MaskedTextControl takes
' its mask from the current MaskedTextCell and pushes its text into the current cell as it
' changes.
Option Strict On

Imports System.Drawing.Drawing2D
Imports HisabSys.AEM

Namespace HisabSys
''' <summary>
''' Stateless geometry helpers; every member is Shared, and each returned GraphicsPath is a new
''' object the caller must dispose.
''' </summary>
Public Class AdjustRect
  Public Sub New()
  End Sub
  ''' <summary>
  ''' Cuts the padding's combined horizontal and vertical sizes from the size, then moves the origin
  ''' by Left and Top, giving the inner content area. Example: (0,0,100,50) with Padding(5,10,15,20)
  ''' has Horizontal 20 and Vertical 30, so the result is (5,10,80,20). RectangleF is a structure
  ''' passed ByVal, so the caller's value is unchanged. There is no clamping, so padding larger than
  ''' the rectangle gives a negative width or height.
  ''' </summary>
  Public Shared Function dm(ByVal BaseRectF As RectangleF, ByVal Pad As Padding) As RectangleF
    BaseRectF.Width -= Pad.Horizontal
    BaseRectF.Height -= Pad.Vertical
    Call BaseRectF.Offset(Pad.Left, Pad.Top)
    Return BaseRectF
  End Function
  ''' <summary>
  ''' Alias that forwards to dm with the same arguments.
  ''' </summary>
  Public Shared Function Rect(ByVal BaseRectF As RectangleF, ByVal Pad As Padding) As RectangleF
    Return dm(BaseRectF, Pad)
  End Function
  ''' <summary>
  ''' Integer counterpart of the RectangleF overload, with the same arithmetic: (0,0,100,50) with
  ''' Padding(5,10,15,20) becomes (5,10,80,20).
  ''' </summary>
  Public Shared Function dm(ByVal BaseRect As Rectangle, ByVal Pad As Padding) As Rectangle
    BaseRect.Width -= Pad.Horizontal
    BaseRect.Height -= Pad.Vertical
    Call BaseRect.Offset(Pad.Left, Pad.Top)
    Return BaseRect
  End Function
  Public Shared Function Rect(ByVal BaseRect As Rectangle, ByVal Pad As Padding) As Rectangle
    Return dm(BaseRect, Pad)
  End Function
  ''' <summary>
  ''' Builds a single closed rectangular figure covering BaseRect exactly.
  ''' </summary>
  Public Shared Function GetRectPath(ByVal BaseRect As Rectangle) As GraphicsPath
    Dim oPath As New GraphicsPath
    With oPath
      Call .AddRectangle(BaseRect)
      Call .CloseFigure()
      Return oPath
    End With
  End Function
  Public Shared Function GetRectPath(ByVal BaseRectF As RectangleF) As GraphicsPath
    Dim oPath As New GraphicsPath
    With oPath
      Call .AddRectangle(BaseRectF)
      Call .CloseFigure()
      Return oPath
    End With
  End Function
  ''' <summary>
  ''' An All value of -1 selects the per-corner radii; any other value draws all four corners with
  ''' the radius All. Each arc sits in a square of side twice its radius, and corners run clockwise
  ''' from the upper left. GraphicsPath joins each new segment to the end of the previous one, so
  ''' the straight edges between arcs appear without being added explicitly.
  ''' </summary>
  Public Shared Function GetRoundedRectPath(ByVal BaseRectF As RectangleF, ByVal corners As CornersProperty) As GraphicsPath
    Dim oPath As New GraphicsPath
    Dim R As RectangleF
    If corners.All = -1 Then
      With oPath
        ' A zero radius leaves a sharp corner; the zero-length line anchors the figure's start
        ' exactly at the top-left point.
        If corners.UpperLeft = 0 Then
          Call .AddLine(BaseRectF.X, BaseRectF.Y, BaseRectF.X, BaseRectF.Y)
        Else
          R = New RectangleF(BaseRectF.Location, New SizeF(corners.UpperLeft * 2, corners.UpperLeft * 2))
          Call .AddArc(R, CType(180, Single), CType(90, Single))
        End If

        If corners.UpperRight = 0 Then
          ' With UpperRight at 0, this runs from where the upper-left arc ended to the exact
          ' top-right corner, since Right minus 0 is Right.
          Call .AddLine(BaseRectF.X + corners.UpperLeft, BaseRectF.Y, BaseRectF.Right - corners.UpperRight, BaseRectF.Top)
        Else
          R = New RectangleF(BaseRectF.Location, New SizeF(corners.UpperRight * 2, corners.UpperRight * 2))
          ' The arc square is moved to the right edge: for Right 110 and radius 8 its X becomes
          ' 110 - 16 = 94.
          R.X = BaseRectF.Right - corners.UpperRight * 2
          Call .AddArc(R, CType(270, Single), CType(90, Single))
        End If

        If corners.LowerRight = 0 Then
          Call .AddLine(BaseRectF.Right, BaseRectF.Top + corners.UpperRight, BaseRectF.Right, BaseRectF.Bottom - corners.LowerRight)
        Else
          R = New RectangleF(BaseRectF.Location, New SizeF(corners.LowerRight * 2, corners.LowerRight * 2))
          ' Both coordinates move so the square fills the bottom-right corner; Location only
          ' supplied a placeholder.
          R.Y = BaseRectF.Bottom - corners.LowerRight * 2
          R.X = BaseRectF.Right - corners.LowerRight * 2
          Call .AddArc(R, CType(0, Single), CType(90, Single))
        End If

        If corners.LowerLeft = 0 Then
          ' The end X is X minus a LowerLeft of 0, so the line stops at the lower-left corner
          ' itself.
          Call .AddLine(BaseRectF.Right - corners.LowerRight, BaseRectF.Bottom, BaseRectF.X - corners.LowerLeft, BaseRectF.Bottom)
        Else
          R = New RectangleF(BaseRectF.Location, New SizeF(corners.LowerLeft * 2, corners.LowerLeft * 2))
          R.Y = BaseRectF.Bottom - corners.LowerLeft * 2
          Call .AddArc(R, CType(90, Single), CType(90, Single))
        End If
        Call .CloseFigure()
      End With
    Else
      With oPath
        ' A uniform radius of 0 needs no arcs, so the plain rectangle is added instead.
        If corners.All = 0 Then
          Call .AddRectangle(BaseRectF)
        Else
          ' One square is reused and slid from corner to corner. Example: rect (10,10,100,60) with
          ' All 8 gives squares of side 16 at (10,10), (94,10), (94,54) and (10,54), drawn at
          ' start angles 180, 270, 0 and 90.
          R = New RectangleF(BaseRectF.Location, New SizeF(corners.All * 2, corners.All * 2))
          Call .AddArc(R, CType(180, Single), CType(90, Single))
          R.X = BaseRectF.Right - corners.All * 2
          Call .AddArc(R, CType(270, Single), CType(90, Single))
          R.Y = BaseRectF.Bottom - corners.All * 2
          Call .AddArc(R, CType(0, Single), CType(90, Single))
          R.X = BaseRectF.Left
          Call .AddArc(R, CType(90, Single), CType(90, Single))
        End If
        Call .CloseFigure()
      End With
    End If
    Return oPath
  End Function

  Public Shared Function RoundedRectPath(ByVal BaseRectF As RectangleF, ByVal corners As CornersProperty) As GraphicsPath
    Return GetRoundedRectPath(BaseRectF, corners)
  End Function
  Public Shared Function RoundedPath(ByVal BaseRectF As RectangleF, ByVal corners As CornersProperty) As GraphicsPath
    Return GetRoundedRectPath(BaseRectF, corners)
  End Function
  ''' <summary>
  ''' Single-radius rounded rectangle in integer coordinates. Unlike GetRoundedRectPath, it adds
  ''' each straight edge explicitly between the arcs. Example: radius 5 on (0,0,40,20) gives d 10,
  ''' with arc squares at (0,0), (30,0), (30,10) and (0,10).
  ''' </summary>
  Public Shared Function GetRoundRectPath(ByVal BaseRect As Rectangle, ByVal radius As Integer) As GraphicsPath
    Dim oPath As New  GraphicsPath
    Dim l As Integer = BaseRect.Left
    Dim t As Integer = BaseRect.Top
    Dim w As Integer = BaseRect.Width
    Dim h As Integer = BaseRect.Height
    ' Shifting left by one doubles the radius, giving the diameter of each corner's arc square.
    Dim d As Integer = radius << 1

    Call oPath.AddArc(l, t, d, d, 180, 90)
    Call oPath.AddLine(l + radius, t, l + w - radius, t)
    Call oPath.AddArc(l + w - d, t, d, d, 270, 90)
    Call oPath.AddLine(l + w, t + radius, l + w, t + h - radius)
    Call oPath.AddArc(l + w - d, t + h - d, d, d, 0, 90)
    Call oPath.AddLine(l + w - radius, t + h, l + radius, t + h)
    Call oPath.AddArc(l, t + h - d, d, d, 90, 90)
    Call oPath.AddLine(l, t + h - radius, l, t + radius)
    Call oPath.CloseFigure()

    Return oPath
  End Function
  ''' <summary>
  ''' Per-corner version of the single-radius overload: before each arc, radius and d are reloaded
  ''' from that corner's value. Each straight edge then uses the next corner's radius for its end
  ''' point.
  ''' </summary>
  Public Shared Function GetRoundRectPath(ByVal BaseRect As Rectangle, ByVal corners As CornersProperty) As GraphicsPath
    Dim oPath As New GraphicsPath
    Dim radius As Integer

    Dim l As Integer = BaseRect.Left
    Dim t As Integer = BaseRect.Top
    Dim w As Integer = BaseRect.Width
    Dim h As Integer = BaseRect.Height
    ' This initial value comes from a radius that is still 0; it is replaced before any arc is
    ' drawn.
    Dim d As Integer = radius << 1

    radius = corners.UpperLeft : d = radius << 1
    Call oPath.AddArc(l, t, d, d, 180, 90)
    ' Each edge starts one radius in from the current corner and ends one radius in from the
    ' next corner.
    Call oPath.AddLine(l + radius, t, l + w - corners.UpperRight, t)

    radius = corners.UpperRight : d = radius << 1
    Call oPath.AddArc(l + w - d, t, d, d, 270, 90)
    Call oPath.AddLine(l + w, t + radius, l + w, t + h - corners.LowerRight)

    radius = corners.LowerRight : d = radius << 1
    Call oPath.AddArc(l + w - d, t + h - d, d, d, 0, 90)
    Call oPath.AddLine(l + w - radius, t + h, l + corners.LowerLeft, t + h)

    radius = corners.LowerLeft : d = radius << 1
    Call oPath.AddArc(l, t + h - d, d, d, 90, 90)
    Call oPath.AddLine(l, t + h - radius, l, t + corners.UpperLeft)

    Call oPath.CloseFigure()

    Return oPath
  End Function
  ''' <summary>
  ''' Same construction as the Rectangle overload after converting the float bounds to Integer. VB's
  ''' CType rounds to the nearest whole number with ties going to even, so 10.5 becomes 10 and 11.5
  ''' becomes 12. Fractional bounds therefore shift the outline by up to half a pixel.
  ''' </summary>
  Public Shared Function GetRoundRectPath(ByVal BaseRectF As RectangleF, ByVal corners As CornersProperty) As GraphicsPath
    Dim oPath As New GraphicsPath
    Dim radius As Integer

    Dim l As Integer = CType(BaseRectF.Left, Integer)
    Dim t As Integer = CType(BaseRectF.Top, Integer)
    Dim w As Integer = CType(BaseRectF.Width, Integer)
    Dim h As Integer = CType(BaseRectF.Height, Integer)
    Dim d As Integer = radius << 1

    radius = corners.UpperLeft : d = radius << 1
    Call oPath.AddArc(l, t, d, d, 180, 90)
    Call oPath.AddLine(l + radius, t, l + w - corners.UpperRight, t)

    radius = corners.UpperRight : d = radius << 1
    Call oPath.AddArc(l + w - d, t, d, d, 270, 90)
    Call oPath.AddLine(l + w, t + radius, l + w, t + h - corners.LowerRight)

    radius = corners.LowerRight : d = radius << 1
    Call oPath.AddArc(l + w - d, t + h - d, d, d, 0, 90)
    Call oPath.AddLine(l + w - radius, t + h, l + corners.LowerLeft, t + h)

    radius = corners.LowerLeft : d = radius << 1
    Call oPath.AddArc(l, t + h - d, d, d, 90, 90)
    Call oPath.AddLine(l, t + h - radius, l, t + corners.UpperLeft)

    Call oPath.CloseFigure()

    Return oPath
  End Function

  ''' <summary>
  ''' Chooses the outline from the shape enum. The corner radii only affect the Rectangle case. A
  ''' shape without a matching Case returns the empty path created here.
  ''' </summary>
  Public Shared Function GetShapedPath(ByVal _Shape As ZENVAREX.eShape, ByVal rectF As RectangleF, ByVal corners As CornersProperty) As GraphicsPath
    Dim oPath As New GraphicsPath
    With oPath
      Dim poly() As PointF
      Select Case _Shape
        Case ZENVAREX.eShape.Ellipse
          Call .AddEllipse(rectF)

        Case ZENVAREX.eShape.Rectangle
          ' The empty path is disposed and replaced by a rounded one. Return reads the variable
          ' oPath, not the With target, so the caller receives the new path.
          Call .Dispose()
          oPath = GetRoundedRectPath(rectF, corners)

        Case ZENVAREX.eShape.TriangleUp
          ' Apex at the top centre and base along the bottom edge: for (0,0,20,10) the points are
          ' (10,0), (20,10) and (0,10).
          poly = New PointF() {New PointF(rectF.X + rectF.Width / 2, rectF.Y), New PointF(rectF.X + rectF.Width, rectF.Y + rectF.Height), New PointF(rectF.X, rectF.Y + rectF.Height)}
          Call .AddPolygon(poly)

        Case ZENVAREX.eShape.TriangleDown
          poly = New PointF() {New PointF(rectF.X, rectF.Y), New PointF(rectF.X + rectF.Width / 2, rectF.Y + rectF.Height), New PointF(rectF.X + rectF.Width, rectF.Y)}
          Call .AddPolygon(poly)

        Case ZENVAREX.eShape.TriangleLeft
          poly = New PointF() {New PointF(rectF.X, rectF.Y + rectF.Height / 2), New PointF(rectF.X + rectF.Width, rectF.Y), New PointF(rectF.X + rectF.Width, rectF.Y + rectF.Height)}
          Call .AddPolygon(poly)

        Case ZENVAREX.eShape.TriangleRight
          poly = New PointF() {New PointF(rectF.X, rectF.Y), New PointF(rectF.X + rectF.Width, rectF.Y + rectF.Height / 2), New PointF(rectF.X, rectF.Y + rectF.Height)}
          Call .AddPolygon(poly)

        Case ZENVAREX.eShape.TriangleBottomLeft
          ' Right angle at the bottom-left: the points are the top-left, bottom-left and
          ' bottom-right corners of the rectangle.
          poly = New PointF() {New PointF(rectF.X, rectF.Y), New PointF(rectF.X, rectF.Y + rectF.Height), New PointF(rectF.X + rectF.Width, rectF.Y + rectF.Height)}
          Call .AddPolygon(poly)

        Case ZENVAREX.eShape.TriangleBottomRight
          ' This case alone takes its vertices from GetPolygonPointsF rather than an inline array.
          Call .AddPolygon(GetPolygonPointsF(ZENVAREX.eShape.TriangleBottomRight, rectF))

      End Select
    End With
    Return oPath

  End Function

  Public Shared Function GetShapedPath(ByVal _Shape As ZENVAREX.eShape, ByVal rectF As RectangleF) As GraphicsPath
    ' Overloads without corners pass a CornersProperty built from 0S. That value only matters for
    ' the Rectangle shape.
    Return GetShapedPath(_Shape, rectF, New CornersProperty(0S))
  End Function

  Public Shared Function GetShapedPath(ByVal _Shape As ZENVAREX.eShape, ByVal rect As Rectangle, ByVal corners As CornersProperty) As GraphicsPath
    ' Converts the integer bounds to float so a single implementation serves every overload.
    Dim rectF As RectangleF = New RectangleF(rect.X, rect.Y, rect.Width, rect.Height)
    Return GetShapedPath(_Shape, rectF, corners)
  End Function


  Public Shared Function GetShapedPath(ByVal _Shape As ZENVAREX.eShape, ByVal rect As Rectangle) As GraphicsPath
    Dim rectF As RectangleF = New RectangleF(rect.X, rect.Y, rect.Width, rect.Height)
    Return GetShapedPath(_Shape, rectF, New CornersProperty(0S))
  End Function

  ''' <summary>
  ''' Returns each triangle's three vertices in the same order as the inline arrays in
  ''' GetShapedPath. Any other shape yields a one-element array holding PointF.Empty, so callers
  ''' cannot assume three points.
  ''' </summary>
  Public Shared Function GetPolygonPointsF(ByVal shape As ZENVAREX.eShape, ByVal rectF As RectangleF) As PointF()
    Select Case shape
      Case ZENVAREX.eShape.TriangleUp
        Dim points() As PointF = _
        {
         New PointF(rectF.X + CType(rectF.Width / 2, Single), CType(rectF.Y, Single)), _
         New PointF(CType(rectF.X + rectF.Width, Single), CType(rectF.Y + rectF.Height, Single)), _
         New PointF(CType(rectF.X, Single), CType(rectF.Y + rectF.Height, Single)) _
        }
        Return points

      Case ZENVAREX.eShape.TriangleDown
        Dim points() As PointF = _
         {
           New PointF(rectF.X, rectF.Y), _
           New PointF(rectF.X + CType(rectF.Width / 2, Single), CType(rectF.Y + rectF.Height, Single)), _
           New PointF(CType(rectF.X + rectF.Width, Single), CType(rectF.Y, Single)) _
         }
        Return points

      Case ZENVAREX.eShape.TriangleLeft
        Dim points() As PointF = _
        {
          New PointF(CType(rectF.X, Single), CType(rectF.Y + rectF.Height / 2, Single)), _
          New PointF(CType(rectF.X + rectF.Width, Single), CType(rectF.Y, Single)), _
          New PointF(CType(rectF.X + rectF.Width, Single), CType(rectF.Y + rectF.Height, Single)) _
        }
        Return points

      Case ZENVAREX.eShape.TriangleRight
        Dim points() As PointF = _
        {
         New PointF(rectF.X, rectF.Y), _
         New PointF(rectF.X + rectF.Width, CType(rectF.Y + rectF.Height / 2, Single)), _
         New PointF(CType(rectF.X, Single), rectF.Y + rectF.Height) _
        }
        Return points

      Case ZENVAREX.eShape.TriangleBottomLeft
        Dim points() As PointF = _
        {
        New PointF(rectF.X, rectF.Y), _
        New PointF(rectF.X, rectF.Y + rectF.Height), _
        New PointF(rectF.X + rectF.Width, rectF.Y + rectF.Height) _
        }
        Return points

      Case ZENVAREX.eShape.TriangleBottomRight
        ' Right angle at the bottom-right: for (0,0,20,10) the points are (20,0), (0,10) and
        ' (20,10).
        Dim points() As PointF = _
        {
        New PointF(rectF.X + rectF.Width, rectF.Y), _
        New PointF(rectF.X, rectF.Y + rectF.Height), _
        New PointF(rectF.X + rectF.Width, rectF.Y + rectF.Height) _
        }
        Return points

      Case Else
        Return New PointF() {PointF.Empty}
    End Select
  End Function


End Class

''' <summary>
''' Plain settings holder with no behaviour of its own. Each DefaultValue attribute matches its
''' field's initializer, so the designer persists only the values a user changes. The converter
''' shows Support as the collapsed summary.
''' </summary>
<ComponentModel.TypeConverterAttribute(GetType(AemManagerConverter)), _
 ComponentModel.Description("Sets Enabled property by the oAddEditModeController.")> _
Public Class AemPropertyManager
  Private Support_v As eAEMSupport = eAEMSupport.Support
  Private ApplyReadOnly_v As Boolean = False
  Private CopyTextToBS_v As Boolean = True

  Private SaveKeySupport_v As eSaveKey = eSaveKey.None
  Private SaveKey_v As Keys = Keys.F5
  Private SaveIconAlign_v As ErrorIconAlignment = ErrorIconAlignment.MiddleRight
  Private SaveIconPadding_v As Integer = 0
  Private SaveIconBlink_v As Boolean = False

  ''' <summary>
  ''' Kept as Object and cast when read. Only SetAemRef assigns it, so DirectCast sees either
  ''' Nothing or an oAddEditModeController.
  ''' </summary>
  Private AemRef_v As Object


  <ComponentModel.Description("How the Enabled property controled by the oAddEditModeController."), _
   ComponentModel.DefaultValue(GetType(eAEMSupport), "Support")> _
  Public Property Support() As eAEMSupport
    Get
      Return Support_v
    End Get
    Set(ByVal value As eAEMSupport)
      Support_v = value
    End Set
  End Property

  <ComponentModel.Description("False - Apply AEM by Enabled, else ReadOnly property."), _
   ComponentModel.DefaultValue(False)> _
  Public Property ApplyReadOnly() As Boolean
    Get
      Return ApplyReadOnly_v
    End Get
    Set(ByVal value As Boolean)
      ApplyReadOnly_v = value
    End Set
  End Property

  <ComponentModel.Description("True - Copy Text to BindingSource (useful to remove null after oBS.AddNew)"), _
  ComponentModel.DefaultValue(True)> _
  Public Property CopyTextToBS() As Boolean
    Get
      Return CopyTextToBS_v
    End Get
    Set(ByVal value As Boolean)
      CopyTextToBS_v = value
    End Set
  End Property

  Private Sub DoCopyTextToBS()
  End Sub


  <ComponentModel.Description("Apply save key mode controled by the oAddEditModeController."), _
   ComponentModel.DefaultValue(GetType(eSaveKey), "None")> _
  Public Property SaveKeySupport() As eSaveKey
    Get
      Return SaveKeySupport_v
    End Get
    Set(ByVal value As eSaveKey)
      SaveKeySupport_v = value
    End Set
  End Property


  <ComponentModel.Description("Wich key uses for Save when apply save key support controled by the oAddEditModeController."), _
   ComponentModel.DefaultValue(GetType(Keys), "F5")> _
  Public Property SaveKey() As Keys
    Get
      Return SaveKey_v
    End Get
    Set(ByVal value As Keys)
      SaveKey_v = value
    End Set
  End Property

  <ComponentModel.DefaultValue(GetType(Windows.Forms.ErrorIconAlignment), "MiddleRight")> _
  Public Property SaveIconAlign() As ErrorIconAlignment
    Get
      Return SaveIconAlign_v
    End Get
    Set(ByVal value As ErrorIconAlignment)
      SaveIconAlign_v = value
    End Set
  End Property

  <ComponentModel.DefaultValue(0)> _
  Public Property SaveIconPadding() As Integer
    Get
      Return SaveIconPadding_v
    End Get
    Set(ByVal value As Integer)
      SaveIconPadding_v = value
    End Set
  End Property

  <ComponentModel.DefaultValue(False)> _
  Public Property SaveIconBlink() As Boolean
    Get
      Return SaveIconBlink_v
    End Get
    Set(ByVal value As Boolean)
      SaveIconBlink_v = value
    End Set
  End Property

  ''' <summary>
  ''' Returns Nothing until SetAemRef has been called.
  ''' </summary>
  Public ReadOnly Property AemRef() As oAddEditModeController
    Get
      Return DirectCast(AemRef_v, oAddEditModeController)
    End Get
  End Property

  ''' <summary>
  ''' Stores the controller reference that AemRef returns afterwards.
  ''' </summary>
  Public Sub SetAemRef(ByRef oAEM As oAddEditModeController)
    AemRef_v = oAEM
  End Sub

End Class

''' <summary>
''' ExpandableObjectConverter lets the property grid expand the settings. A string conversion of an
''' AemPropertyManager shows only its Support value, and every other conversion goes to the base
''' class.
''' </summary>
Friend Class AemManagerConverter : Inherits ComponentModel.ExpandableObjectConverter
  Private _myClassEG As AemPropertyManager
  Public Overloads Overrides Function ConvertTo( _
      ByVal context As ComponentModel.ITypeDescriptorContext, _
      ByVal culture As Globalization.CultureInfo, _
      ByVal value As Object, _
      ByVal destinationType As Type) As Object

    If destinationType Is GetType(System.String) AndAlso TypeOf value Is AemPropertyManager Then
      ' The field only holds the value being converted at that moment and is not read anywhere
      ' else.
      _myClassEG = DirectCast(value, AemPropertyManager)
      Return _myClassEG.Support.ToString
    End If
    Return MyBase.ConvertTo(context, culture, value, destinationType)
  End Function
End Class

''' <summary>
''' Alpha is a Byte, so the allowed range of 0 to 255 is enforced by the type itself.
''' </summary>
<ComponentModel.TypeConverter(GetType(AlphaManagerConverter))> _
Public Class AlphaManager
  Private Const DEFAULT_ALPHA As Byte = 255
  Private _FillImageAlpha As Byte = DEFAULT_ALPHA
  Private FillImageAlphaMode_v As Boolean = False

  Public Event AlphaChanged()

  <ComponentModel.Browsable(True), _
   ComponentModel.DefaultValue(CType(DEFAULT_ALPHA, Byte)), _
   ComponentModel.Category("Appearance"), _
   ComponentModel.Description("Gets or sets the alpha value applied to the fill image.")> _
  Public Property Alpha() As Byte
    Get
      Return _FillImageAlpha
    End Get
    Set(ByVal value As Byte)
      ' Assigning the current value returns early, so handlers only see real changes to Alpha.
      If _FillImageAlpha = value Then Return
      _FillImageAlpha = value
      RaiseEvent AlphaChanged()
    End Set
  End Property

  <ComponentModel.DefaultValue(False)> _
  Public Property AlphaMode As Boolean
    Get
      Return FillImageAlphaMode_v
    End Get
    Set(ByVal value As Boolean)
      FillImageAlphaMode_v = value
      ' Unlike Alpha, this raises AlphaChanged on every assignment, even when the value is the
      ' same.
      RaiseEvent AlphaChanged()
    End Set
  End Property
End Class

Friend Class AlphaManagerConverter : Inherits ComponentModel.ExpandableObjectConverter
  Private _myClassEG As AlphaManager
  Public Overloads Overrides Function ConvertTo( _
      ByVal context As ComponentModel.ITypeDescriptorContext, _
      ByVal culture As Globalization.CultureInfo, _
      ByVal value As Object, _
      ByVal destinationType As Type) As Object

    ' The collapsed grid row shows the alpha number, such as "255".
    If destinationType Is GetType(System.String) AndAlso TypeOf value Is AlphaManager Then
      _myClassEG = DirectCast(value, AlphaManager)
      Return _myClassEG.Alpha.ToString
    End If
    Return MyBase.ConvertTo(context, culture, value, destinationType)
  End Function
End Class

''' <summary>
''' MaskedTextBox hosted by a DataGridView while a cell is being edited; ToolboxItem(False) keeps it
''' off the designer toolbox.
''' </summary>
<ComponentModel.ToolboxItem(False)> _
Public Class DVG_MaskedTextControl : Inherits MaskedTextBox : Implements IDataGridViewEditingControl
  Private dataGridView As DataGridView
  Private valueChanged As Boolean
  Private rowIndex As Integer

  Public Sub New()
    ' Starts without a mask, so it acts as a plain text box until a MaskedTextCell supplies one.
    Me.Mask = String.Empty
  End Sub

  Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
    Me.Font = dataGridViewCellStyle.Font

    ' Relies on EditingControlDataGridView already being set. If the current cell is not a
    ' MaskedTextCell, the previous mask stays in place.
    Dim dataGridViewCell As MaskedTextCell = TryCast(dataGridView.CurrentCell, MaskedTextCell)
    If (dataGridViewCell IsNot Nothing) Then
      Me.Mask = dataGridViewCell.Mask
    End If
  End Sub

  Public Property EditingControlDataGridView() As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
    Get
      Return dataGridView
    End Get
    Set(ByVal value As System.Windows.Forms.DataGridView)
      dataGridView = value
    End Set
  End Property

  Public Property EditingControlFormattedValue() As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
    Get
      Return Me.Text
    End Get
    Set(ByVal value As Object)
      ' Values that are not strings are ignored and the text is left unchanged.
      If TypeOf value Is String Then
        Me.Text = CType(value, String)
      End If
    End Set
  End Property

  Public Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
    Get
      Return rowIndex
    End Get
    Set(ByVal value As Integer)
      rowIndex = value
    End Set
  End Property

  Public Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
    Get
      Return valueChanged
    End Get
    Set(ByVal value As Boolean)
      valueChanged = value
    End Set
  End Property

  Public Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, _
   ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey

    ' Masking with KeyCode drops the modifier bits, so Shift+Home still matches Home. Caret keys
    ' stay in the control, while every other key, including Up, Down and Tab, returns False for
    ' the grid to handle. The dataGridViewWantsInputKey argument is not consulted.
    Select Case keyData And Keys.KeyCode
      Case Keys.Right, Keys.Left, Keys.Home, Keys.End
        Return True
      Case Else
        Return False
    End Select
  End Function

  Public ReadOnly Property EditingPanelCursor() As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
    Get
      Return MyBase.Cursor
    End Get
  End Property

  Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
    Return EditingControlFormattedValue
  End Function

  Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
    If selectAll Then
      MyBase.SelectAll()
    Else
      ' Without selectAll, the caret goes to the start with nothing selected.
      MyBase.SelectionStart = 0
      MyBase.SelectionLength = 0
    End If
  End Sub

  Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
    Get
      ' Editing never changes the control's size or position, so the grid does not need to
      ' relocate it.
      Return False
    End Get
  End Property

  Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
    ' The base call runs first, so TextChanged subscribers see the new text before the cell is
    ' updated.
    MyBase.OnTextChanged(e)

    EditingControlValueChanged = True
    ' Text changes made before the control is attached to a grid only set the changed flag.
    If EditingControlDataGridView IsNot Nothing Then
      ' The cell's Value receives the text on every change, not only when the edit is committed.
      EditingControlDataGridView.CurrentCell.Value = MyBase.Text
    End If

  End Sub

End Class
End Namespace
