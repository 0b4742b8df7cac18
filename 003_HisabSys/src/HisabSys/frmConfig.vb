' Declares the controls of a configuration form and holds constant text pieces for writing a
' VB.NET source file. The controls are WithEvents fields, so handlers elsewhere in the partial
' class can attach to them through Handles clauses. HEADER2_IMPORT, HEADER3_NOTES and
' HEADER4_CLASS form the top of a class named MainConfig, and HEADER5_CLASS closes it. The pieces
' are joined by vbCrLf inside each constant, but none of them ends with a line break.
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports HisabSys.Controls

Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmConfig
	Inherits oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field raises its events to any method in this class that lists it in a
    ''' Handles clause.
    ''' </summary>
    Friend WithEvents TxtBoxHint8 As HisabSys.Controls.TxtBoxHint
    Friend WithEvents LabelSp19 As HisabSys.Controls.LabelSp
    Friend WithEvents PwdEye2 As HisabSys.Controls.PwdEye
    Friend WithEvents LabelSp18 As HisabSys.Controls.LabelSp
    Friend WithEvents WallpaperOn As HisabSys.Controls.ChkBox
    Friend WithEvents WallBackColorsOn As HisabSys.Controls.ChkBox
    Friend WithEvents EnableVisualStyles As HisabSys.Controls.ChkBox
    Friend WithEvents Cbo8 As HisabSys.Controls.Cbo
    Friend WithEvents Cbo7 As HisabSys.Controls.Cbo
    Friend WithEvents SetThemeCustom As HisabSys.Controls.ChkBox
    Friend WithEvents Panel4 As HisabSys.Controls.Panel
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label18 As HisabSys.Controls.Label
    Friend WithEvents Label17 As HisabSys.Controls.Label
    Friend WithEvents Label7 As HisabSys.Controls.Label
    Friend WithEvents TxtBox1 As HisabSys.Controls.TxtBox
    Friend WithEvents btnCode2 As HisabSys.Controls.CButton
    Friend WithEvents TxtBoxHint9 As HisabSys.Controls.TxtBoxHint
    Friend WithEvents LabelSp6 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtBoxHint10 As HisabSys.Controls.TxtBoxHint
    Friend WithEvents TxtBoxHint11 As HisabSys.Controls.TxtBoxHint
    Friend WithEvents LabelSp20 As HisabSys.Controls.LabelSp
    Friend WithEvents SupportFormClose As HisabSys.Controls.ChkBox
    Friend WithEvents TxtBoxHint12 As HisabSys.Controls.TxtBoxHint
    Friend WithEvents LabelSp23 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp24 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtBoxNum2 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents LabelSp25 As HisabSys.Controls.LabelSp

#Region " Class data "

    ''' <summary>
    ''' The instance is created when the form is constructed, so code can read it without a Nothing
    ''' check.
    ''' </summary>
    Private WallcolorsCustom_v As New tWallColor

#End Region

#Region "Must Override Handlers"

    Private ReadOnly HEADER1_DT As String

#End Region

#Region "CODE VB.NET"


    ''' <summary>
    ''' The last import has no trailing vbCrLf, so the code that joins the pieces must add a break
    ''' before the next block.
    ''' </summary>
    Private Const HEADER2_IMPORT As String = "Imports HisabSys" & vbCrLf &
        "Imports System.ComponentModel" & vbCrLf &
        "Imports System.Windows.Forms" & vbCrLf &
        "Imports System.Drawing"

    ''' <summary>
    ''' The doubled quotes inside the literal produce the text #Region "NOTES". Each note line
    ''' starts with a tab and an apostrophe, so it becomes a comment in the generated code.
    ''' </summary>
    Private Const HEADER3_NOTES As String = "#Region ""NOTES""" & vbCrLf &
        vbCrLf &
        vbTab & "'Application: " & vbCrLf &
        vbTab & "'Assembly name = <Specify> " & vbCrLf &
        vbTab & "'Root name = <Specify> " & vbCrLf &
        vbTab & "'Target framework = <Select> [e.g. .NET Framework 4.6 or more] " & vbCrLf &
        vbTab & "'Application type = Class Library " & vbCrLf &
        vbTab & "'Startup object = (None) " & vbCrLf &
        vbCrLf &
        vbTab & "'References: " & vbCrLf &
        vbTab & "' At least add the followings:- " & vbCrLf &
        vbTab & "' HisabSys, System, System, System.Core, System.Data, System.Net.Http, System.Xml, System.Xml.Linq," & vbCrLf &
        vbTab & "' System.Windows.Forms, System.Data.DataSetExtensions" & vbCrLf &
        vbCrLf &
        "#End Region'-- NOTES"


    ''' <summary>
    ''' The summary lines are written as ''' XML doc comments directly above the Public Class
    ''' MainConfig declaration they document.
    ''' </summary>
    Private Const HEADER4_CLASS As String = "''' <summary>" & vbCrLf &
        "''' It is 2nd level class/dll for the 3 stage Application development plan." & vbCrLf &
        "''' Created by Application CodeProject (HisabSys)" & vbCrLf &
        "''' </summary>" & vbCrLf &
        "Public Class MainConfig"


    ''' <summary>
    ''' This line closes the class opened by HEADER4_CLASS, so it must come after any member text.
    ''' </summary>
    Private Const HEADER5_CLASS As String = "End Class '-- MainConfig"


#End Region

    Private ReadOnly SPC10 As String
    Private Const CMA As String = ","
    ''' <summary>
    ''' The four-character literal evaluates to a single double-quote character.
    ''' </summary>
    Private Const DBL_END As String = """"

End Class
End Namespace
