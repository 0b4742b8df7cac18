Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPERIOD_MY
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPERIOD_MY))
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblMsg1 = New HisabSys.Controls.Label()
        Me.TxtBoxDt1 = New HisabSys.Controls.TxtBoxMYr()
        Me.TxtBoxDt2 = New HisabSys.Controls.TxtBoxMYr()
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
        Me.lblMsg1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.lblMsg1.ForeColor = System.Drawing.Color.White
        Me.lblMsg1.Location = New System.Drawing.Point(2, 4)
        Me.lblMsg1.Name = "lblMsg1"
        Me.lblMsg1.Size = New System.Drawing.Size(46, 13)
        Me.lblMsg1.StatusBarText.StatusBarText = Nothing
        Me.lblMsg1.TabIndex = 1
        Me.lblMsg1.Text = "LblAdv1"
        '
        'TxtBoxDt1
        '
        Me.TxtBoxDt1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxDt1.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBoxDt1.DefaultValue = New Date(2015, 11, 22, 0, 0, 0, 0)
        Me.TxtBoxDt1.EntryRange.DateMax = New Date(0L)
        Me.TxtBoxDt1.EntryRange.DateMin = New Date(0L)
        Me.TxtBoxDt1.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.TxtBoxDt1.Location = New System.Drawing.Point(93, 55)
        Me.TxtBoxDt1.Name = "TxtBoxDt1"
        Me.TxtBoxDt1.Size = New System.Drawing.Size(98, 26)
        Me.TxtBoxDt1.StatusBarText.StatusBarText = Nothing
        Me.TxtBoxDt1.TabIndex = 1
        Me.TxtBoxDt1.Text = "__/__"
        Me.TxtBoxDt1.Value = "null"
        '
        'TxtBoxDt2
        '
        Me.TxtBoxDt2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBoxDt2.Calculator.FillColor.FillType = eFillType.GradientLinear
        Me.TxtBoxDt2.DefaultValue = New Date(2015, 11, 22, 0, 0, 0, 0)
        Me.TxtBoxDt2.EntryRange.DateMax = New Date(0L)
        Me.TxtBoxDt2.EntryRange.DateMin = New Date(0L)
        Me.TxtBoxDt2.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.TxtBoxDt2.Location = New System.Drawing.Point(232, 55)
        Me.TxtBoxDt2.Name = "TxtBoxDt2"
        Me.TxtBoxDt2.Size = New System.Drawing.Size(98, 26)
        Me.TxtBoxDt2.StatusBarText.StatusBarText = Nothing
        Me.TxtBoxDt2.TabIndex = 3
        Me.TxtBoxDt2.Text = "__/__"
        Me.TxtBoxDt2.Value = "null"
        '
        'frmPERIOD_MY
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = 0
        Me.Border.InnerBorderCorners.LowerLeft = 0
        Me.Border.InnerBorderCorners.LowerRight = 0
        Me.Border.InnerBorderCorners.UpperLeft = 0
        Me.Border.InnerBorderCorners.UpperRight = 0
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(398, 192)
        Me.ControlBox = False
        Me.Controls.Add(Me.TxtBoxDt2)
        Me.Controls.Add(Me.TxtBoxDt1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.Label4)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HisabForm.CloseBox = False
        Me.HisabForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.ShowWait = False
        Me.HisabForm.StartPosition = eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPERIOD_MY"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SELECT PERIOD [Month/Year]"
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.lblTo, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.TxtBoxDt1, 0)
        Me.Controls.SetChildIndex(Me.TxtBoxDt2, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblMsg1 As HisabSys.Controls.Label
    Friend WithEvents TxtBoxDt1 As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents TxtBoxDt2 As HisabSys.Controls.TxtBoxMYr
End Class
End Namespace
