' Stand-in for Microsoft.Office.Interop.Excel (Application, Workbooks, Workbook, Sheets,
' Worksheet): Excel is a host program, so this is a plain in-memory workbook that keeps the
' values and formulas the program writes into cells and writes them out on Save/SaveAs as
' CSV, tab separated text or an HTML table. There is no COM here; the ProgId attribute lets a
' lookup by "Excel.Application" find the class.
Imports System.Collections
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly workbooks_v As Workbooks

        Public Sub New()
            workbooks_v = New Workbooks(Me)
        End Sub

        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public Property ScreenUpdating As Boolean = True
        Public ReadOnly Property ErrorCheckingOptions As New ErrorCheckingOptions
        Public ReadOnly Property WorksheetFunction As New WorksheetFunction
        ''' <summary>The last range selected or activated.</summary>
        Public Property Selection As Object
        Public Property ActiveChart As Chart

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return workbooks_v
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return workbooks_v.Active
            End Get
        End Property

        ''' <summary>
        ''' This is the same workbook as ActiveWorkbook in this stub, unlike Excel, where
        ''' ThisWorkbook is the workbook that holds the running macro code.
        ''' </summary>
        Public ReadOnly Property ThisWorkbook As Workbook
            Get
                Return workbooks_v.Active
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return If(ActiveWorkbook Is Nothing, Nothing, ActiveWorkbook.ActiveSheet)
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return If(ActiveWorkbook Is Nothing, Nothing, ActiveWorkbook.Window)
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return ActiveWorkbook.Sheets
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return ActiveWorkbook.Sheets
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return ActiveSheet.Cells
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return ActiveSheet.Rows
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return ActiveSheet.Columns
            End Get
        End Property

        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Return ActiveSheet.Range(Cell1, Cell2)
            End Get
        End Property

        ''' <summary>The folder Save uses for a workbook never saved: the user's documents folder.</summary>
        Public ReadOnly Property DefaultFilePath As String
            Get
                ' This is always the documents folder in this stub, while in Excel it is a setting
                ' the user can change.
                Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End Get
        End Property

        ''' <summary>The smallest block holding all the ranges given.</summary>
        Public Function Union(ByVal Arg1 As Range, ByVal Arg2 As Range, ParamArray more() As Object) As Range
            ' Excel's Union keeps each range as a separate area, but this stub returns one block,
            ' so cells lying between the ranges are included too.
            Dim r As Range = Arg1.Bound(Arg2)
            For Each o As Object In more
                If TypeOf o Is Range Then r = r.Bound(DirectCast(o, Range))
            Next
            Return r
        End Function

        Public Function CentimetersToPoints(ByVal Centimeters As Double) As Double
            Return Centimeters * 72.0 / 2.54
        End Function

        Public Function InchesToPoints(ByVal Inches As Double) As Double
            Return Inches * 72.0
        End Function

        ''' <summary>Closes every workbook without saving.</summary>
        Public Sub Quit()
            ' DisplayAlerts is ignored here. Excel asks whether to save changed workbooks when it
            ' is True, while this stub discards them.
            workbooks_v.Close()
        End Sub
    End Class

    Public Class Workbooks
        Implements IEnumerable
        Private ReadOnly app As Application
        Private ReadOnly items As New List(Of Workbook)
        Friend Active As Workbook
        Private made As Integer = 0

        Friend Sub New(ByVal owner As Application)
            app = owner
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return app
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Workbook
            Get
                If TypeOf Index Is String Then Return items.First(Function(w) String.Equals(w.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return items(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>A new workbook with one empty sheet, Book1, Book2, ...</summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            ' Template is ignored in this stub, while Excel uses it to base the new workbook on a
            ' file or a sheet type.
            made += 1
            Dim wb As New Workbook(app, "Book" & made.ToString())
            wb.Sheets.Add()
            items.Add(wb)
            Active = wb
            Return wb
        End Function

        ''' <summary>
        ''' Opens a workbook file: an Excel package (.xlsx/.xlsm) gives its sheets and cell values;
        ''' a text file is read as CSV (.csv) or tab separated rows.
        ''' </summary>
        Public Function Open(ByVal Filename As String) As Workbook
            ' Excel raises a COMException for a missing file, while this stub throws
            ' FileNotFoundException instead.
            If Not File.Exists(Filename) Then Throw New FileNotFoundException("'" & Filename & "' could not be found.", Filename)
            Dim wb As New Workbook(app, Path.GetFileName(Filename))
            WorkbookFile.Read(wb, Filename)
            If wb.Sheets.Count = 0 Then wb.Sheets.Add()
            items.Add(wb)
            Active = wb
            Return wb
        End Function

        Public Sub Close()
            For Each wb As Workbook In items.ToList()
                wb.Close(False)
            Next
        End Sub

        Friend Sub Remove(ByVal wb As Workbook)
            items.Remove(wb)
            If Active Is wb Then Active = items.LastOrDefault()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    ''' <summary>The workbook members; Workbook is the class the program creates.</summary>
    Public Class _Workbook
        Private ReadOnly app As Application
        Private ReadOnly sheets_v As Sheets
        Friend ReadOnly Window As Window
        Friend FromPackage As Boolean

        Friend Sub New(ByVal owner As Application, ByVal bookName As String)
            app = owner
            Name = bookName
            sheets_v = New Sheets(CType(Me, Workbook))
            Window = New Window(CType(Me, Workbook))
        End Sub

        Public Property Name As String
        Public Property FullName As String = ""
        Public Property Saved As Boolean
        Public Property DoNotPromptForConvert As Boolean

        Public ReadOnly Property Application As Application
            Get
                Return app
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return sheets_v
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return sheets_v
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return sheets_v.Active
            End Get
        End Property

        ''' <summary>
        ''' Saves where the workbook was opened or last saved, else as Name.xlsx in the default
        ''' folder. A workbook read from an Excel package is written beside it as "file.txt", so
        ''' the package itself is not overwritten by text.
        ''' </summary>
        Public Sub Save()
            Dim target As String = FullName
            If Len(target) = 0 Then target = Path.Combine(app.DefaultFilePath, Name & ".xlsx")
            If FromPackage Then target &= ".txt"
            WorkbookFile.Write(CType(Me, Workbook), target, Nothing)
            Saved = True
        End Sub

        ''' <summary>Writes the values: CSV for the CSV formats or a .csv name, HTML for xlHtml or .htm(l), else tab separated text.</summary>
        Public Sub SaveAs(Optional ByVal Filename As Object = Nothing, Optional ByVal FileFormat As Object = Nothing,
                          Optional ByVal Password As Object = Nothing, Optional ByVal WriteResPassword As Object = Nothing,
                          Optional ByVal ReadOnlyRecommended As Object = Nothing, Optional ByVal CreateBackup As Object = Nothing,
                          Optional ByVal AccessMode As Object = Nothing, Optional ByVal ConflictResolution As Object = Nothing,
                          Optional ByVal AddToMru As Object = Nothing, Optional ByVal TextCodepage As Object = Nothing,
                          Optional ByVal TextVisualLayout As Object = Nothing, Optional ByVal Local As Object = Nothing)
            ' Password, CreateBackup, AccessMode and the other options after FileFormat are
            ' ignored in this stub, while Excel applies them.
            Dim target As String = If(Filename Is Nothing OrElse TypeOf Filename Is System.Reflection.Missing, "", CStr(Filename))
            If Len(target) = 0 Then target = Path.Combine(app.DefaultFilePath, Name & ".xlsx")
            Dim fmt As Object = If(TypeOf FileFormat Is System.Reflection.Missing, Nothing, FileFormat)
            WorkbookFile.Write(CType(Me, Workbook), target, fmt)
            FullName = Path.GetFullPath(target)
            Name = Path.GetFileName(target)
            FromPackage = False
            Saved = True
        End Sub

        ''' <summary>Closes the workbook; SaveChanges True saves it first (to Filename when given).</summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing, Optional ByVal RouteWorkbook As Object = Nothing)
            ' With SaveChanges omitted, Excel asks the user about unsaved changes when
            ' DisplayAlerts is True, while this stub just closes without saving.
            If SaveChanges IsNot Nothing AndAlso Not TypeOf SaveChanges Is System.Reflection.Missing AndAlso CBool(SaveChanges) Then
                If Filename IsNot Nothing AndAlso Not TypeOf Filename Is System.Reflection.Missing Then SaveAs(Filename) Else Save()
            End If
            app.Workbooks.Remove(CType(Me, Workbook))
        End Sub

        Public Sub Activate()
            app.Workbooks.Active = CType(Me, Workbook)
        End Sub
    End Class

    Public Class Workbook
        Inherits _Workbook
        Friend Sub New(ByVal owner As Application, ByVal bookName As String)
            MyBase.New(owner, bookName)
        End Sub
    End Class

    Public Class Window
        Private ReadOnly book As Workbook
        Friend Sub New(ByVal wb As Workbook)
            book = wb
        End Sub
        Public Property WindowState As XlWindowState = XlWindowState.xlNormal
        ''' <summary>Closing the window closes its workbook.</summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing)
            book.Close(SaveChanges, Filename)
        End Sub
    End Class

    Public Class ErrorCheckingOptions
        Public Property BackgroundChecking As Boolean = True
        Public Property NumberAsText As Boolean = True
    End Class

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly book As Workbook
        Private ReadOnly items As New List(Of Worksheet)
        Friend Active As Worksheet

        Friend Sub New(ByVal wb As Workbook)
            book = wb
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return book.Application
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        ''' <summary>By position (1 = first) or by name.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return items.First(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return items(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Adds a sheet (Sheet1, Sheet2, ...) before Before or after After, else before the active one.</summary>
        Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing,
                            Optional ByVal Count As Object = Nothing, Optional ByVal Type As Object = Nothing) As Worksheet
            ' Count and Type are ignored, so this stub always adds a single worksheet, while Excel
            ' adds Count sheets of the given Type.
            Dim n As Integer = 1
            Do While items.Any(Function(s) String.Equals(s.Name, "Sheet" & n.ToString(), StringComparison.OrdinalIgnoreCase))
                n += 1
            Loop
            Dim ws As New Worksheet(book, "Sheet" & n.ToString())
            Dim at As Integer = If(Active Is Nothing, items.Count, items.IndexOf(Active))
            If TypeOf Before Is Worksheet Then at = items.IndexOf(DirectCast(Before, Worksheet))
            If TypeOf After Is Worksheet Then at = items.IndexOf(DirectCast(After, Worksheet)) + 1
            items.Insert(Math.Max(0, at), ws)
            Active = ws
            Return ws
        End Function

        Friend Sub Remove(ByVal ws As Worksheet)
            Dim i As Integer = items.IndexOf(ws)
            items.Remove(ws)
            If Active Is ws Then Active = If(items.Count = 0, Nothing, items(Math.Min(i, items.Count - 1)))
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function

        Friend ReadOnly Property List As List(Of Worksheet)
            Get
                Return items
            End Get
        End Property
    End Class

End Namespace
