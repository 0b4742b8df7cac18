' Holds the data and design-time support types used by a line graph, a button option set, a custom
' border and a calculator. A graph's lines sit in LineGraphElementCollection and each line's
' points in LineGraphSubElementCollection. Both collections implement ICustomTypeDescriptor and
' hand the property grid one descriptor per index, so each line or point shows as its own
' expandable row, while their converters reduce the collection itself to "(Collection)". Each
' collection keeps a running maximum that is raised on insert, and the line collection takes each
' element's Points.MaxValue into its own. DjOptions and BorderManagerxButton report changes
' through an event or the inherited OnBorderChanged. The calculator event-args classes carry a
' number out for formatting and a string in for parsing, each starting from a default set in its
' constructor.
Namespace HisabSys
#Region "LineGraph"
''' <summary>
''' The converter attribute makes the property grid show this collection as an expandable
''' "(Collection)" entry instead of its type name.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(LineGraphElementCollectionConverter))> _
Public Class LineGraphElementCollection
  Inherits CollectionBase
  Implements System.ComponentModel.ICustomTypeDescriptor
  ''' <summary>
  ''' Copied onto each element by Add and checked by OnClear; while it is Nothing, added elements
  ''' get Nothing as their owner and Clear requests no repaint.
  ''' </summary>
  Friend owner As LineGraph = Nothing
  ''' <summary>
  ''' Running maximum of each element's MaxValue, taken when the element is inserted. Clear resets
  ''' it and a removal rescans the rest; later point changes leave it unchanged. Inserting elements
  ''' whose points peak at 7 and then at 5 gives 7.
  ''' </summary>
  Private Max_v As Integer = 0

  ''' <summary>
  ''' The owner is stamped at add time only, so elements added before owner is assigned keep
  ''' Nothing. List.Add runs through CollectionBase, which calls OnInsertComplete and so updates
  ''' Max_v.
  ''' </summary>
  Public Sub Add(ByVal c As LineGraphElement)
    c.owner = owner
    List.Add(c)
  End Sub
  ''' <summary>
  ''' The parameter is untyped (Object); IndexOf returns -1 when the value is not in the list.
  ''' </summary>
  Public Function GetIndex(ByVal value) As Integer
    Return InnerList.IndexOf(value)
  End Function
  ''' <summary>
  ''' Rescans every point of every line instead of trusting cached maxima. R starts at 0, so an
  ''' empty collection or all-negative values give 0; lines with points {3, 9} and {4} give 9.
  ''' </summary>
  Friend Function GetFullMaxVal() As Integer
    Dim R As Integer = 0
    For Each E As LineGraphElement In Me
      For Each P As LineGraphSubElement In E.Points
        If P.Value > R Then R = P.Value
      Next
    Next
    Return R
  End Function
  ''' <summary>
  ''' Returns the cached Max_v without rescanning; GetFullMaxVal is the path that reads the current
  ''' point values.
  ''' </summary>
  Public ReadOnly Property MaxPoint() As Integer
    Get
      Return Max_v
    End Get
  End Property
  ''' <summary>
  ''' CollectionBase calls this after each insert. With Max_v at 4 and a new line whose
  ''' Points.MaxValue is 6, Max_v becomes 6.
  ''' </summary>
  Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
    If index = -1 Then Return
    Max_v = System.Math.Max(Max_v, Me(index).Points.MaxValue)
  End Sub
  ''' <summary>
  ''' Runs before the items are removed. A repaint is requested only in design mode, and none
  ''' while owner is unset.
  ''' </summary>
  Protected Overrides Sub OnClear()
    ' CollectionBase.Clear calls OnClear rather than OnRemoveComplete for each item, so this reset
    ' is the only place the cached maximum drops on Clear.
    Max_v = 0
    If owner Is Nothing Then Return
    If owner.InDesign Then owner.Invalidate()
  End Sub
  ''' <summary>
  ''' A running maximum cannot be lowered incrementally, so a removal triggers a full rescan:
  ''' removing the line holding 9 from lines peaking at 9 and 4 leaves 4.
  ''' </summary>
  Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
    Max_v = GetFullMaxVal()
  End Sub
  ''' <summary>
  ''' DirectCast throws InvalidCastException if something other than a LineGraphElement reached the
  ''' list; an out-of-range index throws ArgumentOutOfRangeException.
  ''' </summary>
  Public Default ReadOnly Property Item(ByVal index As Integer) As LineGraphElement
    Get
      Return DirectCast(List.Item(index), LineGraphElement)
    End Get
  End Property

  '-------------
  Function GetAttributes() As System.ComponentModel.AttributeCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetAttributes
    ' Each ICustomTypeDescriptor member passes noCustomTypeDesc True, so TypeDescriptor uses the
    ' default reflection description and does not call back into these methods.
    Return System.ComponentModel.TypeDescriptor.GetAttributes(Me, True)
  End Function
  Function GetClassName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetClassName
    Return System.ComponentModel.TypeDescriptor.GetClassName(Me, True)
  End Function
  Function GetComponentName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetComponentName
    Return System.ComponentModel.TypeDescriptor.GetComponentName(Me, True)
  End Function
  Function GetConverter() As System.ComponentModel.TypeConverter Implements System.ComponentModel.ICustomTypeDescriptor.GetConverter
    Return System.ComponentModel.TypeDescriptor.GetConverter(Me, True)
  End Function
  Function GetDefaultEvent() As System.ComponentModel.EventDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultEvent
    Return System.ComponentModel.TypeDescriptor.GetDefaultEvent(Me, True)
  End Function
  Function GetDefaultProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultProperty
    Return System.ComponentModel.TypeDescriptor.GetDefaultProperty(Me, True)
  End Function
  Function GetEditor(ByVal editorBaseType As System.Type) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetEditor
    Return System.ComponentModel.TypeDescriptor.GetEditor(Me, editorBaseType, True)
  End Function
  Function GetEvents() As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
    Return System.ComponentModel.TypeDescriptor.GetEvents(Me, True)
  End Function
  Function GetEvents(ByVal attributes() As System.Attribute) As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
    Return System.ComponentModel.TypeDescriptor.GetEvents(Me, attributes, True)
  End Function
  Function GetProperties() As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
    ' Built fresh on each call, so the grid gets one row per current line: index 0 is named "#0"
    ' and displayed as "Line1".
    Dim pds As New System.ComponentModel.PropertyDescriptorCollection(Nothing)
    Dim i As Integer
    For i = 0 To Me.List.Count - 1
      Dim pd As New LineGraphElementCollectionPropertyDescriptor(Me, i)

      pds.Add(pd)

    Next
    Return pds

  End Function
  Function GetProperties(ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties

    ' The attribute filter is ignored; the same per-index list comes back whatever attributes are
    ' passed.
    Return GetProperties()

  End Function
  Function GetPropertyOwner(ByVal pd As System.ComponentModel.PropertyDescriptor) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetPropertyOwner

    ' Every descriptor is answered by the collection itself, which is why the descriptors read
    ' their values from the stored collection.
    Return Me

  End Function

End Class

''' <summary>
''' Only string conversion of a LineGraphElementCollection is customised; every other conversion and
''' expansion falls to ExpandableObjectConverter.
''' </summary>
Class LineGraphElementCollectionConverter
  Inherits Global.System.ComponentModel.ExpandableObjectConverter
  Public Sub New()
    MyBase.New()
  End Sub

  Dim _myClassEG As LineGraphElementCollection
  Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
    If (destinationType Is GetType(System.String)) AndAlso (TypeOf value Is LineGraphElementCollection) Then
      Me._myClassEG = CType(value, LineGraphElementCollection)
      'return informative string.
      Return "(Collection)"
    Else
      Return MyBase.ConvertTo(context, culture, value, destinationType)
    End If
  End Function

End Class


''' <summary>
''' Exposes one line by position. Collection and index are fixed at creation and read at call time,
''' so the row shows whatever element sits at that index when it is queried.
''' </summary>
Public Class LineGraphElementCollectionPropertyDescriptor
  Inherits System.ComponentModel.PropertyDescriptor

  'Initialize properties.
  Private collection As LineGraphElementCollection = Nothing
  Private index As Integer = -1

  ''' <summary>
  ''' The base name is "#" plus the zero-based index, so index 2 yields "#2", matching Name below.
  ''' </summary>
  Public Sub New(ByVal coll As LineGraphElementCollection, ByVal idx As Integer)
    'Call base.
    MyBase.New("#" + idx.ToString(), Nothing)

    'Save collection and element index.
    Me.collection = coll
    Me.index = idx

  End Sub

  'Get attributes.
  Public Overrides ReadOnly Property Attributes() As System.ComponentModel.AttributeCollection
    Get
      'Create collection.
      Return New System.ComponentModel.AttributeCollection(Nothing)
    End Get
  End Property

  ' Get the display name.
  Public Overrides ReadOnly Property DisplayName() As String
    Get
      ' One-based for display: index 0 shows as "Line1".
      Return "Line" + (index + 1).ToString()
    End Get
  End Property

  ' Get the description.
  Public Overrides ReadOnly Property Description() As String
    Get
      Return "Line" + (index + 1).ToString()
    End Get
  End Property

  ' Get name.
  Public Overrides ReadOnly Property Name() As String
    Get
      Return "#" + index.ToString()
    End Get
  End Property

  '  Called to determine whether this element can be reset.
  Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
    Return True
  End Function

  '  Gets the type of object sub-element belongs to.
  Public Overrides ReadOnly Property ComponentType() As System.Type
    Get
      ' Reports the collection's runtime type as the owning component type.
      Return collection.GetType
    End Get
  End Property

  '  Called to get sub-element value.
  Public Overrides Function GetValue(ByVal component As Object) As Object
    ' The component argument is ignored; the value comes from the stored collection, and an index
    ' that is no longer in range throws.
    Return collection.Item(index)
  End Function

  '  Is element read only?
  Public Overrides ReadOnly Property IsReadOnly() As Boolean
    Get
      Return False
    End Get
  End Property

  '  Gets type of sub-element.
  Public Overrides ReadOnly Property PropertyType() As System.Type
    Get
      ' Uses the element's runtime type, so the grid picks that type's converter and editor; this
      ' needs the element to still be present.
      Return collection.Item(index).GetType
    End Get
  End Property

  '  Called to reset value.
  Public Overrides Sub ResetValue(ByVal component As Object)
    'Nothing to do...
  End Sub

  '  Called to set collection element value.
  Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
    'Nothing to do...
  End Sub

  '  Called to see if object value should be serialized.
  Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
    ' Reports every line as differing from its default, so the designer treats each one as worth
    ' persisting.
    Return True
  End Function


End Class

''' <summary>
''' One point of a line: an integer Value with an optional Text label; its converter shows the Text
''' when one is set.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(LineGraphSubElementConverter))> _
Public Class LineGraphSubElement
  ''' <summary>
  ''' Starting at "" matches DefaultValue(""), so an untouched point's Text is not serialized, and
  ''' Label can read Text.Length on a new point.
  ''' </summary>
  Private _Text As String = ""
  Private Value_v As Integer
  Overrides Function ToString() As String
    ' Fixed text, used by the converter as the summary when Text is empty.
    Return "GraphSubElement"
  End Function

  <System.ComponentModel.DefaultValue("")> _
  Public Property Text As String
    Get
      Return _Text
    End Get
    Set(value As String)
      ' Equal text is skipped; no change event is raised in either case.
      If _Text = value Then Return
      _Text = value
    End Set
  End Property
  ''' <summary>
  ''' DefaultValue(0) lets the designer skip serializing zero values.
  ''' </summary>
  <System.ComponentModel.DefaultValue(0)> _
  Public Property Value As Integer
    Get
      Return Value_v
    End Get
    Set(value As Integer)
      ' Changing a point's value here does not update the owning collection's MaxValue, which is
      ' set only when a point is inserted.
      Value_v = value
    End Set
  End Property
  ''' <summary>
  ''' Hidden from the grid. Trimmed Text wins when Text has any characters: " Jan " gives "Jan",
  ''' while "   " gives an empty label. With Text "" and Value 42 the label is "42".
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
  ReadOnly Property Label As String
    Get
      If Text.Length > 0 Then
        Return Text.Trim
      Else
        Return Value.ToString
      End If
    End Get
  End Property

  ' (this is to be invoked from LineGraph only.)
  Friend Point1 As New Point
