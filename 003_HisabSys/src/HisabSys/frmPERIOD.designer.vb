Imports System.Windows.Forms
Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPERIOD
    Inherits HisabSys.oFormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim FocalPoints1 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints2 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints3 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim FocalPoints4 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPERIOD))
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblMsg1 = New HisabSys.Controls.LabelSp()
        Me.DtPicker2 = New HisabSys.Controls.DateTimePicker()
        Me.DtPicker1 = New HisabSys.Controls.DateTimePicker()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(35, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Duration"
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.BackColor = System.Drawing.Color.Transparent
        Me.lblTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTo.Location = New System.Drawing.Point(200, 61)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(22, 13)
        Me.lblTo.TabIndex = 2
        Me.lblTo.Text = "To"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.lblMsg1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 133)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(398, 59)
        Me.Panel1.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.PaleGreen
        Me.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.btnOK.Location = New System.Drawing.Point(162, 23)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 26)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lblMsg1
        '
        Me.lblMsg1.AutoSize = True
        Me.lblMsg1.Blinking.BlinkingOn = True
        FocalPoints1.CenterPtX = 0.5!
        FocalPoints1.CenterPtY = 0.5!
        FocalPoints1.FocusPtX = 0.0!
        FocalPoints1.FocusPtY = 0.0!
        Me.lblMsg1.ForeColor = System.Drawing.Color.White
        Me.lblMsg1.Location = New System.Drawing.Point(2, 4)
        Me.lblMsg1.Name = "lblMsg1"
        Me.lblMsg1.Size = New System.Drawing.Size(46, 13)
        Me.lblMsg1.TabIndex = 1
        Me.lblMsg1.Text = "LblAdv1"
        '
        'DtPicker2
        '
        Me.DtPicker2.AEM.CopyTextToBS = False
        Me.DtPicker2.CalendarFont = New System.Drawing.Font("Tahoma", 11.25!)
        Me.DtPicker2.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.DtPicker2.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.DtPicker2.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.DtPicker2.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DtPicker2.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.DtPicker2.CustomFormat = "dd/MM/yyyy"
        Me.DtPicker2.DefaultValue = New Date(2014, 8, 11, 0, 0, 0, 0)
        Me.DtPicker2.EntryRange.MaxValue = New Date(0)
        Me.DtPicker2.EntryRange.MinValue = New Date(0)
        Me.DtPicker2.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.DtPicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtPicker2.Location = New System.Drawing.Point(232, 55)
        Me.DtPicker2.Name = "DtPicker2"
        Me.DtPicker2.Options.CenturyOn = True
        Me.DtPicker2.Options.NoDelKeySupport = True
        Me.DtPicker2.Size = New System.Drawing.Size(98, 26)
        Me.DtPicker2.TabIndex = 3
        Me.DtPicker2.Value = New Date(2011, 10, 7, 14, 24, 11, 78)
        Me.DtPicker2.Value2 = CType(New Date(2011, 10, 7, 14, 24, 11, 78), Object)
        '
        'DtPicker1
        '
        Me.DtPicker1.AEM.CopyTextToBS = False
        Me.DtPicker1.CalendarFont = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtPicker1.CalendarForeColor = System.Drawing.SystemColors.ControlText
        Me.DtPicker1.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.DtPicker1.CalendarTitleBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.DtPicker1.CalendarTitleForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DtPicker1.CalendarTrailingForeColor = System.Drawing.SystemColors.GrayText
        Me.DtPicker1.CustomFormat = "dd/MM/yyyy"
        Me.DtPicker1.DefaultValue = New Date(2014, 8, 11, 0, 0, 0, 0)
        Me.DtPicker1.EntryRange.MaxValue = New Date(0)
        Me.DtPicker1.EntryRange.MinValue = New Date(0)
        Me.DtPicker1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtPicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtPicker1.Location = New System.Drawing.Point(93, 55)
        Me.DtPicker1.Name = "DtPicker1"
        Me.DtPicker1.Options.CenturyOn = True
        Me.DtPicker1.Options.NoDelKeySupport = True
        Me.DtPicker1.Size = New System.Drawing.Size(98, 26)
        Me.DtPicker1.TabIndex = 1
        Me.DtPicker1.Value = New Date(2011, 10, 7, 14, 24, 11, 78)
        Me.DtPicker1.Value2 = CType(New Date(2011, 10, 7, 14, 24, 11, 78), Object)
        '
        'frmPERIOD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.Corners.All = CType(0, Short)
        Me.Border.Corners.LowerLeft = CType(0, Short)
        Me.Border.Corners.LowerRight = CType(0, Short)
        Me.Border.Corners.UpperLeft = CType(0, Short)
        Me.Border.Corners.UpperRight = CType(0, Short)
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints2.CenterPtX = 0.5!
        FocalPoints2.CenterPtY = 0.5!
        FocalPoints2.FocusPtX = 0.0!
        FocalPoints2.FocusPtY = 0.0!
        Me.Border.FillColor.FocalPoints = FocalPoints2
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints3.CenterPtX = 0.5!
        FocalPoints3.CenterPtY = 0.5!
        FocalPoints3.FocusPtX = 0.0!
        FocalPoints3.FocusPtY = 0.0!
        Me.Border.InnerFillColor.FocalPoints = FocalPoints3
        Me.ClientSize = New System.Drawing.Size(398, 192)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.DtPicker2)
        Me.Controls.Add(Me.DtPicker1)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.Label4)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        FocalPoints4.CenterPtX = 0.5!
        FocalPoints4.CenterPtY = 0.5!
        FocalPoints4.FocusPtX = 0.0!
        FocalPoints4.FocusPtY = 0.0!
        Me.FillColor.FocalPoints = FocalPoints4
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HisabForm.CloseBox = False
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPERIOD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SELECT PERIOD"
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.lblTo, 0)
        Me.Controls.SetChildIndex(Me.DtPicker1, 0)
        Me.Controls.SetChildIndex(Me.DtPicker2, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents DtPicker1 As HisabSys.Controls.DateTimePicker
    Friend WithEvents DtPicker2 As HisabSys.Controls.DateTimePicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblMsg1 As HisabSys.Controls.LabelSp
End Class
End Namespace
