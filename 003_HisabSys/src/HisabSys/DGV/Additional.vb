' Defines settings objects that a grid's designer edits. SumColumn holds the format and field
' choice for one summed column and raises SumColumnChanged whenever a setting changes. It also
' keeps per-row values keyed by row index, which are written only through Friend members.
' SumColumnConverter lets the property grid expand a SumColumn into its own properties.
' ConditionalNullStyle reuses ConditionalStyle but hides its condition and apply options from the
' property browser.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports System.Windows.Forms.Design

Namespace HisabSys.DGV

#Region "Sum column related classes"


<TypeConverter(GetType(SumColumnConverter)),
Description("Cell formatting unit(s) of specified FieldName to be used as field for summation. Field value must contain number.")>
Public Class SumColumn
    ''' <summary>
    ''' The event carries no arguments, so listeners must re-read the object to learn which setting
    ''' changed.
    ''' </summary>
    Public Event SumColumnChanged()
    Protected Overridable Sub OnSumColumnChanged()
        RaiseEvent SumColumnChanged()
    End Sub

    ''' <summary>
    ''' "F02" is a standard .NET fixed-point format with two decimals, so 1234.5 is shown as
    ''' "1234.50".
    ''' </summary>
    Private m_formatString As String = "F02"
    <Browsable(True), Category("Format"), DefaultValue("F02")>
    Public Property Format As String
        Get
            Return m_formatString
        End Get
        Set(value As String)
            m_formatString = value
            ' The value is stored before the event is raised, so handlers already see the new
            ' setting; every setter here follows the same order.
            OnSumColumnChanged()
        End Set
    End Property

    Private m_Bold As Boolean
    <Browsable(True), DefaultValue(False), Category("Format")>
    Public Property Bold As Boolean
        Get
            Return m_Bold
        End Get
        Set(value As Boolean)
            m_Bold = value
            OnSumColumnChanged()
        End Set
    End Property

    Private Italic_v As Boolean
    <Browsable(True), DefaultValue(False), Category("Format")>
    Public Property Italic As Boolean
        Get
            Return Italic_v
        End Get
        Set(value As Boolean)
            Italic_v = value
            OnSumColumnChanged()
        End Set
    End Property

    Private CalcWith_v As String = ""
    <Browsable(True), DefaultValue(""), Category("Field")>
    Public Property MultiplyBy As String
        Get
            Return CalcWith_v
        End Get
        Set(value As String)
            CalcWith_v = value
            OnSumColumnChanged()
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing rather than "", and ToString treats both the same way.
    ''' </summary>
    Private FieldName_v As String
    <Browsable(True), DefaultValue(""), Category("Field")>
    Public Property FieldName As String
        Get
            Return FieldName_v
        End Get
        Set(value As String)
            FieldName_v = value
            OnSumColumnChanged()
        End Set
    End Property

    ''' <summary>
    ''' Being Friend, this field can be written directly within the assembly without raising
    ''' SumColumnChanged.
    ''' </summary>
    Friend Result_v As Object
    <Browsable(False), DefaultValue(""), Category("Result")>
    Public ReadOnly Property Result As Object
        Get
            Return Result_v
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' Falls back to "SumColumn" so a designer list still shows a label before FieldName is
        ' set.
        Return If(String.IsNullOrEmpty(FieldName_v), "SumColumn", FieldName_v)
    End Function

    ''' <summary>
    ''' Stays Nothing until RowSumClear or RowSumAdd runs, which is why RowSumCount can report -1
    ''' (never filled) apart from 0 (filled, then emptied).
    ''' </summary>
    Private _dRowSum As SortedDictionary(Of Integer, Object) = Nothing

    Public ReadOnly Property RowSumCollection As SortedDictionary(Of Integer, Object)
        Get
            Return _dRowSum
        End Get
    End Property

    Public ReadOnly Property RowSumCount As Integer
        Get
            If _dRowSum Is Nothing Then Return -1
            Return _dRowSum.Count
        End Get
    End Property

    ''' <summary>
    ''' Assigns a new dictionary instead of clearing the old one, so a dictionary previously
    ''' obtained from RowSumCollection keeps its entries.
    ''' </summary>
    Friend Sub RowSumClear()
        _dRowSum = New SortedDictionary(Of Integer, Object)
    End Sub

    ''' <summary>
    ''' As the default property, instance(5) = value adds row 5. The dictionary is created on first
    ''' use, and because Add is used, assigning the same row twice throws ArgumentException.
    ''' </summary>
    Default Friend WriteOnly Property RowSumAdd(ByVal RowIndex As Integer) As Object
        Set(value As Object)
            If _dRowSum Is Nothing Then _dRowSum = New SortedDictionary(Of Integer, Object)
            _dRowSum.Add(RowIndex, value)
        End Set
    End Property

    ''' <summary>
    ''' RowSumClear or RowSumAdd must have run first, because _dRowSum is read here without a
    ''' Nothing check. A missing row yields -1, which cannot be told apart from a stored value of
    ''' -1.
    ''' </summary>
    Friend Function RowSumGetResult(RowIndex As Integer) As Object
        If _dRowSum.ContainsKey(RowIndex) Then
            Dim _dRowSumValues = _dRowSum.Values
            Return _dRowSum(RowIndex)
        Else
            Return -1
        End If
    End Function

