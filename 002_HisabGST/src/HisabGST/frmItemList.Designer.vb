Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmItemList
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
        Me.ItemList1 = New DevExpress.XtraEditors.ListBoxControl()
        CType(Me.ItemList1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ItemList1
        '
        Me.ItemList1.Appearance.BackColor = System.Drawing.Color.AntiqueWhite
        Me.ItemList1.Appearance.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.ItemList1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.ItemList1.Appearance.Options.UseBackColor = True
        Me.ItemList1.Appearance.Options.UseFont = True
        Me.ItemList1.Appearance.Options.UseForeColor = True
        Me.ItemList1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.ItemList1.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.ItemList1.IncrementalSearch = True
        Me.ItemList1.Location = New System.Drawing.Point(3, 2)
        Me.ItemList1.LookAndFeel.SkinName = "Visual Studio 2013 Dark"
        Me.ItemList1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.ItemList1.Name = "ItemList1"
        Me.ItemList1.Size = New System.Drawing.Size(596, 275)
        Me.ItemList1.TabIndex = 0
        '
        'frmItemList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(601, 280)
        Me.Controls.Add(Me.ItemList1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmItemList"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Item List"
        CType(Me.ItemList1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ItemList1 As DevExpress.XtraEditors.ListBoxControl
End Class
End Namespace
