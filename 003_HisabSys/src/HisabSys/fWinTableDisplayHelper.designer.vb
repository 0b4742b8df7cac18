Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fWinTableDisplayHelper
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
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.chkDisplayLineNo = New HisabSys.Controls.ChkBox
        Me.chkDisplayRectangles = New HisabSys.Controls.ChkBox
        Me.chkDisplaySettingsTop = New HisabSys.Controls.ChkBox
        Me.chkDisplayToBlank = New HisabSys.Controls.ChkBox
        Me.LabelSp1 = New HisabSys.Controls.LabelSp
        Me.chkDisplayPixelRuler = New HisabSys.Controls.ChkBox
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(340, 236)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(76, 26)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(244, 236)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(76, 26)
        Me.btnOk.TabIndex = 9
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'chkDisplayLineNo
        '
        Me.chkDisplayLineNo.AutoSize = True
        Me.chkDisplayLineNo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayLineNo.Location = New System.Drawing.Point(85, 64)
        Me.chkDisplayLineNo.Name = "chkDisplayLineNo"
        Me.chkDisplayLineNo.Size = New System.Drawing.Size(194, 20)
        Me.chkDisplayLineNo.TabIndex = 8
        Me.chkDisplayLineNo.Text = "Line Numbers (y co-ordinate)"
        Me.chkDisplayLineNo.TextForNormal = "Line Numbers (y co-ordinate)"
        Me.chkDisplayLineNo.UseVisualStyleBackColor = True
        '
        'chkDisplayRectangles
        '
        Me.chkDisplayRectangles.AutoSize = True
        Me.chkDisplayRectangles.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayRectangles.Location = New System.Drawing.Point(85, 90)
        Me.chkDisplayRectangles.Name = "chkDisplayRectangles"
        Me.chkDisplayRectangles.Size = New System.Drawing.Size(89, 20)
        Me.chkDisplayRectangles.TabIndex = 11
        Me.chkDisplayRectangles.Text = "Rectangles"
        Me.chkDisplayRectangles.TextForNormal = "Rectangles"
        Me.chkDisplayRectangles.UseVisualStyleBackColor = True
        '
        'chkDisplaySettingsTop
        '
        Me.chkDisplaySettingsTop.AutoSize = True
        Me.chkDisplaySettingsTop.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplaySettingsTop.Location = New System.Drawing.Point(85, 116)
        Me.chkDisplaySettingsTop.Name = "chkDisplaySettingsTop"
        Me.chkDisplaySettingsTop.Size = New System.Drawing.Size(140, 20)
        Me.chkDisplaySettingsTop.TabIndex = 12
        Me.chkDisplaySettingsTop.Text = "Page settings at top"
        Me.chkDisplaySettingsTop.TextForNormal = "Page settings at top"
        Me.chkDisplaySettingsTop.UseVisualStyleBackColor = True
        '
        'chkDisplayToBlank
        '
        Me.chkDisplayToBlank.AutoSize = True
        Me.chkDisplayToBlank.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayToBlank.Location = New System.Drawing.Point(85, 142)
        Me.chkDisplayToBlank.Name = "chkDisplayToBlank"
        Me.chkDisplayToBlank.Size = New System.Drawing.Size(115, 20)
        Me.chkDisplayToBlank.TabIndex = 13
        Me.chkDisplayToBlank.Text = "ToBlank entries"
        Me.chkDisplayToBlank.TextForNormal = "ToBlank entries"
        Me.chkDisplayToBlank.UseVisualStyleBackColor = True
        '
        'LabelSp1
        '
        Me.LabelSp1.Appearance = HisabSys.eLabelTyp.Divider
        Me.LabelSp1.Divider.ColorApply = True
        Me.LabelSp1.Divider.Gap = 2
        Me.LabelSp1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSp1.Location = New System.Drawing.Point(56, 36)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(239, 19)
        Me.LabelSp1.TabIndex = 14
        Me.LabelSp1.Text = "Display"
        '
        'chkDisplayPixelRuler
        '
        Me.chkDisplayPixelRuler.AutoSize = True
        Me.chkDisplayPixelRuler.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayPixelRuler.Location = New System.Drawing.Point(85, 168)
        Me.chkDisplayPixelRuler.Name = "chkDisplayPixelRuler"
        Me.chkDisplayPixelRuler.Size = New System.Drawing.Size(87, 20)
        Me.chkDisplayPixelRuler.TabIndex = 15
        Me.chkDisplayPixelRuler.Text = "Pixel Ruler"
        Me.chkDisplayPixelRuler.TextForNormal = "Pixel Ruler"
        Me.chkDisplayPixelRuler.UseVisualStyleBackColor = True
        '
        'fWinTableDisplayHelper
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(442, 286)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkDisplayPixelRuler)
        Me.Controls.Add(Me.LabelSp1)
        Me.Controls.Add(Me.chkDisplayToBlank)
        Me.Controls.Add(Me.chkDisplaySettingsTop)
        Me.Controls.Add(Me.chkDisplayRectangles)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.chkDisplayLineNo)
        Me.Name = "fWinTableDisplayHelper"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Trial Helpers (WinTable)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents chkDisplayLineNo As HisabSys.Controls.ChkBox
    Friend WithEvents chkDisplayRectangles As HisabSys.Controls.ChkBox
    Friend WithEvents chkDisplaySettingsTop As HisabSys.Controls.ChkBox
    Friend WithEvents chkDisplayToBlank As HisabSys.Controls.ChkBox
    Friend WithEvents LabelSp1 As HisabSys.Controls.LabelSp
    Friend WithEvents chkDisplayPixelRuler As HisabSys.Controls.ChkBox
End Class
End Namespace
