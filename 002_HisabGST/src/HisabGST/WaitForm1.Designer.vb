Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WaitForm1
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
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblCaption
        '
        Me.lblCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblCaption.Location = New System.Drawing.Point(12, 12)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(236, 24)
        Me.lblCaption.TabIndex = 0
        Me.lblCaption.Text = "Please Wait"
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(12, 40)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(236, 20)
        Me.lblDescription.TabIndex = 1
        Me.lblDescription.Text = "Loading ..."
        '
        'WaitForm1
        '
        Me.ClientSize = New System.Drawing.Size(260, 72)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.lblDescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "WaitForm1"
        Me.Text = "Please Wait"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
End Class
End Namespace