End Class

''' <summary>
''' Gives each point a summary string in the grid: its Text when set, otherwise "GraphSubElement".
''' </summary>
Class LineGraphSubElementConverter
  Inherits Global.System.ComponentModel.ExpandableObjectConverter
  Public Sub New()
    MyBase.New()
  End Sub

  Dim _myClassEG As LineGraphSubElement
  Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
    ' IIf evaluates both branches before choosing, and its result comes back as Object.
    If (destinationType Is GetType(System.String)) AndAlso (TypeOf value Is LineGraphSubElement) Then
      Me._myClassEG = CType(value, LineGraphSubElement)
      'return informative string.
      Return IIf(_myClassEG.Text.Length > 0, _myClassEG.Text, _myClassEG.ToString)
    Else
      Return MyBase.ConvertTo(context, culture, value, destinationType)
    End If
  End Function

End Class

''' <summary>
''' Holds the points of one line and records the largest value inserted.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(LineGraphSubElementCollectionConverter))> _
Public Class LineGraphSubElementCollection
  Inherits CollectionBase
  Implements System.ComponentModel.ICustomTypeDescriptor
  ''' <summary>
  ''' Starts at 0, so a line with only negative values reports 0. Only OnInsertComplete writes it,
  ''' so it is never lowered by a removal or a clear.
  ''' </summary>
  Private Max_v As Integer = 0

  ReadOnly Property MaxValue As Integer
    Get
      Return Max_v
    End Get
  End Property
  ''' <summary>
  ''' Inserting values 3, 8 and then 5 moves Max_v to 3, then 8, and it stays at 8.
  ''' </summary>
  Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
    If index = -1 Then Return
    Max_v = System.Math.Max(Max_v, Me(index).Value)
  End Sub

  ''' <summary>
  ''' Unlike the line collection's Add, no owner is passed to the point.
  ''' </summary>
  Public Sub Add(ByVal c As LineGraphSubElement)
    List.Add(c)
  End Sub
  Public Default ReadOnly Property Item(ByVal index As Integer) As LineGraphSubElement
    Get
      Return DirectCast(List.Item(index), LineGraphSubElement)
    End Get
  End Property

  '-------------
  Function GetAttributes() As System.ComponentModel.AttributeCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetAttributes
    ' Delegates with noCustomTypeDesc True, like the line collection, so these calls do not
    ' recurse into this descriptor.
    Return System.ComponentModel.TypeDescriptor.GetAttributes(Me, True)
  End Function
  Function GetClassName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetClassName
    Return System.ComponentModel.TypeDescriptor.GetClassName(Me, True)
  End Function
  Function GetComponentName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetComponentName
    Return System.ComponentModel.TypeDescriptor.GetComponentName(Me, True)
  End Function
  Function GetConverter() As System.ComponentModel.TypeConverter Implements System.ComponentModel.ICustomTypeDescriptor.GetConverter
    Return System.ComponentModel.TypeDescriptor.GetConverter(Me, True)
  End Function
  Function GetDefaultEvent() As System.ComponentModel.EventDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultEvent
    Return System.ComponentModel.TypeDescriptor.GetDefaultEvent(Me, True)
  End Function
  Function GetDefaultProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultProperty
    Return System.ComponentModel.TypeDescriptor.GetDefaultProperty(Me, True)
  End Function
  Function GetEditor(ByVal editorBaseType As System.Type) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetEditor
    Return System.ComponentModel.TypeDescriptor.GetEditor(Me, editorBaseType, True)
  End Function
  Function GetEvents() As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
    Return System.ComponentModel.TypeDescriptor.GetEvents(Me, True)
  End Function
  Function GetEvents(ByVal attributes() As System.Attribute) As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
    Return System.ComponentModel.TypeDescriptor.GetEvents(Me, attributes, True)
  End Function
  Function GetProperties() As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
    Dim pds As New System.ComponentModel.PropertyDescriptorCollection(Nothing)
    Dim i As Integer
    For i = 0 To Me.List.Count - 1
      ' One row per point: index 0 is named "#0" and displayed as "Point1".
      Dim pd As New LineGraphSubElementCollectionPropertyDescriptor(Me, i)

      pds.Add(pd)

    Next
    Return pds

  End Function
  Function GetProperties(ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties

    Return GetProperties()

  End Function
  Function GetPropertyOwner(ByVal pd As System.ComponentModel.PropertyDescriptor) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetPropertyOwner

    Return Me

  End Function

End Class

''' <summary>
''' Only string conversion of a point collection is customised, and it gives "(Collection)";
''' everything else goes to the base converter.
''' </summary>
Class LineGraphSubElementCollectionConverter
  Inherits Global.System.ComponentModel.ExpandableObjectConverter
  Public Sub New()
    MyBase.New()
  End Sub

  Dim _myClassEG As LineGraphSubElementCollection
  Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
    If (destinationType Is GetType(System.String)) AndAlso (TypeOf value Is LineGraphSubElementCollection) Then
      Me._myClassEG = CType(value, LineGraphSubElementCollection)
      'return informative string.
      Return "(Collection)"
    Else
      Return MyBase.ConvertTo(context, culture, value, destinationType)
    End If
  End Function

End Class

''' <summary>
''' Exposes one point by position, reading the stored collection at the stored index each time it is
''' queried.
''' </summary>
Public Class LineGraphSubElementCollectionPropertyDescriptor
  Inherits System.ComponentModel.PropertyDescriptor

  'Initialize properties.
  Private collection As LineGraphSubElementCollection = Nothing
  Private index As Integer = -1

  Public Sub New(ByVal coll As LineGraphSubElementCollection, ByVal idx As Integer)
    'Call base.
    MyBase.New("#" + idx.ToString(), Nothing)

    'Save collection and element index.
    Me.collection = coll
    Me.index = idx

  End Sub

  'Get attributes.
  Public Overrides ReadOnly Property Attributes() As System.ComponentModel.AttributeCollection
    Get
      'Create collection.
      Return New System.ComponentModel.AttributeCollection(Nothing)
    End Get
  End Property

  ' Get the display name.
  Public Overrides ReadOnly Property DisplayName() As String
    Get
      ' One-based for display: index 0 shows as "Point1".
      Return "Point" + (index + 1).ToString()
    End Get
  End Property

  ' Get the description.
  Public Overrides ReadOnly Property Description() As String
    Get
      Return "Point" + (index + 1).ToString()
    End Get
  End Property

  ' Get name.
  Public Overrides ReadOnly Property Name() As String
    Get
      Return "#" + index.ToString()
    End Get
  End Property

  '  Called to determine whether this element can be reset.
  Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
    Return True
  End Function

  '  Gets the type of object sub-element belongs to.
  Public Overrides ReadOnly Property ComponentType() As System.Type
    Get
      Return Me.collection.GetType()
    End Get
  End Property

  '  Called to get sub-element value.
  Public Overrides Function GetValue(ByVal component As Object) As Object
    ' The component argument is ignored; an index past the current count throws.
    Return Me.collection.Item(index)
  End Function

  '  Is element read only?
  Public Overrides ReadOnly Property IsReadOnly() As Boolean
    Get
      Return False
    End Get
  End Property

  '  Gets type of sub-element.
  Public Overrides ReadOnly Property PropertyType() As System.Type
    Get
      ' Uses the point's runtime type, so the grid applies LineGraphSubElementConverter to the
      ' row.
      Return Me.collection.Item(index).GetType()
    End Get
  End Property

  '  Called to reset value.
  Public Overrides Sub ResetValue(ByVal component As Object)
    'Nothing to do...
  End Sub

  '  Called to set collection element value.
  Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
    'Nothing to do...
  End Sub

  '  Called to see if object value should be serialized.
  Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
    ' Reports every point as differing from its default, so the designer treats each one as worth
    ' persisting.
    Return True
  End Function

End Class

#End Region

#Region "ComponetCustomizer"
''' <summary>
''' An option set for a button. Every setter stores the value and then raises DjChanged, even when
''' the new value equals the old one.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(DjOptionsConverter))> _
Public Class DjOptions
  ''' <summary>
  ''' Untyped and set once by the constructor; it is used only as the sender of DjChanged.
  ''' </summary>
  Private owner
  Private _TextDisable As String = ""
  Private _SwitchCaptionMode As Boolean = False
  Private _SwitchedText As String = ""
  Private _UseDisableBackColor As Boolean = True
  Public Sub New(ByVal ownr)
    owner = ownr
  End Sub
  Public Event DjChanged(ByVal sender As Object, ByVal e As EventArgs)
  ''' <summary>
  ''' Passes owner rather than this options object as the sender, so handlers receive whatever
  ''' object was given to the constructor.
  ''' </summary>
  Protected Overridable Sub OnDjChange(ByVal e As EventArgs)
    RaiseEvent DjChanged(owner, e)
  End Sub
  <System.ComponentModel.DefaultValue("")> _
  <System.ComponentModel.Description("The Text to be displayed when not enabled.")> _
  Public Property TextDisable As String
    Get
      Return _TextDisable
    End Get
    Set(ByVal value As String)
      _TextDisable = value
      ' Raised after the store, so handlers that read the property see the new text.
      OnDjChange(New EventArgs)
    End Set
  End Property
  <System.ComponentModel.DefaultValue(False)> _
  <System.ComponentModel.Description("True - The TextClicked display mode on.")> _
  Public Property SwitchCaptionMode As Boolean
    Get
      Return _SwitchCaptionMode
    End Get
    Set(ByVal value As Boolean)
      _SwitchCaptionMode = value
      OnDjChange(New EventArgs)
    End Set
  End Property
  <System.ComponentModel.DefaultValue("")> _
  <System.ComponentModel.Description("The Text to be displayed when click the button in swithing way.")> _
  Public Property SwitchedText As String
    Get
      Return _SwitchedText
    End Get
    Set(ByVal value As String)
      _SwitchedText = value
      OnDjChange(New EventArgs)
    End Set
  End Property
  <System.ComponentModel.DefaultValue(True)> _
  <System.ComponentModel.Description("True - Shows the Disabled BackColor when the button is not Enabled.")> _
  Public Property UseDisableBackColor As Boolean
    Get
      Return _UseDisableBackColor
    End Get
    Set(ByVal value As Boolean)
      _UseDisableBackColor = value
      OnDjChange(New EventArgs)
    End Set
  End Property


End Class

''' <summary>
''' The grid summary of a DjOptions is its SwitchCaptionMode as text, "True" or "False".
''' </summary>
Class DjOptionsConverter
  Inherits Global.System.ComponentModel.ExpandableObjectConverter
  Public Sub New()
    MyBase.New()
  End Sub

  Dim _myClassEG As DjOptions
  Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
    If (destinationType Is GetType(System.String)) AndAlso (TypeOf value Is DjOptions) Then
      Me._myClassEG = CType(value, DjOptions)
      'return informative string.
      Return _myClassEG.SwitchCaptionMode.ToString
    Else
      Return MyBase.ConvertTo(context, culture, value, destinationType)
    End If
  End Function

