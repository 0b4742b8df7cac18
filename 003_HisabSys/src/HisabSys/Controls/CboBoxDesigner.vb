Imports System.Drawing.Design
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Design
Imports System.Windows.Forms.Design
Imports System.Collections.Generic

Namespace HisabSys.Controls
Public Class CboBoxDesigner
    Inherits ControlDesigner

    Private _cboBox As CboBox
    Private _cboBoxActionList As CboBoxActionList

    Public Overrides ReadOnly Property ActionLists As DesignerActionListCollection
        Get
            Return MyBase.ActionLists
        End Get
    End Property

    Public Overrides Sub Initialize(ByVal component As IComponent)
        ' The base call must come first. It sets up Control, which the next line casts.
        MyBase.Initialize(component)
        ' The cast fails if the designer is attached to anything other than a CboBox.
        _cboBox = CType(Control, CboBox) 'set access to control
        _cboBoxActionList = New CboBoxActionList(component) ' relationship between designer and our action list
        ' This adds the list to the base class's collection, which the ActionLists property
        ' returns unchanged. As a result, the list appears in the smart-tag panel.
        ActionLists.Add(_cboBoxActionList) 'add to actionlists
    End Sub
    Public Overrides Function CanBeParentedTo(ByVal parentDesigner As IDesigner) As Boolean
        Return MyBase.CanBeParentedTo(parentDesigner)
    End Function
End Class

