' Describes a hatch fill for the list view printer and builds the brush on request through
' IBrushData.GetBrush. The three properties are plain storage with no validation. The defaults
' give a Cross hatch in Aqua over AliceBlue.
Namespace HisabSys.ListViewPrinter

Public Class HatchBrushData
    Implements IBrushData

    Private backgroundColor_Renamed As Color = Color.AliceBlue
    Private foregroundColor_Renamed As Color = Color.Aqua
    Private hatchStyle_Renamed As System.Drawing.Drawing2D.HatchStyle = System.Drawing.Drawing2D.HatchStyle.Cross

    ''' <summary>
    ''' Each call returns a new HatchBrush built from the current properties, so later property
    ''' changes do not affect brushes already handed out, and the caller must dispose each one.
    ''' </summary>
    Public Function GetBrush() As Brush Implements IBrushData.GetBrush
        Return New System.Drawing.Drawing2D.HatchBrush(HatchStyle, ForegroundColor, BackgroundColor)
    End Function

    Public Property BackgroundColor() As Color
        Get
            Return backgroundColor_Renamed
        End Get
        Set(ByVal Value As Color)
            Me.backgroundColor_Renamed = Value
        End Set
    End Property

    Public Property ForegroundColor() As Color
        Get
            Return foregroundColor_Renamed
        End Get
        Set(ByVal Value As Color)
            Me.foregroundColor_Renamed = Value
        End Set
    End Property

    Public Property HatchStyle() As System.Drawing.Drawing2D.HatchStyle
        Get
            Return hatchStyle_Renamed
        End Get
        Set(ByVal Value As System.Drawing.Drawing2D.HatchStyle)
            Me.hatchStyle_Renamed = Value
        End Set
    End Property
End Class

End Namespace