End Class

''' <summary>
''' A border variant whose ModeOn and Color setters call the inherited OnBorderChanged only when the
''' value actually changes.
''' </summary>
Public Class BorderManagerxButton
  Inherits BorderCustomOnlyManager
  Public Sub New()
    MyBase.New()
  End Sub
  <System.ComponentModel.DefaultValueAttribute(True)> _
 Public Overrides Property ModeOn() As System.Boolean
    Get
      Return MyBase.ModeOn
    End Get
    Set(ByVal value As Boolean)
      ' Returning on an equal value keeps repeated assignments from raising a border change.
      If MyBase.ModeOn = value Then Return
      MyBase.ModeOn = value
      OnBorderChanged()
    End Set
  End Property
  ''' <summary>
  ''' The designer default is Gray, matching Color_v's initial value, so an untouched color is not
  ''' serialized.
  ''' </summary>
  <System.ComponentModel.DefaultValueAttribute(GetType(System.Drawing.Color), "Gray")> _
 Public Property Color() As System.Drawing.Color
    Get
      Return Color_v
    End Get
    Set(ByVal value As System.Drawing.Color)
      ' Color equality also compares the name, so Color.FromArgb(128, 128, 128) counts as a change
      ' from Color.Gray even though both have the same ARGB value.
      If Color_v = value Then Return
      Color_v = value
      OnBorderChanged()
    End Set
  End Property
  Private Color_v As System.Drawing.Color = Drawing.Color.Gray


  ''' <summary>
  ''' Hidden from the grid and shadowing the base member. Reads pass through to MyBase.Thick, while
  ''' assignments made through this type are discarded; code holding a base-typed reference reaches
  ''' the base property instead.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
   Public Shadows Property Thick() As System.Int32
    Get
      Return MyBase.Thick
    End Get
    Set(ByVal value As System.Int32)
    End Set
  End Property
