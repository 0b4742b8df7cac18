Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPWD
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
        Dim cFocalPoints1 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Dim cFocalPoints2 As HisabSys.cFocalPoints = New HisabSys.cFocalPoints()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.lblPWD1 = New System.Windows.Forms.Label()
        Me.lblPWD2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtPWD2 = New HisabSys.Controls.TxtBoxHint()
        Me.txtPWD1 = New HisabSys.Controls.TxtBoxHint()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(79, 11)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.Color.PaleGreen
        Me.OK_Button.Enabled = False
        Me.OK_Button.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.Color.PaleGreen
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.Cancel_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'lblPWD1
        '
        Me.lblPWD1.AutoSize = True
        Me.lblPWD1.BackColor = System.Drawing.Color.Transparent
        Me.lblPWD1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPWD1.Location = New System.Drawing.Point(24, 37)
        Me.lblPWD1.Name = "lblPWD1"
        Me.lblPWD1.Size = New System.Drawing.Size(71, 16)
        Me.lblPWD1.TabIndex = 0
        Me.lblPWD1.Text = "&Password"
        '
        'lblPWD2
        '
        Me.lblPWD2.AutoSize = True
        Me.lblPWD2.BackColor = System.Drawing.Color.Transparent
        Me.lblPWD2.Location = New System.Drawing.Point(24, 69)
        Me.lblPWD2.Name = "lblPWD2"
        Me.lblPWD2.Size = New System.Drawing.Size(91, 13)
        Me.lblPWD2.TabIndex = 2
        Me.lblPWD2.Text = "Confirm Password"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 126)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(242, 52)
        Me.Panel1.TabIndex = 5
        '
        'txtPWD2
        '
        Me.txtPWD2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtPWD2.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        cFocalPoints1.CenterPtX = 0.5!
        cFocalPoints1.CenterPtY = 0.5!
        cFocalPoints1.FocusPtX = 0.0!
        cFocalPoints1.FocusPtY = 0.0!
        Me.txtPWD2.Calculator.FillColor.FocalPoints = cFocalPoints1
        Me.txtPWD2.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtPWD2.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtPWD2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPWD2.HintDetails.HintText = "Re-type same"
        Me.txtPWD2.Location = New System.Drawing.Point(119, 64)
        Me.txtPWD2.Name = "txtPWD2"
        Me.txtPWD2.Size = New System.Drawing.Size(107, 22)
        Me.txtPWD2.StatusBarText.StatusBarText = Nothing
        Me.txtPWD2.TabIndex = 3
        Me.txtPWD2.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtPWD2.UseSystemPasswordChar = True
        '
        'txtPWD1
        '
        Me.txtPWD1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtPWD1.Calculator.FillColor.FillType = HisabSys.eFillType.GradientLinear
        cFocalPoints2.CenterPtX = 0.5!
        cFocalPoints2.CenterPtY = 0.5!
        cFocalPoints2.FocusPtX = 0.0!
        cFocalPoints2.FocusPtY = 0.0!
        Me.txtPWD1.Calculator.FillColor.FocalPoints = cFocalPoints2
        Me.txtPWD1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtPWD1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtPWD1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPWD1.HintDetails.HintText = "Type password"
        Me.txtPWD1.Location = New System.Drawing.Point(119, 36)
        Me.txtPWD1.Name = "txtPWD1"
        Me.txtPWD1.Size = New System.Drawing.Size(107, 22)
        Me.txtPWD1.StatusBarText.StatusBarText = Nothing
        Me.txtPWD1.TabIndex = 1
        Me.txtPWD1.TextSelectionType.SelectionType = HisabSys.TextSelectionType.eTextSelectTyp.ExactOrFull
        Me.txtPWD1.UseSystemPasswordChar = True
        '
        'frmPWD
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(242, 178)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtPWD2)
        Me.Controls.Add(Me.txtPWD1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblPWD2)
        Me.Controls.Add(Me.lblPWD1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPWD"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enter Password"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lblPWD1 As System.Windows.Forms.Label
    Friend WithEvents lblPWD2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtPWD1 As HisabSys.Controls.TxtBoxHint
    Friend WithEvents txtPWD2 As HisabSys.Controls.TxtBoxHint

End Class
End Namespace
