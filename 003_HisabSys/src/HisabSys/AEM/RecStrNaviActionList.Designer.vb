Imports System.Windows.Forms.Design
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design

Namespace HisabSys.AEM
Public Class RecStrNaviDesigner
  Inherits System.Windows.Forms.Design.ControlDesigner

#Region "DataNavigator - 86400"

  Dim _recStrNaviActionList As RecStrNaviActionList
  Dim _RNavi As RecStrNavigator

  Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
    Get
      Return MyBase.ActionLists
    End Get
  End Property

  Public Overrides Sub Initialize(ByVal component As System.ComponentModel.IComponent)
    MyBase.Initialize(component)
    ' Use this line only with the control designer
    _RNavi = CType(Control, RecStrNavigator)
    _recStrNaviActionList = New RecStrNaviActionList(component)
    ActionLists.Add(_recStrNaviActionList)
  End Sub

  Public Overrides Function CanBeParentedTo(ByVal parentDesigner As IDesigner) As Boolean
    Return MyBase.CanBeParentedTo(parentDesigner)
  End Function
#End Region
End Class

Public Class RecStrNaviActionList
  Inherits DesignerActionList

#Region "DataNavigator - 86400"
  Dim _RNavi As RecStrNavigator

  Private _DesignerService As System.ComponentModel.Design.DesignerActionUIService = Nothing
  Private Function GetPropertyByName(ByVal propName As String, Optional ByVal component As Object = Nothing) As PropertyDescriptor
    If component Is Nothing Then
      Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(_RNavi)(propName)
      If prop Is Nothing Then
        Throw New ArgumentException("Matching property not found! (ZENVAREX Design)", propName)
      Else
        Return prop
      End If
    Else
      Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(component)(propName)
      If prop Is Nothing Then
        Throw New ArgumentException("Matching property not found! (ZENVAREX Design)", propName)
      Else
        Return prop
      End If
    End If
  End Function

  Public Overrides Function GetSortedActionItems() As System.ComponentModel.Design.DesignerActionItemCollection
    Dim Coll As New DesignerActionItemCollection
    Coll.Add(New DesignerActionHeaderItem("Majore Methods:"))

    Coll.Add(New DesignerActionTextItem("SetConnString()", "Majore Methods:"))
    Coll.Add(New DesignerActionTextItem(Space(10) & "No params to auto set for Business.", "Majore Methods:"))
    Coll.Add(New DesignerActionTextItem(Space(10) & "With params to set for all DataManagers.", "Majore Methods:"))
    Coll.Add(New DesignerActionTextItem("SetPARENT() or SetParentCHILD()", "Majore Methods:"))
    Coll.Add(New DesignerActionTextItem(Space(10) & "(BindingSource, cDataTableName, string cDataKeyField)", "Majore Methods:"))
    Coll.Add(New DesignerActionTextItem(Space(10) & "(ParentBS, cParentTableName, numeric cParentKeyField", "Majore Methods:"))
    Coll.Add(New DesignerActionTextItem(Space(10) & " ChildBS, cChildTableName, string cChildKeyField)", "Majore Methods:"))

    Coll.Add(New DesignerActionHeaderItem("AEM"))
    Coll.Add(New DesignerActionPropertyItem("AEM_Ref", "AEM Ref.", "AEM"))

    ' Items are sorted by category in order of addition, and 
    ' properties and methods are sorted alphabetically within categories. 
    Coll.Add(New DesignerActionHeaderItem("Settings"))
    Coll.Add(New DesignerActionPropertyItem("TopParentAtInitial", "Shows Top Record on load", "Settings"))
    Coll.Add(New DesignerActionPropertyItem("ValidCoSupported", "Shows data from valid company", "Settings"))
    Coll.Add(New DesignerActionPropertyItem("ShowTotalRecCounter", "Show Total Record counter", "Settings"))

    Return Coll
  End Function


  ''' <summary>
  ''' AEM_Ref Property Passed from Puggable RecStrNavigator from Control.Designer.vb
  ''' </summary>
  <DefaultValue(GetType(oAddEditModeController), "Nothing")> _
  Public Property AEM_Ref() As oAddEditModeController
    Get
      Return _RNavi.AEM_Ref
    End Get
    Set(ByVal value As oAddEditModeController)
      GetPropertyByName("AEM_Ref", Nothing).SetValue(_RNavi, value)
    End Set
  End Property

  ''' <summary>
  ''' TopParentAtInitial Property Passed from Puggable DataNavigator
  ''' </summary>
  <Description("Start Initially by setting GoTop of the parent data.")> _
  <DefaultValue(False)> _
  Public Property TopParentAtInitial() As Boolean
    Get
      Return _RNavi.TopParentAtInitial
    End Get
    Set(ByVal value As Boolean)
      SetControlProperty("TopParentAtInitial", value)
    End Set
  End Property

  ''' <summary>
  ''' ValidCoSupported Property Passed from Puggable DataNavigator
  ''' </summary>
  <Description("True - Data available when SystemData.Company.Master.ValidCo")> _
  <DefaultValue(True)> _
  Public Property ValidCoSupported() As Boolean
    Get
      Return _RNavi.ValidCoSupported
    End Get
    Set(ByVal value As Boolean)
      SetControlProperty("ValidCoSupported", value)
    End Set
  End Property

  ''' <summary>
  ''' ShowTotalRecCounter Property Passed from Puggable DataNavigator
  ''' </summary>
  <DefaultValue(False)> _
  Public Property ShowTotalRecCounter() As Boolean
    Get
      Return _RNavi.ShowTotalRecCounter
    End Get
    Set(ByVal value As Boolean)
      SetControlProperty("ShowTotalRecCounter", value)
    End Set
  End Property

  Private Sub SetControlProperty(ByVal property_name As String, ByVal value As Object)
    Dim item As PropertyDescriptor = TypeDescriptor.GetProperties(_RNavi)(property_name)
    item.SetValue(_RNavi, value)
  End Sub

  Sub New(ByVal component As IComponent)
    MyBase.New(component)
    _RNavi = CType(component, RecStrNavigator)
    _DesignerService = CType(GetService(GetType(System.ComponentModel.Design.DesignerActionUIService)), System.ComponentModel.Design.DesignerActionUIService)
  End Sub

#End Region
End Class
End Namespace
