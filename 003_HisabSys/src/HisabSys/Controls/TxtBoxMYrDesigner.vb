Imports System.Windows.Forms.Design
Imports System.ComponentModel.Design


Namespace HisabSys.Controls
    ''' <summary>
    ''' Designer that adds the month-year smart-tag list to the control's standard action lists.
    ''' </summary>
    Public Class TxtBoxMYrDesigner
        Inherits ControlDesigner

        ' keep a reference to the ActionList and Control classes
        Private _txtBox As TxtBoxMYr
        ''' <summary>
        ''' Created once in Initialize and added to the base ActionLists, which the ActionLists
        ''' property returns unchanged.
        ''' </summary>
        Private _txtBoxActionList As TxtBoxMYrActionList

        ' overridden to allow for the addition of the control's SmartTag ActionList by the Designer
        Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
            Get
                ' get the standard list of ActionLists
                Return MyBase.ActionLists
            End Get
        End Property

        ' Initializes the ActionList Designer and creates an instance the custom ActionList items.
        Public Overrides Sub Initialize(ByVal component As System.ComponentModel.IComponent)
            ' initialize the base class
            MyBase.Initialize(component)

            ' keep a reference to the control class whose ActionLists we will manipulate in our
            ' TxtBoxActionList class
            _txtBox = DirectCast(Me.Control, TxtBoxMYr)

            ' keep an instance of our custom SmartTag ActionList items
            _txtBoxActionList = New TxtBoxMYrActionList(component)

            ' add the action list items to the list of available action lists in the Designer
            Me.ActionLists.Add(_txtBoxActionList)
        End Sub

        ''' <summary>
        ''' Defers entirely to ControlDesigner, so parenting rules are unchanged.
        ''' </summary>
        Public Overrides Function CanBeParentedTo(ByVal parentDesigner As IDesigner) As Boolean
            Return MyBase.CanBeParentedTo(parentDesigner)
        End Function

    End Class
End Namespace
