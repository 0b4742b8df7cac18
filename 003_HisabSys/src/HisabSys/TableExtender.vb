Imports System.ComponentModel

Namespace HisabSys

''' <summary>
''' Three free-text settings for related tables, in the forms shown by each Description. Fields
''' start as "" to match DefaultValue(""), so untouched values are not serialized.
''' </summary>
<Description("Multi tables related management like item,itemtran.")> _
<TypeConverterAttribute(GetType(TableExtenderConverter))> _
Public Class TableExtender

    <Description("e.g.: item.descript,item.unit_rela")> _
    <DefaultValue("")> _
    Public Property FieldList() As String
        Get
            Return FieldList_v
        End Get
        Set(ByVal value As String)
            FieldList_v = value
        End Set
    End Property
    Dim FieldList_v As String = ""

    <Description("e.g.: item,itemtran")> _
    <DefaultValue("")> _
    Public Property TableName() As String
        Get
            Return TableName_v
        End Get
        Set(ByVal value As String)
            TableName_v = value
        End Set
    End Property
    Dim TableName_v As String = ""

    <Description("e.g.: galdatec.itemno=item.itemno")> _
    <DefaultValue("")> _
    Public Property Relation() As String
        Get
            Return Relation_v
        End Get
        Set(ByVal value As String)
            Relation_v = value
        End Set
    End Property
    Dim Relation_v As String = ""

End Class
End Namespace
