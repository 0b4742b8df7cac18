' Configuration-form logic that turns the user's choices into stored settings, a live theme
' preview and generated startup source text. MkWallColor rebuilds the custom wall colour in
' WallcolorsCustom_v from two combos and four colour labels. btnRemove_Click blanks the connection
' and wallpaper inputs, and changing Cbo4 repaints a preview panel with the picked theme's
' colours. Clicking btnCode2 runs GenCode3rd, which validates three name boxes and concatenates a
' complete VB module with Sub Main, error handlers and helper extensions. It then shows that text
' in TxtBox1 and copies it to the clipboard.
Imports System.Runtime.CompilerServices
Imports HisabSys

Namespace HisabSys
Partial Class frmConfig
    Inherits oFormBase

#Region "Header Design"

#End Region

#Region "Wall Config"

    ''' <summary>
    ''' Rebuilds the custom wall colour from the four colour labels and the two combos. The
    ''' comparison is made against WallcolorsCustom_v.
    ''' So the field is replaced only when some selection differs from what it currently holds.
    ''' Otherwise it keeps whatever it held before.
    ''' </summary>
    Private Sub MkWallColor()

        Dim Changed As Boolean = False

        ' Holds the current custom colour so the form's selections can be compared with it before
        ' anything is replaced.
        Dim staged As tWallColor = WallcolorsCustom_v

        ' Combo indexes are cast straight to the enums, so the item order in Cbo7 and Cbo8 must
        ' match the enum values; an empty selection (-1) becomes the enum value -1.
        Dim fillTyp As eFillType = CType(Cbo7.SelectedIndex, eFillType)   '-- Fill Type
        Dim linearMode As Drawing2D.LinearGradientMode = CType(Cbo8.SelectedIndex, Drawing2D.LinearGradientMode)   '-- LinearGradientMode

        ' Or, unlike OrElse, evaluates all six comparisons every time, and any single difference
        ' sets Changed. The labels are compared here as Color values, while the constructor below
        ' receives their ToArgb integers.
        If staged.FillType <> fillTyp Or staged.FillTypeLinear <> linearMode _
        Or staged.FillColor <> lblFillColor.FillColor.FillColor _
        Or staged.FillColorA <> lblFillColorA.FillColor.FillColor _
        Or staged.FillColorB <> lblFillColorB.FillColor.FillColor _
        Or staged.FillColorC <> lblFillColorC.FillColor.FillColor Then Changed = True

        If Changed Then
            ' The replacement is built entirely from the current selections, with the four colours
            ' passed as integer ARGB values.
            WallcolorsCustom_v = _
            New tWallColor(fillTyp, linearMode _
                                , lblFillColor.FillColor.FillColor.ToArgb _
                                , lblFillColorA.FillColor.FillColor.ToArgb _
                                , lblFillColorB.FillColor.FillColor.ToArgb _
                                , lblFillColorC.FillColor.FillColor.ToArgb)
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Clears the connection, password and wallpaper inputs. Only the database-type combo is given
    ''' a value, taken from the system database type.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

#Region "Reset Config"

        TxtBoxHint1.Text = ""
        TxtBoxHint2.Text = ""
        TxtBoxHint3.Text = ""
        ' The enum is converted to an integer index, so Cbo5's item order has to follow the enum
        ' order of SystemDatabaseType.
        Cbo5.SelectedIndex = CInt(SystemData.Master.SystemDatabaseType)
        TxtBoxHint6.Text = ""
        PwdEye1.Text = ""

        TxtBoxHint8.Text = ""
        TxtBoxHint7.Text = ""

        If BusinessData.Master.DataBaseType = eDataBaseTyp.MDB Then
        End If

        PwdEye2.Text = ""
        LabelSp21.Text = ""
        ' Refreshes the wallpaper preview with the just-cleared label text, keeping the wallpaper
        ' position stored in SystemData.
        With GuiWallPaper2
            .SetImage(LabelSp21.Text.Trim, SystemData.WallPaper.Position)
        End With

#End Region

        '-- Done
    End Sub

    ''' <summary>
    ''' Any change of theme selection, whether made by the user or by code, redraws the preview
    ''' through reset.
    ''' </summary>
    Private Sub Cbo4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo4.SelectedIndexChanged


        reset()

    End Sub

    ''' <summary>
    ''' Copies five colours of the selected theme onto the preview controls: form back to Panel4,
    ''' buttons back to Label17, flat-button back and border to Button8, and flat-buttons back to
    ''' Label18. The Default case reads SystemData.Skins.Default; every other case reads
    ''' SystemData.Skins.Themes. An index that matches no case leaves the previous colours in place.
    ''' </summary>
    Private Sub reset()

        Select Case CType(Cbo4.SelectedIndex, eTheme)

            Case eTheme.Default
                Me.Panel4.Background.FillColor = SystemData.Skins.Default.FormBack
                Me.Label17.FillColor = SystemData.Skins.Default.ButtonsBack
                Me.Button8.BackColor = SystemData.Skins.Default.FlatButtonBack
                Me.Button8.FlatAppearance.BorderColor = SystemData.Skins.Default.FlatButtonBorder
                Me.Label18.BackColor = SystemData.Skins.Default.FlatButtonsBack


            Case eTheme.Custom
                Me.Panel4.Background.FillColor = SystemData.Skins.Themes.Custom.FormBack
                Me.Label17.FillColor = SystemData.Skins.Themes.Custom.ButtonsBack
                Me.Button8.BackColor = SystemData.Skins.Themes.Custom.FlatButtonBack
                Me.Button8.FlatAppearance.BorderColor = SystemData.Skins.Themes.Custom.FlatButtonBorder
                Me.Label18.BackColor = SystemData.Skins.Themes.Custom.FlatButtonsBack


            Case eTheme.System
                Me.Panel4.Background.FillColor = SystemData.Skins.Themes.System.FormBack
                Me.Label17.FillColor = SystemData.Skins.Themes.System.ButtonsBack
                Me.Button8.BackColor = SystemData.Skins.Themes.System.FlatButtonBack
                Me.Button8.FlatAppearance.BorderColor = SystemData.Skins.Themes.System.FlatButtonBorder
                Me.Label18.BackColor = SystemData.Skins.Themes.System.FlatButtonsBack

            Case eTheme.BlackBeauty
                Me.Panel4.Background.FillColor = SystemData.Skins.Themes.BlackBeauty.FormBack
                Me.Label17.FillColor = SystemData.Skins.Themes.BlackBeauty.ButtonsBack
                Me.Button8.BackColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonBack
                Me.Button8.FlatAppearance.BorderColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonBorder
                Me.Label18.BackColor = SystemData.Skins.Themes.BlackBeauty.FlatButtonsBack


            Case eTheme.BlueHeaven
                Me.Panel4.Background.FillColor = SystemData.Skins.Themes.BlueHeaven.FormBack
                Me.Label17.FillColor = SystemData.Skins.Themes.BlueHeaven.ButtonsBack
                Me.Button8.BackColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonBack
                Me.Button8.FlatAppearance.BorderColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonBorder
                Me.Label18.BackColor = SystemData.Skins.Themes.BlueHeaven.FlatButtonsBack


            Case eTheme.KokoFun
                Me.Panel4.Background.FillColor = SystemData.Skins.Themes.KokoFun.FormBack
                Me.Label17.FillColor = SystemData.Skins.Themes.KokoFun.ButtonsBack
                Me.Button8.BackColor = SystemData.Skins.Themes.KokoFun.FlatButtonBack
                Me.Button8.FlatAppearance.BorderColor = SystemData.Skins.Themes.KokoFun.FlatButtonBorder
                Me.Label18.BackColor = SystemData.Skins.Themes.KokoFun.FlatButtonsBack

            Case eTheme.LavenderMist
                Me.Panel4.Background.FillColor = SystemData.Skins.Themes.LavenderMist.FormBack
                Me.Label17.FillColor = SystemData.Skins.Themes.LavenderMist.ButtonsBack
                Me.Button8.BackColor = SystemData.Skins.Themes.LavenderMist.FlatButtonBack
                Me.Button8.FlatAppearance.BorderColor = SystemData.Skins.Themes.LavenderMist.FlatButtonBorder
                Me.Label18.BackColor = SystemData.Skins.Themes.LavenderMist.FlatButtonsBack

        End Select

        ' A repaint is requested after the Select so the panel's new background fill is drawn; it
        ' runs even when no case matched.
        Me.Panel4.Invalidate()


    End Sub

    ''' <summary>
    ''' Builds the startup module text in three stages: validation, a NOTES region, then the module
    ''' body. It produces no output when the DLL name or main form name is empty or holds a space;
    ''' only the module name falls back to a default.
    ''' </summary>
    Private Sub GenCode3rd()
        Dim result As String = ""
        Dim DllNm As String = ""

        '-----------------------------------------------------------------------------------------
