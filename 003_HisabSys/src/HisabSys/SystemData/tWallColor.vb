Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace HisabSys
''' <summary>
''' One set of wall colours of a company: the fill type, the linear mode and the four colours,
''' kept as ARGB values. A new one holds no colours (IsEmpty).
''' </summary>
Public Class tWallColor
    Public Property CoCode As String = ""
    Public Property FillType As eFillType = eFillType.Solid
    Public Property FillTypeLinear As LinearGradientMode = LinearGradientMode.Horizontal
    Public Property FillColor As Color = Color.Empty
    Public Property FillColorA As Color = Color.Empty
    Public Property FillColorB As Color = Color.Empty
    Public Property FillColorC As Color = Color.Empty

    Public Sub New()
    End Sub

    Public Sub New(ByVal fillTyp As Integer, ByVal fillTypLinear As Integer, ByVal colo As Integer, ByVal coloA As Integer, ByVal coloB As Integer, ByVal coloC As Integer)
        Me.New("", fillTyp, fillTypLinear, colo, coloA, coloB, coloC)
    End Sub

    Public Sub New(ByVal coCode As String, ByVal fillTyp As Integer, ByVal fillTypLinear As Integer, ByVal colo As Integer, ByVal coloA As Integer, ByVal coloB As Integer, ByVal coloC As Integer)
        Me.CoCode = coCode
        Me.FillType = CType(fillTyp, eFillType)
        Me.FillTypeLinear = CType(fillTypLinear, LinearGradientMode)
        Me.FillColor = Color.FromArgb(colo)
        Me.FillColorA = Color.FromArgb(coloA)
        Me.FillColorB = Color.FromArgb(coloB)
        Me.FillColorC = Color.FromArgb(coloC)
    End Sub

    ''' <summary>
    ''' True when none of the four colours is set (each ARGB value is 0).
    ''' </summary>
    Public ReadOnly Property IsEmpty As Boolean
        Get
            Return FillColor.ToArgb = 0 AndAlso FillColorA.ToArgb = 0 AndAlso FillColorB.ToArgb = 0 AndAlso FillColorC.ToArgb = 0
        End Get
    End Property

    Public ReadOnly Property IsNoColor As Boolean
        Get
            Return IsEmpty
        End Get
    End Property

    Public Function ToFillColor() As FillColorNoMouseManager
        Dim a As New FillColorNoMouseManager
        With a
            .FillType = FillType
            .FillTypeLinear = FillTypeLinear
            .FillColor = FillColor
            .FillColorA = FillColorA
            .FillColorB = FillColorB
            .FillColorC = FillColorC
        End With
        Return a
    End Function

    ''' <summary>
    ''' Takes the default wall colours (SystemData.WallColors.Default).
    ''' </summary>
    Public Sub ToDefault()
        Dim d As FillColorNoMouseManager = SystemData.WallColors.Default
        FillType = d.FillType
        FillTypeLinear = d.FillTypeLinear
        FillColor = d.FillColor
        FillColorA = d.FillColorA
        FillColorB = d.FillColorB
        FillColorC = d.FillColorC
    End Sub

    ''' <summary>
    ''' Puts the colour into the slot that coloSet names.
    ''' </summary>
    Public Sub ToColor(ByVal colo As Color, ByVal coloSet As eWallColorSet)
        Select Case coloSet
            Case eWallColorSet.FillColor
                FillColor = colo
            Case eWallColorSet.FillColorA
                FillColorA = colo
            Case eWallColorSet.FillColorB
                FillColorB = colo
            Case eWallColorSet.FillColorC
                FillColorC = colo
        End Select
    End Sub

    Public Sub CloneFrom(ByVal source As tWallColor)
        If source Is Nothing Then Return
        CoCode = source.CoCode
        FillType = source.FillType
        FillTypeLinear = source.FillTypeLinear
        FillColor = source.FillColor
        FillColorA = source.FillColorA
        FillColorB = source.FillColorB
        FillColorC = source.FillColorC
    End Sub
End Class

''' <summary>
''' The wallpaper of a company: the picture file and its position.
''' </summary>
Public Class tWallPaper
    Public Property CoCode As String = ""
    Public Property PictureFileName As String = ""
    Public Property WallPaperPosition As eWallpaperPosition = eWallpaperPosition.Stretch

    Public Sub New()
    End Sub

    Public Sub New(ByVal coCode As String, ByVal picFileName As String, ByVal position As Integer)
        Me.CoCode = coCode
        Me.PictureFileName = picFileName
        Me.WallPaperPosition = CType(position, eWallpaperPosition)
    End Sub
End Class
End Namespace
