Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CashbookContra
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CashbookContra))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtVouNum = New HisabSys.Controls.TxtBox()
        Me.cboDrAc = New HisabSys.Controls.CboBox()
        Me.txtDrAmt = New HisabSys.Controls.TxtBoxNum()
        Me.cboCrAc = New HisabSys.Controls.CboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.txtNarration = New HisabSys.Controls.TxtBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.lblDrAccAmt = New System.Windows.Forms.Label()
        Me.lblCrAccAmt = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 24)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(157, 24)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Voucher Number"
        '
        'txtVouNum
        '
        Me.txtVouNum.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtVouNum.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtVouNum.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtVouNum.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtVouNum.EntryTimeCasing = HisabSys.eEntryCaseMask.UpperCaseOnly
        Me.txtVouNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVouNum.Location = New System.Drawing.Point(182, 46)
        Me.txtVouNum.Name = "txtVouNum"
        Me.txtVouNum.Size = New System.Drawing.Size(227, 29)
        Me.txtVouNum.StatusBarText.StatusBarText = Nothing
        Me.txtVouNum.TabIndex = 1
        '
        'cboDrAc
        '
        Me.cboDrAc.DataFillProperty.Sql = Nothing
        Me.cboDrAc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDrAc.EntryValidity.Required = True
        Me.cboDrAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDrAc.IntegralHeight = False
        Me.cboDrAc.IsChangedByDesigner = True
        Me.cboDrAc.Location = New System.Drawing.Point(182, 83)
        Me.cboDrAc.Name = "cboDrAc"
        Me.cboDrAc.Size = New System.Drawing.Size(711, 30)
        Me.cboDrAc.TabIndex = 2
        '
        'txtDrAmt
        '
        Me.txtDrAmt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtDrAmt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtDrAmt.Calculator.SupportOn = True
        Me.txtDrAmt.EntryNumber.DecimalLength = 2
        Me.txtDrAmt.EntryValidity.Required = True
        Me.txtDrAmt.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.txtDrAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtDrAmt.IsChangedByDesigner = True
        Me.txtDrAmt.Location = New System.Drawing.Point(182, 121)
        Me.txtDrAmt.Name = "txtDrAmt"
        Me.txtDrAmt.Size = New System.Drawing.Size(225, 29)
        Me.txtDrAmt.StatusBarText.StatusBarText = Nothing
        Me.txtDrAmt.TabIndex = 3
        Me.txtDrAmt.Text = "0.00"
        Me.txtDrAmt.VfpLike = True
        '
        'cboCrAc
        '
        Me.cboCrAc.DataFillProperty.Sql = Nothing
        Me.cboCrAc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCrAc.EntryValidity.Required = True
        Me.cboCrAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCrAc.IntegralHeight = False
        Me.cboCrAc.IsChangedByDesigner = True
        Me.cboCrAc.Location = New System.Drawing.Point(182, 159)
        Me.cboCrAc.Name = "cboCrAc"
        Me.cboCrAc.Size = New System.Drawing.Size(711, 30)
        Me.cboCrAc.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(132, 165)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 24)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "To"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 24)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Amount"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Controls.Add(Me.btnFind)
        Me.Panel1.Location = New System.Drawing.Point(352, 245)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 6
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(452, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnDelete.Border.Color = System.Drawing.Color.DimGray
        Me.btnDelete.Border.ModeOn = True
        Me.btnDelete.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDelete.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnDelete.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = False
        Me.btnDelete.Location = New System.Drawing.Point(362, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(87, 33)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "De&lete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnEdit.Border.Color = System.Drawing.Color.DimGray
        Me.btnEdit.Border.ModeOn = True
        Me.btnEdit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnEdit.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnEdit.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnEdit.ForeColor = System.Drawing.Color.Black
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = False
        Me.btnEdit.Location = New System.Drawing.Point(272, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 33)
        Me.btnEdit.TabIndex = 3
        Me.btnEdit.Text = "&Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnAdd.Border.Color = System.Drawing.Color.DimGray
        Me.btnAdd.Border.ModeOn = True
        Me.btnAdd.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnAdd.FillColor.FillColorB = System.Drawing.Color.YellowGreen
        Me.btnAdd.FillColor.FillColorC = System.Drawing.Color.LimeGreen
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnAdd.ForeColor = System.Drawing.Color.Black
        Me.btnAdd.ImageIndex = 0
        Me.btnAdd.IsClicked = False
        Me.btnAdd.Location = New System.Drawing.Point(182, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(87, 33)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnPrint.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillColorB = System.Drawing.Color.Silver
        Me.btnPrint.FillColor.FillColorC = System.Drawing.Color.RosyBrown
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrint.ForeColor = System.Drawing.Color.Black
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(92, 2)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(87, 33)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.Text = "P&rint"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnFind.Border.Color = System.Drawing.Color.DimGray
        Me.btnFind.Border.ModeOn = True
        Me.btnFind.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFind.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnFind.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnFind.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnFind.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFind.ForeColor = System.Drawing.Color.Black
        Me.btnFind.ImageIndex = 0
        Me.btnFind.IsClicked = False
        Me.btnFind.Location = New System.Drawing.Point(2, 2)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(87, 33)
        Me.btnFind.TabIndex = 0
        Me.btnFind.Text = "&Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'txtNarration
        '
        Me.txtNarration.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNarration.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtNarration.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtNarration.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtNarration.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtNarration.Location = New System.Drawing.Point(182, 199)
        Me.txtNarration.Name = "txtNarration"
        Me.txtNarration.Size = New System.Drawing.Size(502, 29)
        Me.txtNarration.StatusBarText.StatusBarText = Nothing
        Me.txtNarration.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 204)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 24)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Narration"
        '
        'oAEM1
        '
        Me.oAEM1.FocusForAdd = Me.dtJournalDt
        Me.oAEM1.FocusForEdit = Me.dtJournalDt
        '
        'dtJournalDt
        '
        Me.dtJournalDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtJournalDt.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.dtJournalDt.CenturyBySystem = False
        Me.dtJournalDt.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtJournalDt.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtJournalDt.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtJournalDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtJournalDt.Location = New System.Drawing.Point(182, 11)
        Me.dtJournalDt.Name = "dtJournalDt"
        Me.dtJournalDt.RequiredValidity.ShowErrorIcon = False
        Me.dtJournalDt.Size = New System.Drawing.Size(98, 29)
        Me.dtJournalDt.StatusBarText.StatusBarText = Nothing
        Me.dtJournalDt.TabIndex = 0
        Me.dtJournalDt.Text = "__/__/__"
        Me.dtJournalDt.TextSelectFull = True
        Me.dtJournalDt.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.CharNos
        Me.dtJournalDt.Value = "null"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(132, 87)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 24)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "By"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(10, 248)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 15
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'lblDrAccAmt
        '
        Me.lblDrAccAmt.AutoSize = True
        Me.lblDrAccAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblDrAccAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDrAccAmt.Location = New System.Drawing.Point(689, 121)
        Me.lblDrAccAmt.Name = "lblDrAccAmt"
        Me.lblDrAccAmt.Size = New System.Drawing.Size(34, 24)
        Me.lblDrAccAmt.TabIndex = 12
        Me.lblDrAccAmt.Text = "Dr."
        '
        'lblCrAccAmt
        '
        Me.lblCrAccAmt.AutoSize = True
        Me.lblCrAccAmt.BackColor = System.Drawing.Color.Transparent
        Me.lblCrAccAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCrAccAmt.Location = New System.Drawing.Point(690, 199)
        Me.lblCrAccAmt.Name = "lblCrAccAmt"
        Me.lblCrAccAmt.Size = New System.Drawing.Size(34, 24)
        Me.lblCrAccAmt.TabIndex = 13
        Me.lblCrAccAmt.Text = "Cr."
        '
        'CashbookContra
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
        Me.ClientSize = New System.Drawing.Size(905, 294)
        Me.Controls.Add(Me.dtJournalDt)
        Me.Controls.Add(Me.lblCrAccAmt)
        Me.Controls.Add(Me.lblDrAccAmt)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtNarration)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDrAmt)
        Me.Controls.Add(Me.cboCrAc)
        Me.Controls.Add(Me.cboDrAc)
        Me.Controls.Add(Me.txtVouNum)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CashbookContra"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contra by Cash / Bank"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtVouNum, 0)
        Me.Controls.SetChildIndex(Me.cboDrAc, 0)
        Me.Controls.SetChildIndex(Me.cboCrAc, 0)
        Me.Controls.SetChildIndex(Me.txtDrAmt, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.txtNarration, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.lblDrAccAmt, 0)
        Me.Controls.SetChildIndex(Me.lblCrAccAmt, 0)
        Me.Controls.SetChildIndex(Me.dtJournalDt, 0)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtVouNum As HisabSys.Controls.TxtBox
    Friend WithEvents cboDrAc As HisabSys.Controls.CboBox
    Friend WithEvents txtDrAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents cboCrAc As HisabSys.Controls.CboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents txtNarration As HisabSys.Controls.TxtBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents lblDrAccAmt As System.Windows.Forms.Label
    Friend WithEvents lblCrAccAmt As System.Windows.Forms.Label
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
End Class
End Namespace
