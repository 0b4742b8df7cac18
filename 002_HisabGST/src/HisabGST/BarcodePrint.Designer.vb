Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BarcodePrint
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.BarCodeControl1 = New DevExpress.XtraEditors.BarCodeControl()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(420, 350)
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        '
        'BarCodeControl1
        '
        Me.BarCodeControl1.Location = New System.Drawing.Point(444, 12)
        Me.BarCodeControl1.Name = "BarCodeControl1"
        Me.BarCodeControl1.Size = New System.Drawing.Size(184, 60)
        Me.BarCodeControl1.TabIndex = 1
        Me.BarCodeControl1.Symbology = New DevExpress.XtraPrinting.BarCode.Code128Generator()
        Me.BarCodeControl1.AutoModule = True
        Me.BarCodeControl1.ShowText = True
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Location = New System.Drawing.Point(442, 380)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(90, 28)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "&Print"
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnExit.Location = New System.Drawing.Point(538, 380)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(90, 28)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "E&xit"
        '
        'BarcodePrint
        '
        Me.ClientSize = New System.Drawing.Size(640, 420)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.BarCodeControl1)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnExit)
        Me.Name = "BarcodePrint"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Barcode"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents BarCodeControl1 As DevExpress.XtraEditors.BarCodeControl
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
End Class
End Namespace
