Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPayableAccountsList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.AccountsList = New DevExpress.XtraEditors.ListBoxControl()
        CType(Me.AccountsList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AccountsList
        '
        Me.AccountsList.Appearance.BackColor = System.Drawing.Color.White
        Me.AccountsList.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.AccountsList.Appearance.Options.UseBackColor = True
        Me.AccountsList.Appearance.Options.UseFont = True
        Me.AccountsList.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.AccountsList.IncrementalSearch = True
        Me.AccountsList.Location = New System.Drawing.Point(3, 2)
        Me.AccountsList.LookAndFeel.SkinName = "Visual Studio 2013 Dark"
        Me.AccountsList.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.AccountsList.Name = "AccountsList"
        Me.AccountsList.Size = New System.Drawing.Size(407, 356)
        Me.AccountsList.TabIndex = 0
        '
        'frmPayableAccountsList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(412, 362)
        Me.Controls.Add(Me.AccountsList)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPayableAccountsList"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ledger List"
        CType(Me.AccountsList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AccountsList As DevExpress.XtraEditors.ListBoxControl
End Class
End Namespace
