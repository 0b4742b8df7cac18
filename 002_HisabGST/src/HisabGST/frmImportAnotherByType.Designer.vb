Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmImportAnotherByType
    Inherits HisabSys.oFormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportAnotherByType))
        Me.txtSourceDatabase = New HisabSys.Controls.TxtBox()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.txtTargetDatabase = New HisabSys.Controls.TxtBox()
        Me.btnSubmit = New HisabSys.Controls.CButton()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.RadioButton1 = New HisabSys.Controls.RadioButton()
        Me.RadioButton2 = New HisabSys.Controls.RadioButton()
        Me.ProgressBarControl1 = New DevExpress.XtraEditors.ProgressBarControl()
        Me.chkRoute = New HisabSys.Controls.ChkBox()
        Me.chkMFG = New HisabSys.Controls.ChkBox()
        Me.chkSupplier = New HisabSys.Controls.ChkBox()
        Me.chkCustomer = New HisabSys.Controls.ChkBox()
        Me.chkAccHead = New HisabSys.Controls.ChkBox()
        Me.chkItems = New HisabSys.Controls.ChkBox()
        Me.chkDiscountChart = New HisabSys.Controls.ChkBox()
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSourceDatabase
        '
        Me.txtSourceDatabase.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtSourceDatabase.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtSourceDatabase.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtSourceDatabase.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtSourceDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSourceDatabase.Location = New System.Drawing.Point(202, 17)
        Me.txtSourceDatabase.Name = "txtSourceDatabase"
        Me.txtSourceDatabase.Size = New System.Drawing.Size(71, 29)
        Me.txtSourceDatabase.StatusBarText.StatusBarText = Nothing
        Me.txtSourceDatabase.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 23)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Source Database"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(184, 28)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Target Database"
        '
        'txtTargetDatabase
        '
        Me.txtTargetDatabase.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTargetDatabase.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtTargetDatabase.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtTargetDatabase.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtTargetDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTargetDatabase.Location = New System.Drawing.Point(202, 63)
        Me.txtTargetDatabase.Name = "txtTargetDatabase"
        Me.txtTargetDatabase.Size = New System.Drawing.Size(71, 29)
        Me.txtTargetDatabase.StatusBarText.StatusBarText = Nothing
        Me.txtTargetDatabase.TabIndex = 6
        '
        'btnSubmit
        '
        Me.btnSubmit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnSubmit.Border.Color = System.Drawing.Color.DimGray
        Me.btnSubmit.Border.ModeOn = True
        Me.btnSubmit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSubmit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnSubmit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSubmit.ForeColor = System.Drawing.Color.White
        Me.btnSubmit.ImageIndex = 0
        Me.btnSubmit.IsClicked = False
        Me.btnSubmit.Location = New System.Drawing.Point(441, 177)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(106, 37)
        Me.btnSubmit.TabIndex = 8
        Me.btnSubmit.Text = "Import"
        Me.btnSubmit.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(296, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 30)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "(eg. 001)"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(296, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 30)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "(eg. 002)"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(16, 147)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(152, 28)
        Me.RadioButton1.TabIndex = 10
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Import List only"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(16, 177)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(106, 28)
        Me.RadioButton2.TabIndex = 11
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Import All"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'ProgressBarControl1
        '
        Me.ProgressBarControl1.Location = New System.Drawing.Point(16, 114)
        Me.ProgressBarControl1.Name = "ProgressBarControl1"
        Me.ProgressBarControl1.Properties.ShowTitle = True
        Me.ProgressBarControl1.Properties.Step = 5
        Me.ProgressBarControl1.Size = New System.Drawing.Size(377, 18)
        Me.ProgressBarControl1.TabIndex = 12
        '
        'chkRoute
        '
        Me.chkRoute.AutoSize = True
        Me.chkRoute.BackColor = System.Drawing.Color.Transparent
        Me.chkRoute.Checked = True
        Me.chkRoute.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRoute.Location = New System.Drawing.Point(441, 12)
        Me.chkRoute.Name = "chkRoute"
        Me.chkRoute.Size = New System.Drawing.Size(55, 17)
        Me.chkRoute.TabIndex = 13
        Me.chkRoute.Text = "Route"
        Me.chkRoute.TextForNormal = "Route"
        Me.chkRoute.UseVisualStyleBackColor = False
        '
        'chkMFG
        '
        Me.chkMFG.AutoSize = True
        Me.chkMFG.BackColor = System.Drawing.Color.Transparent
        Me.chkMFG.Checked = True
        Me.chkMFG.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMFG.Location = New System.Drawing.Point(441, 35)
        Me.chkMFG.Name = "chkMFG"
        Me.chkMFG.Size = New System.Drawing.Size(89, 17)
        Me.chkMFG.TabIndex = 13
        Me.chkMFG.Text = "Manufacturer"
        Me.chkMFG.TextForNormal = "Manufacturer"
        Me.chkMFG.UseVisualStyleBackColor = False
        '
        'chkSupplier
        '
        Me.chkSupplier.AutoSize = True
        Me.chkSupplier.BackColor = System.Drawing.Color.Transparent
        Me.chkSupplier.Checked = True
        Me.chkSupplier.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSupplier.Location = New System.Drawing.Point(441, 57)
        Me.chkSupplier.Name = "chkSupplier"
        Me.chkSupplier.Size = New System.Drawing.Size(64, 17)
        Me.chkSupplier.TabIndex = 13
        Me.chkSupplier.Text = "Supplier"
        Me.chkSupplier.TextForNormal = "Supplier"
        Me.chkSupplier.UseVisualStyleBackColor = False
        '
        'chkCustomer
        '
        Me.chkCustomer.AutoSize = True
        Me.chkCustomer.BackColor = System.Drawing.Color.Transparent
        Me.chkCustomer.Checked = True
        Me.chkCustomer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCustomer.Location = New System.Drawing.Point(441, 80)
        Me.chkCustomer.Name = "chkCustomer"
        Me.chkCustomer.Size = New System.Drawing.Size(70, 17)
        Me.chkCustomer.TabIndex = 13
        Me.chkCustomer.Text = "Customer"
        Me.chkCustomer.TextForNormal = "Customer"
        Me.chkCustomer.UseVisualStyleBackColor = False
        '
        'chkAccHead
        '
        Me.chkAccHead.AutoSize = True
        Me.chkAccHead.BackColor = System.Drawing.Color.Transparent
        Me.chkAccHead.Checked = True
        Me.chkAccHead.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAccHead.Location = New System.Drawing.Point(441, 103)
        Me.chkAccHead.Name = "chkAccHead"
        Me.chkAccHead.Size = New System.Drawing.Size(100, 17)
        Me.chkAccHead.TabIndex = 13
        Me.chkAccHead.Text = "Account Heads"
        Me.chkAccHead.TextForNormal = "Account Heads"
        Me.chkAccHead.UseVisualStyleBackColor = False
        '
        'chkItems
        '
        Me.chkItems.AutoSize = True
        Me.chkItems.BackColor = System.Drawing.Color.Transparent
        Me.chkItems.Checked = True
        Me.chkItems.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkItems.Location = New System.Drawing.Point(441, 127)
        Me.chkItems.Name = "chkItems"
        Me.chkItems.Size = New System.Drawing.Size(51, 17)
        Me.chkItems.TabIndex = 13
        Me.chkItems.Text = "Items"
        Me.chkItems.TextForNormal = "Items"
        Me.chkItems.UseVisualStyleBackColor = False
        '
        'chkDiscountChart
        '
        Me.chkDiscountChart.AutoSize = True
        Me.chkDiscountChart.BackColor = System.Drawing.Color.Transparent
        Me.chkDiscountChart.Checked = True
        Me.chkDiscountChart.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDiscountChart.Location = New System.Drawing.Point(441, 150)
        Me.chkDiscountChart.Name = "chkDiscountChart"
        Me.chkDiscountChart.Size = New System.Drawing.Size(101, 17)
        Me.chkDiscountChart.TabIndex = 13
        Me.chkDiscountChart.Text = "Discount Charts"
        Me.chkDiscountChart.TextForNormal = "Discount Charts"
        Me.chkDiscountChart.UseVisualStyleBackColor = False
        '
        'frmImportAnotherByType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0S, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0S, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0S, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0S, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0S, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(579, 222)
        Me.Controls.Add(Me.chkDiscountChart)
        Me.Controls.Add(Me.chkItems)
        Me.Controls.Add(Me.chkAccHead)
        Me.Controls.Add(Me.chkCustomer)
        Me.Controls.Add(Me.chkSupplier)
        Me.Controls.Add(Me.chkMFG)
        Me.Controls.Add(Me.chkRoute)
        Me.Controls.Add(Me.ProgressBarControl1)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTargetDatabase)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSourceDatabase)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Manual
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmImportAnotherByType"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import from Another Database"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.txtSourceDatabase, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtTargetDatabase, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.btnSubmit, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.RadioButton1, 0)
        Me.Controls.SetChildIndex(Me.RadioButton2, 0)
        Me.Controls.SetChildIndex(Me.ProgressBarControl1, 0)
        Me.Controls.SetChildIndex(Me.chkRoute, 0)
        Me.Controls.SetChildIndex(Me.chkMFG, 0)
        Me.Controls.SetChildIndex(Me.chkSupplier, 0)
        Me.Controls.SetChildIndex(Me.chkCustomer, 0)
        Me.Controls.SetChildIndex(Me.chkAccHead, 0)
        Me.Controls.SetChildIndex(Me.chkItems, 0)
        Me.Controls.SetChildIndex(Me.chkDiscountChart, 0)
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtSourceDatabase As HisabSys.Controls.TxtBox
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTargetDatabase As HisabSys.Controls.TxtBox
    Friend WithEvents btnSubmit As HisabSys.Controls.CButton
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents RadioButton1 As HisabSys.Controls.RadioButton
    Friend WithEvents RadioButton2 As HisabSys.Controls.RadioButton
    Friend WithEvents ProgressBarControl1 As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents chkRoute As HisabSys.Controls.ChkBox
    Friend WithEvents chkMFG As HisabSys.Controls.ChkBox
    Friend WithEvents chkSupplier As HisabSys.Controls.ChkBox
    Friend WithEvents chkCustomer As HisabSys.Controls.ChkBox
    Friend WithEvents chkAccHead As HisabSys.Controls.ChkBox
    Friend WithEvents chkItems As HisabSys.Controls.ChkBox
    Friend WithEvents chkDiscountChart As HisabSys.Controls.ChkBox
End Class
End Namespace
