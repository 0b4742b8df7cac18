' Looks up the XML documentation summary for a reflected member, with one cache of parsed
' documentation files shared by all callers. GetSummary picks the member's assembly, and GetDoc
' turns that into the .xml path beside the assembly and loads the file at most once per path.
' DocId then builds the documentation id, which is placed into an XPath query over the member
' entries. The summary text that comes back has its whitespace flattened.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Xml

Namespace HisabSys.Inspections
''' <summary>
''' Reads the &lt;summary&gt; of a member from the XML documentation file that the compiler writes
''' beside the assembly (HisabSys.xml). A member without one, or a missing file, gives "".
''' </summary>
Public Module DocSummary

    ''' <summary>
    ''' Keyed by the full .xml path. A Nothing value records that the file was absent, so later
    ''' calls don't probe the disk again. Access is locked in GetDoc.
    ''' </summary>
    Private ReadOnly docs As New Dictionary(Of String, XmlDocument)

    <Extension()>
    Public Function GetSummary(ByVal member As MemberInfo) As String
        If member Is Nothing Then Return ""
        ' A Type carries its own assembly. Every other member takes the assembly of the type that
        ' declares it.
        Dim asm As Assembly = If(TypeOf member Is Type, CType(member, Type).Assembly, member.DeclaringType.Assembly)
        Dim doc As XmlDocument = GetDoc(asm)
        If doc Is Nothing Then Return ""
        ' The id sits inside single quotes in the XPath. For example, a method Run(String) on
        ' HisabSys.X is looked up as M:HisabSys.X.Run(System.String).
        Dim node As XmlNode = doc.SelectSingleNode("/doc/members/member[@name='" & DocId(member) & "']/summary")
        If node Is Nothing Then Return ""
        ' Runs of spaces, line breaks and indentation from the XML become one space, so "\n
        ' Reads the\n    summary " gives "Reads the summary".
        Return System.Text.RegularExpressions.Regex.Replace(node.InnerText, "\s+", " ").Trim
    End Function

    Private Function GetDoc(ByVal asm As Assembly) As XmlDocument
        Dim xmlFile As String = ""
        Try
            ' If reading Location throws, the member is treated as having no documentation file.
            xmlFile = IO.Path.ChangeExtension(asm.Location, ".xml")
        Catch ex As Exception
            Return Nothing
        End Try
        SyncLock docs
            If Not docs.ContainsKey(xmlFile) Then
                Dim doc As XmlDocument = Nothing
                If IO.File.Exists(xmlFile) Then
                    doc = New XmlDocument
                    doc.Load(xmlFile)
                End If
                ' Nothing is stored as well, which caches the "no file" answer. If Load throws,
                ' nothing is stored and the exception reaches the caller.
                docs(xmlFile) = doc
            End If
            Return docs(xmlFile)
        End SyncLock
    End Function

    ''' <summary>
    ''' The documentation id of the member: T:, M:, P:, F: or E: and its full name, with the
    ''' parameter types for methods and constructors.
    ''' </summary>
    Private Function DocId(ByVal member As MemberInfo) As String
        If TypeOf member Is Type Then Return "T:" & TypeName(CType(member, Type))
        Dim owner As String = TypeName(member.DeclaringType)
        Select Case member.MemberType
            Case MemberTypes.Constructor, MemberTypes.Method
                Dim mb As MethodBase = CType(member, MethodBase)
                ' Documentation ids name constructors "#ctor" rather than by their type name.
                Dim nm As String = If(member.MemberType = MemberTypes.Constructor, "#ctor", member.Name)
                Dim ps() As ParameterInfo = mb.GetParameters
                Dim args As String = ""
                ' A method with no parameters gets no parentheses at all (M:N.T.Run), not "()".
                If ps.Length > 0 Then args = "(" & String.Join(",", ps.Select(Function(p) ParamName(p.ParameterType)).ToArray) & ")"
                Return "M:" & owner & "." & nm & args
            Case MemberTypes.Property
                Dim ps() As ParameterInfo = CType(member, PropertyInfo).GetIndexParameters
                Dim args As String = ""
                If ps.Length > 0 Then args = "(" & String.Join(",", ps.Select(Function(p) ParamName(p.ParameterType)).ToArray) & ")"
                Return "P:" & owner & "." & member.Name & args
            Case MemberTypes.Field
                Return "F:" & owner & "." & member.Name
            Case MemberTypes.Event
                Return "E:" & owner & "." & member.Name
            Case Else
                Return owner & "." & member.Name
        End Select
    End Function

    Private Function TypeName(ByVal t As Type) As String
        ' FullName can be Nothing, so Name is the fallback. Reflection joins nested types with "+"
        ' while documentation ids use ".", so N.Outer+Inner becomes N.Outer.Inner.
        Return If(t.FullName, t.Name).Replace("+"c, "."c)
    End Function

    Private Function ParamName(ByVal t As Type) As String
        ' ByRef parameters carry a trailing "@" on their element type, so ByRef Integer is written
        ' System.Int32@.
        If t.IsByRef Then Return ParamName(t.GetElementType) & "@"
        Return TypeName(t)
    End Function

End Module
End Namespace
