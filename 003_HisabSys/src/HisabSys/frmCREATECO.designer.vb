Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCREATECO
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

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

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCREATECO))
		Me.XPanel2 = New HisabSys.Controls.Panel
		Me.btnCreateBaro = New HisabSys.Controls.xButton
		Me.btnExit = New HisabSys.Controls.CButton
		Me.btnAdd = New HisabSys.Controls.CButton
		Me.XPanel1 = New HisabSys.Controls.Panel
		Me.ProgressThread1 = new ProgressThread
		Me.chkEditCompany = New HisabSys.Controls.ChkBox
		Me.dtClosing1 = New HisabSys.Controls.DateTimePicker
		Me.LblAdv11 = New HisabSys.Controls.Label
		Me.dtOpening1 = New HisabSys.Controls.DateTimePicker
		Me.LblAdv10 = New HisabSys.Controls.Label
		Me.txtCO_NM1 = New HisabSys.Controls.TxtBoxHint
		Me.LblAdv4 = New HisabSys.Controls.Label
		Me.XPanel2.SuspendLayout()
		Me.XPanel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'XPanel2
		'
		Me.XPanel2.BackColor = System.Drawing.Color.DarkSeaGreen
		Me.XPanel2.Background.FillColor.FillColor = System.Drawing.Color.Empty
		Me.XPanel2.Background.FillColor.FillColorB = System.Drawing.Color.YellowGreen
		Me.XPanel2.Background.FillColor.FillColorC = System.Drawing.Color.ForestGreen
		Me.XPanel2.Background.FillColor.FillType = eFillType.GradientLinear
		Me.XPanel2.Background.FillColor.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
		Me.XPanel2.Controls.Add(Me.btnCreateBaro)
		Me.XPanel2.Controls.Add(Me.btnExit)
		Me.XPanel2.Controls.Add(Me.btnAdd)
		Me.XPanel2.Corners.All = 0
		Me.XPanel2.Corners.LowerLeft = 0
		Me.XPanel2.Corners.LowerRight = 0
		Me.XPanel2.Corners.UpperLeft = 0
		Me.XPanel2.Corners.UpperRight = 0
		Me.XPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.XPanel2.Location = New System.Drawing.Point(0, 422)
		Me.XPanel2.Name = "XPanel2"
		Me.XPanel2.Size = New System.Drawing.Size(450, 52)
		Me.XPanel2.TabIndex = 1
		'
		'btnCreateBaro
		'
		Me.btnCreateBaro.BackColorOfGp = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.btnCreateBaro.ColorBoxColor = System.Drawing.Color.Empty
		Me.btnCreateBaro.Corners.All = CType(2, Short)
		Me.btnCreateBaro.Corners.LowerLeft = CType(2, Short)
		Me.btnCreateBaro.Corners.LowerRight = CType(2, Short)
		Me.btnCreateBaro.Corners.UpperLeft = CType(2, Short)
		Me.btnCreateBaro.Corners.UpperRight = CType(2, Short)
		Me.btnCreateBaro.FillColor.FillColor = System.Drawing.Color.Empty
		Me.btnCreateBaro.FillColor.FillType = eFillType.Solid
		Me.btnCreateBaro.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
		Me.btnCreateBaro.ForeColor = System.Drawing.Color.White
		Me.btnCreateBaro.Location = New System.Drawing.Point(16, 13)
		Me.btnCreateBaro.Name = "btnCreateBaro"
		Me.btnCreateBaro.Size = New System.Drawing.Size(90, 26)
		Me.btnCreateBaro.TabIndex = 137
		Me.btnCreateBaro.Text = "Create"
		Me.btnCreateBaro.Visible = False
		'
		'btnExit
		'
		Me.btnExit.Border.Color = System.Drawing.Color.Gray
		Me.btnExit.Border.ModeOn = True
		Me.btnExit.Corners.All = CType(0, Short)
		Me.btnExit.Corners.LowerLeft = CType(0, Short)
		Me.btnExit.Corners.LowerRight = CType(0, Short)
		Me.btnExit.Corners.UpperLeft = CType(0, Short)
		Me.btnExit.Corners.UpperRight = CType(0, Short)
		Me.btnExit.FillColor.FillColor = System.Drawing.SystemColors.Control
		Me.btnExit.FillColor.FillType = eFillType.GradientLinear
		Me.btnExit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
		Me.btnExit.ForeColor = System.Drawing.Color.White
		Me.btnExit.ImageIndex = 0
		Me.btnExit.IsClicked = False
		Me.btnExit.Location = New System.Drawing.Point(347, 10)
		Me.btnExit.Name = "btnExit"
		Me.btnExit.Size = New System.Drawing.Size(86, 31)
		Me.btnExit.TabIndex = 1
		Me.btnExit.Text = "Exit"
		'
		'btnAdd
		'
		Me.btnAdd.Border.Color = System.Drawing.Color.Gray
		Me.btnAdd.Border.ModeOn = True
		Me.btnAdd.Corners.All = CType(0, Short)
		Me.btnAdd.Corners.LowerLeft = CType(0, Short)
		Me.btnAdd.Corners.LowerRight = CType(0, Short)
		Me.btnAdd.Corners.UpperLeft = CType(0, Short)
		Me.btnAdd.Corners.UpperRight = CType(0, Short)
		Me.btnAdd.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.[Green]
		Me.btnAdd.FillColor.FillColor = System.Drawing.SystemColors.Control
		Me.btnAdd.FillColor.FillColorA = System.Drawing.Color.PaleGreen
		Me.btnAdd.FillColor.FillColorB = System.Drawing.Color.ForestGreen
		Me.btnAdd.FillColor.FillColorC = System.Drawing.Color.DarkGreen
		Me.btnAdd.FillColor.FillType = eFillType.GradientLinear
		Me.btnAdd.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
		Me.btnAdd.ForeColor = System.Drawing.Color.White
		Me.btnAdd.ImageIndex = 0
		Me.btnAdd.IsClicked = False
		Me.btnAdd.Location = New System.Drawing.Point(251, 10)
		Me.btnAdd.Name = "btnAdd"
		Me.btnAdd.Size = New System.Drawing.Size(86, 31)
		Me.btnAdd.TabIndex = 0
		Me.btnAdd.Text = "&Create"
		'
		'XPanel1
		'
		Me.XPanel1.BackColor = System.Drawing.Color.Transparent
		Me.XPanel1.Background.FillColor.FillColor = System.Drawing.Color.Empty
		Me.XPanel1.Background.FillColor.FillColorB = System.Drawing.Color.SkyBlue
		Me.XPanel1.Background.FillColor.FillColorC = System.Drawing.Color.PowderBlue
		Me.XPanel1.Background.FillColor.FillType = eFillType.GradientLinear
		Me.XPanel1.Background.FillColor.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
		Me.XPanel1.Border.BorderStyle = eBorderStyle.Custom
		Me.XPanel1.Controls.Add(Me.ProgressThread1)
		Me.XPanel1.Controls.Add(Me.chkEditCompany)
		Me.XPanel1.Controls.Add(Me.dtClosing1)
		Me.XPanel1.Controls.Add(Me.LblAdv11)
		Me.XPanel1.Controls.Add(Me.dtOpening1)
		Me.XPanel1.Controls.Add(Me.LblAdv10)
		Me.XPanel1.Controls.Add(Me.txtCO_NM1)
		Me.XPanel1.Controls.Add(Me.LblAdv4)
		Me.XPanel1.Location = New System.Drawing.Point(12, 12)
		Me.XPanel1.Name = "XPanel1"
		Me.XPanel1.Size = New System.Drawing.Size(426, 404)
		Me.XPanel1.TabIndex = 0
		'
		'ProgressThread1
		'
		Me.ProgressThread1.AutoScrollMargin = New System.Drawing.Size(0, 0)
		Me.ProgressThread1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
		Me.ProgressThread1.BackColor = System.Drawing.Color.Transparent
		Me.ProgressThread1.Location = New System.Drawing.Point(28, 333)
		Me.ProgressThread1.Name = "ProgressThread1"
		Me.ProgressThread1.Size = New System.Drawing.Size(370, 50)
		Me.ProgressThread1.TabIndex = 136
		Me.ProgressThread1.TabStop = False
		Me.ProgressThread1.Visible = False
		'
		'chkEditCompany
		'
		Me.chkEditCompany.AutoSize = True
		Me.chkEditCompany.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkEditCompany.Location = New System.Drawing.Point(24, 302)
		Me.chkEditCompany.Name = "chkEditCompany"
		Me.chkEditCompany.Size = New System.Drawing.Size(165, 18)
		Me.chkEditCompany.TabIndex = 63
		Me.chkEditCompany.Text = "Edit company information"
		Me.chkEditCompany.TextForNormal = "Edit company information"
		Me.chkEditCompany.UseVisualStyleBackColor = True
		'
		'dtClosing1
		'
		Me.dtClosing1.AEM.Support = eAEMSupport.NoSupport
		Me.dtClosing1.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dtClosing1.CalendarForeColor = System.Drawing.SystemColors.ControlText
		Me.dtClosing1.CalendarMonthBackground = System.Drawing.SystemColors.Window
		Me.dtClosing1.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
		Me.dtClosing1.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.dtClosing1.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
		Me.dtClosing1.CustomFormat = "dd/MM/yy"
		Me.dtClosing1.DefaultValue = New Date(2014, 8, 11, 0, 0, 0, 0)
		Me.dtClosing1.DisabledColors.BackColor = System.Drawing.Color.Gainsboro
		Me.dtClosing1.Enabled = False
		Me.dtClosing1.EntryRange.MaxValue = New Date(CType(0, Long))
		Me.dtClosing1.EntryRange.MinValue = New Date(CType(0, Long))
		Me.dtClosing1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dtClosing1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtClosing1.Location = New System.Drawing.Point(301, 74)
		Me.dtClosing1.Name = "dtClosing1"
		Me.dtClosing1.Options.NoDelKeySupport = True
		Me.dtClosing1.Size = New System.Drawing.Size(102, 22)
		Me.dtClosing1.TabIndex = 5
		Me.dtClosing1.Value = New Date(2011, 3, 17, 20, 4, 13, 843)
		Me.dtClosing1.Value2 = New Date(2011, 3, 17, 20, 4, 13, 843)
		'
		'LblAdv11
		'
		Me.LblAdv11.AutoSize = True
		Me.LblAdv11.FillColor.FillColor = System.Drawing.Color.Empty
		Me.LblAdv11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblAdv11.Location = New System.Drawing.Point(201, 77)
		Me.LblAdv11.Name = "LblAdv11"
		Me.LblAdv11.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
		Me.LblAdv11.Size = New System.Drawing.Size(91, 15)
		Me.LblAdv11.StatusBarText.StatusBarText = Nothing
		Me.LblAdv11.TabIndex = 4
		Me.LblAdv11.Text = "Closing Date"
		'
		'dtOpening1
		'
		Me.dtOpening1.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dtOpening1.CalendarForeColor = System.Drawing.SystemColors.ControlText
		Me.dtOpening1.CalendarMonthBackground = System.Drawing.SystemColors.Window
		Me.dtOpening1.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
		Me.dtOpening1.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.dtOpening1.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
		Me.dtOpening1.CustomFormat = "dd/MM/yy"
		Me.dtOpening1.DefaultValue = New Date(2014, 8, 11, 0, 0, 0, 0)
		Me.dtOpening1.DisabledColors.BackColor = System.Drawing.Color.Gainsboro
		Me.dtOpening1.EntryRange.MaxValue = New Date(CType(0, Long))
		Me.dtOpening1.EntryRange.MinValue = New Date(CType(0, Long))
		Me.dtOpening1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dtOpening1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtOpening1.Location = New System.Drawing.Point(301, 47)
		Me.dtOpening1.Name = "dtOpening1"
		Me.dtOpening1.Options.NoDelKeySupport = True
		Me.dtOpening1.Size = New System.Drawing.Size(102, 22)
		Me.dtOpening1.TabIndex = 3
		Me.dtOpening1.Value = New Date(2011, 3, 17, 20, 4, 13, 843)
		Me.dtOpening1.Value2 = New Date(2011, 3, 17, 20, 4, 13, 843)
		'
		'LblAdv10
		'
		Me.LblAdv10.AutoSize = True
		Me.LblAdv10.FillColor.FillColor = System.Drawing.Color.Empty
		Me.LblAdv10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblAdv10.Location = New System.Drawing.Point(200, 49)
		Me.LblAdv10.Name = "LblAdv10"
		Me.LblAdv10.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
		Me.LblAdv10.Size = New System.Drawing.Size(97, 15)
		Me.LblAdv10.StatusBarText.StatusBarText = Nothing
		Me.LblAdv10.TabIndex = 2
		Me.LblAdv10.Text = "Opening Date"
		'
		'txtCO_NM1
		'
		Me.txtCO_NM1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
		Me.txtCO_NM1.Calculator.FillColor.FillType = eFillType.GradientLinear
		Me.txtCO_NM1.EntryRange.DateMax = New Date(CType(0, Long))
		Me.txtCO_NM1.EntryRange.DateMin = New Date(CType(0, Long))
		Me.txtCO_NM1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCO_NM1.HintDetails.HintText = "Company name"
		Me.txtCO_NM1.Location = New System.Drawing.Point(75, 19)
		Me.txtCO_NM1.Name = "txtCO_NM1"
		Me.txtCO_NM1.Size = New System.Drawing.Size(328, 22)
		Me.txtCO_NM1.StatusBarText.StatusBarText = Nothing
		Me.txtCO_NM1.TabIndex = 1
		Me.txtCO_NM1.TextSelectionType.SelectionType = TextSelectionType.eTextSelectTyp.ExactOrFull
		'
		'LblAdv4
		'
		Me.LblAdv4.AutoSize = True
		Me.LblAdv4.FillColor.FillColor = System.Drawing.Color.Empty
		Me.LblAdv4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblAdv4.Location = New System.Drawing.Point(24, 22)
		Me.LblAdv4.Name = "LblAdv4"
		Me.LblAdv4.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
		Me.LblAdv4.Size = New System.Drawing.Size(50, 15)
		Me.LblAdv4.StatusBarText.StatusBarText = Nothing
		Me.LblAdv4.TabIndex = 0
		Me.LblAdv4.Text = "Name"
		'
		'frmCREATECO
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
		Me.Border.InnerBorderCorners.All = CType(0, Short)
		Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
		Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
		Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
		Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
		Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
		Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
		Me.ClientSize = New System.Drawing.Size(450, 474)
		Me.Controls.Add(Me.XPanel2)
		Me.Controls.Add(Me.XPanel1)
		Me.FillColor.FillColor = System.Drawing.Color.Empty
		Me.HisabForm.CloseButtonDisabled = True
		Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"),System.Drawing.Image)
		Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"),System.Drawing.Image)
		Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"),System.Drawing.Image)
		Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"),System.Drawing.Image)
		Me.HisabForm.StartPosition = eFormPosition.Center
		Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
		Me.Name = "frmCREATECO"
		Me.Opacity = 1.0R
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "CREATE NEW COMPANY"
		Me.Controls.SetChildIndex(Me.XPanel1, 0)
		Me.Controls.SetChildIndex(Me.XPanel2, 0)
		Me.XPanel2.ResumeLayout(false)
		Me.XPanel1.ResumeLayout(false)
		Me.XPanel1.PerformLayout
		Me.ResumeLayout(false)

End Sub
	Friend WithEvents XPanel1 As HisabSys.Controls.Panel
	Friend WithEvents XPanel2 As HisabSys.Controls.Panel
	Friend WithEvents btnExit As HisabSys.Controls.CButton
	Friend WithEvents btnAdd As HisabSys.Controls.CButton
	Friend WithEvents txtCO_NM1 As HisabSys.Controls.TxtBoxHint
	Friend WithEvents LblAdv4 As HisabSys.Controls.Label
	Friend WithEvents dtOpening1 As HisabSys.Controls.DateTimePicker
	Friend WithEvents LblAdv10 As HisabSys.Controls.Label
	Friend WithEvents dtClosing1 As HisabSys.Controls.DateTimePicker
	Friend WithEvents LblAdv11 As HisabSys.Controls.Label
	Friend WithEvents chkEditCompany As HisabSys.Controls.ChkBox
	Friend WithEvents ProgressThread1 As ProgressThread
	Friend WithEvents btnCreateBaro As HisabSys.Controls.xButton
#End Region

End Class
End Namespace
