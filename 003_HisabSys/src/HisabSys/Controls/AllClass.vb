' Holds the settings for reading one table as designer-editable properties: table name, key field
' and whether its value is text, display fields, a filter expression and sort direction. The
' attached converter lets the property grid expand the object into these fields. In collapsed form
' it shows a one-line summary telling only whether a filter is set.
Imports System.ComponentModel

Namespace HisabSys.Controls
<Description("Table related specifications."), _
TypeConverter(GetType(TableInfoManagerConverter))> _
Public Class TableInfoManager
    ''' <summary>
    ''' Fields start as empty strings to match each DefaultValue(""), so the designer does not
    ''' serialize an untouched instance.
    ''' </summary>
    Private TableName_v As String = ""
    <Description("Table name."), DefaultValue("")> _
    Public Property TableName() As String
        Get
            Return Me.TableName_v
        End Get
        Set(ByVal Value As String)
            Me.TableName_v = Value
        End Set
    End Property
    Private KeyField_v As String = ""
    <Description("KeyField name of the table."), _
    DefaultValue("")> _
    Public Property KeyField() As String
        Get
            Return Me.KeyField_v
        End Get
        Set(ByVal Value As String)
            Me.KeyField_v = Value
        End Set
    End Property
    Private KeyValueString_v As Boolean = False
    <Description("True - The value of KeyField is String else Integer."), _
    DefaultValue(False)> _
    Public Property KeyValueString() As Boolean
        Get
            Return Me.KeyValueString_v
        End Get
        Set(ByVal Value As Boolean)
            Me.KeyValueString_v = Value
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the property grid. True only when ModuleSystem.IsEmpty reports all three of
    ''' TableName, KeyField and DisplayField as empty. Filter and ordering are ignored, and And
    ''' evaluates all three checks without short-circuiting.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property IsEmpty() As Boolean
        Get
            Return ModuleSystem.IsEmpty(Me.TableName) And ModuleSystem.IsEmpty(Me.KeyField) And ModuleSystem.IsEmpty(Me.DisplayField)
        End Get
    End Property
    Private Filter_v As String = ""
    <Description("e.g. route='PANSKURA'"), DefaultValue("")> _
    Public Property Filter() As String
        Get
            Return Me.Filter_v
        End Get
        Set(ByVal Value As String)
            Me.Filter_v = Value
        End Set
    End Property
    Private DisplayField_v As String = ""
    <Description("e.g.: descript, unit_rela AS rela"), _
    DefaultValue("")> _
    Public Property DisplayField() As String
        Get
            Return Me.DisplayField_v
        End Get
        Set(ByVal Value As String)
            Me.DisplayField_v = Value
        End Set
    End Property
    Private OrderAscending_v As Boolean = True
    <Description("True - ASC, False - DESC"), _
    DefaultValue(True)> _
    Public Property OrderAscending() As Boolean
        Get
            Return Me.OrderAscending_v
        End Get
        Set(ByVal Value As Boolean)
            Me.OrderAscending_v = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the direction keyword padded with a space on each side, " ASC " when OrderAscending
    ''' is True and " DESC " otherwise, so it can be concatenated between other text without extra
    ''' separators.
    ''' </summary>
    Public Function GetOrder() As String
        Return IIf(Me.OrderAscending, " ASC ", " DESC ")
    End Function
End Class
Friend Class TableInfoManagerConverter
    Inherits ExpandableObjectConverter
    ''' <summary>
    ''' Holds the instance being converted; it is read only within the same ConvertTo call.
    ''' </summary>
    Private _myClassEG As TableInfoManager
    ''' <summary>
    ''' For a string target with a TableInfoManager value this yields the collapsed summary: any
    ''' non-empty Filter gives "Filter: Yes" and an empty one "Filter: No". Every other request goes
    ''' to the expandable base converter.
    ''' </summary>
    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(String) Then
            If TypeOf (value) Is TableInfoManager Then
                _myClassEG = CType(value, TableInfoManager)
                Return "Filter: " + IIf(_myClassEG.Filter.Length > 0, "Yes", "No")

            End If
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class
End Namespace
