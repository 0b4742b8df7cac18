Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustDiscChart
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustDiscChart))
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.txtProprietor = New HisabSys.Controls.TxtBox()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.TxtAddress = New HisabSys.Controls.TxtBox()
        Me.txtNM = New HisabSys.Controls.TxtBox()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.txtCrPeriod = New HisabSys.Controls.TxtBoxNum()
        Me.Label9 = New HisabSys.Controls.LabelSp()
        Me.txtContact = New HisabSys.Controls.TxtBox()
        Me.Label10 = New HisabSys.Controls.LabelSp()
        Me.Label12 = New HisabSys.Controls.LabelSp()
        Me.txtCreditAmt = New HisabSys.Controls.TxtBoxNum()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.lblItem = New HisabSys.Controls.LabelSp()
        Me.cboRoute = New HisabSys.Controls.CboBox()
        Me.btnFilter = New HisabSys.Controls.CButton()
        Me.btnDiscountChart = New HisabSys.Controls.CButton()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(138, 24)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Contact Person"
        '
        'txtProprietor
        '
        Me.txtProprietor.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtProprietor.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtProprietor.Enabled = False
        Me.txtProprietor.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtProprietor.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtProprietor.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProprietor.Location = New System.Drawing.Point(206, 39)
        Me.txtProprietor.Name = "txtProprietor"
        Me.txtProprietor.Size = New System.Drawing.Size(490, 29)
        Me.txtProprietor.StatusBarText.StatusBarText = Nothing
        Me.txtProprietor.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 24)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Address"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 24)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Name"
        '
        'TxtAddress
        '
        Me.TxtAddress.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAddress.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtAddress.Enabled = False
        Me.TxtAddress.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtAddress.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress.Location = New System.Drawing.Point(206, 74)
        Me.TxtAddress.Name = "TxtAddress"
        Me.TxtAddress.Size = New System.Drawing.Size(490, 29)
        Me.TxtAddress.StatusBarText.StatusBarText = Nothing
        Me.TxtAddress.TabIndex = 2
        '
        'txtNM
        '
        Me.txtNM.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNM.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtNM.Enabled = False
        Me.txtNM.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNM.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNM.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNM.Location = New System.Drawing.Point(206, 5)
        Me.txtNM.Name = "txtNM"
        Me.txtNM.Size = New System.Drawing.Size(490, 29)
        Me.txtNM.StatusBarText.StatusBarText = Nothing
        Me.txtNM.TabIndex = 0
        Me.txtNM.TextSelectionType.SelectionType = 2
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(717, 243)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(138, 33)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 24)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Credit Period"
        '
        'txtCrPeriod
        '
        Me.txtCrPeriod.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtCrPeriod.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtCrPeriod.Enabled = False
        Me.txtCrPeriod.EntryNumber.AllowNegative = False
        Me.txtCrPeriod.EntryValidity.ShowErrorIcon = False
        Me.txtCrPeriod.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtCrPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtCrPeriod.Location = New System.Drawing.Point(206, 144)
        Me.txtCrPeriod.Name = "txtCrPeriod"
        Me.txtCrPeriod.NextKey = HisabSys.eNextByTab.Auto
        Me.txtCrPeriod.Size = New System.Drawing.Size(54, 29)
        Me.txtCrPeriod.StatusBarText.StatusBarText = Nothing
        Me.txtCrPeriod.TabIndex = 4
        Me.txtCrPeriod.VfpLike = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(265, 146)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 24)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Days"
        '
        'txtContact
        '
        Me.txtContact.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtContact.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtContact.Enabled = False
        Me.txtContact.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtContact.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContact.Location = New System.Drawing.Point(206, 109)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.NextKey = HisabSys.eNextByTab.Double
        Me.txtContact.Size = New System.Drawing.Size(490, 29)
        Me.txtContact.StatusBarText.StatusBarText = Nothing
        Me.txtContact.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(7, 113)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(103, 24)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Contact No"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(471, 147)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(130, 24)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "Credit Amount"
        '
        'txtCreditAmt
        '
        Me.txtCreditAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtCreditAmt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtCreditAmt.Enabled = False
        Me.txtCreditAmt.EntryNumber.AllowNegative = False
        Me.txtCreditAmt.EntryValidity.ShowErrorIcon = False
        Me.txtCreditAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtCreditAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtCreditAmt.Location = New System.Drawing.Point(606, 143)
        Me.txtCreditAmt.Name = "txtCreditAmt"
        Me.txtCreditAmt.NextKey = HisabSys.eNextByTab.Auto
        Me.txtCreditAmt.Size = New System.Drawing.Size(90, 29)
        Me.txtCreditAmt.StatusBarText.StatusBarText = Nothing
        Me.txtCreditAmt.TabIndex = 5
        Me.txtCreditAmt.VfpLike = True
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.FocusForAdd = Me.txtNM
        Me.oAEM1.FocusForEdit = Me.txtNM
        Me.oAEM1.HideCloseBoxOnAEM = True
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(244, 247)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 15
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItem.ForeColor = System.Drawing.Color.Maroon
        Me.lblItem.Location = New System.Drawing.Point(8, 183)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(174, 24)
        Me.lblItem.TabIndex = 21
        Me.lblItem.Text = "Salesman / Route"
        '
        'cboRoute
        '
        Me.cboRoute.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboRoute.DataFillProperty.Sql = Nothing
        Me.cboRoute.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboRoute.Enabled = False
        Me.cboRoute.EntryValidity.Required = True
        Me.cboRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRoute.IntegralHeight = False
        Me.cboRoute.IsChangedByDesigner = True
        Me.cboRoute.Location = New System.Drawing.Point(206, 177)
        Me.cboRoute.Name = "cboRoute"
        Me.cboRoute.Size = New System.Drawing.Size(251, 30)
        Me.cboRoute.TabIndex = 6
        '
        'btnFilter
        '
        Me.btnFilter.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnFilter.Border.Color = System.Drawing.Color.DimGray
        Me.btnFilter.Border.ModeOn = True
        Me.btnFilter.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFilter.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnFilter.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnFilter.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnFilter.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnFilter.ForeColor = System.Drawing.Color.Black
        Me.btnFilter.ImageIndex = 0
        Me.btnFilter.IsClicked = False
        Me.btnFilter.Location = New System.Drawing.Point(717, 7)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(138, 33)
        Me.btnFilter.TabIndex = 6
        Me.btnFilter.Text = "Filter"
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'btnDiscountChart
        '
        Me.btnDiscountChart.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnDiscountChart.Border.Color = System.Drawing.Color.DimGray
        Me.btnDiscountChart.Border.ModeOn = True
        Me.btnDiscountChart.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDiscountChart.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnDiscountChart.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnDiscountChart.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnDiscountChart.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDiscountChart.ForeColor = System.Drawing.Color.Black
        Me.btnDiscountChart.ImageIndex = 0
        Me.btnDiscountChart.IsClicked = False
        Me.btnDiscountChart.Location = New System.Drawing.Point(717, 74)
        Me.btnDiscountChart.Name = "btnDiscountChart"
        Me.btnDiscountChart.Size = New System.Drawing.Size(138, 96)
        Me.btnDiscountChart.TabIndex = 31
        Me.btnDiscountChart.Text = "Discount Chart"
        Me.btnDiscountChart.UseVisualStyleBackColor = True
        '
        'frmCustDiscChart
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
        Me.ClientSize = New System.Drawing.Size(861, 284)
        Me.Controls.Add(Me.btnDiscountChart)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnFilter)
        Me.Controls.Add(Me.lblItem)
        Me.Controls.Add(Me.cboRoute)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.txtCreditAmt)
        Me.Controls.Add(Me.txtCrPeriod)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtProprietor)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtContact)
        Me.Controls.Add(Me.TxtAddress)
        Me.Controls.Add(Me.txtNM)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCustDiscChart"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Customer Discount Chart"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.txtNM, 0)
        Me.Controls.SetChildIndex(Me.TxtAddress, 0)
        Me.Controls.SetChildIndex(Me.txtContact, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.txtProprietor, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtCrPeriod, 0)
        Me.Controls.SetChildIndex(Me.txtCreditAmt, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.cboRoute, 0)
        Me.Controls.SetChildIndex(Me.lblItem, 0)
        Me.Controls.SetChildIndex(Me.btnFilter, 0)
        Me.Controls.SetChildIndex(Me.btnExit, 0)
        Me.Controls.SetChildIndex(Me.btnDiscountChart, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents txtProprietor As HisabSys.Controls.TxtBox
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtAddress As HisabSys.Controls.TxtBox
    Friend WithEvents txtNM As HisabSys.Controls.TxtBox
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents txtCrPeriod As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label9 As HisabSys.Controls.LabelSp
    Friend WithEvents txtContact As HisabSys.Controls.TxtBox
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    Friend WithEvents txtCreditAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents lblItem As HisabSys.Controls.LabelSp
    Friend WithEvents cboRoute As HisabSys.Controls.CboBox
    Friend WithEvents btnFilter As HisabSys.Controls.CButton
    Friend WithEvents btnDiscountChart As HisabSys.Controls.CButton
End Class
End Namespace
