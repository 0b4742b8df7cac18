' Groups the settings for an outer and an inner form border (on/off, position, corner radii,
' color, thickness, fill, inner size adjustment) into one expandable designer property, summarized
' by FormBorderManagerConverter. Every change a consumer should redraw for is funneled into the
' single BorderChanged event. Most setters raise it directly, and the constructor forwards
' FillColorChanged from both FillColorManager instances through Misc. The three Boolean setters
' and Location skip unchanged values, while the other raising setters fire on every assignment,
' even of an equal value.
Imports System.ComponentModel

Namespace HisabSys
<TypeConverter(GetType(FormBorderManagerConverter))> _
Public Class FormBorderManager

   ''' <summary>
   ''' Carries no arguments, so handlers must re-read whatever properties they draw from.
   ''' </summary>
   Public Event BorderChanged()

   Dim ModeOn_v As Boolean = False
   <DefaultValue(False)> Public Property ModeOn() As Boolean
      Get
         Return ModeOn_v
      End Get
      Set(ByVal value As Boolean)
         If ModeOn_v = value Then
            Exit Property
         End If

         ModeOn_v = value
         RaiseEvent BorderChanged()
      End Set
   End Property

   Dim Location_v As New System.Drawing.Point() With {.X = 0, .Y = 0}
   <DefaultValue(GetType(Point), "0, 0")> Public Property Location() As Point
      Get
         Return Location_v
      End Get
      Set(ByVal value As Point)
         If Location_v = value Then
            Exit Property
         End If

         Location_v = value
         RaiseEvent BorderChanged()
      End Set
   End Property

   Dim FillColor_v As New FillColorManager
   ''' <summary>
   ''' Content serialization makes the designer write the FillColorManager's own properties instead
   ''' of replacing the object. The setter raises no BorderChanged and does not move the
   ''' constructor's FillColorChanged subscription to the assigned instance.
   ''' </summary>
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> Public Property FillColor() As FillColorManager
      Get
         Return FillColor_v
      End Get
      Set(ByVal value As FillColorManager)
         FillColor_v = value
      End Set
   End Property
    
   <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
   <Description("Get or Set the Corner Radii. Default 0.")> _
   Public Property Corners() As CornersProperty
      Get
         Return _Corners
      End Get
      Set(ByVal Value As CornersProperty)
         ' The event fires on every assignment, but changes made inside the existing
         ' CornersProperty object do not pass through this setter.
         _Corners = Value
         RaiseEvent BorderChanged()
      End Set
   End Property
   Private _Corners As New CornersProperty(0)
   Private Function DefaultCorners() As CornersProperty
      Return New CornersProperty(0)
   End Function
   ''' <summary>
   ''' ResetCorners and ShouldSerializeCorners follow the designer's Reset/ShouldSerialize naming
   ''' convention. The grid's Reset command restores radius 0 through the Corners setter, which
   ''' raises BorderChanged.
   ''' </summary>
   Public Sub ResetCorners()
      Corners = DefaultCorners()
   End Sub
   Private Function ShouldSerializeCorners() As Boolean
      ' Serialization is written only when CornersProperty.Equals reports that the current value
      ' differs from a fresh CornersProperty(0).
      Return Not _Corners.Equals(DefaultCorners())
   End Function

   Dim Color_v As Color = Color.DarkGray
   <DefaultValue(GetType(Color), "DarkGray")> Public Property Color() As Color
      Get
         Return Color_v
      End Get
      Set(ByVal value As Color)
         Color_v = value
         RaiseEvent BorderChanged()
      End Set
   End Property

   Dim Thick_v As Integer = 1
   <DefaultValue(1)> Public Property Thick() As Integer
      Get
         Return Thick_v
      End Get
      Set(ByVal value As Integer)
         Thick_v = value
         RaiseEvent BorderChanged()
      End Set
   End Property

   'Inner Property
   '_____________________________________________________________
   Dim InnerBorderModeOn_v As Boolean = False
   <DefaultValue(False)> Public Property InnerBorderModeOn() As Boolean
      Get
         Return InnerBorderModeOn_v
      End Get
      Set(ByVal value As Boolean)
         If InnerBorderModeOn_v = value Then
            Exit Property
         End If

         InnerBorderModeOn_v = value
         RaiseEvent BorderChanged()
      End Set
   End Property

   ''' <summary>
   ''' Unlike Corners, this property has no Reset or ShouldSerialize pair, though it uses the same
   ''' Content serialization.
   ''' </summary>
   <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
   <Description("Get or Set the Corner Radii. Default 0.")> _
   Public Property InnerBorderCorners() As CornersProperty
      Get
         Return _InnerBorderCorners
      End Get
      Set(ByVal Value As CornersProperty)
         _InnerBorderCorners = Value
         RaiseEvent BorderChanged()
      End Set
   End Property
   Private _InnerBorderCorners As New CornersProperty(0)

   Dim InnerBorderCornersUse_v As Boolean = False
   <DefaultValue(False)> Public Property InnerBorderCornersUse() As Boolean
      Get
         Return InnerBorderCornersUse_v
      End Get
      Set(ByVal value As Boolean)
         If InnerBorderCornersUse_v = value Then
            Exit Property
         End If

         InnerBorderCornersUse_v = value
         RaiseEvent BorderChanged()
      End Set
   End Property

   Dim InnerBorderLocation_v As New Point(5, 5)
   <DefaultValue(GetType(Point), "5, 5")> Public Property InnerBorderLocation() As Point
      Get
         Return InnerBorderLocation_v
      End Get
      Set(ByVal value As Point)
         InnerBorderLocation_v = value
         RaiseEvent BorderChanged()
      End Set
   End Property

   Dim InnerBorderColor_v As Color = Color.DarkGray
   <DefaultValue(GetType(Color), "DarkGray")> Public Property InnerBorderColor() As Color
      Get
         Return InnerBorderColor_v
      End Get
      Set(ByVal value As Color)
         InnerBorderColor_v = value
         RaiseEvent BorderChanged()
      End Set
   End Property

   Dim InnerBorderThick_v As Integer = 1
   <DefaultValue(1)> Public Property InnerBorderThick() As Integer
      Get
         Return InnerBorderThick_v
      End Get
      Set(ByVal value As Integer)
         InnerBorderThick_v = value
         RaiseEvent BorderChanged()
      End Set
   End Property

   ''' <summary>
   ''' Left at the zero Size, which matches its DefaultValue of "0, 0".
   ''' </summary>
   Dim InnerBorderSizeAdjust_v As Size
   <DefaultValue(GetType(Size), "0, 0")> Public Property InnerBorderSizeAdjust() As Size
      Get
         Return InnerBorderSizeAdjust_v
      End Get
      Set(ByVal value As Size)
         InnerBorderSizeAdjust_v = value
         RaiseEvent BorderChanged()
      End Set
   End Property

   'Internal Border Properties
   '_____________________________________________________________
   Dim InnerFillColor_v As New FillColorManager
   <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> Public Property InnerFillColor() As FillColorManager
      Get
         Return InnerFillColor_v
      End Get
      Set(ByVal value As FillColorManager)
         InnerFillColor_v = value
      End Set
   End Property

   ''' <summary>
   ''' Handlers bind to the FillColorManager instances created by the field initializers, which run
   ''' before this constructor body, so both are non-Nothing here.
   ''' </summary>
   Public Sub New()
      AddHandler FillColor.FillColorChanged, AddressOf Misc
      AddHandler InnerFillColor.FillColorChanged, AddressOf Misc
   End Sub

   ''' <summary>
   ''' Relays the FillColorChanged event of either fill as BorderChanged, so consumers subscribe to
   ''' one event.
   ''' </summary>
   Private Sub Misc()
      RaiseEvent BorderChanged()
   End Sub

End Class
End Namespace
