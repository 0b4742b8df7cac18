Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmChoiceItemDiscountType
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
        Dim CBlendItems1 As HisabSys.cBlendItems = New HisabSys.cBlendItems()
        Dim CFocalPoints1 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChoiceItemDiscountType))
        Me.btnOK = New HisabSys.Controls.CButton()
        Me.GrpBox1 = New HisabSys.Controls.GrpBox()
        Me.RadioButton2 = New HisabSys.Controls.RadioButton()
        Me.RadioButton1 = New HisabSys.Controls.RadioButton()
        Me.GrpBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        CType(Me.btnOK.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnOK.Border.ModeOn = True
        Me.btnOK.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnOK.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnOK.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.ImageIndex = 0
        Me.btnOK.IsClicked = False
        Me.btnOK.Location = New System.Drawing.Point(3, 102)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(292, 32)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'GrpBox1
        '
        Me.GrpBox1.BackColorOfGp = System.Drawing.Color.Empty
        Me.GrpBox1.Controls.Add(Me.RadioButton2)
        Me.GrpBox1.Controls.Add(Me.RadioButton1)
        Me.GrpBox1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.GrpBox1.GrpOptions.Corners.All = CType(6US, Short)
        Me.GrpBox1.GrpOptions.Corners.LowerLeft = CType(6US, Short)
        Me.GrpBox1.GrpOptions.Corners.LowerRight = CType(6US, Short)
        Me.GrpBox1.GrpOptions.Corners.UpperLeft = CType(6US, Short)
        Me.GrpBox1.GrpOptions.Corners.UpperRight = CType(6US, Short)
        Me.GrpBox1.GrpOptions.FillColor.FillColor = System.Drawing.Color.Empty
        Me.GrpBox1.GrpOptions.FillColorDisabled.FillColor = System.Drawing.Color.Empty
        CBlendItems1.iColor = New System.Drawing.Color() {System.Drawing.Color.White, System.Drawing.Color.Gray, System.Drawing.Color.Black}
        CBlendItems1.iPoint = New Single() {0.0!, 0.5!, 1.0!}
        CType(Me.GrpBox1.GrpOptions.FillColorDisabled, HisabSys.FillColorDisabledManager).FillColorBlend = CBlendItems1
        CType(Me.GrpBox1.GrpOptions.FillColorDisabled, HisabSys.FillColorDisabledManager).FocalPoints = CFocalPoints1
        Me.GrpBox1.GrpOptions.ImageBackColor = System.Drawing.Color.Empty
        Me.GrpBox1.Location = New System.Drawing.Point(3, 3)
        Me.GrpBox1.Name = "GrpBox1"
        Me.GrpBox1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.GrpBox1.Size = New System.Drawing.Size(291, 95)
        Me.GrpBox1.TabIndex = 0
        Me.GrpBox1.TabStop = False
        Me.GrpBox1.Text = "Update discount chart for the current customer "
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(15, 58)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(144, 28)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "This item only"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(15, 19)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(237, 28)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "This sale / purchase only"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'frmChoiceItemDiscountType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0US, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0US, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0US, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0US, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0US, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(297, 134)
        Me.ControlBox = False
        Me.Controls.Add(Me.GrpBox1)
        Me.Controls.Add(Me.btnOK)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.CloseBox = False
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmChoiceItemDiscountType"
        Me.Opacity = 1.0R
        Me.Text = "Item Discount"
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.GrpBox1, 0)
        Me.GrpBox1.ResumeLayout(False)
        Me.GrpBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOK As HisabSys.Controls.CButton
    Friend WithEvents GrpBox1 As HisabSys.Controls.GrpBox
    Friend WithEvents RadioButton2 As HisabSys.Controls.RadioButton
    Friend WithEvents RadioButton1 As HisabSys.Controls.RadioButton
End Class
End Namespace
