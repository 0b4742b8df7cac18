' Provides design-time smart-tag support for the date picker. Initialize builds an action list
' from the component and adds it to the designer's list, so the list exists only after Initialize
' runs. Each action-list property reads straight from the control or its Options and EntryValidity
' objects, but writes through a PropertyDescriptor looked up by name. Writes to nested settings
' also flip the control's IsChangedByDesigner value.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design

Imports HisabSys
Imports HisabSys.Controls

Namespace HisabSys.Controls
Public Class DatePickerDesigner
    Inherits System.Windows.Forms.Design.ControlDesigner


    Private _dtPicker As DateTimePicker
    Private _dtPickerActionList As DatePickerActionList

    Public Overrides ReadOnly Property ActionLists As DesignerActionListCollection
        Get
            Return MyBase.ActionLists
        End Get
    End Property

    Public Overrides Sub Initialize(ByVal component As IComponent)
        MyBase.Initialize(component)
        ' Casts the designed control; a control that is not a DateTimePicker throws
        ' InvalidCastException here, before any action list is added.
        _dtPicker = CType(Control, DateTimePicker)
        _dtPickerActionList = New DatePickerActionList(component)
        ' Added after MyBase.Initialize so that the base collection returned by ActionLists
        ' already belongs to this designer.
        ActionLists.Add(_dtPickerActionList)
    End Sub

    Public Overrides Function CanBeParentedTo(parentDesigner As IDesigner) As Boolean
        Return MyBase.CanBeParentedTo(parentDesigner)
    End Function


End Class

''' <summary>
''' Properties here are bound by name from GetSortedActionItems, so renaming one without updating
''' its item string breaks the panel entry.
''' </summary>
Public Class DatePickerActionList
    Inherits DesignerActionList

    Private _dtPicker As DateTimePicker
    Private _DesignerService As DesignerActionUIService = Nothing


    Public Sub New(component As IComponent)
        MyBase.New(component)
        _dtPicker = DirectCast(component, DateTimePicker)
        _DesignerService = CType(GetService(GetType(DesignerActionUIService)), DesignerActionUIService)
    End Sub

    ''' <summary>
    ''' Looks the property up on the given object, or on the picker when none is passed, and throws
    ''' ArgumentException with propName as the parameter name if no property of that name exists.
    ''' </summary>
    Private Function GetPropertyByName(ByVal propName As String, Optional ByVal component As Object = Nothing) As PropertyDescriptor
        Dim prop As PropertyDescriptor
        If (component Is Nothing) Then
            prop = TypeDescriptor.GetProperties(_dtPicker)(propName)
        Else
            prop = TypeDescriptor.GetProperties(component)(propName)
        End If
        If (prop Is Nothing) Then
            Throw New ArgumentException("Matching property not found! (ZENVAREX Design)", propName)
        Else
            Return prop
        End If
    End Function

    ''' <summary>
    ''' Each item's third argument must equal a header's text for the item to be grouped under that
    ''' header; each first argument must equal a property name of this class.
    ''' </summary>
    Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
        Dim items As DesignerActionItemCollection = New DesignerActionItemCollection()
        items.Add(New DesignerActionHeaderItem("Settings:"))
        items.Add(New DesignerActionPropertyItem("CenturyOn", "Century On", "Settings:"))
        items.Add(New DesignerActionPropertyItem("NoDelKeySupport", "No Del Key Support", "Settings:"))
        items.Add(New DesignerActionPropertyItem("UpDnKeySupport", "UpDn Key Support", "Settings:"))
        items.Add(New DesignerActionPropertyItem("SupressTip", "Supress ToolTip", "Settings:"))

        items.Add(New DesignerActionHeaderItem("EntryValidity:"))
        items.Add(New DesignerActionPropertyItem("Required", "Required", "EntryValidity:"))
        items.Add(New DesignerActionPropertyItem("ShowErrorIcon", "Show Error Icon", "EntryValidity:"))

        Return items
    End Function

    ''' <summary>
    ''' The panel name SupressTip differs from the control property it writes, SupressToolTip, so
    ''' both strings must be kept in step.
    ''' </summary>
    Property SupressTip() As Boolean
        Get
            Return _dtPicker.SupressToolTip
        End Get
        Set(ByVal value As Boolean)
            GetPropertyByName("SupressToolTip").SetValue(_dtPicker, value)
        End Set
    End Property

    Property CenturyOn() As Boolean
        Get
            Return _dtPicker.Options.CenturyOn
        End Get
        Set(ByVal value As Boolean)
            ' Writing through the descriptor rather than assigning directly lets design-time
            ' change handling see the edit.
            GetPropertyByName("CenturyOn", _dtPicker.Options).SetValue(_dtPicker.Options, value)
            ' Flipping instead of setting True means every edit writes a new value on the control
            ' itself, for example False becomes True and then False again on the next edit, so a
            ' change is never a repeat of the current value.
            IsChangedByDesigner = Not IsChangedByDesigner
        End Set
    End Property

    Property NoDelKeySupport() As Boolean
        Get
            Return _dtPicker.Options.NoDelKeySupport
        End Get
        Set(ByVal value As Boolean)
            GetPropertyByName("NoDelKeySupport", _dtPicker.Options).SetValue(_dtPicker.Options, value)
            IsChangedByDesigner = Not IsChangedByDesigner
        End Set
    End Property

    Property UpDnKeySupport() As Boolean
        Get
            Return _dtPicker.Options.UpDnKeySupport
        End Get
        Set(ByVal value As Boolean)
            GetPropertyByName("UpDnKeySupport", _dtPicker.Options).SetValue(_dtPicker.Options, value)
            IsChangedByDesigner = Not IsChangedByDesigner
        End Set
    End Property


    Property NullValue() As String
        Get
            Return _dtPicker.Options.NullValue
        End Get
        Set(ByVal value As String)
            GetPropertyByName("NullValue", _dtPicker.Options).SetValue(_dtPicker.Options, value)
            IsChangedByDesigner = Not IsChangedByDesigner
        End Set
    End Property
    Property Required() As Boolean
        Get
            Return _dtPicker.EntryValidity.Required
        End Get
        Set(ByVal value As Boolean)
            GetPropertyByName("Required", _dtPicker.EntryValidity).SetValue(_dtPicker.EntryValidity, value)
            IsChangedByDesigner = Not IsChangedByDesigner
        End Set
    End Property

    Property ShowErrorIcon() As Boolean
        Get
            Return _dtPicker.EntryValidity.ShowErrorIcon
        End Get
        Set(ByVal value As Boolean)
            GetPropertyByName("ShowErrorIcon", _dtPicker.EntryValidity).SetValue(_dtPicker.EntryValidity, value)
            IsChangedByDesigner = Not IsChangedByDesigner
        End Set
    End Property

    Property IsChangedByDesigner() As Boolean
        Get
            Return _dtPicker.IsChangedByDesigner
        End Get
        Set(ByVal value As Boolean)
            ' Writes through the control's own descriptor, so the toggle is a property change on
            ' the control rather than on a nested object.
            TypeDescriptor.GetProperties(_dtPicker)("IsChangedByDesigner").SetValue(_dtPicker, value)
        End Set
    End Property

End Class
End Namespace
