Namespace HisabGST

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocuments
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocuments))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.txtTitle = New HisabSys.Controls.TxtBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnBrowFile = New HisabSys.Controls.CButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnClear = New HisabSys.Controls.CButton()
        Me.btnDownload = New HisabSys.Controls.CButton()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.HideCloseBoxOnAEM = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 373)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 24)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Title"
        '
        'txtTitle
        '
        Me.txtTitle.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTitle.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtTitle.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtTitle.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtTitle.Location = New System.Drawing.Point(66, 369)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(396, 29)
        Me.txtTitle.StatusBarText.StatusBarText = Nothing
        Me.txtTitle.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Location = New System.Drawing.Point(12, 478)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(452, 37)
        Me.Panel1.TabIndex = 2
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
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
        Me.btnExit.Location = New System.Drawing.Point(363, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnDelete.Border.Color = System.Drawing.Color.DimGray
        Me.btnDelete.Border.ModeOn = True
        Me.btnDelete.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDelete.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnDelete.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = False
        Me.btnDelete.Location = New System.Drawing.Point(273, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(87, 33)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "De&lete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnEdit.Border.Color = System.Drawing.Color.DimGray
        Me.btnEdit.Border.ModeOn = True
        Me.btnEdit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnEdit.FillColor.FillColorB = System.Drawing.Color.LightSteelBlue
        Me.btnEdit.FillColor.FillColorC = System.Drawing.Color.RoyalBlue
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnEdit.ForeColor = System.Drawing.Color.Black
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = False
        Me.btnEdit.Location = New System.Drawing.Point(183, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 33)
        Me.btnEdit.TabIndex = 0
        Me.btnEdit.Text = "&Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnAdd.Border.Color = System.Drawing.Color.DimGray
        Me.btnAdd.Border.ModeOn = True
        Me.btnAdd.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnAdd.FillColor.FillColorB = System.Drawing.Color.YellowGreen
        Me.btnAdd.FillColor.FillColorC = System.Drawing.Color.LimeGreen
        Me.btnAdd.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnAdd.ForeColor = System.Drawing.Color.Black
        Me.btnAdd.ImageIndex = 0
        Me.btnAdd.IsClicked = False
        Me.btnAdd.Location = New System.Drawing.Point(93, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(87, 33)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnPrint.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillColorB = System.Drawing.Color.Silver
        Me.btnPrint.FillColor.FillColorC = System.Drawing.Color.RosyBrown
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnPrint.ForeColor = System.Drawing.Color.Black
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(3, 2)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(87, 33)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.Text = "P&rint"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(12, 442)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 21
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnBrowFile
        '
        Me.btnBrowFile.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnBrowFile.Border.Color = System.Drawing.Color.DimGray
        Me.btnBrowFile.Border.ModeOn = True
        Me.btnBrowFile.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnBrowFile.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnBrowFile.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnBrowFile.ForeColor = System.Drawing.Color.White
        Me.btnBrowFile.ImageIndex = 0
        Me.btnBrowFile.IsClicked = False
        Me.btnBrowFile.Location = New System.Drawing.Point(326, 402)
        Me.btnBrowFile.Name = "btnBrowFile"
        Me.btnBrowFile.Size = New System.Drawing.Size(138, 33)
        Me.btnBrowFile.TabIndex = 0
        Me.btnBrowFile.Text = "Select a Picture"
        Me.btnBrowFile.UseVisualStyleBackColor = True
        Me.btnBrowFile.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(450, 356)
        Me.PictureBox1.TabIndex = 24
        Me.PictureBox1.TabStop = False
        '
        'btnClear
        '
        Me.btnClear.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnClear.Border.Color = System.Drawing.Color.DimGray
        Me.btnClear.Border.ModeOn = True
        Me.btnClear.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnClear.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnClear.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnClear.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnClear.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.ForeColor = System.Drawing.Color.Black
        Me.btnClear.ImageIndex = 0
        Me.btnClear.IsClicked = False
        Me.btnClear.Location = New System.Drawing.Point(326, 442)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(138, 33)
        Me.btnClear.TabIndex = 25
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        Me.btnClear.Visible = False
        '
        'btnDownload
        '
        Me.btnDownload.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnDownload.Border.Color = System.Drawing.Color.DimGray
        Me.btnDownload.Border.ModeOn = True
        Me.btnDownload.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDownload.FillColor.FillColorB = System.Drawing.Color.OliveDrab
        Me.btnDownload.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnDownload.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnDownload.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnDownload.ForeColor = System.Drawing.Color.White
        Me.btnDownload.ImageIndex = 0
        Me.btnDownload.IsClicked = False
        Me.btnDownload.Location = New System.Drawing.Point(12, 402)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(138, 33)
        Me.btnDownload.TabIndex = 26
        Me.btnDownload.Text = "Download Picture"
        Me.btnDownload.UseVisualStyleBackColor = True
        Me.btnDownload.Visible = False
        '
        'frmDocuments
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
        Me.ClientSize = New System.Drawing.Size(472, 521)
        Me.Controls.Add(Me.btnDownload)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnBrowFile)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtTitle)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.BelowHisabMenuBar
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDocuments"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Documents"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.txtTitle, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.btnBrowFile, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.btnClear, 0)
        Me.Controls.SetChildIndex(Me.btnDownload, 0)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTitle As HisabSys.Controls.TxtBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnBrowFile As HisabSys.Controls.CButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnClear As HisabSys.Controls.CButton
    Friend WithEvents btnDownload As HisabSys.Controls.CButton
End Class
End Namespace
