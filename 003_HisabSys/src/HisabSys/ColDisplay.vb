' Holds one set of column display settings for a grid as strings, booleans and two mode
' enumerations. Setting most of them raises ColDisplayChanged so that a listener can reapply them.
' DisplayList, CaptionList, WidthList, FormatList and InvisibleWhenWidth1 raise the event on every
' assignment, even when the value is the same. SortMode and SortModeList raise it only when the
' value differs. DisplayColsRearrangeAlways, the wrap settings and the image lists are stored
' without raising it. ColumnDisplayConverter lets a property grid show the object collapsed as its
' DisplayList text and expand it into these members.
Namespace HisabSys

#Region "ColDisplay Class"
  ''' <summary>
  ''' The converter attribute binds designer display to ColumnDisplayConverter, so a property grid
  ''' shows this object as an expandable node.
  ''' </summary>
  <System.ComponentModel.TypeConverter(GetType(ColumnDisplayConverter))>
  Public Class ColDisplay
    ''' <summary>
    ''' The event carries no arguments, so a handler must reread every property it cares about to
    ''' learn what changed.
    ''' </summary>
    Public Event ColDisplayChanged()
    Protected Overridable Sub OnColDisplayChanged()
      RaiseEvent ColDisplayChanged()
    End Sub

    ' DisplayList
    Private DisplayList_v As String = ""
    ''' <summary>
    ''' NotifyParentProperty makes an edit here count as a change to the owning property, and
    ''' RefreshProperties.All makes the grid requery every member; together they keep the collapsed
    ''' text, which is this value, current.
    ''' </summary>
    <System.ComponentModel.NotifyParentProperty(True)>
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)>
    <System.ComponentModel.DefaultValue("")>
    Public Property DisplayList() As String
      Get
        Return DisplayList_v
      End Get
      Set(value As String)
        DisplayList_v = value
        OnColDisplayChanged()
      End Set
    End Property

    ''' <summary>
    ''' Assigning this does not raise ColDisplayChanged, so listeners are not told when it changes.
    ''' </summary>
    Private DisplayColsRearrangeAlways_v As Boolean = False
    <System.ComponentModel.DefaultValue(False)>
    Public Property DisplayColsRearrangeAlways() As Boolean
      Get
        Return DisplayColsRearrangeAlways_v
      End Get
      Set(value As Boolean)
        DisplayColsRearrangeAlways_v = value
      End Set
    End Property

    ' CaptionList
    Private CaptionList_v As String = ""
    <System.ComponentModel.DefaultValue("")>
    Public Property CaptionList() As String
      Get
        Return CaptionList_v
      End Get
      Set(value As String)
        CaptionList_v = value
        OnColDisplayChanged()
      End Set
    End Property

    ' WidthList
    Private WidthList_v As String = ""
    <System.ComponentModel.Category("ColDisplay"), System.ComponentModel.DefaultValue("")>
    Public Property WidthList() As String
      Get
        Return WidthList_v
      End Get
      Set(value As String)
        WidthList_v = value
        OnColDisplayChanged()
      End Set
    End Property

    ' FormatList
    Private FormatList_v As String = ""
    <System.ComponentModel.Category("ColDisplay"), System.ComponentModel.DefaultValue("")>
    Public Property FormatList() As String
      Get
        Return FormatList_v
      End Get
      Set(value As String)
        FormatList_v = value
        OnColDisplayChanged()
      End Set
    End Property

    ' InvisibleWhenWidth1
    Private InvisibleWhenWidth1_v As Boolean = True
    ''' <summary>
    ''' This class only stores the flag and raises the event; applying the width-based hiding the
    ''' Description mentions is left to whoever handles ColDisplayChanged.
    ''' </summary>
    <System.ComponentModel.Category("ColDisplay"),
     System.ComponentModel.DefaultValue(True),
     System.ComponentModel.Description("True - Col. width 1 or less causes invisible by set similar ForeColor, SelectionForeColor")>
    Public Property InvisibleWhenWidth1() As Boolean
      Get
        Return InvisibleWhenWidth1_v
      End Get
      Set(value As Boolean)
        InvisibleWhenWidth1_v = value
        OnColDisplayChanged()
      End Set
    End Property

