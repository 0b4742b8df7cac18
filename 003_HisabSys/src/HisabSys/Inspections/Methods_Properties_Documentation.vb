' Builds reflection reports of an object's runtime type. Methods lists its methods with
' parameters, scope, return type and description. Properties lists its properties with scope,
' type, default value, current value and description. In each class GetAsDataTable does the work;
' GetAsBindingSource wraps that table for Browse, while Excel and Word pass the table straight to
' the export helpers. By default the tables keep only members whose declaring type's full name
' contains "HisabSys." and are sorted by the name column. A Nothing object makes GetAsDataTable
' and GetAsBindingSource return Nothing and makes Browse return at once.
Imports System.Reflection
Imports HisabSys.DataTables
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Xml.XPath

Namespace HisabSys.Inspections
Public Class Methods

    ''' <summary>
    ''' Shows the methods table in a grid through oLIB.DataManage.Browse, titled with the object's
    ''' full type name; the size arguments and column sizing mode are passed along unchanged.
    ''' </summary>
    Public Shared Sub Browse(ByVal oMyObject As Object, Optional ByVal WidthResizable As DataGridViewAutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, Optional ByVal nWidth% = 0, Optional ByVal nHeight% = 0)
        If (oMyObject Is Nothing) Then Return

        oLIB.DataManage.Browse(GetAsBindingSource(oMyObject), oMyObject.GetType.ToString, nWidth, nHeight, WidthResizable)
    End Sub

    Public Shared Sub Excel(ByVal oMyObject As Object)
        ' The sheet name also goes to Master.GetExcelFileName to build the file name. Nothing is
        ' not checked here, so a Nothing object hands a Nothing table to the exporter.
        Dim cSheet$ = "MethodsFunctions"
        Dim cFile$ = Master.GetExcelFileName(oMyObject, cSheet)

        MyExcel.Exports.Excel(cSheet, cFile, GetAsDataTable(oMyObject), True, False, False, False, MyExcel.Exports.eExcel.Excel2007)
    End Sub

    ''' <summary>
    ''' Returns the first DescriptionAttribute declared directly on the method, without searching
    ''' inherited attributes, or an empty string when there is none.
    ''' </summary>
    Private Shared Function GetDescription(ByVal info As MethodInfo) As String
        Dim attributes() = info.GetCustomAttributes(GetType(DescriptionAttribute), False)

        If attributes.Length = 0 Then Return "" Else Return DirectCast(attributes(0), DescriptionAttribute).Description

    End Function 'GetDescription

    ''' <summary>
    ''' bIgnoreAssemblyName = True keeps methods of any declaring type except those whose name
    ''' contains System.Object; bSorted orders rows by the Method column ascending.
    ''' </summary>
    Public Shared Function GetAsDataTable(ByVal oMyObject As Object, Optional ByVal bIgnoreAssemblyName As Boolean = False, Optional ByVal bSorted As Boolean = True) As DataTable
        If (oMyObject Is Nothing) Then Return Nothing

        Dim dt As New DataTable With {.TableName = "Methods and Functions"}
        With dt.Columns
            .Add("Method")
            .Add("Parameter(s)")
            .Add("Scope")
            .Add("Return")
            .Add("Description")
        End With


        Dim dr As DataRow
        Dim objType As Type = oMyObject.GetType()
        ' Instance and static, public and non-public methods are requested, plus inherited
        ' non-private ones; each overload gets its own row.
        Dim methodList = objType.GetMethods(BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
        Dim sNested As New System.Text.StringBuilder
        ' The empty branches act as filters. Names starting with get_, set_, add_ or remove_ are
        ' property and event accessors and are left out. Methods declared by System.Object are
        ' also left out, and so, unless bIgnoreAssemblyName is True, are methods whose declaring
        ' type lacks the "HisabSys." text.
        For Each method As MethodInfo In methodList

            ' ==> SKIP these methods
            If Left(method.Name, 4).Contains("get_") Then
            ElseIf Left(method.Name, 4).Contains("set_") Then
            ElseIf Left(method.Name, 4).Contains("add_") Or Left(method.Name, 7).Contains("remove_") Then
            ElseIf method.DeclaringType.FullName.Contains("System.Object") Then
            ElseIf bIgnoreAssemblyName = False AndAlso method.DeclaringType.FullName.Contains("HisabSys.") = False Then
            Else
                Dim sVisibility$ = ""
                ' Only public methods get a Scope value; all other access levels leave it empty.
                If method.IsPublic = True Then sVisibility = "Public"
                Dim bIsFunction = method.ReturnType.ToString.Contains("System.Void") = False
                Dim cDescription$ = ""
                cDescription = GetDescription(method) ' description set using attribute. Most of Properties/Methods has attribute set
                Dim cMethodSummary$ = GetSummary(method) ' summary <summary> set using documentations
                ' The GetSummary text is appended directly after the attribute description with no
                ' separator, so a method with both shows them run together.
                If IsEmpty(cMethodSummary) = False Then cDescription &= cMethodSummary

                Dim nParamsCount = 0
                Dim cParamsAll$ = ""
                For Each prmObject As ParameterInfo In method.GetParameters()
                    nParamsCount += 1
                    sNested.Append($"{prmObject.Name} As {prmObject.ParameterType.Name}, ")
                    ' Builds text such as "name As String, count As Int32" from short type names;
                    ' IIf adds the comma only after the first parameter.
                    cParamsAll = cParamsAll + IIf(IsEmpty(cParamsAll), "", ", ") + prmObject.Name + " As " + prmObject.ParameterType.Name
                Next

                dr = dt.NewRow
                dr(0) = method.Name
                If nParamsCount = 0 Then dr(1) = "" Else dr(1) = cParamsAll
                dr(2) = sVisibility
                ' Void methods leave Return empty; others show the short return type name, e.g.
                ' Int32.
                If method.ReturnType.ToString.Contains("System.Void") Then dr(3) = "" Else dr(3) = "Function As  " & method.ReturnType.Name
                dr(4) = cDescription

                dt.Rows.Add(dr)
                sNested.Clear()
            End If
        Next

        If bSorted Then ToSort(dt, 0)

        Return dt
    End Function

    Public Shared Function GetAsBindingSource(ByVal oMyObject As Object) As BindingSource
        Dim dt = GetAsDataTable(oMyObject)
        If (dt Is Nothing) Then Return Nothing

        Dim bs As New BindingSource With {.DataSource = dt}
        Return bs
    End Function

End Class

Public Class Properties

    Public Shared Sub Browse(ByVal oMyObject As Object, Optional ByVal WidthResizable As DataGridViewAutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, Optional ByVal nWidth% = 0, Optional ByVal nHeight% = 0)
        If (oMyObject Is Nothing) Then Return

        oLIB.DataManage.Browse(GetAsBindingSource(oMyObject), oMyObject.GetType.ToString, nWidth, nHeight, WidthResizable)
    End Sub

    Public Shared Sub Excel(ByVal oMyObject As Object)
        Dim cSheet$ = "Properties"
        Dim cFile$ = Master.GetExcelFileName(oMyObject, cSheet)
        MyExcel.Exports.Excel(cSheet, cFile, GetAsDataTable(oMyObject), True, False, False, False, MyExcel.Exports.eExcel.Excel2007)
    End Sub

    ''' <summary>
    ''' The Word document is named through GetExcelFileName with "Properties" as the sheet name.
    ''' </summary>
    Public Shared Sub Word(ByVal oMyObject As Object)
        Dim cSheet$ = "Properties"
        Dim cFile$ = Master.GetExcelFileName(oMyObject, cSheet)
        MyWord.Exports.ByDatatable(GetAsDataTable(oMyObject), cFile, True, False)
    End Sub

    'Get the Description property.
    Private Shared Function GetDescription(ByVal info As PropertyInfo) As String
        Dim attributes() = info.GetCustomAttributes(GetType(DescriptionAttribute), False)

        ' Return the default value if no attribute is found.
        If attributes.Length = 0 Then Return "" Else Return DirectCast(attributes(0), DescriptionAttribute).Description

    End Function 'GetDescription

    ''' <summary>
    ''' Returns the value of a DefaultValueAttribute if the property has one. Otherwise it returns
    ''' the value type's zero value from Activator.CreateInstance (0 for Integer, False for
    ''' Boolean), or Nothing for reference types.
    ''' </summary>
    Public Shared Function GetDefaultValue([property] As PropertyInfo) As Object
        Dim attr = [property].GetCustomAttribute(GetType(DefaultValueAttribute))
        If (Not (attr Is Nothing)) Then
            Return TryCast(attr, DefaultValueAttribute).Value
        End If

        ' Fall back to default values for value types
        Dim propertyType = [property].PropertyType
        Return If(propertyType.IsValueType, Activator.CreateInstance(propertyType), Nothing)
    End Function

    Public Shared Function GetAsDataTable(ByVal oMyObject As Object, Optional ByVal bIgnoreAssemblyName As Boolean = False, Optional ByVal bSorted As Boolean = True) As DataTable
        If (oMyObject Is Nothing) Then Return Nothing

        Dim dt As New DataTable With {.TableName = "Properties"}
        With dt.Columns
            .Add("Property")
            .Add("Scope")
            .Add("DataType")
            .Add("Default value")
            .Add("Value")
            .Add("Description")
        End With

        Dim dr As DataRow
        Dim objType As Type = oMyObject.GetType
        Dim oProperty As Object = Nothing
        Dim propList = objType.GetProperties(BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
        For Each prop As PropertyInfo In propList
            If prop.DeclaringType.FullName.Contains("System.Object") Then
            ElseIf bIgnoreAssemblyName = False AndAlso prop.DeclaringType.FullName.Contains("HisabSys.") = False Then
            Else
                ' Scope text, traced: a public read-only property gives "Public (R)" and a public
                ' read-write one gives "Public". A read-only property with a non-public getter
                ' gives " (R)" with a leading space. A write-only property has no getter, so it
                ' gives " (W)".
                Dim bCanOnlyRead = prop.CanRead And (prop.CanWrite = False)
                Dim bCanOnlyWrite = (prop.CanRead = False) And prop.CanWrite

                ' GetGetMethod without arguments returns only a public getter, so a non-public
                ' getter leaves getMethod Nothing and isPublic False.
                Dim getMethod = prop.GetGetMethod()
                Dim isPublic = False
                If Not getMethod Is Nothing Then
                    isPublic = getMethod.IsPublic()
                End If

                Dim sVisibility$ = ""
                If isPublic Then
                    sVisibility = "Public"
                    If bCanOnlyRead Then sVisibility &= " (R)"
                Else
                    If bCanOnlyRead Then sVisibility &= " (R)"
                End If

                If bCanOnlyWrite Then sVisibility &= " (W)"

                Dim cDefaultValue$ = ""
                ' A default of Nothing leaves the column empty; any other default is turned into
                ' text and passed through Master.StringRectifier.
                If Not IsNothing(GetDefaultValue(prop)) Then cDefaultValue = Master.StringRectifier(GetDefaultValue(prop).ToString)
                Dim cReturnDataTYpe$ = ""
                cReturnDataTYpe = prop.PropertyType.Name

                Dim cDescription$ = ""
                cDescription = GetDescription(prop) ' description set using attribute. Most of Properties/Methods has attribute set
                Dim cPropertySummary$ = GetSummary(prop) ' summary <summary> set using documentations
                If IsEmpty(cPropertySummary) = False Then cDescription &= cPropertySummary

                ' Only readable, non-indexed properties are read, because GetValue with no index
                ' arguments cannot serve an indexer. The getter runs on the live object, so an
                ' exception it throws propagates out of GetAsDataTable.
                If prop.CanRead And prop.GetIndexParameters.Count() = 0 Then
                    oProperty = prop.GetValue(oMyObject, Nothing)

                    dr = dt.NewRow
                    dr(0) = prop.Name
                    dr(1) = sVisibility
                    dr(2) = cReturnDataTYpe
                    dr(3) = cDefaultValue
                    ' A Nothing value shows the literal text Nothing, which keeps it apart from an
                    ' empty string.
                    dr(4) = If(oProperty Is Nothing, "Nothing", Master.StringRectifier(oProperty.ToString))
                    dr(5) = cDescription

                    dt.Rows.Add(dr)
                Else
                    ' Writeonly/Indexed Property
                    dr = dt.NewRow
                    dr(0) = prop.Name
                    dr(1) = sVisibility
                    dr(2) = cReturnDataTYpe
                    dr(3) = cDefaultValue
                    ' Write-only and indexed properties show a marker and the full type name
                    ' instead of a value, since no getter is called.
                    dr(4) = "<data protect> " & prop.PropertyType.ToString
                    dr(5) = cDescription
                    dt.Rows.Add(dr)
                End If
            End If
        Next

        If bSorted Then ToSort(dt, 0)

        Return dt
    End Function

    Public Shared Function GetAsBindingSource(ByVal oMyObject As Object) As BindingSource
        Dim dt = GetAsDataTable(oMyObject)
        If (dt Is Nothing) Then Return Nothing

        Dim bs As New BindingSource With {.DataSource = dt}
        Return bs
    End Function


End Class
End Namespace
