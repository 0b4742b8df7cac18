' Fills the report form when it loads: a version banner, combo-box defaults, a default report
' name, and enum-name choices for the third column of both grids. A helper returns the opening or
' closing line of a VB #Region block.
Namespace HisabSys
Partial Friend Class frmDosReport
    Inherits HisabSys.oFormBase

    Private Sub frmDosReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PictureBox1.Image = SystemData.Master.Logo
        ' The banner is built by appending " | "-separated segments to this product and version
        ' text.
        Label2.Text = SystemData.Master.ProductName & ", v " & My.Application.Info.Version.ToString()

        Label2.Text &= " | " & oLIB.Versions.FrameworkDesc().ToString()
        Label2.Text &= " | .NET Framework v " & oLIB.Versions.NetDesc().ToString()
        Label2.Text &= " | " & oLIB.Versions.AccessDesc().ToString()
        Label2.Text &= " | " & oLIB.Versions.WinDesc() & " " & oLIB.Versions.OSVersion.ToString()
        Label3.Text = My.Application.Info.Copyright

        TbControl1.HideTabs = True

        Cbo1.Items.AddRange(tPapers.aPapers)
        ' Index 0 assumes aPapers is non-empty; otherwise setting it throws.
        Cbo1.SelectedIndex = 0

        Cbo2.DataSource = System.Enum.GetValues(GetType(eDotPitch))
        Cbo2.SelectedIndex = 0

        With pp1
        End With

        TxtBoxHint9.Text = "YourDosReport1"

        CType(DataGridView1.Columns(2), DataGridViewComboBoxColumn).Items.Clear()
        ' Cells in this column hold the eEscPrint names as strings.
        CType(DataGridView1.Columns(2), DataGridViewComboBoxColumn).DataSource = [Enum].GetNames(GetType(eEscPrint))
        CType(DataGridView2.Columns(2), DataGridViewComboBoxColumn).Items.Clear()
        CType(DataGridView2.Columns(2), DataGridViewComboBoxColumn).DataSource = [Enum].GetNames(GetType(eEscPrint))

    End Sub 'frmDosReport_Load

    Private Function getRegion(ByVal cRegionDesc As String, Optional ByVal bEnd As Boolean = False) As String
        Dim cString As String = ""
        ' For "Fields" this gives #Region "Fields" plus a CRLF; with bEnd it is replaced by #End
        ' Region '-- Fields plus two CRLFs, leaving a blank line after the block.
        cString = "#Region """ & cRegionDesc & """" & vbCrLf
        If bEnd Then
            cString = "#End Region '-- " & cRegionDesc & vbCrLf & vbCrLf
        End If
        Return cString
    End Function

End Class 'frmDosReport
End Namespace
