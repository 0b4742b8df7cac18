' Gives the RecNavigator control design-time support in the Windows Forms designer. During
' Initialize, the designer class casts its control to RecNavigator and adds an action list, which
' builds the control's smart-tag panel: text hints about setup methods, plus editable entries for
' four navigator properties. Each action-list property reads the live value from the navigator and
' writes it back through its PropertyDescriptor instead of assigning it directly, so the designer
' sees the change. The panel entries exist only after Initialize has run.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design

Namespace HisabSys.AEM
    Public Class RecNaviDesigner
        Inherits ControlDesigner
        ''' <summary>
        ''' Set once in Initialize. The DirectCast throws InvalidCastException if this designer is
        ''' attached to anything other than a RecNavigator.
        ''' </summary>
        Private _RNavi As RecNavigator
        Private _recNaviActionList As RecNaviActionList


        ''' <summary>
        ''' Returns the base collection untouched. Initialize adds the custom list to it, so that
        ''' list shows up only if the base returns the same collection on each call.
        ''' </summary>
        Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
            Get
                Return MyBase.ActionLists
            End Get
        End Property


        Public Overrides Sub Initialize(component As IComponent)
            MyBase.Initialize(component)

            ' Control is filled in by MyBase.Initialize, so this cast must come after the base
            ' call.
            _RNavi = DirectCast(Control, RecNavigator)

            ' Add in the design time action list 
            _recNaviActionList = New RecNaviActionList(component)
            ActionLists.Add(_recNaviActionList)
        End Sub

        Public Overrides Function CanBeParentedTo(parentDesigner As IDesigner) As Boolean

            Return MyBase.CanBeParentedTo(parentDesigner)
        End Function

    End Class

    Public Class RecNaviActionList
        Inherits DesignerActionList

        Private _RNavi As RecNavigator

        ''' <summary>
        ''' Stays Nothing when the host provides no DesignerActionUIService.
        ''' </summary>
        Private _DesignerService As DesignerActionUIService = Nothing     ' To support DesignerActionUI service


        Public Sub New(component As IComponent)
            MyBase.New(component)
            _RNavi = DirectCast(component, RecNavigator)
            _DesignerService = DirectCast(GetService(GetType(DesignerActionUIService)), DesignerActionUIService)
        End Sub

        ''' <summary>
        ''' Looks up a property by name on the given component, or on the navigator when none is
        ''' passed. An unknown name such as "AEM_Ref" on a control without it raises
        ''' ArgumentException, with the name as the parameter name.
        ''' </summary>
        Private Function GetPropertyByName(propName As String, Optional component As Object = Nothing) As System.ComponentModel.PropertyDescriptor
            Dim prop As PropertyDescriptor
            If component Is Nothing Then
                prop = TypeDescriptor.GetProperties(_RNavi)(propName)
            Else
                prop = TypeDescriptor.GetProperties(component)(propName)
            End If
            If prop Is Nothing Then
                Throw New ArgumentException("Matching property not found! (Northwind Studio)", propName)
            Else
                Return prop
            End If
        End Function

        ' Smart tags
        Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
            ' Items are shown in the order they are added. Each category string must match its
            ' header text exactly, such as "Majore Methods:", or the item is not grouped under
            ' that header.
            Dim actionItems As New DesignerActionItemCollection()

            actionItems.Add(New DesignerActionHeaderItem("Majore Methods:"))
            actionItems.Add(New DesignerActionTextItem("SetConnString()", "Majore Methods:"))
            ' Space(10) indents these text items so they read as continuation lines under the
            ' method name above them.
            actionItems.Add(New DesignerActionTextItem(Space(10) & "No params to auto set for Business.", "Majore Methods:"))
            actionItems.Add(New DesignerActionTextItem(Space(10) & "With params to set for all DataManagers.", "Majore Methods:"))
            actionItems.Add(New DesignerActionTextItem("SetPARENT() or SetParentCHILD()", "Majore Methods:"))
            actionItems.Add(New DesignerActionTextItem(Space(10) & "(BindingSource, cDataTableName, numeric cDataKeyField)", "Majore Methods:"))
            actionItems.Add(New DesignerActionTextItem(Space(10) & "(ParentBS, cParentTableName, numeric cParentKeyField", "Majore Methods:"))
            actionItems.Add(New DesignerActionTextItem(Space(10) & " ChildBS, cChildTableName, numeric cChildKeyField)", "Majore Methods:"))


            actionItems.Add(New DesignerActionHeaderItem("AEM"))
            ' Property item names must match the public property names of this action list,
            ' because the panel binds to them by name.
            actionItems.Add(New DesignerActionPropertyItem("AEM_Ref", "AEM Ref.", "AEM"))

            actionItems.Add(New DesignerActionHeaderItem("Settings"))
            actionItems.Add(New DesignerActionPropertyItem("TopParentAtInitial", "Shows Top Record on load", "Settings"))
            actionItems.Add(New DesignerActionPropertyItem("ValidCoSupported", "Shows data from valid company", "Settings"))
            actionItems.Add(New DesignerActionPropertyItem("ShowTotalRecCounter", "Show Total Record counter", "Settings"))


            Return actionItems
        End Function

        <DefaultValue(GetType(oAddEditModeController), "Nothing")> _
        Public Property [AEM_Ref]() As oAddEditModeController
            Get
                Return _RNavi.AEM_Ref
            End Get
            Set(value As oAddEditModeController)
                ' Setting the value through the descriptor lets the designer record the change for
                ' undo and code serialization. A missing property throws here.
                GetPropertyByName("AEM_Ref").SetValue(_RNavi, value)
            End Set
        End Property


        ' True - Shows top record (parent) initially when form opens
        <System.ComponentModel.DefaultValue(False)> _
         <System.ComponentModel.Description("Start Initially by setting GoTop of the parent data.")> _
        Public Property [TopParentAtInitial]() As Boolean
            Get
                Return _RNavi.TopParentAtInitial
            End Get
            Set(ByVal value As Boolean)
                ' Written through SetControlProperty, the same descriptor path that AEM_Ref uses.
                SetControlProperty("TopParentAtInitial", value)
            End Set
        End Property

        ' True - Imposes RecMode and Current/ValidCo
        <System.ComponentModel.DefaultValue(True)> _
          <System.ComponentModel.Description("True - Data available when SystemData.Company.Master.ValidCo")> _
        Public Property [ValidCoSupported]() As Boolean
            Get
                Return _RNavi.ValidCoSupported
            End Get
            Set(ByVal value As Boolean)
                SetControlProperty("ValidCoSupported", value)
            End Set
        End Property

        <System.ComponentModel.DefaultValue(False)> _
        Public Property [ShowTotalRecCounter]() As Boolean
            Get
                Return _RNavi.ShowTotalRecCounter
            End Get
            Set(ByVal value As Boolean)
                SetControlProperty("ShowTotalRecCounter", value)
            End Set
        End Property


        ''' <summary>
        ''' Unlike GetPropertyByName, there is no check for Nothing, so an unknown name fails with a
        ''' NullReferenceException on SetValue.
        ''' </summary>
        Private Sub SetControlProperty(property_name As String, value As Object)
            Dim PropDesc As PropertyDescriptor = TypeDescriptor.GetProperties(_RNavi)(property_name)
            PropDesc.SetValue(_RNavi, value)
        End Sub
    End Class
End Namespace