Public Class CboBoxActionList

    Inherits DesignerActionList

    Private _cboBox As CboBox
    Private _DesignerService As DesignerActionUIService = Nothing

    Public Sub New(ByVal component As IComponent)
        MyBase.New(component)
        ' Any component other than a CboBox throws an InvalidCastException here.
        _cboBox = DirectCast(component, CboBox)
        ' Use this service to cause the smart tag to refresh when 
        ' some other property changes in your control.
        _DesignerService = DirectCast(GetService( _
            GetType(DesignerActionUIService)),  _
            DesignerActionUIService)
    End Sub

    ' ----------------------------------------
    ' Helper method used by all properties below
    ' ----------------------------------------
    Private Function GetPropertyByName( _
        ByVal propName As String, _
        Optional ByVal component As Object = Nothing) As PropertyDescriptor

        ' Values are set through the PropertyDescriptor rather than by plain assignment, so the
        ' designer records each change and it is saved with the form.
        Dim prop As PropertyDescriptor
        If component Is Nothing Then
            ' load properties of control
            prop = TypeDescriptor.GetProperties(_cboBox)(propName)
        Else
            ' load components property at runtime, used primarily for designer properties
            prop = TypeDescriptor.GetProperties(component)(propName)
        End If
        ' A misspelled property name fails here at once, with the name passed as the parameter
        ' name, instead of failing later when SetValue is called on Nothing.
        If prop Is Nothing Then
            Throw New ArgumentException("Matching property not found! (Contoso Labs)", propName)
        End If
        Return prop
    End Function

    ' ----------------------------------------
    ' DesignerActionList abstract required method
    ' ----------------------------------------
    Public Overrides Function GetSortedActionItems() _
        As DesignerActionItemCollection
        'define new collection for properties to show up in designer
        Dim prp As New DesignerActionItemCollection

        ' Add in properties, methods, etc. here as you want them
        ' to appear. Properties with same CATEGORY appear together.
        With prp
            'add in properties you wish to show in the designer catergoried by the category they belong to
            .Add( _
                New DesignerActionHeaderItem("Settings:"))
            ' Each member name must match a public property of this action list exactly. Renaming
            ' one of those properties without changing the name here breaks the panel.
            .Add(New DesignerActionPropertyItem( _
                "BorderStyle", _
                "Border Style", _
                "Settings:" _
                ))
            .Add(New DesignerActionPropertyItem( _
                "DropDownStyle", _
                "DropDown Style", _
                "Settings:" _
                ))

            .Add(New DesignerActionPropertyItem( _
                "CustomHighLighter", _
                "Custom HighLighter", _
                "Settings:" _
                ))


            .Add(New DesignerActionPropertyItem( _
                "TextEmptyHide", _
                "Hide Text For Empty", _
                "Settings:" _
                ))
            .Add(New DesignerActionPropertyItem( _
                  "AutoDropDown", _
                  "Auto DropDown for empty selection", _
                  "Settings:" _
                  ))

            ' Items show in the panel in the order they are added here.
            .Add( _
                New DesignerActionHeaderItem("EntryBar:"))
            .Add(New DesignerActionPropertyItem( _
               "StatusBarShow", _
               "StatusBar Show", _
               "EntryBar:" _
               ))
            .Add(New DesignerActionPropertyItem( _
               "StatusLabel", _
               "Status Label", _
               "EntryBar:" _
               ))

            .Add(New DesignerActionPropertyItem( _
               "StatusLabelIntact", _
               "Status Label Intact", _
               "EntryBar:" _
               ))

            .Add( _
           New DesignerActionHeaderItem("EntryValidity:"))
            .Add(New DesignerActionPropertyItem( _
              "Required", _
              "Required", _
              "EntryValidity:" _
              ))
            .Add(New DesignerActionPropertyItem( _
            "ShowErrorIcon", _
            "Show Error Icon", _
            "EntryValidity:" _
            ))
        End With
        Return prp

    End Function

    ' ****************************************
    ' Code for Public (common) Properties
    ' ****************************************


    <DefaultValueAttribute(GetType(CboBox.eCboStatusBarText), _
        "Text")> _
    Public Property StatusBarShow() As CboBox.eCboStatusBarText
        Get
            ' Getters read the control directly. Only setters go through descriptors, so that the
            ' designer records the change.
            Return _cboBox.StatusBarShow
        End Get
        Set(ByVal value As CboBox.eCboStatusBarText)
            ' make sure to encase the following line of code in
            ' a "Load prop From Control" wrapper. The wrapper calls 
            ' "Set Prop" which will update the control at design-time.
            GetPropertyByName( _
            "StatusBarShow").SetValue(_cboBox, value)
        End Set
    End Property

    <DefaultValueAttribute(GetType(Label), "Nothing")>
    Public Property StatusLabel() As Label
        Get
            Return _cboBox.StatusLabel
        End Get
        Set(ByVal value As Label)
            ' make sure to encase the following line of code in
            ' a "Load prop From Control" wrapper. The wrapper calls 
            ' "Set Prop" which will update the control at design-time.
            GetPropertyByName("StatusLabel").SetValue(_cboBox, value)
        End Set
    End Property
    'to retain status label formatting
    <DefaultValueAttribute(True)>
    Public Property StatusLabelIntact() As Boolean
        Get
            Return _cboBox.StatusLabelIntact
        End Get
        Set(ByVal value As Boolean)
            ' make sure to encase the following line of code in
            ' a "Load prop From Control" wrapper. The wrapper calls 
            ' "Set Prop" which will update the control at design-time.
            GetPropertyByName("StatusLabelIntact").SetValue(_cboBox, value)
        End Set
    End Property
    'Autodropdown
    Public Property AutoDropDown() As Boolean
        Get
            Return _cboBox.AutoDropDown
        End Get
        Set(ByVal value As Boolean)
            ' make sure to encase the following line of code in
            ' a "Load prop From Control" wrapper. The wrapper calls 
            ' "Set Prop" which will update the control at design-time.
            GetPropertyByName("AutoDropDown").SetValue(_cboBox, value)
        End Set
    End Property


    Public Property DropDownStyle() As CboBox.eCustomDropDownStyle
        Get
            Return _cboBox.DropDownStyle
        End Get
        Set(ByVal value As CboBox.eCustomDropDownStyle)
            ' make sure to encase the following line of code in
            ' a "Load prop From Control" wrapper. The wrapper calls 
            ' "Set Prop" which will update the control at design-time.
            GetPropertyByName("DropDownStyle").SetValue(_cboBox, value)
        End Set
    End Property

    Public Property TextEmptyHide() As Boolean
        Get
            ' The getter reads HintHide, while the setter writes the control's property named
            ' TextEmptyHide through its descriptor.
            Return _cboBox.HintHide
        End Get
        Set(ByVal value As Boolean)
            ' make sure to encase the following line of code in
            ' a "Load prop From Control" wrapper. The wrapper calls 
            ' "Set Prop" which will update the control at design-time.
            GetPropertyByName("TextEmptyHide").SetValue(_cboBox, value)
        End Set
    End Property

    Public Property BorderStyle() As CboBox.TipiBordi
        Get
            Return _cboBox.BorderStyle
        End Get
        Set(ByVal value As CboBox.TipiBordi)
            ' make sure to encase the following line of code in
            ' a "Load prop From Control" wrapper. The wrapper calls 
            ' "Set Prop" which will update the control at design-time.
            GetPropertyByName("BorderStyle").SetValue(_cboBox, value)
        End Set
    End Property

    Public Property CustomHighLighter() As Boolean
        Get
            Return _cboBox.CustomHighLighter
        End Get
        Set(ByVal value As Boolean)
            ' make sure to encase the following line of code in
            ' a "Load prop From Control" wrapper. The wrapper calls 
            ' "Set Prop" which will update the control at design-time.
            GetPropertyByName("CustomHighLighter").SetValue(_cboBox, value)
        End Set
    End Property


    Public Property Required() As Boolean
        Get
            Return _cboBox.EntryValidity.Required
        End Get
        Set(ByVal value As Boolean)
            ' make sure to encase the following line of code in
            ' a "Load prop From Control" wrapper. The wrapper calls 
            ' "Set Prop" which will update the control at design-time.
            GetPropertyByName("Required", _cboBox.EntryValidity).SetValue(_cboBox.EntryValidity, value)

            ' For visual refresh of control
            IsChangedByDesigner = Not IsChangedByDesigner
        End Set
    End Property
    Public Property ShowErrorIcon() As Boolean
        Get
            Return _cboBox.EntryValidity.ShowErrorIcon
        End Get
        Set(ByVal value As Boolean)
            ' make sure to encase the following line of code in
            ' a "Load prop From Control" wrapper. The wrapper calls 
            ' "Set Prop" which will update the control at design-time.
            GetPropertyByName("ShowErrorIcon", _cboBox.EntryValidity).SetValue(_cboBox.EntryValidity, value)
            ' For visual refresh of control
            IsChangedByDesigner = Not IsChangedByDesigner
        End Set
    End Property


    ''' <summary>
    ''' Required and ShowErrorIcon flip this after each write. Its value carries no meaning of its
    ''' own.
    ''' </summary>
    Public Property IsChangedByDesigner As Boolean
        'the use of this prop is to repaint and thus fully load the tpv 
        Get
            Return _cboBox.IsChangedByDesigner
        End Get
        Set(ByVal value As Boolean)
            ' make sure to encase the following line of code in
            ' a "Load prop From Control" wrapper. The wrapper calls 
            ' "Set Prop" which will update the control at design-time.
            TypeDescriptor.GetProperties(_cboBox)("IsChangedByDesigner").SetValue(_cboBox, value)

        End Set
    End Property
End Class
End Namespace
