' Event handlers and helpers for a system-information form. One routine fills labels with
' licensing state, license file contents and hardware identifiers, while button handlers reset
' registration, open other dialogs and draw rotated-text samples. Licensing data comes from
' Authentication.Master and Authentication.System, and each license file path is KEY_PATH plus a
' name with the .hspl extension. Choosing an entry in Cbo1 maps its index to eTheme and pushes
' that theme's colours into two property grids and four preview labels. The dj field is the only
' state kept between calls, and it grows on each Button2 click so the drawn word turns further
' each time.
Imports System.ServiceProcess
Imports System.Management
Imports System.Drawing.Drawing2D
Imports System.IO
Imports HisabSys.ZENVAREX
Imports HisabSys.Controls

Namespace HisabSys
Partial Class frmSystemDataView
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Shown in place of the unlock key when isUserDepend is true, so the key itself is not
    ''' displayed; its fixed length says nothing about the key's real length.
    ''' </summary>
    Const PWD_STAR As String = "***************"
    ''' <summary>
    ''' Rotation angle in degrees for the path drawn in Button2_Click; it starts at 0 and is never
    ''' reset, so after three clicks it is 60.
    ''' </summary>
    Private dj As Long


    ''' <summary>
    ''' Fills the licensing tab from the current authentication state, reads the license and product
    ''' files from KEY_PATH when they exist, and queries hardware identifiers through
    ''' SecurityManager. All of this runs synchronously on the UI thread.
    ''' </summary>
    Private Sub softActivation()

        ' Free or skipped authorization has no registration to remove, so the reset button is
        ' hidden; the two key-based modes instead enable it only while registered. Any other mode
        ' leaves the button as it was designed.
        If Authentication.Master.AuthoringMode = eAuthoringMode.SkipAuthorization Or Authentication.Master.AuthoringMode = eAuthoringMode.CompleteFree Then
            btnRemove.Visible = False
        ElseIf Authentication.Master.AuthoringMode = eAuthoringMode.HisabKeyGen Then
            btnRemove.Enabled = Authentication.Master.IsRegistered
        ElseIf Authentication.Master.AuthoringMode = eAuthoringMode.SolarMimic Then
            btnRemove.Enabled = Authentication.Master.IsRegistered
        End If

        LabelSp239.Text = Authentication.Master.solar_serial

        ' isUserDepend decides whether the real unlock key is shown or masked with PWD_STAR.
        If isUserDepend Then
            LabelSp245.Text = PWD_STAR
        Else
            LabelSp245.Text = Authentication.Master.UnlockKey
        End If

        IsRegistered.Checked = Authentication.Master.IsRegistered
        ' Enum values are shown by their names through ToString.
        LabelSp261.Text = Authentication.Master.ActivationStatus.ToString()
        LabelSp264.Text = Authentication.Master.AuthoringMode.ToString()

        LabelSp247.Text = Authentication.System.LicenseName.Trim() & ".hspl"

        LabelSp248.Text = Authentication.Master.KEY_PATH

        ' The full path joins KEY_PATH, passed through AddBs, with the trimmed license name plus
        ' .hspl; when the file is absent, TxtBox5 keeps whatever text it already had.
        Dim licensename As String = AddBs(Authentication.Master.KEY_PATH) & Authentication.System.LicenseName.Trim() & ".hspl"
        If File.Exists(licensename) Then
            TxtBox5.Text = oLIB.Files.FileToStr(licensename)
        End If

        '-------------------------------------------

        Dim prodDir As String = AddBs(Authentication.Master.KEY_PATH) & SystemData.Master.ProductName & ".hspl"
        ' A second file named after the product is looked up in the same folder, and LabelSp251 is
        ' visible only when that file exists.
        LabelSp250.Text = SystemData.Master.ProductName & ".hspl"
        LabelSp251.Visible = File.Exists(prodDir)

        If File.Exists(prodDir) Then
            TxtBox6.Text = oLIB.Files.FileToStr(prodDir)
            ' The trimmed file content is decrypted with Authentication.Crypto.KeyForCrypt, and
            ' the result replaces the text of LabelSp251; when the file is missing, the label is
            ' hidden and its text is left unchanged.
            Dim c As New SystemData.Crypto(Authentication.Crypto.KeyForCrypt)
            '===================
            LabelSp251.Text = c.DecryptData(TxtBox6.Text.ToString.Trim)
        End If


        ' Each call reads one machine identifier for display; the volume serial is requested for
        ' drive C only.
        Dim manu As New SecurityManager

        LabelSp253.Text = manu.GetProcessorId()
        LabelSp256.Text = manu.GetVolumeSerial("C")
        LabelSp258.Text = manu.GetMotherBoardID()
        LabelSp260.Text = manu.GetMACAddress()
        LabelSp265.Text = manu.BiosReleseDate()

    End Sub

    ''' <summary>
    ''' Opens a file dialog that starts in the key folder shown in the label; the result and any
    ''' chosen file are not used, so the dialog only lets the user browse that folder.
    ''' </summary>
    Private Sub LabelSp248_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSp248.Click

        Using KPOpChooser As New OpenFileDialog
            KPOpChooser.InitialDirectory = LabelSp248.Text.Trim
            KPOpChooser.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button, then unregisters through the lock
    ''' object that matches the authoring mode. Modes other than HisabKeyGen and SolarMimic do
    ''' nothing here, and the form's labels are not refreshed after the reset.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        Dim resulte As DialogResult
        resulte = MessageBox.Show("Reset to trial ?", SystemData.Master.ProductName,
                                  MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                  MessageBoxDefaultButton.Button2)
        If resulte = Windows.Forms.DialogResult.Yes Then

            If Authentication.Master.AuthoringMode = eAuthoringMode.HisabKeyGen Then
                Dim lock As New oHis_Lock(Authentication.System.LicenseName)
                lock.UnRegister()

            ElseIf Authentication.Master.AuthoringMode = eAuthoringMode.SolarMimic Then
                ' SolarMimic needs hislock_sid in addition to the license name that oHis_Lock
                ' uses.
                Dim sG As New SolarMimic(Authentication.System.LicenseName, Authentication.Master.hislock_sid)
                sG.UnRegister()

            End If

        End If

    End Sub

    ''' <summary>
    ''' The combo's index is cast straight to eTheme, so the item order in Cbo1 must match the
    ''' enum's numeric values. An index with no matching case, including -1 when nothing is
    ''' selected, changes nothing.
    ''' </summary>
    Private Sub Cbo1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo1.SelectedIndexChanged

        Select Case CType(Cbo1.SelectedIndex, eTheme)

            ' Every branch follows the same pattern. FormBack and ButtonsBack go to the property
            ' grids for editing, LabelSp233 and LabelSp235 show a colour as both back colour and
            ' text, LabelSp237 shows the border colour, and Label10 uses that colour for its
            ' border, fore colour and text. Default reads from Skins.Default, while the other
            ' branches read from Skins.Themes.
            Case eTheme.Default

                PropertyGrid1.SelectedObject = SystemData.Skins.Default.FormBack
                PropertyGrid2.SelectedObject = SystemData.Skins.Default.ButtonsBack

                With LabelSp233
                    .BackColor = SystemData.Skins.Default.FlatButtonsBack
                    ' Color.ToString yields a name such as Color [Red] for named colours, or the
                    ' ARGB parts such as Color [A=255, R=10, G=20, B=30] otherwise.
                    .Text = SystemData.Skins.Default.FlatButtonsBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp235
                    .BackColor = SystemData.Skins.Default.FlatButtonBack
                    .Text = SystemData.Skins.Default.FlatButtonBack.ToString
                    .StatusBarText = .Text
                End With
                With LabelSp237
                    .BackColor = SystemData.Skins.Default.FlatButtonBorder
                    ' LabelSp237 serves only as a swatch, so its text is cleared instead of
                    ' showing the colour name.
                    .Text = ""
                End With
                With Label10
                    .Border.Color = SystemData.Skins.Default.FlatButtonBorder
                    .ForeColor = SystemData.Skins.Default.FlatButtonBorder
                    .Text = SystemData.Skins.Default.FlatButtonBorder.ToString
                End With

            ' This branch and the later ones also assign Label10's text through its StatusBarText
            ' member, which the Default branch does not.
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

        End Select
    End Sub


    ''' <summary>
    ''' Hovering shows a splash message sized 200 by 50 over the form; the three hover handlers
    ''' differ only in their message text.
    ''' </summary>
    Private Sub PictureBox3_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseEnter
        Dialog.Splash(Me, "Current color of WallPaper", New Size(200, 50), 1.0F, "")
    End Sub

    Private Sub PictureBox4_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseEnter
        Dialog.Splash(Me, "Default color of WallPaper", New Size(200, 50), 1.0F, "")
    End Sub

    Private Sub GuiWallPaper1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuiWallPaper1.MouseEnter
        Dialog.Splash(Me, "Current Image of WallPaper", New Size(200, 50), 1.0F, "")
    End Sub

    ''' <summary>
    ''' The dialog is disposed explicitly after ShowDialog returns, because a form shown modally is
    ''' hidden rather than disposed when it closes.
    ''' </summary>
    Private Sub btnProjCodeGenerator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProjCodeGenerator.Click
        With New frmConfig
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub btnThememaker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnThememaker.Click
        With New frmThemeMaker
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Moving the origin down 150 pixels and then rotating by -90 degrees makes the text run bottom
    ''' to top, starting near the label's lower left. ResetTransform restores the Graphics for any
    ''' later painting, and the font is created on each paint and disposed at the end.
    ''' </summary>
    Private Sub Label4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label4.Paint
        Dim textFont As New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
        With e.Graphics
            .TranslateTransform(0, 150)
            .RotateTransform(-90)
            ' Draw string to screen.
            .DrawString("Rotated text", textFont, System.Drawing.Brushes.Blue, 0, 0)
            .ResetTransform()

        End With
        textFont.Dispose()
    End Sub


    ''' <summary>
    ''' Builds a 400 by 400 bitmap with rotated axes and labels and sets it as the form background,
    ''' then draws a word as a path, rotated by the growing dj angle, directly onto the form
    ''' surface.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim bm As Bitmap = New Bitmap(400, 400)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bm)
        g.Clear(Color.White)

        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        ' Pixel units let the 16-size font match the bitmap's pixel coordinates regardless of
        ' screen DPI.
        Dim f As Font = New Font(New System.Drawing.FontFamily("Tahoma"), 16, FontStyle.Bold, GraphicsUnit.Pixel)

        'create 0,0 origin point at middle of bitmap
        g.TranslateTransform(200, 200)
        'rotate page 270 degrees
        g.RotateTransform(270)

        Dim b As System.Drawing.Brush = System.Drawing.Brushes.Blue
        'Draw origin label at new origin
        g.DrawString("origin (0,0)", f, b, 0, 0, StringFormat.GenericTypographic)


        ' After the translate to (200,200) and the 270-degree rotation, a point at (160,0) lands
        ' at bitmap (200,40), so +x appears above the centre. The rectangle from (-200,-200) with
        ' size 400 maps back onto the whole bitmap.
        Dim x As Pen = System.Drawing.Pens.Black
        'draw square around origin
        g.DrawRectangle(x, New System.Drawing.Rectangle(-200, -200, 400, 400))
        'Show orientation of axes
        g.DrawString("+x", f, b, 160, 0)
        g.DrawString("-x", f, b, -160, 0)
        g.DrawString("+Y", f, b, 0, 160)
        g.DrawString("-Y", f, b, 0, -160)

        'draw X and Y axes
        g.DrawLine(Pens.Black, -170, 0, 170, 0)
        g.DrawLine(Pens.Black, 0, -170, 0, 170)

        ' to center text, the  string is measured first.
        Dim bm2 As Bitmap = New Bitmap(200, 200)
        ' A scratch bitmap supplies a Graphics used only for measuring, free of the rotation
        ' applied to g.
        Dim g2 As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bm2)
        Dim s2 As System.Drawing.SizeF
        s2 = g2.MeasureString("top left of bitmap", f)
        bm2.Dispose()
        g2.Dispose()
        ' In the rotated system, x from 200 minus the width up to 200 at y = -200 maps onto the
        ' bitmap's left edge, so the string runs upward and ends at the top-left corner.
        b = Brushes.Black
        ' draw string at top of bitmap at appropriate offset for centering
        g.DrawString("top left of bitmap", f, b, 200 - s2.Width, -200, StringFormat.GenericTypographic)
        f.Dispose()
        g.Dispose()

        ' The bitmap now belongs to the form as its background image, which is why it is not
        ' disposed along with f and g.
        Me.BackgroundImage = bm


        Dim textPath As New GraphicsPath(Drawing2D.FillMode.Winding)

        ' Set up parameters for creating string.
        Dim familyName As String = "Times New Roman"
        ' FontStyle.Bold = 1
        Dim textStyle As Integer = 1
        Dim emSize As Single = 40
        ' The origin of the text is also the rotation centre used below, so the word pivots about
        ' the top-left of its layout box.
        Dim origin As Point = New Point(150, 150)
        Dim textFormat As StringFormat = StringFormat.GenericDefault

        ' Add new text string to path.
        textPath.AddString("Hello", New System.Drawing.FontFamily(familyName), textStyle, emSize, origin, textFormat)

        ' Initialize Matrix class for rotating text 20 degrees.
        Dim rotation As New System.Drawing.Drawing2D.Matrix()
        ' The path is rebuilt unrotated on every click, so the angle is applied in absolute terms;
        ' since dj accumulates, each click shows the word 20 degrees further round than the last.
        dj += 20
        rotation.RotateAt(dj, New PointF(150, 150))

        ' Rotate text and draw new string to screen.
        textPath.Transform(rotation)
        ' Drawing through CreateGraphics is not kept. Clearing with BackColor wipes the area, and
        ' the next repaint of the form draws the background image over this path again.
        With CreateGraphics()
            .Clear(BackColor)
            .FillPath(Brushes.Black, textPath)
            .Dispose()
        End With

        Using New SolidBrush(Me.ForeColor)
        End Using

    End Sub

    ''' <summary>
    ''' Opens the report form modally and disposes it after it closes.
    ''' </summary>
    Private Sub btnWinRepo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWinRepo.Click
        With New frmWinReport
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Follows the same show-then-dispose pattern as btnWinRepo_Click, but for frmDosReport.
    ''' </summary>
    Private Sub btnDosRepo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDosRepo.Click
        With New frmDosReport
            .ShowDialog()
            .Dispose()
        End With
    End Sub

End Class
End Namespace