End Class

Class SumColumnConverter
    Inherits TypeConverter

    Public Overrides Function GetPropertiesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Describes the SumColumn type instead of the passed value, and does not apply the attributes
    ''' filter the caller supplies.
    ''' </summary>
    Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributes() As Attribute) As PropertyDescriptorCollection
        Return TypeDescriptor.GetProperties(GetType(SumColumn))
    End Function

End Class
#End Region

#Region "ConditionalNullStyle"

''' <summary>
''' Each member is shadowed only to add Browsable(False), and it still passes through to the base.
''' Code holding the object as ConditionalStyle therefore reaches the base members unchanged.
''' </summary>
Public Class ConditionalNullStyle
    Inherits ConditionalStyle
    <Browsable(False)>
    Public Shadows Property ConditionOperator() As eDGVCondOperator
        Get
            Return MyBase.ConditionOperator
        End Get
        Set(ByVal value As eDGVCondOperator)
            MyBase.ConditionOperator = value
        End Set
    End Property
    <Browsable(False)>
    Public Shadows Property [Condition]() As [String]
        Get
            Return MyBase.Condition
        End Get
        Set(ByVal value As [String])
            MyBase.Condition = value
        End Set
    End Property

    <Browsable(False)>
    Public Shadows Property TextAppend() As [Boolean]
        Get
            Return MyBase.TextAppend
        End Get
        Set(ByVal value As [Boolean])
            MyBase.TextAppend = value
        End Set
    End Property


    <Browsable(False)>
    Public Shadows Property PrefixSufix() As eDGVCondPrefSuf
        Get
            Return MyBase.PrefixSufix
        End Get
        Set(ByVal value As eDGVCondPrefSuf)
            MyBase.PrefixSufix = value
        End Set
    End Property

    <Browsable(False)>
    Public Shadows Property BackColorApply() As eDGVCondApply
        Get
            Return MyBase.BackColorApply
        End Get
        Set(ByVal value As eDGVCondApply)
            MyBase.BackColorApply = value
        End Set
    End Property
    <Browsable(False)>
    Public Shadows Property ForeColorApply() As eDGVCondApply
        Get
            Return MyBase.ForeColorApply
        End Get
        Set(ByVal value As eDGVCondApply)
            MyBase.ForeColorApply = value
        End Set
    End Property
    <Browsable(False)>
    Public Shadows Property FontApply() As eDGVCondApply
        Get
            Return MyBase.FontApply
        End Get
        Set(ByVal value As eDGVCondApply)
            MyBase.FontApply = value
        End Set
    End Property

End Class

#End Region

End Namespace