#Region "SortMode"
    ''' <summary>
    ''' DefaultValue gives the enum type and member name as text for the designer to parse; it has
    ''' to match the SortAllCols initializer of SortMode_v, or the designer would treat the real
    ''' default as a change.
    ''' </summary>
    <System.ComponentModel.Category("ColDisplay"),
    System.ComponentModel.DefaultValue(GetType(eDvgColSorting),
    "SortAllCols"),
    System.ComponentModel.Description("Col. Sort Mode.")>
    Public Property SortMode() As eDvgColSorting
      Get
        Return SortMode_v
      End Get
      Set(ByVal value As eDvgColSorting)
        ' The early return on an equal value keeps repeated assignments of the same mode from
        ' firing ColDisplayChanged.
        If SortMode_v = value Then Exit Property
        SortMode_v = value
        OnColDisplayChanged()
      End Set
    End Property
    Private SortMode_v As eDvgColSorting = eDvgColSorting.SortAllCols

    <System.ComponentModel.Category("ColDisplay"), System.ComponentModel.DefaultValue("")>
    Public Property SortModeList() As String
      Get
        Return SortModeList_v
      End Get
      Set(ByVal value As String)
        If SortModeList_v = value Then Exit Property
        SortModeList_v = value
        OnColDisplayChanged()
      End Set
    End Property
    Private SortModeList_v As String = ""
#End Region ' SortMode

#Region "WrapTextMode"
    <System.ComponentModel.Category("ColDisplay"),
     System.ComponentModel.DefaultValue(GetType(eDvgWrapMode),
     "NoWrapAllCols"),
     System.ComponentModel.Description("Col. Wrap Mode.")>
    Public Property WrapTextMode() As eDvgWrapMode
      Get
        Return WrapTextMode_v
      End Get
      Set(ByVal value As eDvgWrapMode)
        ' Unlike SortMode, a change here is stored without raising ColDisplayChanged.
        If WrapTextMode_v = value Then Exit Property
        WrapTextMode_v = value
      End Set
    End Property
    Private WrapTextMode_v As eDvgWrapMode = eDvgWrapMode.NoWrapAllCols

    <System.ComponentModel.Category("ColDisplay"), System.ComponentModel.DefaultValue("")>
    Public Property WrapModeList() As String
      Get
        Return WrapModeList_v
      End Get
      Set(ByVal value As String)
        If WrapModeList_v = value Then Exit Property
        WrapModeList_v = value
      End Set
    End Property
    Private WrapModeList_v As String = ""
#End Region ' WrapTextMode

    '=============================================================================================
    ' ImageList
    <System.ComponentModel.DefaultValue("")>
    Public Property ImageBsFieldList() As String
      Get
        Return ImageBsFieldList_v
      End Get
      Set(ByVal value As String)
        ' This has the same equal-value guard as the sort settings, but the image settings never
        ' raise ColDisplayChanged.
        If ImageBsFieldList_v = value Then Exit Property
        ImageBsFieldList_v = value
      End Set
    End Property : Private ImageBsFieldList_v As String = ""


    <System.ComponentModel.DefaultValue("")>
    Public Property ImageColList() As String
      Get
        Return ImageColList_v
      End Get
      Set(ByVal value As String)
        If ImageColList_v = value Then Exit Property
        ImageColList_v = value
      End Set
    End Property : Private ImageColList_v As String = ""

  End Class

  Friend Class ColumnDisplayConverter : Inherits System.ComponentModel.ExpandableObjectConverter
    ''' <summary>
    ''' This holds the instance most recently converted to a string and is overwritten on each such
    ''' conversion.
    ''' </summary>
    Dim _myClassEG As ColDisplay
    Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destType As System.Type) As Object
      ' Only a ColDisplay going to String is handled here, and its text is just DisplayList, so an
      ' empty list shows as an empty string. Every other source or target type goes to the base
      ' converter.
      If destType Is GetType(String) AndAlso TypeOf value Is ColDisplay Then
        _myClassEG = DirectCast(value, ColDisplay)

        Return _myClassEG.DisplayList
      End If

      Return MyBase.ConvertTo(context, culture, value, destType)
    End Function
  End Class

#End Region

End Namespace
