' Fills the configuration form's controls from the shared SystemData, BusinessData and
' Authentication records, both when the form loads and when the reset button restores stored
' values. The load handler binds the combo boxes to enum value lists and builds the version text.
' The reset handler then selects positions in those same lists, so it relies on the load handler
' having set their data sources first. The folder picker writes into the same text box that reset
' fills with the stored path.
Imports My.Resources

Namespace HisabSys
Partial Class frmConfig
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Exposes the form's working copy of the custom wall colours, which the reset handler refills
    ''' by copying from the stored custom colours.
    ''' </summary>
    Public ReadOnly Property WallcolorsCustom As tWallColor
        Get
            Return WallcolorsCustom_v
        End Get
    End Property

    Private Sub btnReset1_Click(sender As System.Object, e As System.EventArgs) Handles btnReset1.Click
        TxtBoxHint1.Text = SystemData.Master.DevMediaLOC.Clone
        TxtBoxHint2.Text = SystemData.Master.ProductName.Clone

        TxtBoxHint3.Text = Authentication.Master.cKeyValue.Clone
        ' The enum value is used directly as a list position, which only works while each
        ' eDataBaseTyp value equals its position in the list bound at load.
        Cbo5.SelectedIndex = SystemData.Master.SystemDatabaseType
        TxtBoxHint6.Text = SystemData.Master.UserData.DbFileName.Clone
        PwdEye1.Text = SystemData.Master.UserData.Pwd.Clone
        Cbo6.SelectedIndex = BusinessData.Master.DataBaseType

        ' For an MDB database both boxes show the data file path; any other type shows the user id
        ' and the catalog instead.
        If BusinessData.Master.DataBaseType = eDataBaseTyp.MDB Then
            TxtBoxHint8.Text = BusinessData.Master.DataFile.Clone
            TxtBoxHint7.Text = BusinessData.Master.DataFile.Clone
        Else
            TxtBoxHint8.Text = BusinessData.Master.UserId.Clone
            TxtBoxHint7.Text = BusinessData.Master.DataCatalog.Clone
        End If

        PwdEye2.Text = BusinessData.Master.DataFilePwd.Clone

        LabelSp21.Text = SystemData.WallPaper.PicFileNmDefa.Clone
        With GuiWallPaper2
            .SetImage(LabelSp21.Text.Trim, SystemData.WallPaper.Position)
        End With
        ' Copying must come first because the colour labels and fill-type lists below read from
        ' this working copy.
        WallcolorsCustom_v.CloneFrom(SystemData.WallColors.Custom)
        lblFillColor.FillColor.FillColor = WallcolorsCustom.FillColor
        lblFillColorA.FillColor.FillColor = WallcolorsCustom.FillColorA
        lblFillColorB.FillColor.FillColor = WallcolorsCustom.FillColorB
        lblFillColorC.FillColor.FillColor = WallcolorsCustom.FillColorC
        Cbo7.SelectedIndex = WallcolorsCustom.FillType
        Cbo8.SelectedIndex = WallcolorsCustom.FillTypeLinear
        SystemData.WallColors.PreviewCustom(PictureBox4)

        SupportLogin.Checked = SystemData.Options.SupportLogin
        SupportCompanyOpen.Checked = SystemData.Options.SupportCompanyOpen
        ' Skin and theme go back to fixed positions rather than stored values; skin position 1
        ' matches the default chosen at load.
        Cbo3.SelectedIndex = 1
        Cbo4.SelectedIndex = 0
        SetThemeCustom.Checked = False
        SupportFormClose.Checked = SystemData.Options.SupprotCloseDialog
    End Sub

    Private Sub frmConfig_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        PictureBox1.Image = SystemData.Master.Logo
        Label2.Text = SystemData.Master.ProductName & ", v " & My.Application.Info.Version.ToString

        Label2.Text &= " | " & oLIB.Versions.FrameworkDesc.ToString
        Label2.Text &= " | .NET Framework v " & oLIB.Versions.NetDesc.ToString
        Label2.Text &= " | " & oLIB.Versions.AccessDesc.ToString
        Label2.Text &= " | " & oLIB.Versions.WinDesc & " " & oLIB.Versions.OSVersion.ToString

        Label3.Text = My.Application.Info.Copyright

        SystemData.WallColors.PreviewCustom(PictureBox4)


        Cbo2.DataSource = [Enum].GetValues(GetType(eAuthoringMode))
        Cbo3.DataSource = [Enum].GetValues(GetType(eSkin))
        Cbo3.SelectedIndex = 1
        Cbo4.DataSource = [Enum].GetValues(GetType(eTheme))
        Cbo5.DataSource = [Enum].GetValues(GetType(eDataBaseTyp))

        ' The default is always 31 January of the year after the current one.
        TxtBoxDt1.Value = New Date(Now.Year + 1, 1, 31)

        Cbo6.DataSource = [Enum].GetValues(GetType(eDataBaseTyp))
        ' The index is set after binding, because before DataSource is assigned the list has no
        ' items to select.
        Cbo6.SelectedIndex = BusinessData.Master.DataBaseType

        Cbo7.DataSource = [Enum].GetValues(GetType(eFillType))
        Cbo8.DataSource = [Enum].GetValues(GetType(Drawing2D.LinearGradientMode))

        LabelSp21.Text = SystemData.WallPaper.PicFileNmDefa.Clone
        With GuiWallPaper2
            .SetImage(SystemData.WallPaper.PicFileNmDefa, SystemData.WallPaper.Position)
        End With

    End Sub


    Private Sub btnFolder_Click(sender As System.Object, e As System.EventArgs) Handles btnFolder.Click
        Using Dialog As New FolderBrowserDialog
            With Dialog
                .Description = "Select Developers root folder."
                .RootFolder = Environment.SpecialFolder.MyComputer  'Starts at MyComputer
                ' Only an OK result changes the path; cancelling keeps the previous text.
                If .ShowDialog = DialogResult.OK Then
                    TxtBoxHint1.Text = .SelectedPath
                End If
            End With
        End Using
    End Sub

End Class
End Namespace
