Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportNewTransaction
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportNewTransaction))
        Me.txtSourceDatabase = New HisabSys.Controls.TxtBox()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.txtTargetDatabase = New HisabSys.Controls.TxtBox()
        Me.btnSubmit = New HisabSys.Controls.CButton()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.ProgressBarControl1 = New DevExpress.XtraEditors.ProgressBarControl()
        Me.TxtBoxNumJournal = New HisabSys.Controls.TxtBoxNum()
        Me.TxtBoxNumItemtran = New HisabSys.Controls.TxtBoxNum()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.TxtPassCode = New HisabSys.Controls.TxtBox()
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSourceDatabase
        '
        CType(Me.txtSourceDatabase.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.txtSourceDatabase.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.Solid
        Me.txtSourceDatabase.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtSourceDatabase.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtSourceDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSourceDatabase.Location = New System.Drawing.Point(202, 17)
        Me.txtSourceDatabase.Name = "txtSourceDatabase"
        Me.txtSourceDatabase.Size = New System.Drawing.Size(71, 29)
        Me.txtSourceDatabase.StatusBarText.StatusBarText = Nothing
        Me.txtSourceDatabase.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 23)
        Me.Label1.TabIndex = 5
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
        CType(Me.txtTargetDatabase.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.txtTargetDatabase.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.Solid
        Me.txtTargetDatabase.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtTargetDatabase.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtTargetDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTargetDatabase.Location = New System.Drawing.Point(202, 63)
        Me.txtTargetDatabase.Name = "txtTargetDatabase"
        Me.txtTargetDatabase.Size = New System.Drawing.Size(71, 29)
        Me.txtTargetDatabase.StatusBarText.StatusBarText = Nothing
        Me.txtTargetDatabase.TabIndex = 6
        '
        'btnSubmit
        '
        Me.btnSubmit.Border.BorderStyle = HisabSys.eBorderStyle.Fixed3D
        CType(Me.btnSubmit.Border, HisabSys.BorderManager).Color = System.Drawing.Color.DimGray
        Me.btnSubmit.Border.ModeOn = True
        Me.btnSubmit.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSubmit.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnSubmit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSubmit.ForeColor = System.Drawing.Color.White
        Me.btnSubmit.ImageIndex = 0
        Me.btnSubmit.IsClicked = False
        Me.btnSubmit.Location = New System.Drawing.Point(525, 102)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(106, 37)
        Me.btnSubmit.TabIndex = 8
        Me.btnSubmit.Text = "Import"
        Me.btnSubmit.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(285, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 30)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "(eg. 001)"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(285, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 30)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "(eg. 002)"
        '
        'ProgressBarControl1
        '
        Me.ProgressBarControl1.Location = New System.Drawing.Point(16, 114)
        Me.ProgressBarControl1.Name = "ProgressBarControl1"
        Me.ProgressBarControl1.Properties.ShowTitle = True
        Me.ProgressBarControl1.Properties.Step = 5
        Me.ProgressBarControl1.Size = New System.Drawing.Size(377, 18)
        Me.ProgressBarControl1.TabIndex = 12
        '
        'TxtBoxNumJournal
        '
        CType(Me.TxtBoxNumJournal.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.TxtBoxNumJournal.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.Solid
        Me.TxtBoxNumJournal.EntryNumber.AllowNegative = False
        Me.TxtBoxNumJournal.EntryValidity.ShowErrorIcon = False
        Me.TxtBoxNumJournal.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.TxtBoxNumJournal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBoxNumJournal.Location = New System.Drawing.Point(531, 18)
        Me.TxtBoxNumJournal.Name = "TxtBoxNumJournal"
        Me.TxtBoxNumJournal.Size = New System.Drawing.Size(100, 29)
        Me.TxtBoxNumJournal.TabIndex = 13
        '
        'TxtBoxNumItemtran
        '
        CType(Me.TxtBoxNumItemtran.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.TxtBoxNumItemtran.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.Solid
        Me.TxtBoxNumItemtran.EntryNumber.AllowNegative = False
        Me.TxtBoxNumItemtran.EntryValidity.ShowErrorIcon = False
        Me.TxtBoxNumItemtran.EntryValidity.ValidityTyp = HisabSys.eEntryValidity.None
        Me.TxtBoxNumItemtran.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBoxNumItemtran.Location = New System.Drawing.Point(531, 64)
        Me.TxtBoxNumItemtran.Name = "TxtBoxNumItemtran"
        Me.TxtBoxNumItemtran.Size = New System.Drawing.Size(100, 29)
        Me.TxtBoxNumItemtran.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(422, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 24)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Journal ID"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(422, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 24)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Itemtran ID"
        '
        'TxtPassCode
        '
        CType(Me.TxtPassCode.Calculator.FillColor, HisabSys.FillColorManager).FillColor = System.Drawing.Color.Empty
        CType(Me.TxtPassCode.Calculator.FillColor, HisabSys.FillColorManager).FillType = HisabSys.eFillType.Solid
        Me.TxtPassCode.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtPassCode.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtPassCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPassCode.Location = New System.Drawing.Point(426, 110)
        Me.TxtPassCode.Name = "TxtPassCode"
        Me.TxtPassCode.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPassCode.Size = New System.Drawing.Size(68, 29)
        Me.TxtPassCode.StatusBarText.StatusBarText = Nothing
        Me.TxtPassCode.TabIndex = 17
        '
        'frmImportNewTransaction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0S, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0S, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0S, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0S, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0S, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(643, 151)
        Me.Controls.Add(Me.TxtPassCode)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtBoxNumItemtran)
        Me.Controls.Add(Me.TxtBoxNumJournal)
        Me.Controls.Add(Me.ProgressBarControl1)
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
        Me.Name = "frmImportNewTransaction"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import New Transaction"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.txtSourceDatabase, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtTargetDatabase, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.btnSubmit, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.ProgressBarControl1, 0)
        Me.Controls.SetChildIndex(Me.TxtBoxNumJournal, 0)
        Me.Controls.SetChildIndex(Me.TxtBoxNumItemtran, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.TxtPassCode, 0)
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
    Friend WithEvents ProgressBarControl1 As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents TxtBoxNumJournal As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtBoxNumItemtran As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtPassCode As HisabSys.Controls.TxtBox
End Class
End Namespace
