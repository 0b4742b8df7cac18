' Stand-in for CrystalDecisions.CrystalReports.Engine: ReportDocument/ReportClass and the report
' definition objects. Crystal is a renderer and the .rpt layouts are not in the project, so
' Load only records the file name; the document keeps what the program gives it (title,
' selection formula, parameters, formulas, texts, logon, data) and prints, exports and shows
' that content as text (see ReportText.vb).
Imports System.Collections
Imports System.ComponentModel
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class SummaryInfo
        Public Property ReportTitle As String = ""
        Public Property ReportComments As String = ""
        Public Property ReportSubject As String = ""
        Public Property ReportAuthor As String = ""
    End Class

    Public Class ReportObject
        Public Property Name As String = ""
    End Class

    Public Class TextObject
        Inherits ReportObject
        Public Property Text As String = ""
    End Class

    ''' <summary>Objects by name; a name not met before is made as a text object.</summary>
    Public Class ReportObjects
        Implements IEnumerable
        Private ReadOnly items As New List(Of ReportObject)
        Default Public ReadOnly Property Item(ByVal name As String) As ReportObject
            Get
                Dim o As ReportObject = items.FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If o Is Nothing Then
                    o = New TextObject With {.Name = name}
                    items.Add(o)
                End If
                Return o
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As ReportObject
            Get
                Return items(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class Section
        Public Property Name As String = ""
        Public ReadOnly Property ReportObjects As New ReportObjects
        Public Property SectionFormat As Object
    End Class

    Public Class Sections
        Implements IEnumerable
        Private ReadOnly items As New List(Of Section)
        Friend Sub New()
            ' Five fixed, empty sections stand in here, whereas Crystal reads a report's sections
            ' from its layout, so their number, names and contents depend on the .rpt.
            For Each n As String In {"ReportHeaderSection1", "PageHeaderSection1", "DetailSection1", "ReportFooterSection1", "PageFooterSection1"}
                items.Add(New Section With {.Name = n})
            Next
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As Section
            Get
                Return items(index)
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal name As String) As Section
            Get
                Return items.First(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New Sections
        ''' <summary>All objects of the report, whatever section they sit in.</summary>
        Public ReadOnly Property ReportObjects As New ReportObjects
    End Class

    Public Class FormulaFieldDefinition
        Public Property Name As String = ""
        Public Property Text As String = ""
    End Class

    Public Class FormulaFieldDefinitions
        Implements IEnumerable
        Private ReadOnly items As New List(Of FormulaFieldDefinition)
        ''' <summary>A formula not met before is added, so a caller can set its text.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As FormulaFieldDefinition
            Get
                Dim f As FormulaFieldDefinition = items.FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If f Is Nothing Then
                    f = New FormulaFieldDefinition With {.Name = name}
                    items.Add(f)
                End If
                Return f
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As FormulaFieldDefinition
            Get
                Return items(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class ParameterFieldDefinition
        Implements IParameterField
        Public Property Name As String = "" Implements IParameterField.Name
        Public ReadOnly Property CurrentValues As New ParameterValues Implements IParameterField.CurrentValues
        Public Sub ApplyCurrentValues(ByVal values As ParameterValues)
            CurrentValues.Clear()
            For Each v As ParameterDiscreteValue In values
                CurrentValues.Add(v)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Parameter fields by name or position. Without the .rpt layout the fields are those the
    ''' program sets: a new name is added, and setting position n adds fields up to n.
    ''' </summary>
    Public Class ParameterFieldDefinitions
        Implements IEnumerable
        Private ReadOnly items As New List(Of ParameterFieldDefinition)
        Default Public ReadOnly Property Item(ByVal name As String) As ParameterFieldDefinition
            Get
                Dim p As ParameterFieldDefinition = items.FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If p Is Nothing Then
                    p = New ParameterFieldDefinition With {.Name = name}
                    items.Add(p)
                End If
                Return p
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As ParameterFieldDefinition
            Get
                Return items(index)
            End Get
        End Property
        Friend Function AtPosition(ByVal index As Integer) As ParameterFieldDefinition
            Do While items.Count <= index
                items.Add(New ParameterFieldDefinition With {.Name = "Parameter" & (items.Count + 1).ToString()})
            Loop
            Return items(index)
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New ParameterFieldDefinitions
        Public ReadOnly Property FormulaFields As New FormulaFieldDefinitions
        Public Property RecordSelectionFormula As String = ""
    End Class

    Public Class Table
        Public Property Name As String = ""
        Public Property Location As String = ""
        Public ReadOnly Property LogOnInfo As New TableLogOnInfo
        Friend Data As DataTable
        Public Sub ApplyLogOnInfo(ByVal logOnInfo As TableLogOnInfo)
            Me.LogOnInfo.TableName = logOnInfo.TableName
            With Me.LogOnInfo.ConnectionInfo
                .ServerName = logOnInfo.ConnectionInfo.ServerName
                .DatabaseName = logOnInfo.ConnectionInfo.DatabaseName
                .UserID = logOnInfo.ConnectionInfo.UserID
                .Password = logOnInfo.ConnectionInfo.Password
                .IntegratedSecurity = logOnInfo.ConnectionInfo.IntegratedSecurity
            End With
        End Sub
        Public Sub SetDataSource(ByVal dataSource As Object)
            Data = ReportData.ToTables(dataSource).FirstOrDefault()
        End Sub
    End Class

    Public Class Tables
        Implements IEnumerable
        Friend ReadOnly items As New List(Of Table)
        Default Public ReadOnly Property Item(ByVal index As Integer) As Table
            Get
                Return items(index)
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal name As String) As Table
            Get
                Return items.First(Function(t) String.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class PrintOptions
        Public Property PrinterName As String = ""
        Public Property PaperSize As PaperSize = PaperSize.DefaultPaperSize
        Public Property PaperOrientation As PaperOrientation = PaperOrientation.DefaultPaperOrientation
        Public ReadOnly Property PageMargins As New PageMargins
        Public Sub ApplyPageMargins(ByVal margins As PageMargins)
            PageMargins.leftMargin = margins.leftMargin
            PageMargins.topMargin = margins.topMargin
            PageMargins.rightMargin = margins.rightMargin
            PageMargins.bottomMargin = margins.bottomMargin
        End Sub
    End Class

    Public Class ReportDocument
        Inherits Component

        Private fileName_v As String = ""
        Private loaded_v As Boolean
        Private ReadOnly logon_v As New ConnectionInfo

        Public ReadOnly Property SummaryInfo As New SummaryInfo
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property PrintOptions As New PrintOptions
        Public ReadOnly Property ExportOptions As New ExportOptions

        Public ReadOnly Property FileName As String
            Get
                Return fileName_v
            End Get
        End Property

        Public ReadOnly Property IsLoaded As Boolean
            Get
                Return loaded_v
            End Get
        End Property

        ''' <summary>Records the report file; the layout itself is not read.</summary>
        Public Overridable Sub Load(ByVal filename As String, Optional ByVal openMethod As Object = Nothing)
            ' Only the name is kept and no file is opened, so a missing or bad path raises no
            ' error here, unlike Crystal, whose Load opens the report file.
            fileName_v = filename
            loaded_v = True
        End Sub

        Public Overridable Sub Close()
            loaded_v = False
        End Sub

        Public Property RecordSelectionFormula As String
            Get
                Return DataDefinition.RecordSelectionFormula
            End Get
            Set(ByVal value As String)
                ' The formula is only stored and later listed as a text line; Crystal applies it
                ' to choose the records, but here every row given to SetDataSource appears in the
                ' output.
                DataDefinition.RecordSelectionFormula = value
            End Set
        End Property

        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object)
            SetValues(DataDefinition.ParameterFields(name), val)
        End Sub

        Public Sub SetParameterValue(ByVal index As Integer, ByVal val As Object)
            SetValues(DataDefinition.ParameterFields.AtPosition(index), val)
        End Sub

        Private Shared Sub SetValues(ByVal p As ParameterFieldDefinition, ByVal val As Object)
            p.CurrentValues.Clear()
            If TypeOf val Is ParameterValues Then
                For Each v As ParameterDiscreteValue In DirectCast(val, ParameterValues)
                    p.CurrentValues.Add(v)
                Next
            ElseIf TypeOf val Is Array Then
                For Each v As Object In DirectCast(val, Array)
                    p.CurrentValues.Add(v)
                Next
            Else
                p.CurrentValues.Add(val)
            End If
        End Sub

        ''' <summary>Takes a DataSet, DataTable, DataView or any list of rows/objects as the report data.</summary>
        Public Sub SetDataSource(ByVal dataSource As Object)
            Database.Tables.items.Clear()
            For Each t As DataTable In ReportData.ToTables(dataSource)
                Dim tb As New Table With {.Name = t.TableName, .Data = t}
                tb.ApplyLogOnInfo(New TableLogOnInfo With {.TableName = t.TableName, .ConnectionInfo = logon_v})
                Database.Tables.items.Add(tb)
            Next
        End Sub

        Public Sub SetDatabaseLogon(ByVal user As String, ByVal password As String, Optional ByVal server As String = "", Optional ByVal database As String = "")
            logon_v.UserID = user
            logon_v.Password = password
            logon_v.ServerName = server
            logon_v.DatabaseName = database
            For Each t As Table In Me.Database.Tables
                t.LogOnInfo.ConnectionInfo.UserID = user
                t.LogOnInfo.ConnectionInfo.Password = password
                t.LogOnInfo.ConnectionInfo.ServerName = server
                t.LogOnInfo.ConnectionInfo.DatabaseName = database
            Next
        End Sub

        ''' <summary>
        ''' Empty in this stub, unlike Crystal, whose Refresh reloads the report data.
        ''' </summary>
        Public Sub Refresh()
        End Sub

        ''' <summary>Prints the report text on the chosen (else the default) printer.</summary>
        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            ' Plain text lines from ReportText are printed rather than Crystal's formatted layout,
            ' so the start and end page numbers count those text pages.
            Using doc As System.Drawing.Printing.PrintDocument = ReportText.CreatePrintDocument(Me, startPageN, endPageN)
                If Len(PrintOptions.PrinterName) > 0 Then doc.PrinterSettings.PrinterName = PrintOptions.PrinterName
                doc.PrinterSettings.Copies = CShort(Math.Max(1, nCopies))
                doc.PrinterSettings.Collate = collated
                doc.Print()
            End Using
        End Sub

        Public Sub Export()
            Export(ExportOptions)
        End Sub

        Public Sub Export(ByVal options As ExportOptions)
            Dim dest As DiskFileDestinationOptions = TryCast(options.DestinationOptions, DiskFileDestinationOptions)
            If dest Is Nothing OrElse Len(dest.DiskFileName) = 0 Then Throw New InvalidOperationException("No export file name was given.")
            ExportToDisk(options.ExportFormatType, dest.DiskFileName)
        End Sub

        Public Sub ExportToDisk(ByVal formatType As ExportFormatType, ByVal fileName As String)
            ' Crystal renders the report into the chosen format, while this stub writes the text
            ' lines, the data as CSV, or a text-only PDF.
            ReportText.WriteFile(Me, formatType, fileName)
        End Sub

        ''' <summary>The report data handed to SetDataSource, one table per source table.</summary>
        Friend ReadOnly Property DataTables As List(Of DataTable)
            Get
                Return Database.Tables.items.Where(Function(t) t.Data IsNot Nothing).Select(Function(t) t.Data).ToList()
            End Get
        End Property

        Friend ReadOnly Property LogOn As ConnectionInfo
            Get
                Return logon_v
            End Get
        End Property
    End Class

    ''' <summary>A report compiled into the program: its name is the embedded resource name.</summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Sub New()
            Load(ResourceName)
        End Sub

        Public Overridable Property ResourceName As String
            Get
                Return Me.GetType().Name & ".rpt"
            End Get
            Set(ByVal value As String)
            End Set
        End Property

        Public Overridable Property NewGenerator As Boolean
            Get
                Return True
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property

        Public Overridable Property FullResourceName As String
            Get
                Return ResourceName
            End Get
            Set(ByVal value As String)
            End Set
        End Property
    End Class

End Namespace