#Region "Validate"

        DllNm = TxtBoxHint9.Text.Trim

        ' An empty name exits silently with the box focused and selected. Only the space character
        ' is rejected, so tabs and other characters pass.
        If IsEmpty(DllNm) Then
            TxtBoxHint9.Focus() : TxtBoxHint9.SelectAll() : Exit Sub
        ElseIf DllNm.Contains(" ") Then
            TxtBoxHint9.Focus() : TxtBoxHint9.SelectAll()
            ZENVAREX.Dialog.SplashMsg("Must not contains any space.", New System.Drawing.Size(250, 50), 1.0F, "")
            Exit Sub
        End If


        Dim MainFormNm As String = ""

        MainFormNm = TxtBoxHint10.Text.Trim

        If IsEmpty(MainFormNm) Then
            TxtBoxHint10.Focus() : TxtBoxHint10.SelectAll() : Exit Sub
        ElseIf MainFormNm.Contains(" ") Then
            TxtBoxHint10.Focus() : TxtBoxHint10.SelectAll()
            ZENVAREX.Dialog.SplashMsg("Must not contains any space.", New System.Drawing.Size(250, 50), 1.0F, "")
            Exit Sub
        End If

        Dim ModuleMainNm As String = ""

        ModuleMainNm = TxtBoxHint11.Text.Trim
        ' A blank module name is filled in both in the box and in the variable, so the box shows
        ' the name the generated code uses.
        If IsEmpty(ModuleMainNm) Then
            TxtBoxHint11.Text = "ModuleMain1"
            ModuleMainNm = "ModuleMain1"
        End If

