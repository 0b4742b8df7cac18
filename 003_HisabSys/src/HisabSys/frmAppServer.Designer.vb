Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAppServer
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
        Dim FocalPoints1 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints2 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints3 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints4 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints5 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints6 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints7 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints8 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints9 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints10 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints11 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints12 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints13 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAppServer))
        Me.Label1 = New HisabSys.Controls.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New HisabSys.Controls.Label()
        Me.Label3 = New HisabSys.Controls.Label()
        Me.btnFolder = New HisabSys.Controls.xButton()
        Me.lblFolder = New HisabSys.Controls.Label()
        Me.Label4 = New HisabSys.Controls.Label()
        Me.btnSave = New HisabSys.Controls.CButton()
        Me.btnRemove = New HisabSys.Controls.CButton()
        Me.Label5 = New HisabSys.Controls.Label()
        Me.Label6 = New HisabSys.Controls.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Corners.All = CType(0, Short)
        Me.Label1.Corners.LowerLeft = CType(0, Short)
        Me.Label1.Corners.LowerRight = CType(0, Short)
        Me.Label1.Corners.UpperLeft = CType(0, Short)
        Me.Label1.Corners.UpperRight = CType(0, Short)
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints1.CenterPtX = 0.5!
        FocalPoints1.CenterPtY = 0.5!
        FocalPoints1.FocusPtX = 0!
        FocalPoints1.FocusPtY = 0!
        Me.Label1.FillColor.FocalPoints = FocalPoints1
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Gold
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 18)
        Me.Label1.StatusBarText.StatusBarText = Nothing
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "App Server"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(40, 77)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.Corners.All = CType(0, Short)
        Me.Label2.Corners.LowerLeft = CType(0, Short)
        Me.Label2.Corners.LowerRight = CType(0, Short)
        Me.Label2.Corners.UpperLeft = CType(0, Short)
        Me.Label2.Corners.UpperRight = CType(0, Short)
        Me.Label2.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints2.CenterPtX = 0.5!
        FocalPoints2.CenterPtY = 0.5!
        FocalPoints2.FocusPtX = 0!
        FocalPoints2.FocusPtY = 0!
        Me.Label2.FillColor.FocalPoints = FocalPoints2
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(25, 398)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(327, 17)
        Me.Label2.StatusBarText.StatusBarText = Nothing
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Product Name, v"
        '
        'Label3
        '
        Me.Label3.Corners.All = CType(0, Short)
        Me.Label3.Corners.LowerLeft = CType(0, Short)
        Me.Label3.Corners.LowerRight = CType(0, Short)
        Me.Label3.Corners.UpperLeft = CType(0, Short)
        Me.Label3.Corners.UpperRight = CType(0, Short)
        Me.Label3.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints3.CenterPtX = 0.5!
        FocalPoints3.CenterPtY = 0.5!
        FocalPoints3.FocusPtX = 0!
        FocalPoints3.FocusPtY = 0!
        Me.Label3.FillColor.FocalPoints = FocalPoints3
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 155)
        Me.Label3.Name = "Label3"
        Me.Label3.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label3.RotateAngle = -90
        Me.Label3.Size = New System.Drawing.Size(14, 257)
        Me.Label3.StatusBarText.StatusBarText = Nothing
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Copyright"
        Me.Label3.Visible = False
        '
        'btnFolder
        '
        Me.btnFolder.BackColor = System.Drawing.Color.Transparent
        Me.btnFolder.BackColorOfGp = System.Drawing.Color.RoyalBlue
        Me.btnFolder.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnFolder.Corners.All = CType(2, Short)
        Me.btnFolder.Corners.LowerLeft = CType(2, Short)
        Me.btnFolder.Corners.LowerRight = CType(2, Short)
        Me.btnFolder.Corners.UpperLeft = CType(2, Short)
        Me.btnFolder.Corners.UpperRight = CType(2, Short)
        Me.btnFolder.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFolder.FillColor.FillType = HisabSys.eFillType.Solid
        FocalPoints4.CenterPtX = 0.5!
        FocalPoints4.CenterPtY = 0.5!
        FocalPoints4.FocusPtX = 0!
        FocalPoints4.FocusPtY = 0!
        Me.btnFolder.FillColor.FocalPoints = FocalPoints4
        Me.btnFolder.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnFolder.ForeColor = System.Drawing.Color.White
        Me.btnFolder.Location = New System.Drawing.Point(606, 171)
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Shape = HisabSys.ZENVAREX.eShape.Ellipse
        Me.btnFolder.Size = New System.Drawing.Size(23, 26)
        Me.btnFolder.TabIndex = 97
        Me.btnFolder.Text = "..."
        '
        'lblFolder
        '
        Me.lblFolder.AutoEllipsis = True
        Me.lblFolder.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.lblFolder.Border.Color = System.Drawing.Color.SteelBlue
        Me.lblFolder.Corners.All = CType(0, Short)
        Me.lblFolder.Corners.LowerLeft = CType(0, Short)
        Me.lblFolder.Corners.LowerRight = CType(0, Short)
        Me.lblFolder.Corners.UpperLeft = CType(0, Short)
        Me.lblFolder.Corners.UpperRight = CType(0, Short)
        Me.lblFolder.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints5.CenterPtX = 0.5!
        FocalPoints5.CenterPtY = 0.5!
        FocalPoints5.FocusPtX = 0!
        FocalPoints5.FocusPtY = 0!
        Me.lblFolder.FillColor.FocalPoints = FocalPoints5
        Me.lblFolder.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblFolder.Location = New System.Drawing.Point(40, 175)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(563, 22)
        Me.lblFolder.StatusBarText.StatusBarText = Nothing
        Me.lblFolder.TabIndex = 98
        Me.lblFolder.Text = "lblFolder"
        Me.lblFolder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFolder.TextOffset = New System.Drawing.Point(2, 0)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Corners.All = CType(0, Short)
        Me.Label4.Corners.LowerLeft = CType(0, Short)
        Me.Label4.Corners.LowerRight = CType(0, Short)
        Me.Label4.Corners.UpperLeft = CType(0, Short)
        Me.Label4.Corners.UpperRight = CType(0, Short)
        Me.Label4.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints6.CenterPtX = 0.5!
        FocalPoints6.CenterPtY = 0.5!
        FocalPoints6.FocusPtX = 0!
        FocalPoints6.FocusPtY = 0!
        Me.Label4.FillColor.FocalPoints = FocalPoints6
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(40, 156)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 13)
        Me.Label4.StatusBarText.StatusBarText = Nothing
        Me.Label4.TabIndex = 99
        Me.Label4.Text = "Application Server Path:"
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.White
        Me.btnSave.Border.Color = System.Drawing.Color.DimGray
        Me.btnSave.Border.ModeOn = True
        Me.btnSave.Corners.All = CType(0, Short)
        Me.btnSave.Corners.LowerLeft = CType(0, Short)
        Me.btnSave.Corners.LowerRight = CType(0, Short)
        Me.btnSave.Corners.UpperLeft = CType(0, Short)
        Me.btnSave.Corners.UpperRight = CType(0, Short)
        Me.btnSave.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnSave.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSave.FillColor.FillColorA = System.Drawing.Color.YellowGreen
        Me.btnSave.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnSave.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnSave.FillColor.FillType = HisabSys.eFillType.GradientLinear
        FocalPoints7.CenterPtX = 0.5!
        FocalPoints7.CenterPtY = 0.5!
        FocalPoints7.FocusPtX = 0!
        FocalPoints7.FocusPtY = 0!
        Me.btnSave.FillColor.FocalPoints = FocalPoints7
        Me.btnSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.ImageIndex = 0
        Me.btnSave.IsClicked = False
        Me.btnSave.Location = New System.Drawing.Point(457, 202)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(70, 25)
        Me.btnSave.TabIndex = 102
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnRemove
        '
        Me.btnRemove.BackColor = System.Drawing.Color.White
        Me.btnRemove.Border.Color = System.Drawing.Color.DimGray
        Me.btnRemove.Border.ModeOn = True
        Me.btnRemove.Corners.All = CType(0, Short)
        Me.btnRemove.Corners.LowerLeft = CType(0, Short)
        Me.btnRemove.Corners.LowerRight = CType(0, Short)
        Me.btnRemove.Corners.UpperLeft = CType(0, Short)
        Me.btnRemove.Corners.UpperRight = CType(0, Short)
        Me.btnRemove.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Red
        Me.btnRemove.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnRemove.FillColor.FillColorA = System.Drawing.Color.Crimson
        Me.btnRemove.FillColor.FillColorB = System.Drawing.Color.Red
        Me.btnRemove.FillColor.FillColorC = System.Drawing.Color.Maroon
        Me.btnRemove.FillColor.FillType = HisabSys.eFillType.GradientLinear
        FocalPoints8.CenterPtX = 0.5!
        FocalPoints8.CenterPtY = 0.5!
        FocalPoints8.FocusPtX = 0!
        FocalPoints8.FocusPtY = 0!
        Me.btnRemove.FillColor.FocalPoints = FocalPoints8
        Me.btnRemove.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.ForeColor = System.Drawing.Color.White
        Me.btnRemove.ImageIndex = 0
        Me.btnRemove.IsClicked = False
        Me.btnRemove.Location = New System.Drawing.Point(532, 202)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(70, 25)
        Me.btnRemove.TabIndex = 103
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Corners.All = CType(0, Short)
        Me.Label5.Corners.LowerLeft = CType(0, Short)
        Me.Label5.Corners.LowerRight = CType(0, Short)
        Me.Label5.Corners.UpperLeft = CType(0, Short)
        Me.Label5.Corners.UpperRight = CType(0, Short)
        Me.Label5.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints9.CenterPtX = 0.5!
        FocalPoints9.CenterPtY = 0.5!
        FocalPoints9.FocusPtX = 0!
        FocalPoints9.FocusPtY = 0!
        Me.Label5.FillColor.FocalPoints = FocalPoints9
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(40, 309)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.StatusBarText.StatusBarText = Nothing
        Me.Label5.TabIndex = 104
        Me.Label5.Text = "Currently run from:"
        '
        'Label6
        '
        Me.Label6.AutoEllipsis = True
        Me.Label6.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label6.Border.Color = System.Drawing.Color.DarkKhaki
        Me.Label6.Corners.All = CType(0, Short)
        Me.Label6.Corners.LowerLeft = CType(0, Short)
        Me.Label6.Corners.LowerRight = CType(0, Short)
        Me.Label6.Corners.UpperLeft = CType(0, Short)
        Me.Label6.Corners.UpperRight = CType(0, Short)
        Me.Label6.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label6.FillColor.FillColorA = System.Drawing.Color.BurlyWood
        Me.Label6.FillColor.FillColorB = System.Drawing.Color.Khaki
        Me.Label6.FillColor.FillColorC = System.Drawing.Color.Tan
        Me.Label6.FillColor.FillType = HisabSys.eFillType.GradientLinear
        FocalPoints10.CenterPtX = 0.5!
        FocalPoints10.CenterPtY = 0.5!
        FocalPoints10.FocusPtX = 0!
        FocalPoints10.FocusPtY = 0!
        Me.Label6.FillColor.FocalPoints = FocalPoints10
        Me.Label6.FillColor.LinearBrushType = HisabSys.eLinearBrushType.GradientRotation
        Me.Label6.FillColor.LinearRotation = 45.0!
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Firebrick
        Me.Label6.Location = New System.Drawing.Point(40, 327)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(563, 22)
        Me.Label6.StatusBarText.StatusBarText = Nothing
        Me.Label6.TabIndex = 105
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label6.TextOffset = New System.Drawing.Point(2, 0)
        '
        'frmAppServer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.Border.Corners.All = CType(0, Short)
        Me.Border.Corners.LowerLeft = CType(0, Short)
        Me.Border.Corners.LowerRight = CType(0, Short)
        Me.Border.Corners.UpperLeft = CType(0, Short)
        Me.Border.Corners.UpperRight = CType(0, Short)
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints11.CenterPtX = 0.5!
        FocalPoints11.CenterPtY = 0.5!
        FocalPoints11.FocusPtX = 0!
        FocalPoints11.FocusPtY = 0!
        Me.Border.FillColor.FocalPoints = FocalPoints11
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderLocation = New System.Drawing.Point(6, 30)
        Me.Border.InnerBorderModeOn = True
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(6, 6)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints12.CenterPtX = 0.5!
        FocalPoints12.CenterPtY = 0.5!
        FocalPoints12.FocusPtX = 0!
        FocalPoints12.FocusPtY = 0!
        Me.Border.InnerFillColor.FocalPoints = FocalPoints12
        Me.Border.ModeOn = True
        Me.ClientSize = New System.Drawing.Size(645, 420)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblFolder)
        Me.Controls.Add(Me.btnFolder)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints13.CenterPtX = 0.5!
        FocalPoints13.CenterPtY = 0.5!
        FocalPoints13.FocusPtX = 0!
        FocalPoints13.FocusPtY = 0!
        Me.FillColor.FocalPoints = FocalPoints13
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.BoxRightOffset = New System.Drawing.Point(6, 0)
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAppServer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmAppServer"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.btnFolder, 0)
        Me.Controls.SetChildIndex(Me.lblFolder, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.Controls.SetChildIndex(Me.btnRemove, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Controls.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As Controls.Label
    Friend WithEvents Label3 As Controls.Label
    Friend WithEvents btnFolder As Controls.xButton
    Friend WithEvents lblFolder As Controls.Label
    Friend WithEvents Label4 As Controls.Label
    Friend WithEvents btnSave As Controls.CButton
    Friend WithEvents btnRemove As Controls.CButton
    Friend WithEvents Label5 As Controls.Label
    Friend WithEvents Label6 As Controls.Label
End Class
End Namespace
