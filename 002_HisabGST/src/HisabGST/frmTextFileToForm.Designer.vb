Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTextFileToForm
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
        Me.TestBox1 = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'TestBox1
        '
        Me.TestBox1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestBox1.Location = New System.Drawing.Point(-1, 0)
        Me.TestBox1.Name = "TestBox1"
        Me.TestBox1.Size = New System.Drawing.Size(697, 539)
        Me.TestBox1.TabIndex = 0
        Me.TestBox1.Text = ""
        '
        'frmTextFileToForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(697, 542)
        Me.Controls.Add(Me.TestBox1)
        Me.Name = "frmTextFileToForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmTextFileToForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TestBox1 As System.Windows.Forms.RichTextBox
End Class
End Namespace
