Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLanGlobal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanGlobal))
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.tabGeneralOptions = New System.Windows.Forms.TabControl()
        Me.tabPgApperance = New System.Windows.Forms.TabPage()
        Me.cboPrinterType = New HisabSys.Controls.CboBox()
        Me.Label11 = New HisabSys.Controls.Label()
        Me.btnLptRemover = New System.Windows.Forms.Button()
        Me.Label4 = New HisabSys.Controls.Label()
        Me.Label21 = New HisabSys.Controls.Label()
        Me.cboPrinter = New HisabSys.Controls.CboBox()
        Me.tabPgDefaultValue = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.tabGeneralOptions.SuspendLayout()
        Me.tabPgApperance.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'oAEM1
        '
        Me.oAEM1.CancelByEsc = True
        Me.oAEM1.SaveButtonCaption = "&Save"
        '
        'tabGeneralOptions
        '
        Me.tabGeneralOptions.Controls.Add(Me.tabPgApperance)
        Me.tabGeneralOptions.Controls.Add(Me.tabPgDefaultValue)
        Me.tabGeneralOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabGeneralOptions.HotTrack = True
        Me.tabGeneralOptions.ItemSize = New System.Drawing.Size(200, 35)
        Me.tabGeneralOptions.Location = New System.Drawing.Point(2, 4)
        Me.tabGeneralOptions.Name = "tabGeneralOptions"
        Me.tabGeneralOptions.SelectedIndex = 0
        Me.tabGeneralOptions.Size = New System.Drawing.Size(1058, 405)
        Me.tabGeneralOptions.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabGeneralOptions.TabIndex = 4
        '
        'tabPgApperance
        '
        Me.tabPgApperance.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tabPgApperance.Controls.Add(Me.cboPrinterType)
        Me.tabPgApperance.Controls.Add(Me.Label11)
        Me.tabPgApperance.Controls.Add(Me.btnLptRemover)
        Me.tabPgApperance.Controls.Add(Me.Label4)
        Me.tabPgApperance.Controls.Add(Me.Label21)
        Me.tabPgApperance.Controls.Add(Me.cboPrinter)
        Me.tabPgApperance.Location = New System.Drawing.Point(4, 39)
        Me.tabPgApperance.Name = "tabPgApperance"
        Me.tabPgApperance.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPgApperance.Size = New System.Drawing.Size(1050, 362)
        Me.tabPgApperance.TabIndex = 0
        Me.tabPgApperance.Text = "Apperance"
        '
        'cboPrinterType
        '
        Me.cboPrinterType.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboPrinterType.ColorsDisabled.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cboPrinterType.DataFillProperty.Sql = Nothing
        Me.cboPrinterType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPrinterType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPrinterType.IntegralHeight = False
        Me.cboPrinterType.Items.AddRange(New Object() {"DMP80", "Laser", "Roll"})
        Me.cboPrinterType.Location = New System.Drawing.Point(189, 85)
        Me.cboPrinterType.Name = "cboPrinterType"
        Me.cboPrinterType.Size = New System.Drawing.Size(123, 24)
        Me.cboPrinterType.TabIndex = 93
        '
        'Label11
        '
        Me.Label11.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label11.Location = New System.Drawing.Point(8, 86)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(127, 23)
        Me.Label11.StatusBarText.StatusBarText = Nothing
        Me.Label11.TabIndex = 92
        Me.Label11.Text = "Printer Type"
        '
        'btnLptRemover
        '
        Me.btnLptRemover.Location = New System.Drawing.Point(153, 52)
        Me.btnLptRemover.Name = "btnLptRemover"
        Me.btnLptRemover.Size = New System.Drawing.Size(33, 30)
        Me.btnLptRemover.TabIndex = 80
        Me.btnLptRemover.Text = "X"
        Me.btnLptRemover.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Appearance = HisabSys.eLabelTyp.Label
        Me.Label4.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(6, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(507, 17)
        Me.Label4.StatusBarText.StatusBarText = Nothing
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Printer "
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(9, 60)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(141, 17)
        Me.Label21.StatusBarText.StatusBarText = Nothing
        Me.Label21.TabIndex = 78
        Me.Label21.Text = "Lpt Printer (Local)"
        '
        'cboPrinter
        '
        Me.cboPrinter.ColorsDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboPrinter.DataFillProperty.Sql = Nothing
        Me.cboPrinter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPrinter.HintText = "Choose any printer..."
        Me.cboPrinter.IntegralHeight = False
        Me.cboPrinter.IsChangedByDesigner = True
        Me.cboPrinter.Location = New System.Drawing.Point(189, 55)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Size = New System.Drawing.Size(317, 24)
        Me.cboPrinter.TabIndex = 79
        '
        'tabPgDefaultValue
        '
        Me.tabPgDefaultValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tabPgDefaultValue.Location = New System.Drawing.Point(4, 39)
        Me.tabPgDefaultValue.Name = "tabPgDefaultValue"
        Me.tabPgDefaultValue.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPgDefaultValue.Size = New System.Drawing.Size(1050, 362)
        Me.tabPgDefaultValue.TabIndex = 1
        Me.tabPgDefaultValue.Text = "Default Values"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Location = New System.Drawing.Point(722, 414)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(279, 37)
        Me.Panel1.TabIndex = 13
        '
        'btnDelete
        '
        Me.btnDelete.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnDelete.Border.Color = System.Drawing.Color.DimGray
        Me.btnDelete.Border.ModeOn = True
        Me.btnDelete.Corners.All = CType(3, Short)
        Me.btnDelete.Corners.LowerLeft = CType(3, Short)
        Me.btnDelete.Corners.LowerRight = CType(3, Short)
        Me.btnDelete.Corners.UpperLeft = CType(3, Short)
        Me.btnDelete.Corners.UpperRight = CType(3, Short)
        Me.btnDelete.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnDelete.FillColor.FillColorB = System.Drawing.Color.Salmon
        Me.btnDelete.FillColor.FillColorC = System.Drawing.Color.Tomato
        Me.btnDelete.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.ImageIndex = 0
        Me.btnDelete.IsClicked = False
        Me.btnDelete.Location = New System.Drawing.Point(94, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(87, 33)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "Cancel"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnExit.Border.Color = System.Drawing.Color.DimGray
        Me.btnExit.Border.ModeOn = True
        Me.btnExit.Corners.All = CType(3, Short)
        Me.btnExit.Corners.LowerLeft = CType(3, Short)
        Me.btnExit.Corners.LowerRight = CType(3, Short)
        Me.btnExit.Corners.UpperLeft = CType(3, Short)
        Me.btnExit.Corners.UpperRight = CType(3, Short)
        Me.btnExit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnExit.FillColor.FillColorB = System.Drawing.Color.Orchid
        Me.btnExit.FillColor.FillColorC = System.Drawing.Color.Violet
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnExit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(187, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 33)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnEdit.Border.Color = System.Drawing.Color.DimGray
        Me.btnEdit.Border.ModeOn = True
        Me.btnEdit.Corners.All = CType(3, Short)
        Me.btnEdit.Corners.LowerLeft = CType(3, Short)
        Me.btnEdit.Corners.LowerRight = CType(3, Short)
        Me.btnEdit.Corners.UpperLeft = CType(3, Short)
        Me.btnEdit.Corners.UpperRight = CType(3, Short)
        Me.btnEdit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnEdit.FillColor.FillColorB = System.Drawing.Color.PaleGoldenrod
        Me.btnEdit.FillColor.FillColorC = System.Drawing.Color.Red
        Me.btnEdit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnEdit.ForeColor = System.Drawing.Color.Black
        Me.btnEdit.ImageIndex = 0
        Me.btnEdit.IsClicked = False
        Me.btnEdit.Location = New System.Drawing.Point(3, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 33)
        Me.btnEdit.TabIndex = 3
        Me.btnEdit.Text = "&Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'frmLanGlobal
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
        Me.ClientSize = New System.Drawing.Size(1059, 467)
        Me.Controls.Add(Me.tabGeneralOptions)
        Me.Controls.Add(Me.Panel1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLanGlobal"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Global Options [Lan]"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.tabGeneralOptions, 0)
        Me.tabGeneralOptions.ResumeLayout(False)
        Me.tabPgApperance.ResumeLayout(False)
        Me.tabPgApperance.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents tabGeneralOptions As System.Windows.Forms.TabControl
    Friend WithEvents tabPgApperance As System.Windows.Forms.TabPage
    Friend WithEvents tabPgDefaultValue As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As HisabSys.Controls.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnLptRemover As System.Windows.Forms.Button
    Friend WithEvents Label21 As HisabSys.Controls.Label
    Friend WithEvents cboPrinter As HisabSys.Controls.CboBox
    Friend WithEvents cboPrinterType As HisabSys.Controls.CboBox
    Friend WithEvents Label11 As HisabSys.Controls.Label
End Class
End Namespace
