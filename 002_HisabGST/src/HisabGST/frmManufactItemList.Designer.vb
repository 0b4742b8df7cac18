Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManufactItemList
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
        Me.ItemList1 = New DevExpress.XtraEditors.ListBoxControl()
        Me.btnSearch = New HisabSys.Controls.CButton()
        Me.TxtBox2 = New HisabSys.Controls.TxtBox()
        Me.TxtBox1 = New HisabSys.Controls.TxtBox()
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
        Me.ItemList1.Size = New System.Drawing.Size(504, 275)
        Me.ItemList1.TabIndex = 0
        '
        'btnSearch
        '
        Me.btnSearch.Border.BorderStyle = HisabSys.eBorderStyle.FixedSingle
        Me.btnSearch.Border.Color = System.Drawing.Color.DimGray
        Me.btnSearch.Border.ModeOn = True
        Me.btnSearch.FillColor.FillColor = System.Drawing.Color.Empty
        Me.btnSearch.FillColor.FillType = HisabSys.eFillType.Solid
        Me.btnSearch.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.ImageIndex = 0
        Me.btnSearch.IsClicked = False
        Me.btnSearch.Location = New System.Drawing.Point(415, 288)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(87, 29)
        Me.btnSearch.TabIndex = 8
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'TxtBox2
        '
        Me.TxtBox2.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox2.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtBox2.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox2.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBox2.Location = New System.Drawing.Point(220, 290)
        Me.TxtBox2.Name = "TxtBox2"
        Me.TxtBox2.Size = New System.Drawing.Size(169, 26)
        Me.TxtBox2.TabIndex = 6
        '
        'TxtBox1
        '
        Me.TxtBox1.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtBox1.Calculator.FillColor.FillType = HisabSys.eFillType.Solid
        Me.TxtBox1.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtBox1.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBox1.Location = New System.Drawing.Point(5, 290)
        Me.TxtBox1.Name = "TxtBox1"
        Me.TxtBox1.Size = New System.Drawing.Size(176, 26)
        Me.TxtBox1.TabIndex = 7
        '
        'frmManufactItemList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 328)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.TxtBox2)
        Me.Controls.Add(Me.TxtBox1)
        Me.Controls.Add(Me.ItemList1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManufactItemList"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Service List"
        CType(Me.ItemList1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ItemList1 As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents btnSearch As HisabSys.Controls.CButton
    Friend WithEvents TxtBox2 As HisabSys.Controls.TxtBox
    Friend WithEvents TxtBox1 As HisabSys.Controls.TxtBox
End Class
End Namespace
