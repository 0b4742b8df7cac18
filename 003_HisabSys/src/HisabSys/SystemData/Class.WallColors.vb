' Keeps one shared background panel behind the main form's controls and paints it with a fill,
' either the built-in default gradient or the colour set stored in Custom. SetBackPanel creates or
' re-shows that panel when wall colours or a wallpaper are on, and then SetColors pushes the
' chosen fill onto it. The Current group reads the fill back from the panel, falling back to the
' default values while no panel exists. The Preview methods render the panel's fill, the default,
' the custom or a caller-supplied colour set into a bitmap for a PictureBox. ColorSelectionDialog
' lets a user pick one of the four colours of a tWallColor in a standard ColorDialog and writes
' the pick back into that object.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports HisabSys.Controls
Namespace HisabSys.SystemData
    ''' <summary>
    ''' It represent the Current Wall Paper
    ''' </summary>
    Public Class WallColors
        ''' <summary>
        ''' Returns at once unless the argument equals Master.z_code and Master.MainForm exists, so
        ''' it must run after the main form is assigned, because the panel is sized to that form and
        ''' added to it.
        ''' </summary>
        Friend Shared Sub SetBackPanel(ByVal security As String)
            If Master.z_code <> security Then Exit Sub

            If Master.MainForm Is Nothing Then Exit Sub
            ' With both wall colours and wallpaper off, no colours are applied. The panel is
            ' hidden unless WallPaper.ByBackPanel is true, in which case its visibility is left as
            ' it is.
            If Not MainForm.WallColorsOn AndAlso Not MainForm.WallpaperOn Then
                If WallPaper.ByBackPanel Then
                Else
                    If BackPanel IsNot Nothing Then BackPanel.Visible = False
                End If
                Exit Sub
            End If
            ' The panel is created once and kept in BackPanel_v. Later calls only make it visible
            ' again, so repeated calls never add a second panel to the form.
            If BackPanel Is Nothing Then
                Dim aPanel As New HisabSys.Controls.Panel
                With aPanel
                    .Size = Master.MainForm.Size
                    .Corners = New CornersProperty(0)
                    .Location = New Point(0, 0)
                    ' Dock Fill makes the panel follow the form's size on layout, so the Size set
                    ' above holds only until layout runs.
                    .Dock = DockStyle.Fill
                    .SendToBack()
                    .Visible = True
                End With
                Master.MainForm.Controls.Add(aPanel)
                BackPanel_v = aPanel
            Else
                BackPanel.Visible = True
            End If
            ' This runs for both a new and a reused panel, so the fill reflects whatever Custom
            ' holds at the time of the call.
            SetColors()
        End Sub

        ''' <summary>
        ''' Nothing until SetBackPanel first builds the panel. The Current properties fall back to
        ''' Default while it is Nothing.
        ''' </summary>
        Private Shared BackPanel_v As HisabSys.Controls.Panel = Nothing
        Public Shared ReadOnly Property BackPanel() As HisabSys.Controls.Panel
            Get
                Return BackPanel_v
            End Get
        End Property

        ''' <summary>
        ''' A new object is built on every read, so a caller changing the returned fill does not
        ''' affect later reads. It is a linear gradient over White, Silver and Gray, with
        ''' AppWorkspace as the base colour.
        ''' </summary>
        Public Shared ReadOnly Property [Default]() As FillColorNoMouseManager
            Get
                Dim a As New FillColorNoMouseManager
                With a
                    .FillColor = SystemColors.AppWorkspace
                    .FillColorA = Color.White
                    .FillColorB = Color.Silver
                    .FillColorC = Color.Gray
                    .FillType = eFillType.GradientLinear
                End With
                Return a
            End Get
        End Property

        ''' <summary>
        ''' A new object on every read, with all four colours set to Color.Empty and a Solid fill
        ''' type.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As FillColorNoMouseManager
            Get
                Dim a As New FillColorNoMouseManager
                With a
                    .FillColor = Color.Empty
                    .FillColorA = Color.Empty
                    .FillColorB = Color.Empty
                    .FillColorC = Color.Empty
                    .FillType = eFillType.Solid
                End With
                Return a
            End Get
        End Property

        ''' <summary>
        ''' Starts as a fresh tWallColor. SetCustom stores the caller's reference itself, so later
        ''' changes to that object show up in Custom.
        ''' </summary>
        Private Shared Custom_v As New tWallColor
        Public Shared ReadOnly Property Custom() As tWallColor
            Get
                Return Custom_v
            End Get
        End Property
        ''' <summary>
        ''' Assigning here does not repaint. SetColors has to run afterwards for the new custom
        ''' colours to appear on the panel.
        ''' </summary>
        Public Shared WriteOnly Property SetCustom() As tWallColor
            Set(ByVal value As tWallColor)
                Custom_v = value
            End Set
        End Property
        ''' <summary>
        ''' First applies Default. It then applies the custom fill when Custom.IsEmpty is false, or
        ''' Default again when it is true.
        ''' </summary>
        Friend Shared Sub SetColors()
            SetColors([Default])
            If Custom.IsEmpty Then
                SetColors([Default])
            Else
                SetColors(Custom.ToFillColor)
            End If
        End Sub

        ''' <summary>
        ''' Does nothing while the panel has not been created. Refresh forces an immediate repaint
        ''' with the new fill.
        ''' </summary>
        Friend Shared Sub SetColors(ByVal colors As FillColorNoMouseManager)
            If BackPanel IsNot Nothing Then
                BackPanel.Background.FillColor = colors
                BackPanel.Refresh()
            End If
        End Sub
