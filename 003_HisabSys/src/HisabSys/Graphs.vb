' Gives graph elements design-time support in the property grid. BarGraphElementCollection keeps a
' running maximum of its bars' values as items are inserted, removed or cleared. It also acts as
' its own type descriptor, exposing each bar as an indexed property through
' BarGraphElementCollectionPropertyDescriptor, and BarGraphElementCollectionConverter makes the
' collection expandable. LineGraphElement holds a line's text, color and point collection and
' builds its drawing pen from the owning LineGraph's line cap. LineGraphElementConverter labels
' each line by its text.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.Design

Namespace HisabSys
<System.ComponentModel.TypeConverter(GetType(BarGraphElementCollectionConverter))> _
Public Class BarGraphElementCollection
    Inherits CollectionBase
    Implements ICustomTypeDescriptor

    ''' <summary>
    ''' When set, lets OnClear repaint the owning BarGraph; while it is Nothing, clearing only
    ''' resets the maximum.
    ''' </summary>
    Friend owner As BarGraph = Nothing
    ''' <summary>
    ''' Cached result for MaxValue, updated by the insert, remove and clear hooks instead of
    ''' rescanning the list on every read.
    ''' </summary>
    Dim Max_v As Integer = 0
    Public Sub Add(ByVal c As BarGraphElement)
        MyBase.List.Add(c)
    End Sub

    ''' <summary>
    ''' Rescans every element, starting from 0, so a collection whose values are all zero or
    ''' negative yields 0. For values 5, 12 and 3 the result is 12.
    ''' </summary>
    Friend Function GetFullMaxVal() As Integer
        Dim maxv As Integer = 0
        For a As Integer = 0 To Me.Count - 1
            If Me(a).Value > maxv Then maxv = Me(a).Value
        Next
        Return maxv
    End Function

    Public ReadOnly Property MaxValue() As Integer
        Get
            Return Max_v
        End Get
    End Property

    ''' <summary>
    ''' Inserting can only raise the maximum, so comparing the new element against the cached value
    ''' is enough. Adding 5, then 12, then 3 leaves Max_v at 12.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        If index = -1 Then
            'Ignore
        Else
            Max_v = Math.Max(Max_v, CType(value, BarGraphElement).Value)
        End If
    End Sub

    ''' <summary>
    ''' Invalidates the owner only in design mode, so the designer surface redraws without the bars
    ''' that were cleared.
    ''' </summary>
    Protected Overrides Sub OnClear()
        Max_v = 0
        If owner IsNot Nothing Then
            If owner.InDesign Then
                owner.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A removed element may have been the maximum, so a full rescan is needed. Removing 12 from 5,
    ''' 12, 3 drops Max_v to 5.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        Max_v = GetFullMaxVal()
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As BarGraphElement
        Get
            Return CType(MyBase.List(index), BarGraphElement)
        End Get
    End Property


    Public Overloads Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function


    Public Overloads Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function


    Public Overloads Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function


    Public Overloads Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function


    Public Overloads Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function


    Public Overloads Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function


    Public Overloads Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function


    Public Overloads Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function


    Public Overloads Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    ''' <summary>
    ''' Builds one descriptor per element, named "#0", "#1" and so on. The property grid therefore
    ''' lists each bar as its own expandable row instead of showing reflected collection members.
    ''' </summary>
    Public Overloads Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        'Create our collection of PropertyDescriptor-derived objects
        Dim pds As New PropertyDescriptorCollection(Nothing)

        For idx As Integer = 0 To List.Count - 1
            'Create a new BarGraphElementCollectionPropertyDescriptor object for each element in the collection
            Dim pd As New BarGraphElementCollectionPropertyDescriptor(Me, idx)

            'Add the descriptor to the collection
            pds.Add(pd)
        Next

        'Return the collection
        Return pds
    End Function


    ''' <summary>
    ''' Ignores the attribute filter and returns the same per-element descriptors.
    ''' </summary>
    Public Overloads Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return Me.GetProperties()
    End Function

    ''' <summary>
    ''' Every per-element descriptor reads from this collection, so the collection itself is the
    ''' property owner.
    ''' </summary>
    Public Overloads Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        'Just return this instance
        Return Me
    End Function


End Class

Friend Class BarGraphElementCollectionConverter
    Inherits ExpandableObjectConverter

    Private _myClassEG As BarGraphElementCollection

    ''' <summary>
    ''' For a string target, shows the fixed label "(Collection)" in the grid cell; every other
    ''' conversion goes to ExpandableObjectConverter, which supplies the expand arrow.
    ''' </summary>
    Public Overloads Overrides Function ConvertTo( _
      ByVal context As ITypeDescriptorContext, _
      ByVal culture As System.Globalization.CultureInfo, _
      ByVal value As Object, ByVal destinationType As Type) _
      As Object

        If destinationType Is GetType(System.String) _
            AndAlso TypeOf value Is BarGraphElementCollection Then
            _myClassEG = CType(value, BarGraphElementCollection)
            Return "(Collection)"
        End If

        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class

Public Class BarGraphElementCollectionPropertyDescriptor
    Inherits PropertyDescriptor

    'The collection on which this PropertyDescriptor operates
    Private collection As BarGraphElementCollection = Nothing
    'The index in the collection that this PropertyDescriptor targets
    Private index As Integer = -1

    'Custom Constructor (we need the collection and index when called upon later)
    Public Sub New(ByVal coll As BarGraphElementCollection, ByVal idx As Integer)
        'Call our base constructor passing along the name and no attributes
        MyBase.New(("#" & idx.ToString), Nothing)
        'Save our collection and index
        collection = coll
        ' The index is fixed here, so the descriptor always reads the element at that position in
        ' the collection.
        index = idx
    End Sub


    Public Overrides ReadOnly Property Attributes() As System.ComponentModel.AttributeCollection
        Get
            Return New AttributeCollection(Nothing)
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' Shows a one-based label, so the element at index 0 appears as "Bar1".
            Return "Bar" & (index + 1).ToString
        End Get
    End Property

    Public Overrides ReadOnly Property Description() As String
        Get
            Return "Bar" & (index + 1).ToString
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Matches the zero-based name passed to the base constructor, for example "#0" for the
            ' first element.
            Return "#" & index.ToString
        End Get
    End Property

    Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
        Return True
    End Function

    Public Overrides ReadOnly Property ComponentType() As System.Type
        Get
            Return collection.GetType
        End Get
    End Property

    Public Overrides Function GetValue(ByVal component As Object) As Object
        ' Ignores the component argument and reads straight from the stored collection at the
        ' stored index.
        Return collection(index)
    End Function

    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property PropertyType() As System.Type
        Get
            ' Uses the element's runtime type, so the grid applies that element's own converter
            ' and editors when the row is expanded.
            Return collection(index).GetType
        End Get
    End Property

    Public Overrides Sub ResetValue(ByVal component As Object)
        'Nothing...
    End Sub

    Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
        'Nothing...
    End Sub

    ''' <summary>
    ''' Returning True makes every element count as changed from its default, so none is skipped
    ''' during serialization.
    ''' </summary>
    Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
        Return True
    End Function

End Class

''' <summary>
''' Supplies the defaults for the three fill-color hooks of FillColorNoMouseManager: LemonChiffon
''' for A and B, and Wheat for C.
''' </summary>
Public Class GraphsFillColor
    Inherits FillColorNoMouseManager


    Protected Overrides Function DefaultFillColorA() As System.Drawing.Color
        Return Color.LemonChiffon
    End Function

    Protected Overrides Function DefaultFillColorB() As System.Drawing.Color
        Return Color.LemonChiffon
    End Function

    Protected Overrides Function DefaultFillColorC() As System.Drawing.Color
        Return Color.Wheat
    End Function
End Class

<System.ComponentModel.TypeConverter(GetType(LineGraphElementConverter))> _
Public Class LineGraphElement


    Dim _Text As String = ""
    <System.ComponentModel.DefaultValue("")> _
    Public Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            ' Assigns only when the text differs; no other side effect depends on the change.
            If _Text <> value Then
                _Text = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Fixed label that LineGraphElementConverter falls back to when Text is empty.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return "LineGraphElement"
    End Function

    Dim Color_v As Color = Color.Empty
    <System.ComponentModel.DefaultValue(GetType(Color), "Empty")> _
    Public Property Color() As Color
        Get
            Return Color_v
        End Get
        Set(ByVal value As Color)
            Color_v = value
        End Set
    End Property

    ''' <summary>
    ''' Each read creates a new Pen with rounded joins. Caps come from the owning LineGraph when one
    ''' is set, and default to DiamondAnchor otherwise.
    ''' </summary>
    Friend ReadOnly Property Pen() As Pen
        Get
            If owner IsNot Nothing Then
                Return New Pen(Color_v) With {.LineJoin = LineJoin.Round, .StartCap = owner.GetLineCap, .EndCap = owner.GetLineCap}
            Else
                Return New Pen(Color_v) With {.LineJoin = LineJoin.Round, .StartCap = LineCap.DiamondAnchor, .EndCap = LineCap.DiamondAnchor}
            End If
        End Get
    End Property

    ''' <summary>
    ''' Left as Nothing until assigned; Pen checks it before asking for the owner's line cap.
    ''' </summary>
    Friend owner As LineGraph = Nothing

    Dim Points_v As New LineGraphSubElementCollection
    ''' <summary>
    ''' Content visibility makes the designer serialize the points inside the collection rather than
    ''' assign a new collection, which suits this read-only property.
    ''' </summary>
    <System.ComponentModel.Description("Add lines in the LineGraphElementCollection using LineGraphElement.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Points() As LineGraphSubElementCollection
        Get
            Return Points_v
        End Get
    End Property

End Class
Friend Class LineGraphElementConverter
    Inherits System.ComponentModel.ExpandableObjectConverter

    Private _myClassEG As LineGraphElement

    Public Overloads Overrides Function ConvertTo( _
      ByVal context As ITypeDescriptorContext, _
      ByVal culture As System.Globalization.CultureInfo, _
      ByVal value As Object, ByVal destinationType As Type) _
      As Object

        If destinationType Is GetType(System.String) _
            AndAlso TypeOf value Is LineGraphElement Then
            _myClassEG = CType(value, LineGraphElement)
            ' Shows the line's Text when it is non-empty, otherwise "LineGraphElement". IIf
            ' evaluates both branches, which is harmless here because neither branch has side
            ' effects.
            Return IIf(_myClassEG.Text.Length > 0, _myClassEG.Text, _myClassEG.ToString())
        End If
        ' Non-string targets and other value types fall through to the expandable base converter.
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class


End Namespace