#End Region

        '-----------------------------------------------------------------------------------------
#Region "Note"

        Dim comment As String = ""
        ' Doubled quotes inside the literals emit real quote marks, so this line yields #Region
        ' "NOTES" in the output. SPC10 prefixes generated lines as indentation.
        comment = "#Region " & """NOTES""" & vbNewLine & vbNewLine
        comment = comment & SPC10 & "' Paste these code into a Module in your 3rd level project" & vbNewLine
        comment = comment & SPC10 & "' Change the properties of the project as follows: (Properties>Application)" & vbNewLine
        comment = comment & SPC10 & "' Startup object: Sub Main" & vbNewLine
        comment = comment & SPC10 & "' Enable application framework (un-check it)" & vbNewLine & vbNewLine
        comment = comment & SPC10 & "' Add the following Refrences:-" & vbNewLine
        comment = comment & SPC10 & "' 1) HisabSys.dll" & vbNewLine
        ' With DllNm set to MyLib, this line reads ' 2) MyLib.dll.
        comment = comment & SPC10 & "' 2) " & DllNm & ".dll" & vbNewLine & vbNewLine
        comment = comment & "#End Region'-- NOTES" & vbNewLine & vbNewLine

#End Region

        '-----------------------------------------------------------------------------------------
#Region "Config Code"

        ' result grows by repeated concatenation. The generated Main runs its steps in this order:
        ' error handlers, event handlers, visual styles, main form setup, wall flags, then the
        ' DLL's Config call.
        result = "Imports System" & vbNewLine
        ' This import is what the generated <Extension> attributes further down require.
        result = result & "Imports System.Runtime.CompilerServices" & vbNewLine
        result = result & "Imports HisabSys" & vbNewLine & vbNewLine
        result = result & "Module " & ModuleMainNm & vbNewLine & vbNewLine
        result = result & "Sub Main()" & vbNewLine
        result = result & comment

#Region "Error Traping"
        result = result & "#Region " & """Error Traping""" & vbNewLine
        ' The emitted AddHandler lines name MYThreadHandler and MYExnHandler, which are written
        ' later into the same module, so renaming one side requires renaming the other.
        result = result & SPC10 & "AddHandler Application.ThreadException, AddressOf MYThreadHandler" & vbNewLine
        result = result & SPC10 & "Dim currentDomain As AppDomain = AppDomain.CurrentDomain" & vbNewLine
        result = result & SPC10 & "AddHandler currentDomain.UnhandledException, AddressOf MYExnHandler" & vbNewLine
        result = result & "#End Region'-- Error Traping" & vbNewLine & vbNewLine
