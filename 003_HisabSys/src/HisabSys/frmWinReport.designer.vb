Namespace HisabSys
Partial Class frmWinReport
    Inherits HisabSys.oFormBase

    Friend WithEvents Label1 As HisabSys.Controls.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As HisabSys.Controls.Label
    Friend WithEvents Label3 As HisabSys.Controls.Label
    Friend WithEvents TbControl1 As HisabSys.Controls.TbControl
    Friend WithEvents TabConfig As System.Windows.Forms.TabPage
    Friend WithEvents LabelSp57 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp65 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp67 As HisabSys.Controls.LabelSp
    Friend WithEvents SkipPage1 As HisabSys.Controls.ChkBox
    Friend WithEvents LineNoShow As HisabSys.Controls.ChkBox
    Friend WithEvents AutoPgNo As HisabSys.Controls.ChkBox
    Friend WithEvents TxtBox1 As HisabSys.Controls.TxtBox
    Friend WithEvents btnCode2 As HisabSys.Controls.CButton
    Friend WithEvents TxtBoxHint9 As HisabSys.Controls.TxtBoxHint
    Friend WithEvents Cbo1 As HisabSys.Controls.Cbo
    Friend WithEvents LabelSp23 As HisabSys.Controls.LabelSp
    Friend WithEvents chkFunction As HisabSys.Controls.ChkBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelSp24 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp26 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp27 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp25 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtBoxNum5 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtBoxNum4 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtBoxNum3 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtBoxNum2 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents LabelSp28 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtBox2 As HisabSys.Controls.TxtBox
    Friend WithEvents LabelSp29 As HisabSys.Controls.LabelSp
    Friend WithEvents Landscape As HisabSys.Controls.ChkBox
    Friend WithEvents ClosePreviewAfterPrint As HisabSys.Controls.ChkBox
    Friend WithEvents CellBorderAssignH As HisabSys.Controls.ChkBox
    Friend WithEvents BottomAlign As HisabSys.Controls.ChkBox
    Friend WithEvents PageBreakShow As HisabSys.Controls.ChkBox
    Friend WithEvents FontNormal As HisabSys.Controls.ChkBox
    Friend WithEvents LabelSp31 As HisabSys.Controls.LabelSp
    Friend WithEvents FontTitle1 As HisabSys.Controls.ChkBox
    Friend WithEvents txtNumCols As HisabSys.Controls.TxtBoxNum
    Friend WithEvents LabelSp35 As HisabSys.Controls.LabelSp
    Friend WithEvents btnAddTitleBar1 As System.Windows.Forms.Button
    Friend WithEvents LabelSp33 As HisabSys.Controls.LabelSp
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents btnAddTitleBar2 As System.Windows.Forms.Button
    Friend WithEvents btnPgResetZero As System.Windows.Forms.Button
    Friend WithEvents btnPgReset As System.Windows.Forms.Button
    Friend WithEvents SetMargins As HisabSys.Controls.ChkBox
    Friend WithEvents btnAddImgTitleBar0 As System.Windows.Forms.Button
    Friend WithEvents btnClip As HisabSys.Controls.xButton
    Friend WithEvents RadioButton1 As HisabSys.Controls.RadioButton
    Friend WithEvents RadioButton2 As HisabSys.Controls.RadioButton
    Friend WithEvents btnBlankline As System.Windows.Forms.Button
    Friend WithEvents LabelSp6 As HisabSys.Controls.LabelSp
    Friend WithEvents btnBlankline_2 As System.Windows.Forms.Button
    Friend WithEvents RadioButton4 As HisabSys.Controls.RadioButton
    Friend WithEvents RadioButton3 As HisabSys.Controls.RadioButton
    Friend WithEvents btnAddSumryBar2 As System.Windows.Forms.Button
    Friend WithEvents DataGridView2 As HisabSys.Controls.DataGridView
    Friend WithEvents txtNumCols_2 As HisabSys.Controls.TxtBoxNum
    Friend WithEvents LabelSp20 As HisabSys.Controls.LabelSp
    Friend WithEvents btnAddSumryBar1 As System.Windows.Forms.Button
    Friend WithEvents btnAddTitleBar2BS As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewComboBoxColumn

End Class
End Namespace
