' Provides design-time smart tag support for the Cbo control. CboDesigner attaches a CboActionList
' during Initialize, and the list groups chosen properties under headers in the smart tag panel.
' Getters read the control or its nested ColorsNormal and EntryValidity objects directly. Setters
' write through TypeDescriptor property descriptors so the designer host can record each edit.
' After writing a nested value, a setter flips IsChangedByDesigner. The ArrowAndForeColorSame flag
' exists only in the action list and, while set, copies the normal arrow colour into the normal
' fore colour.
Imports System.Windows.Forms.Design
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.ComponentModel.Design

Namespace HisabSys.Controls

    ''' <summary>
    ''' Designer for the Cbo control whose only added behaviour is registering the smart tag action
    ''' list.
    ''' </summary>
    Public Class CboDesigner
        Inherits ControlDesigner

        ''' <summary>
        ''' Set in Initialize from the base Control property, so the assignment assumes the designed
        ''' control is a Cbo.
        ''' </summary>
        Dim _cboBox As Cbo
        ''' <summary>
        ''' Created once per Initialize and kept for the designer's lifetime.
        ''' </summary>
        Dim _cboBoxActionList As CboActionList

        ' Standard Smart Tag setup.
        Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
            Get
                ' Returns the base collection unchanged, and Initialize adds the custom list to
                ' that same collection, so the list must be added there rather than built here.
                Return MyBase.ActionLists
            End Get
        End Property

        ''' <summary>
        ''' The base call must come first because it sets the Control property that the next step
        ''' reads.
        ''' </summary>
        Public Overrides Sub Initialize(component As System.ComponentModel.IComponent)
            MyBase.Initialize(component)

            ' Reference to the control we are designing.
            _cboBox = Control

            ' Setup our Smart Tag.
            _cboBoxActionList = New CboActionList(component)
            ' The action list receives the raw component; its constructor casts the component to
            ' Cbo itself.
            ActionLists.Add(_cboBoxActionList)
        End Sub

        ''' <summary>
        ''' Defers to the base rule, so the control can be placed in the same parents as any
        ''' ordinary control.
        ''' </summary>
        Public Overrides Function CanBeParentedTo(parentDesigner As System.ComponentModel.Design.IDesigner) As Boolean
            Return MyBase.CanBeParentedTo(parentDesigner)
        End Function

    End Class

    ''' <summary>
    ''' Smart tag content for Cbo; each property here wraps a property of the control or of one of
    ''' its nested colour and validity objects.
    ''' </summary>
    Public Class CboActionList
        Inherits DesignerActionList

        Dim _cboBox As Controls.Cbo
        ''' <summary>
        ''' Resolved from the component's site in the constructor; it stays Nothing when no such
        ''' service is available.
        ''' </summary>
        Dim _DesignerService As DesignerActionUIService = Nothing

        ''' <summary>
        ''' Backing field held only by this action list instance, never by the control; it starts
        ''' False whenever a new action list is created.
        ''' </summary>
        Private ArrowAndForeColorSame_v As Boolean

        ''' <summary>
        ''' DirectCast throws if the component is not a Cbo, so this list can only serve Cbo
        ''' instances.
        ''' </summary>
        Public Sub New(ByVal component As IComponent)

            MyBase.New(component)

            ' Get a reference to the control we are designing.
            _cboBox = DirectCast(component, Controls.Cbo)

            ' Setup our service.
            _DesignerService = GetService(GetType(DesignerActionUIService))

        End Sub

        ''' <summary>
        '''  Helper method to retrieve a Property. 
        ''' </summary>
        ''' <param name="propName">The name of the property.</param>
        ''' <param name="component">If this is defined we search for the property within this class. If no value is defined default to the control.</param>
        ''' <returns>A System.ComponentModel.PropertyDescriptor.</returns>
        Private Function GetPropertyByName(ByVal propName As String, _
                                            Optional ByVal component As System.Object = Nothing) As PropertyDescriptor
            ' Looks the name up among the properties of either the control or the given nested
            ' object; names are matched against that object's own properties, not this list's.
            Dim prop As PropertyDescriptor

            If component Is Nothing Then
                prop = TypeDescriptor.GetProperties(_cboBox)(propName)
            Else
                prop = TypeDescriptor.GetProperties(component)(propName)
            End If

            ' An unknown name throws ArgumentException with the name as parameter, so a misspelled
            ' property fails at edit time instead of silently doing nothing.
            If prop Is Nothing Then
                Throw New ArgumentException("Matching property not found! (Northwind Studio)", propName)
            Else
                Return prop
            End If
        End Function

        ''' <summary>
        ''' Standard method used to configure the Smart Tag.
        ''' </summary>
        Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
            ' Each property item's first argument must match a property name on this class, and
            ' its category must match a header text for it to appear under that header.
            Dim items As New DesignerActionItemCollection

            With items

                .Add(New DesignerActionHeaderItem("Color:"))
                .Add(New DesignerActionPropertyItem("ColorGradient", "Color Gradient", "Color:"))
                .Add(New DesignerActionPropertyItem("BackColorEven", "Color (even items)", "Color:"))
                .Add(New DesignerActionPropertyItem("BackColorOdd", "Color (odd items)", "Color:"))

                'ColorsNormal
                .Add(New DesignerActionHeaderItem("ColorsNormal:"))
                ' Only this item carries a description; NormalForeColor has no item of its own and
                ' changes only through this flag or the arrow setter.
                .Add(New DesignerActionPropertyItem("ArrowAndForeColorSame", "Arrow, ForeColor Same?", "ColorsNormal:", "Check - ForeColor will be similar to arrow."))
                .Add(New DesignerActionPropertyItem("NormalArrow", "Normal Arrow", "ColorsNormal:"))
                .Add(New DesignerActionPropertyItem("NormalArrowBox", "Normal ArrowBox", "ColorsNormal:"))
                .Add(New DesignerActionPropertyItem("NormalBorder", "Normal Border", "ColorsNormal:"))

                .Add(New DesignerActionHeaderItem("Settings:"))
                .Add(New DesignerActionPropertyItem("DropDownStyle", "DropDown Style", "Settings:"))
                ' Exposes the control's item list for unbound data, edited with the collection
                ' editor named on the Items property below.
                .Add(New DesignerActionPropertyItem("Items", "Items (Data Unbound)", "Settings:"))
                .Add(New DesignerActionPropertyItem("SelectItemBold", "SelectedItem Bold", "Settings:"))
                .Add(New DesignerActionPropertyItem("NextKeySupport", "NextKey Support", "Settings:"))
                .Add(New DesignerActionPropertyItem("AutoComplete", "Auto Complete", "Settings:"))
                .Add(New DesignerActionPropertyItem("AutoDropDown", "Auto DropDown for empty selection", "Settings:"))

                .Add(New DesignerActionHeaderItem("MultiColumns:"))
                .Add(New DesignerActionPropertyItem("MultiColumns", "Support?", "MultiColumns:"))
                .Add(New DesignerActionPropertyItem("MultiColumnsShown", "How many Columns?", "MultiColumns:", "0 - Shown all columns. Else any positive number for shown cloumns from left side."))

                .Add(New DesignerActionHeaderItem("Hint:"))
                .Add(New DesignerActionPropertyItem("HintHide", "Hint Hide", "Hint:"))
                .Add(New DesignerActionPropertyItem("HintColor", "Hint Color", "Hint:"))
                .Add(New DesignerActionPropertyItem("HintText", "Hint Text", "Hint:"))

                .Add(New DesignerActionHeaderItem("EntryValidity:"))
                .Add(New DesignerActionPropertyItem("Required", "Required", "EntryValidity:"))
                .Add(New DesignerActionPropertyItem("RequiredSignShow", "RequiredSign Show", "EntryValidity:"))
                .Add(New DesignerActionPropertyItem("ShowErrorIcon", "Show Error Icon", "EntryValidity:"))

            End With

            Return items
        End Function

        ' Properties
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
            Editor("System.Windows.Forms.Design.ListControlStringCollectionEditor, System.Design, Version=4.0.0.0, Culture=neutral", GetType(System.Drawing.Design.UITypeEditor)), _
            Localizable(True), _
            MergableProperty(False) _
        > _
        Public Property Items() As System.Windows.Forms.ComboBox.ObjectCollection
            Get
                ' Returns the control's live collection, so the collection editor changes the
                ' control's items in place.
                Return _cboBox.Items
            End Get
            Set(value As System.Windows.Forms.ComboBox.ObjectCollection)
                ' Replacing the whole collection goes through the control's descriptor like the
                ' other setters.
                GetPropertyByName("Items").SetValue(_cboBox, value)
            End Set
        End Property

        ''' <summary>
        ''' Like the simple properties that follow, the getter reads the control directly and the
        ''' setter goes through the control's descriptor so the host sees the edit.
        ''' </summary>
        Property ColorGradient() As Color
            Get
                Return _cboBox.ColorGradient
            End Get
            Set(value As Color)
                GetPropertyByName("ColorGradient").SetValue(_cboBox, value)
            End Set
        End Property

        Property BackColorEven() As Color
            Get
                Return _cboBox.BackColorEven
            End Get
            Set(value As Color)
                GetPropertyByName("BackColorEven").SetValue(_cboBox, value)
            End Set
        End Property

        Property BackColorOdd() As Color
            Get
                Return _cboBox.BackColorOdd
            End Get
            Set(value As Color)
                GetPropertyByName("BackColorOdd").SetValue(_cboBox, value)
            End Set
        End Property

        Property DropDownStyle() As ComboBoxStyle
            Get
                Return _cboBox.DropDownStyle
            End Get
            Set(value As ComboBoxStyle)
                GetPropertyByName("DropDownStyle").SetValue(_cboBox, value)
            End Set
        End Property

        Property SelectItemBold() As Boolean
            Get
                Return _cboBox.SelectItemBold
            End Get
            Set(value As Boolean)
                GetPropertyByName("SelectItemBold").SetValue(_cboBox, value)
            End Set
        End Property

        Property NextKeySupport() As Boolean
            Get
                Return _cboBox.NextKeySupport
            End Get
            Set(value As Boolean)
                GetPropertyByName("NextKeySupport").SetValue(_cboBox, value)
            End Set
        End Property

        Property AutoComplete() As Boolean
            Get
                Return _cboBox.AutoComplete
            End Get
            Set(value As Boolean)
                GetPropertyByName("AutoComplete").SetValue(_cboBox, value)
            End Set
        End Property

        Property AutoDropDown() As Boolean
            Get
                Return _cboBox.AutoDropDown
            End Get
            Set(value As Boolean)
                GetPropertyByName("AutoDropDown").SetValue(_cboBox, value)
            End Set
        End Property

        Property MultiColumns() As Boolean
            Get
                Return _cboBox.MultiColumns
            End Get
            Set(value As Boolean)
                GetPropertyByName("MultiColumns").SetValue(_cboBox, value)
            End Set
        End Property

        ''' <summary>
        ''' The value is passed on unchecked; any range handling belongs to the control's own
        ''' property.
        ''' </summary>
        Property MultiColumnsShown() As Int32
            Get
                Return _cboBox.MultiColumnsShown
            End Get
            Set(value As Int32)
                GetPropertyByName("MultiColumnsShown").SetValue(_cboBox, value)
            End Set
        End Property

        Property HintColor() As System.Drawing.Color
            Get
                Return _cboBox.HintColor
            End Get
            Set(value As System.Drawing.Color)
                GetPropertyByName("HintColor").SetValue(_cboBox, value)
            End Set
        End Property

        Property HintHide() As Boolean
            Get
                Return _cboBox.HintHide
            End Get
            Set(value As Boolean)
                GetPropertyByName("HintHide").SetValue(_cboBox, value)
            End Set
        End Property

        Property HintText() As String
            Get
                Return _cboBox.HintText
            End Get
            Set(value As String)
                GetPropertyByName("HintText").SetValue(_cboBox, value)
            End Set
        End Property

        Property Required() As Boolean
            Get
                Return _cboBox.EntryValidity.Required
            End Get
            Set(value As Boolean)
                ' The descriptor comes from the EntryValidity object and the value is written to
                ' that object, not to the control.
                GetPropertyByName("Required", _cboBox.EntryValidity).SetValue(_cboBox.EntryValidity, value)
                ' Needed for IsChangedByDesigner to Same value will not stop effect
                IsChangedByDesigner = Not IsChangedByDesigner
            End Set
        End Property

        Property ShowErrorIcon() As Boolean
            Get
                Return _cboBox.EntryValidity.ShowErrorIcon
            End Get
            Set(value As Boolean)
                GetPropertyByName("ShowErrorIcon", _cboBox.EntryValidity).SetValue(_cboBox.EntryValidity, value)
                ' Needed for IsChangedByDesigner to Same value will not stop effect
                IsChangedByDesigner = Not IsChangedByDesigner
            End Set
        End Property

        Property RequiredSignShow() As Boolean
            Get
                Return _cboBox.EntryValidity.RequiredSignShow
            End Get
            Set(value As Boolean)
                GetPropertyByName("RequiredSignShow", _cboBox.EntryValidity).SetValue(_cboBox.EntryValidity, value)
                ' Needed for IsChangedByDesigner to Same value will not stop effect
                IsChangedByDesigner = Not IsChangedByDesigner
            End Set
        End Property

        Property NormalArrow() As Color
            Get
                Return _cboBox.ColorsNormal.Arrow
            End Get
            Set(value As Color)
                ' Writes the arrow colour into the nested ColorsNormal object.
                GetPropertyByName("Arrow", _cboBox.ColorsNormal).SetValue(_cboBox.ColorsNormal, value)
                ' Reads back the just-stored arrow colour. Example: with the flag on and
                ' IsChangedByDesigner False, the NormalForeColor setter turns it True, then the
                ' next line turns it False again.
                If ArrowAndForeColorSame_v = True Then NormalForeColor = NormalArrow
                ' Needed for IsChangedByDesigner to Same value will not stop effect
                IsChangedByDesigner = Not IsChangedByDesigner
            End Set
        End Property

        Property NormalArrowBox() As Color
            Get
                Return _cboBox.ColorsNormal.ArrowBox
            End Get
            Set(value As Color)
                ' Unaffected by ArrowAndForeColorSame; only the arrow colour is mirrored.
                GetPropertyByName("ArrowBox", _cboBox.ColorsNormal).SetValue(_cboBox.ColorsNormal, value)
                ' Needed for IsChangedByDesigner to Same value will not stop effect
                IsChangedByDesigner = Not IsChangedByDesigner
            End Set
        End Property

        Property NormalBorder() As Color
            Get
                Return _cboBox.ColorsNormal.Border
            End Get
            Set(value As Color)
                ' Same nested-object write pattern as the arrow box, followed by the same flag
                ' flip.
                GetPropertyByName("Border", _cboBox.ColorsNormal).SetValue(_cboBox.ColorsNormal, value)
                ' Needed for IsChangedByDesigner to Same value will not stop effect
                IsChangedByDesigner = Not IsChangedByDesigner
            End Set
        End Property

        Property ArrowAndForeColorSame() As Boolean
            Get
                Return ArrowAndForeColorSame_v
            End Get
            Set(value As Boolean)
                ' Stored locally only, so the choice is not kept on the control and is lost when a
                ' new action list is built.
                ArrowAndForeColorSame_v = value
                ' Switching on copies the current arrow colour at once. Switching off leaves the
                ' fore colour as it is; it does not restore an earlier value.
                If ArrowAndForeColorSame_v = True Then NormalForeColor = NormalArrow
            End Set
        End Property

        ''' <summary>
        ''' Not shown in the smart tag; it is used by the arrow and flag setters to keep the fore
        ''' colour in step with the arrow.
        ''' </summary>
        Property NormalForeColor() As Color
            Get
                Return _cboBox.ColorsNormal.ForeColor
            End Get
            Set(value As Color)
                ' The ColorsNormal object is passed as the component, so the lookup finds its
                ' ForeColor and not the control's own ForeColor property.
                GetPropertyByName("ForeColor", _cboBox.ColorsNormal).SetValue(_cboBox.ColorsNormal, value)
                ' Needed for IsChangedByDesigner to Same value will not stop effect
                IsChangedByDesigner = Not IsChangedByDesigner
            End Set
        End Property

        ''' <summary>
        ''' Toggled after each nested write, so every edit gives the control a value different from
        ''' its current one even when the nested value was set to what it already held.
        ''' </summary>
        Property IsChangedByDesigner() As Boolean
            Get
                Return _cboBox.IsChangedByDesigner
            End Get
            Set(value As Boolean)
                ' The descriptor is taken directly rather than through GetPropertyByName, so a
                ' missing name would not raise that helper's ArgumentException.
                TypeDescriptor.GetProperties(_cboBox)("IsChangedByDesigner").SetValue(_cboBox, value)
            End Set
        End Property

    End Class

End Namespace