#End Region

#Region "AddHandler"
        result = result & "#Region " & """AddHandler""" & vbNewLine
        ' The bracketed handler names are written into the output literally, as text.
        result = result & SPC10 & "AddHandler SystemData.Company.Master.BeforeCloseCompany, AddressOf [LocalUsrRole.OpenBackup]" & vbNewLine
        result = result & SPC10 & "AddHandler SystemData.Company.Master.AfterCompanyDeleted, AddressOf [oCoDelete.DelBaks]" & vbNewLine
        result = result & SPC10 & "AddHandler SystemData.User.Master.UserChanged, AddressOf [LocalUsrRole.ResetByUser]" & vbNewLine
        result = result & SPC10 & "AddHandler SystemData.Company.Master.CompanyCodeChanged, AddressOf [LocalUsrRole.ResetByCompanyChanged]" & vbNewLine
        result = result & SPC10 & "AddHandler SystemData.Company.Dialogs.AfterCreateCompany, AddressOf [LocalUsrRole.CompanyOptionOpen]" & vbNewLine & vbNewLine
        result = result & "#End Region'-- AddHandler" & vbNewLine
#End Region

        ' The checkbox state becomes a literal True or False in the generated assignment.
        If Me.EnableVisualStyles.Checked Then
            result = result & vbNewLine & SPC10 & "SystemData.Master.EnableVisualStyles = True" & vbNewLine & vbNewLine
        Else
            result = result & vbNewLine & SPC10 & "SystemData.Master.EnableVisualStyles = False" & vbNewLine & vbNewLine
        End If

#Region "Set MainForm"
        result = result & "#Region " & """Set MainForm""" & vbNewLine
        ' The main form name goes inside square brackets, e.g. frmMain gives Dim oMDI =
        ' My.Forms.[frmMain]. The status-bar label and strip names that follow are fixed text, so
        ' the target form must expose members with those names.
        result = result & SPC10 & "Dim oMDI = My.Forms.[" & MainFormNm & "]" & vbNewLine & vbNewLine

        result = result & SPC10 & "SystemData.HisabStatusBar.Config(oMDI.[StatBarLabel_Status], " & vbNewLine
        result = result & SPC10 & "oMDI.[StatBarLabel_DefaDt], oMDI.[StatBarLabel_CO_CODE], oMDI.[StatBarLabel_CO_NM], oMDI.[StatBarLabel_CO_PERIOD])" & vbNewLine

        result = result & SPC10 & "SystemData.HisabStatusBar.ConfigUsrDesc(oMDI.[StatBarLabel_UsrDesc])" & vbNewLine
        result = result & SPC10 & "SystemData.HisabStatusBar.ConfigDbfDesc(oMDI.[StatBarLabel_ACCESS_MODE])" & vbNewLine

        result = result & SPC10 & "SystemData.MainForm.SetStripStatus(oMDI.[StatusStrip])" & vbNewLine
        result = result & SPC10 & "SystemData.MainForm.SetStripMenu(oMDI.[My_MenuStrip])" & vbNewLine & vbNewLine

        result = result & SPC10 & "SystemData.Master.SetMainForm(oMDI)" & vbNewLine
        result = result & "#End Region'-- Set MainForm" & vbNewLine & vbNewLine

#End Region

#Region "Wall"
        result = result & "#Region " & """Wall cutomization""" & vbNewLine

        ' Each wall checkbox is written as a literal True or False, the same way as the
        ' visual-styles flag.
        If Me.WallBackColorsOn.Checked Then
            result = result & SPC10 & "SystemData.MainForm.WallColorsOn = True" & vbNewLine
        Else
            result = result & SPC10 & "SystemData.MainForm.WallColorsOn = False" & vbNewLine
        End If

        If Me.WallpaperOn.Checked Then
            result = result & SPC10 & "SystemData.MainForm.WallpaperOn = True" & vbNewLine
        Else
            result = result & SPC10 & "SystemData.MainForm.WallpaperOn = False" & vbNewLine
        End If

        result = result & "#End Region'-- Wall cutomization" & vbNewLine & vbNewLine
