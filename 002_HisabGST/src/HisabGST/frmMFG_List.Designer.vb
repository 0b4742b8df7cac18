Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMFG_List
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
        Me.MFG_list1 = New DevExpress.XtraEditors.ListBoxControl()
        CType(Me.MFG_list1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MFG_list1
        '
        Me.MFG_list1.Appearance.BackColor = System.Drawing.Color.White
        Me.MFG_list1.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.MFG_list1.Appearance.Options.UseBackColor = True
        Me.MFG_list1.Appearance.Options.UseFont = True
        Me.MFG_list1.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.MFG_list1.IncrementalSearch = True
        Me.MFG_list1.Location = New System.Drawing.Point(3, 2)
        Me.MFG_list1.LookAndFeel.SkinName = "Visual Studio 2013 Dark"
        Me.MFG_list1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.MFG_list1.Name = "MFG_list1"
        Me.MFG_list1.Size = New System.Drawing.Size(407, 247)
        Me.MFG_list1.TabIndex = 0
        '
        'frmMFG_List
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(412, 250)
        Me.Controls.Add(Me.MFG_list1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMFG_List"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manufacturer List"
        CType(Me.MFG_list1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MFG_list1 As DevExpress.XtraEditors.ListBoxControl
End Class
End Namespace
