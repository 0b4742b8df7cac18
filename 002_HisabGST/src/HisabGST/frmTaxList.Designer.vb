Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaxList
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
        Me.TaxList = New DevExpress.XtraEditors.CheckedListBoxControl()
        CType(Me.TaxList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TaxList
        '
        Me.TaxList.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.TaxList.Appearance.Options.UseFont = True
        Me.TaxList.IncrementalSearch = True
        Me.TaxList.Location = New System.Drawing.Point(2, 1)
        Me.TaxList.Name = "TaxList"
        Me.TaxList.Size = New System.Drawing.Size(262, 185)
        Me.TaxList.TabIndex = 2
        '
        'frmTaxList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(264, 186)
        Me.Controls.Add(Me.TaxList)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTaxList"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tax List"
        CType(Me.TaxList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TaxList As DevExpress.XtraEditors.CheckedListBoxControl
End Class
End Namespace
