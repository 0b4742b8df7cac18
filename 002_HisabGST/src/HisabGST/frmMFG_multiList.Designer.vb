Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMFG_MultiList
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
        Me.MFGList = New DevExpress.XtraEditors.CheckedListBoxControl()
        CType(Me.MFGList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MFGList
        '
        Me.MFGList.IncrementalSearch = True
        Me.MFGList.Location = New System.Drawing.Point(2, 1)
        Me.MFGList.Name = "MFGList"
        Me.MFGList.Size = New System.Drawing.Size(387, 222)
        Me.MFGList.TabIndex = 2
        '
        'frmMFG_MultiList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 225)
        Me.Controls.Add(Me.MFGList)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMFG_MultiList"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manufacturer List"
        CType(Me.MFGList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MFGList As DevExpress.XtraEditors.CheckedListBoxControl
End Class
End Namespace
