Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MonthPicker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MonthPicker))
        Me.dtExpDt = New HisabSys.Controls.TxtBoxMYr()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.btnExit = New HisabSys.Controls.xButton()
        Me.SuspendLayout()
        '
        'dtExpDt
        '
        CType(Me.dtExpDt.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.dtExpDt.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.Solid
        Me.dtExpDt.CenturyBySystem = False
        Me.dtExpDt.CenturyOn = True
        Me.dtExpDt.DefaultValue = New Date(2015, 4, 9, 0, 0, 0, 0)
        Me.dtExpDt.EntryRange.DateMax = New Date(CType(0, Long))
        Me.dtExpDt.EntryRange.DateMin = New Date(CType(0, Long))
        Me.dtExpDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtExpDt.Location = New System.Drawing.Point(197, 12)
        Me.dtExpDt.Name = "dtExpDt"
        Me.dtExpDt.Size = New System.Drawing.Size(82, 29)
        Me.dtExpDt.StatusBarText.StatusBarText = Nothing
        Me.dtExpDt.TabIndex = 0
        Me.dtExpDt.Text = "__/____"
        Me.dtExpDt.Value = "null"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(178, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Select Month and Year"
        '
        'btnExit
        '
        Me.btnExit.BackColorOfGp = System.Drawing.Color.Violet
        CType(Me.btnExit.Border, HisabSys.BorderCustomOnlyManager).BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnExit.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnExit.Corners.All = CType(0S, Short)
        Me.btnExit.Corners.LowerLeft = CType(0S, Short)
        Me.btnExit.Corners.LowerRight = CType(0S, Short)
        Me.btnExit.Corners.UpperLeft = CType(0S, Short)
        Me.btnExit.Corners.UpperRight = CType(0S, Short)
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnExit.ForeColor = System.Drawing.Color.White
        Me.btnExit.Location = New System.Drawing.Point(110, 69)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(67, 28)
        Me.btnExit.TabIndex = 1
        Me.btnExit.Text = "OK"
        '
        'MonthPicker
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
        Me.ClientSize = New System.Drawing.Size(294, 105)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtExpDt)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MonthPicker"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Month"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.dtExpDt, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.btnExit, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dtExpDt As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents btnExit As HisabSys.Controls.xButton
End Class
End Namespace
