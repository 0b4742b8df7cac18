Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIQVIA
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIQVIA))
        Me.CboFrequency = New HisabSys.Controls.Cbo()
        Me.Label1 = New HisabSys.Controls.Label()
        Me.Label2 = New HisabSys.Controls.Label()
        Me.CboSale = New HisabSys.Controls.Cbo()
        Me.Label3 = New HisabSys.Controls.Label()
        Me.CboSAS = New HisabSys.Controls.Cbo()
        Me.Label4 = New HisabSys.Controls.Label()
        Me.CboPurchase = New HisabSys.Controls.Cbo()
        Me.Label5 = New HisabSys.Controls.Label()
        Me.Label6 = New HisabSys.Controls.Label()
        Me.Label7 = New HisabSys.Controls.Label()
        Me.Label8 = New HisabSys.Controls.Label()
        Me.TxtLoginID = New HisabSys.Controls.TxtBox()
        Me.TxtPassword = New HisabSys.Controls.TxtBox()
        Me.Label9 = New HisabSys.Controls.Label()
        Me.dtFromDate = New HisabSys.Controls.DateTimePicker()
        Me.dtToDate = New HisabSys.Controls.DateTimePicker()
        Me.TxtPath = New HisabSys.Controls.TxtBox()
        Me.Label10 = New HisabSys.Controls.Label()
        Me.TxtURL = New HisabSys.Controls.TxtBox()
        Me.Label11 = New HisabSys.Controls.Label()
        Me.btnSave = New HisabSys.Controls.CButton()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnGenerate = New HisabSys.Controls.CButton()
        Me.CButton1 = New HisabSys.Controls.CButton()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.TxtRetailerID = New HisabSys.Controls.TxtBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CButton2 = New HisabSys.Controls.CButton()
        Me.SuspendLayout()
        '
        'CboFrequency
        '
        Me.CboFrequency.DataFillProperty.Sql = Nothing
        Me.CboFrequency.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CboFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFrequency.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFrequency.Items.AddRange(New Object() {"Manual", "Monthly"})
        Me.CboFrequency.Location = New System.Drawing.Point(223, 9)
        Me.CboFrequency.Name = "CboFrequency"
        Me.CboFrequency.Size = New System.Drawing.Size(139, 27)
        Me.CboFrequency.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(178, 23)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Data frequency"
        '
        'Label2
        '
        Me.Label2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(178, 23)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Sale"
        '
        'CboSale
        '
        Me.CboSale.DataFillProperty.Sql = Nothing
        Me.CboSale.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CboSale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSale.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSale.Items.AddRange(New Object() {"Yes", "No"})
        Me.CboSale.Location = New System.Drawing.Point(223, 78)
        Me.CboSale.Name = "CboSale"
        Me.CboSale.Size = New System.Drawing.Size(139, 27)
        Me.CboSale.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(178, 23)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "SAS"
        '
        'CboSAS
        '
        Me.CboSAS.DataFillProperty.Sql = Nothing
        Me.CboSAS.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CboSAS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSAS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSAS.Items.AddRange(New Object() {"Yes", "No"})
        Me.CboSAS.Location = New System.Drawing.Point(223, 43)
        Me.CboSAS.Name = "CboSAS"
        Me.CboSAS.Size = New System.Drawing.Size(139, 27)
        Me.CboSAS.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(178, 23)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Purchase"
        '
        'CboPurchase
        '
        Me.CboPurchase.DataFillProperty.Sql = Nothing
        Me.CboPurchase.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CboPurchase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPurchase.Items.AddRange(New Object() {"Yes", "No"})
        Me.CboPurchase.Location = New System.Drawing.Point(223, 113)
        Me.CboPurchase.Name = "CboPurchase"
        Me.CboPurchase.Size = New System.Drawing.Size(139, 27)
        Me.CboPurchase.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 149)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(178, 23)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Retailer ID"
        '
        'Label6
        '
        Me.Label6.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 187)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(178, 23)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Login ID"
        '
        'Label7
        '
        Me.Label7.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 222)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(178, 23)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Password"
        '
        'Label8
        '
        Me.Label8.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 259)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(178, 23)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "From Date"
        '
        'TxtLoginID
        '
        Me.TxtLoginID.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtLoginID.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.TxtLoginID.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtLoginID.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtLoginID.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLoginID.Location = New System.Drawing.Point(223, 184)
        Me.TxtLoginID.Name = "TxtLoginID"
        Me.TxtLoginID.Size = New System.Drawing.Size(139, 26)
        Me.TxtLoginID.TabIndex = 5
        '
        'TxtPassword
        '
        Me.TxtPassword.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtPassword.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.TxtPassword.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtPassword.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPassword.Location = New System.Drawing.Point(223, 219)
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPassword.Size = New System.Drawing.Size(139, 26)
        Me.TxtPassword.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(12, 297)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(178, 23)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "To Date"
        '
        'dtFromDate
        '
        Me.dtFromDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtFromDate.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.dtFromDate.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.dtFromDate.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.dtFromDate.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.dtFromDate.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.dtFromDate.CustomFormat = "dd/MM/yy"
        Me.dtFromDate.DefaultValue = New Date(2023, 6, 30, 0, 0, 0, 0)
        Me.dtFromDate.EntryRange.MaxValue = New Date(CType(0, Long))
        Me.dtFromDate.EntryRange.MinValue = New Date(CType(0, Long))
        Me.dtFromDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFromDate.Location = New System.Drawing.Point(223, 255)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(139, 26)
        Me.dtFromDate.TabIndex = 7
        Me.dtFromDate.Value = New Date(2023, 6, 30, 18, 49, 28, 133)
        Me.dtFromDate.Value2 = New Date(2023, 6, 30, 18, 49, 28, 133)
        '
        'dtToDate
        '
        Me.dtToDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtToDate.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.dtToDate.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.dtToDate.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.dtToDate.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.dtToDate.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.dtToDate.CustomFormat = "dd/MM/yy"
        Me.dtToDate.DefaultValue = New Date(2023, 6, 30, 0, 0, 0, 0)
        Me.dtToDate.EntryRange.MaxValue = New Date(CType(0, Long))
        Me.dtToDate.EntryRange.MinValue = New Date(CType(0, Long))
        Me.dtToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtToDate.Location = New System.Drawing.Point(223, 290)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(139, 26)
        Me.dtToDate.TabIndex = 8
        Me.dtToDate.Value = New Date(2023, 6, 30, 18, 49, 28, 133)
        Me.dtToDate.Value2 = New Date(2023, 6, 30, 18, 49, 28, 133)
        '
        'TxtPath
        '
        Me.TxtPath.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtPath.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.TxtPath.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtPath.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPath.Location = New System.Drawing.Point(223, 326)
        Me.TxtPath.Name = "TxtPath"
        Me.TxtPath.Size = New System.Drawing.Size(139, 26)
        Me.TxtPath.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 329)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(178, 23)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Path"
        '
        'TxtURL
        '
        Me.TxtURL.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtURL.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.TxtURL.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtURL.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtURL.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtURL.Location = New System.Drawing.Point(223, 362)
        Me.TxtURL.Name = "TxtURL"
        Me.TxtURL.Size = New System.Drawing.Size(307, 26)
        Me.TxtURL.TabIndex = 10
        '
        'Label11
        '
        Me.Label11.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 365)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(178, 23)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "API URL"
        '
        'btnSave
        '
        Me.btnSave.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnSave.Border.Color = System.Drawing.Color.DimGray
        Me.btnSave.Border.ModeOn = True
        Me.btnSave.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSave.FillColor.FillType = HisabSys.eFillType.None
        Me.btnSave.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.ImageIndex = 0
        Me.btnSave.IsClicked = False
        Me.btnSave.Location = New System.Drawing.Point(16, 431)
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
        Me.btnExit.FillColor.FillType = HisabSys.eFillType.None
        Me.btnExit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnExit.ForeColor = System.Drawing.Color.White
        Me.btnExit.ImageIndex = 0
        Me.btnExit.IsClicked = False
        Me.btnExit.Location = New System.Drawing.Point(431, 431)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(99, 39)
        Me.btnExit.TabIndex = 13
        Me.btnExit.Text = "Cancel/Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnGenerate
        '
        Me.btnGenerate.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnGenerate.Border.Color = System.Drawing.Color.DimGray
        Me.btnGenerate.Border.ModeOn = True
        Me.btnGenerate.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnGenerate.FillColor.FillColorB = System.Drawing.Color.OliveDrab
        Me.btnGenerate.FillColor.FillColorC = System.Drawing.Color.SeaGreen
        Me.btnGenerate.FillColor.FillType = HisabSys.eFillType.None
        Me.btnGenerate.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnGenerate.ForeColor = System.Drawing.Color.White
        Me.btnGenerate.ImageIndex = 0
        Me.btnGenerate.IsClicked = False
        Me.btnGenerate.Location = New System.Drawing.Point(223, 431)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(99, 39)
        Me.btnGenerate.TabIndex = 12
        Me.btnGenerate.Text = "Generate Txt"
        Me.btnGenerate.UseVisualStyleBackColor = True
        '
        'CButton1
        '
        Me.CButton1.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.CButton1.Border.Color = System.Drawing.Color.DimGray
        Me.CButton1.Border.ModeOn = True
        Me.CButton1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CButton1.FillColor.FillType = HisabSys.eFillType.None
        Me.CButton1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CButton1.ForeColor = System.Drawing.Color.White
        Me.CButton1.ImageIndex = 0
        Me.CButton1.IsClicked = False
        Me.CButton1.Location = New System.Drawing.Point(368, 326)
        Me.CButton1.Name = "CButton1"
        Me.CButton1.Size = New System.Drawing.Size(38, 25)
        Me.CButton1.TabIndex = 25
        Me.CButton1.Text = "..."
        Me.CButton1.UseVisualStyleBackColor = True
        '
        'TxtRetailerID
        '
        Me.TxtRetailerID.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtRetailerID.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.TxtRetailerID.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtRetailerID.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtRetailerID.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRetailerID.Location = New System.Drawing.Point(223, 149)
        Me.TxtRetailerID.Name = "TxtRetailerID"
        Me.TxtRetailerID.Size = New System.Drawing.Size(139, 26)
        Me.TxtRetailerID.TabIndex = 4
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(428, 202)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(102, 79)
        Me.Button1.TabIndex = 26
        Me.Button1.Text = "Convert to Pipe delimited"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CButton2
        '
        Me.CButton2.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.CButton2.Border.Color = System.Drawing.Color.DimGray
        Me.CButton2.Border.ModeOn = True
        Me.CButton2.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CButton2.FillColor.FillType = HisabSys.eFillType.None
        Me.CButton2.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CButton2.ForeColor = System.Drawing.Color.White
        Me.CButton2.ImageIndex = 0
        Me.CButton2.IsClicked = False
        Me.CButton2.Location = New System.Drawing.Point(436, 111)
        Me.CButton2.Name = "CButton2"
        Me.CButton2.Size = New System.Drawing.Size(90, 41)
        Me.CButton2.TabIndex = 27
        Me.CButton2.Text = "PDF"
        Me.CButton2.UseVisualStyleBackColor = True
        '
        'frmIQVIA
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
        Me.ClientSize = New System.Drawing.Size(546, 482)
        Me.Controls.Add(Me.CButton2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TxtRetailerID)
        Me.Controls.Add(Me.CButton1)
        Me.Controls.Add(Me.btnGenerate)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.TxtURL)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TxtPath)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.dtToDate)
        Me.Controls.Add(Me.dtFromDate)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtPassword)
        Me.Controls.Add(Me.TxtLoginID)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CboPurchase)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CboSAS)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CboSale)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboFrequency)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmIQVIA"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export to IQVIA"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.CboFrequency, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.CboSale, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.CboSAS, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.CboPurchase, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.TxtLoginID, 0)
        Me.Controls.SetChildIndex(Me.TxtPassword, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.dtFromDate, 0)
        Me.Controls.SetChildIndex(Me.dtToDate, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.TxtPath, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.TxtURL, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.Controls.SetChildIndex(Me.btnExit, 0)
        Me.Controls.SetChildIndex(Me.btnGenerate, 0)
        Me.Controls.SetChildIndex(Me.CButton1, 0)
        Me.Controls.SetChildIndex(Me.TxtRetailerID, 0)
        Me.Controls.SetChildIndex(Me.Button1, 0)
        Me.Controls.SetChildIndex(Me.CButton2, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CboFrequency As HisabSys.Controls.Cbo
    Friend WithEvents Label1 As HisabSys.Controls.Label
    Friend WithEvents Label2 As HisabSys.Controls.Label
    Friend WithEvents CboSale As HisabSys.Controls.Cbo
    Friend WithEvents Label3 As HisabSys.Controls.Label
    Friend WithEvents CboSAS As HisabSys.Controls.Cbo
    Friend WithEvents Label4 As HisabSys.Controls.Label
    Friend WithEvents CboPurchase As HisabSys.Controls.Cbo
    Friend WithEvents Label5 As HisabSys.Controls.Label
    Friend WithEvents Label6 As HisabSys.Controls.Label
    Friend WithEvents Label7 As HisabSys.Controls.Label
    Friend WithEvents Label8 As HisabSys.Controls.Label
    Friend WithEvents TxtLoginID As HisabSys.Controls.TxtBox
    Friend WithEvents TxtPassword As HisabSys.Controls.TxtBox
    Friend WithEvents Label9 As HisabSys.Controls.Label
    Friend WithEvents dtFromDate As HisabSys.Controls.DateTimePicker
    Friend WithEvents dtToDate As HisabSys.Controls.DateTimePicker
    Friend WithEvents TxtPath As HisabSys.Controls.TxtBox
    Friend WithEvents Label10 As HisabSys.Controls.Label
    Friend WithEvents TxtURL As HisabSys.Controls.TxtBox
    Friend WithEvents Label11 As HisabSys.Controls.Label
    Friend WithEvents btnSave As HisabSys.Controls.CButton
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnGenerate As HisabSys.Controls.CButton
    Friend WithEvents CButton1 As HisabSys.Controls.CButton
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents TxtRetailerID As HisabSys.Controls.TxtBox
    Friend WithEvents Button1 As Button
    Friend WithEvents CButton2 As HisabSys.Controls.CButton
End Class
End Namespace