End Class
#End Region

#Region "xCalculator Classes"

''' <summary>
''' ExpandableObjectConverter lets the grid open this object and edit its members in place.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class CalculatorCustomizer

  ''' <summary>
  ''' Content visibility makes the designer write the members of the existing CornersProperty
  ''' instance rather than assign a new one.
  ''' </summary>
  <System.ComponentModel.DesignerSerializationVisibility _
          (System.ComponentModel.DesignerSerializationVisibility.Content), _
  System.ComponentModel.TypeConverter(GetType(CornersProperty))> _
  Public Property Corners As New CornersProperty(4)

  ''' <summary>
  ''' Starts at DarkGray to match its DefaultValue, so an unchanged color is not serialized.
  ''' </summary>
  Private BorderColor_v As Color = Color.DarkGray
  <System.ComponentModel.DefaultValue(GetType(Color), "DarkGray")> _
  Public Property BorderColor As Color
    Get
      Return BorderColor_v
    End Get
    Set(value As Color)
      BorderColor_v = value
    End Set
  End Property

  ''' <summary>
  ''' Also serialized by content; the setter replaces the object without any change notification.
  ''' </summary>
  Private FillColor_v As New FillColorNoMouseManager
  <System.ComponentModel.DesignerSerializationVisibility _
        (System.ComponentModel.DesignerSerializationVisibility.Content)> _
  Public Property FillColor As FillColorNoMouseManager
    Get
      Return FillColor_v
    End Get
    Set(value As FillColorNoMouseManager)
      FillColor_v = value
    End Set
  End Property

