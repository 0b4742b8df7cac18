' Stand-in for System.Management (WMI): ManagementClass, ManagementObject, ManagementObjectSearcher,
' SelectQuery and their collections, answering the Win32_* classes from this machine's own
' identifiers and printers on Linux (see MachineInfo.vb), filtered by a query's WHERE terms.
Imports System.Collections

Namespace System.Management

    Public Class ManagementException
        Inherits SystemException
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class PropertyData
        Private ReadOnly name_v As String
        Private ReadOnly value_v As Object
        Friend Sub New(ByVal name As String, ByVal value As Object)
            name_v = name
            value_v = value
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return name_v
            End Get
        End Property
        Public ReadOnly Property Value As Object
            Get
                Return value_v
            End Get
        End Property
    End Class

    Public Class PropertyDataCollection
        Implements IEnumerable
        Private ReadOnly items As New List(Of PropertyData)
        Friend Sub Add(ByVal p As PropertyData)
            items.Add(p)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal propertyName As String) As PropertyData
            Get
                For Each p As PropertyData In items
                    If String.Equals(p.Name, propertyName, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                Throw New ManagementException("Not found")
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class ManagementBaseObject
        Implements IDisposable
        Protected Friend className_v As String = ""
        Protected Friend props As New PropertyDataCollection

        Public ReadOnly Property ClassName As String
            Get
                Return className_v
            End Get
        End Property
        Public ReadOnly Property Properties As PropertyDataCollection
            Get
                Return props
            End Get
        End Property
        ''' <summary>A property the class does not have raises "Not found", as WMI does.</summary>
        Default Public Property Item(ByVal propertyName As String) As Object
            Get
                Return props(propertyName).Value
            End Get
            Set(ByVal value As Object)
                ' Setting a property always throws in this stub; the real ManagementBaseObject
                ' indexer sets the value on the local copy of the object.
                Throw New ManagementException("Not supported")
            End Set
        End Property
        Public Function GetPropertyValue(ByVal propertyName As String) As Object
            Return Item(propertyName)
        End Function
        Public Overridable Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject
        Private ReadOnly path_v As String = ""

        Public Sub New()
        End Sub
        ''' <summary>Path such as win32_logicaldisk.deviceid="C:"; Get() fills it.</summary>
        Public Sub New(ByVal path As String)
            path_v = If(path, "")
            Dim dot As Integer = path_v.IndexOf("."c)
            className_v = If(dot >= 0, path_v.Substring(0, dot), path_v)
        End Sub
        Friend Sub New(ByVal cls As String, ByVal values As IEnumerable(Of KeyValuePair(Of String, Object)))
            className_v = cls
            For Each kv In values
                props.Add(New PropertyData(kv.Key, kv.Value))
            Next
        End Sub
        Public ReadOnly Property Path As String
            Get
                Return path_v
            End Get
        End Property
        Public Sub [Get]()
            Dim key As String = Nothing
            Dim dot As Integer = path_v.IndexOf("."c)
            Dim eq As Integer = path_v.IndexOf("="c)
            ' Only the text after "=" is kept as the key. The key property's name is ignored, and
            ' a path with several keys is read as one value. The real Get resolves every key by
            ' name.
            If dot >= 0 AndAlso eq > dot Then key = path_v.Substring(eq + 1).Trim().Trim(""""c, "'"c)
            Dim found As ManagementObject = Nothing
            For Each mo As ManagementObject In MachineInfo.Instances(className_v)
                ' Each candidate's first property stands for its key. So the first instance of
                ' MachineInfo whose first value equals the key, ignoring case, is taken. With no
                ' key, the first instance is taken.
                If key Is Nothing OrElse String.Equals(CStr(mo.props.Cast(Of PropertyData)().First().Value), key, StringComparison.OrdinalIgnoreCase) Then
                    found = mo
                    Exit For
                End If
            Next
            If found Is Nothing Then Throw New ManagementException("Not found")
            props = found.props
        End Sub
    End Class

    Public Class ManagementClass
        Inherits ManagementObject
        Public Sub New(ByVal path As String)
            MyBase.New(path)
        End Sub
        Public Function GetInstances() As ManagementObjectCollection
            Return New ManagementObjectCollection(MachineInfo.Instances(ClassName))
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable, IDisposable
        Private ReadOnly items As List(Of ManagementObject)
        Friend Sub New(ByVal list As List(Of ManagementObject))
            items = list
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SelectQuery
        Private ReadOnly className_v As String
        Private ReadOnly condition_v As String = ""
        ''' <summary>Takes a class name, or a "SELECT * FROM class [WHERE condition]" query.</summary>
        Public Sub New(ByVal queryOrClassName As String)
            Dim q As String = If(queryOrClassName, "").Trim()
            Dim words() As String = q.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            className_v = q
            For i As Integer = 0 To words.Length - 2
                If String.Equals(words(i), "FROM", StringComparison.OrdinalIgnoreCase) Then className_v = words(i + 1)
            Next
            Dim w As Integer = q.IndexOf(" WHERE ", StringComparison.OrdinalIgnoreCase)
            If w >= 0 Then condition_v = q.Substring(w + 7)
        End Sub
        ''' <summary>Whether an instance meets the condition: property = value terms joined by AND, a value
        ''' quoted ('...', \' for a quote) or TRUE/FALSE, compared without case as WQL does.</summary>
        Friend Function Matches(ByVal mo As ManagementObject) As Boolean
            ' Only property = value pairs are read, and every one must hold. OR, NOT, <>, LIKE and
            ' other operators are not read as such, though WQL supports them. Text that matches no
            ' such pair matches every instance.
            For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(condition_v, "(\w+)\s*=\s*('(?:\\'|''|[^'])*'|\w+)")
                Dim value As String = m.Groups(2).Value
                If value.StartsWith("'") Then value = value.Substring(1, value.Length - 2).Replace("\'", "'").Replace("''", "'")
                If Not String.Equals(Convert.ToString(mo(m.Groups(1).Value)), value, StringComparison.OrdinalIgnoreCase) Then Return False
            Next
            Return True
        End Function
        Public ReadOnly Property ClassName As String
            Get
                Return className_v
            End Get
        End Property
    End Class

    Public Class ManagementObjectSearcher
        Implements IDisposable
        Private ReadOnly query_v As SelectQuery
        Public Sub New(ByVal query As SelectQuery)
            query_v = query
        End Sub
        Public Sub New(ByVal queryString As String)
            query_v = New SelectQuery(queryString)
        End Sub
        Public Function [Get]() As ManagementObjectCollection
            Return New ManagementObjectCollection(MachineInfo.Instances(query_v.ClassName).Where(AddressOf query_v.Matches).ToList())
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
