Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScreenOption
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScreenOption))
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.Label8 = New HisabSys.Controls.LabelSp()
        Me.Label9 = New HisabSys.Controls.LabelSp()
        Me.cboItem = New HisabSys.Controls.CboBox()
        Me.cboItemDetails = New HisabSys.Controls.CboBox()
        Me.cboOpeningStock = New HisabSys.Controls.CboBox()
        Me.cboPurchase = New HisabSys.Controls.CboBox()
        Me.cboPurchaseDetails = New HisabSys.Controls.CboBox()
        Me.cboSales = New HisabSys.Controls.CboBox()
        Me.cboSalesDetails = New HisabSys.Controls.CboBox()
        Me.cboSalesReturn = New HisabSys.Controls.CboBox()
        Me.cboPurchaseReturn = New HisabSys.Controls.CboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.ChkItemID = New HisabSys.Controls.ChkBox()
        Me.chkItemAlias = New HisabSys.Controls.ChkBox()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label6.Location = New System.Drawing.Point(12, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(111, 24)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Item Screen"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label1.Location = New System.Drawing.Point(12, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(171, 24)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Item Details Screen"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label2.Location = New System.Drawing.Point(12, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(201, 24)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Opening Stock Screen"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label3.Location = New System.Drawing.Point(12, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(156, 24)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Purchase Screen"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label4.Location = New System.Drawing.Point(12, 145)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(216, 24)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Purchase Details Screen"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label5.Location = New System.Drawing.Point(12, 179)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(122, 24)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Sales Screen"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label7.Location = New System.Drawing.Point(12, 213)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(182, 24)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Sales Details Screen"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label8.Location = New System.Drawing.Point(12, 247)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(117, 24)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Sales Return"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label9.Location = New System.Drawing.Point(12, 281)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(151, 24)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Purchase Return"
        '
        'cboItem
        '
        Me.cboItem.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboItem.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboItem.DataFillProperty.Sql = Nothing
        Me.cboItem.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboItem.IntegralHeight = False
        Me.cboItem.Items.AddRange(New Object() {"Select One", "Default", "Name,Unit,Tax,Batch,Component", "Name,Unit,Tax"})
        Me.cboItem.Location = New System.Drawing.Point(282, 9)
        Me.cboItem.Name = "cboItem"
        Me.cboItem.Size = New System.Drawing.Size(354, 24)
        Me.cboItem.TabIndex = 0
        Me.cboItem.Text = "Choose any item..."
        '
        'cboItemDetails
        '
        Me.cboItemDetails.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboItemDetails.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboItemDetails.DataFillProperty.Sql = Nothing
        Me.cboItemDetails.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboItemDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboItemDetails.IntegralHeight = False
        Me.cboItemDetails.Items.AddRange(New Object() {"Select One", "Default"})
        Me.cboItemDetails.Location = New System.Drawing.Point(282, 43)
        Me.cboItemDetails.Name = "cboItemDetails"
        Me.cboItemDetails.Size = New System.Drawing.Size(354, 24)
        Me.cboItemDetails.TabIndex = 1
        Me.cboItemDetails.Text = "Choose any item..."
        '
        'cboOpeningStock
        '
        Me.cboOpeningStock.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboOpeningStock.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboOpeningStock.DataFillProperty.Sql = Nothing
        Me.cboOpeningStock.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboOpeningStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOpeningStock.IntegralHeight = False
        Me.cboOpeningStock.Items.AddRange(New Object() {"Select One", "Default"})
        Me.cboOpeningStock.Location = New System.Drawing.Point(282, 77)
        Me.cboOpeningStock.Name = "cboOpeningStock"
        Me.cboOpeningStock.Size = New System.Drawing.Size(354, 24)
        Me.cboOpeningStock.TabIndex = 2
        Me.cboOpeningStock.Text = "Choose any item..."
        '
        'cboPurchase
        '
        Me.cboPurchase.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboPurchase.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboPurchase.DataFillProperty.Sql = Nothing
        Me.cboPurchase.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPurchase.IntegralHeight = False
        Me.cboPurchase.Items.AddRange(New Object() {"Select One", "Default"})
        Me.cboPurchase.Location = New System.Drawing.Point(282, 111)
        Me.cboPurchase.Name = "cboPurchase"
        Me.cboPurchase.Size = New System.Drawing.Size(354, 24)
        Me.cboPurchase.TabIndex = 3
        Me.cboPurchase.Text = "Choose any item..."
        '
        'cboPurchaseDetails
        '
        Me.cboPurchaseDetails.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboPurchaseDetails.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboPurchaseDetails.DataFillProperty.Sql = Nothing
        Me.cboPurchaseDetails.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPurchaseDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPurchaseDetails.IntegralHeight = False
        Me.cboPurchaseDetails.Items.AddRange(New Object() {"Select One", "Default"})
        Me.cboPurchaseDetails.Location = New System.Drawing.Point(282, 145)
        Me.cboPurchaseDetails.Name = "cboPurchaseDetails"
        Me.cboPurchaseDetails.Size = New System.Drawing.Size(354, 24)
        Me.cboPurchaseDetails.TabIndex = 4
        Me.cboPurchaseDetails.Text = "Choose any item..."
        '
        'cboSales
        '
        Me.cboSales.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboSales.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboSales.DataFillProperty.Sql = Nothing
        Me.cboSales.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSales.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSales.IntegralHeight = False
        Me.cboSales.Items.AddRange(New Object() {"Select One", "Default"})
        Me.cboSales.Location = New System.Drawing.Point(282, 179)
        Me.cboSales.Name = "cboSales"
        Me.cboSales.Size = New System.Drawing.Size(354, 24)
        Me.cboSales.TabIndex = 5
        Me.cboSales.Text = "Choose any item..."
        '
        'cboSalesDetails
        '
        Me.cboSalesDetails.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboSalesDetails.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboSalesDetails.DataFillProperty.Sql = Nothing
        Me.cboSalesDetails.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSalesDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSalesDetails.IntegralHeight = False
        Me.cboSalesDetails.Items.AddRange(New Object() {"Select One", "Default"})
        Me.cboSalesDetails.Location = New System.Drawing.Point(282, 213)
        Me.cboSalesDetails.Name = "cboSalesDetails"
        Me.cboSalesDetails.Size = New System.Drawing.Size(354, 24)
        Me.cboSalesDetails.TabIndex = 6
        Me.cboSalesDetails.Text = "Choose any item..."
        '
        'cboSalesReturn
        '
        Me.cboSalesReturn.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboSalesReturn.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboSalesReturn.DataFillProperty.Sql = Nothing
        Me.cboSalesReturn.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSalesReturn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSalesReturn.IntegralHeight = False
        Me.cboSalesReturn.Items.AddRange(New Object() {"Select One", "Default"})
        Me.cboSalesReturn.Location = New System.Drawing.Point(282, 247)
        Me.cboSalesReturn.Name = "cboSalesReturn"
        Me.cboSalesReturn.Size = New System.Drawing.Size(354, 24)
        Me.cboSalesReturn.TabIndex = 7
        Me.cboSalesReturn.Text = "Choose any item..."
        '
        'cboPurchaseReturn
        '
        Me.cboPurchaseReturn.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboPurchaseReturn.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboPurchaseReturn.DataFillProperty.Sql = Nothing
        Me.cboPurchaseReturn.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPurchaseReturn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPurchaseReturn.IntegralHeight = False
        Me.cboPurchaseReturn.Items.AddRange(New Object() {"Select One", "Default"})
        Me.cboPurchaseReturn.Location = New System.Drawing.Point(282, 281)
        Me.cboPurchaseReturn.Name = "cboPurchaseReturn"
        Me.cboPurchaseReturn.Size = New System.Drawing.Size(354, 24)
        Me.cboPurchaseReturn.TabIndex = 8
        Me.cboPurchaseReturn.Text = "Choose any item..."
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Location = New System.Drawing.Point(357, 316)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(279, 37)
        Me.Panel1.TabIndex = 9
        '
        'btnDelete
        '
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnDelete.Border.Color = System.Drawing.Color.DimGray
        Me.btnDelete.Border.ModeOn = True
        Me.btnDelete.Corners.All = CType(3, Short)
        Me.btnDelete.Corners.LowerLeft = CType(3, Short)
        Me.btnDelete.Corners.LowerRight = CType(3, Short)
        Me.btnDelete.Corners.UpperLeft = CType(3, Short)
        Me.btnDelete.Corners.UpperRight = CType(3, Short)
        Me.btnDelete.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDelete.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnDelete.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = False
        Me.btnDelete.Location = New System.Drawing.Point(94, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(87, 33)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "Cancel"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.Corners.All = CType(3, Short)
        Me.btnExit.Corners.LowerLeft = CType(3, Short)
        Me.btnExit.Corners.LowerRight = CType(3, Short)
        Me.btnExit.Corners.UpperLeft = CType(3, Short)
        Me.btnExit.Corners.UpperRight = CType(3, Short)
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(187, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnEdit.Border.Color = System.Drawing.Color.DimGray
        Me.btnEdit.Border.ModeOn = True
        Me.btnEdit.Corners.All = CType(3, Short)
        Me.btnEdit.Corners.LowerLeft = CType(3, Short)
        Me.btnEdit.Corners.LowerRight = CType(3, Short)
        Me.btnEdit.Corners.UpperLeft = CType(3, Short)
        Me.btnEdit.Corners.UpperRight = CType(3, Short)
        Me.btnEdit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnEdit.FillColor.FillColorB = System.Drawing.Color.PaleGoldenrod
        Me.btnEdit.FillColor.FillColorC = System.Drawing.Color.Red
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnEdit.ForeColor = System.Drawing.Color.Black
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = False
        Me.btnEdit.Location = New System.Drawing.Point(3, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 33)
        Me.btnEdit.TabIndex = 3
        Me.btnEdit.Text = "&Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'ChkItemID
        '
        Me.ChkItemID.BackColor = System.Drawing.Color.Transparent
        Me.ChkItemID.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkItemID.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.ChkItemID.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.ChkItemID.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.ChkItemID.Location = New System.Drawing.Point(667, 9)
        Me.ChkItemID.Name = "ChkItemID"
        Me.ChkItemID.Size = New System.Drawing.Size(185, 34)
        Me.ChkItemID.TabIndex = 79
        Me.ChkItemID.Text = "Hide Item ID"
        Me.ChkItemID.TextForNormal = "Hide Item ID"
        Me.ChkItemID.UseVisualStyleBackColor = False
        '
        'chkItemAlias
        '
        Me.chkItemAlias.BackColor = System.Drawing.Color.Transparent
        Me.chkItemAlias.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkItemAlias.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.chkItemAlias.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.chkItemAlias.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.chkItemAlias.Location = New System.Drawing.Point(667, 43)
        Me.chkItemAlias.Name = "chkItemAlias"
        Me.chkItemAlias.Size = New System.Drawing.Size(185, 34)
        Me.chkItemAlias.TabIndex = 79
        Me.chkItemAlias.Text = "Hide Item Alias"
        Me.chkItemAlias.TextForNormal = "Hide Item Alias"
        Me.chkItemAlias.UseVisualStyleBackColor = False
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        '
        'frmScreenOption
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
        Me.ClientSize = New System.Drawing.Size(869, 365)
        Me.Controls.Add(Me.chkItemAlias)
        Me.Controls.Add(Me.ChkItemID)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cboPurchaseReturn)
        Me.Controls.Add(Me.cboSalesReturn)
        Me.Controls.Add(Me.cboSalesDetails)
        Me.Controls.Add(Me.cboSales)
        Me.Controls.Add(Me.cboPurchaseDetails)
        Me.Controls.Add(Me.cboPurchase)
        Me.Controls.Add(Me.cboOpeningStock)
        Me.Controls.Add(Me.cboItemDetails)
        Me.Controls.Add(Me.cboItem)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmScreenOption"
        Me.Opacity = 1R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Screen Option"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.cboItem, 0)
        Me.Controls.SetChildIndex(Me.cboItemDetails, 0)
        Me.Controls.SetChildIndex(Me.cboOpeningStock, 0)
        Me.Controls.SetChildIndex(Me.cboPurchase, 0)
        Me.Controls.SetChildIndex(Me.cboPurchaseDetails, 0)
        Me.Controls.SetChildIndex(Me.cboSales, 0)
        Me.Controls.SetChildIndex(Me.cboSalesDetails, 0)
        Me.Controls.SetChildIndex(Me.cboSalesReturn, 0)
        Me.Controls.SetChildIndex(Me.cboPurchaseReturn, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.ChkItemID, 0)
        Me.Controls.SetChildIndex(Me.chkItemAlias, 0)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents Label9 As HisabSys.Controls.LabelSp
    Friend WithEvents cboItem As HisabSys.Controls.CboBox
    Friend WithEvents cboItemDetails As HisabSys.Controls.CboBox
    Friend WithEvents cboOpeningStock As HisabSys.Controls.CboBox
    Friend WithEvents cboPurchase As HisabSys.Controls.CboBox
    Friend WithEvents cboPurchaseDetails As HisabSys.Controls.CboBox
    Friend WithEvents cboSales As HisabSys.Controls.CboBox
    Friend WithEvents cboSalesDetails As HisabSys.Controls.CboBox
    Friend WithEvents cboSalesReturn As HisabSys.Controls.CboBox
    Friend WithEvents cboPurchaseReturn As HisabSys.Controls.CboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents ChkItemID As HisabSys.Controls.ChkBox
    Friend WithEvents chkItemAlias As HisabSys.Controls.ChkBox
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
End Class
End Namespace
