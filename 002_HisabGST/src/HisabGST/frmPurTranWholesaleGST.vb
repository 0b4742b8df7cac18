' Declares the designer-owned controls of a partial form class built on oFormBase: plain labels,
' HisabSys labels, text boxes, numeric boxes and a combo box, a panel, a checkbox and a DevExpress
' splash screen manager. Every field is Friend WithEvents. Friend lets code anywhere in the
' assembly reach the controls, and WithEvents lets any method of the partial class attach to their
' events through a Handles clause.
Imports HisabSys
Imports BllSapGst
Imports HisabSys.BizTextBoxVb
Imports HisabSys.Utility
Imports BllSapGst.BllGstEnums

Namespace HisabGST

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPurTranWholesaleGST
    Inherits oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label15 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblTaxSuff As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label13 As Label
    ''' <summary>
    ''' Typed as HisabSys.Controls.LabelSp rather than Label, as are lblUnit, lblSunit and
    ''' lblSaleUnit, so any object assigned to it must be of that type.
    ''' </summary>
    Friend WithEvents Label35 As HisabSys.Controls.LabelSp
    Friend WithEvents Label14 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    ''' <summary>
    ''' DevExpress component that shows splash or wait forms, declared WithEvents so its events can
    ''' be handled in this class.
    ''' </summary>
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents Label25 As Label
    ''' <summary>
    ''' Uses HisabSys.Controls.TxtBox, while the amount and rate fields below use TxtBoxNum, so
    ''' swapping one for the other means changing the declared type.
    ''' </summary>
    Friend WithEvents txtHSN As HisabSys.Controls.TxtBox
    Friend WithEvents Label30 As Label
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNccdAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label31 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents txtTotNet As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents Label33 As Label
    Friend WithEvents txtTotCess As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' Being WithEvents, this checkbox's CheckedChanged or Click events can be handled with a
    ''' Handles chkAddSame clause.
    ''' </summary>
    Friend WithEvents chkAddSame As CheckBox
    Friend WithEvents lblSunit As HisabSys.Controls.LabelSp
    Friend WithEvents lblSaleUnit As HisabSys.Controls.LabelSp
    Friend WithEvents txtSaleQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label41 As Label
    Friend WithEvents txtAddlCessRt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label38 As Label
    Friend WithEvents txtAddlCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents CboBin As HisabSys.Controls.CboBox
    Friend WithEvents Label39 As Label

    ''a binding source form which other datagrid linked, populated upon first datagrid

#Region "Ver 4.7.49"

#End Region

End Class
End Namespace
