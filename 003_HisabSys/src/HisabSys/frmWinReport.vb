' Declares the report form, a designer-generated partial class built on oFormBase, and its state.
' It holds grid columns and buttons, font lists, paper settings (A4 by default) and counters. The
' constructor builds the controls through InitializeComponent, and Dispose releases the component
' container before the base form.
Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmWinReport
    Inherits oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in the class bind to these columns and controls with Handles
    ''' clauses.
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
    Friend WithEvents btnFont As HisabSys.Controls.CButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents btnMorePage As HisabSys.Controls.CButton
    Friend WithEvents btnPreview As HisabSys.Controls.xButton
    Friend WithEvents Label5 As HisabSys.Controls.Label
    Friend WithEvents btnCustomPage As HisabSys.Controls.CButton

    ''' <summary>
    ''' A new page-settings object is made with each form instance.
    ''' </summary>
    Private pp1 As New Reports.tPgSettings
    Private oFONTS2 As New List(Of Font)
    Private oFONTS As New List(Of String)
    Private cMorePaper As String = ""
    ''' <summary>
    ''' The paper kind starts as A4, and cPaperSize stays Nothing until something assigns it.
    ''' </summary>
    Private cPaperKind As System.Drawing.Printing.PaperKind = System.Drawing.Printing.PaperKind.A4
    Private cPaperSize As System.Drawing.Printing.PaperSize = Nothing
    ''' <summary>
    ''' This ReadOnly instance field is evaluated once per form, when the form is constructed.
    ''' Single-digit month and day values are written without a leading zero.
    ''' </summary>
    Private ReadOnly HEADER1_DT As String = "'Created on " & Now.Year.ToString() & "/" & Now.Month.ToString() & "/" & Now.Day.ToString() & " (By HisabSys CodeMaker)"
    Private Const FNT As String = "font"
    Private Const FNT_TITLE As String = "fontTitle"
    Private Const BANKLINE As String = "BANKLINE"
    Private Const C_REPORTNM As String = "YourReport"
    ''' <summary>
    ''' The report-name counter starts at zero, and both bar trackers below start at -1.
    ''' </summary>
    Private nReportNm_counter As Integer = 0
    Private nLastSingleTileBar As Integer = -1
    Private PgWidth_v As Integer = -800
    Private Const C_TITLE As String = "Title"
    Private Const S_TITLE As String = "Summary"
    Private nLastSingleSumryBar As Integer = -1
    ''' <summary>
    ''' The paper mode starts as PaperUsed.Paper.
    ''' </summary>
    Private PaperCurUsed As PaperUsed = PaperUsed.Paper

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because it creates the
    ''' controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base Dispose runs even if disposing the components throws.
        Try
            ' When disposing is False, managed components are left alone and only the base cleanup
            ' runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
