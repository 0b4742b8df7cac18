Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDashBoard
    Inherits System.Windows.Forms.Form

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
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.dtFrom = New HisabSys.Controls.DateTimePicker()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.dtTo = New HisabSys.Controls.DateTimePicker()
        Me.btnSearch = New HisabSys.Controls.CButton()
        Me.btnClear = New HisabSys.Controls.CButton()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.Label8 = New HisabSys.Controls.LabelSp()
        Me.LabelSp1 = New HisabSys.Controls.LabelSp()
        Me.LabelSp2 = New HisabSys.Controls.LabelSp()
        Me.LabelSp3 = New HisabSys.Controls.LabelSp()
        Me.LabelSp4 = New HisabSys.Controls.LabelSp()
        Me.LabelSp7 = New HisabSys.Controls.LabelSp()
        Me.LabelSp8 = New HisabSys.Controls.LabelSp()
        Me.LabelSp11 = New HisabSys.Controls.LabelSp()
        Me.LabelSp12 = New HisabSys.Controls.LabelSp()
        Me.LabelSp13 = New HisabSys.Controls.LabelSp()
        Me.LabelSp14 = New HisabSys.Controls.LabelSp()
        Me.LabelSp15 = New HisabSys.Controls.LabelSp()
        Me.LabelSp16 = New HisabSys.Controls.LabelSp()
        Me.LabelSp17 = New HisabSys.Controls.LabelSp()
        Me.LabelSp18 = New HisabSys.Controls.LabelSp()
        Me.LabelSp5 = New HisabSys.Controls.LabelSp()
        Me.LabelSp6 = New HisabSys.Controls.LabelSp()
        Me.LabelSp9 = New HisabSys.Controls.LabelSp()
        Me.LabelSp10 = New HisabSys.Controls.LabelSp()
        Me.LabelSp19 = New HisabSys.Controls.LabelSp()
        Me.LabelSp20 = New HisabSys.Controls.LabelSp()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 23)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "From"
        '
        'dtFrom
        '
        Me.dtFrom.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtFrom.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.dtFrom.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.dtFrom.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.dtFrom.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.dtFrom.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.dtFrom.CustomFormat = "dd/MM/yyyy"
        Me.dtFrom.DefaultValue = New Date(2015, 2, 10, 0, 0, 0, 0)
        Me.dtFrom.EntryRange.MaxValue = New Date(0L)
        Me.dtFrom.EntryRange.MinValue = New Date(0L)
        Me.dtFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFrom.IsChangedByDesigner = True
        Me.dtFrom.Location = New System.Drawing.Point(86, 11)
        Me.dtFrom.Name = "dtFrom"
        Me.dtFrom.Options.CenturyOn = True
        Me.dtFrom.Size = New System.Drawing.Size(116, 29)
        Me.dtFrom.TabIndex = 4
        Me.dtFrom.Value = New Date(2014, 12, 7, 22, 12, 35, 733)
        Me.dtFrom.Value2 = New Date(2014, 12, 7, 22, 12, 35, 733)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 23)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "To"
        '
        'dtTo
        '
        Me.dtTo.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTo.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.dtTo.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.dtTo.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.dtTo.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.dtTo.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.dtTo.CustomFormat = "dd/MM/yyyy"
        Me.dtTo.DefaultValue = New Date(2015, 2, 10, 0, 0, 0, 0)
        Me.dtTo.EntryRange.MaxValue = New Date(0L)
        Me.dtTo.EntryRange.MinValue = New Date(0L)
        Me.dtTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtTo.IsChangedByDesigner = True
        Me.dtTo.Location = New System.Drawing.Point(86, 51)
        Me.dtTo.Name = "dtTo"
        Me.dtTo.Options.CenturyOn = True
        Me.dtTo.Size = New System.Drawing.Size(116, 29)
        Me.dtTo.TabIndex = 6
        Me.dtTo.Value = New Date(2014, 12, 7, 22, 12, 41, 297)
        Me.dtTo.Value2 = New Date(2014, 12, 7, 22, 12, 41, 297)
        '
        'btnSearch
        '
        Me.btnSearch.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnSearch.Border.Color = System.Drawing.Color.DimGray
        Me.btnSearch.Border.ModeOn = True
        Me.btnSearch.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSearch.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnSearch.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnSearch.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnSearch.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.ForeColor = System.Drawing.Color.Black
        Me.btnSearch.ImageIndex = 0
        Me.btnSearch.IsClicked = False
        Me.btnSearch.Location = New System.Drawing.Point(245, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(87, 30)
        Me.btnSearch.TabIndex = 7
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnClear.Border.Color = System.Drawing.Color.DimGray
        Me.btnClear.Border.ModeOn = True
        Me.btnClear.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnClear.FillColor.FillColorB = System.Drawing.Color.YellowGreen
        Me.btnClear.FillColor.FillColorC = System.Drawing.Color.LimeGreen
        Me.btnClear.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnClear.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnClear.ForeColor = System.Drawing.Color.Black
        Me.btnClear.ImageIndex = 0
        Me.btnClear.IsClicked = False
        Me.btnClear.Location = New System.Drawing.Point(245, 51)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(87, 30)
        Me.btnClear.TabIndex = 8
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(18, 145)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(147, 24)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Total Sale Value"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(18, 181)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(181, 24)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Sales excluding Tax"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(18, 111)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(170, 24)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Number of Sale Bill"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(18, 275)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(163, 24)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Total Sales Return"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(18, 316)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(136, 24)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Total Purchase"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(18, 353)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(197, 24)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Total Purchase Return"
        '
        'LabelSp1
        '
        Me.LabelSp1.AutoSize = True
        Me.LabelSp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp1.Location = New System.Drawing.Point(239, 111)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(16, 24)
        Me.LabelSp1.TabIndex = 15
        Me.LabelSp1.Text = "-"
        '
        'LabelSp2
        '
        Me.LabelSp2.AutoSize = True
        Me.LabelSp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp2.Location = New System.Drawing.Point(239, 145)
        Me.LabelSp2.Name = "LabelSp2"
        Me.LabelSp2.Size = New System.Drawing.Size(16, 24)
        Me.LabelSp2.TabIndex = 16
        Me.LabelSp2.Text = "-"
        '
        'LabelSp3
        '
        Me.LabelSp3.AutoSize = True
        Me.LabelSp3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp3.Location = New System.Drawing.Point(239, 181)
        Me.LabelSp3.Name = "LabelSp3"
        Me.LabelSp3.Size = New System.Drawing.Size(16, 24)
        Me.LabelSp3.TabIndex = 17
        Me.LabelSp3.Text = "-"
        '
        'LabelSp4
        '
        Me.LabelSp4.AutoSize = True
        Me.LabelSp4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp4.Location = New System.Drawing.Point(239, 275)
        Me.LabelSp4.Name = "LabelSp4"
        Me.LabelSp4.Size = New System.Drawing.Size(16, 24)
        Me.LabelSp4.TabIndex = 18
        Me.LabelSp4.Text = "-"
        '
        'LabelSp7
        '
        Me.LabelSp7.AutoSize = True
        Me.LabelSp7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp7.Location = New System.Drawing.Point(239, 316)
        Me.LabelSp7.Name = "LabelSp7"
        Me.LabelSp7.Size = New System.Drawing.Size(16, 24)
        Me.LabelSp7.TabIndex = 21
        Me.LabelSp7.Text = "-"
        '
        'LabelSp8
        '
        Me.LabelSp8.AutoSize = True
        Me.LabelSp8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp8.Location = New System.Drawing.Point(239, 353)
        Me.LabelSp8.Name = "LabelSp8"
        Me.LabelSp8.Size = New System.Drawing.Size(16, 24)
        Me.LabelSp8.TabIndex = 22
        Me.LabelSp8.Text = "-"
        '
        'LabelSp11
        '
        Me.LabelSp11.AutoSize = True
        Me.LabelSp11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp11.Location = New System.Drawing.Point(407, 145)
        Me.LabelSp11.Name = "LabelSp11"
        Me.LabelSp11.Size = New System.Drawing.Size(173, 24)
        Me.LabelSp11.TabIndex = 27
        Me.LabelSp11.Text = "Total Cash Receive"
        '
        'LabelSp12
        '
        Me.LabelSp12.AutoSize = True
        Me.LabelSp12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp12.Location = New System.Drawing.Point(407, 179)
        Me.LabelSp12.Name = "LabelSp12"
        Me.LabelSp12.Size = New System.Drawing.Size(177, 24)
        Me.LabelSp12.TabIndex = 28
        Me.LabelSp12.Text = "Total Cash Payment"
        '
        'LabelSp13
        '
        Me.LabelSp13.AutoSize = True
        Me.LabelSp13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp13.Location = New System.Drawing.Point(628, 145)
        Me.LabelSp13.Name = "LabelSp13"
        Me.LabelSp13.Size = New System.Drawing.Size(16, 24)
        Me.LabelSp13.TabIndex = 29
        Me.LabelSp13.Text = "-"
        '
        'LabelSp14
        '
        Me.LabelSp14.AutoSize = True
        Me.LabelSp14.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp14.Location = New System.Drawing.Point(628, 179)
        Me.LabelSp14.Name = "LabelSp14"
        Me.LabelSp14.Size = New System.Drawing.Size(16, 24)
        Me.LabelSp14.TabIndex = 30
        Me.LabelSp14.Text = "-"
        '
        'LabelSp15
        '
        Me.LabelSp15.AutoSize = True
        Me.LabelSp15.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp15.Location = New System.Drawing.Point(628, 275)
        Me.LabelSp15.Name = "LabelSp15"
        Me.LabelSp15.Size = New System.Drawing.Size(16, 24)
        Me.LabelSp15.TabIndex = 32
        Me.LabelSp15.Text = "-"
        '
        'LabelSp16
        '
        Me.LabelSp16.AutoSize = True
        Me.LabelSp16.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp16.Location = New System.Drawing.Point(407, 275)
        Me.LabelSp16.Name = "LabelSp16"
        Me.LabelSp16.Size = New System.Drawing.Size(172, 24)
        Me.LabelSp16.TabIndex = 31
        Me.LabelSp16.Text = "Total Bank Receive"
        '
        'LabelSp17
        '
        Me.LabelSp17.AutoSize = True
        Me.LabelSp17.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp17.Location = New System.Drawing.Point(628, 312)
        Me.LabelSp17.Name = "LabelSp17"
        Me.LabelSp17.Size = New System.Drawing.Size(16, 24)
        Me.LabelSp17.TabIndex = 34
        Me.LabelSp17.Text = "-"
        '
        'LabelSp18
        '
        Me.LabelSp18.AutoSize = True
        Me.LabelSp18.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp18.Location = New System.Drawing.Point(407, 312)
        Me.LabelSp18.Name = "LabelSp18"
        Me.LabelSp18.Size = New System.Drawing.Size(176, 24)
        Me.LabelSp18.TabIndex = 33
        Me.LabelSp18.Text = "Total Bank Payment"
        '
        'LabelSp5
        '
        Me.LabelSp5.AutoSize = True
        Me.LabelSp5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp5.Location = New System.Drawing.Point(239, 218)
        Me.LabelSp5.Name = "LabelSp5"
        Me.LabelSp5.Size = New System.Drawing.Size(16, 24)
        Me.LabelSp5.TabIndex = 36
        Me.LabelSp5.Text = "-"
        '
        'LabelSp6
        '
        Me.LabelSp6.AutoSize = True
        Me.LabelSp6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp6.Location = New System.Drawing.Point(18, 218)
        Me.LabelSp6.Name = "LabelSp6"
        Me.LabelSp6.Size = New System.Drawing.Size(184, 24)
        Me.LabelSp6.TabIndex = 35
        Me.LabelSp6.Text = "Profit only from Sales"
        '
        'LabelSp9
        '
        Me.LabelSp9.AutoSize = True
        Me.LabelSp9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp9.Location = New System.Drawing.Point(628, 111)
        Me.LabelSp9.Name = "LabelSp9"
        Me.LabelSp9.Size = New System.Drawing.Size(16, 24)
        Me.LabelSp9.TabIndex = 38
        Me.LabelSp9.Text = "-"
        '
        'LabelSp10
        '
        Me.LabelSp10.AutoSize = True
        Me.LabelSp10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp10.Location = New System.Drawing.Point(407, 111)
        Me.LabelSp10.Name = "LabelSp10"
        Me.LabelSp10.Size = New System.Drawing.Size(132, 24)
        Me.LabelSp10.TabIndex = 37
        Me.LabelSp10.Text = "Cash Opening"
        '
        'LabelSp19
        '
        Me.LabelSp19.AutoSize = True
        Me.LabelSp19.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp19.Location = New System.Drawing.Point(628, 218)
        Me.LabelSp19.Name = "LabelSp19"
        Me.LabelSp19.Size = New System.Drawing.Size(16, 24)
        Me.LabelSp19.TabIndex = 40
        Me.LabelSp19.Text = "-"
        '
        'LabelSp20
        '
        Me.LabelSp20.AutoSize = True
        Me.LabelSp20.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp20.Location = New System.Drawing.Point(407, 218)
        Me.LabelSp20.Name = "LabelSp20"
        Me.LabelSp20.Size = New System.Drawing.Size(121, 24)
        Me.LabelSp20.TabIndex = 39
        Me.LabelSp20.Text = "Cash Closing"
        '
        'frmDashBoard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(773, 457)
        Me.Controls.Add(Me.LabelSp19)
        Me.Controls.Add(Me.LabelSp20)
        Me.Controls.Add(Me.LabelSp9)
        Me.Controls.Add(Me.LabelSp10)
        Me.Controls.Add(Me.LabelSp5)
        Me.Controls.Add(Me.LabelSp6)
        Me.Controls.Add(Me.LabelSp17)
        Me.Controls.Add(Me.LabelSp18)
        Me.Controls.Add(Me.LabelSp15)
        Me.Controls.Add(Me.LabelSp16)
        Me.Controls.Add(Me.LabelSp14)
        Me.Controls.Add(Me.LabelSp13)
        Me.Controls.Add(Me.LabelSp12)
        Me.Controls.Add(Me.LabelSp11)
        Me.Controls.Add(Me.LabelSp8)
        Me.Controls.Add(Me.LabelSp7)
        Me.Controls.Add(Me.LabelSp4)
        Me.Controls.Add(Me.LabelSp3)
        Me.Controls.Add(Me.LabelSp2)
        Me.Controls.Add(Me.LabelSp1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtTo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtFrom)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDashBoard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sales Analysis"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents dtFrom As HisabSys.Controls.DateTimePicker
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents dtTo As HisabSys.Controls.DateTimePicker
    Friend WithEvents btnSearch As HisabSys.Controls.CButton
    Friend WithEvents btnClear As HisabSys.Controls.CButton
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp1 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp2 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp3 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp4 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp7 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp8 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp11 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp12 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp13 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp14 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp15 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp16 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp17 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp18 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp5 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp6 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp9 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp10 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp19 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp20 As HisabSys.Controls.LabelSp
End Class
End Namespace
