Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYearEnding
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmYearEnding))
        Me.txtSourceDatabase = New HisabSys.Controls.TxtBox()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.txtTargetDatabase = New HisabSys.Controls.TxtBox()
        Me.btnSubmit = New HisabSys.Controls.CButton()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.RadioButton1 = New HisabSys.Controls.RadioButton()
        Me.RadioButton2 = New HisabSys.Controls.RadioButton()
        Me.ProgressBarControl1 = New DevExpress.XtraEditors.ProgressBarControl()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.ChkBox1 = New HisabSys.Controls.ChkBox()
        Me.ChkBox2 = New HisabSys.Controls.ChkBox()
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSourceDatabase
        '
        Me.txtSourceDatabase.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtSourceDatabase.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtSourceDatabase.EntryRange.DateMax = New Date(0L)
        Me.txtSourceDatabase.EntryRange.DateMin = New Date(0L)
        Me.txtSourceDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSourceDatabase.Location = New System.Drawing.Point(202, 17)
        Me.txtSourceDatabase.Name = "txtSourceDatabase"
        Me.txtSourceDatabase.Size = New System.Drawing.Size(100, 29)
        Me.txtSourceDatabase.StatusBarText.StatusBarText = Nothing
        Me.txtSourceDatabase.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 23)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Source Database"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(184, 28)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Target Database"
        '
        'txtTargetDatabase
        '
        Me.txtTargetDatabase.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtTargetDatabase.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.txtTargetDatabase.EntryRange.DateMax = New Date(0L)
        Me.txtTargetDatabase.EntryRange.DateMin = New Date(0L)
        Me.txtTargetDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTargetDatabase.Location = New System.Drawing.Point(202, 63)
        Me.txtTargetDatabase.Name = "txtTargetDatabase"
        Me.txtTargetDatabase.Size = New System.Drawing.Size(100, 29)
        Me.txtTargetDatabase.StatusBarText.StatusBarText = Nothing
        Me.txtTargetDatabase.TabIndex = 1
        '
        'btnSubmit
        '
        Me.btnSubmit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        Me.btnSubmit.Border.Color = System.Drawing.Color.DimGray
        Me.btnSubmit.Border.ModeOn = True
        Me.btnSubmit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSubmit.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.btnSubmit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSubmit.ForeColor = System.Drawing.Color.White
        Me.btnSubmit.ImageIndex = 0
        Me.btnSubmit.IsClicked = False
        Me.btnSubmit.Location = New System.Drawing.Point(430, 204)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(84, 52)
        Me.btnSubmit.TabIndex = 3
        Me.btnSubmit.Text = "Import"
        Me.btnSubmit.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(317, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 30)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "(eg. 001)"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(317, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 30)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "(eg. 002)"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(10, 201)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(152, 28)
        Me.RadioButton1.TabIndex = 4
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Import List only"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(10, 231)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(106, 28)
        Me.RadioButton2.TabIndex = 5
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Import All"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'ProgressBarControl1
        '
        Me.ProgressBarControl1.Location = New System.Drawing.Point(16, 168)
        Me.ProgressBarControl1.Name = "ProgressBarControl1"
        Me.ProgressBarControl1.Properties.ShowTitle = True
        Me.ProgressBarControl1.Properties.Step = 5
        Me.ProgressBarControl1.Size = New System.Drawing.Size(475, 18)
        Me.ProgressBarControl1.TabIndex = 12
        '
        'dtJournalDt
        '
        Me.dtJournalDt.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.dtJournalDt.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        Me.dtJournalDt.CenturyBySystem = False
        Me.dtJournalDt.DefaultValue = New Date(2015, 3, 15, 0, 0, 0, 0)
        Me.dtJournalDt.EntryRange.DateMax = New Date(0L)
        Me.dtJournalDt.EntryRange.DateMin = New Date(0L)
        Me.dtJournalDt.EntryValidity.Required = True
        Me.dtJournalDt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtJournalDt.Location = New System.Drawing.Point(202, 110)
        Me.dtJournalDt.Name = "dtJournalDt"
        Me.dtJournalDt.RequiredValidity.Required = True
        Me.dtJournalDt.Size = New System.Drawing.Size(98, 29)
        Me.dtJournalDt.StatusBarText.StatusBarText = Nothing
        Me.dtJournalDt.TabIndex = 2
        Me.dtJournalDt.Text = "__/__/__"
        Me.dtJournalDt.Value = "null"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 111)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(184, 28)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Start Date"
        '
        'ChkBox1
        '
        Me.ChkBox1.BackColor = System.Drawing.Color.Transparent
        Me.ChkBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBox1.Location = New System.Drawing.Point(168, 196)
        Me.ChkBox1.Name = "ChkBox1"
        Me.ChkBox1.Size = New System.Drawing.Size(248, 38)
        Me.ChkBox1.TabIndex = 13
        Me.ChkBox1.Text = "Delete Customer Opening"
        Me.ChkBox1.TextForNormal = "Delete Customer Opening"
        Me.ChkBox1.UseVisualStyleBackColor = False
        '
        'ChkBox2
        '
        Me.ChkBox2.BackColor = System.Drawing.Color.Transparent
        Me.ChkBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBox2.Location = New System.Drawing.Point(168, 231)
        Me.ChkBox2.Name = "ChkBox2"
        Me.ChkBox2.Size = New System.Drawing.Size(248, 38)
        Me.ChkBox2.TabIndex = 14
        Me.ChkBox2.Text = "Delete Supplier Opening"
        Me.ChkBox2.TextForNormal = "Delete Supplier Opening"
        Me.ChkBox2.UseVisualStyleBackColor = False
        '
        'frmYearEnding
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
        Me.ClientSize = New System.Drawing.Size(526, 268)
        Me.Controls.Add(Me.ChkBox2)
        Me.Controls.Add(Me.ChkBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.dtJournalDt)
        Me.Controls.Add(Me.ProgressBarControl1)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTargetDatabase)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSourceDatabase)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmYearEnding"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Year end processing"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.txtSourceDatabase, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtTargetDatabase, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.btnSubmit, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.RadioButton1, 0)
        Me.Controls.SetChildIndex(Me.RadioButton2, 0)
        Me.Controls.SetChildIndex(Me.ProgressBarControl1, 0)
        Me.Controls.SetChildIndex(Me.dtJournalDt, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.ChkBox1, 0)
        Me.Controls.SetChildIndex(Me.ChkBox2, 0)
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtSourceDatabase As HisabSys.Controls.TxtBox
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTargetDatabase As HisabSys.Controls.TxtBox
    Friend WithEvents btnSubmit As HisabSys.Controls.CButton
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents RadioButton1 As HisabSys.Controls.RadioButton
    Friend WithEvents RadioButton2 As HisabSys.Controls.RadioButton
    Friend WithEvents ProgressBarControl1 As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents dtJournalDt As HisabSys.Controls.TxtBoxDt
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents ChkBox1 As HisabSys.Controls.ChkBox
    Friend WithEvents ChkBox2 As HisabSys.Controls.ChkBox
End Class
End Namespace
