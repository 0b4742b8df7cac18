' Uses reflection to list the constructors, events and fields of an object's runtime type as rows
' of a DataTable, which can be shown in a grid or exported to an Excel sheet. Each of the three
' classes follows the same path: GetAsDataTable builds the rows, GetAsBindingSource wraps that
' table, Browse passes the binding source to oLIB.DataManage.Browse titled with the type's full
' name, and Excel sends the table to MyExcel.Exports.Excel under a file name from
' Master.GetExcelFileName. A Nothing object makes the query methods return Nothing rather than an
' empty table. Descriptions join the first DescriptionAttribute text with whatever GetSummary
' returns.
Imports System
Imports System.Data
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.Management
Imports System.Management.ManagementObjectSearcher


Namespace HisabSys.Inspections

    Public Class Constructors

#Region "Constructor Public Routines"
#Region "Browse"
        ''' <summary>
        ''' Returns before building anything when the object is Nothing, so the viewer is never
        ''' opened without data; the width, height and autosize mode go to the viewer unchanged.
        ''' </summary>
        Public Shared Sub Browse(ByVal oMyObject As Object, Optional ByVal WidthResizable As DataGridViewAutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill, Optional ByVal nWidth As Integer = 0, Optional ByVal nHeight As Integer = 0)
            If oMyObject Is Nothing Then Return

            oLIB.DataManage.Browse(Inspections.Constructors.GetAsBindingSource(oMyObject), oMyObject.GetType.ToString, nWidth, nHeight, WidthResizable)
        End Sub
#End Region

#Region "Excel"
        Public Shared Sub Excel(ByVal oMyObject As Object)
            Dim str_Sheet As String = "Constuctors"
            ' The same sheet name is given both to the file-name lookup and to the export.
            Dim str_ExcelFileName As String = Master.GetExcelFileName(oMyObject, str_Sheet)
            MyExcel.Exports.Excel(str_Sheet, str_ExcelFileName, Constructors.GetAsDataTable(oMyObject), True, False, False, False, MyExcel.Exports.eExcel.Excel2007)
        End Sub
#End Region

