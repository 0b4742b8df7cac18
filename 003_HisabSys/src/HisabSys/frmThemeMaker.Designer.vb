Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThemeMaker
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
    Friend WithEvents TabSkins As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As Controls.Label
    Friend WithEvents LabelSp237 As Controls.LabelSp
    Friend WithEvents LabelSp238 As Controls.LabelSp
    Friend WithEvents LabelSp235 As Controls.LabelSp
    Friend WithEvents LabelSp236 As Controls.LabelSp
    Friend WithEvents LabelSp233 As Controls.LabelSp
    Friend WithEvents LabelSp234 As Controls.LabelSp
    Friend WithEvents LabelSp229 As Controls.LabelSp
    Friend WithEvents LabelSp228 As Controls.LabelSp
    Friend WithEvents Cbo1 As Controls.Cbo
    Friend WithEvents PropertyGrid2 As System.Windows.Forms.PropertyGrid
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents Panel7 As Controls.Panel
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents CButton7 As Controls.CButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmThemeMaker))
        Me.Label1 = New HisabSys.Controls.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New HisabSys.Controls.Label()
        Me.Label3 = New HisabSys.Controls.Label()
        Me.btnFolder = New HisabSys.Controls.xButton()
        Me.btnSave = New HisabSys.Controls.CButton()
        Me.btnRemove = New HisabSys.Controls.CButton()
        Me.TbControl1 = New HisabSys.Controls.TbControl()
        Me.TabSkins = New System.Windows.Forms.TabPage()
        Me.Panel6 = New HisabSys.Controls.Panel()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label22 = New HisabSys.Controls.Label()
        Me.Label21 = New HisabSys.Controls.Label()
        Me.Label9 = New HisabSys.Controls.Label()
        Me.LabelSp232 = New HisabSys.Controls.LabelSp()
        Me.Panel5 = New HisabSys.Controls.Panel()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label20 = New HisabSys.Controls.Label()
        Me.Label19 = New HisabSys.Controls.Label()
        Me.Label8 = New HisabSys.Controls.Label()
        Me.LabelSp231 = New HisabSys.Controls.LabelSp()
        Me.Panel4 = New HisabSys.Controls.Panel()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label18 = New HisabSys.Controls.Label()
        Me.Label17 = New HisabSys.Controls.Label()
        Me.Label7 = New HisabSys.Controls.Label()
        Me.LabelSp230 = New HisabSys.Controls.LabelSp()
        Me.Panel3 = New HisabSys.Controls.Panel()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label16 = New HisabSys.Controls.Label()
        Me.Label15 = New HisabSys.Controls.Label()
        Me.Label6 = New HisabSys.Controls.Label()
        Me.LabelSp227 = New HisabSys.Controls.LabelSp()
        Me.Panel2 = New HisabSys.Controls.Panel()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label14 = New HisabSys.Controls.Label()
        Me.Label13 = New HisabSys.Controls.Label()
        Me.Label5 = New HisabSys.Controls.Label()
        Me.LabelSp226 = New HisabSys.Controls.LabelSp()
        Me.Panel1 = New HisabSys.Controls.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label12 = New HisabSys.Controls.Label()
        Me.Label11 = New HisabSys.Controls.Label()
        Me.Label4 = New HisabSys.Controls.Label()
        Me.LabelSp225 = New HisabSys.Controls.LabelSp()
        Me.Label10 = New HisabSys.Controls.Label()
        Me.LabelSp237 = New HisabSys.Controls.LabelSp()
        Me.LabelSp238 = New HisabSys.Controls.LabelSp()
        Me.LabelSp235 = New HisabSys.Controls.LabelSp()
        Me.LabelSp236 = New HisabSys.Controls.LabelSp()
        Me.LabelSp233 = New HisabSys.Controls.LabelSp()
        Me.LabelSp234 = New HisabSys.Controls.LabelSp()
        Me.LabelSp229 = New HisabSys.Controls.LabelSp()
        Me.LabelSp228 = New HisabSys.Controls.LabelSp()
        Me.Cbo1 = New HisabSys.Controls.Cbo()
        Me.PropertyGrid2 = New System.Windows.Forms.PropertyGrid()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.Panel7 = New HisabSys.Controls.Panel()
        Me.Label30 = New HisabSys.Controls.Label()
        Me.Label28 = New HisabSys.Controls.Label()
        Me.Label26 = New HisabSys.Controls.Label()
        Me.Label24 = New HisabSys.Controls.Label()
        Me.Label130 = New HisabSys.Controls.Label()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Label120 = New HisabSys.Controls.Label()
        Me.Label110 = New HisabSys.Controls.Label()
        Me.CButton7 = New HisabSys.Controls.CButton()
        Me.btnReset = New HisabSys.Controls.CButton()
        Me.btnRefresh = New HisabSys.Controls.CButton()
        Me.TxtBoxHint1 = New HisabSys.Controls.TxtBoxHint()
        Me.btnCode = New HisabSys.Controls.CButton()
        Me.TxtBox1 = New HisabSys.Controls.TxtBox()
        Me.Label23 = New HisabSys.Controls.Label()
        Me.Label25 = New HisabSys.Controls.Label()
        Me.Label27 = New HisabSys.Controls.Label()
        Me.Label29 = New HisabSys.Controls.Label()
        Me.IsConfigCode = New HisabSys.Controls.ChkBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.LabelSp1 = New HisabSys.Controls.LabelSp()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TbControl1.SuspendLayout()
        Me.TabSkins.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.LightGreen
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(232, 23)
        Me.Label1.StatusBarText.StatusBarText = Nothing
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "The Theme Maker (HisabSys)"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(47, 61)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 52)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(29, 762)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1205, 21)
        Me.Label2.StatusBarText.StatusBarText = Nothing
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Product Name, v"
        '
        'Label3
        '
        Me.Label3.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 463)
        Me.Label3.Name = "Label3"
        Me.Label3.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label3.RotateAngle = -90
        Me.Label3.Size = New System.Drawing.Size(16, 317)
        Me.Label3.StatusBarText.StatusBarText = Nothing
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Copyright"
        '
        'btnFolder
        '
        Me.btnFolder.BackColor = System.Drawing.Color.Transparent
        Me.btnFolder.BackColorOfGp = System.Drawing.Color.RoyalBlue
        Me.btnFolder.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnFolder.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnFolder.Corners.All = CType(2, Byte)
        Me.btnFolder.Corners.LowerLeft = CType(2, Byte)
        Me.btnFolder.Corners.LowerRight = CType(2, Byte)
        Me.btnFolder.Corners.UpperLeft = CType(2, Byte)
        Me.btnFolder.Corners.UpperRight = CType(2, Byte)
        Me.btnFolder.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnFolder.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnFolder.ForeColor = System.Drawing.Color.White
        Me.btnFolder.Location = New System.Drawing.Point(1165, 36)
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Shape = HisabSys.ZENVAREX.eShape.Ellipse
        Me.btnFolder.Size = New System.Drawing.Size(27, 32)
        Me.btnFolder.TabIndex = 97
        Me.btnFolder.Text = "..."
        Me.btnFolder.Visible = False
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.White
        Me.btnSave.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnSave.Border.Color = System.Drawing.Color.DimGray
        Me.btnSave.Border.ModeOn = True
        Me.btnSave.Corners.All = CType(0, Byte)
        Me.btnSave.Corners.LowerLeft = CType(0, Byte)
        Me.btnSave.Corners.LowerRight = CType(0, Byte)
        Me.btnSave.Corners.UpperLeft = CType(0, Byte)
        Me.btnSave.Corners.UpperRight = CType(0, Byte)
        Me.btnSave.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnSave.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSave.FillColor.FillColorA = System.Drawing.Color.YellowGreen
        Me.btnSave.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnSave.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnSave.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.ImageIndex = 0
        Me.btnSave.IsClicked = False
        Me.btnSave.Location = New System.Drawing.Point(974, 37)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(82, 31)
        Me.btnSave.TabIndex = 102
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = False
        Me.btnSave.Visible = False
        '
        'btnRemove
        '
        Me.btnRemove.BackColor = System.Drawing.Color.White
        Me.btnRemove.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnRemove.Border.Color = System.Drawing.Color.DimGray
        Me.btnRemove.Border.ModeOn = True
        Me.btnRemove.Corners.All = CType(0, Byte)
        Me.btnRemove.Corners.LowerLeft = CType(0, Byte)
        Me.btnRemove.Corners.LowerRight = CType(0, Byte)
        Me.btnRemove.Corners.UpperLeft = CType(0, Byte)
        Me.btnRemove.Corners.UpperRight = CType(0, Byte)
        Me.btnRemove.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Red
        Me.btnRemove.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnRemove.FillColor.FillColorA = System.Drawing.Color.Crimson
        Me.btnRemove.FillColor.FillColorB = System.Drawing.Color.Red
        Me.btnRemove.FillColor.FillColorC = System.Drawing.Color.Maroon
        Me.btnRemove.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnRemove.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.ForeColor = System.Drawing.Color.White
        Me.btnRemove.ImageIndex = 0
        Me.btnRemove.IsClicked = False
        Me.btnRemove.Location = New System.Drawing.Point(1061, 37)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(82, 31)
        Me.btnRemove.TabIndex = 103
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = False
        Me.btnRemove.Visible = False
        '
        'TbControl1
        '
        Me.TbControl1.Controls.Add(Me.TabSkins)
        Me.TbControl1.HotTrack = True
        Me.TbControl1.ItemSize = New System.Drawing.Size(200, 35)
        Me.TbControl1.Location = New System.Drawing.Point(29, 119)
        Me.TbControl1.Name = "TbControl1"
        Me.TbControl1.SelectedIndex = 0
        Me.TbControl1.Size = New System.Drawing.Size(596, 635)
        Me.TbControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TbControl1.TabBackColor = System.Drawing.Color.White
        Me.TbControl1.TabIndex = 106
        Me.TbControl1.TabSelectdForeColor = System.Drawing.Color.Empty
        '
        'TabSkins
        '
        Me.TabSkins.Controls.Add(Me.Panel6)
        Me.TabSkins.Controls.Add(Me.LabelSp232)
        Me.TabSkins.Controls.Add(Me.Panel5)
        Me.TabSkins.Controls.Add(Me.LabelSp231)
        Me.TabSkins.Controls.Add(Me.Panel4)
        Me.TabSkins.Controls.Add(Me.LabelSp230)
        Me.TabSkins.Controls.Add(Me.Panel3)
        Me.TabSkins.Controls.Add(Me.LabelSp227)
        Me.TabSkins.Controls.Add(Me.Panel2)
        Me.TabSkins.Controls.Add(Me.LabelSp226)
        Me.TabSkins.Controls.Add(Me.Panel1)
        Me.TabSkins.Controls.Add(Me.LabelSp225)
        Me.TabSkins.Location = New System.Drawing.Point(4, 39)
        Me.TabSkins.Name = "TabSkins"
        Me.TabSkins.Size = New System.Drawing.Size(588, 592)
        Me.TabSkins.TabIndex = 7
        Me.TabSkins.Text = "Skins"
        Me.TabSkins.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel6.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel6.Controls.Add(Me.Button12)
        Me.Panel6.Controls.Add(Me.Label22)
        Me.Panel6.Controls.Add(Me.Label21)
        Me.Panel6.Controls.Add(Me.Label9)
        Me.Panel6.Corners.All = CType(0, Byte)
        Me.Panel6.Corners.LowerLeft = CType(0, Byte)
        Me.Panel6.Corners.LowerRight = CType(0, Byte)
        Me.Panel6.Corners.UpperLeft = CType(0, Byte)
        Me.Panel6.Corners.UpperRight = CType(0, Byte)
        Me.Panel6.Location = New System.Drawing.Point(349, 423)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(206, 120)
        Me.Panel6.TabIndex = 193
        '
        'Button12
        '
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button12.Location = New System.Drawing.Point(97, 70)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(102, 23)
        Me.Button12.TabIndex = 172
        Me.Button12.Text = "FlatButtonBack"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label22.ForeColor = System.Drawing.Color.LightGray
        Me.Label22.Location = New System.Drawing.Point(92, 62)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(112, 55)
        Me.Label22.TabIndex = 253
        Me.Label22.Text = "FlatButtonsBack"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label22.TextOffset = New System.Drawing.Point(1, -5)
        '
        'Label21
        '
        Me.Label21.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label21.ForeColor = System.Drawing.Color.LightGray
        Me.Label21.Location = New System.Drawing.Point(3, 85)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(85, 32)
        Me.Label21.TabIndex = 252
        Me.Label21.Text = "ButtonsBack"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label21.TextOffset = New System.Drawing.Point(1, 3)
        '
        'Label9
        '
        Me.Label9.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label9.Location = New System.Drawing.Point(1, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.RotateAngle = -30
        Me.Label9.Size = New System.Drawing.Size(75, 52)
        Me.Label9.TabIndex = 171
        Me.Label9.Text = "FormBack"
        Me.Label9.TextOffset = New System.Drawing.Point(-10, 40)
        '
        'LabelSp232
        '
        Me.LabelSp232.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp232.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp232.Location = New System.Drawing.Point(308, 397)
        Me.LabelSp232.Name = "LabelSp232"
        Me.LabelSp232.Size = New System.Drawing.Size(247, 16)
        Me.LabelSp232.TabIndex = 192
        Me.LabelSp232.Text = "KokoFun"
        '
        'Panel5
        '
        Me.Panel5.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel5.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel5.Controls.Add(Me.Button10)
        Me.Panel5.Controls.Add(Me.Label20)
        Me.Panel5.Controls.Add(Me.Label19)
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Corners.All = CType(0, Byte)
        Me.Panel5.Corners.LowerLeft = CType(0, Byte)
        Me.Panel5.Corners.LowerRight = CType(0, Byte)
        Me.Panel5.Corners.UpperLeft = CType(0, Byte)
        Me.Panel5.Corners.UpperRight = CType(0, Byte)
        Me.Panel5.Location = New System.Drawing.Point(349, 230)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(206, 120)
        Me.Panel5.TabIndex = 191
        '
        'Button10
        '
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button10.Location = New System.Drawing.Point(97, 70)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(102, 23)
        Me.Button10.TabIndex = 172
        Me.Button10.Text = "FlatButtonBack"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label20.ForeColor = System.Drawing.Color.LightGray
        Me.Label20.Location = New System.Drawing.Point(92, 62)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(112, 55)
        Me.Label20.TabIndex = 253
        Me.Label20.Text = "FlatButtonsBack"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label20.TextOffset = New System.Drawing.Point(1, -5)
        '
        'Label19
        '
        Me.Label19.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label19.ForeColor = System.Drawing.Color.LightGray
        Me.Label19.Location = New System.Drawing.Point(3, 85)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(85, 32)
        Me.Label19.TabIndex = 252
        Me.Label19.Text = "ButtonsBack"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label19.TextOffset = New System.Drawing.Point(1, 3)
        '
        'Label8
        '
        Me.Label8.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label8.Location = New System.Drawing.Point(1, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.RotateAngle = -30
        Me.Label8.Size = New System.Drawing.Size(75, 52)
        Me.Label8.TabIndex = 171
        Me.Label8.Text = "FormBack"
        Me.Label8.TextOffset = New System.Drawing.Point(-10, 40)
        '
        'LabelSp231
        '
        Me.LabelSp231.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp231.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp231.Location = New System.Drawing.Point(308, 208)
        Me.LabelSp231.Name = "LabelSp231"
        Me.LabelSp231.Size = New System.Drawing.Size(247, 16)
        Me.LabelSp231.TabIndex = 190
        Me.LabelSp231.Text = "BlueHeaven"
        '
        'Panel4
        '
        Me.Panel4.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel4.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel4.Controls.Add(Me.Button8)
        Me.Panel4.Controls.Add(Me.Label18)
        Me.Panel4.Controls.Add(Me.Label17)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Corners.All = CType(0, Byte)
        Me.Panel4.Corners.LowerLeft = CType(0, Byte)
        Me.Panel4.Corners.LowerRight = CType(0, Byte)
        Me.Panel4.Corners.UpperLeft = CType(0, Byte)
        Me.Panel4.Corners.UpperRight = CType(0, Byte)
        Me.Panel4.Location = New System.Drawing.Point(349, 39)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(206, 120)
        Me.Panel4.TabIndex = 188
        '
        'Button8
        '
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Location = New System.Drawing.Point(97, 70)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(102, 23)
        Me.Button8.TabIndex = 172
        Me.Button8.Text = "FlatButtonBack"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label18.ForeColor = System.Drawing.Color.LightGray
        Me.Label18.Location = New System.Drawing.Point(92, 62)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(112, 55)
        Me.Label18.TabIndex = 253
        Me.Label18.Text = "FlatButtonsBack"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label18.TextOffset = New System.Drawing.Point(1, -5)
        '
        'Label17
        '
        Me.Label17.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label17.ForeColor = System.Drawing.Color.LightGray
        Me.Label17.Location = New System.Drawing.Point(3, 85)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(85, 32)
        Me.Label17.TabIndex = 252
        Me.Label17.Text = "ButtonsBack"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label17.TextOffset = New System.Drawing.Point(1, 3)
        '
        'Label7
        '
        Me.Label7.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label7.Location = New System.Drawing.Point(1, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.RotateAngle = -30
        Me.Label7.Size = New System.Drawing.Size(75, 52)
        Me.Label7.TabIndex = 171
        Me.Label7.Text = "FormBack"
        Me.Label7.TextOffset = New System.Drawing.Point(-10, 40)
        '
        'LabelSp230
        '
        Me.LabelSp230.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp230.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp230.Location = New System.Drawing.Point(308, 19)
        Me.LabelSp230.Name = "LabelSp230"
        Me.LabelSp230.Size = New System.Drawing.Size(247, 16)
        Me.LabelSp230.TabIndex = 186
        Me.LabelSp230.Text = "BlackBeauty"
        '
        'Panel3
        '
        Me.Panel3.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel3.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel3.Controls.Add(Me.Button6)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Corners.All = CType(0, Byte)
        Me.Panel3.Corners.LowerLeft = CType(0, Byte)
        Me.Panel3.Corners.LowerRight = CType(0, Byte)
        Me.Panel3.Corners.UpperLeft = CType(0, Byte)
        Me.Panel3.Corners.UpperRight = CType(0, Byte)
        Me.Panel3.Location = New System.Drawing.Point(56, 423)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(206, 120)
        Me.Panel3.TabIndex = 189
        '
        'Button6
        '
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Location = New System.Drawing.Point(97, 70)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(102, 23)
        Me.Button6.TabIndex = 172
        Me.Button6.Text = "FlatButtonBack"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label16.Location = New System.Drawing.Point(92, 63)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(112, 55)
        Me.Label16.TabIndex = 253
        Me.Label16.Text = "FlatButtonsBack"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label16.TextOffset = New System.Drawing.Point(1, -5)
        '
        'Label15
        '
        Me.Label15.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label15.Location = New System.Drawing.Point(3, 85)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(85, 32)
        Me.Label15.TabIndex = 252
        Me.Label15.Text = "ButtonsBack"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label15.TextOffset = New System.Drawing.Point(1, 3)
        '
        'Label6
        '
        Me.Label6.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label6.Location = New System.Drawing.Point(1, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.RotateAngle = -30
        Me.Label6.Size = New System.Drawing.Size(75, 52)
        Me.Label6.TabIndex = 171
        Me.Label6.Text = "FormBack"
        Me.Label6.TextOffset = New System.Drawing.Point(-10, 40)
        '
        'LabelSp227
        '
        Me.LabelSp227.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp227.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp227.Location = New System.Drawing.Point(15, 397)
        Me.LabelSp227.Name = "LabelSp227"
        Me.LabelSp227.Size = New System.Drawing.Size(247, 16)
        Me.LabelSp227.StatusBarText = "SystemData.Master.Theme"
        Me.LabelSp227.TabIndex = 187
        Me.LabelSp227.Text = "System"
        Me.LabelSp227.TextPaintCustom = True
        '
        'Panel2
        '
        Me.Panel2.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel2.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel2.Controls.Add(Me.Button4)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Corners.All = CType(0, Byte)
        Me.Panel2.Corners.LowerLeft = CType(0, Byte)
        Me.Panel2.Corners.LowerRight = CType(0, Byte)
        Me.Panel2.Corners.UpperLeft = CType(0, Byte)
        Me.Panel2.Corners.UpperRight = CType(0, Byte)
        Me.Panel2.Location = New System.Drawing.Point(56, 230)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(206, 120)
        Me.Panel2.TabIndex = 185
        '
        'Button4
        '
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Location = New System.Drawing.Point(97, 70)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(102, 23)
        Me.Button4.TabIndex = 172
        Me.Button4.Text = "FlatButtonBack"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label14.Location = New System.Drawing.Point(92, 63)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(112, 55)
        Me.Label14.TabIndex = 253
        Me.Label14.Text = "FlatButtonsBack"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label14.TextOffset = New System.Drawing.Point(1, -5)
        '
        'Label13
        '
        Me.Label13.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label13.Location = New System.Drawing.Point(3, 85)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(85, 32)
        Me.Label13.TabIndex = 252
        Me.Label13.Text = "ButtonsBack"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label13.TextOffset = New System.Drawing.Point(1, 3)
        '
        'Label5
        '
        Me.Label5.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label5.Location = New System.Drawing.Point(1, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.RotateAngle = -30
        Me.Label5.Size = New System.Drawing.Size(75, 52)
        Me.Label5.TabIndex = 171
        Me.Label5.Text = "FormBack"
        Me.Label5.TextOffset = New System.Drawing.Point(-10, 40)
        '
        'LabelSp226
        '
        Me.LabelSp226.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp226.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp226.Location = New System.Drawing.Point(15, 208)
        Me.LabelSp226.Name = "LabelSp226"
        Me.LabelSp226.Size = New System.Drawing.Size(247, 16)
        Me.LabelSp226.TabIndex = 184
        Me.LabelSp226.Text = "Custom"
        '
        'Panel1
        '
        Me.Panel1.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Corners.All = CType(0, Byte)
        Me.Panel1.Corners.LowerLeft = CType(0, Byte)
        Me.Panel1.Corners.LowerRight = CType(0, Byte)
        Me.Panel1.Corners.UpperLeft = CType(0, Byte)
        Me.Panel1.Corners.UpperRight = CType(0, Byte)
        Me.Panel1.Location = New System.Drawing.Point(56, 39)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(206, 120)
        Me.Panel1.TabIndex = 183
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(97, 70)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(102, 23)
        Me.Button1.TabIndex = 172
        Me.Button1.Text = "FlatButtonBack"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label12.Location = New System.Drawing.Point(92, 62)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(112, 55)
        Me.Label12.TabIndex = 251
        Me.Label12.Text = "FlatButtonsBack"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label12.TextOffset = New System.Drawing.Point(1, -5)
        '
        'Label11
        '
        Me.Label11.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label11.Location = New System.Drawing.Point(3, 85)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 32)
        Me.Label11.TabIndex = 250
        Me.Label11.Text = "ButtonsBack"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label11.TextOffset = New System.Drawing.Point(1, 3)
        '
        'Label4
        '
        Me.Label4.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label4.Location = New System.Drawing.Point(1, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.RotateAngle = -30
        Me.Label4.Size = New System.Drawing.Size(75, 52)
        Me.Label4.TabIndex = 171
        Me.Label4.Text = "FormBack"
        Me.Label4.TextOffset = New System.Drawing.Point(-10, 40)
        '
        'LabelSp225
        '
        Me.LabelSp225.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp225.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp225.Location = New System.Drawing.Point(15, 19)
        Me.LabelSp225.Name = "LabelSp225"
        Me.LabelSp225.Size = New System.Drawing.Size(247, 16)
        Me.LabelSp225.TabIndex = 182
        Me.LabelSp225.Text = "Default"
        '
        'Label10
        '
        Me.Label10.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label10.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label10.Location = New System.Drawing.Point(1086, 714)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(125, 21)
        Me.Label10.TabIndex = 249
        Me.Label10.Text = "Label10"
        Me.Label10.TextOffset = New System.Drawing.Point(1, 2)
        '
        'LabelSp237
        '
        Me.LabelSp237.BackColor = System.Drawing.Color.White
        Me.LabelSp237.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp237.Location = New System.Drawing.Point(1062, 715)
        Me.LabelSp237.Name = "LabelSp237"
        Me.LabelSp237.Size = New System.Drawing.Size(23, 20)
        Me.LabelSp237.TabIndex = 248
        Me.LabelSp237.Text = "LabelSp237"
        '
        'LabelSp238
        '
        Me.LabelSp238.AutoSize = True
        Me.LabelSp238.Location = New System.Drawing.Point(961, 715)
        Me.LabelSp238.Name = "LabelSp238"
        Me.LabelSp238.Size = New System.Drawing.Size(103, 16)
        Me.LabelSp238.TabIndex = 247
        Me.LabelSp238.Text = "FlatButtonBorder"
        '
        'LabelSp235
        '
        Me.LabelSp235.BackColor = System.Drawing.Color.White
        Me.LabelSp235.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp235.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelSp235.Location = New System.Drawing.Point(1062, 694)
        Me.LabelSp235.Name = "LabelSp235"
        Me.LabelSp235.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp235.TabIndex = 246
        Me.LabelSp235.Text = "LabelSp235"
        '
        'LabelSp236
        '
        Me.LabelSp236.AutoSize = True
        Me.LabelSp236.Location = New System.Drawing.Point(961, 694)
        Me.LabelSp236.Name = "LabelSp236"
        Me.LabelSp236.Size = New System.Drawing.Size(91, 16)
        Me.LabelSp236.TabIndex = 245
        Me.LabelSp236.Text = "FlatButtonBack"
        '
        'LabelSp233
        '
        Me.LabelSp233.BackColor = System.Drawing.Color.White
        Me.LabelSp233.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSp233.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelSp233.Location = New System.Drawing.Point(1062, 673)
        Me.LabelSp233.Name = "LabelSp233"
        Me.LabelSp233.Size = New System.Drawing.Size(149, 20)
        Me.LabelSp233.TabIndex = 244
        Me.LabelSp233.Text = "LabelSp233"
        '
        'LabelSp234
        '
        Me.LabelSp234.AutoSize = True
        Me.LabelSp234.Location = New System.Drawing.Point(961, 673)
        Me.LabelSp234.Name = "LabelSp234"
        Me.LabelSp234.Size = New System.Drawing.Size(97, 16)
        Me.LabelSp234.TabIndex = 243
        Me.LabelSp234.Text = "FlatButtonsBack"
        '
        'LabelSp229
        '
        Me.LabelSp229.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp229.Divider.ColorApply = True
        Me.LabelSp229.Divider.Gap = 3
        Me.LabelSp229.Divider.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.LabelSp229.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp229.Location = New System.Drawing.Point(961, 414)
        Me.LabelSp229.Name = "LabelSp229"
        Me.LabelSp229.Size = New System.Drawing.Size(250, 15)
        Me.LabelSp229.TabIndex = 242
        Me.LabelSp229.Text = "Back Panel FillColors (BUTTON)"
        Me.LabelSp229.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelSp228
        '
        Me.LabelSp228.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp228.Divider.ColorApply = True
        Me.LabelSp228.Divider.Gap = 3
        Me.LabelSp228.Divider.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.LabelSp228.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp228.Location = New System.Drawing.Point(961, 157)
        Me.LabelSp228.Name = "LabelSp228"
        Me.LabelSp228.Size = New System.Drawing.Size(250, 15)
        Me.LabelSp228.TabIndex = 241
        Me.LabelSp228.Text = "FillColors (FORM)"
        Me.LabelSp228.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Cbo1
        '
        Me.Cbo1.DataFillProperty.Sql = Nothing
        Me.Cbo1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Cbo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo1.FormattingEnabled = True
        Me.Cbo1.Location = New System.Drawing.Point(961, 127)
        Me.Cbo1.Name = "Cbo1"
        Me.Cbo1.Size = New System.Drawing.Size(152, 24)
        Me.Cbo1.TabIndex = 107
        '
        'PropertyGrid2
        '
        Me.PropertyGrid2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PropertyGrid2.HelpVisible = False
        Me.PropertyGrid2.Location = New System.Drawing.Point(961, 441)
        Me.PropertyGrid2.Name = "PropertyGrid2"
        Me.PropertyGrid2.Size = New System.Drawing.Size(250, 200)
        Me.PropertyGrid2.TabIndex = 183
        Me.PropertyGrid2.ToolbarVisible = False
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PropertyGrid1.HelpVisible = False
        Me.PropertyGrid1.Location = New System.Drawing.Point(961, 175)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.Size = New System.Drawing.Size(250, 200)
        Me.PropertyGrid1.TabIndex = 182
        Me.PropertyGrid1.ToolbarVisible = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Transparent
        Me.Panel7.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel7.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel7.Controls.Add(Me.Label30)
        Me.Panel7.Controls.Add(Me.Label28)
        Me.Panel7.Controls.Add(Me.Label26)
        Me.Panel7.Controls.Add(Me.Label24)
        Me.Panel7.Controls.Add(Me.Label130)
        Me.Panel7.Controls.Add(Me.Button14)
        Me.Panel7.Controls.Add(Me.Label120)
        Me.Panel7.Controls.Add(Me.Label110)
        Me.Panel7.Controls.Add(Me.CButton7)
        Me.Panel7.Corners.All = CType(0, Byte)
        Me.Panel7.Corners.LowerLeft = CType(0, Byte)
        Me.Panel7.Corners.LowerRight = CType(0, Byte)
        Me.Panel7.Corners.UpperLeft = CType(0, Byte)
        Me.Panel7.Corners.UpperRight = CType(0, Byte)
        Me.Panel7.Location = New System.Drawing.Point(650, 158)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(284, 179)
        Me.Panel7.TabIndex = 171
        '
        'Label30
        '
        Me.Label30.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label30.Border.ClippedBy = HisabSys.eClipBorder.ByRegion
        Me.Label30.Corners.All = CType(10, Byte)
        Me.Label30.Corners.LowerLeft = CType(10, Byte)
        Me.Label30.Corners.LowerRight = CType(10, Byte)
        Me.Label30.Corners.UpperLeft = CType(10, Byte)
        Me.Label30.Corners.UpperRight = CType(10, Byte)
        Me.Label30.FillColor.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(240, 106)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(24, 24)
        Me.Label30.TabIndex = 259
        Me.Label30.Text = "4"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label28.Corners.All = CType(10, Byte)
        Me.Label28.Corners.LowerLeft = CType(10, Byte)
        Me.Label28.Corners.LowerRight = CType(10, Byte)
        Me.Label28.Corners.UpperLeft = CType(10, Byte)
        Me.Label28.Corners.UpperRight = CType(10, Byte)
        Me.Label28.FillColor.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(130, 107)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(24, 24)
        Me.Label28.TabIndex = 258
        Me.Label28.Text = "3"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label26.Corners.All = CType(10, Byte)
        Me.Label26.Corners.LowerLeft = CType(10, Byte)
        Me.Label26.Corners.LowerRight = CType(10, Byte)
        Me.Label26.Corners.UpperLeft = CType(10, Byte)
        Me.Label26.Corners.UpperRight = CType(10, Byte)
        Me.Label26.FillColor.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(5, 115)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(24, 24)
        Me.Label26.TabIndex = 257
        Me.Label26.Text = "2"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label24.Corners.All = CType(10, Byte)
        Me.Label24.Corners.LowerLeft = CType(10, Byte)
        Me.Label24.Corners.LowerRight = CType(10, Byte)
        Me.Label24.Corners.UpperLeft = CType(10, Byte)
        Me.Label24.Corners.UpperRight = CType(10, Byte)
        Me.Label24.FillColor.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(5, 5)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 24)
        Me.Label24.TabIndex = 256
        Me.Label24.Text = "1"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label130
        '
        Me.Label130.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label130.Location = New System.Drawing.Point(1, 1)
        Me.Label130.Name = "Label130"
        Me.Label130.RotateAngle = -30
        Me.Label130.Size = New System.Drawing.Size(75, 52)
        Me.Label130.TabIndex = 177
        Me.Label130.Text = "FormBack"
        Me.Label130.TextOffset = New System.Drawing.Point(-10, 40)
        '
        'Button14
        '
        Me.Button14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button14.Location = New System.Drawing.Point(170, 126)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(106, 23)
        Me.Button14.TabIndex = 172
        Me.Button14.Text = "FlatButtonBack"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Label120
        '
        Me.Label120.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label120.ForeColor = System.Drawing.Color.LightGray
        Me.Label120.Location = New System.Drawing.Point(154, 114)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(128, 62)
        Me.Label120.TabIndex = 176
        Me.Label120.Text = "FlatButtonsBack"
        Me.Label120.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label120.TextOffset = New System.Drawing.Point(1, -5)
        '
        'Label110
        '
        Me.Label110.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label110.ForeColor = System.Drawing.Color.LightGray
        Me.Label110.Location = New System.Drawing.Point(2, 138)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(146, 38)
        Me.Label110.TabIndex = 175
        Me.Label110.Text = "ButtonsBack"
        Me.Label110.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CButton7
        '
        Me.CButton7.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.CButton7.Border.Color = System.Drawing.Color.DimGray
        Me.CButton7.Border.ModeOn = True
        Me.CButton7.Corners.All = CType(0, Byte)
        Me.CButton7.Corners.LowerLeft = CType(0, Byte)
        Me.CButton7.Corners.LowerRight = CType(0, Byte)
        Me.CButton7.Corners.UpperLeft = CType(0, Byte)
        Me.CButton7.Corners.UpperRight = CType(0, Byte)
        Me.CButton7.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CButton7.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.CButton7.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CButton7.ForeColor = System.Drawing.Color.White
        Me.CButton7.ImageIndex = 0
        Me.CButton7.IsClicked = False
        Me.CButton7.Location = New System.Drawing.Point(7, 89)
        Me.CButton7.Name = "CButton7"
        Me.CButton7.Size = New System.Drawing.Size(85, 23)
        Me.CButton7.TabIndex = 171
        Me.CButton7.Text = "ButtonsBack"
        Me.CButton7.UseVisualStyleBackColor = True
        Me.CButton7.Visible = False
        '
        'btnReset
        '
        Me.btnReset.BackColor = System.Drawing.Color.White
        Me.btnReset.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnReset.Border.Color = System.Drawing.Color.DimGray
        Me.btnReset.Border.ModeOn = True
        Me.btnReset.Corners.All = CType(0, Byte)
        Me.btnReset.Corners.LowerLeft = CType(0, Byte)
        Me.btnReset.Corners.LowerRight = CType(0, Byte)
        Me.btnReset.Corners.UpperLeft = CType(0, Byte)
        Me.btnReset.Corners.UpperRight = CType(0, Byte)
        Me.btnReset.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnReset.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnReset.FillColor.FillColorA = System.Drawing.Color.YellowGreen
        Me.btnReset.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnReset.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnReset.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnReset.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReset.ForeColor = System.Drawing.Color.White
        Me.btnReset.ImageIndex = 0
        Me.btnReset.IsClicked = False
        Me.btnReset.Location = New System.Drawing.Point(1126, 127)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(82, 24)
        Me.btnReset.TabIndex = 250
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = False
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.Color.White
        Me.btnRefresh.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnRefresh.Border.Color = System.Drawing.Color.DimGray
        Me.btnRefresh.Border.ModeOn = True
        Me.btnRefresh.Corners.All = CType(0, Byte)
        Me.btnRefresh.Corners.LowerLeft = CType(0, Byte)
        Me.btnRefresh.Corners.LowerRight = CType(0, Byte)
        Me.btnRefresh.Corners.UpperLeft = CType(0, Byte)
        Me.btnRefresh.Corners.UpperRight = CType(0, Byte)
        Me.btnRefresh.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnRefresh.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnRefresh.FillColor.FillColorA = System.Drawing.Color.YellowGreen
        Me.btnRefresh.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnRefresh.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnRefresh.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnRefresh.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.ForeColor = System.Drawing.Color.White
        Me.btnRefresh.ImageIndex = 0
        Me.btnRefresh.IsClicked = False
        Me.btnRefresh.Location = New System.Drawing.Point(650, 342)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(82, 24)
        Me.btnRefresh.TabIndex = 251
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'TxtBoxHint1
        '
        Me.TxtBoxHint1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxHint1.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBoxHint1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBoxHint1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBoxHint1.HintDetails.HintText = "Theme Name"
        Me.TxtBoxHint1.Location = New System.Drawing.Point(650, 127)
        Me.TxtBoxHint1.Name = "TxtBoxHint1"
        Me.TxtBoxHint1.Size = New System.Drawing.Size(284, 23)
        Me.TxtBoxHint1.TabIndex = 252
        '
        'btnCode
        '
        Me.btnCode.BackColor = System.Drawing.Color.White
        Me.btnCode.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCode.Border.Color = System.Drawing.Color.DimGray
        Me.btnCode.Border.ModeOn = True
        Me.btnCode.Corners.All = CType(0, Byte)
        Me.btnCode.Corners.LowerLeft = CType(0, Byte)
        Me.btnCode.Corners.LowerRight = CType(0, Byte)
        Me.btnCode.Corners.UpperLeft = CType(0, Byte)
        Me.btnCode.Corners.UpperRight = CType(0, Byte)
        Me.btnCode.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnCode.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCode.FillColor.FillColorA = System.Drawing.Color.YellowGreen
        Me.btnCode.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnCode.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnCode.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCode.ForeColor = System.Drawing.Color.White
        Me.btnCode.ImageIndex = 0
        Me.btnCode.IsClicked = False
        Me.btnCode.Location = New System.Drawing.Point(650, 409)
        Me.btnCode.Name = "btnCode"
        Me.btnCode.Size = New System.Drawing.Size(82, 24)
        Me.btnCode.TabIndex = 253
        Me.btnCode.Text = "Create Code"
        Me.btnCode.UseVisualStyleBackColor = False
        '
        'TxtBox1
        '
        Me.TxtBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtBox1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox1.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.TxtBox1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox1.Location = New System.Drawing.Point(650, 439)
        Me.TxtBox1.Multiline = True
        Me.TxtBox1.Name = "TxtBox1"
        Me.TxtBox1.ReadOnly = True
        Me.TxtBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtBox1.Size = New System.Drawing.Size(284, 312)
        Me.TxtBox1.TabIndex = 254
        '
        'Label23
        '
        Me.Label23.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label23.Corners.All = CType(10, Byte)
        Me.Label23.Corners.LowerLeft = CType(10, Byte)
        Me.Label23.Corners.LowerRight = CType(10, Byte)
        Me.Label23.Corners.UpperLeft = CType(10, Byte)
        Me.Label23.Corners.UpperRight = CType(10, Byte)
        Me.Label23.FillColor.FillColor = System.Drawing.Color.Gold
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label23.Location = New System.Drawing.Point(938, 151)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(24, 24)
        Me.Label23.TabIndex = 255
        Me.Label23.Text = "1"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label25.Corners.All = CType(10, Byte)
        Me.Label25.Corners.LowerLeft = CType(10, Byte)
        Me.Label25.Corners.LowerRight = CType(10, Byte)
        Me.Label25.Corners.UpperLeft = CType(10, Byte)
        Me.Label25.Corners.UpperRight = CType(10, Byte)
        Me.Label25.FillColor.FillColor = System.Drawing.Color.Gold
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label25.Location = New System.Drawing.Point(938, 408)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(24, 24)
        Me.Label25.TabIndex = 256
        Me.Label25.Text = "2"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label27.Corners.All = CType(10, Byte)
        Me.Label27.Corners.LowerLeft = CType(10, Byte)
        Me.Label27.Corners.LowerRight = CType(10, Byte)
        Me.Label27.Corners.UpperLeft = CType(10, Byte)
        Me.Label27.Corners.UpperRight = CType(10, Byte)
        Me.Label27.FillColor.FillColor = System.Drawing.Color.Gold
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label27.Location = New System.Drawing.Point(938, 666)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(24, 24)
        Me.Label27.TabIndex = 257
        Me.Label27.Text = "3"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label29.Corners.All = CType(10, Byte)
        Me.Label29.Corners.LowerLeft = CType(10, Byte)
        Me.Label29.Corners.LowerRight = CType(10, Byte)
        Me.Label29.Corners.UpperLeft = CType(10, Byte)
        Me.Label29.Corners.UpperRight = CType(10, Byte)
        Me.Label29.FillColor.FillColor = System.Drawing.Color.Gold
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label29.Location = New System.Drawing.Point(938, 697)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(24, 24)
        Me.Label29.TabIndex = 258
        Me.Label29.Text = "4"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IsConfigCode
        '
        Me.IsConfigCode.BackColor = System.Drawing.Color.Transparent
        Me.IsConfigCode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsConfigCode.DisabledColors.BackColor = System.Drawing.Color.Transparent
        Me.IsConfigCode.DisabledColors.ForeColor = System.Drawing.Color.DimGray
        Me.IsConfigCode.Location = New System.Drawing.Point(778, 412)
        Me.IsConfigCode.Name = "IsConfigCode"
        Me.IsConfigCode.Size = New System.Drawing.Size(153, 20)
        Me.IsConfigCode.TabIndex = 259
        Me.IsConfigCode.Text = "Generate Config Code"
        Me.IsConfigCode.TextForNormal = "Generate Config Code"
        Me.IsConfigCode.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(651, 368)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 260
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(887, 41)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 261
        Me.Button3.Text = "His_Lock"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(887, 70)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(118, 23)
        Me.Button5.TabIndex = 262
        Me.Button5.Text = "His_Lock2"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'LabelSp1
        '
        Me.LabelSp1.AutoSize = True
        Me.LabelSp1.Location = New System.Drawing.Point(743, 345)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(60, 16)
        Me.LabelSp1.TabIndex = 263
        Me.LabelSp1.Text = "LabelSp1"
        '
        'frmThemeMaker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkSlateGray
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0, Byte)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Byte)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Byte)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Byte)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Byte)
        Me.Border.InnerBorderLocation = New System.Drawing.Point(6, 30)
        Me.Border.InnerBorderModeOn = True
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(6, 6)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.ModeOn = True
        Me.ClientSize = New System.Drawing.Size(1244, 787)
        Me.Controls.Add(Me.LabelSp1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.IsConfigCode)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TxtBox1)
        Me.Controls.Add(Me.btnCode)
        Me.Controls.Add(Me.TxtBoxHint1)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.LabelSp237)
        Me.Controls.Add(Me.TbControl1)
        Me.Controls.Add(Me.LabelSp238)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.LabelSp235)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.LabelSp236)
        Me.Controls.Add(Me.btnFolder)
        Me.Controls.Add(Me.LabelSp233)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LabelSp234)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabelSp229)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LabelSp228)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Cbo1)
        Me.Controls.Add(Me.PropertyGrid2)
        Me.Controls.Add(Me.PropertyGrid1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.BoxRightOffset = New System.Drawing.Point(6, 0)
        Me.HisabForm.EscCloseSupport = True
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmThemeMaker"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmAppServer5"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.PropertyGrid1, 0)
        Me.Controls.SetChildIndex(Me.PropertyGrid2, 0)
        Me.Controls.SetChildIndex(Me.Cbo1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.LabelSp228, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.LabelSp229, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.LabelSp234, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.LabelSp233, 0)
        Me.Controls.SetChildIndex(Me.btnFolder, 0)
        Me.Controls.SetChildIndex(Me.LabelSp236, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.Controls.SetChildIndex(Me.LabelSp235, 0)
        Me.Controls.SetChildIndex(Me.btnRemove, 0)
        Me.Controls.SetChildIndex(Me.LabelSp238, 0)
        Me.Controls.SetChildIndex(Me.TbControl1, 0)
        Me.Controls.SetChildIndex(Me.LabelSp237, 0)
        Me.Controls.SetChildIndex(Me.Panel7, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.btnReset, 0)
        Me.Controls.SetChildIndex(Me.btnRefresh, 0)
        Me.Controls.SetChildIndex(Me.TxtBoxHint1, 0)
        Me.Controls.SetChildIndex(Me.btnCode, 0)
        Me.Controls.SetChildIndex(Me.TxtBox1, 0)
        Me.Controls.SetChildIndex(Me.Label23, 0)
        Me.Controls.SetChildIndex(Me.Label25, 0)
        Me.Controls.SetChildIndex(Me.Label27, 0)
        Me.Controls.SetChildIndex(Me.Label29, 0)
        Me.Controls.SetChildIndex(Me.IsConfigCode, 0)
        Me.Controls.SetChildIndex(Me.Button2, 0)
        Me.Controls.SetChildIndex(Me.Button3, 0)
        Me.Controls.SetChildIndex(Me.Button5, 0)
        Me.Controls.SetChildIndex(Me.LabelSp1, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TbControl1.ResumeLayout(False)
        Me.TabSkins.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Controls.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As Controls.Label
    Friend WithEvents Label3 As Controls.Label
    Friend WithEvents btnFolder As Controls.xButton
    Friend WithEvents btnSave As Controls.CButton
    Friend WithEvents btnRemove As Controls.CButton
    Friend WithEvents TbControl1 As Controls.TbControl
    Friend WithEvents btnReset As Controls.CButton
    Friend WithEvents btnRefresh As Controls.CButton
    Friend WithEvents Label110 As Controls.Label
    Friend WithEvents Label120 As Controls.Label
    Friend WithEvents TxtBoxHint1 As Controls.TxtBoxHint
    Friend WithEvents btnCode As Controls.CButton
    Friend WithEvents TxtBox1 As Controls.TxtBox
    Friend WithEvents Panel6 As Controls.Panel
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Label22 As Controls.Label
    Friend WithEvents Label21 As Controls.Label
    Friend WithEvents Label9 As Controls.Label
    Friend WithEvents LabelSp232 As Controls.LabelSp
    Friend WithEvents Panel5 As Controls.Panel
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label20 As Controls.Label
    Friend WithEvents Label19 As Controls.Label
    Friend WithEvents Label8 As Controls.Label
    Friend WithEvents LabelSp231 As Controls.LabelSp
    Friend WithEvents Panel4 As Controls.Panel
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label18 As Controls.Label
    Friend WithEvents Label17 As Controls.Label
    Friend WithEvents Label7 As Controls.Label
    Friend WithEvents LabelSp230 As Controls.LabelSp
    Friend WithEvents Panel3 As Controls.Panel
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label16 As Controls.Label
    Friend WithEvents Label15 As Controls.Label
    Friend WithEvents Label6 As Controls.Label
    Friend WithEvents LabelSp227 As Controls.LabelSp
    Friend WithEvents Panel2 As Controls.Panel
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label14 As Controls.Label
    Friend WithEvents Label13 As Controls.Label
    Friend WithEvents Label5 As Controls.Label
    Friend WithEvents LabelSp226 As Controls.LabelSp
    Friend WithEvents Panel1 As Controls.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label12 As Controls.Label
    Friend WithEvents Label11 As Controls.Label
    Friend WithEvents Label4 As Controls.Label
    Friend WithEvents LabelSp225 As Controls.LabelSp
    Friend WithEvents Label130 As Controls.Label
    Friend WithEvents Label30 As Controls.Label
    Friend WithEvents Label28 As Controls.Label
    Friend WithEvents Label26 As Controls.Label
    Friend WithEvents Label24 As Controls.Label
    Friend WithEvents Label23 As Controls.Label
    Friend WithEvents Label25 As Controls.Label
    Friend WithEvents Label27 As Controls.Label
    Friend WithEvents Label29 As Controls.Label
    Friend WithEvents IsConfigCode As Controls.ChkBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents LabelSp1 As Controls.LabelSp
End Class
End Namespace
