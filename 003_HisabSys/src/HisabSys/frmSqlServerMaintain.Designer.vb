Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSqlServerMaintain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSqlServerMaintain))
        Me.Label1 = New HisabSys.Controls.Label()
        Me.lblTableNm = New HisabSys.Controls.Label()
        Me.txtTableNm = New HisabSys.Controls.TxtBox()
        Me.txtSourceDb = New HisabSys.Controls.TxtBox()
        Me.txtTargetDb = New HisabSys.Controls.TxtBox()
        Me.chkTableExist = New HisabSys.Controls.ChkBox()
        Me.btnSourceDb = New HisabSys.Controls.xButton()
        Me.btnTargetDb = New HisabSys.Controls.xButton()
        Me.btnCopy = New HisabSys.Controls.xButton()
        Me.lblExistTargetTbl = New HisabSys.Controls.Label()
        Me.lblExistSourceTbl = New HisabSys.Controls.Label()
        Me.lblStatus = New HisabSys.Controls.Label()
        Me.btnSourceFill1 = New HisabSys.Controls.xButton()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.btnTargetFill2 = New HisabSys.Controls.xButton()
        Me.txtOperation = New HisabSys.Controls.TxtBox()
        Me.Panel1 = New HisabSys.Controls.Panel()
        Me.Label6 = New HisabSys.Controls.Label()
        Me.Label5 = New HisabSys.Controls.Label()
        Me.Label4 = New HisabSys.Controls.Label()
        Me.Label3 = New HisabSys.Controls.Label()
        Me.Label2 = New HisabSys.Controls.Label()
        Me.btnAccess = New HisabSys.Controls.xButton()
        Me.Label7 = New HisabSys.Controls.Label()
        Me.Label8 = New HisabSys.Controls.Label()
        Me.Label9 = New HisabSys.Controls.Label()
        Me.Label11 = New HisabSys.Controls.Label()
        Me.Label10 = New HisabSys.Controls.Label()
        Me.btnCreateCat = New HisabSys.Controls.xButton()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.btnMkMisMachList = New HisabSys.Controls.CButton()
        Me.btnReportExtrasTarget = New HisabSys.Controls.CButton()
        Me.Label12 = New HisabSys.Controls.Label()
        Me.Label13 = New HisabSys.Controls.Label()
        Me.ListBox4 = New System.Windows.Forms.ListBox()
        Me.Label14 = New HisabSys.Controls.Label()
        Me.Label15 = New HisabSys.Controls.Label()
        Me.btnCopyAbsentAll = New HisabSys.Controls.xButton()
        Me.Label16 = New HisabSys.Controls.Label()
        Me.Label17 = New HisabSys.Controls.Label()
        Me.Label18 = New HisabSys.Controls.Label()
        Me.Label19 = New HisabSys.Controls.Label()
        Me.btnOnOff = New HisabSys.Controls.CButton()
        Me.btnCopyData = New HisabSys.Controls.xButton()
        Me.chkViewList = New HisabSys.Controls.ChkBox()
        Me.btnAllFK1 = New HisabSys.Controls.xButton()
        Me.btnCopyAll = New HisabSys.Controls.xButton()
        Me.Label20 = New HisabSys.Controls.Label()
        Me.Label21 = New HisabSys.Controls.Label()
        Me.Label22 = New HisabSys.Controls.Label()
        Me.Label23 = New HisabSys.Controls.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnTablesCompare = New HisabSys.Controls.CButton()
        Me.lblSourceCollate = New HisabSys.Controls.Label()
        Me.lblTargetCollate = New HisabSys.Controls.Label()
        Me.Label24 = New HisabSys.Controls.Label()
        Me.Label25 = New HisabSys.Controls.Label()
        Me.Label26 = New HisabSys.Controls.Label()
        Me.Label27 = New HisabSys.Controls.Label()
        Me.ListBox5 = New System.Windows.Forms.ListBox()
        Me.Label28 = New HisabSys.Controls.Label()
        Me.Label29 = New HisabSys.Controls.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Gold
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(270, 19)
        Me.Label1.StatusBarText.StatusBarText = Nothing
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Copy/Compare Table(s) In Server"
        '
        'lblTableNm
        '
        Me.lblTableNm.AutoSize = True
        Me.lblTableNm.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTableNm.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblTableNm.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTableNm.Location = New System.Drawing.Point(49, 246)
        Me.lblTableNm.Name = "lblTableNm"
        Me.lblTableNm.Size = New System.Drawing.Size(80, 14)
        Me.lblTableNm.StatusBarText.StatusBarText = Nothing
        Me.lblTableNm.TabIndex = 0
        Me.lblTableNm.Text = "Table Name:"
        '
        'txtTableNm
        '
        Me.txtTableNm.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTableNm.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtTableNm.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtTableNm.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtTableNm.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTableNm.Location = New System.Drawing.Point(155, 244)
        Me.txtTableNm.Name = "txtTableNm"
        Me.txtTableNm.Size = New System.Drawing.Size(324, 22)
        Me.txtTableNm.StatusBarText.StatusBarText = Nothing
        Me.txtTableNm.TabIndex = 1
        '
        'txtSourceDb
        '
        Me.txtSourceDb.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtSourceDb.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtSourceDb.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtSourceDb.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtSourceDb.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSourceDb.Location = New System.Drawing.Point(155, 187)
        Me.txtSourceDb.Name = "txtSourceDb"
        Me.txtSourceDb.Size = New System.Drawing.Size(100, 23)
        Me.txtSourceDb.StatusBarText.StatusBarText = Nothing
        Me.txtSourceDb.TabIndex = 3
        '
        'txtTargetDb
        '
        Me.txtTargetDb.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTargetDb.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtTargetDb.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtTargetDb.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtTargetDb.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTargetDb.Location = New System.Drawing.Point(380, 187)
        Me.txtTargetDb.Name = "txtTargetDb"
        Me.txtTargetDb.Size = New System.Drawing.Size(100, 23)
        Me.txtTargetDb.StatusBarText.StatusBarText = Nothing
        Me.txtTargetDb.TabIndex = 5
        '
        'chkTableExist
        '
        Me.chkTableExist.AutoSize = True
        Me.chkTableExist.BackColor = System.Drawing.Color.Transparent
        Me.chkTableExist.Checked = True
        Me.chkTableExist.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTableExist.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTableExist.Location = New System.Drawing.Point(53, 116)
        Me.chkTableExist.Name = "chkTableExist"
        Me.chkTableExist.Size = New System.Drawing.Size(127, 20)
        Me.chkTableExist.TabIndex = 11
        Me.chkTableExist.Text = "Check Table Exist"
        Me.chkTableExist.TextForNormal = "Check Table Exist"
        Me.chkTableExist.UseVisualStyleBackColor = False
        '
        'btnSourceDb
        '
        Me.btnSourceDb.BackColor = System.Drawing.Color.Transparent
        Me.btnSourceDb.BackColorOfGp = System.Drawing.Color.Cyan
        Me.btnSourceDb.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnSourceDb.Border.Color = System.Drawing.Color.CadetBlue
        Me.btnSourceDb.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnSourceDb.Corners.All = CType(0, Short)
        Me.btnSourceDb.Corners.LowerLeft = CType(0, Short)
        Me.btnSourceDb.Corners.LowerRight = CType(0, Short)
        Me.btnSourceDb.Corners.UpperLeft = CType(0, Short)
        Me.btnSourceDb.Corners.UpperRight = CType(0, Short)
        Me.btnSourceDb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSourceDb.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSourceDb.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSourceDb.ForeColor = System.Drawing.Color.White
        Me.btnSourceDb.Location = New System.Drawing.Point(482, 244)
        Me.btnSourceDb.Name = "btnSourceDb"
        Me.btnSourceDb.Size = New System.Drawing.Size(78, 22)
        Me.btnSourceDb.TabIndex = 12
        Me.btnSourceDb.Text = "Is Table Exist"
        Me.btnSourceDb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnTargetDb
        '
        Me.btnTargetDb.BackColor = System.Drawing.Color.Transparent
        Me.btnTargetDb.BackColorOfGp = System.Drawing.Color.Cyan
        Me.btnTargetDb.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnTargetDb.Border.Color = System.Drawing.Color.CadetBlue
        Me.btnTargetDb.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnTargetDb.Corners.All = CType(0, Short)
        Me.btnTargetDb.Corners.LowerLeft = CType(0, Short)
        Me.btnTargetDb.Corners.LowerRight = CType(0, Short)
        Me.btnTargetDb.Corners.UpperLeft = CType(0, Short)
        Me.btnTargetDb.Corners.UpperRight = CType(0, Short)
        Me.btnTargetDb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTargetDb.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnTargetDb.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTargetDb.ForeColor = System.Drawing.Color.White
        Me.btnTargetDb.Location = New System.Drawing.Point(482, 187)
        Me.btnTargetDb.Name = "btnTargetDb"
        Me.btnTargetDb.Size = New System.Drawing.Size(78, 23)
        Me.btnTargetDb.TabIndex = 13
        Me.btnTargetDb.Text = "Is Table Exist"
        Me.btnTargetDb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTargetDb.Visible = False
        '
        'btnCopy
        '
        Me.btnCopy.BackColor = System.Drawing.Color.Transparent
        Me.btnCopy.BackColorOfGp = System.Drawing.Color.Lime
        Me.btnCopy.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCopy.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnCopy.Corners.All = CType(2, Short)
        Me.btnCopy.Corners.LowerLeft = CType(2, Short)
        Me.btnCopy.Corners.LowerRight = CType(2, Short)
        Me.btnCopy.Corners.UpperLeft = CType(2, Short)
        Me.btnCopy.Corners.UpperRight = CType(2, Short)
        Me.btnCopy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopy.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCopy.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopy.ForeColor = System.Drawing.Color.White
        Me.btnCopy.GlassGlowColor = System.Drawing.Color.Yellow
        Me.btnCopy.Location = New System.Drawing.Point(613, 275)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(152, 33)
        Me.btnCopy.TabIndex = 6
        Me.btnCopy.Text = "Copy Table"
        Me.btnCopy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExistTargetTbl
        '
        Me.lblExistTargetTbl.AutoSize = True
        Me.lblExistTargetTbl.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblExistTargetTbl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExistTargetTbl.Location = New System.Drawing.Point(377, 270)
        Me.lblExistTargetTbl.Name = "lblExistTargetTbl"
        Me.lblExistTargetTbl.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.lblExistTargetTbl.Size = New System.Drawing.Size(92, 13)
        Me.lblExistTargetTbl.StatusBarText.StatusBarText = Nothing
        Me.lblExistTargetTbl.TabIndex = 16
        Me.lblExistTargetTbl.Text = "Target Database:"
        '
        'lblExistSourceTbl
        '
        Me.lblExistSourceTbl.AutoSize = True
        Me.lblExistSourceTbl.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblExistSourceTbl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExistSourceTbl.Location = New System.Drawing.Point(153, 270)
        Me.lblExistSourceTbl.Name = "lblExistSourceTbl"
        Me.lblExistSourceTbl.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.lblExistSourceTbl.Size = New System.Drawing.Size(93, 13)
        Me.lblExistSourceTbl.StatusBarText.StatusBarText = Nothing
        Me.lblExistSourceTbl.TabIndex = 15
        Me.lblExistSourceTbl.Text = "Source Database:"
        '
        'lblStatus
        '
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatus.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblStatus.FillColor.FillColorA = System.Drawing.Color.SlateGray
        Me.lblStatus.FillColor.FillColorB = System.Drawing.Color.DarkGray
        Me.lblStatus.FillColor.FillColorC = System.Drawing.Color.DimGray
        Me.lblStatus.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(0, 654)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(1000, 26)
        Me.lblStatus.StatusBarText.StatusBarText = Nothing
        Me.lblStatus.TabIndex = 17
        Me.lblStatus.Text = "lblStatus"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStatus.TextOffset = New System.Drawing.Point(5, 1)
        '
        'btnSourceFill1
        '
        Me.btnSourceFill1.BackColor = System.Drawing.Color.Transparent
        Me.btnSourceFill1.BackColorOfGp = System.Drawing.Color.Red
        Me.btnSourceFill1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnSourceFill1.Border.Color = System.Drawing.Color.SaddleBrown
        Me.btnSourceFill1.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnSourceFill1.Corners.All = CType(0, Short)
        Me.btnSourceFill1.Corners.LowerLeft = CType(0, Short)
        Me.btnSourceFill1.Corners.LowerRight = CType(0, Short)
        Me.btnSourceFill1.Corners.UpperLeft = CType(0, Short)
        Me.btnSourceFill1.Corners.UpperRight = CType(0, Short)
        Me.btnSourceFill1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSourceFill1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSourceFill1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSourceFill1.ForeColor = System.Drawing.Color.White
        Me.btnSourceFill1.Location = New System.Drawing.Point(157, 339)
        Me.btnSourceFill1.Name = "btnSourceFill1"
        Me.btnSourceFill1.Size = New System.Drawing.Size(180, 23)
        Me.btnSourceFill1.TabIndex = 18
        Me.btnSourceFill1.Text = "Fill Table List of Source"
        Me.btnSourceFill1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListBox1
        '
        Me.ListBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(157, 365)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(180, 238)
        Me.ListBox1.TabIndex = 19
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(380, 365)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(180, 238)
        Me.ListBox2.TabIndex = 21
        '
        'btnTargetFill2
        '
        Me.btnTargetFill2.BackColor = System.Drawing.Color.Transparent
        Me.btnTargetFill2.BackColorOfGp = System.Drawing.Color.IndianRed
        Me.btnTargetFill2.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnTargetFill2.Border.Color = System.Drawing.Color.SaddleBrown
        Me.btnTargetFill2.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnTargetFill2.Corners.All = CType(0, Short)
        Me.btnTargetFill2.Corners.LowerLeft = CType(0, Short)
        Me.btnTargetFill2.Corners.LowerRight = CType(0, Short)
        Me.btnTargetFill2.Corners.UpperLeft = CType(0, Short)
        Me.btnTargetFill2.Corners.UpperRight = CType(0, Short)
        Me.btnTargetFill2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTargetFill2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnTargetFill2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTargetFill2.ForeColor = System.Drawing.Color.White
        Me.btnTargetFill2.Location = New System.Drawing.Point(380, 339)
        Me.btnTargetFill2.Name = "btnTargetFill2"
        Me.btnTargetFill2.Size = New System.Drawing.Size(180, 23)
        Me.btnTargetFill2.TabIndex = 20
        Me.btnTargetFill2.Text = "Fill Table List of Target"
        Me.btnTargetFill2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOperation
        '
        Me.txtOperation.BackColor = System.Drawing.Color.White
        Me.txtOperation.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtOperation.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtOperation.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtOperation.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtOperation.Location = New System.Drawing.Point(613, 313)
        Me.txtOperation.Multiline = True
        Me.txtOperation.Name = "txtOperation"
        Me.txtOperation.ReadOnly = True
        Me.txtOperation.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOperation.Size = New System.Drawing.Size(318, 336)
        Me.txtOperation.StatusBarText.StatusBarText = Nothing
        Me.txtOperation.TabIndex = 22
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Background.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Panel1.Background.FillColor.FillColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Background.FillColor.FillColorC = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Background.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.Panel1.Background.FillColor.LinearBrushType = HisabSys.eLinearBrushType.GradientRotation
        Me.Panel1.Background.FillColor.LinearRotation = 45.0!
        Me.Panel1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.btnAccess)
        Me.Panel1.Corners.All = CType(6, Short)
        Me.Panel1.Corners.LowerLeft = CType(6, Short)
        Me.Panel1.Corners.LowerRight = CType(6, Short)
        Me.Panel1.Corners.UpperLeft = CType(6, Short)
        Me.Panel1.Corners.UpperRight = CType(6, Short)
        Me.Panel1.Location = New System.Drawing.Point(952, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(210, 261)
        Me.Panel1.TabIndex = 23
        Me.Panel1.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label6.Location = New System.Drawing.Point(74, 171)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.StatusBarText.StatusBarText = "MyServer"
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Label6"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label5.Location = New System.Drawing.Point(74, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.StatusBarText.StatusBarText = "Permit_Dt"
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Label5"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label4.Location = New System.Drawing.Point(74, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.StatusBarText.StatusBarText = Nothing
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Label4"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label3.Location = New System.Drawing.Point(74, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.StatusBarText.StatusBarText = Nothing
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label2.Location = New System.Drawing.Point(74, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.StatusBarText.StatusBarText = Nothing
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Label2"
        '
        'btnAccess
        '
        Me.btnAccess.BackColor = System.Drawing.Color.Transparent
        Me.btnAccess.BackColorOfGp = System.Drawing.Color.SpringGreen
        Me.btnAccess.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnAccess.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnAccess.Corners.All = CType(-1, Short)
        Me.btnAccess.Corners.LowerLeft = CType(0, Short)
        Me.btnAccess.Corners.LowerRight = CType(0, Short)
        Me.btnAccess.Corners.UpperLeft = CType(6, Short)
        Me.btnAccess.Corners.UpperRight = CType(6, Short)
        Me.btnAccess.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAccess.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnAccess.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAccess.ForeColor = System.Drawing.Color.White
        Me.btnAccess.GlassGlowColor = System.Drawing.Color.Yellow
        Me.btnAccess.Location = New System.Drawing.Point(1, 0)
        Me.btnAccess.Name = "btnAccess"
        Me.btnAccess.Size = New System.Drawing.Size(208, 33)
        Me.btnAccess.TabIndex = 7
        Me.btnAccess.Text = "Access"
        Me.btnAccess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(50, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 14)
        Me.Label7.StatusBarText.StatusBarText = Nothing
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "DataCatalog:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(142, 55)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 16)
        Me.Label8.StatusBarText.StatusBarText = Nothing
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Catalog"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(247, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 16)
        Me.Label9.StatusBarText.StatusBarText = Nothing
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Present"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(247, 82)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 16)
        Me.Label11.StatusBarText.StatusBarText = Nothing
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "Present"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(142, 82)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(75, 16)
        Me.Label10.StatusBarText.StatusBarText = Nothing
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Catalog.bak"
        '
        'btnCreateCat
        '
        Me.btnCreateCat.BackColor = System.Drawing.Color.Transparent
        Me.btnCreateCat.BackColorOfGp = System.Drawing.Color.Purple
        Me.btnCreateCat.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCreateCat.Border.Color = System.Drawing.Color.Purple
        Me.btnCreateCat.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnCreateCat.Corners.All = CType(2, Short)
        Me.btnCreateCat.Corners.LowerLeft = CType(2, Short)
        Me.btnCreateCat.Corners.LowerRight = CType(2, Short)
        Me.btnCreateCat.Corners.UpperLeft = CType(2, Short)
        Me.btnCreateCat.Corners.UpperRight = CType(2, Short)
        Me.btnCreateCat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCreateCat.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCreateCat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateCat.ForeColor = System.Drawing.Color.White
        Me.btnCreateCat.Location = New System.Drawing.Point(381, 79)
        Me.btnCreateCat.Name = "btnCreateCat"
        Me.btnCreateCat.Size = New System.Drawing.Size(102, 24)
        Me.btnCreateCat.TabIndex = 30
        Me.btnCreateCat.Text = "Create Catalog"
        Me.btnCreateCat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListBox3
        '
        Me.ListBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListBox3.ForeColor = System.Drawing.Color.DodgerBlue
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.Location = New System.Drawing.Point(613, 123)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(130, 108)
        Me.ListBox3.TabIndex = 34
        '
        'btnMkMisMachList
        '
        Me.btnMkMisMachList.BackColor = System.Drawing.Color.White
        Me.btnMkMisMachList.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnMkMisMachList.Border.Color = System.Drawing.Color.DimGray
        Me.btnMkMisMachList.Border.ModeOn = True
        Me.btnMkMisMachList.Corners.All = CType(2, Short)
        Me.btnMkMisMachList.Corners.LowerLeft = CType(2, Short)
        Me.btnMkMisMachList.Corners.LowerRight = CType(2, Short)
        Me.btnMkMisMachList.Corners.UpperLeft = CType(2, Short)
        Me.btnMkMisMachList.Corners.UpperRight = CType(2, Short)
        Me.btnMkMisMachList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMkMisMachList.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnMkMisMachList.FillColor.FillColorA = System.Drawing.Color.DeepSkyBlue
        Me.btnMkMisMachList.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnMkMisMachList.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMkMisMachList.ForeColor = System.Drawing.Color.White
        Me.btnMkMisMachList.ImageIndex = 0
        Me.btnMkMisMachList.IsClicked = False
        Me.btnMkMisMachList.Location = New System.Drawing.Point(613, 69)
        Me.btnMkMisMachList.Name = "btnMkMisMachList"
        Me.btnMkMisMachList.Size = New System.Drawing.Size(262, 33)
        Me.btnMkMisMachList.TabIndex = 36
        Me.btnMkMisMachList.Text = "Make Miss-match list"
        Me.btnMkMisMachList.UseVisualStyleBackColor = False
        '
        'btnReportExtrasTarget
        '
        Me.btnReportExtrasTarget.BackColor = System.Drawing.Color.White
        Me.btnReportExtrasTarget.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnReportExtrasTarget.Border.Color = System.Drawing.Color.DimGray
        Me.btnReportExtrasTarget.Border.ModeOn = True
        Me.btnReportExtrasTarget.Corners.All = CType(2, Short)
        Me.btnReportExtrasTarget.Corners.LowerLeft = CType(2, Short)
        Me.btnReportExtrasTarget.Corners.LowerRight = CType(2, Short)
        Me.btnReportExtrasTarget.Corners.UpperLeft = CType(2, Short)
        Me.btnReportExtrasTarget.Corners.UpperRight = CType(2, Short)
        Me.btnReportExtrasTarget.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnReportExtrasTarget.FillByCustom = HisabSys.Controls.CButton.eHisabBlandColor.Green
        Me.btnReportExtrasTarget.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnReportExtrasTarget.FillColor.FillColorA = System.Drawing.Color.DarkSeaGreen
        Me.btnReportExtrasTarget.FillColor.FillColorB = System.Drawing.Color.ForestGreen
        Me.btnReportExtrasTarget.FillColor.FillColorC = System.Drawing.Color.DarkGreen
        Me.btnReportExtrasTarget.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnReportExtrasTarget.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReportExtrasTarget.ForeColor = System.Drawing.Color.White
        Me.btnReportExtrasTarget.ImageIndex = 0
        Me.btnReportExtrasTarget.IsClicked = False
        Me.btnReportExtrasTarget.Location = New System.Drawing.Point(880, 69)
        Me.btnReportExtrasTarget.Name = "btnReportExtrasTarget"
        Me.btnReportExtrasTarget.Size = New System.Drawing.Size(104, 33)
        Me.btnReportExtrasTarget.TabIndex = 37
        Me.btnReportExtrasTarget.Text = "Report Extra Tables in Target"
        Me.btnReportExtrasTarget.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(154, 321)
        Me.Label12.Name = "Label12"
        Me.Label12.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label12.Size = New System.Drawing.Size(57, 13)
        Me.Label12.StatusBarText.StatusBarText = Nothing
        Me.Label12.TabIndex = 38
        Me.Label12.Text = "Database:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(377, 321)
        Me.Label13.Name = "Label13"
        Me.Label13.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label13.Size = New System.Drawing.Size(57, 13)
        Me.Label13.StatusBarText.StatusBarText = Nothing
        Me.Label13.TabIndex = 39
        Me.Label13.Text = "Database:"
        '
        'ListBox4
        '
        Me.ListBox4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListBox4.ForeColor = System.Drawing.Color.Chocolate
        Me.ListBox4.FormattingEnabled = True
        Me.ListBox4.Location = New System.Drawing.Point(749, 123)
        Me.ListBox4.Name = "ListBox4"
        Me.ListBox4.Size = New System.Drawing.Size(126, 108)
        Me.ListBox4.TabIndex = 40
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(611, 110)
        Me.Label14.Name = "Label14"
        Me.Label14.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label14.Size = New System.Drawing.Size(51, 11)
        Me.Label14.StatusBarText.StatusBarText = Nothing
        Me.Label14.TabIndex = 41
        Me.Label14.Text = "Absent list:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(747, 110)
        Me.Label15.Name = "Label15"
        Me.Label15.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label15.Size = New System.Drawing.Size(68, 11)
        Me.Label15.StatusBarText.StatusBarText = Nothing
        Me.Label15.TabIndex = 42
        Me.Label15.Text = "Miss-match list:"
        '
        'btnCopyAbsentAll
        '
        Me.btnCopyAbsentAll.BackColor = System.Drawing.Color.Transparent
        Me.btnCopyAbsentAll.BackColorOfGp = System.Drawing.Color.SpringGreen
        Me.btnCopyAbsentAll.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCopyAbsentAll.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnCopyAbsentAll.Corners.All = CType(2, Short)
        Me.btnCopyAbsentAll.Corners.LowerLeft = CType(2, Short)
        Me.btnCopyAbsentAll.Corners.LowerRight = CType(2, Short)
        Me.btnCopyAbsentAll.Corners.UpperLeft = CType(2, Short)
        Me.btnCopyAbsentAll.Corners.UpperRight = CType(2, Short)
        Me.btnCopyAbsentAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopyAbsentAll.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCopyAbsentAll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopyAbsentAll.ForeColor = System.Drawing.Color.White
        Me.btnCopyAbsentAll.GlassGlowColor = System.Drawing.Color.Yellow
        Me.btnCopyAbsentAll.Location = New System.Drawing.Point(613, 235)
        Me.btnCopyAbsentAll.Name = "btnCopyAbsentAll"
        Me.btnCopyAbsentAll.Size = New System.Drawing.Size(129, 19)
        Me.btnCopyAbsentAll.TabIndex = 44
        Me.btnCopyAbsentAll.Text = "Copy All Absent Tables"
        Me.btnCopyAbsentAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label16.Border.Color = System.Drawing.Color.SaddleBrown
        Me.Label16.Border.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.Label16.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label16.FillColor.FillColorA = System.Drawing.Color.PaleVioletRed
        Me.Label16.FillColor.FillColorB = System.Drawing.Color.Crimson
        Me.Label16.FillColor.FillColorC = System.Drawing.Color.Firebrick
        Me.Label16.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Yellow
        Me.Label16.Location = New System.Drawing.Point(154, 160)
        Me.Label16.Name = "Label16"
        Me.Label16.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label16.Size = New System.Drawing.Size(181, 24)
        Me.Label16.StatusBarText.StatusBarText = Nothing
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "Source Database:"
        '
        'Label17
        '
        Me.Label17.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label17.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(49, 156)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(512, 2)
        Me.Label17.StatusBarText.StatusBarText = Nothing
        Me.Label17.TabIndex = 47
        '
        'Label18
        '
        Me.Label18.Appearance = HisabSys.eLabelTyp.Divider
        Me.Label18.Divider.Color = System.Drawing.Color.DimGray
        Me.Label18.Divider.ColorApply = True
        Me.Label18.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(51, 106)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(512, 2)
        Me.Label18.StatusBarText.StatusBarText = Nothing
        Me.Label18.TabIndex = 48
        '
        'Label19
        '
        Me.Label19.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.Label19.Border.Color = System.Drawing.Color.Black
        Me.Label19.Border.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.Label19.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label19.FillColor.FillColorA = System.Drawing.Color.Purple
        Me.Label19.FillColor.FillColorB = System.Drawing.Color.Purple
        Me.Label19.FillColor.FillColorC = System.Drawing.Color.DarkMagenta
        Me.Label19.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Yellow
        Me.Label19.Location = New System.Drawing.Point(379, 160)
        Me.Label19.Name = "Label19"
        Me.Label19.Opacity.Opacity = 5
        Me.Label19.Opacity.OpacityMode = True
        Me.Label19.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label19.Size = New System.Drawing.Size(181, 24)
        Me.Label19.StatusBarText.StatusBarText = Nothing
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Target Database:"
        '
        'btnOnOff
        '
        Me.btnOnOff.BackColor = System.Drawing.Color.White
        Me.btnOnOff.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnOnOff.Border.Color = System.Drawing.Color.DimGray
        Me.btnOnOff.Border.ModeOn = True
        Me.btnOnOff.Corners.All = CType(2, Short)
        Me.btnOnOff.Corners.LowerLeft = CType(2, Short)
        Me.btnOnOff.Corners.LowerRight = CType(2, Short)
        Me.btnOnOff.Corners.UpperLeft = CType(2, Short)
        Me.btnOnOff.Corners.UpperRight = CType(2, Short)
        Me.btnOnOff.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOnOff.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnOnOff.FillColor.FillColorA = System.Drawing.Color.DeepSkyBlue
        Me.btnOnOff.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnOnOff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOnOff.ForeColor = System.Drawing.Color.White
        Me.btnOnOff.ImageIndex = 0
        Me.btnOnOff.IsClicked = False
        Me.btnOnOff.Location = New System.Drawing.Point(951, 616)
        Me.btnOnOff.Name = "btnOnOff"
        Me.btnOnOff.Shape = HisabSys.ZENVAREX.eShape.Ellipse
        Me.btnOnOff.Size = New System.Drawing.Size(29, 33)
        Me.btnOnOff.Switching.SwitchCaptionMode = True
        Me.btnOnOff.Switching.SwitchedText = "Off"
        Me.btnOnOff.TabIndex = 50
        Me.btnOnOff.Text = "On"
        Me.btnOnOff.ToolTipText = "Show/Hide MyServer"
        Me.btnOnOff.UseVisualStyleBackColor = False
        '
        'btnCopyData
        '
        Me.btnCopyData.BackColor = System.Drawing.Color.Transparent
        Me.btnCopyData.BackColorOfGp = System.Drawing.Color.Chartreuse
        Me.btnCopyData.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCopyData.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnCopyData.Corners.All = CType(2, Short)
        Me.btnCopyData.Corners.LowerLeft = CType(2, Short)
        Me.btnCopyData.Corners.LowerRight = CType(2, Short)
        Me.btnCopyData.Corners.UpperLeft = CType(2, Short)
        Me.btnCopyData.Corners.UpperRight = CType(2, Short)
        Me.btnCopyData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopyData.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCopyData.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopyData.ForeColor = System.Drawing.Color.White
        Me.btnCopyData.GlassGlowColor = System.Drawing.Color.Yellow
        Me.btnCopyData.Location = New System.Drawing.Point(777, 275)
        Me.btnCopyData.Name = "btnCopyData"
        Me.btnCopyData.Size = New System.Drawing.Size(154, 33)
        Me.btnCopyData.TabIndex = 51
        Me.btnCopyData.Tag = "Copy data"
        Me.btnCopyData.Text = "Remove-n-Copy Table"
        Me.btnCopyData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkViewList
        '
        Me.chkViewList.AutoSize = True
        Me.chkViewList.BackColor = System.Drawing.Color.Transparent
        Me.chkViewList.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkViewList.Location = New System.Drawing.Point(380, 116)
        Me.chkViewList.Name = "chkViewList"
        Me.chkViewList.Size = New System.Drawing.Size(126, 20)
        Me.chkViewList.TabIndex = 52
        Me.chkViewList.Text = "Show list of View"
        Me.chkViewList.TextForNormal = "Show list of View"
        Me.chkViewList.UseVisualStyleBackColor = True
        '
        'btnAllFK1
        '
        Me.btnAllFK1.BackColor = System.Drawing.Color.Transparent
        Me.btnAllFK1.BackColorOfGp = System.Drawing.Color.Lime
        Me.btnAllFK1.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnAllFK1.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnAllFK1.Corners.All = CType(1, Short)
        Me.btnAllFK1.Corners.LowerLeft = CType(1, Short)
        Me.btnAllFK1.Corners.LowerRight = CType(1, Short)
        Me.btnAllFK1.Corners.UpperLeft = CType(1, Short)
        Me.btnAllFK1.Corners.UpperRight = CType(1, Short)
        Me.btnAllFK1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAllFK1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnAllFK1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAllFK1.ForeColor = System.Drawing.Color.White
        Me.btnAllFK1.GlassGlowColor = System.Drawing.Color.Yellow
        Me.btnAllFK1.Location = New System.Drawing.Point(157, 604)
        Me.btnAllFK1.Name = "btnAllFK1"
        Me.btnAllFK1.Size = New System.Drawing.Size(180, 21)
        Me.btnAllFK1.TabIndex = 53
        Me.btnAllFK1.Text = "Copy All Foreign Keys"
        Me.btnAllFK1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAllFK1.Visible = False
        '
        'btnCopyAll
        '
        Me.btnCopyAll.BackColor = System.Drawing.Color.Transparent
        Me.btnCopyAll.BackColorOfGp = System.Drawing.Color.Lime
        Me.btnCopyAll.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnCopyAll.ColorBoxColor = System.Drawing.Color.Empty
        Me.btnCopyAll.Corners.All = CType(1, Short)
        Me.btnCopyAll.Corners.LowerLeft = CType(1, Short)
        Me.btnCopyAll.Corners.LowerRight = CType(1, Short)
        Me.btnCopyAll.Corners.UpperLeft = CType(1, Short)
        Me.btnCopyAll.Corners.UpperRight = CType(1, Short)
        Me.btnCopyAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopyAll.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnCopyAll.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopyAll.ForeColor = System.Drawing.Color.White
        Me.btnCopyAll.GlassGlowColor = System.Drawing.Color.Yellow
        Me.btnCopyAll.Location = New System.Drawing.Point(380, 604)
        Me.btnCopyAll.Name = "btnCopyAll"
        Me.btnCopyAll.Size = New System.Drawing.Size(180, 21)
        Me.btnCopyAll.TabIndex = 54
        Me.btnCopyAll.Text = "Copy All (Source to Target database)"
        Me.btnCopyAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyAll.Tooltip.ModeOn = True
        Me.btnCopyAll.Tooltip.Text = "Copy absent objs and replaced matched objs"
        Me.btnCopyAll.TooltipOn = True
        Me.btnCopyAll.TooltipText = "Copy absent objs and replaced matched objs"
        '
        'Label20
        '
        Me.Label20.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.IndianRed
        Me.Label20.Location = New System.Drawing.Point(139, 539)
        Me.Label20.Name = "Label20"
        Me.Label20.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label20.RotateAngle = -90
        Me.Label20.Size = New System.Drawing.Size(15, 62)
        Me.Label20.StatusBarText.StatusBarText = Nothing
        Me.Label20.TabIndex = 55
        Me.Label20.Text = "Count1:"
        '
        'Label21
        '
        Me.Label21.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.DarkMagenta
        Me.Label21.Location = New System.Drawing.Point(363, 540)
        Me.Label21.Name = "Label21"
        Me.Label21.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label21.RotateAngle = -90
        Me.Label21.Size = New System.Drawing.Size(15, 62)
        Me.Label21.StatusBarText.StatusBarText = Nothing
        Me.Label21.TabIndex = 56
        Me.Label21.Text = "Count2:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label22.Location = New System.Drawing.Point(665, 109)
        Me.Label22.Name = "Label22"
        Me.Label22.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label22.Size = New System.Drawing.Size(38, 11)
        Me.Label22.StatusBarText.StatusBarText = Nothing
        Me.Label22.TabIndex = 57
        Me.Label22.Text = "Count3:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Chocolate
        Me.Label23.Location = New System.Drawing.Point(821, 109)
        Me.Label23.Name = "Label23"
        Me.Label23.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label23.Size = New System.Drawing.Size(38, 11)
        Me.Label23.StatusBarText.StatusBarText = Nothing
        Me.Label23.TabIndex = 58
        Me.Label23.Text = "Count4:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(750, 234)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 22)
        Me.Button1.TabIndex = 59
        Me.Button1.Text = "Button1"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btnTablesCompare
        '
        Me.btnTablesCompare.BackColor = System.Drawing.Color.White
        Me.btnTablesCompare.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        Me.btnTablesCompare.Border.Color = System.Drawing.Color.DimGray
        Me.btnTablesCompare.Border.ModeOn = True
        Me.btnTablesCompare.Corners.All = CType(10, Short)
        Me.btnTablesCompare.Corners.LowerLeft = CType(10, Short)
        Me.btnTablesCompare.Corners.LowerRight = CType(10, Short)
        Me.btnTablesCompare.Corners.UpperLeft = CType(10, Short)
        Me.btnTablesCompare.Corners.UpperRight = CType(10, Short)
        Me.btnTablesCompare.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnTablesCompare.FillColor.FillColorA = System.Drawing.Color.DarkTurquoise
        Me.btnTablesCompare.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnTablesCompare.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnTablesCompare.ForeColor = System.Drawing.Color.White
        Me.btnTablesCompare.ImageIndex = 0
        Me.btnTablesCompare.IsClicked = False
        Me.btnTablesCompare.Location = New System.Drawing.Point(606, 38)
        Me.btnTablesCompare.Name = "btnTablesCompare"
        Me.btnTablesCompare.Size = New System.Drawing.Size(384, 25)
        Me.btnTablesCompare.TabIndex = 116
        Me.btnTablesCompare.Text = "Tables Compare"
        Me.btnTablesCompare.UseVisualStyleBackColor = False
        '
        'lblSourceCollate
        '
        Me.lblSourceCollate.AutoSize = True
        Me.lblSourceCollate.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblSourceCollate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSourceCollate.Location = New System.Drawing.Point(155, 213)
        Me.lblSourceCollate.Name = "lblSourceCollate"
        Me.lblSourceCollate.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.lblSourceCollate.Size = New System.Drawing.Size(80, 13)
        Me.lblSourceCollate.StatusBarText.StatusBarText = Nothing
        Me.lblSourceCollate.TabIndex = 117
        Me.lblSourceCollate.Text = "Source Collate:"
        '
        'lblTargetCollate
        '
        Me.lblTargetCollate.AutoSize = True
        Me.lblTargetCollate.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblTargetCollate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTargetCollate.Location = New System.Drawing.Point(378, 214)
        Me.lblTargetCollate.Name = "lblTargetCollate"
        Me.lblTargetCollate.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.lblTargetCollate.Size = New System.Drawing.Size(79, 13)
        Me.lblTargetCollate.StatusBarText.StatusBarText = Nothing
        Me.lblTargetCollate.TabIndex = 118
        Me.lblTargetCollate.Text = "Target Collate:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(50, 214)
        Me.Label24.Name = "Label24"
        Me.Label24.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label24.Size = New System.Drawing.Size(52, 13)
        Me.Label24.StatusBarText.StatusBarText = Nothing
        Me.Label24.TabIndex = 119
        Me.Label24.Text = "Collation:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(51, 192)
        Me.Label25.Name = "Label25"
        Me.Label25.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label25.Size = New System.Drawing.Size(87, 13)
        Me.Label25.StatusBarText.StatusBarText = Nothing
        Me.Label25.TabIndex = 120
        Me.Label25.Text = "Database Name:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(51, 341)
        Me.Label26.Name = "Label26"
        Me.Label26.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label26.Size = New System.Drawing.Size(93, 13)
        Me.Label26.StatusBarText.StatusBarText = Nothing
        Me.Label26.TabIndex = 121
        Me.Label26.Text = "Tables and views:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(553, 215)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(40, 11)
        Me.Label27.StatusBarText.StatusBarText = Nothing
        Me.Label27.TabIndex = 122
        Me.Label27.Text = "matched"
        '
        'ListBox5
        '
        Me.ListBox5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListBox5.ForeColor = System.Drawing.Color.Chocolate
        Me.ListBox5.FormattingEnabled = True
        Me.ListBox5.Location = New System.Drawing.Point(881, 123)
        Me.ListBox5.Name = "ListBox5"
        Me.ListBox5.Size = New System.Drawing.Size(103, 108)
        Me.ListBox5.TabIndex = 123
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(880, 109)
        Me.Label28.Name = "Label28"
        Me.Label28.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label28.Size = New System.Drawing.Size(75, 11)
        Me.Label28.StatusBarText.StatusBarText = Nothing
        Me.Label28.TabIndex = 124
        Me.Label28.Text = "Extras In Target:"
        Me.Label28.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Chocolate
        Me.Label29.Location = New System.Drawing.Point(883, 108)
        Me.Label29.Name = "Label29"
        Me.Label29.RenderText = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.Label29.Size = New System.Drawing.Size(38, 11)
        Me.Label29.StatusBarText.StatusBarText = Nothing
        Me.Label29.TabIndex = 125
        Me.Label29.Text = "Count4:"
        '
        'frmSqlServerMaintain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderLocation = New System.Drawing.Point(6, 30)
        Me.Border.InnerBorderModeOn = True
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(6, 6)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.ModeOn = True
        Me.ClientSize = New System.Drawing.Size(1000, 680)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.ListBox5)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.lblTargetCollate)
        Me.Controls.Add(Me.lblSourceCollate)
        Me.Controls.Add(Me.btnTablesCompare)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.btnCopyAll)
        Me.Controls.Add(Me.btnAllFK1)
        Me.Controls.Add(Me.chkViewList)
        Me.Controls.Add(Me.btnCopyData)
        Me.Controls.Add(Me.btnOnOff)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.btnCopyAbsentAll)
        Me.Controls.Add(Me.ListBox4)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.btnReportExtrasTarget)
        Me.Controls.Add(Me.btnMkMisMachList)
        Me.Controls.Add(Me.ListBox3)
        Me.Controls.Add(Me.btnCreateCat)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtOperation)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.btnTargetFill2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.btnSourceFill1)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblExistTargetTbl)
        Me.Controls.Add(Me.lblExistSourceTbl)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnTargetDb)
        Me.Controls.Add(Me.btnSourceDb)
        Me.Controls.Add(Me.chkTableExist)
        Me.Controls.Add(Me.txtTargetDb)
        Me.Controls.Add(Me.txtSourceDb)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblTableNm)
        Me.Controls.Add(Me.txtTableNm)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.ShowWait = False
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSqlServerMaintain"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSERVER_TABLE"
        Me.Controls.SetChildIndex(Me.Label23, 0)
        Me.Controls.SetChildIndex(Me.Label22, 0)
        Me.Controls.SetChildIndex(Me.Label14, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.txtTableNm, 0)
        Me.Controls.SetChildIndex(Me.lblTableNm, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtSourceDb, 0)
        Me.Controls.SetChildIndex(Me.txtTargetDb, 0)
        Me.Controls.SetChildIndex(Me.chkTableExist, 0)
        Me.Controls.SetChildIndex(Me.btnSourceDb, 0)
        Me.Controls.SetChildIndex(Me.btnTargetDb, 0)
        Me.Controls.SetChildIndex(Me.btnCopy, 0)
        Me.Controls.SetChildIndex(Me.lblExistSourceTbl, 0)
        Me.Controls.SetChildIndex(Me.lblExistTargetTbl, 0)
        Me.Controls.SetChildIndex(Me.lblStatus, 0)
        Me.Controls.SetChildIndex(Me.btnSourceFill1, 0)
        Me.Controls.SetChildIndex(Me.ListBox1, 0)
        Me.Controls.SetChildIndex(Me.btnTargetFill2, 0)
        Me.Controls.SetChildIndex(Me.ListBox2, 0)
        Me.Controls.SetChildIndex(Me.txtOperation, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.btnCreateCat, 0)
        Me.Controls.SetChildIndex(Me.ListBox3, 0)
        Me.Controls.SetChildIndex(Me.btnMkMisMachList, 0)
        Me.Controls.SetChildIndex(Me.btnReportExtrasTarget, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.ListBox4, 0)
        Me.Controls.SetChildIndex(Me.btnCopyAbsentAll, 0)
        Me.Controls.SetChildIndex(Me.Label16, 0)
        Me.Controls.SetChildIndex(Me.Label17, 0)
        Me.Controls.SetChildIndex(Me.Label18, 0)
        Me.Controls.SetChildIndex(Me.Label19, 0)
        Me.Controls.SetChildIndex(Me.btnOnOff, 0)
        Me.Controls.SetChildIndex(Me.btnCopyData, 0)
        Me.Controls.SetChildIndex(Me.chkViewList, 0)
        Me.Controls.SetChildIndex(Me.btnAllFK1, 0)
        Me.Controls.SetChildIndex(Me.btnCopyAll, 0)
        Me.Controls.SetChildIndex(Me.Label20, 0)
        Me.Controls.SetChildIndex(Me.Label21, 0)
        Me.Controls.SetChildIndex(Me.Button1, 0)
        Me.Controls.SetChildIndex(Me.btnTablesCompare, 0)
        Me.Controls.SetChildIndex(Me.lblSourceCollate, 0)
        Me.Controls.SetChildIndex(Me.lblTargetCollate, 0)
        Me.Controls.SetChildIndex(Me.Label24, 0)
        Me.Controls.SetChildIndex(Me.Label25, 0)
        Me.Controls.SetChildIndex(Me.Label26, 0)
        Me.Controls.SetChildIndex(Me.Label27, 0)
        Me.Controls.SetChildIndex(Me.ListBox5, 0)
        Me.Controls.SetChildIndex(Me.Label29, 0)
        Me.Controls.SetChildIndex(Me.Label28, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As HisabSys.Controls.Label
    Friend WithEvents lblTableNm As HisabSys.Controls.Label
    Friend WithEvents txtTableNm As HisabSys.Controls.TxtBox
    Friend WithEvents txtSourceDb As HisabSys.Controls.TxtBox
    Friend WithEvents txtTargetDb As HisabSys.Controls.TxtBox
    Friend WithEvents chkTableExist As HisabSys.Controls.ChkBox
    Friend WithEvents btnSourceDb As HisabSys.Controls.xButton
    Friend WithEvents btnTargetDb As HisabSys.Controls.xButton
    Friend WithEvents btnCopy As HisabSys.Controls.xButton
    Friend WithEvents lblExistTargetTbl As HisabSys.Controls.Label
    Friend WithEvents lblExistSourceTbl As HisabSys.Controls.Label
    Friend WithEvents lblStatus As HisabSys.Controls.Label
    Friend WithEvents btnSourceFill1 As HisabSys.Controls.xButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents btnTargetFill2 As HisabSys.Controls.xButton
    Friend WithEvents txtOperation As HisabSys.Controls.TxtBox
    Friend WithEvents Panel1 As HisabSys.Controls.Panel
    Friend WithEvents btnAccess As HisabSys.Controls.xButton
    Friend WithEvents Label3 As HisabSys.Controls.Label
    Friend WithEvents Label2 As HisabSys.Controls.Label
    Friend WithEvents Label5 As HisabSys.Controls.Label
    Friend WithEvents Label4 As HisabSys.Controls.Label
    Friend WithEvents Label6 As HisabSys.Controls.Label
    Friend WithEvents Label7 As HisabSys.Controls.Label
    Friend WithEvents Label8 As HisabSys.Controls.Label
    Friend WithEvents Label9 As HisabSys.Controls.Label
    Friend WithEvents Label11 As HisabSys.Controls.Label
    Friend WithEvents Label10 As HisabSys.Controls.Label
    Friend WithEvents btnCreateCat As HisabSys.Controls.xButton
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents btnMkMisMachList As HisabSys.Controls.CButton
    Friend WithEvents btnReportExtrasTarget As HisabSys.Controls.CButton
    Friend WithEvents Label12 As HisabSys.Controls.Label
    Friend WithEvents Label13 As HisabSys.Controls.Label
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox
    Friend WithEvents Label14 As HisabSys.Controls.Label
    Friend WithEvents Label15 As HisabSys.Controls.Label
    Friend WithEvents btnCopyAbsentAll As HisabSys.Controls.xButton
    Friend WithEvents Label16 As HisabSys.Controls.Label
    Friend WithEvents Label17 As HisabSys.Controls.Label
    Friend WithEvents Label18 As HisabSys.Controls.Label
    Friend WithEvents Label19 As HisabSys.Controls.Label
    Friend WithEvents btnOnOff As HisabSys.Controls.CButton
    Friend WithEvents btnCopyData As HisabSys.Controls.xButton
    Friend WithEvents chkViewList As HisabSys.Controls.ChkBox
    Friend WithEvents btnAllFK1 As HisabSys.Controls.xButton
    Friend WithEvents btnCopyAll As HisabSys.Controls.xButton
    Friend WithEvents Label20 As HisabSys.Controls.Label
    Friend WithEvents Label21 As HisabSys.Controls.Label
    Friend WithEvents Label22 As HisabSys.Controls.Label
    Friend WithEvents Label23 As HisabSys.Controls.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnTablesCompare As HisabSys.Controls.CButton
    Friend WithEvents lblSourceCollate As HisabSys.Controls.Label
    Friend WithEvents lblTargetCollate As HisabSys.Controls.Label
    Friend WithEvents Label24 As HisabSys.Controls.Label
    Friend WithEvents Label25 As HisabSys.Controls.Label
    Friend WithEvents Label26 As HisabSys.Controls.Label
    Friend WithEvents Label27 As HisabSys.Controls.Label
    Friend WithEvents ListBox5 As System.Windows.Forms.ListBox
    Friend WithEvents Label28 As HisabSys.Controls.Label
    Friend WithEvents Label29 As HisabSys.Controls.Label
End Class
End Namespace
