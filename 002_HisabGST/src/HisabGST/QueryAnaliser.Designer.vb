Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QueryAnaliser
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
        Me.TextBoxQuery = New System.Windows.Forms.TextBox()
        Me.btnPrint = New HisabSys.Controls.CButton()
        Me.btnRun = New HisabSys.Controls.CButton()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnOpenFile = New HisabSys.Controls.CButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBoxQuery
        '
        Me.TextBoxQuery.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxQuery.Location = New System.Drawing.Point(12, 12)
        Me.TextBoxQuery.Multiline = True
        Me.TextBoxQuery.Name = "TextBoxQuery"
        Me.TextBoxQuery.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxQuery.Size = New System.Drawing.Size(896, 124)
        Me.TextBoxQuery.TabIndex = 2
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnPrint.Border.Color = System.Drawing.Color.DimGray
        Me.btnPrint.Border.ModeOn = True
        Me.btnPrint.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnPrint.FillColor.FillType = HisabSys.eFillType.None
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnPrint.ForeColor = System.Drawing.Color.White
        Me.btnPrint.ImageIndex = 0
        Me.btnPrint.IsClicked = False
        Me.btnPrint.Location = New System.Drawing.Point(513, 145)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(94, 28)
        Me.btnPrint.TabIndex = 3
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnRun
        '
        Me.btnRun.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnRun.Border.Color = System.Drawing.Color.DimGray
        Me.btnRun.Border.ModeOn = True
        Me.btnRun.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnRun.FillColor.FillColorB = System.Drawing.Color.DarkOrange
        Me.btnRun.FillColor.FillColorC = System.Drawing.Color.DarkGoldenrod
        Me.btnRun.FillColor.FillType = HisabSys.eFillType.None
        Me.btnRun.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRun.ForeColor = System.Drawing.Color.Black
        Me.btnRun.ImageIndex = 0
        Me.btnRun.IsClicked = False
        Me.btnRun.Location = New System.Drawing.Point(914, 103)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(76, 33)
        Me.btnRun.TabIndex = 4
        Me.btnRun.Text = "Run"
        Me.btnRun.UseVisualStyleBackColor = True
        '
        'GridControl1
        '
        Me.GridControl1.Location = New System.Drawing.Point(12, 142)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(978, 357)
        Me.GridControl1.TabIndex = 5
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsFind.AlwaysVisible = True
        Me.GridView1.OptionsView.ShowFooter = True
        '
        'btnOpenFile
        '
        Me.btnOpenFile.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnOpenFile.Border.Color = System.Drawing.Color.DimGray
        Me.btnOpenFile.Border.ModeOn = True
        Me.btnOpenFile.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnOpenFile.FillColor.FillType = HisabSys.eFillType.None
        Me.btnOpenFile.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnOpenFile.ForeColor = System.Drawing.Color.White
        Me.btnOpenFile.ImageIndex = 0
        Me.btnOpenFile.IsClicked = False
        Me.btnOpenFile.Location = New System.Drawing.Point(914, 14)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(31, 25)
        Me.btnOpenFile.TabIndex = 6
        Me.btnOpenFile.Text = "..."
        Me.btnOpenFile.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'QueryAnaliser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1002, 504)
        Me.Controls.Add(Me.btnOpenFile)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.TextBoxQuery)
        Me.Name = "QueryAnaliser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "QueryAnaliser"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBoxQuery As TextBox
    Friend WithEvents btnPrint As HisabSys.Controls.CButton
    Friend WithEvents btnRun As HisabSys.Controls.CButton
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnOpenFile As HisabSys.Controls.CButton
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
End Class
End Namespace
