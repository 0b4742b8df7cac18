' Designer-generated part of a form class deriving from HisabSys.oFormBase. The constructor builds
' the layout, the Dispose override releases designer-owned components before the base cleanup, and
' the fields hold the form's text boxes, combo boxes and labels, along with a data table, two
' binding sources and two integer IDs.
Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDischarge
    Inherits HisabSys.oFormBase

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are disposed only on an explicit Dispose call and only when the container
            ' exists; on the finalizer path, disposing is False and they are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Running this in Finally means the base form still cleans up even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TxtDays5 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtDays6 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtDays7 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtDays8 As HisabSys.Controls.TxtBox
    Friend WithEvents cboTreatment As HisabSys.Controls.CboBox
    Friend WithEvents TxtDays9 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtAdmi9 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtDose9 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtMedi9 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtDays10 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtAdmi10 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtDose10 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtMedi10 As HisabSys.Controls.TxtBox
    Friend WithEvents LabelSp11 As HisabSys.Controls.LabelSp
    Friend WithEvents cboReview As HisabSys.Controls.CboBox
    Friend WithEvents cboWeeks As HisabSys.Controls.CboBox
    Friend WithEvents LabelSp12 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp14 As HisabSys.Controls.LabelSp
    Friend WithEvents cboDiet As HisabSys.Controls.CboBox
    Friend WithEvents LabelSp15 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtAdvice As HisabSys.Controls.TxtBox
    Friend WithEvents TxtLiqu As HisabSys.Controls.TxtBox

    ''' <summary>
    ''' These are created with the form, so they are never Nothing when its code first runs.
    ''' </summary>
    Dim dt As New DataTable
    Dim obs As New BindingSource
    Dim obs1 As New BindingSource

    ''' <summary>
    ''' Both IDs start at zero.
    ''' </summary>
    Dim tmpMyAccID As Int32 = 0
    Dim _myAccID As Int32 = 0
End Class
End Namespace
