Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTest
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
        Me.components = New System.ComponentModel.Container()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CButton1 = New HisabSys.Controls.CButton()
        Me.BtnConvertMarg = New HisabSys.Controls.CButton()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(164, 22)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(487, 20)
        Me.TextBox1.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(105, 38)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Code Maker"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CButton1
        '
        Me.CButton1.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.CButton1.Border.Color = System.Drawing.Color.DimGray
        Me.CButton1.Border.ModeOn = True
        Me.CButton1.FillColor.FillColor = System.Drawing.Color.Empty
        Me.CButton1.FillColor.FillType = HisabSys.eFillType.Solid
        Me.CButton1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CButton1.ForeColor = System.Drawing.Color.White
        Me.CButton1.ImageIndex = 0
        Me.CButton1.IsClicked = False
        Me.CButton1.Location = New System.Drawing.Point(799, 12)
        Me.CButton1.Name = "CButton1"
        Me.CButton1.Size = New System.Drawing.Size(90, 38)
        Me.CButton1.TabIndex = 4
        Me.CButton1.Text = "CButton1"
        Me.CButton1.UseVisualStyleBackColor = True
        '
        'BtnConvertMarg
        '
        Me.BtnConvertMarg.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.BtnConvertMarg.Border.Color = System.Drawing.Color.DimGray
        Me.BtnConvertMarg.Border.ModeOn = True
        Me.BtnConvertMarg.FillColor.FillColor = System.Drawing.Color.Empty
        Me.BtnConvertMarg.FillColor.FillType = HisabSys.eFillType.Solid
        Me.BtnConvertMarg.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.BtnConvertMarg.ForeColor = System.Drawing.Color.White
        Me.BtnConvertMarg.ImageIndex = 0
        Me.BtnConvertMarg.IsClicked = False
        Me.BtnConvertMarg.Location = New System.Drawing.Point(687, 384)
        Me.BtnConvertMarg.Name = "BtnConvertMarg"
        Me.BtnConvertMarg.Size = New System.Drawing.Size(202, 54)
        Me.BtnConvertMarg.TabIndex = 5
        Me.BtnConvertMarg.Text = "Marg Sales to Journal"
        Me.BtnConvertMarg.UseVisualStyleBackColor = True
        '
        'frmTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(901, 450)
        Me.Controls.Add(Me.BtnConvertMarg)
        Me.Controls.Add(Me.CButton1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "frmTest"
        Me.Text = "frmTest"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CButton1 As HisabSys.Controls.CButton
    Friend WithEvents BtnConvertMarg As HisabSys.Controls.CButton
End Class
End Namespace
