Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Win8RingsForm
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
        Me.ProgressRing1 = New HisabSys.ZENVAREX.Windows8.ProgressRing
        Me.SuspendLayout()
        '
        'ProgressRing1
        '
        Me.ProgressRing1.Indicator_Color = System.Drawing.Color.DarkOrange
        Me.ProgressRing1.Location = New System.Drawing.Point(12, 12)
        Me.ProgressRing1.Name = "ProgressRing1"
        Me.ProgressRing1.Refresh_Rate = 100
        Me.ProgressRing1.Size = New System.Drawing.Size(100, 100)
        Me.ProgressRing1.TabIndex = 64
        Me.ProgressRing1.Text = "ProgressRing1"
        '
        'Win8RingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(124, 121)
        Me.ControlBox = False
        Me.Controls.Add(Me.ProgressRing1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Win8RingsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Win8RingsForm"
        Me.TransparencyKey = System.Drawing.Color.Silver
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgressRing1 As HisabSys.ZENVAREX.Windows8.ProgressRing
End Class
End Namespace