#Region "Private"
        ''' <summary>
        ''' Reads only attributes declared on the member itself (inherit is False) and returns the
        ''' first one's text, or an empty string when there is none, so callers can append to the
        ''' result without a null check.
        ''' </summary>
        Private Shared Function GetDescription(ByVal type As ConstructorInfo) As String
            Dim attributes() As DescriptionAttribute = type.GetCustomAttributes(GetType(DescriptionAttribute), False)
            If attributes.Length = 0 Then
                Return ""
            End If
            Return attributes(0).Description
        End Function
#End Region
#End Region


#Region "Query"
        Public Shared Function GetAsDataTable(ByVal oMyObject As Object) As DataTable
            If oMyObject Is Nothing Then Return Nothing

            Dim tbl As New DataTable : tbl.TableName = "Constructors"
            With tbl.Columns
                .Add("Object")
                .Add("Parameter(s)")
                .Add("Scope")
                .Add("Description")
            End With

            Dim t As Type = oMyObject.GetType()
            Dim flags As BindingFlags
            ' Instance, static, public and non-public together make private, protected and shared
            ' constructors appear alongside public ones.
            flags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
            Dim ctors() As ConstructorInfo = t.GetConstructors(flags)
            For Each ctor As ConstructorInfo In ctors
                If ctor.IsConstructor = False Then Continue For

                Dim str_Scope As String = ""
                ' Scope is either "Public" or blank; private, protected and friend constructors
                ' all show an empty scope.
                If ctor.IsPublic Then str_Scope = "Public"

                Dim str_Description As String = ""
                str_Description = Constructors.GetDescription(ctor)
                Dim str_Documentation As String = ctor.GetSummary
                ' The summary is appended straight after the attribute text with no separator, so
                ' an attribute "A" and a summary "B" give "AB".
                If Not ModuleSystem.IsEmpty(str_Documentation) Then str_Description &= str_Documentation

                Dim cnt As Integer = 0
                Dim t_Parameters As String = ""

                ' Retrieve Constructors parameters

                For Each param As ParameterInfo In ctor.GetParameters
                    cnt += 1
                    ' Builds a comma list of "name As TypeName" and adds the comma only once the
                    ' list is non-empty; a constructor (id As Integer, name As String) gives "id
                    ' As Int32, name As String". Type.Name carries no namespace.
                    t_Parameters &= Microsoft.VisualBasic.IIf(ModuleSystem.IsEmpty(t_Parameters), "", ", ") & param.Name & " As " & param.ParameterType.Name
                Next

                Dim MyRow As DataRow = tbl.NewRow()
                ' Every row carries the same short type name, since each row describes a
                ' constructor of that one type.
                MyRow(0) = t.Name
                ' With no parameters the list is still empty, so both branches store the same
                ' value for a parameterless constructor.
                If cnt = 0 Then
                    MyRow(1) = ""
                Else
                    MyRow(1) = t_Parameters
                End If
                MyRow(2) = str_Scope
                MyRow(3) = str_Description
                tbl.Rows.Add(MyRow)
            Next

            Return tbl
        End Function
#End Region

#Region "To BindingSource"
        Public Shared Function GetAsBindingSource(ByVal oMyObject As Object) As BindingSource
            Dim tbl As DataTable = Constructors.GetAsDataTable(oMyObject)
            If tbl Is Nothing Then Return Nothing

            Dim bs As New BindingSource : bs.DataSource = tbl
            Return bs
        End Function
#End Region
    End Class

    Public Class Events

#Region "Event Public Routines"
#Region "Browse"
        Public Shared Sub Browse(ByVal oMyObject As Object, Optional ByVal WidthResizable As DataGridViewAutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill, Optional ByVal nWidth As Integer = 0, Optional ByVal nHeight As Integer = 0)
            If oMyObject Is Nothing Then Return

            oLIB.DataManage.Browse(Inspections.Events.GetAsBindingSource(oMyObject), oMyObject.GetType.ToString, nWidth, nHeight, WidthResizable)
        End Sub
#End Region

#Region "Excel"
        Public Shared Sub Excel(ByVal oMyObject As Object)
            Dim str_Sheet As String = "Events"
            Dim str_ExcelFileName As String = Master.GetExcelFileName(oMyObject, str_Sheet)
            MyExcel.Exports.Excel(str_Sheet, str_ExcelFileName, Events.GetAsDataTable(oMyObject), True, False, False, False, MyExcel.Exports.eExcel.Excel2007)
        End Sub
#End Region

#Region "Private"
        Private Shared Function GetDescription(ByVal type As EventInfo) As String
            Dim attributes() As DescriptionAttribute = type.GetCustomAttributes(GetType(DescriptionAttribute), False)
            If attributes.Length = 0 Then
                Return ""
            End If
            Return attributes(0).Description
        End Function

#End Region
#End Region


#Region "Query"
        ''' <summary>
        ''' By default only events whose declaring type's full name contains "HisabSys." are kept,
        ''' which drops events inherited from framework base classes; passing True for
        ''' bIgnoreAssemblyName lifts that filter. bSorted sorts the result on its first column.
        ''' </summary>
        Public Shared Function GetAsDataTable(ByVal oMyObject As Object, Optional ByVal bIgnoreAssemblyName As Boolean = False, Optional ByVal bSorted As Boolean = True) As DataTable
            If oMyObject Is Nothing Then Return Nothing

            Dim tbl As New DataTable : tbl.TableName = "Events"
            With tbl.Columns
                .Add("Event")
                .Add("Handler")
                .Add("Scope")
                .Add("Description")
            End With

            Dim t As Type = oMyObject.GetType()
            Dim flags As BindingFlags
            flags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

            Dim ctors() As EventInfo = t.GetEvents(flags)
            For Each oEventx As EventInfo In ctors
                ' Both filters test with Contains, a substring match on the full name, not an
                ' equality check.
                If oEventx.DeclaringType.FullName.Contains("System.Object") Then Continue For
                If bIgnoreAssemblyName = False AndAlso oEventx.DeclaringType.FullName.Contains("HisabSys.") = False Then Continue For

                Dim str_Description As String = ""
                str_Description = Events.GetDescription(oEventx)
                Dim str_Documentation As String = oEventx.GetSummary
                If Not ModuleSystem.IsEmpty(str_Documentation) Then str_Description &= str_Documentation


                ' The parameterless GetAddMethod returns only a public add accessor and gives
                ' Nothing otherwise, so scope is "Public" exactly when this is not Nothing and
                ' blank for non-public events.
                Dim obj As System.Reflection.MethodInfo = oEventx.GetAddMethod
                Dim str_Handler As String = ""
                ' Shows the delegate type's short name, for example EventHandler, not the name of
                ' any subscribed method.
                str_Handler = oEventx.EventHandlerType.Name

                Dim t_Scope As String = ""
                If obj IsNot Nothing Then
                    If obj.IsPublic Then t_Scope = "Public"
                End If

                Dim MyRow As DataRow = tbl.NewRow()

                MyRow(0) = oEventx.Name
                MyRow(1) = str_Handler
                MyRow(2) = t_Scope
                MyRow(3) = str_Description
                tbl.Rows.Add(MyRow)
            Next

            ' Column index 0, the event name, is the column given to the sort.
            If bSorted = True Then ModuleSystemLocal.ToSort(tbl, 0, True)

            Return tbl
        End Function
