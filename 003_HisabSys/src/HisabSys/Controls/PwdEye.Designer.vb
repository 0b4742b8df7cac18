Namespace HisabSys.Controls
Partial Class PwdEye
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TextBox As System.Windows.Forms.TextBox
    Friend WithEvents eye_button As System.Windows.Forms.Button
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents x_button As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.TextBox = New System.Windows.Forms.TextBox()
        Me.eye_button = New System.Windows.Forms.Button()
        Me.Panel = New System.Windows.Forms.Panel()
        Me.x_button = New System.Windows.Forms.Button()
        Me.Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox
        '
        Me.TextBox.Location = New System.Drawing.Point(1, 1)
        Me.TextBox.Name = "TextBox"
        Me.TextBox.Size = New System.Drawing.Size(100, 20)
        Me.TextBox.TabIndex = 0
        '
        'eye_button
        '
        Me.eye_button.Location = New System.Drawing.Point(124, 2)
        Me.eye_button.Name = "eye_button"
        Me.eye_button.Size = New System.Drawing.Size(20, 20)
        Me.eye_button.TabIndex = 2
        Me.eye_button.UseVisualStyleBackColor = True
        '
        'Panel
        '
        Me.Panel.Controls.Add(Me.x_button)
        Me.Panel.Controls.Add(Me.eye_button)
        Me.Panel.Controls.Add(Me.TextBox)
        Me.Panel.Location = New System.Drawing.Point(1, 1)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(145, 23)
        Me.Panel.TabIndex = 3
        '
        'x_button
        '
        Me.x_button.Location = New System.Drawing.Point(102, 2)
        Me.x_button.Name = "x_button"
        Me.x_button.Size = New System.Drawing.Size(20, 20)
        Me.x_button.TabIndex = 1
        Me.x_button.UseVisualStyleBackColor = True
        '
        'PwdEye
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Panel)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "PwdEye"
        Me.Size = New System.Drawing.Size(147, 25)
        Me.Panel.ResumeLayout(False)
        Me.Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
