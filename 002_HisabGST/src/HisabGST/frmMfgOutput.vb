' Declares the controls of a Windows Forms entry screen that inherits its shared behaviour from
' HisabSys.oFormBase. The controls cover a product's name, HSN code and taxable amount, tax and
' cess rates and amounts, an NCCD amount, net and cess totals, a sale quantity and a bin choice.
' Every control is held in a WithEvents field, so any method of this partial class can attach to
' its events with a Handles clause.
Imports HisabSys
Imports HisabSys.DBFxn
Imports HisabGst_ES
Imports HisabSys.AEM


Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMfgOutput
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These three fields are Public, so code outside the assembly can reach them. The other
    ''' controls are Friend and can only be reached from within this assembly.
    ''' </summary>
    Public WithEvents TxtTaxPercent As HisabSys.Controls.TxtBoxNum
    Public WithEvents txtProductName As HisabSys.Controls.TxtBox
    Public WithEvents TxtTaxableAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTaxSuff As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label35 As HisabSys.Controls.LabelSp
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtHSN As HisabSys.Controls.TxtBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    ''' <summary>
    ''' txtCessPercent, txtNccdAmt, txtTotNet, txtTotCess, txtAddlCessRt and txtAddlCessAmt use the
    ''' HisabSys numeric text box type rather than the plain text box used for the name and HSN.
    ''' </summary>
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNccdAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtTotNet As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtTotCess As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' The type is written unqualified, so it must resolve through the file's or the project's
    ''' imports.
    ''' </summary>
    Friend WithEvents chkAddSame As CheckBox
    Friend WithEvents lblSunit As HisabSys.Controls.LabelSp
    Friend WithEvents lblSaleUnit As HisabSys.Controls.LabelSp
    Friend WithEvents txtSaleQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtAddlCessRt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtAddlCessAmt As HisabSys.Controls.TxtBoxNum
    ''' <summary>
    ''' This is the only combo box declared among these fields.
    ''' </summary>
    Friend WithEvents CboBin As HisabSys.Controls.CboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label

#Region "Variables"

#End Region


End Class
End Namespace