#Region "Current"
        ''' <summary>
        ''' A snapshot of the live fill, with the enum values passed as integers and the colours as
        ''' ARGB integers. When Company.Master.EmptyCo is true, the snapshot is reset by ToDefault,
        ''' so with no company open the defaults are reported.
        ''' </summary>
        Public Shared ReadOnly Property Current() As tWallColor
            Get
                Dim a As New tWallColor(CInt(FillType), CInt(FillTypeLinear) _
                                        , FillColor.ToArgb, FillColorA.ToArgb _
                                        , FillColorB.ToArgb, FillColorC.ToArgb)
                If Company.Master.EmptyCo Then a.ToDefault()
                Return a
            End Get
        End Property

        ''' <summary>
        ''' Each of these six getters returns one field of the panel's fill, or the matching field
        ''' of a fresh Default when no panel exists yet.
        ''' </summary>
        Public Shared ReadOnly Property FillColor() As Color
            Get
                If BackPanel IsNot Nothing Then Return BackPanel.Background.FillColor.FillColor
                Return [Default].FillColor
            End Get
        End Property
        Public Shared ReadOnly Property FillColorA() As Color
            Get
                If BackPanel IsNot Nothing Then Return BackPanel.Background.FillColor.FillColorA
                Return [Default].FillColorA
            End Get
        End Property
        Public Shared ReadOnly Property FillColorB() As Color
            Get
                If BackPanel IsNot Nothing Then Return BackPanel.Background.FillColor.FillColorB
                Return [Default].FillColorB
            End Get
        End Property
        Public Shared ReadOnly Property FillColorC() As Color
            Get
                If BackPanel IsNot Nothing Then Return BackPanel.Background.FillColor.FillColorC
                Return [Default].FillColorC
            End Get
        End Property
        Public Shared ReadOnly Property FillType() As eFillType
            Get
                If BackPanel IsNot Nothing Then Return BackPanel.Background.FillColor.FillType
                Return [Default].FillType
            End Get
        End Property
        Public Shared ReadOnly Property FillTypeLinear() As LinearGradientMode
            Get
                If BackPanel IsNot Nothing Then Return BackPanel.Background.FillColor.FillTypeLinear
                ' Default never assigns FillTypeLinear, so the fallback is whatever a new
                ' FillColorNoMouseManager starts with.
                Return [Default].FillTypeLinear
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing when pBox is Nothing. Otherwise it returns a bitmap the size of the box,
        ''' which stays blank unless WallPaper.ByBackPanel is true; in that case FillColorToBMP
        ''' renders it from the panel's BackColor and fill. The caller owns the returned bitmap.
        ''' </summary>
        Friend Shared ReadOnly Property Preview(ByVal pBox As PictureBox) As Bitmap
            Get
                Dim aBack As Bitmap = Nothing
                If pBox IsNot Nothing Then
                    aBack = New Bitmap(pBox.Width, pBox.Height)
                    Using gEntirePBox As Graphics = Graphics.FromImage(aBack)
                        gEntirePBox.SmoothingMode = SmoothingMode.AntiAlias
                        Dim imgBack As Image = Nothing
                        If WallPaper.ByBackPanel Then
                            imgBack = ZENVAREX.Images.FillColorToBMP(pBox.Size, BackPanel.BackColor, BackPanel.Background.FillColor)
                            gEntirePBox.DrawImage(imgBack, 0, 0)
                            imgBack.Dispose()
                        End If
                    End Using
                End If
                Return aBack
            End Get
        End Property

        ''' <summary>
        ''' The new bitmap is put in the box before the old image is disposed, so the box never
        ''' holds a disposed image.
        ''' </summary>
        Public Shared Sub PreviewCurrent(ByVal pBox As PictureBox)
            If pBox IsNot Nothing Then
                Dim aBack As Bitmap = Nothing
                aBack = Preview(pBox)
                Dim oldImage As Image = pBox.Image
                pBox.Image = aBack
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End If
        End Sub

        ''' <summary>
        ''' Solid and Horizontal also mean "take it from the panel". When filTyp is Solid, whether
        ''' passed or left as the default, the panel's FillType is used, and the same rule applies
        ''' to Horizontal with FillTypeLinear. For example, passing GradientLinear keeps it, while
        ''' passing Solid yields the panel's current type.
        ''' </summary>
        Public Shared Sub PreviewDynamic2(ByVal pBox As PictureBox, ByVal colors As tWallColor, Optional ByVal filTyp As eFillType = eFillType.Solid, Optional ByVal linFilTyp As LinearGradientMode = LinearGradientMode.Horizontal)
            'For Wall Colorasing only.
            Dim aBack As Bitmap = Nothing
            If pBox IsNot Nothing Then
                If filTyp = eFillType.Solid Then filTyp = FillType
                If linFilTyp = LinearGradientMode.Horizontal Then linFilTyp = FillTypeLinear
                ' Rebuilds colors with the current company code and the resolved fill types,
                ' keeping only its four colours. Because the parameter is ByVal, the caller's
                ' variable still refers to the original object.
                colors = New tWallColor(Company.Master.CurCode, CInt(filTyp), CInt(linFilTyp), colors.FillColor.ToArgb _
                                        , colors.FillColorA.ToArgb, colors.FillColorB.ToArgb _
                                        , colors.FillColorC.ToArgb)

                aBack = New Bitmap(pBox.Width, pBox.Height)
                Using gEntirePBox As Graphics = Graphics.FromImage(aBack)
                    gEntirePBox.SmoothingMode = SmoothingMode.AntiAlias
                    Dim imgBack As Image = Nothing
                    imgBack = ZENVAREX.Images.FillColorToBMP(pBox.Size, colors.FillColor, colors.ToFillColor())

                    gEntirePBox.DrawImage(imgBack, 0, 0)
                    imgBack.Dispose()
                End Using
            End If
            If pBox IsNot Nothing Then
                Dim oldImage As Image = pBox.Image
                pBox.Image = aBack
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End If
        End Sub
        ''' <summary>
        ''' Renders the same way as PreviewDynamic2 but uses the fill types stored in colors exactly
        ''' as given.
        ''' </summary>
        Public Shared Sub PreviewDynamic(ByVal pBox As PictureBox, ByVal colors As tWallColor)
            Dim aBack As Bitmap = Nothing
            If pBox IsNot Nothing Then
                aBack = New Bitmap(pBox.Width, pBox.Height)
                Using gEntirePBox As Graphics = Graphics.FromImage(aBack)
                    gEntirePBox.SmoothingMode = SmoothingMode.AntiAlias
                    Dim imgBack As Image = Nothing
                    imgBack = ZENVAREX.Images.FillColorToBMP(pBox.Size, colors.FillColor, colors.ToFillColor())
                    gEntirePBox.DrawImage(imgBack, 0, 0)
                    imgBack.Dispose()
                End Using
            End If
            If pBox IsNot Nothing Then
                Dim oldImage As Image = pBox.Image
                pBox.Image = aBack
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End If
        End Sub
        ''' <summary>
        ''' Like Preview, but it renders the Default fill instead of the panel's fill, and the
        ''' bitmap stays blank unless WallPaper.ByBackPanel is true.
        ''' </summary>
        Public Shared Sub PreviewDefault(ByVal pBox As PictureBox)
            Dim aBack As Bitmap = Nothing
            If pBox IsNot Nothing Then
                aBack = New Bitmap(pBox.Width, pBox.Height)
                Using gEntirePBox As Graphics = Graphics.FromImage(aBack)
                    gEntirePBox.SmoothingMode = SmoothingMode.AntiAlias
                    Dim imgBack As Image = Nothing
                    If WallPaper.ByBackPanel Then
                        imgBack = ZENVAREX.Images.FillColorToBMP(pBox.Size, BackPanel.BackColor, [Default])
                        gEntirePBox.DrawImage(imgBack, 0, 0)
                    End If
                End Using
                pBox.Image = aBack
            End If
        End Sub

        ''' <summary>
        ''' Sets the panel's BackColor and its fill's base colour, type and three gradient colours
        ''' to the Default values. It requests no repaint itself.
        ''' </summary>
        Public Shared Sub PreviewDefault(ByVal prviwPanel As HisabSys.Controls.Panel)
            Dim aDefault As FillColorNoMouseManager = [Default]
            With prviwPanel.Background.FillColor
                prviwPanel.BackColor = aDefault.FillColor
                .FillColor = aDefault.FillColor
                .FillType = aDefault.FillType
                .FillColorA = aDefault.FillColorA
                .FillColorB = aDefault.FillColorB
                .FillColorC = aDefault.FillColorC
            End With
        End Sub

        ''' <summary>
        ''' Same as the PictureBox form of PreviewDefault, but it renders the colours held in
        ''' Custom.
        ''' </summary>
        Public Shared Sub PreviewCustom(ByVal pBox As PictureBox)
            If pBox IsNot Nothing Then
                Dim aBack As Bitmap = Nothing
                aBack = New Bitmap(pBox.Width, pBox.Height)
                Using gEntirePBox As Graphics = Graphics.FromImage(aBack)
                    gEntirePBox.SmoothingMode = SmoothingMode.AntiAlias
                    Dim imgBack As Image = Nothing
                    If WallPaper.ByBackPanel Then
                        imgBack = ZENVAREX.Images.FillColorToBMP(pBox.Size, BackPanel.BackColor, Custom.ToFillColor())
                        gEntirePBox.DrawImage(imgBack, 0, 0)
                    End If
                End Using

                pBox.Image = aBack
            End If
        End Sub
