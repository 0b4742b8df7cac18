' Supplies the designer for BindControlSp and the rule objects used to replace a bound value. The
' designer adds its own smart-tag action list when it is initialized. ReplaceValue pairs an
' operator and a condition string with a Text described as shown in place of the value, and
' IsConditioned tests a value against that pair. ReplaceValueConverter shows a rule in the
' property grid as its Condition text. ReplaceValueCollection holds the rules in a typed
' CollectionBase and rejects other item types in OnValidate, while its converter always displays
' "(Collection)".
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports HisabSys.oLIB
Imports HisabSys.oLIB.Dates
Namespace HisabSys

Public Class BindControlSpDesigner
    Inherits ControlDesigner
    ''' <summary>
    ''' Set from MyBase.Control in Initialize, so it stays Nothing until Initialize runs.
    ''' </summary>
    Private __bindSp As BindControlSp
    Private __bindSpActionList As BindControlSpActionList

    ''' <summary>
    ''' Returns the base collection unchanged, which is the same collection Initialize appends this
    ''' designer's list to.
    ''' </summary>
    Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
        Get
            Return MyBase.ActionLists
        End Get
    End Property
    ''' <summary>
    ''' MyBase.Initialize must run first so that MyBase.Control is set before the cast. The new
    ''' action list is then added to the base collection, so it shows alongside the base entries.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal component As IComponent)
        MyBase.Initialize(component)
        Me.__bindSp = CType(MyBase.Control, BindControlSp)
        Me.__bindSpActionList = New BindControlSpActionList(component)
        Me.ActionLists.Add(__bindSpActionList)
    End Sub
    Public Overrides Function CanBeParentedTo(parentDesigner As IDesigner) As Boolean
        Return MyBase.CanBeParentedTo(parentDesigner)
    End Function
End Class

