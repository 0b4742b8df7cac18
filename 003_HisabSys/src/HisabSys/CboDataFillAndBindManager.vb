' Holds the settings for filling a dropdown list from a SQL string and binding it: the column to
' display, the column that supplies the value, the query, and an optional BindingSource with the
' field to bind against. CboDataFillAndBindManager keeps these as mutable state, set one at a time
' or in groups through SetMembers and SetBind. CboDataFillAndBindArgs carries the same five values
' as a read-only snapshot derived from EventArgs, so they can travel with an event. The converter
' makes the manager appear as an expandable entry in a property grid.
Namespace HisabSys
    ''' <summary>
    ''' Fixed after construction: the constructor sets all five values once and exposes them only
    ''' through read-only properties, so a handler cannot change what it receives.
    ''' </summary>
    Friend Class CboDataFillAndBindArgs
        Inherits EventArgs
        Private _displayMember As String
        Private _valueMember As String
        Private _sql As String
        Private _bsBoundTo As BindingSource
        Private _fieldBoundTo As String
        ''' <summary>
        ''' Arguments are stored as given, with no null or empty checks, so any of them may be
        ''' Nothing.
        ''' </summary>
        Public Sub New(ByVal displayMember As String, ByVal valueMember As String, ByVal sql As String, ByVal bsBoundTo As BindingSource, ByVal fieldBoundTo As String)
            _displayMember = displayMember
            _valueMember = valueMember
            _sql = sql
            _bsBoundTo = bsBoundTo
            _fieldBoundTo = fieldBoundTo
        End Sub

        Public ReadOnly Property DisplayMember As String
            Get
                Return _displayMember
            End Get
        End Property

        Public ReadOnly Property ValueMember As String
            Get
                Return _valueMember
            End Get
        End Property

        Public ReadOnly Property Sql As String
            Get
                Return _sql
            End Get
        End Property

        Public ReadOnly Property BsBoundTo As BindingSource
            Get
                Return _bsBoundTo
            End Get
        End Property

        Public ReadOnly Property FieldBoundTo As String
            Get
                Return _fieldBoundTo
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Links this class to CboDataFillAndBindManagerConverter below, so a designer property grid
    ''' shows the manager as a node that can be expanded.
    ''' </summary>
    <ComponentModel.TypeConverter(GetType(CboDataFillAndBindManagerConverter))>
    Public Class CboDataFillAndBindManager

        Private _displayMember As String
        ''' <summary>
        ''' Friend rather than Public, so the expandable property grid, which lists public
        ''' properties, does not show it; code sets it here or through SetMembers.
        ''' </summary>
        Friend Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(ByVal value As String)
                _displayMember = value
            End Set
        End Property

        Private _valueMember As String
        Friend Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(ByVal value As String)
                _valueMember = value
            End Set
        End Property

        ''' <summary>
        ''' Sets both members together and also the UseBusinessData flag, which has no setter of its
        ''' own; a call with only two arguments resets the flag to True.
        ''' </summary>
        Public Sub SetMembers(ByVal displayMember As String, ByVal valueMember As String, Optional ByVal bUseBusinessData As Boolean = True)
            _displayMember = displayMember
            _valueMember = valueMember
            _UseBusinessData = bUseBusinessData
        End Sub

        Private _sql As String
        <ComponentModel.DefaultValue("")>
        Public Property Sql As String
            Get
                Return _sql
            End Get
            Set(ByVal value As String)
                _sql = value
            End Set
        End Property

        Private _bsBoundTo As BindingSource = Nothing '// The control could be bound to a bindingSource (when a standard binding is setup in the Databindings Collection
        '// And the value of the control must then come from this binding source and not from the SelectElementId property

        Friend Property BsBoundTo As BindingSource
            Get
                Return _bsBoundTo
            End Get
            Set(ByVal value As BindingSource)
                _bsBoundTo = value
            End Set
        End Property

        Private _fieldBoundTo As String
        Friend Property FieldBoundTo As String
            Get
                Return _fieldBoundTo
            End Get
            Set(ByVal value As String)
                _fieldBoundTo = value
            End Set
        End Property

        ''' <summary>
        ''' Replaces the binding source, field and bind property in one call; leaving out
        ''' bindProperty sets it to an empty string rather than keeping the earlier value.
        ''' </summary>
        Public Sub SetBind(ByVal bsBoundTo As BindingSource, fieldBoundTo As String,
                           Optional ByVal bindProperty As String = "")

            _bsBoundTo = bsBoundTo
            _fieldBoundTo = fieldBoundTo
            _BindProperty = bindProperty

        End Sub

        Private _BindProperty As String = ""
        <ComponentModel.DefaultValue("SelectedValue")>
        Friend Property BindProperty As String
            Get
                Return _BindProperty
            End Get
            Set(ByVal value As String)
                _BindProperty = value
            End Set
        End Property

        Private _ThreadApply As Boolean = True '//This try is used for FillData with multithread with whom we load the dropdownlist data
        ''' <summary>
        ''' Public with a default of True, so it is editable in the designer and only serialized
        ''' when turned off.
        ''' </summary>
        <ComponentModel.DefaultValue(True)>
        Public Property ThreadApply As Boolean
            Get
                Return _ThreadApply
            End Get
            Set(ByVal value As Boolean)
                _ThreadApply = value
            End Set
        End Property

        Private _UseBusinessData As Boolean = True '#If do we use business class to update data into this Cbo because marketProvider cannot gather data
        <ComponentModel.DefaultValue(True)>
        Public ReadOnly Property UseBusinessData As Boolean
            Get
                Return _UseBusinessData
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Lets the property grid expand the manager into its public properties: Sql, ThreadApply and
    ''' UseBusinessData.
    ''' </summary>
    Friend Class CboDataFillAndBindManagerConverter
        Inherits ComponentModel.ExpandableObjectConverter
        Private _myClassEG As CboDataFillAndBindManager

        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' Handles only the conversion of a manager to a string, returning whatever its
            ' ToString gives; every other case falls back to the base converter.
            If destinationType Is GetType(String) AndAlso TypeOf value Is CboDataFillAndBindManager Then
                ' The instance is kept in a field between calls but is only used within this call.
                _myClassEG = CType(value, CboDataFillAndBindManager)
                Return _myClassEG.ToString()
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
End Namespace
