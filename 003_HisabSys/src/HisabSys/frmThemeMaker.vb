' Lets the user pick one of the eTheme themes, edit its two gradient fills in PropertyGrid1 and
' PropertyGrid2 and its three flat-button colors through color dialogs, preview the result, and
' emit Visual Basic source that rebuilds the theme. Load paints fixed swatches, fills Cbo1 and
' calls reset, which loads the chosen theme into the grids, the swatch labels and the five working
' fields. applyPreview copies the grid objects into FormFillColors and PanelBakFillColors and
' paints Panel7, Label110, Label120 and Button14 from those fields and the flat colors.
' btnCode_Click then writes the same five fields out as code and copies it to the clipboard.
#Region " Imports " 

#End Region
Namespace HisabSys
Friend Class frmThemeMaker
    ''' <summary>
    ''' Working copy of the form background fill: reset seeds it from the selected theme's FormBack
    ''' through Clone, applyPreview overwrites it property by property from PropertyGrid1, and
    ''' btnCode_Click writes it out as the oFrmBak lines.
    ''' </summary>
    Dim FormFillColors As New ThemeFillBase
    ''' <summary>
    ''' Working copy of the button-panel fill, with the same flow: seeded from ButtonsBack,
    ''' refreshed from PropertyGrid2, written out as the oPanelBak lines.
    ''' </summary>
    Dim PanelBakFillColors As New ThemeFillBase
    ''' <summary>
    ''' The three flat colors are set by reset from the chosen theme and changed by the color
    ''' pickers, and the alpha button also changes the panel color. applyPreview draws them, and
    ''' btnCode_Click emits them as oPanelBakFlat, oButtonBakFlat and oButtonBorderFlat.
    ''' </summary>
    Public FlatBtnsPanelBakColor As Color
    Public FlatBtnBakColor As Color
    Public FlatBtnBorderColor As Color

