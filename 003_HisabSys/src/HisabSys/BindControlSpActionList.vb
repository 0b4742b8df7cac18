' A smart-tag panel for BindControlSp in the Windows Forms designer. GetSortedActionItems lists,
' under headers, property items whose member names must match the properties of this class. The
' designer then reads those properties directly from the control and writes them through property
' descriptors. Writing through a descriptor, rather than assigning the control's property
' directly, lets the designer see the change, so it is recorded for undo and saved into the form's
' code.
Imports System.ComponentModel.Design
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design

Namespace HisabSys
Public Class BindControlSpActionList
    Inherits DesignerActionList

    Private _bindSp As BindControlSp
    Private _DesignerService As DesignerActionUIService = Nothing

    Public Sub New(ByVal component As IComponent)
        MyBase.New(component)
        _bindSp = CType(component, BindControlSp)
        ' GetService returns Nothing when the designer offers no such service.
        _DesignerService = CType(GetService(GetType(DesignerActionUIService)), DesignerActionUIService)
    End Sub

    ''' <summary>
    ''' Looks up the descriptor on _bindSp unless another component is given; a name that is not a
    ''' property throws ArgumentException, so renaming a control property breaks the matching setter
    ''' here.
    ''' </summary>
    Private Function GetPropertyByName(ByVal propName As String, Optional ByVal component As Object = Nothing) As PropertyDescriptor
        Dim prop As PropertyDescriptor
        If component Is Nothing Then
            prop = TypeDescriptor.GetProperties(_bindSp)(propName)
        Else
            prop = TypeDescriptor.GetProperties(component)(propName)
        End If

        If prop Is Nothing Then Throw New ArgumentException("Matching property not found! (XYZ Studio)", propName)
        Return prop
    End Function

    Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
        'Create the return collection of DesignerActionItem objects
        Dim items As New DesignerActionItemCollection()

        ' Each property item's first argument must name a property of this class, its second is
        ' the label shown, and its third must equal a header text to be grouped under it;
        ' IsChangedByDesigner is not listed, so it never appears in the panel.
        With items
            'Behavior Controls - [Bind]
            .Add(New DesignerActionHeaderItem("Bind:"))
            .Add(New DesignerActionPropertyItem("Prefix", "Prefix", "Bind:"))
            .Add(New DesignerActionPropertyItem("Sufix", "Suffix", "Bind:"))
            .Add(New DesignerActionPropertyItem("NullMessage", "NullMessage", "Bind:"))

            .Add(New DesignerActionHeaderItem("Bind: Replace"))
            .Add(New DesignerActionPropertyItem("Replace", "Replace", "Bind: Replace"))
            .Add(New DesignerActionPropertyItem("ReplaceIgnorePrefix", "Replace (Ignore Prefix)", "Bind: Replace"))
            .Add(New DesignerActionPropertyItem("ReplaceIgnoreSufix", "Replace (Ignore Suffix)", "Bind: Replace"))

            'Behavior Control - Label
            .Add(New DesignerActionHeaderItem("Text DisplayStyle:"))
            .Add(New DesignerActionPropertyItem("TextOffset", "TextOffset", "Text DisplayStyle:"))
            .Add(New DesignerActionPropertyItem("TextAlign", "TextAlign", "Text DisplayStyle:"))
            .Add(New DesignerActionPropertyItem("AutoEllipsis", "AutoEllipsis", "Text DisplayStyle:"))

            .Add(New DesignerActionHeaderItem("Formattings:"))
            .Add(New DesignerActionPropertyItem("FormatDate", "FormatDate", "Formattings:"))
        End With
        Return items
    End Function

    Public Property Prefix() As String
        Get
            Return _bindSp.Prefix
        End Get
        Set(ByVal Value As String)
            ' Every setter goes through the descriptor rather than _bindSp.Prefix directly, so the
            ' designer records the change and marks the form as modified.
            GetPropertyByName("Prefix").SetValue(_bindSp, Value)
        End Set
    End Property

    Public Property Sufix() As String
        Get
            Return _bindSp.Sufix
        End Get
        Set(ByVal Value As String)
            GetPropertyByName("Sufix").SetValue(_bindSp, Value)
        End Set
    End Property

    Public Property NullMessage() As String
        Get
            Return _bindSp.NullMessage
        End Get
        Set(ByVal Value As String)
            GetPropertyByName("NullMessage").SetValue(_bindSp, Value)
        End Set
    End Property

    Public Property Replace() As ReplaceValueCollection
        Get
            ' Returns the control's own collection, so edits made through the panel's collection
            ' editor change the control's Replace items in place.
            Return _bindSp.Replace
        End Get
        Set(ByVal Value As ReplaceValueCollection)
            GetPropertyByName("Replace").SetValue(_bindSp, Value)
        End Set
    End Property

    Public Property ReplaceIgnorePrefix() As Boolean
        Get
            Return _bindSp.ReplaceIgnorePrefix
        End Get
        Set(ByVal Value As Boolean)
            GetPropertyByName("ReplaceIgnorePrefix").SetValue(_bindSp, Value)
        End Set
    End Property

    Public Property ReplaceIgnoreSufix() As Boolean
        Get
            Return _bindSp.ReplaceIgnoreSufix
        End Get
        Set(ByVal Value As Boolean)
            GetPropertyByName("ReplaceIgnoreSufix").SetValue(_bindSp, Value)
        End Set
    End Property

    Public Property TextOffset As Point
        Get
            Return _bindSp.TextOffset
        End Get
        Set(value As Point)
            GetPropertyByName("TextOffset").SetValue(_bindSp, value)
        End Set
    End Property

    Public Property TextAlign As ContentAlignment
        Get
            Return _bindSp.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            GetPropertyByName("TextAlign").SetValue(_bindSp, Value)
        End Set
    End Property

    Public Property AutoEllipsis As Boolean
        Get
            Return _bindSp.AutoEllipsis
        End Get
        Set(ByVal Value As Boolean)
            GetPropertyByName("AutoEllipsis").SetValue(_bindSp, Value)
        End Set
    End Property

    Public Property FormatDate() As String
        Get
            Return _bindSp.FormatDate
        End Get
        Set(ByVal Value As String)
            GetPropertyByName("FormatDate").SetValue(_bindSp, Value)
        End Set
    End Property

    Public Property IsChangedByDesigner() As Boolean
        Get
            Return _bindSp.IsChangedByDesigner
        End Get
        Set(ByVal Value As Boolean)
            ' Looks up the descriptor directly instead of through GetPropertyByName;
            ' TypeDescriptor.GetProperties still returns this property even though the control
            ' hides it from the property grid with Browsable(False).
            TypeDescriptor.GetProperties(_bindSp)("IsChangedByDesigner").SetValue(_bindSp, Value)
        End Set
    End Property
End Class
End Namespace
