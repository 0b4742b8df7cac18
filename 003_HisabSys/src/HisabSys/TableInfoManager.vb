Imports System.ComponentModel

Namespace HisabSys

''' <summary>
''' Table query settings: fields, virtual fields, filter, sort order and an extender for related
''' tables. Every string starts as "".
''' </summary>
<Description("Table related specifications.")> _
<TypeConverterAttribute(GetType(TableInfoManagerConverter))> _
Public Class TableInfoManager

    <Description("e.g. (Qty+Free_Qty) AS TotQty OR (table.Qty+table.Free_Qty) AS TotQty ")> _
    <DefaultValue("")> _
    Public Property FieldsVirtual() As String
        Get
            Return FieldsVirtual_v
        End Get
        Set(ByVal value As String)
            FieldsVirtual_v = value
        End Set
    End Property
    Dim FieldsVirtual_v As String = ""

    <Description("e.g. route='PANSKURA'")> _
    <DefaultValue("")> _
    Public Property Filter() As String
        Get
            Return Filter_v
        End Get
        Set(ByVal value As String)
            Filter_v = value
        End Set
    End Property
    Dim Filter_v As String = ""

    <Description("e.g.: descript, unit_rela AS rela")> _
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

    <Description("e.g.: route")> _
    <DefaultValue("")> _
    Public Property Order() As String
        Get
            Return Order_v
        End Get
        Set(ByVal value As String)
            Order_v = value
        End Set
    End Property
    Dim Order_v As String = ""

    ''' <summary>
    ''' Order "route" with OrderAscending False gives " ORDER BY route DESC ". The surrounding
    ''' spaces let it be appended directly. An empty Order gives "" and OrderAscending is ignored.
    ''' Order is inserted exactly as written.
    ''' </summary>
    Public Function GetOrder() As String
        If Me.Order.Length > 0 Then
            Return " ORDER BY " + Me.Order + IIf(Me.OrderAscending, " ASC ", " DESC ")
        Else
            Return ""
        End If
    End Function

    <Description("True - ASC, False - DESC")> _
    <DefaultValue(True)> _
    Public Property OrderAscending() As Boolean
        Get
            Return OrderAscending_v
        End Get
        Set(ByVal value As Boolean)
            OrderAscending_v = value
        End Set
    End Property
    Dim OrderAscending_v As Boolean = True

    ''' <summary>
    ''' Content serialization makes the designer write the extender's own properties into the form
    ''' code rather than replacing the object. The field is created up front, so it is Nothing only
    ''' if assigned Nothing.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property Extender() As TableExtender
        Get
            Return TableExtender_v
        End Get
        Set(ByVal value As TableExtender)
            TableExtender_v = value
        End Set
    End Property
    Dim TableExtender_v As TableExtender = New TableExtender

End Class

End Namespace
