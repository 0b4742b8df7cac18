Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStockTransferDetails
    Inherits HisabSys.oFormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents txtMyBatch As HisabSys.Controls.TxtBox
    Friend WithEvents lblMyBatch As HisabSys.Controls.LabelSp
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents txtNetAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label25 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents dtExpDt As HisabSys.Controls.DateTimePicker
    Friend WithEvents Label17 As HisabSys.Controls.LabelSp
    Friend WithEvents txtPurchaseRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents Label28 As HisabSys.Controls.LabelSp
    Friend WithEvents Label32 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTaxAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label21 As HisabSys.Controls.LabelSp
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label18 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBillAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label23 As HisabSys.Controls.LabelSp
    Friend WithEvents txtSplDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents cboItem As HisabSys.Controls.CboBox
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents txtTotSaleQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents Label29 As HisabSys.Controls.LabelSp
    Friend WithEvents Label30 As HisabSys.Controls.LabelSp
    Friend WithEvents lblItem As HisabSys.Controls.LabelSp
    Friend WithEvents TxtNetTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtTaxableAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents btnPurchase As HisabSys.Controls.xButton
    Friend WithEvents txtRemarks As HisabSys.Controls.TxtBox
    Friend WithEvents Label33 As HisabSys.Controls.LabelSp
    Friend WithEvents dgvPreviousPurchase As HisabSys.Controls.DataGridView
    Friend WithEvents btnOpenDetails As HisabSys.Controls.xButton
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    Friend WithEvents cboBin As HisabSys.Controls.CboBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.Panel13 = New HisabSys.Controls.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.txtMyBatch = New HisabSys.Controls.TxtBox()
        Me.lblMyBatch = New HisabSys.Controls.LabelSp()
        Me.Panel2 = New HisabSys.Controls.Panel()
        Me.txtNetAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label25 = New HisabSys.Controls.LabelSp()
        Me.txtTaxPercent = New HisabSys.Controls.TxtBoxNum()
        Me.txtNetRate = New HisabSys.Controls.TxtBoxNum()
        Me.dtExpDt = New HisabSys.Controls.DateTimePicker()
        Me.Label17 = New HisabSys.Controls.LabelSp()
        Me.txtPurchaseRate = New HisabSys.Controls.TxtBoxNum()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.Label28 = New HisabSys.Controls.LabelSp()
        Me.Label32 = New HisabSys.Controls.LabelSp()
        Me.txtTaxAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label21 = New HisabSys.Controls.LabelSp()
        Me.txtMrpAll = New HisabSys.Controls.TxtBoxNum()
        Me.Label18 = New HisabSys.Controls.LabelSp()
        Me.txtBillAmount = New HisabSys.Controls.TxtBoxNum()
        Me.Label23 = New HisabSys.Controls.LabelSp()
        Me.txtSplDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtBillRate = New HisabSys.Controls.TxtBoxNum()
        Me.Label10 = New HisabSys.Controls.LabelSp()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.cboItem = New HisabSys.Controls.CboBox()
        Me.lblUnit = New HisabSys.Controls.LabelSp()
        Me.txtTotSaleQty = New HisabSys.Controls.TxtBoxNum()
        Me.txtBatch = New HisabSys.Controls.TxtBox()
        Me.Label29 = New HisabSys.Controls.LabelSp()
        Me.Label30 = New HisabSys.Controls.LabelSp()
        Me.lblItem = New HisabSys.Controls.LabelSp()
        Me.TxtNetTradeRate = New HisabSys.Controls.TxtBoxNum()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.TxtTaxableAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.cboTaxPercent = New HisabSys.Controls.CboBox()
        Me.btnPurchase = New HisabSys.Controls.xButton()
        Me.txtRemarks = New HisabSys.Controls.TxtBox()
        Me.Label33 = New HisabSys.Controls.LabelSp()
        Me.dgvPreviousPurchase = New HisabSys.Controls.DataGridView()
        Me.btnOpenDetails = New HisabSys.Controls.xButton()
        Me.Label12 = New HisabSys.Controls.LabelSp()
        Me.cboBin = New HisabSys.Controls.CboBox()
        Me.SuspendLayout()
        '
        'Panel13
        '
        Me.Panel13.Location = New System.Drawing.Point(12, 12)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(150, 30)
        Me.Panel13.TabIndex = 0
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(170, 12)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(90, 26)
        Me.btnExit.TabIndex = 1
        Me.btnExit.Text = "&Exit"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(268, 12)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 26)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "&Delete"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(366, 12)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(90, 26)
        Me.btnEdit.TabIndex = 3
        Me.btnEdit.Text = "&Edit"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(464, 12)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(90, 26)
        Me.btnAdd.TabIndex = 4
        Me.btnAdd.Text = "&Add"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.Location = New System.Drawing.Point(12, 46)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 5
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        '
        'txtMyBatch
        '
        Me.txtMyBatch.Location = New System.Drawing.Point(328, 46)
        Me.txtMyBatch.Name = "txtMyBatch"
        Me.txtMyBatch.Size = New System.Drawing.Size(160, 22)
        Me.txtMyBatch.TabIndex = 6
        '
        'lblMyBatch
        '
        Me.lblMyBatch.Location = New System.Drawing.Point(496, 46)
        Me.lblMyBatch.Name = "lblMyBatch"
        Me.lblMyBatch.Size = New System.Drawing.Size(110, 20)
        Me.lblMyBatch.TabIndex = 7
        Me.lblMyBatch.Text = "My Batch"
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(614, 46)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(150, 30)
        Me.Panel2.TabIndex = 8
        '
        'txtNetAmt
        '
        Me.txtNetAmt.EntryNumber.DecimalLength = 2
        Me.txtNetAmt.Location = New System.Drawing.Point(12, 80)
        Me.txtNetAmt.Name = "txtNetAmt"
        Me.txtNetAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtNetAmt.TabIndex = 9
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(130, 80)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 20)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = "Label25"
        '
        'txtTaxPercent
        '
        Me.txtTaxPercent.EntryNumber.DecimalLength = 2
        Me.txtTaxPercent.Location = New System.Drawing.Point(248, 80)
        Me.txtTaxPercent.Name = "txtTaxPercent"
        Me.txtTaxPercent.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxPercent.TabIndex = 11
        '
        'txtNetRate
        '
        Me.txtNetRate.EntryNumber.DecimalLength = 2
        Me.txtNetRate.Location = New System.Drawing.Point(366, 80)
        Me.txtNetRate.Name = "txtNetRate"
        Me.txtNetRate.Size = New System.Drawing.Size(110, 22)
        Me.txtNetRate.TabIndex = 12
        '
        'dtExpDt
        '
        Me.dtExpDt.Location = New System.Drawing.Point(484, 80)
        Me.dtExpDt.Name = "dtExpDt"
        Me.dtExpDt.Size = New System.Drawing.Size(120, 22)
        Me.dtExpDt.TabIndex = 13
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(612, 80)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(110, 20)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "Label17"
        '
        'txtPurchaseRate
        '
        Me.txtPurchaseRate.Location = New System.Drawing.Point(12, 114)
        Me.txtPurchaseRate.Name = "txtPurchaseRate"
        Me.txtPurchaseRate.Size = New System.Drawing.Size(110, 22)
        Me.txtPurchaseRate.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(130, 114)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Label1"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(248, 114)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(110, 20)
        Me.Label28.TabIndex = 17
        Me.Label28.Text = "Label28"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(366, 114)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(110, 20)
        Me.Label32.TabIndex = 18
        Me.Label32.Text = "Label32"
        '
        'txtTaxAmt
        '
        Me.txtTaxAmt.EntryNumber.DecimalLength = 2
        Me.txtTaxAmt.Location = New System.Drawing.Point(484, 114)
        Me.txtTaxAmt.Name = "txtTaxAmt"
        Me.txtTaxAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxAmt.TabIndex = 19
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(602, 114)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 20)
        Me.Label21.TabIndex = 20
        Me.Label21.Text = "Label21"
        '
        'txtMrpAll
        '
        Me.txtMrpAll.EntryNumber.DecimalLength = 2
        Me.txtMrpAll.Location = New System.Drawing.Point(12, 148)
        Me.txtMrpAll.Name = "txtMrpAll"
        Me.txtMrpAll.Size = New System.Drawing.Size(110, 22)
        Me.txtMrpAll.TabIndex = 21
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(130, 148)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 20)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Label18"
        '
        'txtBillAmount
        '
        Me.txtBillAmount.EntryNumber.DecimalLength = 2
        Me.txtBillAmount.Location = New System.Drawing.Point(248, 148)
        Me.txtBillAmount.Name = "txtBillAmount"
        Me.txtBillAmount.Size = New System.Drawing.Size(110, 22)
        Me.txtBillAmount.TabIndex = 23
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(366, 148)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(110, 20)
        Me.Label23.TabIndex = 24
        Me.Label23.Text = "Label23"
        '
        'txtSplDiscAmt
        '
        Me.txtSplDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtSplDiscAmt.Location = New System.Drawing.Point(484, 148)
        Me.txtSplDiscAmt.Name = "txtSplDiscAmt"
        Me.txtSplDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtSplDiscAmt.TabIndex = 25
        '
        'txtBillRate
        '
        Me.txtBillRate.Location = New System.Drawing.Point(602, 148)
        Me.txtBillRate.Name = "txtBillRate"
        Me.txtBillRate.Size = New System.Drawing.Size(110, 22)
        Me.txtBillRate.TabIndex = 26
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 182)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 20)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Label10"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(130, 182)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Label5"
        '
        'cboItem
        '
        Me.cboItem.Location = New System.Drawing.Point(248, 182)
        Me.cboItem.Name = "cboItem"
        Me.cboItem.Size = New System.Drawing.Size(160, 22)
        Me.cboItem.TabIndex = 29
        '
        'lblUnit
        '
        Me.lblUnit.Location = New System.Drawing.Point(416, 182)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(110, 20)
        Me.lblUnit.TabIndex = 30
        Me.lblUnit.Text = "Unit"
        '
        'txtTotSaleQty
        '
        Me.txtTotSaleQty.Location = New System.Drawing.Point(534, 182)
        Me.txtTotSaleQty.Name = "txtTotSaleQty"
        Me.txtTotSaleQty.Size = New System.Drawing.Size(110, 22)
        Me.txtTotSaleQty.TabIndex = 31
        '
        'txtBatch
        '
        Me.txtBatch.Location = New System.Drawing.Point(12, 216)
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatch.Size = New System.Drawing.Size(160, 22)
        Me.txtBatch.TabIndex = 32
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(180, 216)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(110, 20)
        Me.Label29.TabIndex = 33
        Me.Label29.Text = "Label29"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(298, 216)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 20)
        Me.Label30.TabIndex = 34
        Me.Label30.Text = "Label30"
        '
        'lblItem
        '
        Me.lblItem.Location = New System.Drawing.Point(416, 216)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(110, 20)
        Me.lblItem.TabIndex = 35
        Me.lblItem.Text = "Item"
        '
        'TxtNetTradeRate
        '
        Me.TxtNetTradeRate.EntryNumber.DecimalLength = 2
        Me.TxtNetTradeRate.Location = New System.Drawing.Point(534, 216)
        Me.TxtNetTradeRate.Name = "TxtNetTradeRate"
        Me.TxtNetTradeRate.Size = New System.Drawing.Size(110, 22)
        Me.TxtNetTradeRate.TabIndex = 36
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(652, 216)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Label2"
        '
        'TxtTaxableAmt
        '
        Me.TxtTaxableAmt.EntryNumber.DecimalLength = 2
        Me.TxtTaxableAmt.Location = New System.Drawing.Point(12, 250)
        Me.TxtTaxableAmt.Name = "TxtTaxableAmt"
        Me.TxtTaxableAmt.Size = New System.Drawing.Size(110, 22)
        Me.TxtTaxableAmt.TabIndex = 38
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(130, 250)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Label3"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(248, 250)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 20)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "Label7"
        '
        'cboTaxPercent
        '
        Me.cboTaxPercent.Location = New System.Drawing.Point(366, 250)
        Me.cboTaxPercent.Name = "cboTaxPercent"
        Me.cboTaxPercent.Size = New System.Drawing.Size(160, 22)
        Me.cboTaxPercent.TabIndex = 41
        '
        'btnPurchase
        '
        Me.btnPurchase.Location = New System.Drawing.Point(534, 250)
        Me.btnPurchase.Name = "btnPurchase"
        Me.btnPurchase.Size = New System.Drawing.Size(30, 22)
        Me.btnPurchase.TabIndex = 42
        Me.btnPurchase.Text = "Purchase"
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(572, 250)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(160, 22)
        Me.txtRemarks.TabIndex = 43
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(12, 284)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(110, 20)
        Me.Label33.TabIndex = 44
        Me.Label33.Text = "Label33"
        '
        'btnOpenDetails
        '
        Me.btnOpenDetails.Location = New System.Drawing.Point(130, 284)
        Me.btnOpenDetails.Name = "btnOpenDetails"
        Me.btnOpenDetails.Size = New System.Drawing.Size(30, 22)
        Me.btnOpenDetails.TabIndex = 45
        Me.btnOpenDetails.Text = "Open Details"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(168, 284)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 20)
        Me.Label12.TabIndex = 46
        Me.Label12.Text = "Label12"
        '
        'cboBin
        '
        Me.cboBin.Location = New System.Drawing.Point(286, 284)
        Me.cboBin.Name = "cboBin"
        Me.cboBin.Size = New System.Drawing.Size(160, 22)
        Me.cboBin.TabIndex = 47
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 318)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(780, 180)
        Me.DataGridView1.TabIndex = 48
        '
        'dgvPreviousPurchase
        '
        Me.dgvPreviousPurchase.Location = New System.Drawing.Point(12, 506)
        Me.dgvPreviousPurchase.Name = "dgvPreviousPurchase"
        Me.dgvPreviousPurchase.Size = New System.Drawing.Size(780, 180)
        Me.dgvPreviousPurchase.TabIndex = 49
        '
        'frmStockTransferDetails
        '
        Me.ClientSize = New System.Drawing.Size(812, 734)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.txtMyBatch)
        Me.Controls.Add(Me.lblMyBatch)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.txtNetAmt)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtTaxPercent)
        Me.Controls.Add(Me.txtNetRate)
        Me.Controls.Add(Me.dtExpDt)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtPurchaseRate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.txtTaxAmt)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtMrpAll)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtBillAmount)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txtSplDiscAmt)
        Me.Controls.Add(Me.txtBillRate)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboItem)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.txtTotSaleQty)
        Me.Controls.Add(Me.txtBatch)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.lblItem)
        Me.Controls.Add(Me.TxtNetTradeRate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtTaxableAmt)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboTaxPercent)
        Me.Controls.Add(Me.btnPurchase)
        Me.Controls.Add(Me.txtRemarks)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.btnOpenDetails)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cboBin)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.dgvPreviousPurchase)
        Me.Name = "frmStockTransferDetails"
        Me.Text = "frmStockTransferDetails"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
