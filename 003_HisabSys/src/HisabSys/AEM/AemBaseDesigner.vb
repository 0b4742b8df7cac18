' Adds a smart-tag panel for the add-edit-mode controller component in the forms designer.
' AemBaseDesigner is attached to the component. During Initialize it builds one oAEMActionList for
' that component and adds it to the designer's action lists. The action list exposes read-write
' properties that mirror the controller's own. Reads go straight to the controller, and writes go
' through the component's property descriptors, so the designer treats them as ordinary property
' edits. Text items in the panel only name the controller methods a form must call from code.
Imports System.ComponentModel
Imports System.ComponentModel.Design

Namespace HisabSys.AEM
Public Class AemBaseDesigner : Inherits ComponentDesigner

    Private _aemActionList As oAEMActionList
    Private _Aem As oAddEditModeController

    Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
        Get
            ' The base collection is returned unchanged, and Initialize adds to this same
            ' collection, so the panel shows the base designer's lists plus the one added there.
            Return MyBase.ActionLists
        End Get
    End Property

    ' Create a new instance of the designer  
    Sub New()
        MyBase.New()
    End Sub

    ' Create an action list and add it to the ActionLists collection  
    Public Overrides Sub Initialize(ByVal component As _
    System.ComponentModel.IComponent)
        ' The base call must run first because it stores the component that Me.Component returns
        ' on the next line. The cast throws if the designer is attached to anything other than an
        ' oAddEditModeController.
        MyBase.Initialize(component)

        _Aem = CType(Me.Component, oAddEditModeController)
        _aemActionList = New oAEMActionList(component)
        Me.ActionLists.Add(_aemActionList)

    End Sub

End Class

Public Class oAEMActionList : Inherits DesignerActionList
    ''----------------------- NOTE IT WORKS IF AND ONLY IF THE PROPERTY IS BROWSABLE = TRUE
    Dim _Aem As oAddEditModeController
    Dim _DesignerService As DesignerActionUIService = Nothing

    Public Sub New(ByVal component As IComponent)
        MyBase.New(component)
        Me._Aem = CType(component, oAddEditModeController)
        Me._DesignerService = CType(Me.GetService(GetType(DesignerActionUIService)), DesignerActionUIService)

    End Sub

    '' The following private methods will be called by the properties
    Private Function GetPropertyByName(ByVal propName As String, Optional ByVal component As Object = Nothing) As System.ComponentModel.PropertyDescriptor
        ' Looks the name up on the given component, or on the controller when none is passed. An
        ' unknown name throws ArgumentException carrying the name, instead of returning Nothing,
        ' so a misspelt name in a setter fails at once.
        Dim prop As PropertyDescriptor
        If (component Is Nothing) Then
            prop = TypeDescriptor.GetProperties(_Aem)(propName)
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
    ''' Each property or text item's last argument must equal a header's text exactly, for example
    ''' "Settings:", to appear under that header. Each property item's first argument must be the
    ''' name of a public property of this action list, which the panel reads and writes by
    ''' reflection.
    ''' </summary>
    Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
        Dim items As New DesignerActionItemCollection()
        ''Nutral mode methos 
        items.Add(New DesignerActionHeaderItem("Majore Methods:"))
        ' Text items are plain labels that remind the user to call setNutralMode and the tag
        ' methods from code; clicking them runs nothing.
        items.Add(New DesignerActionTextItem("setNutralMode()", "Majore Methods:"))
        items.Add(New DesignerActionTextItem("setTag() and/or setTagInvert()", "Majore Methods:"))
        ''Focus for each state
        items.Add(New DesignerActionHeaderItem("Set Control Focus:"))
        items.Add(New DesignerActionPropertyItem("FocusForAdd", "For Add", "Set Control Focus:"))
        items.Add(New DesignerActionPropertyItem("FocusForEdit", "For Edit", "Set Control Focus:"))
        ''Setting Section
        items.Add(New DesignerActionHeaderItem("Settings:"))
        items.Add(New DesignerActionPropertyItem("CancelByEsc", "Save Cancel By Esc", "Settings:"))
        items.Add(New DesignerActionPropertyItem("SaveButtonCaption", "Save Button Caption", "Settings:"))
        items.Add(New DesignerActionPropertyItem("ApplyTagTxtBoxDisable", "Apply Tag for Disable to Non-AEM Controls", "Settings:"))
        items.Add(New DesignerActionPropertyItem("HideCloseBoxOnAEM", "Hides Form's CloseBox On Add, Edit", "Settings:"))

        Return items

    End Function

    '' Define the methods which will be accessed by the properties above
    '' These are very basic properties, get/set
    Public Property FocusForAdd() As Control
        Get
            Return Me._Aem.FocusForAdd
        End Get
        Set(ByVal value As Control)
            ' Assigning through the PropertyDescriptor, rather than setting the controller
            ' property directly, lets the designer record a component change, so the value is
            ' serialized into the form's designer code.
            Me.GetPropertyByName("FocusForAdd").SetValue(Me._Aem, value)
        End Set
    End Property

    Public Property FocusForEdit() As Control
        Get
            Return Me._Aem.FocusForEdit
        End Get
        Set(ByVal value As Control)
            Me.GetPropertyByName("FocusForEdit").SetValue(Me._Aem, value)
        End Set
    End Property


    <System.ComponentModel.DefaultValueAttribute(False)> _
    Public Property CancelByEsc() As Boolean
        Get
            Return Me._Aem.CancelByEsc
        End Get
        Set(ByVal value As Boolean)
            Me.GetPropertyByName("CancelByEsc").SetValue(Me._Aem, value)
        End Set
    End Property
    <System.ComponentModel.DefaultValueAttribute("Save")> _
    Public Property SaveButtonCaption() As String
        Get
            Return Me._Aem.SaveButtonCaption
        End Get
        Set(ByVal value As String)
            Me.GetPropertyByName("SaveButtonCaption").SetValue(Me._Aem, value)
        End Set
    End Property

    <System.ComponentModel.DefaultValueAttribute(False)> _
    Public Property ApplyTagTxtBoxDisable() As Boolean
        Get
            Return Me._Aem.ApplyTagTxtBoxDisable
        End Get
        Set(ByVal value As Boolean)
            ' Writes through TypeDescriptor directly, without GetPropertyByName's not-found check.
            Me.SetControlProperty("ApplyTagTxtBoxDisable", value)
        End Set
    End Property

    <System.ComponentModel.DefaultValueAttribute(False)> _
    Public Property HideCloseBoxOnAEM() As Boolean
        Get
            Return Me._Aem.HideCloseBoxOnAEM
        End Get
        Set(ByVal value As Boolean)
            Me.GetPropertyByName("HideCloseBoxOnAEM").SetValue(Me._Aem, value)
        End Set
    End Property

    Private Sub SetControlProperty(ByVal property_name As String, ByVal value As Object)

        System.ComponentModel.TypeDescriptor.GetProperties(Me._Aem).Item(property_name).SetValue(Me._Aem, value)

    End Sub

End Class

End Namespace
