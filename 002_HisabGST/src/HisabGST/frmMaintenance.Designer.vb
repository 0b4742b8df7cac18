Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintenance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaintenance))
        Me.ProgressBarControl1 = New DevExpress.XtraEditors.ProgressBarControl()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.btnSetExpDt = New HisabSys.Controls.CButton()
        Me.lblPrintGrid = New System.Windows.Forms.Label()
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgressBarControl1
        '
        Me.ProgressBarControl1.Location = New System.Drawing.Point(26, 48)
        Me.ProgressBarControl1.Name = "ProgressBarControl1"
        Me.ProgressBarControl1.Properties.ShowTitle = True
        Me.ProgressBarControl1.Properties.Step = 1
        Me.ProgressBarControl1.Size = New System.Drawing.Size(860, 18)
        Me.ProgressBarControl1.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(357, 23)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Label1"
        '
        'GridControl1
        '
        Me.GridControl1.Location = New System.Drawing.Point(26, 72)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(860, 310)
        Me.GridControl1.TabIndex = 7
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(544, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(342, 23)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Label2"
        '
        'btnSetExpDt
        '
        Me.btnSetExpDt.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnSetExpDt.Border.Color = System.Drawing.Color.DimGray
        Me.btnSetExpDt.Border.ModeOn = True
        Me.btnSetExpDt.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSetExpDt.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnSetExpDt.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSetExpDt.ForeColor = System.Drawing.Color.White
        Me.btnSetExpDt.ImageIndex = 0
        Me.btnSetExpDt.IsClicked = False
        Me.btnSetExpDt.Location = New System.Drawing.Point(28, 401)
        Me.btnSetExpDt.Name = "btnSetExpDt"
        Me.btnSetExpDt.Size = New System.Drawing.Size(147, 37)
        Me.btnSetExpDt.TabIndex = 10
        Me.btnSetExpDt.Text = "Set ExpDt to 2099"
        Me.btnSetExpDt.UseVisualStyleBackColor = True
        '
        'lblPrintGrid
        '
        Me.lblPrintGrid.AutoSize = True
        Me.lblPrintGrid.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblPrintGrid.Location = New System.Drawing.Point(739, 83)
        Me.lblPrintGrid.Name = "lblPrintGrid"
        Me.lblPrintGrid.Size = New System.Drawing.Size(122, 13)
        Me.lblPrintGrid.TabIndex = 13
        Me.lblPrintGrid.Text = "Double Click to print grid"
        '
        'frmMaintenance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0US, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0US, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0US, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0US, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0US, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(910, 450)
        Me.Controls.Add(Me.lblPrintGrid)
        Me.Controls.Add(Me.btnSetExpDt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ProgressBarControl1)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.ShowWait = False
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMaintenance"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMaintenance"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.ProgressBarControl1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.GridControl1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.btnSetExpDt, 0)
        Me.Controls.SetChildIndex(Me.lblPrintGrid, 0)
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBarControl1 As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents btnSetExpDt As HisabSys.Controls.CButton
    Friend WithEvents lblPrintGrid As System.Windows.Forms.Label
End Class
End Namespace
