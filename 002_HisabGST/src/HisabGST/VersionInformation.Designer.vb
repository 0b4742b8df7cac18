Namespace HisabGST
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VersionInformation
    Inherits HisabSys.oFormBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VersionInformation))
        Me.Label10 = New HisabSys.Controls.LabelSp()
        Me.txtHisabHome = New HisabSys.Controls.TxtBox()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.txtWindowsVersion = New HisabSys.Controls.TxtBox()
        Me.txtHisabEBAversion = New HisabSys.Controls.TxtBox()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.txtHisabEBAdate = New HisabSys.Controls.TxtBox()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.txtHisabSysDllVersion = New HisabSys.Controls.TxtBox()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.txtHisabEBAdllVersion = New HisabSys.Controls.TxtBox()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.TxtNetFrameWork = New HisabSys.Controls.TxtBox()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.txtMsOfficeVersion = New HisabSys.Controls.TxtBox()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.Label9 = New HisabSys.Controls.LabelSp()
        Me.txtIpAddress = New HisabSys.Controls.TxtBox()
        Me.SuspendLayout()
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(115, 24)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "Hisab Home"
        '
        'txtHisabHome
        '
        Me.txtHisabHome.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtHisabHome.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtHisabHome.Enabled = False
        Me.txtHisabHome.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtHisabHome.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtHisabHome.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtHisabHome.Location = New System.Drawing.Point(218, 47)
        Me.txtHisabHome.Name = "txtHisabHome"
        Me.txtHisabHome.Size = New System.Drawing.Size(353, 29)
        Me.txtHisabHome.StatusBarText.StatusBarText = Nothing
        Me.txtHisabHome.TabIndex = 38
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(158, 24)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "Windows Version"
        '
        'txtWindowsVersion
        '
        Me.txtWindowsVersion.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtWindowsVersion.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtWindowsVersion.Enabled = False
        Me.txtWindowsVersion.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtWindowsVersion.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtWindowsVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtWindowsVersion.Location = New System.Drawing.Point(218, 12)
        Me.txtWindowsVersion.Name = "txtWindowsVersion"
        Me.txtWindowsVersion.Size = New System.Drawing.Size(353, 29)
        Me.txtWindowsVersion.StatusBarText.StatusBarText = Nothing
        Me.txtWindowsVersion.TabIndex = 36
        '
        'txtHisabEBAversion
        '
        Me.txtHisabEBAversion.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtHisabEBAversion.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtHisabEBAversion.Enabled = False
        Me.txtHisabEBAversion.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtHisabEBAversion.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtHisabEBAversion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtHisabEBAversion.Location = New System.Drawing.Point(218, 82)
        Me.txtHisabEBAversion.Name = "txtHisabEBAversion"
        Me.txtHisabEBAversion.Size = New System.Drawing.Size(353, 29)
        Me.txtHisabEBAversion.StatusBarText.StatusBarText = Nothing
        Me.txtHisabEBAversion.TabIndex = 38
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(167, 24)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Hisab Exe Version"
        '
        'txtHisabEBAdate
        '
        Me.txtHisabEBAdate.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtHisabEBAdate.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtHisabEBAdate.Enabled = False
        Me.txtHisabEBAdate.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtHisabEBAdate.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtHisabEBAdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtHisabEBAdate.Location = New System.Drawing.Point(218, 117)
        Me.txtHisabEBAdate.Name = "txtHisabEBAdate"
        Me.txtHisabEBAdate.Size = New System.Drawing.Size(353, 29)
        Me.txtHisabEBAdate.StatusBarText.StatusBarText = Nothing
        Me.txtHisabEBAdate.TabIndex = 38
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 118)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(138, 24)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Hisab Exe date"
        '
        'txtHisabSysDllVersion
        '
        Me.txtHisabSysDllVersion.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtHisabSysDllVersion.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtHisabSysDllVersion.Enabled = False
        Me.txtHisabSysDllVersion.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtHisabSysDllVersion.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtHisabSysDllVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtHisabSysDllVersion.Location = New System.Drawing.Point(218, 152)
        Me.txtHisabSysDllVersion.Name = "txtHisabSysDllVersion"
        Me.txtHisabSysDllVersion.Size = New System.Drawing.Size(353, 29)
        Me.txtHisabSysDllVersion.StatusBarText.StatusBarText = Nothing
        Me.txtHisabSysDllVersion.TabIndex = 38
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 153)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(182, 24)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "HisabSys.dll Version"
        '
        'txtHisabEBAdllVersion
        '
        Me.txtHisabEBAdllVersion.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtHisabEBAdllVersion.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtHisabEBAdllVersion.Enabled = False
        Me.txtHisabEBAdllVersion.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtHisabEBAdllVersion.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtHisabEBAdllVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtHisabEBAdllVersion.Location = New System.Drawing.Point(218, 187)
        Me.txtHisabEBAdllVersion.Name = "txtHisabEBAdllVersion"
        Me.txtHisabEBAdllVersion.Size = New System.Drawing.Size(353, 29)
        Me.txtHisabEBAdllVersion.StatusBarText.StatusBarText = Nothing
        Me.txtHisabEBAdllVersion.TabIndex = 38
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 188)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(186, 24)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "HisabEba.dll Version"
        '
        'TxtNetFrameWork
        '
        Me.TxtNetFrameWork.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.TxtNetFrameWork.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.TxtNetFrameWork.Enabled = False
        Me.TxtNetFrameWork.EntryRange.DateMax = New Date(CType(0, Long))
        Me.TxtNetFrameWork.EntryRange.DateMin = New Date(CType(0, Long))
        Me.TxtNetFrameWork.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.TxtNetFrameWork.Location = New System.Drawing.Point(218, 222)
        Me.TxtNetFrameWork.Name = "TxtNetFrameWork"
        Me.TxtNetFrameWork.Size = New System.Drawing.Size(353, 29)
        Me.TxtNetFrameWork.StatusBarText.StatusBarText = Nothing
        Me.TxtNetFrameWork.TabIndex = 38
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 223)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(143, 24)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "Net FrameWork"
        '
        'txtMsOfficeVersion
        '
        Me.txtMsOfficeVersion.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtMsOfficeVersion.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtMsOfficeVersion.Enabled = False
        Me.txtMsOfficeVersion.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtMsOfficeVersion.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtMsOfficeVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtMsOfficeVersion.Location = New System.Drawing.Point(218, 257)
        Me.txtMsOfficeVersion.Name = "txtMsOfficeVersion"
        Me.txtMsOfficeVersion.Size = New System.Drawing.Size(353, 29)
        Me.txtMsOfficeVersion.StatusBarText.StatusBarText = Nothing
        Me.txtMsOfficeVersion.TabIndex = 38
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 258)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(138, 24)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Microsoft Office"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(12, 293)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(101, 24)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = "IP Address"
        '
        'txtIpAddress
        '
        Me.txtIpAddress.Calculator.FillColor.FillColor = System.Drawing.Color.Empty
        Me.txtIpAddress.Calculator.FillColor.FillType = HisabSys.eFillType.None
        Me.txtIpAddress.Enabled = False
        Me.txtIpAddress.EntryRange.DateMax = New Date(CType(0, Long))
        Me.txtIpAddress.EntryRange.DateMin = New Date(CType(0, Long))
        Me.txtIpAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtIpAddress.Location = New System.Drawing.Point(218, 292)
        Me.txtIpAddress.Name = "txtIpAddress"
        Me.txtIpAddress.Size = New System.Drawing.Size(353, 29)
        Me.txtIpAddress.StatusBarText.StatusBarText = Nothing
        Me.txtIpAddress.TabIndex = 40
        '
        'VersionInformation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Border.FillColor.FillColor = System.Drawing.Color.Empty
        Me.Border.InnerBorderCorners.All = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.LowerRight = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperLeft = CType(0, Short)
        Me.Border.InnerBorderCorners.UpperRight = CType(0, Short)
        Me.Border.InnerBorderSizeAdjust = New System.Drawing.Size(0, 0)
        Me.Border.InnerFillColor.FillColor = System.Drawing.Color.Empty
        Me.ClientSize = New System.Drawing.Size(594, 328)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtIpAddress)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtMsOfficeVersion)
        Me.Controls.Add(Me.TxtNetFrameWork)
        Me.Controls.Add(Me.txtHisabEBAdllVersion)
        Me.Controls.Add(Me.txtHisabSysDllVersion)
        Me.Controls.Add(Me.txtHisabEBAdate)
        Me.Controls.Add(Me.txtHisabEBAversion)
        Me.Controls.Add(Me.txtHisabHome)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtWindowsVersion)
        Me.FillColor.FillColor = System.Drawing.Color.Empty
        Me.HisabForm.ImageCloseBox = CType(resources.GetObject("resource.ImageCloseBox"), System.Drawing.Image)
        Me.HisabForm.ImageMaxBox = CType(resources.GetObject("resource.ImageMaxBox"), System.Drawing.Image)
        Me.HisabForm.ImageMinBox = CType(resources.GetObject("resource.ImageMinBox"), System.Drawing.Image)
        Me.HisabForm.ImageRestoreBox = CType(resources.GetObject("resource.ImageRestoreBox"), System.Drawing.Image)
        Me.HisabForm.StartPosition = HisabSys.eFormPosition.Center
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "VersionInformation"
        Me.Opacity = 1.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VersionInformation"
        Me.ThemeCustom.FillColor = System.Drawing.Color.Empty
        Me.Controls.SetChildIndex(Me.txtWindowsVersion, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtHisabHome, 0)
        Me.Controls.SetChildIndex(Me.txtHisabEBAversion, 0)
        Me.Controls.SetChildIndex(Me.txtHisabEBAdate, 0)
        Me.Controls.SetChildIndex(Me.txtHisabSysDllVersion, 0)
        Me.Controls.SetChildIndex(Me.txtHisabEBAdllVersion, 0)
        Me.Controls.SetChildIndex(Me.TxtNetFrameWork, 0)
        Me.Controls.SetChildIndex(Me.txtMsOfficeVersion, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.txtIpAddress, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents txtHisabHome As HisabSys.Controls.TxtBox
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents txtWindowsVersion As HisabSys.Controls.TxtBox
    Friend WithEvents txtHisabEBAversion As HisabSys.Controls.TxtBox
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents txtHisabEBAdate As HisabSys.Controls.TxtBox
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents txtHisabSysDllVersion As HisabSys.Controls.TxtBox
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents txtHisabEBAdllVersion As HisabSys.Controls.TxtBox
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtNetFrameWork As HisabSys.Controls.TxtBox
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents txtMsOfficeVersion As HisabSys.Controls.TxtBox
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents Label9 As HisabSys.Controls.LabelSp
    Friend WithEvents txtIpAddress As HisabSys.Controls.TxtBox
End Class
End Namespace
