Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServiceList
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
        components = New ComponentModel.Container()
        ItemList1 = New DevExpress.XtraEditors.ListBoxControl()
        btnSearch = New HisabSys.Controls.CButton()
        TxtBox2 = New HisabSys.Controls.TxtBox()
        TxtBox1 = New HisabSys.Controls.TxtBox()
        CType(ItemList1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' ItemList1
        ' 
        ItemList1.Appearance.BackColor = Color.AntiqueWhite
        ItemList1.Appearance.Font = New Font("Tahoma", 16F)
        ItemList1.Appearance.ForeColor = Color.Black
        ItemList1.Appearance.Options.UseBackColor = True
        ItemList1.Appearance.Options.UseFont = True
        ItemList1.Appearance.Options.UseForeColor = True
        ItemList1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        ItemList1.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        ItemList1.IncrementalSearch = True
        ItemList1.Location = New Point(3, 2)
        ItemList1.LookAndFeel.SkinName = "Visual Studio 2013 Dark"
        ItemList1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        ItemList1.Name = "ItemList1"
        ItemList1.Size = New Size(504, 275)
        ItemList1.TabIndex = 0
        ' 
        ' btnSearch
        ' 
        btnSearch.Border.BorderStyle = HisabSys.eBorderStyle.Custom
        btnSearch.Border.Color = Color.DimGray
        btnSearch.Border.ModeOn = True
        btnSearch.FillColor.FillColor = Color.Empty
        btnSearch.FillColor.FillType = HisabSys.eFillType.Solid
        btnSearch.Font = New Font("Arial", 10F, FontStyle.Bold)
        btnSearch.ForeColor = Color.White
        btnSearch.ImageIndex = 0
        btnSearch.IsClicked = False
        btnSearch.Location = New Point(415, 288)
        btnSearch.Name = "btnSearch"
        btnSearch.Size = New Size(87, 29)
        btnSearch.TabIndex = 8
        btnSearch.Text = "Search"
        btnSearch.UseVisualStyleBackColor = True
        ' 
        ' TxtBox2
        ' 
        TxtBox2.Calculator.FillColor.FillColor = Color.Empty
        TxtBox2.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        TxtBox2.EntryRange.DateMax = New Date(CType(0L, Long))
        TxtBox2.EntryRange.DateMin = New Date(CType(0L, Long))
        TxtBox2.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        TxtBox2.Location = New Point(220, 290)
        TxtBox2.Name = "TxtBox2"
        TxtBox2.Size = New Size(169, 26)
        TxtBox2.TabIndex = 6
        ' 
        ' TxtBox1
        ' 
        TxtBox1.Calculator.FillColor.FillColor = Color.Empty
        TxtBox1.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        TxtBox1.EntryRange.DateMax = New Date(CType(0L, Long))
        TxtBox1.EntryRange.DateMin = New Date(CType(0L, Long))
        TxtBox1.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        TxtBox1.Location = New Point(5, 290)
        TxtBox1.Name = "TxtBox1"
        TxtBox1.Size = New Size(176, 26)
        TxtBox1.TabIndex = 7
        ' 
        ' frmServiceList
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(508, 328)
        Controls.Add(btnSearch)
        Controls.Add(TxtBox2)
        Controls.Add(TxtBox1)
        Controls.Add(ItemList1)
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmServiceList"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Service List"
        CType(ItemList1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents ItemList1 As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents btnSearch As HisabSys.Controls.CButton
    Friend WithEvents TxtBox2 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtBox1 As HisabSys.Controls.TxtBox
End Class
End Namespace
