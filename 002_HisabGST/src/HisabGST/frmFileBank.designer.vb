Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileBank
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFileBank))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.btnClear = New HisabSys.Controls.CButton()
        Me.btnBrowFile = New HisabSys.Controls.CButton()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.txtTitle = New HisabSys.Controls.TxtBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.txtNM = New HisabSys.Controls.TxtBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.CButton1 = New HisabSys.Controls.CButton()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        '
        'RecNavigator1
        '
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        Me.RecNavigator1.ButtonAll.FlatCheckedBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseDownBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.ButtonAll.FlatMouseOverBackColor = System.Drawing.Color.Empty
        Me.RecNavigator1.Location = New System.Drawing.Point(176, 384)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 14
        Me.RecNavigator1.TableChild.FieldsVirtual = Nothing
        Me.RecNavigator1.TableParent.FieldsVirtual = Nothing
        Me.RecNavigator1.TopParentAtInitial = True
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
        Me.Panel1.Location = New System.Drawing.Point(54, 343)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 37)
        Me.Panel1.TabIndex = 13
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
        'btnClear
        '
        Me.btnClear.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnClear.Border.Color = System.Drawing.Color.DimGray
        Me.btnClear.Border.ModeOn = True
        Me.btnClear.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnClear.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnClear.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnClear.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnClear.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.ForeColor = System.Drawing.Color.Black
        Me.btnClear.ImageIndex = 0
        Me.btnClear.IsClicked = False
        Me.btnClear.Location = New System.Drawing.Point(375, 84)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(138, 33)
        Me.btnClear.TabIndex = 29
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        Me.btnClear.Visible = False
        '
        'btnBrowFile
        '
        Me.btnBrowFile.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnBrowFile.Border.Color = System.Drawing.Color.DimGray
        Me.btnBrowFile.Border.ModeOn = True
        Me.btnBrowFile.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnBrowFile.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnBrowFile.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnBrowFile.ForeColor = System.Drawing.Color.White
        Me.btnBrowFile.ImageIndex = 0
        Me.btnBrowFile.IsClicked = False
        Me.btnBrowFile.Location = New System.Drawing.Point(375, 44)
        Me.btnBrowFile.Name = "btnBrowFile"
        Me.btnBrowFile.Size = New System.Drawing.Size(138, 33)
        Me.btnBrowFile.TabIndex = 28
        Me.btnBrowFile.Text = "Select a File"
        Me.btnBrowFile.UseVisualStyleBackColor = True
        Me.btnBrowFile.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 24)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Title"
        '
        'txtTitle
        '
        Me.txtTitle.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTitle.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtTitle.EntryRange.DateMax = New Date(0L)
        Me.txtTitle.EntryRange.DateMin = New Date(0L)
        Me.txtTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtTitle.Location = New System.Drawing.Point(115, 46)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(254, 29)
        Me.txtTitle.StatusBarText.StatusBarText = Nothing
        Me.txtTitle.TabIndex = 26
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 24)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Name"
        '
        'txtNM
        '
        Me.txtNM.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtNM.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.txtNM.EntryRange.DateMax = New Date(0L)
        Me.txtNM.EntryRange.DateMin = New Date(0L)
        Me.txtNM.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNM.Location = New System.Drawing.Point(115, 11)
        Me.txtNM.Name = "txtNM"
        Me.txtNM.Size = New System.Drawing.Size(490, 29)
        Me.txtNM.StatusBarText.StatusBarText = Nothing
        Me.txtNM.TabIndex = 30
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(56, 151)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(539, 150)
        Me.DataGridView1.TabIndex = 32
        '
        'CButton1
        '
        Me.CButton1.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.CButton1.Border.Color = System.Drawing.Color.DimGray
        Me.CButton1.Border.ModeOn = True
        Me.CButton1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CButton1.FillColor.FillType = HisabSys.eFillType.Solid
        Me.CButton1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CButton1.ForeColor = System.Drawing.Color.White
        Me.CButton1.ImageIndex = 0
        Me.CButton1.IsClicked = False
        Me.CButton1.Location = New System.Drawing.Point(115, 84)
        Me.CButton1.Name = "CButton1"
        Me.CButton1.Size = New System.Drawing.Size(105, 32)
        Me.CButton1.TabIndex = 33
        Me.CButton1.Text = "Show File"
        Me.CButton1.UseVisualStyleBackColor = True
        '
        'frmFileBank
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
        Me.ClientSize = New System.Drawing.Size(638, 423)
        Me.Controls.Add(Me.CButton1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNM)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnBrowFile)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.Panel1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFileBank"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmFileBank"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.RecNavigator1, 0)
        Me.Controls.SetChildIndex(Me.txtTitle, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.btnBrowFile, 0)
        Me.Controls.SetChildIndex(Me.btnClear, 0)
        Me.Controls.SetChildIndex(Me.txtNM, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.Controls.SetChildIndex(Me.CButton1, 0)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents btnClear As HisabSys.Controls.CButton
    Friend WithEvents btnBrowFile As HisabSys.Controls.CButton
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTitle As HisabSys.Controls.TxtBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNM As HisabSys.Controls.TxtBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CButton1 As HisabSys.Controls.CButton
End Class
End Namespace