''' <summary>
''' One replacement rule: an operator and a condition string that IsConditioned checks a value
''' against, plus the Text to use for that value.
''' </summary>
<TypeConverter(GetType(ReplaceValueConverter))>
<Description("A specific matching value/string to be used to replace the current bind-value. It is the unit of ReplaceValueCollection.")>
Public Class ReplaceValue
    Private ConditionOperator_v As eDGVCondOperator = eDGVCondOperator.Equal
    ''' <summary>
    ''' This field has no initializer, so it stays Nothing until assigned, even though the
    ''' property's DefaultValue is "". The string and numeric branches of the Equal case treat a
    ''' Condition of Nothing as blank.
    ''' </summary>
    Private Condition_v As String
    ''' <summary>
    ''' Starts as "", matching its DefaultValue, unlike Condition_v.
    ''' </summary>
    Private Text_v As String = ""


    <Category("Condition"), DefaultValue(GetType(eDGVCondOperator), "Equal")>
    Property ConditionOperator() As eDGVCondOperator
        Get
            Return Me.ConditionOperator_v
        End Get
        Set(ByVal value As eDGVCondOperator)
            Me.ConditionOperator_v = value
        End Set
    End Property
    <Category("Condition"), DefaultValue(""), Editor(GetType(System.ComponentModel.Design.MultilineStringEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Property Condition() As String
        Get
            ' For the four operators that take no operand, the stored Condition_v is hidden and a
            ' fixed word is returned, so any reader of Condition, ReplaceValueConverter included,
            ' sees that word. The stored text is kept and comes back if the operator changes.
            Select Case Me.ConditionOperator
                Case eDGVCondOperator.Empty
                    Return "Empty"
                Case eDGVCondOperator.NotEmpty
                    Return "NotEmpty"
                Case eDGVCondOperator.IsOddNumber
                    Return "OddNumber"
                Case eDGVCondOperator.IsEvenNumber
                    Return "EvenNumber"

            End Select
            Return Me.Condition_v
        End Get
        Set(ByVal value As String)
            Me.Condition_v = value
        End Set
    End Property
    <Category("Text"), Description("Display this text in place of value."), DefaultValue("")>
    Property Text() As String
        Get
            Return Me.Text_v
        End Get
        Set(ByVal value As String)
            Me.Text_v = value
        End Set
    End Property
    ''' <summary>
    ''' Returns False for Nothing and for any case that does not match. For a Date value, the
    ''' condition text is parsed once with CTOD, its time part is dropped, and each date branch
    ''' compares TTOD(value) with that date. Other values are compared late-bound against the
    ''' Condition string.
    ''' </summary>
    Friend Function IsConditioned(ByVal value As Object) As Boolean
        'Contained for valid types
        Dim ret As Boolean = False
        If value Is Nothing Then Return ret

        Dim IsDate = TypeOf value Is Date
        Dim dval As Date = Date.MinValue
        If IsDate Then dval = Dates.Convert.CTOD(Me.Condition).Date

        Dim IsString = TypeOf value Is String
        Select Case Me.ConditionOperator
            Case eDGVCondOperator.Less
                If IsDate Then
                    ret = (TTOD(value) < dval)
                Else
                    ret = (value < Me.Condition)
                End If
            Case eDGVCondOperator.LessEqual
                If IsDate Then
                    ret = (TTOD(value) <= dval)
                Else
                    ret = (value <= Me.Condition)
                End If
            Case eDGVCondOperator.Greater
                If IsDate Then
                    ret = (TTOD(value) > dval)
                Else
                    ret = (value > Me.Condition)
                End If
            Case eDGVCondOperator.GreaterEqual
                If IsDate Then
                    ret = (TTOD(value) >= dval)
                Else
                    ret = (value >= Me.Condition)
                End If

            ' For strings this is a trimmed, case-insensitive substring test: "Hello World"
            ' against the condition "world" contains it, so the result is False.
            Case eDGVCondOperator.NotEqual
                If IsDate Then
                    ret = (TTOD(value) <> dval)
                Else
                    If IsString Then
                        ret = Not value.ToString.ToLower.Trim.Contains(Me.Condition.ToString.ToLower.Trim)
                    Else
                        ret = value <> Me.Condition
                    End If
                End If
            ' For non-date values, DBNull gives False and a blank or whitespace-only value gives
            ' True.
            Case eDGVCondOperator.Empty
                If IsDate Then
                    If String.IsNullOrWhiteSpace(value.ToString) Then ret = Not IsDBNull(value)
                Else
                    If Not IsDBNull(value) AndAlso String.IsNullOrWhiteSpace(value) Then ret = Not IsDBNull(value)
                End If
            Case eDGVCondOperator.NotEmpty
                If IsDate Then
                    ret = Not String.IsNullOrWhiteSpace(TTOD(value).ToString)
                Else
                    ret = Not IsDBNull(value) AndAlso Not String.IsNullOrWhiteSpace(value)
                End If
            ' Dates are tested on the parity of their year. Other values are tested only when they
            ' are non-blank and numeric: 7 Mod 2 = 1 gives True, while text such as "abc" leaves
            ' the result False.
            Case eDGVCondOperator.IsOddNumber
                If IsDate Then
                    If Not IsDBNull(value) Then
                        Dim iyy As Integer = TTOD(value).Year
                        ret = iyy Mod 2 <> 0
                    Else
                        ret = False
                    End If
                Else
                    If Not IsDBNull(value) AndAlso Not String.IsNullOrWhiteSpace(value) Then
                        If IsNumeric(value) Then
                            ret = value Mod 2 <> 0
                        End If
                    End If
                End If
            ' Mirrors IsOddNumber: a numeric 8 gives 8 Mod 2 = 0 and True, while DBNull, blank and
            ' non-numeric values give False.
            Case eDGVCondOperator.IsEvenNumber
                If IsDate Then
                    If Not IsDBNull(value) Then
                        Dim iyy As Integer = TTOD(value).Year
                        ret = iyy Mod 2 = 0
                    End If
                Else
                    If Not IsDBNull(value) AndAlso Not String.IsNullOrWhiteSpace(value) Then
                        If IsNumeric(value) Then
                            ret = value Mod 2 = 0
                        End If
                    End If
                End If
            ' Equal is also the fallback for any operator not listed above.
            Case Else 'eDGVCondOperator.Equal
                If TypeOf value Is Date Then
                    ret = IsSameDate(CDate(value), Me.Condition)
                ElseIf TypeOf value Is String Then
                    ' A comma in the condition switches to VFP.IsInList, with both sides
                    ' lowercased and trimmed. Without a comma, strings match when they are equal
                    ' after trimming and lowercasing, so " Paid " equals "paid". A Nothing
                    ' condition is treated as blank.
                    If If(Me.Condition, "").Contains(",") Then
                        ret = VFP.IsInList(value.ToString.ToLower.Trim, Me.Condition.ToString.ToLower.Trim)
                    Else
                        ret = value.ToString.ToLower.Trim = If(Me.Condition, "").ToLower.Trim

                    End If
                ElseIf TypeOf value Is Boolean Then
                    ret = value = Me.Condition
                Else
                    ' Numeric values are compared with Val of the condition, which reads the
                    ' leading number. The condition "12 kg" gives 12, and a blank or Nothing
                    ' condition gives 0, so a value of 0 matches it.
                    If IsNumeric(value) Then
                        ret = value = Val(If(Me.Condition, ""))
                    Else
                        ret = value = Me.Condition
                    End If
                End If
        End Select
        Return ret
    End Function
End Class
''' <summary>
''' Lets the property grid show a ReplaceValue row as its Condition text, which is the fixed word
''' for the four operand-free operators. Every other conversion uses the expandable base behaviour.
''' </summary>
Friend Class ReplaceValueConverter
    Inherits ExpandableObjectConverter
    Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destType As System.Type) As Object
        If destType Is GetType(String) AndAlso TypeOf value Is ReplaceValue Then
            Dim rev As ReplaceValue = DirectCast(value, ReplaceValue)
            Return rev.Condition
        End If
        Return MyBase.ConvertTo(context, culture, value, destType) 'remember the base include more content
    End Function

End Class
''' <summary>
''' Typed wrapper over CollectionBase's inner List. Add, Insert, Remove, IndexOf and Contains pass
''' straight through to List, so OnValidate runs before each insert, set and removal.
''' </summary>
<TypeConverter(GetType(ReplaceValueCollectionConverter))>
<Description("The collection of matching replace value(s)/string for the current bind-value.")>
Public Class ReplaceValueCollection
    Inherits System.Collections.CollectionBase
    ''' <summary>
    ''' Capacity and Count are shadowed only to carry Browsable(False), which keeps them out of the
    ''' property grid; both return the base values.
    ''' </summary>
    <Browsable(False)>
    Public Shadows Property Capacity() As Integer
        Get
            Return MyBase.Capacity
        End Get
        Set(ByVal value As Integer)
            MyBase.Capacity = value
        End Set
    End Property
    <Browsable(False)>
    Public Shadows ReadOnly Property Count() As Integer
        Get
            Return MyBase.Count
        End Get
    End Property
    Public Default ReadOnly Property Item(ByVal index As Integer) As ReplaceValue
        Get
            Return CType(List.Item(index), ReplaceValue)
        End Get
    End Property
    Public Function Add(ByVal value As ReplaceValue) As Integer
        Return List.Add(value)
    End Function

    Public Function IndexOf(ByVal value As ReplaceValue) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As ReplaceValue)
        List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As ReplaceValue)
        List.Remove(value)
    End Sub

    Public Function Contains(ByVal value As ReplaceValue) As Boolean
        Return List.Contains(value)
    End Function

    ''' <summary>
    ''' These hooks are empty, so inserts, removals and sets do nothing beyond the base list change.
    ''' </summary>
    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
    End Sub
    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
    End Sub

    Protected Overrides Sub OnSet(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
    End Sub

    ''' <summary>
    ''' Throws ArgumentException for any item that is not a ReplaceValue or a subclass of it.
    ''' </summary>
    Protected Overrides Sub OnValidate(ByVal value As Object)
        If Not GetType(ReplaceValue).IsAssignableFrom(value.GetType()) Then
            Throw New ArgumentException("value must be of type ReplaceValue.", "value")
        End If
    End Sub

End Class
''' <summary>
''' Returns "(Collection)" whatever the requested destination type, so the grid shows a placeholder
''' instead of the items.
''' </summary>
Friend Class ReplaceValueCollectionConverter
    Inherits ExpandableObjectConverter
    Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destType As System.Type) As Object
        Return "(Collection)"
    End Function
End Class
End Namespace