#Region " Event Handlers "

    ''' <summary>
    ''' Fills the header with the logo, product name and application version, plus the three version
    ''' descriptions from oLIB joined by " | ".
    ''' </summary>
    Private Sub frmThemeMaker_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        PictureBox1.Image = SystemData.Master.Logo
        Label2.Text = SystemData.Master.ProductName & ", v " & My.Application.Info.Version.ToString
        Label2.Text &= " | " & oLIB.Versions.FrameworkDesc.ToString
        Label2.Text &= " | .NET Framework v " & oLIB.Versions.NetDesc.ToString
        Label2.Text &= " | " & oLIB.Versions.AccessDesc.ToString
        Label3.Text = My.Application.Info.Copyright

        ' z_user decides whether the output mode can be chosen. When it is False the box is
        ' disabled and forced on, so btnCode_Click always emits the .SetSkin/.SetThemeCustom form.
        ' When it is True the box is enabled and keeps its designer state.
        IsConfigCode.Enabled = SystemData.Master.z_user
        If SystemData.Master.z_user = False Then
            IsConfigCode.Checked = True
        End If

        ' DataSource must be set before reset, because reset reads Cbo1.SelectedIndex. Assigning
        ' DataSource on a ComboBox normally raises SelectedIndexChanged, so reset can already run
        ' once inside that assignment before the explicit call.
        skins()
        Cbo1.DataSource = [Enum].GetValues(GetType(eTheme))
        reset()
    End Sub

    ''' <summary>
    ''' Paints the fixed swatch rows. In each row the panel fill comes from FormBack and the label
    ''' fill from ButtonsBack, the button back and border come from the flat-button colors, and a
    ''' strip comes from FlatButtonsBack. The rows are Default, Custom, the theme returned by
    ''' GetTheme, BlackBeauty, BlueHeaven and KokoFun. They are drawn only at Load and do not follow
    ''' later edits.
    ''' </summary>
    Private Sub skins()
        Panel1.Background.FillColor = SystemData.Skins.Default.FormBack
        Label11.FillColor = SystemData.Skins.Default.ButtonsBack
        With Button1
            .BackColor = SystemData.Skins.Default.FlatButtonBack
            .FlatAppearance.BorderColor = SystemData.Skins.Default.FlatButtonBorder
        End With
        With Label12
            .BackColor = SystemData.Skins.Default.FlatButtonsBack
        End With

        Panel2.Background.FillColor = SystemData.Skins.Themes.Custom.FormBack
        Label13.FillColor = SystemData.Skins.Themes.Custom.ButtonsBack
        With Button4
            .BackColor = SystemData.Skins.Themes.Custom.FlatButtonBack
            .FlatAppearance.BorderColor = SystemData.Skins.Themes.Custom.FlatButtonBorder
        End With
        With Label14
            .BackColor = SystemData.Skins.Themes.Custom.FlatButtonsBack
        End With

        ' The third row shows whichever theme GetTheme returns, so its caption names Master.Theme
        ' instead of a fixed theme.
        LabelSp227.Text = "System (" & SystemData.Master.Theme.ToString & ") "

        ' GetTheme is read once here, so the row keeps showing the theme that was active when the
        ' form loaded.
        Dim theme As ThemeBase = SystemData.Skins.Themes.GetTheme
        Panel3.Background.FillColor = theme.FormBack
        Label15.FillColor = theme.ButtonsBack
        With Button6
            .BackColor = theme.FlatButtonBack
            .FlatAppearance.BorderColor = theme.FlatButtonBorder
        End With
        With Label16
            .BackColor = theme.FlatButtonsBack
        End With

        Panel4.Background.FillColor = SystemData.Skins.Themes.BlackBeauty.FormBack
        Label17.FillColor = SystemData.Skins.Themes.BlackBeauty.ButtonsBack
        With Button8
            .BackColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonBack
            .FlatAppearance.BorderColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonBorder
        End With
        With Label18
            .BackColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonsBack
        End With

        Panel5.Background.FillColor = SystemData.Skins.Themes.BlueHeaven.FormBack
        Label19.FillColor = SystemData.Skins.Themes.BlueHeaven.ButtonsBack
        With Button10
            .BackColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonBack
            .FlatAppearance.BorderColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonBorder
        End With
        With Label20
            .BackColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonsBack
        End With

        Panel6.Background.FillColor = SystemData.Skins.Themes.KokoFun.FormBack
        Label21.FillColor = SystemData.Skins.Themes.KokoFun.ButtonsBack
        With Button12
            .BackColor = SystemData.Skins.Themes.KokoFun.FlatButtonBack
            .FlatAppearance.BorderColor = SystemData.Skins.Themes.KokoFun.FlatButtonBorder
        End With
        With Label22
            .BackColor = SystemData.Skins.Themes.KokoFun.FlatButtonsBack
        End With
    End Sub
    ''' <summary>
    ''' Loads the theme chosen in Cbo1 into the editor and previews it. Each Case does the same five
    ''' steps against a different theme: bind the two fill objects to the grids, show the three flat
    ''' colors on LabelSp233, LabelSp235 and LabelSp237/Label10, seed the working fields, and show
    ''' the description.
    ''' </summary>
    Private Sub reset()
        ' The list index is cast straight to eTheme. This relies on Cbo1 holding the enum values
        ' in value order starting at 0, so index 2 becomes the member whose value is 2. With
        ' SelectedIndex -1 no Case matches: the grids and fields keep their previous contents,
        ' LabelSp1 stays blank, and refreshIt still repaints.
        Dim util As eTheme = CType(Cbo1.SelectedIndex, eTheme)

        ' Cleared first so that a selection with no matching Case leaves no stale description.
        LabelSp1.Text = ""

        Select Case util
            ' This case reads its colors from Skins.Default but its description from
            ' Skins.Themes.Default; the other cases take both from Skins.Themes.
            Case eTheme.Default
                ' A PropertyGrid edits the object it is given, so grid edits act on the objects
                ' returned by FormBack and ButtonsBack. The working fields only pick up those
                ' changes when applyPreview copies them across.
                PropertyGrid1.SelectedObject = SystemData.Skins.Default.FormBack
                PropertyGrid2.SelectedObject = SystemData.Skins.Default.ButtonsBack

                With LabelSp233
                    .BackColor = SystemData.Skins.Default.FlatButtonsBack
                    .Text = SystemData.Skins.Default.FlatButtonsBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp235
                    .BackColor = SystemData.Skins.Default.FlatButtonBack
                    .Text = SystemData.Skins.Default.FlatButtonBack.ToString
                    .StatusBarText = .Text
                End With
                ' The border swatch carries no text; its value is shown on Label10 instead, as
                ' that label's border and text color.
                With LabelSp237
                    .BackColor = SystemData.Skins.Default.FlatButtonBorder
                    .Text = ""
                End With
                With Label10
                    .Border.Color = SystemData.Skins.Default.FlatButtonBorder
                    .ForeColor = SystemData.Skins.Default.FlatButtonBorder
                    .Text = SystemData.Skins.Default.FlatButtonBorder.ToString
                    ' Label10's status-bar text sits one level deeper, in
                    ' StatusBarText.StatusBarText, unlike the LabelSp labels.
                    .StatusBarText.StatusBarText = .Text
                End With

                ' applyPreview, called at the end of reset, overwrites these from the grids. The
                ' Clone values are what remain if either grid object is Nothing, because
                ' applyPreview then copies nothing.
                FormFillColors.Clone = SystemData.Skins.Default.FormBack
                PanelBakFillColors.Clone = SystemData.Skins.Default.ButtonsBack

                ' Reloading these discards any picks made with the color dialogs or the alpha
                ' button, so btnReset_Click returns the flat colors to the theme's values.
                FlatBtnsPanelBakColor = SystemData.Skins.Default.FlatButtonsBack
                FlatBtnBakColor = SystemData.Skins.Default.FlatButtonBack
                FlatBtnBorderColor = SystemData.Skins.Default.FlatButtonBorder

                LabelSp1.Text = SystemData.Skins.Themes.Default.Description
            Case eTheme.Custom
                PropertyGrid1.SelectedObject = SystemData.Skins.Themes.Custom.FormBack
                PropertyGrid2.SelectedObject = SystemData.Skins.Themes.Custom.ButtonsBack

                With LabelSp233
                    .BackColor = SystemData.Skins.Themes.Custom.FlatButtonsBack
                    .Text = SystemData.Skins.Themes.Custom.FlatButtonsBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp235
                    .BackColor = SystemData.Skins.Themes.Custom.FlatButtonBack
                    .Text = SystemData.Skins.Themes.Custom.FlatButtonBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp237
                    .BackColor = SystemData.Skins.Themes.Custom.FlatButtonBorder
                    .Text = ""
                End With
                With Label10
                    .Border.Color = SystemData.Skins.Themes.Custom.FlatButtonBorder
                    .ForeColor = SystemData.Skins.Themes.Custom.FlatButtonBorder
                    .Text = SystemData.Skins.Themes.Custom.FlatButtonBorder.ToString
                    .StatusBarText.StatusBarText = .Text
                End With

                FormFillColors.Clone = SystemData.Skins.Themes.Custom.FormBack
                PanelBakFillColors.Clone = SystemData.Skins.Themes.Custom.ButtonsBack

                FlatBtnsPanelBakColor = SystemData.Skins.Themes.Custom.FlatButtonsBack
                FlatBtnBakColor = SystemData.Skins.Themes.Custom.FlatButtonBack
                FlatBtnBorderColor = SystemData.Skins.Themes.Custom.FlatButtonBorder

                LabelSp1.Text = SystemData.Skins.Themes.Custom.Description
            Case eTheme.System
                PropertyGrid1.SelectedObject = SystemData.Skins.Themes.System.FormBack
                PropertyGrid2.SelectedObject = SystemData.Skins.Themes.System.ButtonsBack

                With LabelSp233
                    .BackColor = SystemData.Skins.Themes.System.FlatButtonsBack
                    .Text = SystemData.Skins.Themes.System.FlatButtonsBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp235
                    .BackColor = SystemData.Skins.Themes.System.FlatButtonBack
                    .Text = SystemData.Skins.Themes.System.FlatButtonBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp237
                    .BackColor = SystemData.Skins.Themes.System.FlatButtonBorder
                    .Text = ""
                End With
                With Label10
                    .Border.Color = SystemData.Skins.Themes.System.FlatButtonBorder
                    .ForeColor = SystemData.Skins.Themes.System.FlatButtonBorder
                    .Text = SystemData.Skins.Themes.System.FlatButtonBorder.ToString
                    .StatusBarText.StatusBarText = .Text
                End With

                FormFillColors.Clone = SystemData.Skins.Themes.System.FormBack
                PanelBakFillColors.Clone = SystemData.Skins.Themes.System.ButtonsBack

                FlatBtnsPanelBakColor = SystemData.Skins.Themes.System.FlatButtonsBack
                FlatBtnBakColor = SystemData.Skins.Themes.System.FlatButtonBack
                FlatBtnBorderColor = SystemData.Skins.Themes.System.FlatButtonBorder

                LabelSp1.Text = SystemData.Skins.Themes.System.Description
            Case eTheme.BlackBeauty
                PropertyGrid1.SelectedObject = SystemData.Skins.Themes.BlackBeauty.FormBack
                PropertyGrid2.SelectedObject = SystemData.Skins.Themes.BlackBeauty.ButtonsBack

                With LabelSp233
                    .BackColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonsBack
                    .Text = SystemData.Skins.Themes.BlackBeauty.FlatButtonsBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp235
                    .BackColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonBack
                    .Text = SystemData.Skins.Themes.BlackBeauty.FlatButtonBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp237
                    .BackColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonBorder
                    .Text = ""
                End With
                With Label10
                    .Border.Color = SystemData.Skins.Themes.BlackBeauty.FlatButtonBorder
                    .ForeColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonBorder
                    .Text = SystemData.Skins.Themes.BlackBeauty.FlatButtonBorder.ToString
                    .StatusBarText.StatusBarText = .Text
                End With

                FormFillColors.Clone = SystemData.Skins.Themes.BlackBeauty.FormBack
                PanelBakFillColors.Clone = SystemData.Skins.Themes.BlackBeauty.ButtonsBack

                FlatBtnsPanelBakColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonsBack
                FlatBtnBakColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonBack
                FlatBtnBorderColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonBorder

                LabelSp1.Text = SystemData.Skins.Themes.BlackBeauty.Description
            Case eTheme.BlueHeaven
                PropertyGrid1.SelectedObject = SystemData.Skins.Themes.BlueHeaven.FormBack
                PropertyGrid2.SelectedObject = SystemData.Skins.Themes.BlueHeaven.ButtonsBack

                With LabelSp233
                    .BackColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonsBack
                    .Text = SystemData.Skins.Themes.BlueHeaven.FlatButtonsBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp235
                    .BackColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonBack
                    .Text = SystemData.Skins.Themes.BlueHeaven.FlatButtonBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp237
                    .BackColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonBorder
                    .Text = ""
                End With
                With Label10
                    .Border.Color = SystemData.Skins.Themes.BlueHeaven.FlatButtonBorder
                    .ForeColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonBorder
                    .Text = SystemData.Skins.Themes.BlueHeaven.FlatButtonBorder.ToString
                    .StatusBarText.StatusBarText = .Text
                End With

                FormFillColors.Clone = SystemData.Skins.Themes.BlueHeaven.FormBack
                PanelBakFillColors.Clone = SystemData.Skins.Themes.BlueHeaven.ButtonsBack

                FlatBtnsPanelBakColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonsBack
                FlatBtnBakColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonBack
                FlatBtnBorderColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonBorder

                LabelSp1.Text = SystemData.Skins.Themes.BlueHeaven.Description

            Case eTheme.KokoFun
                PropertyGrid1.SelectedObject = SystemData.Skins.Themes.KokoFun.FormBack
                PropertyGrid2.SelectedObject = SystemData.Skins.Themes.KokoFun.ButtonsBack

                With LabelSp233
                    .BackColor = SystemData.Skins.Themes.KokoFun.FlatButtonsBack
                    .Text = SystemData.Skins.Themes.KokoFun.FlatButtonsBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp235
                    .BackColor = SystemData.Skins.Themes.KokoFun.FlatButtonBack
                    .Text = SystemData.Skins.Themes.KokoFun.FlatButtonBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp237
                    .BackColor = SystemData.Skins.Themes.KokoFun.FlatButtonBorder
                    .Text = ""
                End With
                With Label10
                    .Border.Color = SystemData.Skins.Themes.KokoFun.FlatButtonBorder
                    .ForeColor = SystemData.Skins.Themes.KokoFun.FlatButtonBorder
                    .Text = SystemData.Skins.Themes.KokoFun.FlatButtonBorder.ToString
                    .StatusBarText.StatusBarText = .Text
                End With

                FormFillColors.Clone = SystemData.Skins.Themes.KokoFun.FormBack
                PanelBakFillColors.Clone = SystemData.Skins.Themes.KokoFun.ButtonsBack

                FlatBtnsPanelBakColor = SystemData.Skins.Themes.KokoFun.FlatButtonsBack
                FlatBtnBakColor = SystemData.Skins.Themes.KokoFun.FlatButtonBack
                FlatBtnBorderColor = SystemData.Skins.Themes.KokoFun.FlatButtonBorder

                LabelSp1.Text = SystemData.Skins.Themes.KokoFun.Description

            ' This theme can be loaded and edited here, although skins draws no swatch row for it.
            Case eTheme.LavenderMist
                PropertyGrid1.SelectedObject = SystemData.Skins.Themes.LavenderMist.FormBack
                PropertyGrid2.SelectedObject = SystemData.Skins.Themes.LavenderMist.ButtonsBack

                With LabelSp233
                    .BackColor = SystemData.Skins.Themes.LavenderMist.FlatButtonsBack
                    .Text = SystemData.Skins.Themes.LavenderMist.FlatButtonsBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp235
                    .BackColor = SystemData.Skins.Themes.LavenderMist.FlatButtonBack
                    .Text = SystemData.Skins.Themes.LavenderMist.FlatButtonBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp237
                    .BackColor = SystemData.Skins.Themes.LavenderMist.FlatButtonBorder
                    .Text = ""
                End With
                With Label10
                    .Border.Color = SystemData.Skins.Themes.LavenderMist.FlatButtonBorder
                    .ForeColor = SystemData.Skins.Themes.LavenderMist.FlatButtonBorder
                    .Text = SystemData.Skins.Themes.LavenderMist.FlatButtonBorder.ToString
                    .StatusBarText.StatusBarText = .Text
                End With

                FormFillColors.Clone = SystemData.Skins.Themes.LavenderMist.FormBack
                PanelBakFillColors.Clone = SystemData.Skins.Themes.LavenderMist.ButtonsBack

                FlatBtnsPanelBakColor = SystemData.Skins.Themes.LavenderMist.FlatButtonsBack
                FlatBtnBakColor = SystemData.Skins.Themes.LavenderMist.FlatButtonBack
                FlatBtnBorderColor = SystemData.Skins.Themes.LavenderMist.FlatButtonBorder

                LabelSp1.Text = SystemData.Skins.Themes.LavenderMist.Description
        End Select
        ' Repaints the preview with the newly loaded values. This is the step of reset that copies
        ' the grid objects into the working fills.
        refreshIt()
    End Sub
    ''' <summary>
    ''' Every change of the list selection reloads the theme, including the change raised when
    ''' DataSource is assigned at Load.
    ''' </summary>
    Private Sub Cbo1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Cbo1.SelectedIndexChanged
        reset()
    End Sub
    Private Sub btnReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReset.Click
        reset()
    End Sub
    ''' <summary>
    ''' SelectedGridItemChanged fires when the user moves to another grid row, not on each value
    ''' edit. A changed value therefore reaches the preview once the selection moves or btnRefresh
    ''' is clicked.
    ''' </summary>
    Private Sub PropertyGrid1_SelectedGridItemChanged(ByVal sender As Object, ByVal e As SelectedGridItemChangedEventArgs) Handles PropertyGrid1.SelectedGridItemChanged
        refreshIt()
    End Sub
    Private Sub PropertyGrid2_SelectedGridItemChanged(ByVal sender As Object, ByVal e As SelectedGridItemChangedEventArgs) Handles PropertyGrid2.SelectedGridItemChanged
        refreshIt()
    End Sub
    ''' <summary>
    ''' Both grids must hold an object. If either is Nothing, nothing is copied or painted, so the
    ''' flat-color preview is skipped as well.
    ''' </summary>
    Private Sub applyPreview()
        If PropertyGrid1.SelectedObject Is Nothing Then
            Exit Sub
        End If
        If PropertyGrid2.SelectedObject Is Nothing Then
            Exit Sub
        End If

        ' The grid objects are cast to FillColorNoMouseManager, so a theme whose FormBack or
        ' ButtonsBack holds another type throws InvalidCastException here.
        Dim form As FillColorNoMouseManager = CType(PropertyGrid1.SelectedObject, FillColorNoMouseManager)
        ' The nine fill properties are copied one by one. A property added to the fill type must
        ' also be added here and in btnCode_Click to reach the preview and the generated code.
        With FormFillColors
            .FillColor = form.FillColor
            .FillColorA = form.FillColorA
            .FillColorB = form.FillColorB
            .FillColorC = form.FillColorC
            .FillTypeLinear = form.FillTypeLinear
            .FocalPoints = form.FocalPoints
            .FillType = form.FillType
            .LinearBrushType = form.LinearBrushType
            .LinearRotation = form.LinearRotation

        End With
        ' ToFillColor builds the value the panel paints with, and Refresh repaints it at once
        ' instead of waiting for the next paint cycle.
        Panel7.Background.FillColor = FormFillColors.ToFillColor()
        Panel7.Refresh()

        Dim PanelBak As FillColorNoMouseManager = CType(PropertyGrid2.SelectedObject, FillColorNoMouseManager)
        With PanelBakFillColors
            .FillColor = PanelBak.FillColor
            .FillColorA = PanelBak.FillColorA
            .FillColorB = PanelBak.FillColorB
            .FillColorC = PanelBak.FillColorC
            .FillTypeLinear = PanelBak.FillTypeLinear
            .FocalPoints = PanelBak.FocalPoints
            .FillType = PanelBak.FillType
            .LinearBrushType = PanelBak.LinearBrushType
            .LinearRotation = PanelBak.LinearRotation

        End With
        Label110.FillColor = PanelBakFillColors.ToFillColor()
        Label110.Refresh()

        ' The flat colors come from the fields rather than the grids, because they are edited
        ' through the color dialogs.
        Label120.BackColor = FlatBtnsPanelBakColor
        Label120.Refresh()

        With Button14
            .BackColor = FlatBtnBakColor
            .FlatAppearance.BorderColor = FlatBtnBorderColor
        End With

    End Sub
    ''' <summary>
    ''' Single entry point used by reset, both grid events and btnRefresh.
    ''' </summary>
    Private Sub refreshIt()
        applyPreview()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click
        refreshIt()
    End Sub
    ''' <summary>
    ''' Builds Visual Basic source from the working fields, shows it in TxtBox1 and puts it on the
    ''' clipboard. The text runs in this order: the oFrmBak block, the oPanelBak block, three flat
    ''' Color declarations, then the closing call.
    ''' </summary>
    Private Sub btnCode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCode.Click
        Dim s As String = ""

        ' In config mode the emitted lines start with a dot, so the output is meant to be pasted
        ' inside a With block whose object has SetSkin and SetThemeCustom. Otherwise it ends in a
        ' Return and belongs inside a function that returns a ThemeBase.
        If IsConfigCode.Checked = True Then
            s = ".SetSkin = eSkin.Theme " & vbNewLine & vbNewLine
        Else

        End If

        s &= "' FormBak FillColors define ---" & vbNewLine
        s &= "Dim oFrmBak As New FillColorNoMouseManager" & vbNewLine & vbNewLine
        With FormFillColors
            s &= "oFrmBak.FillColor = " & ToCode(.FillColor) & vbNewLine
            s &= "oFrmBak.FillColorA = " & ToCode(.FillColorA) & vbNewLine
            s &= "oFrmBak.FillColorB = " & ToCode(.FillColorB) & vbNewLine
            s &= "oFrmBak.FillColorC = " & ToCode(.FillColorC) & vbNewLine
            s &= "oFrmBak.FillType = eFillType." & .FillType.ToString & vbNewLine
            s &= "oFrmBak.FillTypeLinear = Drawing2D.LinearGradientMode." & .FillTypeLinear.ToString & vbNewLine
            ' FocalPoints.ToString is wrapped in a constructor call. The emitted line compiles
            ' only if that text is a valid argument list, like the New cFocalPoints call in
            ' codeGeneratedSample.
            s &= "oFrmBak.FocalPoints = New cFocalPoints(" & FormFillColors.FocalPoints.ToString & ")" & vbNewLine
            s &= "oFrmBak.LinearBrushType = eLinearBrushType." & .LinearBrushType.ToString & vbNewLine
            ' Single.ToString uses the current culture's number format, so the emitted rotation
            ' literal follows that culture's decimal separator.
            s &= "oFrmBak.LinearRotation = " & .LinearRotation.ToString & vbNewLine
        End With
        s &= vbNewLine

        s &= "' PanelBak FillColors define ---" & vbNewLine
        s &= "Dim oPanelBak As New FillColorNoMouseManager" & vbNewLine & vbNewLine
        With PanelBakFillColors
            s &= "oPanelBak.FillColor = " & ToCode(.FillColor) & vbNewLine
            s &= "oPanelBak.FillColorA = " & ToCode(.FillColorA) & vbNewLine
            s &= "oPanelBak.FillColorB = " & ToCode(.FillColorB) & vbNewLine
            s &= "oPanelBak.FillColorC = " & ToCode(.FillColorC) & vbNewLine
            s &= "oPanelBak.FillType = eFillType." & .FillType.ToString & vbNewLine
            s &= "oPanelBak.FillTypeLinear = Drawing2D.LinearGradientMode." & .FillTypeLinear.ToString & vbNewLine
            s &= "oPanelBak.FocalPoints = New cFocalPoints(" & PanelBakFillColors.FocalPoints.ToString & ")" & vbNewLine
            s &= "oPanelBak.LinearBrushType = eLinearBrushType." & .LinearBrushType.ToString & vbNewLine
            s &= "oPanelBak.LinearRotation = " & .LinearRotation.ToString & vbNewLine
        End With
        s &= vbNewLine

        s &= "Dim oPanelBakFlat As Color = " & ToCode(FlatBtnsPanelBakColor) & vbNewLine
        s &= "Dim oButtonBakFlat As Color = " & ToCode(FlatBtnBakColor) & vbNewLine
        s &= "Dim oButtonBorderFlat As Color = " & ToCode(FlatBtnBorderColor) & vbNewLine
        s &= vbNewLine

        ' The name is only used in the Return form. Input is trimmed and replaced by CustomTheme
        ' when IsEmpty reports it empty. For input "  Sunset " the last line ends with ,"Sunset").
        Dim code_name As String = TxtBoxHint1.Text.Trim

        If IsEmpty(code_name) Then
            code_name = "CustomTheme"
        End If

        If IsConfigCode.Checked = True Then
            s &= ".SetThemeCustom(oFrmBak, oPanelBak, oPanelBakFlat, oButtonBakFlat, oButtonBorderFlat)" & vbNewLine
        Else
            ' The doubled quotes place the name inside a string literal in the generated call.
            s &= "Return New ThemeBase(oFrmBak, oPanelBak, oPanelBakFlat, oButtonBakFlat, oButtonBorderFlat,""" & code_name & """)" & vbNewLine

        End If


        ' The text goes to TxtBox1 first. The message box is modal and appears before copyToClip
        ' runs, so the clipboard is filled only after the user closes it.
        TxtBox1.Text = s
        MessageBox.Show("Code clip is available")
        oLIB.copyToClip(s)
    End Sub

    ''' <summary>
    ''' Picks the flat buttons-panel color, starting from the swatch's current color. On OK it
    ''' updates the preview label, the working field and the swatch at once, without calling
    ''' refreshIt. On Cancel nothing changes.
    ''' </summary>
    Private Sub LabelSp233_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LabelSp233.Click
        Using frm As New ColorDialog
            frm.Color = LabelSp233.BackColor
            With frm
                ' The dialog's sixteen custom-color slots get a fixed palette. The same array is
                ' repeated in all three pickers, so a change to it has to be made in each one.
                .CustomColors = New Integer() {6916092, 15195440, 16107657, 1836924, 3758726, 12566463, 7526079, 7405793, 6945974, 241502, 2296476, 5130294, 3102017, 7324121, 14993507, 11730944}
                .FullOpen = True
            End With
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Label120.BackColor = frm.Color
                FlatBtnsPanelBakColor = frm.Color

                LabelSp233.BackColor = frm.Color
                LabelSp233.Text = frm.Color.ToString
                LabelSp233.StatusBarText = LabelSp233.Text
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Same flow for the flat button back color, painting Button14's back color directly.
    ''' </summary>
    Private Sub LabelSp235_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LabelSp235.Click
        Using frm As New ColorDialog
            frm.Color = LabelSp235.BackColor
            With frm
                .CustomColors = New Integer() {6916092, 15195440, 16107657, 1836924, 3758726, 12566463, 7526079, 7405793, 6945974, 241502, 2296476, 5130294, 3102017, 7324121, 14993507, 11730944}
                .FullOpen = True
            End With
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Button14.BackColor = frm.Color
                FlatBtnBakColor = frm.Color

                LabelSp235.BackColor = frm.Color
                LabelSp235.Text = frm.Color.ToString
                LabelSp235.StatusBarText = LabelSp235.Text
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Picks the border color. The dialog starts from LabelSp237, the border swatch, although the
    ''' click comes from Label10. On OK, Button14's border, the field, the swatch's back color and
    ''' Label10's text and fore color all take the new value.
    ''' </summary>
    Private Sub Label10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label10.Click
        Using frm As New ColorDialog
            frm.Color = LabelSp237.BackColor
            With frm
                .CustomColors = New Integer() {6916092, 15195440, 16107657, 1836924, 3758726, 12566463, 7526079, 7405793, 6945974, 241502, 2296476, 5130294, 3102017, 7324121, 14993507, 11730944}
                .FullOpen = True
            End With
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Button14.FlatAppearance.BorderColor = frm.Color
                FlatBtnBorderColor = frm.Color


                LabelSp237.BackColor = frm.Color
                Label10.Text = frm.Color.ToString
                Label10.ForeColor = frm.Color
                Label10.StatusBarText.StatusBarText = Label10.Text


            End If
        End Using
    End Sub
#End Region

#Region " Worker "


#End Region

    ''' <summary>
    ''' Builds a theme in the shape of the non-config output and stores it as
    ''' Skins.Themes.AttachCustom. It has two three-color vertical linear gradients, two ARGB flat
    ''' colors and a named border color, passed to ThemeBase with a display name.
    ''' </summary>
    Private Sub codeGeneratedSample()
        Dim AttachCustomFormBak As New FillColorNoMouseManager
        With AttachCustomFormBak
            .FillColor = Color.Empty
            .FillColorA = Color.Plum
            .FillColorB = Color.Purple
            .FillColorC = Color.Thistle
            .FillType = eFillType.GradientLinear
            .FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
            .FocalPoints = New cFocalPoints(0.5F, 0.5F, 0.0F, 0.0F)
            .LinearBrushType = eLinearBrushType.GradientLinear
            .LinearRotation = 0.0F
        End With

        Dim AttachCustomPanelBak As New FillColorNoMouseManager
        AttachCustomPanelBak.FillColor = Color.Empty
        AttachCustomPanelBak.FillColorA = Color.Purple
        AttachCustomPanelBak.FillColorB = Color.DarkMagenta
        AttachCustomPanelBak.FillColorC = Color.Plum
        AttachCustomPanelBak.FillType = eFillType.GradientLinear
        AttachCustomPanelBak.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        AttachCustomPanelBak.FocalPoints = New cFocalPoints(0.5F, 0.5F, 0.0F, 0.0F)
        AttachCustomPanelBak.LinearBrushType = eLinearBrushType.GradientLinear
        AttachCustomPanelBak.LinearRotation = 0.0F

        ' FromArgb takes alpha first, so the 255 here makes both flat colors fully opaque.
        Dim AttachCustomPanelBakFlat As Color = Color.FromArgb(255, 168, 108, 159)
        Dim AttachCustomButtonBakFlat As Color = Color.FromArgb(255, 220, 184, 217)
        Dim AttachCustomButtonBorderFlat As Color = Color.Purple

        SystemData.Skins.Themes.AttachCustom = New ThemeBase(AttachCustomFormBak, AttachCustomPanelBak, AttachCustomPanelBakFlat, AttachCustomButtonBakFlat, AttachCustomButtonBorderFlat, "JackBush")
    End Sub


    ''' <summary>
    ''' Makes the flat buttons-panel color more transparent and stores it in FlatBtnsPanelBakColor,
    ''' so the next preview and the generated code use the new alpha. Only LabelSp233 is updated
    ''' here; Label120 picks up the change on the next refreshIt.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        ' Each click lowers the alpha by 5, for example from 255 to 250. When A is below 5 the
        ' alpha stops at 0.
        Dim av As Byte = LabelSp233.BackColor.A
        ' av - 5 is computed as Integer because 5 is an Integer literal. The result can go below
        ' zero before Math.Max clamps it, so CByte always gets a value from 0 to 250.
        av = CByte(Math.Max(0, av - 5))
        LabelSp233.BackColor = Alpha(LabelSp233.BackColor, av)
        FlatBtnsPanelBakColor = LabelSp233.BackColor
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click

    End Sub


    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click

    End Sub
End Class
End Namespace
