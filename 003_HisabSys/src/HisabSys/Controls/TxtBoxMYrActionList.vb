' Supplies the smart-tag panel for TxtBoxMYr in the Windows Forms designer. GetSortedActionItems
' lists two headed groups whose entries name public properties of this class. Each property reads
' from the control and writes through a PropertyDescriptor looked up by name, so the change goes
' through the designer's property system instead of a direct assignment. Required and
' ShowErrorIcon act on the control's nested RequiredValidity object. Those two setters and
' CenturyBySystem then invert the control's IsChangedByDesigner flag.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design

Namespace HisabSys.Controls
    Public Class TxtBoxMYrActionList
        Inherits DesignerActionList

        ' keep a reference to the Control assoiated with this Designer
        Private _txtBox As TxtBoxMYr
        Private _DesignerService As DesignerActionUIService = Nothing

        ' add the control reference to the constructor, and assign to a private variable
        Public Sub New(ByVal component As IComponent)
            MyBase.New(component)
            ' The cast fails for any component that is not a TxtBoxMYr, so this list serves only
            ' that control.
            Me._txtBox = DirectCast(component, TxtBoxMYr)

            Me._DesignerService = CType(GetService(GetType(DesignerActionUIService)), DesignerActionUIService)
        End Sub

        ' helper method to return the PropertyDescriptor based on the property name
        Private Function GetPropertyByName(ByVal propName As String, Optional ByVal component As Object = Nothing) As PropertyDescriptor
            ' Looks the name up on the control, or on the given object such as RequiredValidity.
            ' It throws when the name is missing, so renaming a control property breaks the
            ' matching smart-tag entry at run time.
            Dim prop As PropertyDescriptor
            If component Is Nothing Then
                prop = TypeDescriptor.GetProperties(Me._txtBox)(propName)
            Else
                prop = TypeDescriptor.GetProperties(component)(propName)
            End If
            If (prop Is Nothing) Then
                Throw New ArgumentException("Matching property not found! (ZENVAREX Design)", propName)
            End If
            Return prop
        End Function

        ' overridden to give the Designer code knowledge of the available ActionListItems
        Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
            ' Each property item's first argument must match a property of this class. Its
            ' category must equal a header's text for the item to sit under that header.
            Dim items As New DesignerActionItemCollection

            ' Add a HeaderActionItem to the Settings category
            items.Add(New DesignerActionHeaderItem("Settings:"))

            ' Now add a PropertyItem to the Settings Category
            items.Add(New DesignerActionPropertyItem("CenturyBySystem", "Century On by System", "Settings:"))
            ' While CenturyBySystem is True, the control ignores writes to CenturyOn, so this
            ' entry then has no effect.
            items.Add(New DesignerActionPropertyItem("CenturyOn", "Century On", "Settings:"))
            ' The control keeps one character and turns an empty value into /.
            items.Add(New DesignerActionPropertyItem("Separator", "Separator", "Settings:"))
            items.Add(New DesignerActionHeaderItem("EntryValidity:"))
            items.Add(New DesignerActionPropertyItem("Required", "Required", "EntryValidity:"))
            items.Add(New DesignerActionPropertyItem("ShowErrorIcon", "Show Error Icon", "EntryValidity:"))

            Return items
        End Function

        Public Property IsChangedByDesigner() As Boolean
            Get
                Return Me._txtBox.IsChangedByDesigner
            End Get
            Set(value As Boolean)
                ' Set through its descriptor, like the other properties, rather than by direct
                ' assignment.
                CType(TypeDescriptor.GetProperties(Me._txtBox)("IsChangedByDesigner"), PropertyDescriptor).SetValue(Me._txtBox, value)
                Exit Property
            End Set

        End Property

        Public Property CenturyBySystem() As Boolean
            Get
                Return Me._txtBox.CenturyBySystem
            End Get
            Set(value As Boolean)
                Me.GetPropertyByName("CenturyBySystem").SetValue(Me._txtBox, value)
                ' Inverting the flag, rather than setting it to True, changes its value on every
                ' edit.
                Me.IsChangedByDesigner = Not IsChangedByDesigner
                Exit Property
            End Set
        End Property
        Public Property CenturyOn() As Boolean
            Get
                Return Me._txtBox.CenturyOn
            End Get
            Set(value As Boolean)
                Me.GetPropertyByName("CenturyOn").SetValue(Me._txtBox, value)
                Exit Property
            End Set
        End Property

        Public Property Separator() As String
            Get
                Return Me._txtBox.Separator
            End Get
            Set(value As String)
                Me.GetPropertyByName("Separator").SetValue(Me._txtBox, value)
                Exit Property
            End Set
        End Property

        Public Property Required() As Boolean
            Get
                Return Me._txtBox.RequiredValidity.Required
            End Get
            Set(value As Boolean)
                ' The descriptor is taken from RequiredValidity, and the value is written to that
                ' object rather than to the control.
                Me.GetPropertyByName("Required", Me._txtBox.RequiredValidity).SetValue(Me._txtBox.RequiredValidity, value)
                Me.IsChangedByDesigner = Not IsChangedByDesigner
                Exit Property
            End Set
        End Property

        Public Property ShowErrorIcon() As Boolean
            Get
                Return Me._txtBox.RequiredValidity.ShowErrorIcon
            End Get
            Set(value As Boolean)
                Me.GetPropertyByName("ShowErrorIcon", Me._txtBox.RequiredValidity).SetValue(Me._txtBox.RequiredValidity, value)
                Me.IsChangedByDesigner = Not IsChangedByDesigner
                Exit Property
            End Set
        End Property

    End Class
End Namespace
