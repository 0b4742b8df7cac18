' Declares part of the partial form class frmMfgInput, which takes its base behaviour from
' HisabSys.oFormBase: the controls the form holds as fields, plus a private integer counter. Every
' control field is declared WithEvents, so handler methods in any part of this partial class can
' bind to their events through Handles clauses.
Imports HisabGstES

Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMfgInput
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' The designer creates this container for non-visual components. Leave it to the designer so
    ''' this field and the generated setup stay in step.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The TxtBoxNum fields come from the HisabSys controls library rather than Windows Forms;
    ''' because they are WithEvents, assigning a new instance to one moves any Handles-bound
    ''' handlers to the new instance and detaches them from the old one.
    ''' </summary>
    Friend WithEvents txtNccdAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNccdPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxSuff As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotPrate As HisabSys.Controls.TxtBoxNum
    ''' <summary>
    ''' Plain Windows Forms labels; numbered names such as Label29 carry no meaning of their own, so
    ''' a label's role is only found from its placement on the form.
    ''' </summary>
    Friend WithEvents LabelBatch As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents lblRemarks As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents lblBillRate As Label
    ''' <summary>
    ''' Unlike the plain labels, lblUnit and lblBin use the HisabSys LabelSp control type.
    ''' </summary>
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents Label6 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents lblBin As HisabSys.Controls.LabelSp
    Friend WithEvents TxtNetPurchaseRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label33 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents txtAddlCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label41 As Label
    Friend WithEvents txtAddlCessRt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtHiddenDiscount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblHiddenDiscount As Label

    ''' <summary>
    ''' ItemCount is private and not WithEvents, so it is plain per-instance state that starts at
    ''' zero, as every Integer field does, until code in the class sets it.
    ''' </summary>
    Private ItemCount As Integer

End Class
End Namespace
