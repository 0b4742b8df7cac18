Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReSerial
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReSerial))
        Me.BtnReserial = New HisabSys.Controls.CButton()
        Me.ProgressBarControl1 = New DevExpress.XtraEditors.ProgressBarControl()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.chkPayment = New HisabSys.Controls.ChkBox()
        Me.chkOpenBal = New HisabSys.Controls.ChkBox()
        Me.chkServiceOutward = New HisabSys.Controls.ChkBox()
        Me.chkReceive = New HisabSys.Controls.ChkBox()
        Me.chkSales = New HisabSys.Controls.ChkBox()
        Me.chkPurchase = New HisabSys.Controls.ChkBox()
        Me.chkOpenStock = New HisabSys.Controls.ChkBox()
        Me.ChkServiceInward = New HisabSys.Controls.ChkBox()
        Me.ChkJournal = New HisabSys.Controls.ChkBox()
        Me.ChkContra = New HisabSys.Controls.ChkBox()
        Me.ChkSalesReturn = New HisabSys.Controls.ChkBox()
        Me.ChkPurchaseReturn = New HisabSys.Controls.ChkBox()
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnReserial
        '
        Me.BtnReserial.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.BtnReserial.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.BtnReserial.Border.ModeOn = True
        Me.BtnReserial.FillColor.FillColor = System.Drawing.Color.Empty
        Me.BtnReserial.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.BtnReserial.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.BtnReserial.ForeColor = System.Drawing.Color.White
        Me.BtnReserial.ImageIndex = 0
        Me.BtnReserial.IsClicked = False
        Me.BtnReserial.Location = New System.Drawing.Point(249, 178)
        Me.BtnReserial.Name = "BtnReserial"
        Me.BtnReserial.Size = New System.Drawing.Size(150, 37)
        Me.BtnReserial.TabIndex = 5
        Me.BtnReserial.Text = "Re Serial"
        Me.BtnReserial.UseVisualStyleBackColor = True
        '
        'ProgressBarControl1
        '
        Me.ProgressBarControl1.Location = New System.Drawing.Point(15, 141)
        Me.ProgressBarControl1.Name = "ProgressBarControl1"
        Me.ProgressBarControl1.Properties.ShowTitle = True
        Me.ProgressBarControl1.Size = New System.Drawing.Size(608, 18)
        Me.ProgressBarControl1.TabIndex = 7
        '
        'chkPayment
        '
        Me.chkPayment.AutoSize = True
        Me.chkPayment.BackColor = System.Drawing.Color.Transparent
        Me.chkPayment.Checked = True
        Me.chkPayment.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPayment.Location = New System.Drawing.Point(185, 77)
        Me.chkPayment.Name = "chkPayment"
        Me.chkPayment.Size = New System.Drawing.Size(67, 17)
        Me.chkPayment.TabIndex = 14
        Me.chkPayment.Text = "Payment"
        Me.chkPayment.TextForNormal = "Payment"
        Me.chkPayment.UseVisualStyleBackColor = False
        '
        'chkOpenBal
        '
        Me.chkOpenBal.AutoSize = True
        Me.chkOpenBal.BackColor = System.Drawing.Color.Transparent
        Me.chkOpenBal.Checked = True
        Me.chkOpenBal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOpenBal.Location = New System.Drawing.Point(183, 12)
        Me.chkOpenBal.Name = "chkOpenBal"
        Me.chkOpenBal.Size = New System.Drawing.Size(108, 17)
        Me.chkOpenBal.TabIndex = 15
        Me.chkOpenBal.Text = "Opening Balance"
        Me.chkOpenBal.TextForNormal = "Opening Balance"
        Me.chkOpenBal.UseVisualStyleBackColor = False
        '
        'chkServiceOutward
        '
        Me.chkServiceOutward.AutoSize = True
        Me.chkServiceOutward.BackColor = System.Drawing.Color.Transparent
        Me.chkServiceOutward.Checked = True
        Me.chkServiceOutward.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkServiceOutward.Location = New System.Drawing.Point(492, 77)
        Me.chkServiceOutward.Name = "chkServiceOutward"
        Me.chkServiceOutward.Size = New System.Drawing.Size(105, 17)
        Me.chkServiceOutward.TabIndex = 16
        Me.chkServiceOutward.Text = "Service Outward"
        Me.chkServiceOutward.TextForNormal = "Service Outward"
        Me.chkServiceOutward.UseVisualStyleBackColor = False
        '
        'chkReceive
        '
        Me.chkReceive.AutoSize = True
        Me.chkReceive.BackColor = System.Drawing.Color.Transparent
        Me.chkReceive.Checked = True
        Me.chkReceive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReceive.Location = New System.Drawing.Point(356, 44)
        Me.chkReceive.Name = "chkReceive"
        Me.chkReceive.Size = New System.Drawing.Size(66, 17)
        Me.chkReceive.TabIndex = 17
        Me.chkReceive.Text = "Receive"
        Me.chkReceive.TextForNormal = "Receive"
        Me.chkReceive.UseVisualStyleBackColor = False
        '
        'chkSales
        '
        Me.chkSales.AutoSize = True
        Me.chkSales.BackColor = System.Drawing.Color.Transparent
        Me.chkSales.Checked = True
        Me.chkSales.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSales.Location = New System.Drawing.Point(21, 44)
        Me.chkSales.Name = "chkSales"
        Me.chkSales.Size = New System.Drawing.Size(52, 17)
        Me.chkSales.TabIndex = 18
        Me.chkSales.Text = "Sales"
        Me.chkSales.TextForNormal = "Sales"
        Me.chkSales.UseVisualStyleBackColor = False
        '
        'chkPurchase
        '
        Me.chkPurchase.AutoSize = True
        Me.chkPurchase.BackColor = System.Drawing.Color.Transparent
        Me.chkPurchase.Checked = True
        Me.chkPurchase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPurchase.Location = New System.Drawing.Point(356, 12)
        Me.chkPurchase.Name = "chkPurchase"
        Me.chkPurchase.Size = New System.Drawing.Size(71, 17)
        Me.chkPurchase.TabIndex = 19
        Me.chkPurchase.Text = "Purchase"
        Me.chkPurchase.TextForNormal = "Purchase"
        Me.chkPurchase.UseVisualStyleBackColor = False
        '
        'chkOpenStock
        '
        Me.chkOpenStock.AutoSize = True
        Me.chkOpenStock.BackColor = System.Drawing.Color.Transparent
        Me.chkOpenStock.Checked = True
        Me.chkOpenStock.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOpenStock.Location = New System.Drawing.Point(21, 12)
        Me.chkOpenStock.Name = "chkOpenStock"
        Me.chkOpenStock.Size = New System.Drawing.Size(97, 17)
        Me.chkOpenStock.TabIndex = 20
        Me.chkOpenStock.Text = "Opening Stock"
        Me.chkOpenStock.TextForNormal = "Opening Stock"
        Me.chkOpenStock.UseVisualStyleBackColor = False
        '
        'ChkServiceInward
        '
        Me.ChkServiceInward.AutoSize = True
        Me.ChkServiceInward.BackColor = System.Drawing.Color.Transparent
        Me.ChkServiceInward.Checked = True
        Me.ChkServiceInward.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkServiceInward.Location = New System.Drawing.Point(356, 77)
        Me.ChkServiceInward.Name = "ChkServiceInward"
        Me.ChkServiceInward.Size = New System.Drawing.Size(97, 17)
        Me.ChkServiceInward.TabIndex = 21
        Me.ChkServiceInward.Text = "Service Inward"
        Me.ChkServiceInward.TextForNormal = "Service Inward"
        Me.ChkServiceInward.UseVisualStyleBackColor = False
        '
        'ChkJournal
        '
        Me.ChkJournal.AutoSize = True
        Me.ChkJournal.BackColor = System.Drawing.Color.Transparent
        Me.ChkJournal.Checked = True
        Me.ChkJournal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkJournal.Location = New System.Drawing.Point(492, 44)
        Me.ChkJournal.Name = "ChkJournal"
        Me.ChkJournal.Size = New System.Drawing.Size(60, 17)
        Me.ChkJournal.TabIndex = 22
        Me.ChkJournal.Text = "Journal"
        Me.ChkJournal.TextForNormal = "Journal"
        Me.ChkJournal.UseVisualStyleBackColor = False
        '
        'ChkContra
        '
        Me.ChkContra.AutoSize = True
        Me.ChkContra.BackColor = System.Drawing.Color.Transparent
        Me.ChkContra.Checked = True
        Me.ChkContra.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkContra.Location = New System.Drawing.Point(21, 77)
        Me.ChkContra.Name = "ChkContra"
        Me.ChkContra.Size = New System.Drawing.Size(57, 17)
        Me.ChkContra.TabIndex = 23
        Me.ChkContra.Text = "Contra"
        Me.ChkContra.TextForNormal = "Contra"
        Me.ChkContra.UseVisualStyleBackColor = False
        '
        'ChkSalesReturn
        '
        Me.ChkSalesReturn.AutoSize = True
        Me.ChkSalesReturn.BackColor = System.Drawing.Color.Transparent
        Me.ChkSalesReturn.Checked = True
        Me.ChkSalesReturn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkSalesReturn.Location = New System.Drawing.Point(492, 12)
        Me.ChkSalesReturn.Name = "ChkSalesReturn"
        Me.ChkSalesReturn.Size = New System.Drawing.Size(87, 17)
        Me.ChkSalesReturn.TabIndex = 24
        Me.ChkSalesReturn.Text = "Sales Return"
        Me.ChkSalesReturn.TextForNormal = "Sales Return"
        Me.ChkSalesReturn.UseVisualStyleBackColor = False
        '
        'ChkPurchaseReturn
        '
        Me.ChkPurchaseReturn.AutoSize = True
        Me.ChkPurchaseReturn.BackColor = System.Drawing.Color.Transparent
        Me.ChkPurchaseReturn.Checked = True
        Me.ChkPurchaseReturn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPurchaseReturn.Location = New System.Drawing.Point(185, 44)
        Me.ChkPurchaseReturn.Name = "ChkPurchaseReturn"
        Me.ChkPurchaseReturn.Size = New System.Drawing.Size(106, 17)
        Me.ChkPurchaseReturn.TabIndex = 25
        Me.ChkPurchaseReturn.Text = "Purchase Return"
        Me.ChkPurchaseReturn.TextForNormal = "Purchase Return"
        Me.ChkPurchaseReturn.UseVisualStyleBackColor = False
        '
        'ReSerial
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
        Me.ClientSize = New System.Drawing.Size(632, 231)
        Me.Controls.Add(Me.ChkPurchaseReturn)
        Me.Controls.Add(Me.ChkSalesReturn)
        Me.Controls.Add(Me.ChkContra)
        Me.Controls.Add(Me.ChkJournal)
        Me.Controls.Add(Me.ChkServiceInward)
        Me.Controls.Add(Me.chkPayment)
        Me.Controls.Add(Me.chkOpenBal)
        Me.Controls.Add(Me.chkServiceOutward)
        Me.Controls.Add(Me.chkReceive)
        Me.Controls.Add(Me.chkSales)
        Me.Controls.Add(Me.chkPurchase)
        Me.Controls.Add(Me.chkOpenStock)
        Me.Controls.Add(Me.ProgressBarControl1)
        Me.Controls.Add(Me.BtnReserial)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.MaximizeBox = True
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = True
        Me.Name = "ReSerial"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VOUCHER RE SERIAL"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.BtnReserial, 0)
        Me.Controls.SetChildIndex(Me.ProgressBarControl1, 0)
        Me.Controls.SetChildIndex(Me.chkOpenStock, 0)
        Me.Controls.SetChildIndex(Me.chkPurchase, 0)
        Me.Controls.SetChildIndex(Me.chkSales, 0)
        Me.Controls.SetChildIndex(Me.chkReceive, 0)
        Me.Controls.SetChildIndex(Me.chkServiceOutward, 0)
        Me.Controls.SetChildIndex(Me.chkOpenBal, 0)
        Me.Controls.SetChildIndex(Me.chkPayment, 0)
        Me.Controls.SetChildIndex(Me.ChkServiceInward, 0)
        Me.Controls.SetChildIndex(Me.ChkJournal, 0)
        Me.Controls.SetChildIndex(Me.ChkContra, 0)
        Me.Controls.SetChildIndex(Me.ChkSalesReturn, 0)
        Me.Controls.SetChildIndex(Me.ChkPurchaseReturn, 0)
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnReserial As HisabSys.Controls.CButton
    Friend WithEvents ProgressBarControl1 As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkPayment As HisabSys.Controls.ChkBox
    Friend WithEvents chkOpenBal As HisabSys.Controls.ChkBox
    Friend WithEvents chkServiceOutward As HisabSys.Controls.ChkBox
    Friend WithEvents chkReceive As HisabSys.Controls.ChkBox
    Friend WithEvents chkSales As HisabSys.Controls.ChkBox
    Friend WithEvents chkPurchase As HisabSys.Controls.ChkBox
    Friend WithEvents chkOpenStock As HisabSys.Controls.ChkBox
    Friend WithEvents ChkServiceInward As HisabSys.Controls.ChkBox
    Friend WithEvents ChkJournal As HisabSys.Controls.ChkBox
    Friend WithEvents ChkContra As HisabSys.Controls.ChkBox
    Friend WithEvents ChkSalesReturn As HisabSys.Controls.ChkBox
    Friend WithEvents ChkPurchaseReturn As HisabSys.Controls.ChkBox
End Class
End Namespace
