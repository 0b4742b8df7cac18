' Stand-in for CrystalDecisions.Shared: export, print, logon and parameter value types of the
' Crystal Reports runtime, kept as plain values.
Imports System.Collections

Namespace CrystalDecisions.Shared

    ''' <summary>
    ''' Only these formats exist here, while the library's enum also has HTML and Excel record
    ''' formats, among others.
    ''' </summary>
    Public Enum ExportFormatType
        NoFormat
        CrystalReport
        RichText
        WordForWindows
        Excel
        PortableDocFormat
        Text
        CharacterSeparatedValues
    End Enum

    Public Enum ExportDestinationType
        NoDestination
        DiskFile
    End Enum

    Public Enum PaperSize
        DefaultPaperSize
        PaperA4
        PaperA5
        PaperLetter
        PaperLegal
    End Enum

    Public Enum PaperOrientation
        DefaultPaperOrientation
        Portrait
        Landscape
    End Enum

    Public Class ExportOptions
        Public Property ExportFormatType As ExportFormatType = ExportFormatType.NoFormat
        Public Property ExportDestinationType As ExportDestinationType = ExportDestinationType.NoDestination
        Public Property FormatOptions As Object
        Public Property DestinationOptions As Object
    End Class

    Public Class PdfRtfWordFormatOptions
        Public Property UsePageRange As Boolean
        Public Property FirstPageNumber As Integer
        Public Property LastPageNumber As Integer
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String = ""
    End Class

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
        Public Property IntegratedSecurity As Boolean
    End Class

    Public Class TableLogOnInfo
        Public Property TableName As String = ""
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

    ''' <summary>Asked of a cached report for its cache key; carries nothing here.</summary>
    Public Class RequestContext
    End Class

    Public Class ParameterDiscreteValue
        Public Property Value As Object
        Public Property Description As String = ""
    End Class

    Public Class ParameterValues
        Implements IEnumerable
        Private ReadOnly items As New List(Of ParameterDiscreteValue)
        ''' <summary>
        ''' Takes any object and wraps plain values in a new ParameterDiscreteValue, whereas the
        ''' library's Add expects a parameter value object and AddValue is its call for raw values.
        ''' </summary>
        Public Sub Add(ByVal value As Object)
            If TypeOf value Is ParameterDiscreteValue Then
                items.Add(DirectCast(value, ParameterDiscreteValue))
            Else
                items.Add(New ParameterDiscreteValue With {.Value = value})
            End If
        End Sub
        Public Sub AddValue(ByVal value As Object)
            Add(value)
        End Sub
        Public Sub Clear()
            items.Clear()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As ParameterDiscreteValue
            Get
                Return items(index)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
        ''' <summary>The values as text, joined by ", ".</summary>
        Public Overrides Function ToString() As String
            Return String.Join(", ", items.Select(Function(v) If(v.Value Is Nothing, "", v.Value.ToString())))
        End Function
    End Class

    Public Interface IParameterField
        ReadOnly Property Name As String
        ReadOnly Property CurrentValues As ParameterValues
    End Interface

    Public Class ParameterField
        Implements IParameterField
        Public Property Name As String = "" Implements IParameterField.Name
        Public Property CurrentValues As New ParameterValues Implements IParameterField.CurrentValues
    End Class

    Public Class ParameterFields
        Inherits List(Of ParameterField)
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As ParameterField
            Get
                Return Me.FirstOrDefault(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

End Namespace

Namespace CrystalDecisions.Shared

    Public Class PageMargins
        Public leftMargin As Integer
        Public topMargin As Integer
        Public rightMargin As Integer
        Public bottomMargin As Integer
    End Class

End Namespace
