' Gathers report page and font settings through dialogs and keeps them in form fields for later
' source-text generation. Loading fills the about labels, the paper-size combo and the font name
' lists in both grids and ListBox1. GetFont adds a chosen font to all three lists and stores it as
' a VB declaration string in oFONTS and as a Font in oFONTS2. Both page-setup routines update
' cPaperSize, cPaperKind and cMorePaper, then call pageSet. getRegion builds #Region and #End
' Region lines.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Namespace HisabSys
Partial Friend Class frmWinReport
    Inherits HisabSys.oFormBase


    Private Sub frmWinReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PictureBox1.Image = SystemData.Master.Logo
        ' Builds one status line: product name and application version, then framework, .NET,
        ' Access and Windows descriptions, separated by " | ".
        Label2.Text = SystemData.Master.ProductName & ", v " & My.Application.Info.Version.ToString
        Label2.Text &= " | " & oLIB.Versions.FrameworkDesc.ToString
        Label2.Text &= " | .NET Framework v " & oLIB.Versions.NetDesc.ToString
        Label2.Text &= " | " & oLIB.Versions.AccessDesc.ToString
        Label2.Text &= " | " & oLIB.Versions.WinDesc & " " & oLIB.Versions.OSVersion.ToString
        Label3.Text = My.Application.Info.Copyright
        TbControl1.HideTabs = True
        ' PageSetupDialog later matches the chosen PaperKind name against these enum names
        ' exactly.
        Cbo1.DataSource = [Enum].GetValues(GetType(ePaperSize))
        Cbo1.SelectedIndex = 1
        With pp1
        End With

        ' Column 2 of both grids and ListBox1 start with the same two names, and GetFont appends
        ' to all three together, so their counts stay equal.
        DirectCast(DataGridView1.Columns.Item(2), DataGridViewComboBoxColumn).Items.Clear()
        DirectCast(DataGridView1.Columns.Item(2), DataGridViewComboBoxColumn).Items.AddRange(FNT, FNT_TITLE)
        DirectCast(DataGridView2.Columns.Item(2), DataGridViewComboBoxColumn).Items.Clear()
        DirectCast(DataGridView2.Columns.Item(2), DataGridViewComboBoxColumn).Items.AddRange(FNT, FNT_TITLE)

        ListBox1.Items.Add(FNT)
        ListBox1.Items.Add(FNT_TITLE)
    End Sub

    Private Function GetFont() As Font
        Dim oTable As New Reports.WinTable(Nothing, 0, Reports.WinTable.eWaitWindType.WaitWind)
        Dim font2 As Font = oTable.GetNew.FontDefault
        Dim oFont As New FontDialog
        With oFont
            .Font = font2
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                font2 = .Font
                ' The new name's suffix is the list count: with the two initial entries, the first
                ' added font is FNT & "2", then FNT & "3".
                Dim fcount As Integer = ListBox1.Items.Count
                ListBox1.Items.Add(FNT & fcount.ToString)

                ' For Arial 10.5 Bold Italic, the style text "Bold, Italic" becomes
                ' "FontStyle.Bold OR FontStyle.Italic". Invariant culture writes "10.5" with a dot
                ' on any locale.
                Dim sFont As String = "Dim " & FNT & fcount.ToString & " " & _
                 "= New Font(""" & font2.FontFamily.Name & """, " & _
                    font2.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", FontStyle." & _
                    font2.Style.ToString.Replace(", ", " OR FontStyle.") & ")"
                ' oFONTS holds the declaration text and oFONTS2 the Font at the same index.
                oFONTS.Add(sFont)
                oFONTS2.Add(oFont.Font)
                DirectCast(DataGridView1.Columns.Item(2), DataGridViewComboBoxColumn).Items.Add(FNT & fcount.ToString)
                DirectCast(DataGridView2.Columns.Item(2), DataGridViewComboBoxColumn).Items.Add(FNT & fcount.ToString)
            End If
        End With

        ' On cancel, the WinTable default font is returned and no list changes.
        Return font2
    End Function

    Private Sub PageSetupDialog()
        Dim oPg As New PageSetupDialog
        With oPg
            .PageSettings = New PageSettings
            .ShowNetwork = False
            .AllowPrinter = False
            .AllowOrientation = False
            .AllowMargins = False
            ' Reopens at the previously chosen size; only paper size can change, as printer,
            ' orientation and margins are disabled.
            If cPaperSize IsNot Nothing Then .PageSettings.PaperSize = cPaperSize

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                With .PageSettings
                    ' A name found in the combo is selected there and cMorePaper is cleared;
                    ' otherwise cMorePaper holds "PaperKind." plus the name.
                    Dim i As Integer = Cbo1.FindStringExact(.PaperSize.Kind.ToString)
                    If i = -1 Then
                        cMorePaper = "PaperKind." & .PaperSize.Kind.ToString
                        cPaperKind = .PaperSize.Kind
                        cPaperSize = .PaperSize
                    Else
                        cMorePaper = ""
                        cPaperKind = .PaperSize.Kind
                        cPaperSize = .PaperSize
                        Cbo1.SelectedIndex = i
                    End If
                    pageSet()
                End With

            End If
        End With

    End Sub

    Private Sub PageSetupCustomDialog()
        ' Units are hundredths of an inch; 800 x 1200 applies only when no size is set yet.
        Dim nW As Integer = 800
        Dim nH As Integer = 1200
        If cPaperSize IsNot Nothing Then
            nW = cPaperSize.Width
            nH = cPaperSize.Height
        End If

        Dim s As String = "PaperSize: (" & nW.ToString & " x " & nH.ToString & ")"

        ' Val gives 0 for text that does not start with a number, so an empty or cancelled prompt
        ' yields 0.
        nW = CInt(Val(InputBox("Width (e.g. 1 inch = 100)" & vbCrLf & s, _
                       "Custom Page Width: " & nW.ToString, CStr(nW))))
        If Not IsNumeric(nW) Then nW = 0
        If nW < 0 Then nW = 0

        s = "PaperSize: (" & nW.ToString & " x " & nH.ToString & ")"

        nH = CInt(Val(InputBox("Height (e.g. 1 inch = 100)" & vbCrLf & s, _
                    "Custom Page Height:" & nH.ToString, CStr(nH))))
        If Not IsNumeric(nH) Then nH = 0
        If nH < 0 Then nH = 0

        ' Stores "width,height", for example "850,1100".
        cMorePaper = nW.ToString & "," & nH.ToString
        cPaperKind = System.Drawing.Printing.PaperKind.Custom
        cPaperSize = New PaperSize("Custom", nW, nH)
        pageSet()
    End Sub

    Private Function getRegion(ByVal cRegionDesc As String, Optional ByVal bEnd As Boolean = False) As String
        Dim s As String = ""
        s = "#Region """ & cRegionDesc & """" & vbCrLf
        ' With bEnd, the closing line replaces the opening one and ends with an extra blank line.
        If bEnd Then s = "#End Region '-- " & cRegionDesc & vbCrLf & vbCrLf
        Return s
    End Function

End Class
End Namespace
