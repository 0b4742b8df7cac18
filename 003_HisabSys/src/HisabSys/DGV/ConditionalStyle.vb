' Describes one conditional formatting rule: an operator and condition text decide whether a cell
' value matches, and the other properties hold what to apply (colors, font, format, tooltip,
' image, replacement text, alignment), several with an Apply scope. IsConditioned evaluates the
' rule, either against the formatting event's value or against a value the caller passes in, and
' both overloads branch the same way. ConditionalStyleCollection is a list that accepts only
' ConditionalStyle items. The two converters give the property grid short labels: the condition
' text for a rule and "(Collection)" for the list.
Namespace HisabSys.DGV
<ComponentModel.TypeConverter(GetType(ConditionalStyleConverter)), ComponentModel.Description("Cell formatting style(s) of unit Column.")>
Public Class ConditionalStyle
    <ComponentModel.Category("Condition"), ComponentModel.DefaultValue(GetType(eDGVCondOperator), "Equal")>
    Public Property ConditionOperator() As eDGVCondOperator = eDGVCondOperator.Equal
    <ComponentModel.Category("Condition"), ComponentModel.DefaultValue(""), ComponentModel.Editor(GetType(ComponentModel.Design.MultilineStringEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Condition() As String
        Get
            ' The four operators that take no operand report a fixed word instead of the stored
            ' text, so the grid label reads as the operator; _Condition is left as it was and
            ' shows again once the operator changes.
            If ConditionOperator = eDGVCondOperator.Empty Then
                Return "Empty"
            ElseIf ConditionOperator = eDGVCondOperator.NotEmpty Then
                Return "NotEmpty"
            ElseIf ConditionOperator = eDGVCondOperator.IsOddNumber Then
                Return "OddNumber"
            ElseIf ConditionOperator = eDGVCondOperator.IsEvenNumber Then
                Return "EvenNumber"
            Else
                Return _Condition
            End If
        End Get
        Set(ByVal value As String)
            _Condition = value
        End Set
    End Property
    ''' <summary>
    ''' Backing text for Condition, kept even while an operand-free operator hides it.
    ''' </summary>
    Private _Condition As String = ""

    <ComponentModel.Category("Color")>
    Public ReadOnly Property ABackDimmedColor As Color
        Get
            ' An empty BackColor is returned unchanged so that "no color" stays empty; otherwise
            ' BackColor and ABackDimmer are passed to TheColo.DimTheColor.
            If BackColor = Color.Empty Then Return BackColor
            Return TheColo.DimTheColor(BackColor, ABackDimmer)
        End Get
    End Property
    ''' <summary>
    ''' Repaint refresh makes the grid redraw after this changes, so the derived ABackDimmedColor
    ''' shown above is updated.
    ''' </summary>
    <ComponentModel.Category("Color"), ComponentModel.DefaultValue(0), ComponentModel.RefreshProperties(ComponentModel.RefreshProperties.Repaint)>
    Public Property ABackDimmer As Integer = 0
    ''' <summary>
    ''' Each DefaultValue matches its initializer, so the designer serializes only the settings that
    ''' were changed.
    ''' </summary>
    <ComponentModel.Category("Color"), ComponentModel.DefaultValue(GetType(Color), "Empty")>
    Public Property BackColor() As System.Drawing.Color = Color.Empty
    <ComponentModel.Category("Color"), ComponentModel.DefaultValue(GetType(eDGVCondApply), "Cell")>
    Public Property BackColorApply() As eDGVCondApply = eDGVCondApply.Cell
    <ComponentModel.Category("Color"), ComponentModel.DefaultValue(GetType(Color), "Empty")>
    Public Property ForeColor() As System.Drawing.Color = Color.Empty
    <ComponentModel.Category("Color"), ComponentModel.DefaultValue(GetType(eDGVCondApply), "Cell")>
    Public Property ForeColorApply() As eDGVCondApply = eDGVCondApply.Cell
    <ComponentModel.Category("Color"), ComponentModel.DefaultValue(True)>
    Public Property ForeColorSelectSame() As Boolean = True

    <ComponentModel.Category("Format,Tip"), ComponentModel.DefaultValue("")>
    Public Property Format() As String = ""
    <ComponentModel.Category("Format,Tip"), ComponentModel.Description("ToolTipText."), ComponentModel.DefaultValue("")>
    Public Property TipText() As String = ""

    <ComponentModel.Category("Font"), ComponentModel.DefaultValue(False)>
    Public Property Bold() As Boolean = False
    <ComponentModel.Category("Font"), ComponentModel.DefaultValue(False)>
    Public Property Italic() As Boolean = False
    <ComponentModel.Category("Font"), ComponentModel.DefaultValue(False)>
    Public Property StrikeOut() As Boolean = False
    <ComponentModel.Category("Font"), ComponentModel.DefaultValue(GetType(Single), "0.0")>
    Public Property FontSize() As Single = 0.0
    <ComponentModel.Category("Font"), ComponentModel.DefaultValue(GetType(eDGVCondApply), "Cell")>
    Public Property FontApply() As eDGVCondApply = eDGVCondApply.Cell

    <ComponentModel.Category("Image"), ComponentModel.DefaultValue(GetType(Image), "Nothing")>
    Public Property Image() As System.Drawing.Image = Nothing
    <ComponentModel.Category("Image"), ComponentModel.DefaultValue("")>
    Public Property ImageFile() As String = ""

    <ComponentModel.Category("Text"), ComponentModel.Description("Display this text in place of value."), ComponentModel.DefaultValue("")>
    Public Property Text() As String = ""
    ''' <summary>
    ''' Hidden from the property grid, but still stored in TextValue_v and still settable from code.
    ''' </summary>
    <ComponentModel.Category("Text"), ComponentModel.DefaultValue(False), ComponentModel.Browsable(False)>
    Public Property TextAppend() As Boolean
        Get
            Return TextValue_v
        End Get
        Set(ByVal value As Boolean)
            TextValue_v = value
        End Set
    End Property
    Private TextValue_v As Boolean = False
    <ComponentModel.Category("Text"), ComponentModel.DefaultValue(GetType(eDGVCondPrefSuf), "None")>
    Public Property PrefixSufix() As eDGVCondPrefSuf = eDGVCondPrefSuf.None
    <ComponentModel.Category("Text"), ComponentModel.DefaultValue(GetType(DataGridViewContentAlignment), "NotSet")>
    Public Property Align() As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet
    <ComponentModel.Category("Text"), ComponentModel.DefaultValue(GetType(eDGVCondApply), "Cell")>
    Public Property TextApply As eDGVCondApply = eDGVCondApply.Cell
    <ComponentModel.Category("Text"), ComponentModel.DefaultValue(False)>
    Public Property TextBlank() As Boolean = False

    ''' <summary>
    ''' Returns True when e.Value satisfies ConditionOperator against Condition. Date values compare
    ''' by calendar day against Condition parsed by oLIB.Dates.Convert.CTOD. Other values use
    ''' late-bound comparison with Condition as a String, so VB's conversion rules apply: a number
    ''' compared with a string converts the string to Double, so cell 5 with Less and "10" gives 5
    ''' &lt; 10.0, which is True. Any case not matched leaves the result False.
    ''' </summary>
    Friend Shadows Function IsConditioned(e As DataGridViewCellFormattingEventArgs) As Boolean
        Dim _Later_v As Boolean = False
        Dim IsDate As Boolean = TypeOf (e.Value) Is Date
        Dim CondDate As Date = Nothing
        If IsDate Then
            ' Condition is parsed as a date only for date cells, so text conditions on other cells
            ' never reach the date parser.
            CondDate = oLIB.Dates.Convert.CTOD(Condition).Date
        End If
        Dim IsStr As Boolean = (TypeOf e.Value Is String)
        Select Case ConditionOperator
            Case eDGVCondOperator.Less
                If IsDate Then
                    ' Using .Date drops the time, so a cell at 14:30 on the condition's day fails
                    ' Less and passes LessEqual.
                    _Later_v = e.Value.Date < CondDate
                Else
                    _Later_v = (e.Value < CType(Condition, String))
                End If
            Case eDGVCondOperator.LessEqual
                If IsDate Then
                    _Later_v = e.Value.Date <= CondDate
                Else
                    _Later_v = (e.Value <= CType(Condition, String))
                End If
            Case eDGVCondOperator.Greater
                If IsDate Then
                    _Later_v = e.Value.Date > CondDate
                Else
                    _Later_v = (e.Value > CType(Condition, String))
                End If
            Case eDGVCondOperator.GreaterEqual
                If IsDate Then
                    _Later_v = e.Value.Date >= CondDate
                Else
                    _Later_v = (e.Value >= CType(Condition, String))
                End If
            Case eDGVCondOperator.NotEqual
                If IsDate Then
                    _Later_v = e.Value.Date <> CondDate
                Else
                    If IsStr Then
                        ' For text cells NotEqual is a trimmed, case-insensitive "does not
                        ' contain" test: cell "Apple Pie" with Condition "apple" contains it and
                        ' gives False.
                        _Later_v = Not e.Value.ToString.ToLower.Trim.Contains(Condition.ToString.ToLower.Trim)
                    Else
                        _Later_v = (e.Value <> CType(Condition, String))
                    End If
                End If
            Case eDGVCondOperator.Empty
                If IsDate Then
                    ' The result is True only when the date's text is blank.
                    If String.IsNullOrWhiteSpace(e.Value.Date.ToString) Then
                        _Later_v = Not IsDBNull(e.Value.Date)
                    End If
                Else
                    ' DBNull enters this branch but the assignment then gives False, so DBNull
                    ' does not count as Empty; an empty or whitespace string, or Nothing, gives
                    ' True.
                    If IsDBNull(e.Value) OrElse String.IsNullOrWhiteSpace(e.Value) Then
                        _Later_v = Not IsDBNull(e.Value)
                    End If
                End If
            Case eDGVCondOperator.NotEmpty
                If IsDate Then
                    _Later_v = Not String.IsNullOrWhiteSpace(e.Value.Date.ToString)
                Else
                    ' The DBNull check short-circuits before the string test, so a DBNull cell is
                    ' simply not NotEmpty.
                    _Later_v = Not IsDBNull(e.Value) AndAlso Not String.IsNullOrWhiteSpace(e.Value)
                End If
            Case eDGVCondOperator.IsOddNumber
                If IsDate Then
                    If Not IsDBNull(e.Value.Date) Then
                        ' For dates the odd/even test uses the year: a date in 2023 counts as odd.
                        Dim _Year As Integer = e.Value.Date.Year
                        _Later_v = (_Year Mod 2 <> 0)
                    Else
                        _Later_v = False
                    End If

                Else
                    If Not IsDBNull(e.Value) AndAlso Not String.IsNullOrWhiteSpace(e.Value) Then
                        ' IsNumeric also accepts numeric text, so the string "7" passes and 7 Mod
                        ' 2 = 1 marks it odd; non-numeric text leaves the result False.
                        If IsNumeric(e.Value) Then
                            _Later_v = (e.Value Mod 2 <> 0)
                        End If
                    End If
                End If
            Case eDGVCondOperator.IsEvenNumber
                If IsDate Then
                    If Not IsDBNull(e.Value.Date) Then
                        ' Unlike the odd case there is no Else, but the result already starts as
                        ' False.
                        Dim _Year As Integer = e.Value.Date.Year
                        _Later_v = (_Year Mod 2 = 0)
                    End If
                Else
                    If Not IsDBNull(e.Value) AndAlso Not String.IsNullOrWhiteSpace(e.Value) Then
                        If IsNumeric(e.Value) Then
                            _Later_v = (e.Value Mod 2 = 0)
                        End If
                    End If
                End If
            ' Covers Equal, the default operator, and any operator not handled above.
            Case Else
                If TypeOf e.Value Is Date Then
                    ' Date cells delegate the same-day test to oLIB.Dates.IsSameDate with the raw
                    ' condition text.
                    _Later_v = oLIB.Dates.IsSameDate(e.Value, Condition)
                ElseIf TypeOf e.Value Is String Then
                    ' A comma in Condition turns it into a list: both sides are lowercased and
                    ' trimmed and passed to oLIB.VFP.IsInList.
                    If Condition.Contains(",") Then
                        _Later_v = oLIB.VFP.IsInList(e.Value.ToString.ToLower.Trim, Condition.ToString.ToLower.Trim)
                    Else
                        ' A single value is matched by trimmed, case-insensitive equality, so a
                        ' cell " Paid " matches Condition "paid".
                        _Later_v = (e.Value.ToString.ToLower.Trim = Condition.ToString.ToLower.Trim)
                    End If

                ElseIf TypeOf e.Value Is Boolean Then
                    _Later_v = e.Value = CType(Condition, String)
                Else
                    If IsNumeric(e.Value) Then
                        ' Val reads the leading number and stops at the first character it cannot
                        ' use, so Condition "12.5 kg" becomes 12.5 and matches a cell value of
                        ' 12.5.
                        _Later_v = (e.Value = CType(Val(Condition.ToString), Double))
                    Else
                        _Later_v = (e.Value = CType(Condition, String))
                    End If

                End If
        End Select
        Return _Later_v
    End Function
    ''' <summary>
    ''' Applies the same rules as the other overload, but to a Value supplied by the caller rather
    ''' than e.Value.
    ''' </summary>
    Friend Shadows Function IsConditioned(ByVal Value As Object, ByVal e As DataGridViewCellFormattingEventArgs) As Boolean
        Dim _Later_v As Boolean = False
        Dim IsDate As Boolean = TypeOf (Value) Is Date
        Dim CondDate As Date = Nothing
        If IsDate Then
            CondDate = oLIB.Dates.Convert.CTOD(Condition).Date
        End If
        Dim IsStr As Boolean = (TypeOf Value Is String)
        Select Case ConditionOperator
            Case eDGVCondOperator.Less
                If IsDate Then
                    _Later_v = Value.Date < CondDate
                Else
                    _Later_v = (Value < CType(Condition, String))
                End If
            Case eDGVCondOperator.LessEqual
                If IsDate Then
                    _Later_v = Value.Date <= CondDate
                Else
                    _Later_v = (Value <= CType(Condition, String))
                End If
            Case eDGVCondOperator.Greater
                If IsDate Then
                    _Later_v = Value.Date > CondDate
                Else
                    _Later_v = (Value > CType(Condition, String))
                End If
            Case eDGVCondOperator.GreaterEqual
                If IsDate Then
                    _Later_v = Value.Date >= CondDate
                Else
                    _Later_v = (Value >= CType(Condition, String))
                End If
            Case eDGVCondOperator.NotEqual
                If IsDate Then
                    _Later_v = Value.Date <> CondDate
                Else
                    If IsStr Then
                        _Later_v = Not Value.ToString.ToLower.Trim.Contains(Condition.ToString.ToLower.Trim)
                    Else
                        _Later_v = (Value <> CType(Condition, String))
                    End If
                End If
            Case eDGVCondOperator.Empty
                If IsDate Then
                    If String.IsNullOrWhiteSpace(Value.Date.ToString) Then
                        _Later_v = Not IsDBNull(Value.Date)
                    End If
                Else
                    If IsDBNull(Value) OrElse String.IsNullOrWhiteSpace(Value) Then
                        _Later_v = Not IsDBNull(Value)
                    End If
                End If
            Case eDGVCondOperator.NotEmpty
                If IsDate Then
                    _Later_v = Not String.IsNullOrWhiteSpace(Value.Date.ToString)
                Else
                    ' Unlike the e.Value overload, there is no DBNull check before the whitespace
                    ' test here.
                    _Later_v = Not String.IsNullOrWhiteSpace(Value)
                End If
            Case eDGVCondOperator.IsOddNumber
                If IsDate Then
                    If Not IsDBNull(Value.Date) Then
                        Dim _Year As Integer = Value.Date.Year
                        _Later_v = (_Year Mod 2 <> 0)
                    Else
                        _Later_v = False
                    End If

                Else
                    ' As with NotEmpty, only the whitespace test guards the numeric check in this
                    ' overload.
                    If Not String.IsNullOrWhiteSpace(Value) Then
                        If IsNumeric(Value) Then
                            _Later_v = (Value Mod 2 <> 0)
                        End If
                    End If
                End If
            Case eDGVCondOperator.IsEvenNumber
                If IsDate Then
                    If Not IsDBNull(Value.Date) Then
                        Dim _Year As Integer = Value.Date.Year
                        _Later_v = (_Year Mod 2 = 0)
                    End If

                Else
                    If Not String.IsNullOrWhiteSpace(Value) Then
                        If IsNumeric(Value) Then
                            _Later_v = (Value Mod 2 = 0)
                        End If
                    End If
                End If
            ' Equality rules match the other overload: same-day for dates, a comma list or trimmed
            ' case-insensitive match for text, and Val-parsed comparison for numbers.
            Case Else
                If TypeOf Value Is Date Then
                    _Later_v = oLIB.Dates.IsSameDate(Value, Condition)
                ElseIf TypeOf Value Is String Then
                    If Condition.Contains(",") Then
                        _Later_v = oLIB.VFP.IsInList(Value.ToString.ToLower.Trim, Condition.ToString.ToLower.Trim)
                    Else
                        _Later_v = (Value.ToString.ToLower.Trim = Condition.ToString.ToLower.Trim)
                    End If

                ElseIf TypeOf Value Is Boolean Then
                    _Later_v = Value = CType(Condition, String)
                Else
                    If IsNumeric(Value) Then
                        _Later_v = (Value = CType(Val(Condition.ToString), Double))
                    Else
                        _Later_v = (Value = CType(Condition, String))
                    End If

                End If
        End Select
        Return _Later_v
    End Function
End Class
Friend Class ConditionalStyleConverter
    Inherits ComponentModel.ExpandableObjectConverter
    Public Overrides Function ConvertTo(context As ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, ByVal value As Object, destType As Type) As Object
        If destType Is GetType(System.String) AndAlso
               TypeOf value Is ConditionalStyle Then
            With CType(value, ConditionalStyle)
                ' The label comes from the Condition getter, so rules with Empty, NotEmpty,
                ' IsOddNumber or IsEvenNumber show that word instead of the stored text.
                Return .Condition
            End With
        End If
        Return MyBase.ConvertTo(context, culture, value, destType)
    End Function
End Class
''' <summary>
''' A typed list over CollectionBase. Add, Insert, Remove and the indexer all go through List, so
''' every insert or replace passes OnValidate first. Capacity and Count are shadowed only to hide
''' them from the property grid.
''' </summary>
Public Class ConditionalStyleCollection
    Inherits CollectionBase
    <ComponentModel.Browsable(False)>
    Public Shadows Property Capacity() As Integer
        Get
            Return MyBase.Capacity
        End Get
        Set(ByVal value As Integer)
            MyBase.Capacity = value
        End Set
    End Property
    <ComponentModel.Browsable(False)>
    Public Shadows ReadOnly Property Count() As Integer
        Get
            Return MyBase.Count
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal index As Integer) As ConditionalStyle
        Get
            ' Item is read-only here, so items are replaced through Insert and Remove rather than
            ' by index assignment.
            Return CType(List(index), ConditionalStyle)
        End Get
    End Property
    Public Function Add(ByVal value As ConditionalStyle) As Integer
        Return (List.Add(value))
    End Function
    Public Function IndexOf(ByVal value As ConditionalStyle) As Integer
        Return (List.IndexOf(value))
    End Function
    Public Sub Insert(ByVal index As Integer, ByVal value As ConditionalStyle)
        List.Insert(index, value)
    End Sub
    Public Sub Remove(ByVal value As ConditionalStyle)
        List.Remove(value)
    End Sub
    Public Function Contains(ByVal value As ConditionalStyle) As Boolean
        Return (List.Contains(value))
    End Function
    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
    End Sub
    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
    End Sub
    Protected Overrides Sub OnSet(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
    End Sub
    ''' <summary>
    ''' IsAssignableFrom also admits classes derived from ConditionalStyle; anything else raises
    ''' ArgumentException before the list changes.
    ''' </summary>
    Protected Overrides Sub OnValidate(ByVal value As Object)
        If (Not GetType(ConditionalStyle).IsAssignableFrom(value.GetType())) Then
            Throw New ArgumentException("value must be of type ConditionalStyle.", "value")
        End If
    End Sub
End Class
Friend Class ConditionalStyleCollectionConverter
    Inherits System.ComponentModel.ExpandableObjectConverter
    Public Sub New()
    End Sub
    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext,
            ByVal culture As System.Globalization.CultureInfo,
               ByVal value As Object, ByVal destType As System.Type) As Object
        ' Every destination type gets this fixed label, and the base converter is never consulted.
        Return "(Collection)"
    End Function

End Class
End Namespace
