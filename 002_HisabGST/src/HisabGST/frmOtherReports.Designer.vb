Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOtherReports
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOtherReports))
        Me.tabOtherReports = New System.Windows.Forms.TabControl()
        Me.TabPageStock = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.BtnExit1 = New HisabSys.Controls.CButton()
        Me.btnPrint1 = New HisabSys.Controls.CButton()
        Me.ListBoxStock = New System.Windows.Forms.ListBox()
        Me.TabPageSalePurchase = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BtnExit2 = New HisabSys.Controls.CButton()
        Me.BtnPrint2 = New HisabSys.Controls.CButton()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.TabPageDuesPayment = New System.Windows.Forms.TabPage()
        Me.ListBoxDuePayment = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.TabPageMisellaneous = New System.Windows.Forms.TabPage()
        Me.btnExit4 = New HisabSys.Controls.CButton()
        Me.btnPrintMisc = New HisabSys.Controls.CButton()
        Me.ListBoxMisc = New System.Windows.Forms.ListBox()
        Me.TabPageStatutory = New System.Windows.Forms.TabPage()
        Me.ListBoxStatutory = New System.Windows.Forms.ListBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnExitStatutory = New HisabSys.Controls.CButton()
        Me.btnPrintStatutory = New HisabSys.Controls.CButton()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.tabOtherReports.SuspendLayout()
        Me.TabPageStock.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabPageSalePurchase.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPageDuesPayment.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPageMisellaneous.SuspendLayout()
        Me.TabPageStatutory.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabOtherReports
        '
        Me.tabOtherReports.Controls.Add(Me.TabPageStock)
        Me.tabOtherReports.Controls.Add(Me.TabPageSalePurchase)
        Me.tabOtherReports.Controls.Add(Me.TabPageDuesPayment)
        Me.tabOtherReports.Controls.Add(Me.TabPageMisellaneous)
        Me.tabOtherReports.Controls.Add(Me.TabPageStatutory)
        Me.tabOtherReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabOtherReports.HotTrack = True
        Me.tabOtherReports.ItemSize = New System.Drawing.Size(175, 35)
        Me.tabOtherReports.Location = New System.Drawing.Point(12, 12)
        Me.tabOtherReports.Name = "tabOtherReports"
        Me.tabOtherReports.SelectedIndex = 0
        Me.tabOtherReports.Size = New System.Drawing.Size(881, 438)
        Me.tabOtherReports.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabOtherReports.TabIndex = 4
        '
        'TabPageStock
        '
        Me.TabPageStock.Controls.Add(Me.Panel3)
        Me.TabPageStock.Controls.Add(Me.ListBoxStock)
        Me.TabPageStock.Location = New System.Drawing.Point(4, 39)
        Me.TabPageStock.Name = "TabPageStock"
        Me.TabPageStock.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageStock.Size = New System.Drawing.Size(873, 395)
        Me.TabPageStock.TabIndex = 0
        Me.TabPageStock.Text = "Stock"
        Me.TabPageStock.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.BtnExit1)
        Me.Panel3.Controls.Add(Me.btnPrint1)
        Me.Panel3.Location = New System.Drawing.Point(733, 322)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(134, 67)
        Me.Panel3.TabIndex = 22
        '
        'BtnExit1
        '
        Me.BtnExit1.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.BtnExit1.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.BtnExit1.Border.ModeOn = True
        Me.BtnExit1.Corners.All = CType(3, Short)
        Me.BtnExit1.Corners.LowerLeft = CType(3, Short)
        Me.BtnExit1.Corners.LowerRight = CType(3, Short)
        Me.BtnExit1.Corners.UpperLeft = CType(3, Short)
        Me.BtnExit1.Corners.UpperRight = CType(3, Short)
        Me.BtnExit1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.BtnExit1.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.BtnExit1.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.BtnExit1.FillColor.FillType = HisabSys.eFillType.Solid
        Me.BtnExit1.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.BtnExit1.ForeColor = System.Drawing.Color.Black
        Me.BtnExit1.ImageIndex = 0
        Me.BtnExit1.IsClicked = False
        Me.BtnExit1.Location = New System.Drawing.Point(1, 34)
        Me.BtnExit1.Name = "BtnExit1"
        Me.BtnExit1.Size = New System.Drawing.Size(132, 33)
        Me.BtnExit1.TabIndex = 5
        Me.BtnExit1.Text = "E&xit"
        Me.BtnExit1.UseVisualStyleBackColor = True
        '
        'btnPrint1
        '
        Me.btnPrint1.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.btnPrint1.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnPrint1.Border.ModeOn = True
        Me.btnPrint1.Corners.All = CType(3, Short)
        Me.btnPrint1.Corners.LowerLeft = CType(3, Short)
        Me.btnPrint1.Corners.LowerRight = CType(3, Short)
        Me.btnPrint1.Corners.UpperLeft = CType(3, Short)
        Me.btnPrint1.Corners.UpperRight = CType(3, Short)
        Me.btnPrint1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint1.FillColor.FillColorB = System.Drawing.Color.PaleGoldenrod
        Me.btnPrint1.FillColor.FillColorC = System.Drawing.Color.Red
        Me.btnPrint1.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnPrint1.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrint1.ForeColor = System.Drawing.Color.Black
        Me.btnPrint1.ImageIndex = 0
        Me.btnPrint1.IsClicked = False
        Me.btnPrint1.Location = New System.Drawing.Point(1, 0)
        Me.btnPrint1.Name = "btnPrint1"
        Me.btnPrint1.Size = New System.Drawing.Size(132, 33)
        Me.btnPrint1.TabIndex = 3
        Me.btnPrint1.Text = "&Print"
        Me.btnPrint1.UseVisualStyleBackColor = True
        '
        'ListBoxStock
        '
        Me.ListBoxStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxStock.FormattingEnabled = True
        Me.ListBoxStock.ItemHeight = 24
        Me.ListBoxStock.Items.AddRange(New Object() {"Item List (by name)", "Stock (by Item names)", "Stock (by MRP)", "Stock (by expiry date including expity goods from sales return)", "Periodic Stock & Sale (by Manufacturers from Valid Stock)", "Periodic Stock & Sale (Multi Manufacturers from Full Item Ledger)", "Periodic Stock & Sale (by Suppliers)", "Periodic Stock & Sale (If sales occur in this period)", "Supplier wise Company", "Item Stock (Based on ABC)", "Stock By Manufacturers", "Stock By Manufacturers Summary", "Stock By Batch and MFG", "Stock (by Expiry Date Manufacture Specific)", "Stock By Manufacturers(Quantity only)", "Non Moving Stock By Supplier", "Opening Stock", "Expiry Stock by Supplier", "Periodic Stock & Sale (Multi Manufacturers from Valid Stock)"})
        Me.ListBoxStock.Location = New System.Drawing.Point(3, 3)
        Me.ListBoxStock.Name = "ListBoxStock"
        Me.ListBoxStock.Size = New System.Drawing.Size(724, 388)
        Me.ListBoxStock.TabIndex = 7
        '
        'TabPageSalePurchase
        '
        Me.TabPageSalePurchase.Controls.Add(Me.Panel2)
        Me.TabPageSalePurchase.Controls.Add(Me.ListBox2)
        Me.TabPageSalePurchase.Location = New System.Drawing.Point(4, 39)
        Me.TabPageSalePurchase.Name = "TabPageSalePurchase"
        Me.TabPageSalePurchase.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageSalePurchase.Size = New System.Drawing.Size(873, 395)
        Me.TabPageSalePurchase.TabIndex = 1
        Me.TabPageSalePurchase.Text = "Sale - Purchase"
        Me.TabPageSalePurchase.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.BtnExit2)
        Me.Panel2.Controls.Add(Me.BtnPrint2)
        Me.Panel2.Location = New System.Drawing.Point(733, 324)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(134, 67)
        Me.Panel2.TabIndex = 19
        '
        'BtnExit2
        '
        Me.BtnExit2.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.BtnExit2.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.BtnExit2.Border.ModeOn = True
        Me.BtnExit2.Corners.All = CType(3, Short)
        Me.BtnExit2.Corners.LowerLeft = CType(3, Short)
        Me.BtnExit2.Corners.LowerRight = CType(3, Short)
        Me.BtnExit2.Corners.UpperLeft = CType(3, Short)
        Me.BtnExit2.Corners.UpperRight = CType(3, Short)
        Me.BtnExit2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.BtnExit2.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.BtnExit2.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.BtnExit2.FillColor.FillType = HisabSys.eFillType.Solid
        Me.BtnExit2.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.BtnExit2.ForeColor = System.Drawing.Color.Black
        Me.BtnExit2.ImageIndex = 0
        Me.BtnExit2.IsClicked = False
        Me.BtnExit2.Location = New System.Drawing.Point(1, 34)
        Me.BtnExit2.Name = "BtnExit2"
        Me.BtnExit2.Size = New System.Drawing.Size(132, 33)
        Me.BtnExit2.TabIndex = 5
        Me.BtnExit2.Text = "E&xit"
        Me.BtnExit2.UseVisualStyleBackColor = True
        '
        'BtnPrint2
        '
        Me.BtnPrint2.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.BtnPrint2.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.BtnPrint2.Border.ModeOn = True
        Me.BtnPrint2.Corners.All = CType(3, Short)
        Me.BtnPrint2.Corners.LowerLeft = CType(3, Short)
        Me.BtnPrint2.Corners.LowerRight = CType(3, Short)
        Me.BtnPrint2.Corners.UpperLeft = CType(3, Short)
        Me.BtnPrint2.Corners.UpperRight = CType(3, Short)
        Me.BtnPrint2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.BtnPrint2.FillColor.FillColorB = System.Drawing.Color.PaleGoldenrod
        Me.BtnPrint2.FillColor.FillColorC = System.Drawing.Color.Red
        Me.BtnPrint2.FillColor.FillType = HisabSys.eFillType.Solid
        Me.BtnPrint2.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.BtnPrint2.ForeColor = System.Drawing.Color.Black
        Me.BtnPrint2.ImageIndex = 0
        Me.BtnPrint2.IsClicked = False
        Me.BtnPrint2.Location = New System.Drawing.Point(1, 0)
        Me.BtnPrint2.Name = "BtnPrint2"
        Me.BtnPrint2.Size = New System.Drawing.Size(132, 33)
        Me.BtnPrint2.TabIndex = 3
        Me.BtnPrint2.Text = "&Print"
        Me.BtnPrint2.UseVisualStyleBackColor = True
        '
        'ListBox2
        '
        Me.ListBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 24
        Me.ListBox2.Items.AddRange(New Object() {"Periodic Route wise Itemwise Sales Summary", "Periodic Route wise Manufacture wise Sales Summary", "Periodic Bill Route wise", "Periodic Sales Details Manufacturer and Item wise", "Monthly Sales", "Monthly Sales Graph", "Credit Slip", "Periodic Pending Return Route wise", "Periodic sale summary Manufacturer and Customer wise", "Periodic sale summary Manufacturer and specific Customer", "Periodic Sales Details Customer and Item wise", "Periodic Sales Details Manufacturer, Customer and Item wise"})
        Me.ListBox2.Location = New System.Drawing.Point(3, 3)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(724, 388)
        Me.ListBox2.TabIndex = 6
        '
        'TabPageDuesPayment
        '
        Me.TabPageDuesPayment.Controls.Add(Me.ListBoxDuePayment)
        Me.TabPageDuesPayment.Controls.Add(Me.Panel1)
        Me.TabPageDuesPayment.Location = New System.Drawing.Point(4, 39)
        Me.TabPageDuesPayment.Name = "TabPageDuesPayment"
        Me.TabPageDuesPayment.Size = New System.Drawing.Size(873, 395)
        Me.TabPageDuesPayment.TabIndex = 2
        Me.TabPageDuesPayment.Text = "Dues - Payments"
        Me.TabPageDuesPayment.UseVisualStyleBackColor = True
        '
        'ListBoxDuePayment
        '
        Me.ListBoxDuePayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxDuePayment.FormattingEnabled = True
        Me.ListBoxDuePayment.ItemHeight = 24
        Me.ListBoxDuePayment.Items.AddRange(New Object() {"Opening Balance", "Routewise Due", "Billwise Due (Customer)", "Billwise Due (Vendor)", "Routewise Collection (All)", "Routewise Collection (Multiple)", "Customer Outstanding Summary", "Vendor Outstanding Summary", "Customer Outstanding Summary by Date and Route", "Vendor Outstanding Summary by Date", "Customer Ledger Summary", "Billwise Payment", "Billwise Receive"})
        Me.ListBoxDuePayment.Location = New System.Drawing.Point(3, 3)
        Me.ListBoxDuePayment.Name = "ListBoxDuePayment"
        Me.ListBoxDuePayment.Size = New System.Drawing.Size(727, 388)
        Me.ListBoxDuePayment.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Location = New System.Drawing.Point(736, 324)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(134, 67)
        Me.Panel1.TabIndex = 14
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.btnExit.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.Corners.All = CType(3, Short)
        Me.btnExit.Corners.LowerLeft = CType(3, Short)
        Me.btnExit.Corners.LowerRight = CType(3, Short)
        Me.btnExit.Corners.UpperLeft = CType(3, Short)
        Me.btnExit.Corners.UpperRight = CType(3, Short)
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(1, 34)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(132, 33)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.btnPrint.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.Corners.All = CType(3, Short)
        Me.btnPrint.Corners.LowerLeft = CType(3, Short)
        Me.btnPrint.Corners.LowerRight = CType(3, Short)
        Me.btnPrint.Corners.UpperLeft = CType(3, Short)
        Me.btnPrint.Corners.UpperRight = CType(3, Short)
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillColorB = System.Drawing.Color.PaleGoldenrod
        Me.btnPrint.FillColor.FillColorC = System.Drawing.Color.Red
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrint.ForeColor = System.Drawing.Color.Black
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(1, 0)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(132, 33)
        Me.btnPrint.TabIndex = 3
        Me.btnPrint.Text = "&Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'TabPageMisellaneous
        '
        Me.TabPageMisellaneous.Controls.Add(Me.btnExit4)
        Me.TabPageMisellaneous.Controls.Add(Me.btnPrintMisc)
        Me.TabPageMisellaneous.Controls.Add(Me.ListBoxMisc)
        Me.TabPageMisellaneous.Location = New System.Drawing.Point(4, 39)
        Me.TabPageMisellaneous.Name = "TabPageMisellaneous"
        Me.TabPageMisellaneous.Size = New System.Drawing.Size(873, 395)
        Me.TabPageMisellaneous.TabIndex = 3
        Me.TabPageMisellaneous.Text = "Miscellaneous"
        Me.TabPageMisellaneous.UseVisualStyleBackColor = True
        '
        'btnExit4
        '
        Me.btnExit4.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.btnExit4.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnExit4.Border.ModeOn = True
        Me.btnExit4.Corners.All = CType(3, Short)
        Me.btnExit4.Corners.LowerLeft = CType(3, Short)
        Me.btnExit4.Corners.LowerRight = CType(3, Short)
        Me.btnExit4.Corners.UpperLeft = CType(3, Short)
        Me.btnExit4.Corners.UpperRight = CType(3, Short)
        Me.btnExit4.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit4.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit4.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit4.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnExit4.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit4.ForeColor = System.Drawing.Color.Black
        Me.btnExit4.ImageIndex = 0
        Me.btnExit4.IsClicked = False
        Me.btnExit4.Location = New System.Drawing.Point(738, 358)
        Me.btnExit4.Name = "btnExit4"
        Me.btnExit4.Size = New System.Drawing.Size(132, 33)
        Me.btnExit4.TabIndex = 8
        Me.btnExit4.Text = "E&xit"
        Me.btnExit4.UseVisualStyleBackColor = True
        '
        'btnPrintMisc
        '
        Me.btnPrintMisc.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.btnPrintMisc.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnPrintMisc.Border.ModeOn = True
        Me.btnPrintMisc.Corners.All = CType(3, Short)
        Me.btnPrintMisc.Corners.LowerLeft = CType(3, Short)
        Me.btnPrintMisc.Corners.LowerRight = CType(3, Short)
        Me.btnPrintMisc.Corners.UpperLeft = CType(3, Short)
        Me.btnPrintMisc.Corners.UpperRight = CType(3, Short)
        Me.btnPrintMisc.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrintMisc.FillColor.FillColorB = System.Drawing.Color.PaleGoldenrod
        Me.btnPrintMisc.FillColor.FillColorC = System.Drawing.Color.Red
        Me.btnPrintMisc.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnPrintMisc.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrintMisc.ForeColor = System.Drawing.Color.Black
        Me.btnPrintMisc.ImageIndex = 0
        Me.btnPrintMisc.IsClicked = False
        Me.btnPrintMisc.Location = New System.Drawing.Point(738, 324)
        Me.btnPrintMisc.Name = "btnPrintMisc"
        Me.btnPrintMisc.Size = New System.Drawing.Size(132, 33)
        Me.btnPrintMisc.TabIndex = 7
        Me.btnPrintMisc.Text = "&Print"
        Me.btnPrintMisc.UseVisualStyleBackColor = True
        '
        'ListBoxMisc
        '
        Me.ListBoxMisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxMisc.FormattingEnabled = True
        Me.ListBoxMisc.ItemHeight = 24
        Me.ListBoxMisc.Items.AddRange(New Object() {"ABC Analysis", "FSN Analysis", "Item wise Profit", "Low Profit Sale", "High Profit Sale", "Day Book", "Stock Statement", "Daily Cash Flow (Inward)", "Daily Cash Flow (Outward)", "Rectify Item Quantity Mismatch", "Transport Ledger", "Godown wise Stock", "Manufacturing Details"})
        Me.ListBoxMisc.Location = New System.Drawing.Point(0, 3)
        Me.ListBoxMisc.Name = "ListBoxMisc"
        Me.ListBoxMisc.Size = New System.Drawing.Size(732, 388)
        Me.ListBoxMisc.TabIndex = 6
        '
        'TabPageStatutory
        '
        Me.TabPageStatutory.Controls.Add(Me.ListBoxStatutory)
        Me.TabPageStatutory.Controls.Add(Me.Panel4)
        Me.TabPageStatutory.Location = New System.Drawing.Point(4, 39)
        Me.TabPageStatutory.Name = "TabPageStatutory"
        Me.TabPageStatutory.Size = New System.Drawing.Size(873, 395)
        Me.TabPageStatutory.TabIndex = 4
        Me.TabPageStatutory.Text = "Statutory"
        Me.TabPageStatutory.UseVisualStyleBackColor = True
        '
        'ListBoxStatutory
        '
        Me.ListBoxStatutory.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxStatutory.FormattingEnabled = True
        Me.ListBoxStatutory.ItemHeight = 24
        Me.ListBoxStatutory.Items.AddRange(New Object() {"Input Tax Details (Tax Rate and Duration)", "Output Tax Details (Tax Rate and Duration)", "TCS on Purchase"})
        Me.ListBoxStatutory.Location = New System.Drawing.Point(1, 4)
        Me.ListBoxStatutory.Name = "ListBoxStatutory"
        Me.ListBoxStatutory.Size = New System.Drawing.Size(730, 388)
        Me.ListBoxStatutory.TabIndex = 24
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.btnExitStatutory)
        Me.Panel4.Controls.Add(Me.btnPrintStatutory)
        Me.Panel4.Location = New System.Drawing.Point(736, 325)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(134, 67)
        Me.Panel4.TabIndex = 23
        '
        'btnExitStatutory
        '
        Me.btnExitStatutory.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.btnExitStatutory.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnExitStatutory.Border.ModeOn = True
        Me.btnExitStatutory.Corners.All = CType(3, Short)
        Me.btnExitStatutory.Corners.LowerLeft = CType(3, Short)
        Me.btnExitStatutory.Corners.LowerRight = CType(3, Short)
        Me.btnExitStatutory.Corners.UpperLeft = CType(3, Short)
        Me.btnExitStatutory.Corners.UpperRight = CType(3, Short)
        Me.btnExitStatutory.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExitStatutory.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExitStatutory.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExitStatutory.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnExitStatutory.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExitStatutory.ForeColor = System.Drawing.Color.Black
        Me.btnExitStatutory.ImageIndex = 0
        Me.btnExitStatutory.IsClicked = False
        Me.btnExitStatutory.Location = New System.Drawing.Point(1, 34)
        Me.btnExitStatutory.Name = "btnExitStatutory"
        Me.btnExitStatutory.Size = New System.Drawing.Size(132, 33)
        Me.btnExitStatutory.TabIndex = 5
        Me.btnExitStatutory.Text = "E&xit"
        Me.btnExitStatutory.UseVisualStyleBackColor = True
        '
        'btnPrintStatutory
        '
        Me.btnPrintStatutory.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.btnPrintStatutory.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnPrintStatutory.Border.ModeOn = True
        Me.btnPrintStatutory.Corners.All = CType(3, Short)
        Me.btnPrintStatutory.Corners.LowerLeft = CType(3, Short)
        Me.btnPrintStatutory.Corners.LowerRight = CType(3, Short)
        Me.btnPrintStatutory.Corners.UpperLeft = CType(3, Short)
        Me.btnPrintStatutory.Corners.UpperRight = CType(3, Short)
        Me.btnPrintStatutory.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrintStatutory.FillColor.FillColorB = System.Drawing.Color.PaleGoldenrod
        Me.btnPrintStatutory.FillColor.FillColorC = System.Drawing.Color.Red
        Me.btnPrintStatutory.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnPrintStatutory.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrintStatutory.ForeColor = System.Drawing.Color.Black
        Me.btnPrintStatutory.ImageIndex = 0
        Me.btnPrintStatutory.IsClicked = False
        Me.btnPrintStatutory.Location = New System.Drawing.Point(1, 0)
        Me.btnPrintStatutory.Name = "btnPrintStatutory"
        Me.btnPrintStatutory.Size = New System.Drawing.Size(132, 33)
        Me.btnPrintStatutory.TabIndex = 3
        Me.btnPrintStatutory.Text = "&Print"
        Me.btnPrintStatutory.UseVisualStyleBackColor = True
        '
        'frmOtherReports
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
        Me.ClientSize = New System.Drawing.Size(954, 458)
        Me.Controls.Add(Me.tabOtherReports)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmOtherReports"
        Me.Opacity = CType(1, Double)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Other Reports"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.tabOtherReports, 0)
        Me.tabOtherReports.ResumeLayout(False)
        Me.TabPageStock.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.TabPageSalePurchase.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabPageDuesPayment.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabPageMisellaneous.ResumeLayout(False)
        Me.TabPageStatutory.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabOtherReports As System.Windows.Forms.TabControl
    Friend WithEvents TabPageStock As System.Windows.Forms.TabPage
    Friend WithEvents TabPageSalePurchase As System.Windows.Forms.TabPage
    Friend WithEvents TabPageDuesPayment As System.Windows.Forms.TabPage
    Friend WithEvents TabPageMisellaneous As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents ListBoxDuePayment As System.Windows.Forms.ListBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BtnExit2 As HisabSys.Controls.CButton
    Friend WithEvents BtnPrint2 As HisabSys.Controls.CButton
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BtnExit1 As HisabSys.Controls.CButton
    Friend WithEvents btnPrint1 As HisabSys.Controls.CButton
    Friend WithEvents ListBoxStock As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxMisc As System.Windows.Forms.ListBox
    Friend WithEvents btnExit4 As HisabSys.Controls.CButton
    Friend WithEvents btnPrintMisc As HisabSys.Controls.CButton
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents TabPageStatutory As System.Windows.Forms.TabPage
    Friend WithEvents ListBoxStatutory As System.Windows.Forms.ListBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnExitStatutory As HisabSys.Controls.CButton
    Friend WithEvents btnPrintStatutory As HisabSys.Controls.CButton
End Class
End Namespace