#End Region

        ' With DllNm set to MyLib, this emits [MyLib.MainConfig.Config()] as the last statement of
        ' Main.
        result = result & vbNewLine & SPC10 & "[" & DllNm & ".MainConfig.Config()]" & vbNewLine
        result = result & vbNewLine
        result = result & "End Sub '-- Main" & vbNewLine & vbNewLine & vbNewLine

#End Region

        '-----------------------------------------------------------------------------------------
#Region "Exception"

        ' Both generated handlers show the message and stack trace in a MessageBox and copy the
        ' same text to the clipboard through oLIB.copyToClip.
        result = result & "#Region " & """MYExnHandler (UnhandledException by AppDomain)""" & vbNewLine
        result = result & "Private Sub MYExnHandler(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)" & vbNewLine
        result = result & SPC10 & "Dim EX As Exception" & vbNewLine
        result = result & SPC10 & "EX = e.ExceptionObject" & vbNewLine & vbNewLine
        result = result & SPC10 & "MessageBox.Show(""MyHandler caught : ""+EX.Message + vbNewLine + vbNewLine + EX.StackTrace.ToString,  ""Application.ThreadException"")" & vbNewLine
        result = result & SPC10 & "oLIB.copyToClip(""MyHandler caught : ""+ EX.Message + vbNewLine + vbNewLine + EX.StackTrace.ToString)" & vbNewLine
        result = result & "End Sub" & vbNewLine & vbNewLine
        result = result & "#End Region'-- MYExnHandler (UnhandledException by AppDomain)" & vbNewLine & vbNewLine

        result = result & "#Region " & """MYThreadHandler (Application.ThreadException)""" & vbNewLine
        result = result & "Private Sub MYThreadHandler(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)" & vbNewLine
        result = result & SPC10 & "MessageBox.Show(""MyThreadHandler caught : ""+e.Exception.Message + vbNewLine + vbNewLine + e.Exception.StackTrace, ""Application.ThreadException"")" & vbNewLine
        result = result & SPC10 & "oLIB.copyToClip(""MyThreadHandler caught : ""+ e.Exception.Message + vbNewLine + vbNewLine + e.Exception.StackTrace.ToString)" & vbNewLine
        result = result & "End Sub" & vbNewLine & vbNewLine
        result = result & "#End Region'-- MYThreadHandler (Application.ThreadException)" & vbNewLine & vbNewLine

        result = result & "#Region " & """Extensions""" & vbNewLine
        result = result & SPC10 & "<Extension>" & vbNewLine
        result = result & SPC10 & "Public Function AddBs(ByVal txt As String) As String" & vbNewLine
        result = result & SPC10 & "Return oLIB.AddBs(txt)" & vbNewLine
        result = result & SPC10 & "End Function" & vbNewLine & vbNewLine

        result = result & SPC10 & "<Extension>" & vbNewLine
        result = result & SPC10 & "Public Function ToSave(ByVal txt As String) As String" & vbNewLine
        ' The quoting here produces Return " '"+txt.ToString+"' ", so ToSave("abc") returns 'abc'
        ' wrapped in single quotes, with one space before and one after.
        result = result & SPC10 & "Return "" '""+txt.ToString+""' """ & vbNewLine
        result = result & SPC10 & "End Function" & vbNewLine & vbNewLine
        result = result & "#End Region'-- Extensions" & vbNewLine & vbNewLine

        ' The closing line repeats the module name chosen or defaulted during validation, so it
        ' always matches the opening Module line.
        result = result & "End Module '-- " & ModuleMainNm & vbNewLine
#End Region

        ' The header constant is prepended to both the displayed text and the clipboard copy, so
        ' the two hold identical text; WAIT_MSG then carries a confirmation message.
        TxtBox1.Text = HEADER1_DT & vbNewLine & result
        oLIB.copyToClip(HEADER1_DT & vbNewLine & result)
        WAIT_MSG = "Copied generated code."

    End Sub

    ''' <summary>
    ''' Generation runs only from this button; nothing else shown calls GenCode3rd.
    ''' </summary>
    Private Sub btnCode2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCode2.Click

        GenCode3rd()

    End Sub

End Class
End Namespace