End Class

''' <summary>
''' Carries a result out for display: FormattedResult starts as Result.ToString(), which uses the
''' current culture, so 2.5 shows as "2,5" under a comma-decimal culture, and a handler may
''' overwrite it.
''' </summary>
Public Class CalculatorFormatEventArgs
  Inherits EventArgs
  Sub New(ByVal result As Double)
    Me.m_Result = result
    m_FormattedResult = m_Result.ToString()
  End Sub
  ''' <summary>
  ''' Assigning Nothing to a Double gives 0.
  ''' </summary>
  Private m_Result As Double = Nothing
  ReadOnly Property Result As Double
    Get
      Return m_Result
    End Get
  End Property
  Private m_FormattedResult As String = String.Empty
  Property FormattedResult As String
    Get
      Return m_FormattedResult
    End Get
    Set(value As String)
      m_FormattedResult = value
    End Set
  End Property
End Class

''' <summary>
''' Carries input in for parsing: Parsed starts as a copy of Original, a handler may rewrite it, and
''' GetResult converts whatever Parsed holds at that point.
''' </summary>
Public Class CalculatorParseEventArgs
  Inherits EventArgs
  Sub New(ByVal original As String)
    ' A Nothing input is replaced by an empty string, so Original is never Nothing.
    Me.m_Original = IIf(original Is Nothing, String.Empty, original)
    m_Parsed = m_Original
  End Sub
  Private m_Original As String = String.Empty
  ReadOnly Property Original As String
    Get
      Return m_Original
    End Get
  End Property
  Private m_Parsed As String = String.Empty
  Property Parsed As String
    Get
      Return m_Parsed
    End Get
    Set(value As String)
      m_Parsed = value
    End Set
  End Property
  ''' <summary>
  ''' TryParse uses the current culture and leaves result at 0 when parsing fails, so "abc", "" or a
  ''' Parsed set to Nothing all return 0. Under a period-decimal culture, "12.5" returns 12.5.
  ''' </summary>
  Function GetResult() As Double
    Dim result As Double = 0
    Double.TryParse(m_Parsed, result)
    Return result
  End Function

End Class

#End Region

End Namespace
