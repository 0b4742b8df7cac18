' Holds the display settings for one grid column: name, content alignment, width, format string,
' header caption, header alignment and visibility. Each property simply reads and writes its own
' backing field, with no checks. The TypeConverter attribute links the class to
' ColumnInfoManagerConverter. That converter lets a property grid expand the object into its
' sub-properties and show the column name as the object's one-line summary.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Globalization

Imports System.ComponentModel.Design.Serialization
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Security.Permissions

Namespace HisabSys.Controls
    <Description("Table related specifications."), _
     TypeConverterAttribute(GetType(ColumnInfoManagerConverter))> _
Public Class ColumnInfoManager
        ''' <summary>
        ''' These initial values must match the DefaultValue attributes on the matching properties;
        ''' if one differs, a fresh instance looks modified to the designer and the value gets
        ''' serialized.
        ''' </summary>
        Private ColumnName_v As String = ""
        Private ColumnAlign_v As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet
        Private ColumnWidth_v As Integer = 100
        Private ColumnFormat_v As String = ""
        Private HeaderText_v As String = ""
        Private HeaderAlign_v As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet
        Private Visible_v As Boolean = True

        <Description("Column name.")> _
        <DefaultValue("")> _
        Public Property ColumnName() As String
            Get
                Return ColumnName_v
            End Get
            Set(ByVal value As String)
                ColumnName_v = value
            End Set
        End Property

        <Description("Column content aligmnent.")> _
        <DefaultValue(GetType(DataGridViewContentAlignment), "NotSet")> _
        Public Property ColumnAlign() As DataGridViewContentAlignment
            Get
                Return ColumnAlign_v
            End Get
            Set(ByVal value As DataGridViewContentAlignment)
                ColumnAlign_v = value
            End Set
        End Property

        ''' <summary>
        ''' No range check is made, so zero or negative widths are stored exactly as given.
        ''' </summary>
        <Description("ColumnWidth.")> _
        <DefaultValue(100)> _
        Public Property ColumnWidth() As Integer
            Get
                Return ColumnWidth_v
            End Get
            Set(ByVal value As Integer)
                ColumnWidth_v = value
            End Set
        End Property

        ''' <summary>
        ''' Kept as an empty string by default rather than Nothing, matching its DefaultValue.
        ''' </summary>
        <Description("Format of the Column.")> _
        <DefaultValue("")> _
        Public Property ColumnFormat() As String
            Get
                Return ColumnFormat_v
            End Get
            Set(ByVal value As String)
                ColumnFormat_v = value
            End Set
        End Property

        <Description("Column header caption.")> _
        <DefaultValue("")> _
        Public Property HeaderText() As String
            Get
                Return HeaderText_v
            End Get
            Set(ByVal value As String)
                HeaderText_v = value
            End Set
        End Property

        <Description("Column header caption aligmnent.")> _
        <DefaultValue(GetType(DataGridViewContentAlignment), "NotSet")> _
        Public Property HeaderAlign() As DataGridViewContentAlignment
            Get
                Return HeaderAlign_v
            End Get
            Set(ByVal value As DataGridViewContentAlignment)
                HeaderAlign_v = value
            End Set
        End Property

        <Description("Visibility of the Column.")> _
        <DefaultValue(True)> _
        Public Property Visible() As Boolean
            Get
                Return Visible_v
            End Get
            Set(ByVal value As Boolean)
                Visible_v = value
            End Set
        End Property
    End Class

    Class ColumnInfoManagerConverter
        Inherits ExpandableObjectConverter

        ''' <summary>
        ''' Only written inside ConvertTo and read right after, so it just keeps a reference to the
        ''' most recently converted object.
        ''' </summary>
        Private _myClassEG As ColumnInfoManager

        Sub New()

        End Sub
        ''' <summary>
        ''' Only a string conversion of a ColumnInfoManager is handled here, and it returns
        ''' ColumnName; a column with no name therefore shows an empty summary.
        ''' </summary>
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If destinationType Is GetType(String) AndAlso TypeOf (value) Is ColumnInfoManager Then
                _myClassEG = CType(value, ColumnInfoManager)
                Return _myClassEG.ColumnName
            Else
                ' Other target types and values that are not ColumnInfoManager objects, Nothing
                ' included, go to the ExpandableObjectConverter behavior.
                Return MyBase.ConvertTo(context, culture, value, _
                destinationType)
            End If
        End Function
    End Class
End Namespace