#End Region

#Region "To BindingSource"
        Public Shared Function GetAsBindingSource(ByVal oMyObject As Object) As BindingSource
            ' Uses the defaults, so the grid shows only HisabSys-declared events, sorted.
            Dim tbl As DataTable = Events.GetAsDataTable(oMyObject)
            If tbl Is Nothing Then Return Nothing

            Dim bs As New BindingSource : bs.DataSource = tbl
            Return bs
        End Function
#End Region
    End Class

    Public Class Fields

#Region "Constructor Public Routines"
#Region "Browse"
        Public Shared Sub Browse(ByVal oMyObject As Object, Optional ByVal WidthResizable As DataGridViewAutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill, Optional ByVal nWidth As Integer = 0, Optional ByVal nHeight As Integer = 0)
            If oMyObject Is Nothing Then Return

            oLIB.DataManage.Browse(Fields.GetAsBindingSource(oMyObject), oMyObject.GetType.ToString, nWidth, nHeight, WidthResizable)
        End Sub
#End Region

#Region "Excel"
        Public Shared Sub Excel(ByVal oMyObject As Object)
            Dim str_Sheet As String = "FieldsVariables"
            Dim str_ExcelFileName As String = Master.GetExcelFileName(oMyObject, str_Sheet)

            ' Passes True for bSorted, so the exported sheet lists fields in the same sorted order
            ' as the grid.
            MyExcel.Exports.Excel(str_Sheet, str_ExcelFileName, Fields.GetAsDataTable(oMyObject, True), True, False, False, False, MyExcel.Exports.eExcel.Excel2007)
        End Sub
#End Region

#Region "Private"
        Private Shared Function GetDescription(ByVal type As FieldInfo) As String
            Dim attributes() As DescriptionAttribute = type.GetCustomAttributes(GetType(DescriptionAttribute), False)
            If attributes.Length = 0 Then
                Return ""
            End If
            Return attributes(0).Description
        End Function
#End Region
#End Region


#Region "Query"
        Public Shared Function GetAsDataTable(ByVal oMyObject As Object, Optional bSorted As Boolean = True) As DataTable
            If oMyObject Is Nothing Then Return Nothing

            Dim tbl As New DataTable : tbl.TableName = "Fields"

            With tbl.Columns
                .Add("Fields/Variables")
                .Add("Scope")
                .Add("Value")
                .Add("Description")
            End With

            Dim t As Type = oMyObject.GetType()
            Dim flags As BindingFlags
            flags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
            ' The instance, static, public and non-public flags list private fields of the
            ' object's own type as well as public ones; reflection does not return private fields
            ' declared in base classes.
            Dim fieldInfos() As FieldInfo = t.GetFields(flags)

            Dim oMyObj As Object = Nothing

            For Each Fieldx As FieldInfo In fieldInfos

                ' Reads the current value from the given object at the moment of the call; for
                ' shared fields the instance argument is ignored and the shared value is returned.
                oMyObj = Fieldx.GetValue(oMyObject)

                Dim t_Description As String = ""

                t_Description = Fields.GetDescription(Fieldx)

                Dim str_Documentation As String = Fieldx.GetSummary
                If Not ModuleSystem.IsEmpty(str_Documentation) Then t_Description &= str_Documentation

                Dim MyRow As DataRow = tbl.NewRow()

                MyRow(0) = Fieldx.Name
                ' Only public fields are marked; every other access level leaves the scope empty.
                MyRow(1) = Microsoft.VisualBasic.IIf(Fieldx.IsPublic, "Public", "")
                ' A Nothing value is written as the literal text "Nothing", so an unset field can
                ' be told apart from one whose ToString is empty; other values are passed through
                ' Master.StringRectifier before being stored.
                MyRow(2) = If(oMyObj Is Nothing, "Nothing", Master.StringRectifier(oMyObj.ToString))
                MyRow(3) = t_Description
                tbl.Rows.Add(MyRow)
            Next

            If bSorted = True Then ModuleSystemLocal.ToSort(tbl, 0, True)

            Return tbl
        End Function
#End Region

#Region "To BindingSource"
        Public Shared Function GetAsBindingSource(ByVal oMyObject As Object) As BindingSource
            ' Requests a sorted table, the same order the Excel export uses.
            Dim tbl As DataTable = Fields.GetAsDataTable(oMyObject, True)
            If tbl Is Nothing Then Return Nothing

            Dim bs As New BindingSource : bs.DataSource = tbl
            Return bs
        End Function
#End Region
    End Class

End Namespace