#End Region

#Region "ColorSet"
        ''' <summary>
        ''' FullOpen decides whether the custom-colour part of the dialog is already expanded when
        ''' it opens. The caller has to dispose the dialog.
        ''' </summary>
        Friend Shared Function WallPaperColorSelectionDialog(Optional ByVal bFull As Boolean = True) As ColorDialog
            Dim aDlg As New ColorDialog With {.FullOpen = bFull}
            Return aDlg
        End Function
        ''' <summary>
        ''' Returns True only when colors is not Nothing and the user presses OK; the picked colour
        ''' is then written by ToColor into the slot named by coloSet. The dialog opens on that
        ''' slot's present colour, and an unmatched coloSet leaves cColor as Color.Empty.
        ''' </summary>
        Public Shared Function ColorSelectionDialog(ByVal colors As tWallColor, ByVal coloSet As eWallColorSet _
                                                    , Optional ByVal frm As Form = Nothing, Optional ByVal bFull As Boolean = True) As Boolean
            Dim aDlg As ColorDialog = WallPaperColorSelectionDialog(bFull)
            Dim bRet As Boolean = False
            Dim aColor As Color, cColor As Color

            If colors IsNot Nothing Then
                Select Case coloSet
                    Case eWallColorSet.FillColor
                        cColor = colors.FillColor
                    Case eWallColorSet.FillColorA
                        cColor = colors.FillColorA
                    Case eWallColorSet.FillColorB
                        cColor = colors.FillColorB
                    Case eWallColorSet.FillColorC
                        cColor = colors.FillColorC
                End Select
                aDlg.Color = cColor
                If aDlg.ShowDialog(frm) = DialogResult.OK Then
                    aColor = aDlg.Color
                    bRet = True
                    colors.ToColor(aColor, coloSet)
                End If
            End If
            ' Reached on every path, including Cancel and a Nothing colors argument, so the dialog
            ' is always disposed.
            aDlg.Dispose()
            Return bRet
        End Function
#End Region

    End Class


End Namespace
