' Holds the data-binding and row-coloring settings for a grid as one expandable designer property:
' where the data comes from (connection, database type, table, columns, filter), how dates are
' formatted, and which back colors mark edited and validated rows. The Editor attribute hands
' painting of the property-grid swatch to DgvDataEditor, which reads the two row colors. The
' TypeConverter attribute lets DataConverter show a one-line summary. Only the DataColumns setter
' raises DataOptionsChanged; every other property changes silently, so listeners hear only of
' column-list changes.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Drawing

Namespace HisabSys
<Editor(GetType(DgvDataEditor), GetType(UITypeEditor))> _
<TypeConverter(GetType(DataConverter))> _
Public Class Data

   ''' <summary>
   ''' Raised through OnDataOptionsChanged after each DataColumns assignment, including one that
   ''' stores the same text again.
   ''' </summary>
   Public Event DataOptionsChanged()

   Dim m_DataColumnsRaw As String = ""
   ''' <summary>
   ''' Overridable so a subclass can react to the notification, or withhold it by not calling the
   ''' base, before the event is raised.
   ''' </summary>
   Protected Overridable Sub OnDataOptionsChanged()
      RaiseEvent DataOptionsChanged()
   End Sub

   <Browsable(True)> _
   <Description("The first column should be an identity column. See> ColDisplay.DisplayList")> _
   <DefaultValue("")> _
   Public Property DataColumns() As String
      Get
         Return m_DataColumnsRaw
      End Get
      Set(ByVal value As String)
         ' The stored value is whatever oLIB.Strings.RemoveSpaceFromCommaList returns for the
         ' input, so the getter may not echo back the exact text assigned. The event fires only
         ' after the field is updated, so handlers read the new list.
         m_DataColumnsRaw = oLIB.Strings.RemoveSpaceFromCommaList(value)
         OnDataOptionsChanged()
      End Set
   End Property

   ''' <summary>
   ''' This field has no initializer, so the getter returns Nothing until a value is assigned.
   ''' </summary>
   Dim m_DataColumnsTable As String
   <Browsable(True)> _
   <DefaultValue("")> _
   <Description("The table name to be used.")> _
   Public Property DataColumnsTable() As String
      Get
         Return m_DataColumnsTable
      End Get
      Set(ByVal value As String)
         m_DataColumnsTable = value
      End Set
   End Property

   Dim m_DataConnection As String = ""
   <Browsable(True)> _
   <DefaultValue("")> _
   <Description("The connection string to be used to fill data.")> _
   Public Property DataConnection() As String
      Get
         Return m_DataConnection
      End Get
      Set(ByVal value As String)
         m_DataConnection = value
      End Set
   End Property

   Dim DataConnType_v As eConnString = eConnString.BussinessOrData
   <Description("When DataConnection left blank, this property would be used instead.")> _
   <DefaultValue(GetType(eConnString), "BussinessOrData")> _
   Public Property DataConnType() As eConnString
      Get
         Return DataConnType_v
      End Get
      Set(ByVal value As eConnString)
         DataConnType_v = value
      End Set
   End Property

   Dim DataBaseType_v As eDataBaseTyp = eDataBaseTyp.MDB
   <DefaultValue(GetType(eDataBaseTyp), "MDB")> _
   <Description("Database type to be used to create Connection object. Left blank when use DataConnType.")> _
   Public Property DataBaseType() As eDataBaseTyp
      Get
         Return DataBaseType_v
      End Get
      Set(ByVal value As eDataBaseTyp)
         DataBaseType_v = value
      End Set
   End Property

   Dim CenturyOn_v As Boolean = False
   <Browsable(True)> _
   <DefaultValue(False)> _
   <Description("True - Shows date yyyy format.")> _
   Public Property CenturyOn() As Boolean
      Get
         Return CenturyOn_v
      End Get
      Set(ByVal value As Boolean)
         ' Assigning the current value exits early. In either case no change event is raised, and
         ' DBDateFormat reflects the new setting on its next read.
         If CenturyOn_v = value Then
            Exit Property
         End If
         CenturyOn_v = value
      End Set
   End Property

   <Browsable(True)> _
   <Description("Use: oLIB.FormatDt.DMY_ByCentury e.g. dd/MM/yyyy ")> _
   Public ReadOnly Property DBDateFormat() As String
      Get
         ' Derived on each read from CenturyOn: True gives the four-digit year pattern and False
         ' the two-digit one.
         If CenturyOn Then
            Return "dd/MM/yyyy"
         Else
            Return "dd/MM/yy"
         End If
      End Get
   End Property

   Dim RowEditingColor_v As Color = Color.LightSalmon
   <DefaultValue(GetType(Color), "LightSalmon")> _
   <Description("The BackColor to be used for the edited row.")> _
   Public Property RowEditingColor() As Color
      Get
         Return RowEditingColor_v
      End Get
      Set(ByVal value As Color)
         RowEditingColor_v = value
      End Set
   End Property

   Dim RowValidatedColor_v As Color = Color.Aquamarine
   <DefaultValue(GetType(Color), "Aquamarine")> _
   <Description("The BackColor to be used for the validated row.")> _
   Public Property RowValidatedColor() As Color
      Get
         Return RowValidatedColor_v
      End Get
      Set(ByVal value As Color)
         RowValidatedColor_v = value
      End Set
   End Property

   Dim HideKeyCol_v As Boolean = True
   <DefaultValue(True)> _
   <Description("True - The first field of the list remain hide.")> _
   Public Property HideKeyCol() As Boolean
      Get
         Return HideKeyCol_v
      End Get
      Set(ByVal value As Boolean)
         HideKeyCol_v = value
      End Set
   End Property

   Dim m_Filter As String = ""
   <Browsable(True)> _
   <DefaultValue("")> _
   <Description("The filter string to be applied to fill data by WHERE clause.")> _
   Public Property Filter() As String
      Get
         Return m_Filter
      End Get
      Set(ByVal value As String)
         m_Filter = value
      End Set
   End Property

End Class
End Namespace
