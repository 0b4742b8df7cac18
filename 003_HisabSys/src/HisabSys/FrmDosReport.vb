' Declares the report form's grid columns and buttons, builds the form through the designer
' constructor, and disposes its component container on close. It also holds the state that report
' generation keeps per form instance: page settings, a dated header line, fixed marker and name
' strings, counters and bar indexes, page width and paper choice.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports HisabSys.Controls
Imports HisabSys.Reports

Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmDosReport
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the class attach to these columns and buttons with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents btnDrawSLine As System.Windows.Forms.Button
    Friend WithEvents btnDos As HisabSys.Controls.xButton
    Friend WithEvents btnCustomPage As HisabSys.Controls.CButton

    ''' <summary>
    ''' InitializeComponent must run first so that any setup added after it finds the controls
    ''' already created.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private pp1 As New HisabSys.Reports.tPgSettings()
    ''' <summary>
    ''' Built once when the form instance is created, with unpadded date parts, so month 3 and day 5
    ''' give "/3/5".
    ''' </summary>
    Private ReadOnly HEADER1_DT As String = "'DOS Report Created on " & _
                                Now.Year.ToString & "/" & Now.Month.ToString & "/" & _
                                Now.Day.ToString & " (By HisabSys CodeMaker)" 'text to be added for dt in header1

    Private Const BANKLINE As String = "BANKLINE"
    Private Const LINE As String = "LINE"
    Private Const C_REPORTNM As String = "YourDosReport"

    Private nReportNm_counter As Integer = 0 'To count no. of processed Report with RepNm
    ''' <summary>
    ''' Both bar indexes start at -1, below any zero-based index.
    ''' </summary>
    Private nLastSingleTileBar As Integer = -1
    Private nPgWidth As Integer = 80

    Private Const C_TITLE As String = "Title"
    Private Const S_TITLE As String = "Summary"
    Private nLastSingleSumryBar As Integer = -1

    Private PaperCurUsed As PaperUsed = PaperUsed.Paper
    Private cMorePaper As String = ""
    ''' <summary>
    ''' The paper kind defaults to A4, while cPaperSize stays Nothing until assigned, so its members
    ''' cannot be read before then.
    ''' </summary>
    Private cPaperKind As System.Drawing.Printing.PaperKind = System.Drawing.Printing.PaperKind.A4
    Private cPaperSize As System.Drawing.Printing.PaperSize = Nothing

End Class
End Namespace
