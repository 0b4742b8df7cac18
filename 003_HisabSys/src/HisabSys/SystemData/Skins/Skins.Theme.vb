' Defines the colour themes for forms and buttons. Each theme is a ThemeBase holding a form fill,
' a buttons fill, three flat-button colours and a description. Themes exposes a default cached on
' first use, four named themes rebuilt on every read, and a custom theme set through SetCustom or
' AttachCustom. GetTheme maps an eTheme value, or Master.Theme, to one of these themes.
' FlatButtons and [Login] hold shared, settable colours whose starting values come from the
' [Default] class.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Namespace HisabSys.SystemData.Skins
    Public NotInheritable Class Themes
        ''' <summary>
        ''' Forwards straight to ThemeBase, giving code outside a public type to build a theme for
        ''' SetCustom.
        ''' </summary>
        Public Class [Base]
            Inherits ThemeBase
            Public Sub New(ByVal formBak As FillColorNoMouseManager, ByVal btnsBak As FillColorNoMouseManager _
                           , ByVal flatBtnsBak As Color, ByVal flatBtnBak As Color _
                           , ByVal flatBtnBorder As Color, ByVal desc As String)
                MyBase.New(formBak, btnsBak, flatBtnsBak, flatBtnBak, flatBtnBorder, desc)
            End Sub
        End Class
        Private Shared Default_v As ThemeBase = Nothing
        Private Shared System_v As ThemeBase = Nothing
        Private Shared Custom_v As ThemeBase = Nothing
        ''' <summary>
        ''' Wraps the given theme's six values in a new ThemeBase and hands it to AttachCustom,
        ''' which stores it as the custom theme.
        ''' </summary>
        Public Shared Sub SetCustom(ByVal yourTheme As [Base])
            Dim a As New ThemeBase(yourTheme.FormBack _
                                   , yourTheme.ButtonsBack _
                                   , yourTheme.FlatButtonsBack, yourTheme.FlatButtonBack _
                                   , yourTheme.FlatButtonBorder, yourTheme.Description)
            AttachCustom = a
        End Sub

        ''' <summary>
        ''' Built once from the [Default] class values on first read. Every later caller then gets
        ''' this same instance.
        ''' </summary>
        Public Shared ReadOnly Property [Default]() As ThemeBase
            Get
                If Default_v Is Nothing Then
                    Default_v = New ThemeBase(HisabSys.SystemData.Skins.[Default].FormBack, HisabSys.SystemData.Skins.[Default].ButtonsBack _
                                              , HisabSys.SystemData.Skins.[Default].FlatButtonsBack, HisabSys.SystemData.Skins.[Default].FlatButtonBack _
                                              , HisabSys.SystemData.Skins.[Default].FlatButtonBorder, "[Default]")
                End If
                Return Default_v
            End Get
        End Property
        ''' <summary>
        ''' Falls back to Default while System_v is Nothing.
        ''' </summary>
        Public Shared ReadOnly Property System() As ThemeBase
            Get
                If System_v Is Nothing Then
                    Return [Default]
                End If
                Return System_v
            End Get
        End Property

        ''' <summary>
        ''' Each read builds new fills and a new ThemeBase, so changes made to a returned theme are
        ''' not kept for the next read.
        ''' </summary>
        Public Shared ReadOnly Property BlackBeauty() As ThemeBase
            Get
                Dim a As New FillColorNoMouseManager
                With a
                    .FillColorA = Color.Gainsboro
                    .FillColorB = Color.DarkGray
                    .FillColorC = Color.DarkSlateGray
                    .FillType = eFillType.GradientLinear
                End With
                Dim b As New FillColorNoMouseManager
                With b
                    .FillColorA = Color.Black
                    .FillColorB = Color.DarkSlateGray
                    .FillColorC = Color.Gray
                    .FillType = eFillType.GradientLinear
                End With

                ' Arguments go by ThemeBase's position: form fill, buttons fill, flat-buttons
                ' back, flat-button back, flat-button border, description.
                Return New ThemeBase(a, b _
                                     , Color.DarkSlateGray, Color.DarkGray, Color.Gray, "BlackBeauty")
            End Get
        End Property

        Public Shared ReadOnly Property BlueHeaven() As ThemeBase
            Get
                Dim a As New FillColorNoMouseManager
                With a
                    .FillColorA = Color.PaleGoldenrod
                    .FillColorB = Color.DodgerBlue
                    .FillColorC = Color.DarkBlue
                    .FillType = eFillType.GradientLinear
                End With
                Dim b As New FillColorNoMouseManager
                With b
                    .FillColorA = Color.DodgerBlue
                    .FillColorB = Color.MidnightBlue
                    .FillColorC = Color.DarkBlue
                    .FillType = eFillType.GradientLinear
                End With

                ' Despite the local names, by position the dark blue is the flat-buttons back,
                ' DarkTurquoise the flat-button back and Gray the border.
                Dim aBtnsBack As Color = Color.FromArgb(0, 0, 70)
                Dim aFltBTnsBak As Color = Color.DarkTurquoise
                Dim aFltBTnBak As Color = Color.Gray

                Return New ThemeBase(a, b _
                                     , aBtnsBack, aFltBTnsBak, aFltBTnBak, "BlueHeaven")
            End Get
        End Property

        Public Shared ReadOnly Property KokoFun() As ThemeBase
            Get
                Dim a As New FillColorNoMouseManager
                With a
                    .FillColorA = Color.PaleGoldenrod
                    .FillColorB = Color.FromArgb(242, 171, 6)
                    .FillColorC = Color.FromArgb(81, 0, 0)
                    .FillType = eFillType.GradientLinear
                End With
                Dim b As New FillColorNoMouseManager
                With b
                    .FillColorA = Color.FromArgb(81, 0, 0)
                    .FillColorB = Color.Maroon
                    .FillColorC = Color.FromArgb(64, 0, 0)
                    .FillType = eFillType.GradientLinear
                End With

                Dim aBtnsBak As Color = Color.Maroon
                Dim aFltBTnsBak As Color = Color.FromArgb(255, 192, 128)
                Dim aFlatBTnsBakBtn As Color = Color.Gray
                Return New ThemeBase(a, b, aBtnsBak, aFltBTnsBak, aFlatBTnsBakBtn, "KokoFun")
            End Get
        End Property

        ''' <summary>
        ''' Unlike the other named themes, this one sets every fill property explicitly: an empty
        ''' base colour, a vertical linear gradient, focal points (0.5, 0.5, 0, 0) and zero
        ''' rotation.
        ''' </summary>
        Public Shared ReadOnly Property LavenderMist() As ThemeBase
            Get
                Dim a As New FillColorNoMouseManager
                With a
                    .FillColor = Color.Empty
                    .FillColorA = Color.Lavender
                    .FillColorB = Color.MediumPurple
                    .FillColorC = Color.MediumPurple
                    .FillType = eFillType.GradientLinear
                    .FillTypeLinear = LinearGradientMode.Vertical
                    .FocalPoints = New cFocalPoints(0.5F, 0.5F, 0F, 0F)
                    .LinearBrushType = eLinearBrushType.GradientLinear
                    .LinearRotation = 0
                End With
                Dim b As New FillColorNoMouseManager
                With b
                    .FillColor = Color.Empty
                    .FillColorA = Color.Indigo
                    .FillColorB = Color.SlateBlue
                    .FillColorC = Color.MediumPurple
                    .FillType = eFillType.GradientLinear
                    .FillTypeLinear = LinearGradientMode.Vertical
                    .FocalPoints = New cFocalPoints(0.5F, 0.5F, 0F, 0F)
                    .LinearBrushType = eLinearBrushType.GradientLinear
                    .LinearRotation = 0
                End With

                Dim aBtnsBak As Color = Color.FromArgb(255, 137, 112, 165)
                Dim aFltBTnsBak As Color = Color.FromArgb(255, 218, 188, 237)
                Dim aFlatBTnsBakBtn As Color = Color.FromArgb(255, 97, 13, 153)

                Return New ThemeBase(a, b, aBtnsBak, aFltBTnsBak, aFlatBTnsBakBtn, "LavenderMist")
            End Get
        End Property

        ''' <summary>
        ''' Resolves the theme selected in Master.Theme.
        ''' </summary>
        Friend Shared Function GetTheme() As ThemeBase
            Return GetTheme(Master.Theme)
        End Function
        ''' <summary>
        ''' Any eTheme value not listed falls to Default, so the result is never Nothing.
        ''' </summary>
        Friend Shared Function GetTheme(ByVal thm As eTheme) As ThemeBase
            Select Case thm
                Case eTheme.Default
                    Return [Default]
                Case eTheme.Custom
                    Return Custom
                Case eTheme.System
                    Return System
                Case eTheme.BlackBeauty
                    Return BlackBeauty
                Case eTheme.BlueHeaven
                    Return BlueHeaven
                Case eTheme.KokoFun
                    Return KokoFun
                Case eTheme.LavenderMist
                    Return LavenderMist
                Case Else
                    Return [Default]
            End Select
        End Function
        ''' <summary>
        ''' Both fills get the same three colours and fill type but are separate objects. colo3
        ''' becomes the flat-buttons back, colo2 the flat-button back, and Gray the border.
        ''' </summary>
        Friend Shared Function GetMakeSimple(ByVal colo1 As Color, ByVal colo2 As Color _
                                             , ByVal colo3 As Color, ByVal filTyp As eFillType) As ThemeBase
            Dim a As New FillColorNoMouseManager
            With a
                .FillColorA = colo1
                .FillColorB = colo2
                .FillColorC = colo3
                .FillType = filTyp
            End With
            Dim b As New FillColorNoMouseManager
            With b
                .FillColorA = colo1
                .FillColorB = colo2
                .FillColorC = colo3
                .FillType = filTyp
            End With

            Dim aBtnsBak As Color = colo3
            Dim aFltBTnsBak As Color = colo2
            Dim aFlatBTnsBakBtn As Color = Color.Gray

            Return New ThemeBase(a, b, aBtnsBak, aFltBTnsBak, aFlatBTnsBakBtn, "Simple")
        End Function


        ''' <summary>
        ''' Falls back to Default until AttachCustom stores a theme, so asking for the custom theme
        ''' always yields one.
        ''' </summary>
        Public Shared ReadOnly Property Custom() As ThemeBase
            Get
                If Custom_v Is Nothing Then
                    Return [Default]
                End If
                Return Custom_v
            End Get
        End Property
        ''' <summary>
        ''' A Nothing value is ignored and the previous custom theme is kept. Only FillColorA to C
        ''' and FillType of each fill are carried over; the base colour, linear mode, focal points
        ''' and rotation start fresh. For example, LavenderMist's vertical setting is not kept.
        ''' </summary>
        Public Shared WriteOnly Property AttachCustom() As ThemeBase
            Set(ByVal value As ThemeBase)
                If value Is Nothing Then Exit Property
                Dim aFrm As New FillColorNoMouseManager
                With aFrm
                    .FillColorA = value.FormBack.FillColorA
                    .FillColorB = value.FormBack.FillColorB
                    .FillColorC = value.FormBack.FillColorC
                    .FillType = value.FormBack.FillType
                End With
                Dim aBtns As New FillColorNoMouseManager
                With aBtns
                    .FillColorA = value.ButtonsBack.FillColorA
                    .FillColorB = value.ButtonsBack.FillColorB
                    .FillColorC = value.ButtonsBack.FillColorC
                    .FillType = value.ButtonsBack.FillType
                End With

                With value
                    Dim aBtnsBak As Color = .FlatButtonsBack
                    Dim aFltBTnsBak As Color = .FlatButtonBack
                    Dim aFlatBTnsBakBtn As Color = .FlatButtonBorder

                    ' The description becomes "Custom" or "Custom:" followed by the given text;
                    ' "Night" becomes "Custom:Night".
                    Custom_v = New ThemeBase(aFrm, aBtns, aBtnsBak, aFltBTnsBak, aFlatBTnsBakBtn, "Custom" + _
                                             IIf(IsEmpty(value.Description), "", ":" & value.Description))
                End With
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Shared flat-button colours, set once from the [Default] class when this class is first used.
    ''' Assigning them changes only these fields, not any ThemeBase.
    ''' </summary>
    Public NotInheritable Class FlatButtons
        ''' <summary>
        ''' [Default] here names the sibling class further down, not Themes.Default.
        ''' </summary>
        Private Shared Back_v As Color = [Default].FlatButtonsBack
        Private Shared ButtonBack_v As Color = [Default].FlatButtonBack
        Private Shared ButtonBorder_v As Color = [Default].FlatButtonBorder

        Public Shared Property Back() As Color
            Get
                Return Back_v
            End Get
            Set(ByVal value As Color)
                Back_v = value
            End Set
        End Property
        Public Shared Property ButtonBack() As Color
            Get
                Return ButtonBack_v
            End Get
            Set(ByVal value As Color)
                ButtonBack_v = value
            End Set
        End Property
        Public Shared Property ButtonBorder() As Color
            Get
                Return ButtonBorder_v
            End Get
            Set(ByVal value As Color)
                ButtonBorder_v = value
            End Set
        End Property

    End Class
    ''' <summary>
    ''' Shared login form and button fills, starting from the [Default] class and replaceable by
    ''' assignment.
    ''' </summary>
    Public NotInheritable Class [Login]
        Private Shared FormBack_v As FillColorNoMouseManager = [Default].FormBack
        Private Shared ButtonsBack_v As FillColorNoMouseManager = [Default].ButtonsBack

        Public Shared Property FormBack() As FillColorNoMouseManager
            Get
                Return FormBack_v
            End Get
            Set(ByVal value As FillColorNoMouseManager)
                FormBack_v = value
            End Set
        End Property
        Public Shared Property ButtonsBack() As FillColorNoMouseManager
            Get
                Return ButtonsBack_v
            End Get
            Set(ByVal value As FillColorNoMouseManager)
                ButtonsBack_v = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Has no access modifier, so it is Friend to the assembly. FormBack and ButtonsBack build a
    ''' new fill on every read, so the values returned here never change. Themes.Default wraps them
    ''' in a ThemeBase for use by the rest of the program.
    ''' </summary>
    NotInheritable Class [Default]
        Public Shared ReadOnly Property FormBack() As FillColorNoMouseManager
            Get
                Dim a As New FillColorNoMouseManager
                With a
                    .FillColorA = Color.PaleGoldenrod
                    .FillColorB = Color.ForestGreen
                    .FillColorC = Color.White
                    .FillType = eFillType.GradientLinear
                End With
                Return a
            End Get
        End Property
        Public Shared ReadOnly Property ButtonsBack() As FillColorNoMouseManager
            Get
                Dim a As New FillColorNoMouseManager
                With a
                    .FillColorA = Color.SeaGreen
                    .FillColorB = Color.SeaGreen
                    .FillColorC = Color.DarkSeaGreen
                    .FillType = eFillType.GradientLinear
                End With
                Return a
            End Get
        End Property
        Public Shared ReadOnly Property FlatButtonsBack() As Color
            Get
                Return Color.DarkSeaGreen
            End Get
        End Property
        Public Shared ReadOnly Property FlatButtonBack() As Color
            Get
                Return Color.PaleGreen
            End Get
        End Property
        Public Shared ReadOnly Property FlatButtonBorder() As Color
            Get
                Return Color.Green
            End Get
        End Property

    End Class

End Namespace
