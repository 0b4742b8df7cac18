' Declares the child controls and a few per-instance values of a designer-generated form that
' inherits HisabSys.oFormBase. The controls are Friend WithEvents fields, so code anywhere in the
' same assembly can reach them, and handlers in the class can attach to their events with Handles
' clauses. The plain fields after the controls hold values for one open form, and no methods
' appear here to read or write them.
Imports HisabSys
Imports HisabSys.HisabLib.General

Imports HisabGSTES
Imports HisabSys.DB

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base


Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmPurRetuTranWholesaleGST
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new control to one of them moves any
    ''' Handles-clause event wiring from the old instance to the new one, so replacing a control at
    ''' run time keeps its handlers.
    ''' </summary>
    Friend WithEvents txtTdisP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label16 As HisabSys.Controls.LabelSp
    Friend WithEvents Label19 As HisabSys.Controls.LabelSp
    Friend WithEvents txtIdisP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label21 As HisabSys.Controls.LabelSp
    Friend WithEvents txtLotP As HisabSys.Controls.TxtBox
    Friend WithEvents Label27 As HisabSys.Controls.LabelSp
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents Label31 As HisabSys.Controls.LabelSp
    Friend WithEvents cboRemarks As HisabSys.Controls.CboBox
    ''' <summary>
    ''' Along with the plain Label fields, this is one of the few standard Windows Forms controls
    ''' here; the rest come from HisabSys.Controls.
    ''' </summary>
    Friend WithEvents chkAllStock As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents TxtBox1 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtBoxNum1 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label33 As HisabSys.Controls.LabelSp
    Friend WithEvents Label34 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtBoxNum2 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label35 As HisabSys.Controls.LabelSp
    Friend WithEvents Panel4 As HisabSys.Controls.Panel
    Friend WithEvents txtInvoiceNo As HisabSys.Controls.TxtBox
    Friend WithEvents Label36 As HisabSys.Controls.LabelSp
    Friend WithEvents Label38 As HisabSys.Controls.LabelSp
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label37 As HisabSys.Controls.LabelSp
    Friend WithEvents cboPreGST As HisabSys.Controls.CboBox
    ''' <summary>
    ''' Plain Windows Forms labels such as this one sit beside the HisabSys LabelSp labels, and both
    ''' kinds are declared WithEvents alike.
    ''' </summary>
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNccdPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblCST As HisabSys.Controls.LabelSp
    Friend WithEvents txtTaxSuff As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label24 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNccdAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As HisabSys.Controls.Panel
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTotNet As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label14 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTotTrade As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label15 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTotMRP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtPrate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label40 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp1 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtConvertion As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblUnitDescription As HisabSys.Controls.LabelSp
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtAddlCessRt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtAddlCessAmt As HisabSys.Controls.TxtBoxNum





    ''' <summary>
    ''' Decimal fields start at zero, so reading one before it is assigned gives 0 instead of
    ''' failing.
    ''' </summary>
    Dim StockBeforeEdit As Decimal


    ''' <summary>
    ''' As an Integer with no initializer, this reads as 0 until some code assigns it.
    ''' </summary>
    Dim tmpItemID As Integer


    ''' <summary>
    ''' Both of these start at zero, like the other Decimal fields.
    ''' </summary>
    Dim TradeDiscBeforeChange As Decimal
    Dim IDiscBeforeChange As Decimal

    ''' <summary>
    ''' Fields declared with Dim at class level are Private, so only code inside this class can read
    ''' or change these values.
    ''' </summary>
    Dim myTradeDisc As Decimal
    Dim myItemDisc As Decimal

    ''' <summary>
    ''' None of these fields is Shared, so each open instance of the form keeps its own copy and two
    ''' open forms cannot overwrite each other's values.
    ''' </summary>
    Dim PurchaseED As Decimal

    ''' <summary>
    ''' boolIsValid starts False, so it reads as not valid until some code sets it to True.
    ''' </summary>
    Dim boolIsValid As Boolean

End Class
End Namespace
