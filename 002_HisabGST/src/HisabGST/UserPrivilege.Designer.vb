Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserPrivilege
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserPrivilege))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.chkDataRestore = New HisabSys.Controls.ChkBox()
        Me.chkModiDataStructure = New HisabSys.Controls.ChkBox()
        Me.chkModiReport = New HisabSys.Controls.ChkBox()
        Me.chkEditOptions = New HisabSys.Controls.ChkBox()
        Me.chkAddLedger = New HisabSys.Controls.ChkBox()
        Me.chkAddUser = New HisabSys.Controls.ChkBox()
        Me.chkAddUnits = New HisabSys.Controls.ChkBox()
        Me.chkFindSales = New HisabSys.Controls.ChkBox()
        Me.chkDeleteSales = New HisabSys.Controls.ChkBox()
        Me.chkEditSales = New HisabSys.Controls.ChkBox()
        Me.chkAddSales = New HisabSys.Controls.ChkBox()
        Me.chkQuotation = New HisabSys.Controls.ChkBox()
        Me.chkPrintSales = New HisabSys.Controls.ChkBox()
        Me.chkEditDtBound = New HisabSys.Controls.ChkBox()
        Me.chkAddDtBound = New HisabSys.Controls.ChkBox()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.btnExit = New HisabSys.Controls.xButton()
        Me.btnDelete = New HisabSys.Controls.xButton()
        Me.btnEdit = New HisabSys.Controls.xButton()
        Me.pnlSystem = New HisabSys.Controls.Panel()
        Me.dtSales2 = New HisabSys.Controls.DateTimePicker()
        Me.Label14 = New HisabSys.Controls.LabelSp()
        Me.dtSales1 = New HisabSys.Controls.DateTimePicker()
        Me.Label13 = New HisabSys.Controls.LabelSp()
        Me.chkEditDiscount = New HisabSys.Controls.ChkBox()
        Me.Label12 = New HisabSys.Controls.LabelSp()
        Me.Label9 = New HisabSys.Controls.LabelSp()
        Me.Label8 = New HisabSys.Controls.LabelSp()
        Me.Panel1 = New HisabSys.Controls.Panel()
        Me.ChkAdjustSalesReturn = New HisabSys.Controls.ChkBox()
        Me.ChkBoxViewProfit = New HisabSys.Controls.ChkBox()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.Label15 = New HisabSys.Controls.LabelSp()
        Me.ChkPrintSalesReturn = New HisabSys.Controls.ChkBox()
        Me.ChkFindSalesReturn = New HisabSys.Controls.ChkBox()
        Me.ChkDeleteSalesReturn = New HisabSys.Controls.ChkBox()
        Me.chkAddSalesReturn = New HisabSys.Controls.ChkBox()
        Me.ChkEditSalesReturn = New HisabSys.Controls.ChkBox()
        Me.Panel2 = New HisabSys.Controls.Panel()
        Me.ChkPrintAnalysis = New HisabSys.Controls.ChkBox()
        Me.Label20 = New HisabSys.Controls.LabelSp()
        Me.chkPrintOtherReports = New HisabSys.Controls.ChkBox()
        Me.chkPrintItemLedger = New HisabSys.Controls.ChkBox()
        Me.chkPrintAcLedger = New HisabSys.Controls.ChkBox()
        Me.chkPrintFinalReports = New HisabSys.Controls.ChkBox()
        Me.chkPurchaseOrder = New HisabSys.Controls.ChkBox()
        Me.Label11 = New HisabSys.Controls.LabelSp()
        Me.Label19 = New HisabSys.Controls.LabelSp()
        Me.chkDeleteItem = New HisabSys.Controls.ChkBox()
        Me.chkAddItem = New HisabSys.Controls.ChkBox()
        Me.chkEditItem = New HisabSys.Controls.ChkBox()
        Me.chkEditCustomer = New HisabSys.Controls.ChkBox()
        Me.chkAddCustomer = New HisabSys.Controls.ChkBox()
        Me.chkDeleteCustomer = New HisabSys.Controls.ChkBox()
        Me.Panel3 = New HisabSys.Controls.Panel()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.Label10 = New HisabSys.Controls.LabelSp()
        Me.ChkPrintPurchaseReturn = New HisabSys.Controls.ChkBox()
        Me.ChkPrintPurchase = New HisabSys.Controls.ChkBox()
        Me.ChkFindPurchaseReturn = New HisabSys.Controls.ChkBox()
        Me.ChkDeletePurchaseReturn = New HisabSys.Controls.ChkBox()
        Me.ChkAddPurchaseReturn = New HisabSys.Controls.ChkBox()
        Me.ChkEditPurchaseReturn = New HisabSys.Controls.ChkBox()
        Me.ChkEditPurchase = New HisabSys.Controls.ChkBox()
        Me.ChkAddPurchase = New HisabSys.Controls.ChkBox()
        Me.ChkFindPurchase = New HisabSys.Controls.ChkBox()
        Me.ChkDeletePurchase = New HisabSys.Controls.ChkBox()
        Me.Panel4 = New HisabSys.Controls.Panel()
        Me.Label18 = New HisabSys.Controls.LabelSp()
        Me.ChkPrintJournal = New HisabSys.Controls.ChkBox()
        Me.ChkEditJournal = New HisabSys.Controls.ChkBox()
        Me.ChkAddJournal = New HisabSys.Controls.ChkBox()
        Me.ChkDeleteJournal = New HisabSys.Controls.ChkBox()
        Me.Label17 = New HisabSys.Controls.LabelSp()
        Me.ChkPrintPayment = New HisabSys.Controls.ChkBox()
        Me.ChkEditPayment = New HisabSys.Controls.ChkBox()
        Me.ChkAddPayment = New HisabSys.Controls.ChkBox()
        Me.ChkDeletePayment = New HisabSys.Controls.ChkBox()
        Me.Label16 = New HisabSys.Controls.LabelSp()
        Me.ChkPrintReceive = New HisabSys.Controls.ChkBox()
        Me.ChkEditReceive = New HisabSys.Controls.ChkBox()
        Me.ChkAddReceive = New HisabSys.Controls.ChkBox()
        Me.ChkDeleteReceive = New HisabSys.Controls.ChkBox()
        Me.pnlSystem.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.SaveButtonCaption = "&Save"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.BackColor = System.Drawing.Color.White
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.DisplayCounter.FontSize = 8.25!
        Me.RecNavigator1.DisplayCounter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RecNavigator1.Location = New System.Drawing.Point(12, 418)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.ShowTotalRecCounter = True
        Me.RecNavigator1.Size = New System.Drawing.Size(383, 34)
        Me.RecNavigator1.TabIndex = 88
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        Me.RecNavigator1.TopParentAtInitial = True
        Me.RecNavigator1.ValidCoSupported = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(59, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = "UserName"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 16)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "User:"
        '
        'Label3
        '
        Me.Label3.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(597, 3)
        Me.Label3.TabIndex = 91
        '
        'chkDataRestore
        '
        Me.chkDataRestore.BackColor = System.Drawing.Color.Transparent
        Me.chkDataRestore.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDataRestore.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkDataRestore.Location = New System.Drawing.Point(12, 55)
        Me.chkDataRestore.Name = "chkDataRestore"
        Me.chkDataRestore.Size = New System.Drawing.Size(93, 16)
        Me.chkDataRestore.TabIndex = 92
        Me.chkDataRestore.Text = "Data Restore"
        Me.chkDataRestore.TextForNormal = "Data Restore"
        Me.chkDataRestore.UseVisualStyleBackColor = False
        '
        'chkModiDataStructure
        '
        Me.chkModiDataStructure.BackColor = System.Drawing.Color.Transparent
        Me.chkModiDataStructure.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkModiDataStructure.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkModiDataStructure.Location = New System.Drawing.Point(12, 76)
        Me.chkModiDataStructure.Name = "chkModiDataStructure"
        Me.chkModiDataStructure.Size = New System.Drawing.Size(93, 16)
        Me.chkModiDataStructure.TabIndex = 93
        Me.chkModiDataStructure.Text = "Modify"
        Me.chkModiDataStructure.TextForNormal = "Modify"
        Me.chkModiDataStructure.UseVisualStyleBackColor = False
        '
        'chkModiReport
        '
        Me.chkModiReport.BackColor = System.Drawing.Color.Transparent
        Me.chkModiReport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkModiReport.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkModiReport.Location = New System.Drawing.Point(12, 98)
        Me.chkModiReport.Name = "chkModiReport"
        Me.chkModiReport.Size = New System.Drawing.Size(93, 16)
        Me.chkModiReport.TabIndex = 94
        Me.chkModiReport.Text = "Modi Report"
        Me.chkModiReport.TextForNormal = "Modi Report"
        Me.chkModiReport.UseVisualStyleBackColor = False
        '
        'chkEditOptions
        '
        Me.chkEditOptions.BackColor = System.Drawing.Color.Transparent
        Me.chkEditOptions.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEditOptions.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkEditOptions.Location = New System.Drawing.Point(12, 169)
        Me.chkEditOptions.Name = "chkEditOptions"
        Me.chkEditOptions.Size = New System.Drawing.Size(93, 16)
        Me.chkEditOptions.TabIndex = 97
        Me.chkEditOptions.Text = "Edit Options"
        Me.chkEditOptions.TextForNormal = "Edit Options"
        Me.chkEditOptions.UseVisualStyleBackColor = False
        '
        'chkAddLedger
        '
        Me.chkAddLedger.BackColor = System.Drawing.Color.Transparent
        Me.chkAddLedger.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAddLedger.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkAddLedger.Location = New System.Drawing.Point(12, 148)
        Me.chkAddLedger.Name = "chkAddLedger"
        Me.chkAddLedger.Size = New System.Drawing.Size(93, 16)
        Me.chkAddLedger.TabIndex = 96
        Me.chkAddLedger.Text = "Add Ledger"
        Me.chkAddLedger.TextForNormal = "Add Ledger"
        Me.chkAddLedger.UseVisualStyleBackColor = False
        '
        'chkAddUser
        '
        Me.chkAddUser.BackColor = System.Drawing.Color.Transparent
        Me.chkAddUser.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAddUser.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkAddUser.Location = New System.Drawing.Point(12, 127)
        Me.chkAddUser.Name = "chkAddUser"
        Me.chkAddUser.Size = New System.Drawing.Size(93, 16)
        Me.chkAddUser.TabIndex = 95
        Me.chkAddUser.Text = "Add User"
        Me.chkAddUser.TextForNormal = "Add User"
        Me.chkAddUser.UseVisualStyleBackColor = False
        '
        'chkAddUnits
        '
        Me.chkAddUnits.BackColor = System.Drawing.Color.Transparent
        Me.chkAddUnits.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAddUnits.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkAddUnits.Location = New System.Drawing.Point(12, 189)
        Me.chkAddUnits.Name = "chkAddUnits"
        Me.chkAddUnits.Size = New System.Drawing.Size(93, 16)
        Me.chkAddUnits.TabIndex = 98
        Me.chkAddUnits.Text = "Add Units"
        Me.chkAddUnits.TextForNormal = "Add Units"
        Me.chkAddUnits.UseVisualStyleBackColor = False
        '
        'chkFindSales
        '
        Me.chkFindSales.BackColor = System.Drawing.Color.Transparent
        Me.chkFindSales.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFindSales.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkFindSales.Location = New System.Drawing.Point(23, 86)
        Me.chkFindSales.Name = "chkFindSales"
        Me.chkFindSales.Size = New System.Drawing.Size(81, 16)
        Me.chkFindSales.TabIndex = 102
        Me.chkFindSales.Text = "Find"
        Me.chkFindSales.TextForNormal = "Find"
        Me.chkFindSales.UseVisualStyleBackColor = False
        '
        'chkDeleteSales
        '
        Me.chkDeleteSales.BackColor = System.Drawing.Color.Transparent
        Me.chkDeleteSales.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDeleteSales.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkDeleteSales.Location = New System.Drawing.Point(23, 65)
        Me.chkDeleteSales.Name = "chkDeleteSales"
        Me.chkDeleteSales.Size = New System.Drawing.Size(81, 16)
        Me.chkDeleteSales.TabIndex = 101
        Me.chkDeleteSales.Text = "Delete"
        Me.chkDeleteSales.TextForNormal = "Delete"
        Me.chkDeleteSales.UseVisualStyleBackColor = False
        '
        'chkEditSales
        '
        Me.chkEditSales.BackColor = System.Drawing.Color.Transparent
        Me.chkEditSales.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEditSales.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkEditSales.Location = New System.Drawing.Point(23, 44)
        Me.chkEditSales.Name = "chkEditSales"
        Me.chkEditSales.Size = New System.Drawing.Size(81, 16)
        Me.chkEditSales.TabIndex = 100
        Me.chkEditSales.Text = "Edit"
        Me.chkEditSales.TextForNormal = "Edit"
        Me.chkEditSales.UseVisualStyleBackColor = False
        '
        'chkAddSales
        '
        Me.chkAddSales.BackColor = System.Drawing.Color.Transparent
        Me.chkAddSales.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAddSales.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkAddSales.Location = New System.Drawing.Point(23, 23)
        Me.chkAddSales.Name = "chkAddSales"
        Me.chkAddSales.Size = New System.Drawing.Size(81, 16)
        Me.chkAddSales.TabIndex = 99
        Me.chkAddSales.Text = "Add"
        Me.chkAddSales.TextForNormal = "Add"
        Me.chkAddSales.UseVisualStyleBackColor = False
        '
        'chkQuotation
        '
        Me.chkQuotation.BackColor = System.Drawing.Color.Transparent
        Me.chkQuotation.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkQuotation.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkQuotation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkQuotation.Location = New System.Drawing.Point(13, 170)
        Me.chkQuotation.Name = "chkQuotation"
        Me.chkQuotation.Size = New System.Drawing.Size(91, 16)
        Me.chkQuotation.TabIndex = 103
        Me.chkQuotation.Text = "Quotation"
        Me.chkQuotation.TextForNormal = "Quotation"
        Me.chkQuotation.UseVisualStyleBackColor = False
        '
        'chkPrintSales
        '
        Me.chkPrintSales.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintSales.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintSales.Location = New System.Drawing.Point(23, 107)
        Me.chkPrintSales.Name = "chkPrintSales"
        Me.chkPrintSales.Size = New System.Drawing.Size(81, 16)
        Me.chkPrintSales.TabIndex = 106
        Me.chkPrintSales.Text = "Print"
        Me.chkPrintSales.TextForNormal = "Print"
        Me.chkPrintSales.UseVisualStyleBackColor = True
        '
        'chkEditDtBound
        '
        Me.chkEditDtBound.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEditDtBound.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkEditDtBound.Location = New System.Drawing.Point(6, 170)
        Me.chkEditDtBound.Name = "chkEditDtBound"
        Me.chkEditDtBound.Size = New System.Drawing.Size(98, 16)
        Me.chkEditDtBound.TabIndex = 105
        Me.chkEditDtBound.Text = "Edit DtBound"
        Me.chkEditDtBound.TextForNormal = "Edit DtBound"
        Me.chkEditDtBound.UseVisualStyleBackColor = True
        '
        'chkAddDtBound
        '
        Me.chkAddDtBound.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAddDtBound.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkAddDtBound.Location = New System.Drawing.Point(6, 149)
        Me.chkAddDtBound.Name = "chkAddDtBound"
        Me.chkAddDtBound.Size = New System.Drawing.Size(98, 16)
        Me.chkAddDtBound.TabIndex = 104
        Me.chkAddDtBound.Text = "Add DtBound"
        Me.chkAddDtBound.TextForNormal = "Add DtBound"
        Me.chkAddDtBound.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(199, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 16)
        Me.Label4.TabIndex = 108
        Me.Label4.Text = "User Group:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(278, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 107
        Me.Label5.Text = "UserName"
        '
        'btnExit
        '
        Me.btnExit.BackColorOfGp = System.Drawing.Color.Violet
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnExit.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnExit.Corners.All = CType(0, Short)
        Me.btnExit.Corners.LowerLeft = CType(0, Short)
        Me.btnExit.Corners.LowerRight = CType(0, Short)
        Me.btnExit.Corners.UpperLeft = CType(0, Short)
        Me.btnExit.Corners.UpperRight = CType(0, Short)
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnExit.ForeColor = System.Drawing.Color.White
        Me.btnExit.Location = New System.Drawing.Point(550, 419)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(62, 28)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "E&xit"
        '
        'btnDelete
        '
        Me.btnDelete.BackColorOfGp = System.Drawing.Color.DarkOrange
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnDelete.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnDelete.Corners.All = CType(0, Short)
        Me.btnDelete.Corners.LowerLeft = CType(0, Short)
        Me.btnDelete.Corners.LowerRight = CType(0, Short)
        Me.btnDelete.Corners.UpperLeft = CType(0, Short)
        Me.btnDelete.Corners.UpperRight = CType(0, Short)
        Me.btnDelete.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.Location = New System.Drawing.Point(476, 419)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(62, 28)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "De&lete"
        Me.btnDelete.Visible = False
        '
        'btnEdit
        '
        Me.btnEdit.BackColorOfGp = System.Drawing.Color.DeepSkyBlue
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnEdit.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnEdit.Corners.All = CType(0, Short)
        Me.btnEdit.Corners.LowerLeft = CType(0, Short)
        Me.btnEdit.Corners.LowerRight = CType(0, Short)
        Me.btnEdit.Corners.UpperLeft = CType(0, Short)
        Me.btnEdit.Corners.UpperRight = CType(0, Short)
        Me.btnEdit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnEdit.ForeColor = System.Drawing.Color.White
        Me.btnEdit.Location = New System.Drawing.Point(403, 418)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(62, 28)
        Me.btnEdit.TabIndex = 0
        Me.btnEdit.Text = "&Edit"
        '
        'pnlSystem
        '
        Me.pnlSystem.BackColor = System.Drawing.Color.Transparent
        Me.pnlSystem.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.pnlSystem.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.pnlSystem.Border.ClippedBy = HisabSys.eClipBorder.ByRegion
        Me.pnlSystem.Border.Color = System.Drawing.Color.Silver
        Me.pnlSystem.Controls.Add(Me.dtSales2)
        Me.pnlSystem.Controls.Add(Me.Label14)
        Me.pnlSystem.Controls.Add(Me.dtSales1)
        Me.pnlSystem.Controls.Add(Me.Label13)
        Me.pnlSystem.Controls.Add(Me.chkEditDiscount)
        Me.pnlSystem.Controls.Add(Me.Label12)
        Me.pnlSystem.Controls.Add(Me.Label9)
        Me.pnlSystem.Controls.Add(Me.Label8)
        Me.pnlSystem.Controls.Add(Me.chkDataRestore)
        Me.pnlSystem.Controls.Add(Me.chkModiDataStructure)
        Me.pnlSystem.Controls.Add(Me.chkModiReport)
        Me.pnlSystem.Controls.Add(Me.chkAddUser)
        Me.pnlSystem.Controls.Add(Me.chkAddLedger)
        Me.pnlSystem.Controls.Add(Me.chkEditOptions)
        Me.pnlSystem.Controls.Add(Me.chkAddUnits)
        Me.pnlSystem.Corners.All = CType(4, Short)
        Me.pnlSystem.Corners.LowerLeft = CType(4, Short)
        Me.pnlSystem.Corners.LowerRight = CType(4, Short)
        Me.pnlSystem.Corners.UpperLeft = CType(4, Short)
        Me.pnlSystem.Corners.UpperRight = CType(4, Short)
        Me.pnlSystem.Location = New System.Drawing.Point(16, 61)
        Me.pnlSystem.Name = "pnlSystem"
        Me.pnlSystem.Size = New System.Drawing.Size(112, 341)
        Me.pnlSystem.TabIndex = 111
        '
        'dtSales2
        '
        Me.dtSales2.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtSales2.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.dtSales2.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.dtSales2.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.dtSales2.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.dtSales2.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.dtSales2.DefaultValue = New Date(2014, 8, 11, 0, 0, 0, 0)
        Me.dtSales2.EntryRange.MaxValue = New Date(CType(0, Long))
        Me.dtSales2.EntryRange.MinValue = New Date(CType(0, Long))
        Me.dtSales2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtSales2.Location = New System.Drawing.Point(8, 311)
        Me.dtSales2.Name = "dtSales2"
        Me.dtSales2.Size = New System.Drawing.Size(97, 20)
        Me.dtSales2.TabIndex = 119
        Me.dtSales2.Value = New Date(2014, 7, 12, 9, 31, 25, 828)
        Me.dtSales2.Value2 = CType(New Date(2014, 7, 12, 9, 31, 25, 828), Object)
        '
        'Label14
        '
        Me.Label14.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label14.Divider.Gap = 5
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(3, 239)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(102, 15)
        Me.Label14.TabIndex = 120
        Me.Label14.Text = "Lock Period"
        '
        'dtSales1
        '
        Me.dtSales1.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtSales1.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.dtSales1.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.dtSales1.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.dtSales1.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.dtSales1.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.dtSales1.DefaultValue = New Date(2014, 8, 11, 0, 0, 0, 0)
        Me.dtSales1.EntryRange.MaxValue = New Date(CType(0, Long))
        Me.dtSales1.EntryRange.MinValue = New Date(CType(0, Long))
        Me.dtSales1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtSales1.Location = New System.Drawing.Point(8, 276)
        Me.dtSales1.Name = "dtSales1"
        Me.dtSales1.Size = New System.Drawing.Size(97, 20)
        Me.dtSales1.TabIndex = 118
        Me.dtSales1.Value = New Date(2014, 7, 12, 9, 31, 25, 828)
        Me.dtSales1.Value2 = CType(New Date(2014, 7, 12, 9, 31, 25, 828), Object)
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 296)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(26, 13)
        Me.Label13.TabIndex = 117
        Me.Label13.Text = "End"
        '
        'chkEditDiscount
        '
        Me.chkEditDiscount.BackColor = System.Drawing.Color.Transparent
        Me.chkEditDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEditDiscount.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkEditDiscount.Location = New System.Drawing.Point(13, 209)
        Me.chkEditDiscount.Name = "chkEditDiscount"
        Me.chkEditDiscount.Size = New System.Drawing.Size(92, 16)
        Me.chkEditDiscount.TabIndex = 117
        Me.chkEditDiscount.Text = "Edit Discount"
        Me.chkEditDiscount.TextForNormal = "Edit Discount"
        Me.chkEditDiscount.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 260)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 13)
        Me.Label12.TabIndex = 116
        Me.Label12.Text = "Start"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Desktop
        Me.Label9.Divider.Color = System.Drawing.SystemColors.Desktop
        Me.Label9.Divider.ColorApply = True
        Me.Label9.Divider.Gap = 5
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 16)
        Me.Label9.TabIndex = 113
        Me.Label9.Text = "Administrative"
        '
        'Label8
        '
        Me.Label8.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label8.Divider.Gap = 5
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(2, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 15)
        Me.Label8.TabIndex = 114
        Me.Label8.Text = "Database"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel1.Border.ClippedBy = HisabSys.eClipBorder.ByRegion
        Me.Panel1.Border.Color = System.Drawing.Color.Silver
        Me.Panel1.Controls.Add(Me.ChkAdjustSalesReturn)
        Me.Panel1.Controls.Add(Me.ChkBoxViewProfit)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.chkEditDtBound)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.chkAddDtBound)
        Me.Panel1.Controls.Add(Me.ChkPrintSalesReturn)
        Me.Panel1.Controls.Add(Me.chkPrintSales)
        Me.Panel1.Controls.Add(Me.ChkFindSalesReturn)
        Me.Panel1.Controls.Add(Me.ChkDeleteSalesReturn)
        Me.Panel1.Controls.Add(Me.chkAddSalesReturn)
        Me.Panel1.Controls.Add(Me.ChkEditSalesReturn)
        Me.Panel1.Controls.Add(Me.chkEditSales)
        Me.Panel1.Controls.Add(Me.chkAddSales)
        Me.Panel1.Controls.Add(Me.chkFindSales)
        Me.Panel1.Controls.Add(Me.chkDeleteSales)
        Me.Panel1.Corners.All = CType(4, Short)
        Me.Panel1.Corners.LowerLeft = CType(4, Short)
        Me.Panel1.Corners.LowerRight = CType(4, Short)
        Me.Panel1.Corners.UpperLeft = CType(4, Short)
        Me.Panel1.Corners.UpperRight = CType(4, Short)
        Me.Panel1.Location = New System.Drawing.Point(255, 61)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(115, 341)
        Me.Panel1.TabIndex = 116
        '
        'ChkAdjustSalesReturn
        '
        Me.ChkAdjustSalesReturn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAdjustSalesReturn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkAdjustSalesReturn.Location = New System.Drawing.Point(6, 191)
        Me.ChkAdjustSalesReturn.Name = "ChkAdjustSalesReturn"
        Me.ChkAdjustSalesReturn.Size = New System.Drawing.Size(98, 16)
        Me.ChkAdjustSalesReturn.TabIndex = 116
        Me.ChkAdjustSalesReturn.Text = "Adjust Return"
        Me.ChkAdjustSalesReturn.TextForNormal = "Adjust Return"
        Me.ChkAdjustSalesReturn.UseVisualStyleBackColor = True
        '
        'ChkBoxViewProfit
        '
        Me.ChkBoxViewProfit.BackColor = System.Drawing.Color.Transparent
        Me.ChkBoxViewProfit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkBoxViewProfit.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkBoxViewProfit.Location = New System.Drawing.Point(23, 128)
        Me.ChkBoxViewProfit.Name = "ChkBoxViewProfit"
        Me.ChkBoxViewProfit.Size = New System.Drawing.Size(81, 16)
        Me.ChkBoxViewProfit.TabIndex = 115
        Me.ChkBoxViewProfit.Text = "View Profit"
        Me.ChkBoxViewProfit.TextForNormal = "View Profit"
        Me.ChkBoxViewProfit.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label7.Divider.Gap = 5
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(9, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 15)
        Me.Label7.TabIndex = 113
        Me.Label7.Text = "Sales:"
        '
        'Label15
        '
        Me.Label15.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label15.Divider.Gap = 5
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(12, 212)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 15)
        Me.Label15.TabIndex = 113
        Me.Label15.Text = "Sales return"
        '
        'ChkPrintSalesReturn
        '
        Me.ChkPrintSalesReturn.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintSalesReturn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPrintSalesReturn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintSalesReturn.Location = New System.Drawing.Point(23, 318)
        Me.ChkPrintSalesReturn.Name = "ChkPrintSalesReturn"
        Me.ChkPrintSalesReturn.Size = New System.Drawing.Size(83, 16)
        Me.ChkPrintSalesReturn.TabIndex = 102
        Me.ChkPrintSalesReturn.Text = "Print"
        Me.ChkPrintSalesReturn.TextForNormal = "Print"
        Me.ChkPrintSalesReturn.UseVisualStyleBackColor = False
        '
        'ChkFindSalesReturn
        '
        Me.ChkFindSalesReturn.BackColor = System.Drawing.Color.Transparent
        Me.ChkFindSalesReturn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkFindSalesReturn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkFindSalesReturn.Location = New System.Drawing.Point(23, 296)
        Me.ChkFindSalesReturn.Name = "ChkFindSalesReturn"
        Me.ChkFindSalesReturn.Size = New System.Drawing.Size(83, 16)
        Me.ChkFindSalesReturn.TabIndex = 102
        Me.ChkFindSalesReturn.Text = "Find"
        Me.ChkFindSalesReturn.TextForNormal = "Find"
        Me.ChkFindSalesReturn.UseVisualStyleBackColor = False
        '
        'ChkDeleteSalesReturn
        '
        Me.ChkDeleteSalesReturn.BackColor = System.Drawing.Color.Transparent
        Me.ChkDeleteSalesReturn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkDeleteSalesReturn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkDeleteSalesReturn.Location = New System.Drawing.Point(23, 274)
        Me.ChkDeleteSalesReturn.Name = "ChkDeleteSalesReturn"
        Me.ChkDeleteSalesReturn.Size = New System.Drawing.Size(83, 16)
        Me.ChkDeleteSalesReturn.TabIndex = 101
        Me.ChkDeleteSalesReturn.Text = "Delete"
        Me.ChkDeleteSalesReturn.TextForNormal = "Delete"
        Me.ChkDeleteSalesReturn.UseVisualStyleBackColor = False
        '
        'chkAddSalesReturn
        '
        Me.chkAddSalesReturn.BackColor = System.Drawing.Color.Transparent
        Me.chkAddSalesReturn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAddSalesReturn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkAddSalesReturn.Location = New System.Drawing.Point(23, 231)
        Me.chkAddSalesReturn.Name = "chkAddSalesReturn"
        Me.chkAddSalesReturn.Size = New System.Drawing.Size(83, 16)
        Me.chkAddSalesReturn.TabIndex = 99
        Me.chkAddSalesReturn.Text = "Add"
        Me.chkAddSalesReturn.TextForNormal = "Add"
        Me.chkAddSalesReturn.UseVisualStyleBackColor = False
        '
        'ChkEditSalesReturn
        '
        Me.ChkEditSalesReturn.BackColor = System.Drawing.Color.Transparent
        Me.ChkEditSalesReturn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkEditSalesReturn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkEditSalesReturn.Location = New System.Drawing.Point(23, 252)
        Me.ChkEditSalesReturn.Name = "ChkEditSalesReturn"
        Me.ChkEditSalesReturn.Size = New System.Drawing.Size(83, 16)
        Me.ChkEditSalesReturn.TabIndex = 100
        Me.ChkEditSalesReturn.Text = "Edit"
        Me.ChkEditSalesReturn.TextForNormal = "Edit"
        Me.ChkEditSalesReturn.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel2.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel2.Border.ClippedBy = HisabSys.eClipBorder.ByRegion
        Me.Panel2.Border.Color = System.Drawing.Color.Silver
        Me.Panel2.Controls.Add(Me.ChkPrintAnalysis)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.chkPrintOtherReports)
        Me.Panel2.Controls.Add(Me.chkPrintItemLedger)
        Me.Panel2.Controls.Add(Me.chkPrintAcLedger)
        Me.Panel2.Controls.Add(Me.chkPrintFinalReports)
        Me.Panel2.Controls.Add(Me.chkPurchaseOrder)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.chkDeleteItem)
        Me.Panel2.Controls.Add(Me.chkAddItem)
        Me.Panel2.Controls.Add(Me.chkEditItem)
        Me.Panel2.Controls.Add(Me.chkEditCustomer)
        Me.Panel2.Controls.Add(Me.chkAddCustomer)
        Me.Panel2.Controls.Add(Me.chkDeleteCustomer)
        Me.Panel2.Controls.Add(Me.chkQuotation)
        Me.Panel2.Corners.All = CType(4, Short)
        Me.Panel2.Corners.LowerLeft = CType(4, Short)
        Me.Panel2.Corners.LowerRight = CType(4, Short)
        Me.Panel2.Corners.UpperLeft = CType(4, Short)
        Me.Panel2.Corners.UpperRight = CType(4, Short)
        Me.Panel2.Location = New System.Drawing.Point(134, 61)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(115, 341)
        Me.Panel2.TabIndex = 117
        '
        'ChkPrintAnalysis
        '
        Me.ChkPrintAnalysis.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintAnalysis.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPrintAnalysis.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintAnalysis.Location = New System.Drawing.Point(11, 316)
        Me.ChkPrintAnalysis.Name = "ChkPrintAnalysis"
        Me.ChkPrintAnalysis.Size = New System.Drawing.Size(93, 16)
        Me.ChkPrintAnalysis.TabIndex = 117
        Me.ChkPrintAnalysis.Text = "Aanlysis"
        Me.ChkPrintAnalysis.TextForNormal = "Aanlysis"
        Me.ChkPrintAnalysis.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label20.Divider.Gap = 5
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(10, 215)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(94, 15)
        Me.Label20.TabIndex = 116
        Me.Label20.Text = "Print"
        '
        'chkPrintOtherReports
        '
        Me.chkPrintOtherReports.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintOtherReports.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintOtherReports.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintOtherReports.Location = New System.Drawing.Point(11, 295)
        Me.chkPrintOtherReports.Name = "chkPrintOtherReports"
        Me.chkPrintOtherReports.Size = New System.Drawing.Size(93, 16)
        Me.chkPrintOtherReports.TabIndex = 115
        Me.chkPrintOtherReports.Text = "Other Reports"
        Me.chkPrintOtherReports.TextForNormal = "Other Reports"
        Me.chkPrintOtherReports.UseVisualStyleBackColor = False
        '
        'chkPrintItemLedger
        '
        Me.chkPrintItemLedger.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintItemLedger.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintItemLedger.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintItemLedger.Location = New System.Drawing.Point(11, 273)
        Me.chkPrintItemLedger.Name = "chkPrintItemLedger"
        Me.chkPrintItemLedger.Size = New System.Drawing.Size(93, 16)
        Me.chkPrintItemLedger.TabIndex = 115
        Me.chkPrintItemLedger.Text = "Item Ledger"
        Me.chkPrintItemLedger.TextForNormal = "Item Ledger"
        Me.chkPrintItemLedger.UseVisualStyleBackColor = False
        '
        'chkPrintAcLedger
        '
        Me.chkPrintAcLedger.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintAcLedger.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintAcLedger.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintAcLedger.Location = New System.Drawing.Point(11, 253)
        Me.chkPrintAcLedger.Name = "chkPrintAcLedger"
        Me.chkPrintAcLedger.Size = New System.Drawing.Size(93, 16)
        Me.chkPrintAcLedger.TabIndex = 115
        Me.chkPrintAcLedger.Text = "A/C Ledger"
        Me.chkPrintAcLedger.TextForNormal = "A/C Ledger"
        Me.chkPrintAcLedger.UseVisualStyleBackColor = False
        '
        'chkPrintFinalReports
        '
        Me.chkPrintFinalReports.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintFinalReports.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintFinalReports.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintFinalReports.Location = New System.Drawing.Point(11, 234)
        Me.chkPrintFinalReports.Name = "chkPrintFinalReports"
        Me.chkPrintFinalReports.Size = New System.Drawing.Size(93, 16)
        Me.chkPrintFinalReports.TabIndex = 115
        Me.chkPrintFinalReports.Text = "Final Reports"
        Me.chkPrintFinalReports.TextForNormal = "Final Reports"
        Me.chkPrintFinalReports.UseVisualStyleBackColor = False
        '
        'chkPurchaseOrder
        '
        Me.chkPurchaseOrder.BackColor = System.Drawing.Color.Transparent
        Me.chkPurchaseOrder.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPurchaseOrder.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkPurchaseOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPurchaseOrder.Location = New System.Drawing.Point(13, 192)
        Me.chkPurchaseOrder.Name = "chkPurchaseOrder"
        Me.chkPurchaseOrder.Size = New System.Drawing.Size(91, 16)
        Me.chkPurchaseOrder.TabIndex = 114
        Me.chkPurchaseOrder.Text = "P. Order"
        Me.chkPurchaseOrder.TextForNormal = "P. Order"
        Me.chkPurchaseOrder.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label11.Divider.Gap = 5
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(9, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(92, 15)
        Me.Label11.TabIndex = 113
        Me.Label11.Text = "Customer"
        '
        'Label19
        '
        Me.Label19.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label19.Divider.Gap = 5
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(10, 85)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 15)
        Me.Label19.TabIndex = 113
        Me.Label19.Text = "Item"
        '
        'chkDeleteItem
        '
        Me.chkDeleteItem.BackColor = System.Drawing.Color.Transparent
        Me.chkDeleteItem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDeleteItem.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkDeleteItem.Location = New System.Drawing.Point(21, 147)
        Me.chkDeleteItem.Name = "chkDeleteItem"
        Me.chkDeleteItem.Size = New System.Drawing.Size(83, 16)
        Me.chkDeleteItem.TabIndex = 101
        Me.chkDeleteItem.Text = "Delete"
        Me.chkDeleteItem.TextForNormal = "Delete"
        Me.chkDeleteItem.UseVisualStyleBackColor = False
        '
        'chkAddItem
        '
        Me.chkAddItem.BackColor = System.Drawing.Color.Transparent
        Me.chkAddItem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAddItem.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkAddItem.Location = New System.Drawing.Point(21, 104)
        Me.chkAddItem.Name = "chkAddItem"
        Me.chkAddItem.Size = New System.Drawing.Size(83, 16)
        Me.chkAddItem.TabIndex = 99
        Me.chkAddItem.Text = "Add"
        Me.chkAddItem.TextForNormal = "Add"
        Me.chkAddItem.UseVisualStyleBackColor = False
        '
        'chkEditItem
        '
        Me.chkEditItem.BackColor = System.Drawing.Color.Transparent
        Me.chkEditItem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEditItem.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkEditItem.Location = New System.Drawing.Point(21, 125)
        Me.chkEditItem.Name = "chkEditItem"
        Me.chkEditItem.Size = New System.Drawing.Size(83, 16)
        Me.chkEditItem.TabIndex = 100
        Me.chkEditItem.Text = "Edit"
        Me.chkEditItem.TextForNormal = "Edit"
        Me.chkEditItem.UseVisualStyleBackColor = False
        '
        'chkEditCustomer
        '
        Me.chkEditCustomer.BackColor = System.Drawing.Color.Transparent
        Me.chkEditCustomer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEditCustomer.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkEditCustomer.Location = New System.Drawing.Point(23, 44)
        Me.chkEditCustomer.Name = "chkEditCustomer"
        Me.chkEditCustomer.Size = New System.Drawing.Size(81, 16)
        Me.chkEditCustomer.TabIndex = 100
        Me.chkEditCustomer.Text = "Edit"
        Me.chkEditCustomer.TextForNormal = "Edit"
        Me.chkEditCustomer.UseVisualStyleBackColor = False
        '
        'chkAddCustomer
        '
        Me.chkAddCustomer.BackColor = System.Drawing.Color.Transparent
        Me.chkAddCustomer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAddCustomer.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkAddCustomer.Location = New System.Drawing.Point(23, 23)
        Me.chkAddCustomer.Name = "chkAddCustomer"
        Me.chkAddCustomer.Size = New System.Drawing.Size(81, 16)
        Me.chkAddCustomer.TabIndex = 99
        Me.chkAddCustomer.Text = "Add"
        Me.chkAddCustomer.TextForNormal = "Add"
        Me.chkAddCustomer.UseVisualStyleBackColor = False
        '
        'chkDeleteCustomer
        '
        Me.chkDeleteCustomer.BackColor = System.Drawing.Color.Transparent
        Me.chkDeleteCustomer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDeleteCustomer.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkDeleteCustomer.Location = New System.Drawing.Point(23, 66)
        Me.chkDeleteCustomer.Name = "chkDeleteCustomer"
        Me.chkDeleteCustomer.Size = New System.Drawing.Size(81, 16)
        Me.chkDeleteCustomer.TabIndex = 101
        Me.chkDeleteCustomer.Text = "Delete"
        Me.chkDeleteCustomer.TextForNormal = "Delete"
        Me.chkDeleteCustomer.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel3.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel3.Border.ClippedBy = HisabSys.eClipBorder.ByRegion
        Me.Panel3.Border.Color = System.Drawing.Color.Silver
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.ChkPrintPurchaseReturn)
        Me.Panel3.Controls.Add(Me.ChkPrintPurchase)
        Me.Panel3.Controls.Add(Me.ChkFindPurchaseReturn)
        Me.Panel3.Controls.Add(Me.ChkDeletePurchaseReturn)
        Me.Panel3.Controls.Add(Me.ChkAddPurchaseReturn)
        Me.Panel3.Controls.Add(Me.ChkEditPurchaseReturn)
        Me.Panel3.Controls.Add(Me.ChkEditPurchase)
        Me.Panel3.Controls.Add(Me.ChkAddPurchase)
        Me.Panel3.Controls.Add(Me.ChkFindPurchase)
        Me.Panel3.Controls.Add(Me.ChkDeletePurchase)
        Me.Panel3.Corners.All = CType(4, Short)
        Me.Panel3.Corners.LowerLeft = CType(4, Short)
        Me.Panel3.Corners.LowerRight = CType(4, Short)
        Me.Panel3.Corners.UpperLeft = CType(4, Short)
        Me.Panel3.Corners.UpperRight = CType(4, Short)
        Me.Panel3.Location = New System.Drawing.Point(376, 61)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(115, 341)
        Me.Panel3.TabIndex = 117
        '
        'Label6
        '
        Me.Label6.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label6.Divider.Gap = 5
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 15)
        Me.Label6.TabIndex = 113
        Me.Label6.Text = "purchase"
        '
        'Label10
        '
        Me.Label10.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label10.Divider.Gap = 5
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(10, 209)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(94, 15)
        Me.Label10.TabIndex = 113
        Me.Label10.Text = "Purchase Return"
        '
        'ChkPrintPurchaseReturn
        '
        Me.ChkPrintPurchaseReturn.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintPurchaseReturn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPrintPurchaseReturn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintPurchaseReturn.Location = New System.Drawing.Point(23, 315)
        Me.ChkPrintPurchaseReturn.Name = "ChkPrintPurchaseReturn"
        Me.ChkPrintPurchaseReturn.Size = New System.Drawing.Size(83, 16)
        Me.ChkPrintPurchaseReturn.TabIndex = 102
        Me.ChkPrintPurchaseReturn.Text = "Print"
        Me.ChkPrintPurchaseReturn.TextForNormal = "Print"
        Me.ChkPrintPurchaseReturn.UseVisualStyleBackColor = False
        '
        'ChkPrintPurchase
        '
        Me.ChkPrintPurchase.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPrintPurchase.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintPurchase.Location = New System.Drawing.Point(23, 111)
        Me.ChkPrintPurchase.Name = "ChkPrintPurchase"
        Me.ChkPrintPurchase.Size = New System.Drawing.Size(81, 16)
        Me.ChkPrintPurchase.TabIndex = 106
        Me.ChkPrintPurchase.Text = "Print"
        Me.ChkPrintPurchase.TextForNormal = "Print"
        Me.ChkPrintPurchase.UseVisualStyleBackColor = True
        '
        'ChkFindPurchaseReturn
        '
        Me.ChkFindPurchaseReturn.BackColor = System.Drawing.Color.Transparent
        Me.ChkFindPurchaseReturn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkFindPurchaseReturn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkFindPurchaseReturn.Location = New System.Drawing.Point(23, 293)
        Me.ChkFindPurchaseReturn.Name = "ChkFindPurchaseReturn"
        Me.ChkFindPurchaseReturn.Size = New System.Drawing.Size(83, 16)
        Me.ChkFindPurchaseReturn.TabIndex = 102
        Me.ChkFindPurchaseReturn.Text = "Find"
        Me.ChkFindPurchaseReturn.TextForNormal = "Find"
        Me.ChkFindPurchaseReturn.UseVisualStyleBackColor = False
        '
        'ChkDeletePurchaseReturn
        '
        Me.ChkDeletePurchaseReturn.BackColor = System.Drawing.Color.Transparent
        Me.ChkDeletePurchaseReturn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkDeletePurchaseReturn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkDeletePurchaseReturn.Location = New System.Drawing.Point(23, 271)
        Me.ChkDeletePurchaseReturn.Name = "ChkDeletePurchaseReturn"
        Me.ChkDeletePurchaseReturn.Size = New System.Drawing.Size(83, 16)
        Me.ChkDeletePurchaseReturn.TabIndex = 101
        Me.ChkDeletePurchaseReturn.Text = "Delete"
        Me.ChkDeletePurchaseReturn.TextForNormal = "Delete"
        Me.ChkDeletePurchaseReturn.UseVisualStyleBackColor = False
        '
        'ChkAddPurchaseReturn
        '
        Me.ChkAddPurchaseReturn.BackColor = System.Drawing.Color.Transparent
        Me.ChkAddPurchaseReturn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAddPurchaseReturn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkAddPurchaseReturn.Location = New System.Drawing.Point(23, 228)
        Me.ChkAddPurchaseReturn.Name = "ChkAddPurchaseReturn"
        Me.ChkAddPurchaseReturn.Size = New System.Drawing.Size(83, 16)
        Me.ChkAddPurchaseReturn.TabIndex = 99
        Me.ChkAddPurchaseReturn.Text = "Add"
        Me.ChkAddPurchaseReturn.TextForNormal = "Add"
        Me.ChkAddPurchaseReturn.UseVisualStyleBackColor = False
        '
        'ChkEditPurchaseReturn
        '
        Me.ChkEditPurchaseReturn.BackColor = System.Drawing.Color.Transparent
        Me.ChkEditPurchaseReturn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkEditPurchaseReturn.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkEditPurchaseReturn.Location = New System.Drawing.Point(23, 249)
        Me.ChkEditPurchaseReturn.Name = "ChkEditPurchaseReturn"
        Me.ChkEditPurchaseReturn.Size = New System.Drawing.Size(83, 16)
        Me.ChkEditPurchaseReturn.TabIndex = 100
        Me.ChkEditPurchaseReturn.Text = "Edit"
        Me.ChkEditPurchaseReturn.TextForNormal = "Edit"
        Me.ChkEditPurchaseReturn.UseVisualStyleBackColor = False
        '
        'ChkEditPurchase
        '
        Me.ChkEditPurchase.BackColor = System.Drawing.Color.Transparent
        Me.ChkEditPurchase.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkEditPurchase.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkEditPurchase.Location = New System.Drawing.Point(23, 44)
        Me.ChkEditPurchase.Name = "ChkEditPurchase"
        Me.ChkEditPurchase.Size = New System.Drawing.Size(81, 16)
        Me.ChkEditPurchase.TabIndex = 100
        Me.ChkEditPurchase.Text = "Edit"
        Me.ChkEditPurchase.TextForNormal = "Edit"
        Me.ChkEditPurchase.UseVisualStyleBackColor = False
        '
        'ChkAddPurchase
        '
        Me.ChkAddPurchase.BackColor = System.Drawing.Color.Transparent
        Me.ChkAddPurchase.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAddPurchase.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkAddPurchase.Location = New System.Drawing.Point(23, 23)
        Me.ChkAddPurchase.Name = "ChkAddPurchase"
        Me.ChkAddPurchase.Size = New System.Drawing.Size(81, 16)
        Me.ChkAddPurchase.TabIndex = 99
        Me.ChkAddPurchase.Text = "Add"
        Me.ChkAddPurchase.TextForNormal = "Add"
        Me.ChkAddPurchase.UseVisualStyleBackColor = False
        '
        'ChkFindPurchase
        '
        Me.ChkFindPurchase.BackColor = System.Drawing.Color.Transparent
        Me.ChkFindPurchase.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkFindPurchase.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkFindPurchase.Location = New System.Drawing.Point(23, 88)
        Me.ChkFindPurchase.Name = "ChkFindPurchase"
        Me.ChkFindPurchase.Size = New System.Drawing.Size(81, 16)
        Me.ChkFindPurchase.TabIndex = 102
        Me.ChkFindPurchase.Text = "Find"
        Me.ChkFindPurchase.TextForNormal = "Find"
        Me.ChkFindPurchase.UseVisualStyleBackColor = False
        '
        'ChkDeletePurchase
        '
        Me.ChkDeletePurchase.BackColor = System.Drawing.Color.Transparent
        Me.ChkDeletePurchase.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkDeletePurchase.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkDeletePurchase.Location = New System.Drawing.Point(23, 66)
        Me.ChkDeletePurchase.Name = "ChkDeletePurchase"
        Me.ChkDeletePurchase.Size = New System.Drawing.Size(81, 16)
        Me.ChkDeletePurchase.TabIndex = 101
        Me.ChkDeletePurchase.Text = "Delete"
        Me.ChkDeletePurchase.TextForNormal = "Delete"
        Me.ChkDeletePurchase.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel4.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel4.Border.ClippedBy = HisabSys.eClipBorder.ByRegion
        Me.Panel4.Border.Color = System.Drawing.Color.Silver
        Me.Panel4.Controls.Add(Me.Label18)
        Me.Panel4.Controls.Add(Me.ChkPrintJournal)
        Me.Panel4.Controls.Add(Me.ChkEditJournal)
        Me.Panel4.Controls.Add(Me.ChkAddJournal)
        Me.Panel4.Controls.Add(Me.ChkDeleteJournal)
        Me.Panel4.Controls.Add(Me.Label17)
        Me.Panel4.Controls.Add(Me.ChkPrintPayment)
        Me.Panel4.Controls.Add(Me.ChkEditPayment)
        Me.Panel4.Controls.Add(Me.ChkAddPayment)
        Me.Panel4.Controls.Add(Me.ChkDeletePayment)
        Me.Panel4.Controls.Add(Me.Label16)
        Me.Panel4.Controls.Add(Me.ChkPrintReceive)
        Me.Panel4.Controls.Add(Me.ChkEditReceive)
        Me.Panel4.Controls.Add(Me.ChkAddReceive)
        Me.Panel4.Controls.Add(Me.ChkDeleteReceive)
        Me.Panel4.Corners.All = CType(4, Short)
        Me.Panel4.Corners.LowerLeft = CType(4, Short)
        Me.Panel4.Corners.LowerRight = CType(4, Short)
        Me.Panel4.Corners.UpperLeft = CType(4, Short)
        Me.Panel4.Corners.UpperRight = CType(4, Short)
        Me.Panel4.Location = New System.Drawing.Point(497, 61)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(115, 341)
        Me.Panel4.TabIndex = 118
        '
        'Label18
        '
        Me.Label18.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label18.Divider.Gap = 5
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(12, 234)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(92, 15)
        Me.Label18.TabIndex = 123
        Me.Label18.Text = "Journal"
        '
        'ChkPrintJournal
        '
        Me.ChkPrintJournal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPrintJournal.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintJournal.Location = New System.Drawing.Point(26, 316)
        Me.ChkPrintJournal.Name = "ChkPrintJournal"
        Me.ChkPrintJournal.Size = New System.Drawing.Size(81, 16)
        Me.ChkPrintJournal.TabIndex = 122
        Me.ChkPrintJournal.Text = "Print"
        Me.ChkPrintJournal.TextForNormal = "Print"
        Me.ChkPrintJournal.UseVisualStyleBackColor = True
        '
        'ChkEditJournal
        '
        Me.ChkEditJournal.BackColor = System.Drawing.Color.Transparent
        Me.ChkEditJournal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkEditJournal.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkEditJournal.Location = New System.Drawing.Point(26, 273)
        Me.ChkEditJournal.Name = "ChkEditJournal"
        Me.ChkEditJournal.Size = New System.Drawing.Size(81, 16)
        Me.ChkEditJournal.TabIndex = 120
        Me.ChkEditJournal.Text = "Edit"
        Me.ChkEditJournal.TextForNormal = "Edit"
        Me.ChkEditJournal.UseVisualStyleBackColor = False
        '
        'ChkAddJournal
        '
        Me.ChkAddJournal.BackColor = System.Drawing.Color.Transparent
        Me.ChkAddJournal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAddJournal.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkAddJournal.Location = New System.Drawing.Point(26, 252)
        Me.ChkAddJournal.Name = "ChkAddJournal"
        Me.ChkAddJournal.Size = New System.Drawing.Size(81, 16)
        Me.ChkAddJournal.TabIndex = 119
        Me.ChkAddJournal.Text = "Add"
        Me.ChkAddJournal.TextForNormal = "Add"
        Me.ChkAddJournal.UseVisualStyleBackColor = False
        '
        'ChkDeleteJournal
        '
        Me.ChkDeleteJournal.BackColor = System.Drawing.Color.Transparent
        Me.ChkDeleteJournal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkDeleteJournal.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkDeleteJournal.Location = New System.Drawing.Point(26, 295)
        Me.ChkDeleteJournal.Name = "ChkDeleteJournal"
        Me.ChkDeleteJournal.Size = New System.Drawing.Size(81, 16)
        Me.ChkDeleteJournal.TabIndex = 121
        Me.ChkDeleteJournal.Text = "Delete"
        Me.ChkDeleteJournal.TextForNormal = "Delete"
        Me.ChkDeleteJournal.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label17.Divider.Gap = 5
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(10, 121)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(92, 15)
        Me.Label17.TabIndex = 118
        Me.Label17.Text = "A/C Payment"
        '
        'ChkPrintPayment
        '
        Me.ChkPrintPayment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPrintPayment.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintPayment.Location = New System.Drawing.Point(24, 203)
        Me.ChkPrintPayment.Name = "ChkPrintPayment"
        Me.ChkPrintPayment.Size = New System.Drawing.Size(81, 16)
        Me.ChkPrintPayment.TabIndex = 117
        Me.ChkPrintPayment.Text = "Print"
        Me.ChkPrintPayment.TextForNormal = "Print"
        Me.ChkPrintPayment.UseVisualStyleBackColor = True
        '
        'ChkEditPayment
        '
        Me.ChkEditPayment.BackColor = System.Drawing.Color.Transparent
        Me.ChkEditPayment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkEditPayment.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkEditPayment.Location = New System.Drawing.Point(24, 160)
        Me.ChkEditPayment.Name = "ChkEditPayment"
        Me.ChkEditPayment.Size = New System.Drawing.Size(81, 16)
        Me.ChkEditPayment.TabIndex = 115
        Me.ChkEditPayment.Text = "Edit"
        Me.ChkEditPayment.TextForNormal = "Edit"
        Me.ChkEditPayment.UseVisualStyleBackColor = False
        '
        'ChkAddPayment
        '
        Me.ChkAddPayment.BackColor = System.Drawing.Color.Transparent
        Me.ChkAddPayment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAddPayment.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkAddPayment.Location = New System.Drawing.Point(24, 139)
        Me.ChkAddPayment.Name = "ChkAddPayment"
        Me.ChkAddPayment.Size = New System.Drawing.Size(81, 16)
        Me.ChkAddPayment.TabIndex = 114
        Me.ChkAddPayment.Text = "Add"
        Me.ChkAddPayment.TextForNormal = "Add"
        Me.ChkAddPayment.UseVisualStyleBackColor = False
        '
        'ChkDeletePayment
        '
        Me.ChkDeletePayment.BackColor = System.Drawing.Color.Transparent
        Me.ChkDeletePayment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkDeletePayment.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkDeletePayment.Location = New System.Drawing.Point(24, 182)
        Me.ChkDeletePayment.Name = "ChkDeletePayment"
        Me.ChkDeletePayment.Size = New System.Drawing.Size(81, 16)
        Me.ChkDeletePayment.TabIndex = 116
        Me.ChkDeletePayment.Text = "Delete"
        Me.ChkDeletePayment.TextForNormal = "Delete"
        Me.ChkDeletePayment.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label16.Divider.Gap = 5
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(9, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(92, 15)
        Me.Label16.TabIndex = 113
        Me.Label16.Text = "A/C Receive"
        '
        'ChkPrintReceive
        '
        Me.ChkPrintReceive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPrintReceive.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkPrintReceive.Location = New System.Drawing.Point(23, 87)
        Me.ChkPrintReceive.Name = "ChkPrintReceive"
        Me.ChkPrintReceive.Size = New System.Drawing.Size(81, 16)
        Me.ChkPrintReceive.TabIndex = 106
        Me.ChkPrintReceive.Text = "Print"
        Me.ChkPrintReceive.TextForNormal = "Print"
        Me.ChkPrintReceive.UseVisualStyleBackColor = True
        '
        'ChkEditReceive
        '
        Me.ChkEditReceive.BackColor = System.Drawing.Color.Transparent
        Me.ChkEditReceive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkEditReceive.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkEditReceive.Location = New System.Drawing.Point(23, 44)
        Me.ChkEditReceive.Name = "ChkEditReceive"
        Me.ChkEditReceive.Size = New System.Drawing.Size(81, 16)
        Me.ChkEditReceive.TabIndex = 100
        Me.ChkEditReceive.Text = "Edit"
        Me.ChkEditReceive.TextForNormal = "Edit"
        Me.ChkEditReceive.UseVisualStyleBackColor = False
        '
        'ChkAddReceive
        '
        Me.ChkAddReceive.BackColor = System.Drawing.Color.Transparent
        Me.ChkAddReceive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAddReceive.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkAddReceive.Location = New System.Drawing.Point(23, 23)
        Me.ChkAddReceive.Name = "ChkAddReceive"
        Me.ChkAddReceive.Size = New System.Drawing.Size(81, 16)
        Me.ChkAddReceive.TabIndex = 99
        Me.ChkAddReceive.Text = "Add"
        Me.ChkAddReceive.TextForNormal = "Add"
        Me.ChkAddReceive.UseVisualStyleBackColor = False
        '
        'ChkDeleteReceive
        '
        Me.ChkDeleteReceive.BackColor = System.Drawing.Color.Transparent
        Me.ChkDeleteReceive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkDeleteReceive.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkDeleteReceive.Location = New System.Drawing.Point(23, 66)
        Me.ChkDeleteReceive.Name = "ChkDeleteReceive"
        Me.ChkDeleteReceive.Size = New System.Drawing.Size(81, 16)
        Me.ChkDeleteReceive.TabIndex = 101
        Me.ChkDeleteReceive.Text = "Delete"
        Me.ChkDeleteReceive.TextForNormal = "Delete"
        Me.ChkDeleteReceive.UseVisualStyleBackColor = False
        '
        'UserPrivilege
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(628, 459)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.pnlSystem)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RecNavigator1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "UserPrivilege"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "User Privilege Manager"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.btnEdit, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.pnlSystem, 0)
        Me.Controls.SetChildIndex(Me.btnDelete, 0)
        Me.Controls.SetChildIndex(Me.btnExit, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.Controls.SetChildIndex(Me.Panel4, 0)
        Me.pnlSystem.ResumeLayout(False)
        Me.pnlSystem.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents chkDataRestore As HisabSys.Controls.ChkBox
    Friend WithEvents chkModiDataStructure As HisabSys.Controls.ChkBox
    Friend WithEvents chkModiReport As HisabSys.Controls.ChkBox
    Friend WithEvents chkEditOptions As HisabSys.Controls.ChkBox
    Friend WithEvents chkAddLedger As HisabSys.Controls.ChkBox
    Friend WithEvents chkAddUser As HisabSys.Controls.ChkBox
    Friend WithEvents chkAddUnits As HisabSys.Controls.ChkBox
    Friend WithEvents chkFindSales As HisabSys.Controls.ChkBox
    Friend WithEvents chkDeleteSales As HisabSys.Controls.ChkBox
    Friend WithEvents chkEditSales As HisabSys.Controls.ChkBox
    Friend WithEvents chkAddSales As HisabSys.Controls.ChkBox
    Friend WithEvents chkQuotation As HisabSys.Controls.ChkBox
    Friend WithEvents chkPrintSales As HisabSys.Controls.ChkBox
    Friend WithEvents chkEditDtBound As HisabSys.Controls.ChkBox
    Friend WithEvents chkAddDtBound As HisabSys.Controls.ChkBox
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents btnExit As HisabSys.Controls.xButton
    Friend WithEvents btnDelete As HisabSys.Controls.xButton
    Friend WithEvents btnEdit As HisabSys.Controls.xButton
    Friend WithEvents pnlSystem As HisabSys.Controls.Panel
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents Label9 As HisabSys.Controls.LabelSp
    Friend WithEvents Label13 As HisabSys.Controls.LabelSp
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    Friend WithEvents dtSales2 As HisabSys.Controls.DateTimePicker
    Friend WithEvents dtSales1 As HisabSys.Controls.DateTimePicker
    Friend WithEvents Label14 As HisabSys.Controls.LabelSp
    Friend WithEvents ChkBoxViewProfit As HisabSys.Controls.ChkBox
    Friend WithEvents Panel1 As HisabSys.Controls.Panel
    Friend WithEvents Label15 As HisabSys.Controls.LabelSp
    Friend WithEvents ChkFindSalesReturn As HisabSys.Controls.ChkBox
    Friend WithEvents ChkDeleteSalesReturn As HisabSys.Controls.ChkBox
    Friend WithEvents chkAddSalesReturn As HisabSys.Controls.ChkBox
    Friend WithEvents ChkEditSalesReturn As HisabSys.Controls.ChkBox
    Friend WithEvents ChkPrintSalesReturn As HisabSys.Controls.ChkBox
    Friend WithEvents chkEditDiscount As HisabSys.Controls.ChkBox
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents Label11 As HisabSys.Controls.LabelSp
    Friend WithEvents Label19 As HisabSys.Controls.LabelSp
    Friend WithEvents chkDeleteItem As HisabSys.Controls.ChkBox
    Friend WithEvents chkAddItem As HisabSys.Controls.ChkBox
    Friend WithEvents chkEditItem As HisabSys.Controls.ChkBox
    Friend WithEvents chkEditCustomer As HisabSys.Controls.ChkBox
    Friend WithEvents chkAddCustomer As HisabSys.Controls.ChkBox
    Friend WithEvents chkDeleteCustomer As HisabSys.Controls.ChkBox
    Friend WithEvents Panel3 As HisabSys.Controls.Panel
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents ChkPrintPurchaseReturn As HisabSys.Controls.ChkBox
    Friend WithEvents ChkPrintPurchase As HisabSys.Controls.ChkBox
    Friend WithEvents ChkFindPurchaseReturn As HisabSys.Controls.ChkBox
    Friend WithEvents ChkDeletePurchaseReturn As HisabSys.Controls.ChkBox
    Friend WithEvents ChkAddPurchaseReturn As HisabSys.Controls.ChkBox
    Friend WithEvents ChkEditPurchaseReturn As HisabSys.Controls.ChkBox
    Friend WithEvents ChkEditPurchase As HisabSys.Controls.ChkBox
    Friend WithEvents ChkAddPurchase As HisabSys.Controls.ChkBox
    Friend WithEvents ChkFindPurchase As HisabSys.Controls.ChkBox
    Friend WithEvents ChkDeletePurchase As HisabSys.Controls.ChkBox
    Friend WithEvents Panel4 As HisabSys.Controls.Panel
    Friend WithEvents Label18 As HisabSys.Controls.LabelSp
    Friend WithEvents ChkPrintJournal As HisabSys.Controls.ChkBox
    Friend WithEvents ChkEditJournal As HisabSys.Controls.ChkBox
    Friend WithEvents ChkAddJournal As HisabSys.Controls.ChkBox
    Friend WithEvents ChkDeleteJournal As HisabSys.Controls.ChkBox
    Friend WithEvents Label17 As HisabSys.Controls.LabelSp
    Friend WithEvents ChkPrintPayment As HisabSys.Controls.ChkBox
    Friend WithEvents ChkEditPayment As HisabSys.Controls.ChkBox
    Friend WithEvents ChkAddPayment As HisabSys.Controls.ChkBox
    Friend WithEvents ChkDeletePayment As HisabSys.Controls.ChkBox
    Friend WithEvents Label16 As HisabSys.Controls.LabelSp
    Friend WithEvents ChkPrintReceive As HisabSys.Controls.ChkBox
    Friend WithEvents ChkEditReceive As HisabSys.Controls.ChkBox
    Friend WithEvents ChkAddReceive As HisabSys.Controls.ChkBox
    Friend WithEvents ChkDeleteReceive As HisabSys.Controls.ChkBox
    Friend WithEvents chkPurchaseOrder As HisabSys.Controls.ChkBox
    Friend WithEvents Label20 As HisabSys.Controls.LabelSp
    Friend WithEvents chkPrintOtherReports As HisabSys.Controls.ChkBox
    Friend WithEvents chkPrintItemLedger As HisabSys.Controls.ChkBox
    Friend WithEvents chkPrintAcLedger As HisabSys.Controls.ChkBox
    Friend WithEvents chkPrintFinalReports As HisabSys.Controls.ChkBox
    Friend WithEvents ChkPrintAnalysis As HisabSys.Controls.ChkBox
    Friend WithEvents ChkAdjustSalesReturn As HisabSys.Controls.ChkBox
End Class
End Namespace
