' Gives the rest of the program static access to the current company's info and applies wall
' colours and wallpaper through SystemData. The two wall properties are getters with side effects:
' reading one pushes the given value into SystemData and hands the same value back.
Namespace HisabSys.BusinessData
Public Class Options
    '===============================================================================
    Public Shared ReadOnly Property Company() As sCompany
        Get
            Return SystemData.Company.Master.Info
        End Get
    End Property
    '===============================================================================
    Public Shared ReadOnly Property WallBackColor(ByVal backColor As tWallColor) As tWallColor
        Get
            If SystemData.WallColors.BackPanel IsNot Nothing Then
                Dim wallFill As New FillColorNoMouseManager()
                With wallFill
                    .FillType = backColor.FillType
                    .FillTypeLinear = backColor.FillTypeLinear
                    .FillColor = backColor.FillColor
                    .FillColorA = backColor.FillColorA
                    .FillColorB = backColor.FillColorB
                    .FillColorC = backColor.FillColorC
                End With
                SystemData.WallColors.BackPanel.BackColor = backColor.FillColor
                SystemData.WallColors.SetColors(wallFill)
            End If
            Return backColor
        End Get
    End Property
    '===============================================================================
    Public Shared ReadOnly Property WallPaper(ByVal backPic As tWallPaper) As tWallPaper
        Get
            SystemData.WallPaper.SetNew(backPic)
            Return backPic
        End Get
    End Property
End Class
End Namespace
