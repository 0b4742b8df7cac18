Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGstInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGstInfo))
        Me.CboStateCode = New HisabSys.Controls.Cbo()
        Me.Label1 = New HisabSys.Controls.Label()
        Me.Label5 = New HisabSys.Controls.Label()
        Me.Label6 = New HisabSys.Controls.Label()
        Me.TxtLoginName = New HisabSys.Controls.TxtBox()
        Me.TxtPath = New HisabSys.Controls.TxtBox()
        Me.Label10 = New HisabSys.Controls.Label()
        Me.TxtPhone = New HisabSys.Controls.TxtBox()
        Me.Label11 = New HisabSys.Controls.Label()
        Me.btnSave = New HisabSys.Controls.CButton()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.CButton1 = New HisabSys.Controls.CButton()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.TxtGstNo = New HisabSys.Controls.TxtBox()
        Me.TxtTradeName = New HisabSys.Controls.TxtBox()
        Me.Label12 = New HisabSys.Controls.Label()
        Me.TxtAddr1 = New HisabSys.Controls.TxtBox()
        Me.LblAddr1 = New HisabSys.Controls.Label()
        Me.TxtAddress2 = New HisabSys.Controls.TxtBox()
        Me.Label13 = New HisabSys.Controls.Label()
        Me.TxtLocation = New HisabSys.Controls.TxtBox()
        Me.Label14 = New HisabSys.Controls.Label()
        Me.TxtPIN = New HisabSys.Controls.TxtBox()
        Me.Label15 = New HisabSys.Controls.Label()
        Me.TxtEmail = New HisabSys.Controls.TxtBox()
        Me.Label16 = New HisabSys.Controls.Label()
        Me.SuspendLayout()
        '
        'CboStateCode
        '
        Me.CboStateCode.DataFillProperty.Sql = Nothing
        Me.CboStateCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CboStateCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStateCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStateCode.Location = New System.Drawing.Point(223, 229)
        Me.CboStateCode.Name = "CboStateCode"
        Me.CboStateCode.Size = New System.Drawing.Size(157, 27)
        Me.CboStateCode.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 234)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(178, 23)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "State Code"
        '
        'Label5
        '
        Me.Label5.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(178, 23)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "GST Number"
        '
        'Label6
        '
        Me.Label6.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(178, 23)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Legal Name"
        '
        'TxtLoginName
        '
        Me.TxtLoginName.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtLoginName.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtLoginName.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtLoginName.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtLoginName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLoginName.Location = New System.Drawing.Point(223, 37)
        Me.TxtLoginName.Name = "TxtLoginName"
        Me.TxtLoginName.Size = New System.Drawing.Size(307, 26)
        Me.TxtLoginName.TabIndex = 1
        '
        'TxtPath
        '
        Me.TxtPath.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtPath.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtPath.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtPath.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPath.Location = New System.Drawing.Point(223, 326)
        Me.TxtPath.Name = "TxtPath"
        Me.TxtPath.Size = New System.Drawing.Size(263, 26)
        Me.TxtPath.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 329)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(178, 23)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Export Path"
        '
        'TxtPhone
        '
        Me.TxtPhone.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtPhone.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtPhone.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtPhone.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhone.Location = New System.Drawing.Point(223, 262)
        Me.TxtPhone.Name = "TxtPhone"
        Me.TxtPhone.Size = New System.Drawing.Size(157, 26)
        Me.TxtPhone.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 265)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(178, 23)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Phone Number"
        '
        'btnSave
        '
        Me.btnSave.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnSave.Border.Color = System.Drawing.Color.DimGray
        Me.btnSave.Border.ModeOn = True
        Me.btnSave.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSave.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnSave.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.ImageIndex = 0
        Me.btnSave.IsClicked = False
        Me.btnSave.Location = New System.Drawing.Point(16, 372)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(97, 39)
        Me.btnSave.TabIndex = 11
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.DarkViolet
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Purple
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnExit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnExit.ForeColor = System.Drawing.Color.White
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(431, 372)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(99, 39)
        Me.btnExit.TabIndex = 12
        Me.btnExit.Text = "Cancel/Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'CButton1
        '
        Me.CButton1.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.CButton1.Border.Color = System.Drawing.Color.DimGray
        Me.CButton1.Border.ModeOn = True
        Me.CButton1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CButton1.FillColor.FillType = HisabSys.eFillType.Solid
        Me.CButton1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CButton1.ForeColor = System.Drawing.Color.White
        Me.CButton1.ImageIndex = 0
        Me.CButton1.IsClicked = False
        Me.CButton1.Location = New System.Drawing.Point(492, 328)
        Me.CButton1.Name = "CButton1"
        Me.CButton1.Size = New System.Drawing.Size(38, 25)
        Me.CButton1.TabIndex = 25
        Me.CButton1.Text = "..."
        Me.CButton1.UseVisualStyleBackColor = True
        '
        'TxtGstNo
        '
        Me.TxtGstNo.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtGstNo.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtGstNo.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtGstNo.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtGstNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGstNo.Location = New System.Drawing.Point(223, 5)
        Me.TxtGstNo.Name = "TxtGstNo"
        Me.TxtGstNo.Size = New System.Drawing.Size(157, 26)
        Me.TxtGstNo.TabIndex = 0
        '
        'TxtTradeName
        '
        Me.TxtTradeName.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtTradeName.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtTradeName.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtTradeName.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtTradeName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTradeName.Location = New System.Drawing.Point(223, 69)
        Me.TxtTradeName.Name = "TxtTradeName"
        Me.TxtTradeName.Size = New System.Drawing.Size(307, 26)
        Me.TxtTradeName.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 72)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(178, 23)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Trade Name"
        '
        'TxtAddr1
        '
        Me.TxtAddr1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAddr1.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAddr1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtAddr1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtAddr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddr1.Location = New System.Drawing.Point(223, 101)
        Me.TxtAddr1.Name = "TxtAddr1"
        Me.TxtAddr1.Size = New System.Drawing.Size(307, 26)
        Me.TxtAddr1.TabIndex = 3
        '
        'LblAddr1
        '
        Me.LblAddr1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.LblAddr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAddr1.Location = New System.Drawing.Point(12, 104)
        Me.LblAddr1.Name = "LblAddr1"
        Me.LblAddr1.Size = New System.Drawing.Size(178, 23)
        Me.LblAddr1.TabIndex = 29
        Me.LblAddr1.Text = "Address 1"
        '
        'TxtAddress2
        '
        Me.TxtAddress2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtAddress2.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtAddress2.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtAddress2.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress2.Location = New System.Drawing.Point(223, 133)
        Me.TxtAddress2.Name = "TxtAddress2"
        Me.TxtAddress2.Size = New System.Drawing.Size(307, 26)
        Me.TxtAddress2.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(12, 136)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(178, 23)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "Address 2"
        '
        'TxtLocation
        '
        Me.TxtLocation.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtLocation.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtLocation.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtLocation.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLocation.Location = New System.Drawing.Point(223, 165)
        Me.TxtLocation.Name = "TxtLocation"
        Me.TxtLocation.Size = New System.Drawing.Size(307, 26)
        Me.TxtLocation.TabIndex = 5
        '
        'Label14
        '
        Me.Label14.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(12, 168)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(178, 23)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Location"
        '
        'TxtPIN
        '
        Me.TxtPIN.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtPIN.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtPIN.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtPIN.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtPIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPIN.Location = New System.Drawing.Point(223, 197)
        Me.TxtPIN.Name = "TxtPIN"
        Me.TxtPIN.Size = New System.Drawing.Size(157, 26)
        Me.TxtPIN.TabIndex = 6
        '
        'Label15
        '
        Me.Label15.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(12, 197)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(178, 23)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "PIN Code"
        '
        'TxtEmail
        '
        Me.TxtEmail.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtEmail.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtEmail.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtEmail.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmail.Location = New System.Drawing.Point(223, 294)
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.Size = New System.Drawing.Size(307, 26)
        Me.TxtEmail.TabIndex = 9
        '
        'Label16
        '
        Me.Label16.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(12, 297)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(178, 23)
        Me.Label16.TabIndex = 38
        Me.Label16.Text = "Email"
        '
        'frmGstInfo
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
        Me.ClientSize = New System.Drawing.Size(544, 420)
        Me.Controls.Add(Me.TxtEmail)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TxtPIN)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TxtLocation)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TxtAddress2)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TxtAddr1)
        Me.Controls.Add(Me.LblAddr1)
        Me.Controls.Add(Me.TxtTradeName)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxtGstNo)
        Me.Controls.Add(Me.CButton1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.TxtPhone)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TxtPath)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtLoginName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboStateCode)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGstInfo"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Common GST Information"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.CboStateCode, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.TxtLoginName, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.TxtPath, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.TxtPhone, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.Controls.SetChildIndex(Me.btnExit, 0)
        Me.Controls.SetChildIndex(Me.CButton1, 0)
        Me.Controls.SetChildIndex(Me.TxtGstNo, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.TxtTradeName, 0)
        Me.Controls.SetChildIndex(Me.LblAddr1, 0)
        Me.Controls.SetChildIndex(Me.TxtAddr1, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.TxtAddress2, 0)
        Me.Controls.SetChildIndex(Me.Label14, 0)
        Me.Controls.SetChildIndex(Me.TxtLocation, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.TxtPIN, 0)
        Me.Controls.SetChildIndex(Me.Label16, 0)
        Me.Controls.SetChildIndex(Me.TxtEmail, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CboStateCode As HisabSys.Controls.Cbo
    Friend WithEvents Label1 As HisabSys.Controls.Label
    Friend WithEvents Label5 As HisabSys.Controls.Label
    Friend WithEvents Label6 As HisabSys.Controls.Label
    Friend WithEvents TxtLoginName As HisabSys.Controls.TxtBox
    Friend WithEvents TxtPath As HisabSys.Controls.TxtBox
    Friend WithEvents Label10 As HisabSys.Controls.Label
    Friend WithEvents TxtPhone As HisabSys.Controls.TxtBox
    Friend WithEvents Label11 As HisabSys.Controls.Label
    Friend WithEvents btnSave As HisabSys.Controls.CButton
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents CButton1 As HisabSys.Controls.CButton
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TxtGstNo As HisabSys.Controls.TxtBox
    Friend WithEvents TxtTradeName As HisabSys.Controls.TxtBox
    Friend WithEvents Label12 As HisabSys.Controls.Label
    Friend WithEvents TxtAddr1 As HisabSys.Controls.TxtBox
    Friend WithEvents LblAddr1 As HisabSys.Controls.Label
    Friend WithEvents TxtAddress2 As HisabSys.Controls.TxtBox
    Friend WithEvents Label13 As HisabSys.Controls.Label
    Friend WithEvents TxtLocation As HisabSys.Controls.TxtBox
    Friend WithEvents Label14 As HisabSys.Controls.Label
    Friend WithEvents TxtPIN As HisabSys.Controls.TxtBox
    Friend WithEvents Label15 As HisabSys.Controls.Label
    Friend WithEvents TxtEmail As HisabSys.Controls.TxtBox
    Friend WithEvents Label16 As HisabSys.Controls.Label
End Class
End Namespace
