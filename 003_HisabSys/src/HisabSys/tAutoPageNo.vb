' Plain settings object for automatic page numbering; each property reads and writes one backing
' field with no checks or side effects, so whatever is stored, such as a negative offset or an
' empty prefix, is passed on unchanged to the code that reads it.
Namespace HisabSys
Public Class tAutoPageNo
    'HISAB V. 3.1.41 2k11july.01
    Private SwithOn_v As Boolean = True
    Private Prefix_v As String = ""
    Private Align_v As eAutoPgnoAlign = eAutoPgnoAlign.TopRight
    Private Color_v As Color = Color.Empty
    Private SkipPage1_v As Boolean = False
    ''' <summary>
    ''' AdjustY reads and writes this field; offsets are plain integers with no range.
    ''' </summary>
    Private AdjusY_v As Integer = 0
    Private AdjustX_v As Integer = 0
    Private Style_v As FontStyle = FontStyle.Regular
    '===============================================================================
    Public Property SwithOn() As Boolean
        Get
            Return SwithOn_v
        End Get
        Set(ByVal SwithOn As Boolean)
            SwithOn_v = SwithOn
        End Set
    End Property
    '===============================================================================
    Public Property Prefix() As String
        Get
            Return Prefix_v
        End Get
        Set(ByVal Prefix As String)
            Prefix_v = Prefix
        End Set
    End Property
    '===============================================================================
    Public Property Align() As eAutoPgnoAlign
        Get
            Return Align_v
        End Get
        Set(ByVal Align As eAutoPgnoAlign)
            Align_v = Align
        End Set
    End Property
    '===============================================================================
    Public Property Color() As Color
        Get
            Return Color_v
        End Get
        Set(ByVal Color As Color)
            Color_v = Color
        End Set
    End Property
    '===============================================================================
    Public Property SkipPage1() As Boolean
        Get
            Return SkipPage1_v
        End Get
        Set(ByVal SkipPage1 As Boolean)
            SkipPage1_v = SkipPage1
        End Set
    End Property
    '===============================================================================
    Public Property AdjustY() As Integer
        Get
            Return AdjusY_v
        End Get

        Set(ByVal AdjustY As Integer)
            AdjusY_v = AdjustY
        End Set
    End Property
    '===============================================================================
    Public Property AdjustX() As Integer
        Get
            Return AdjustX_v
        End Get

        Set(ByVal AdjustX As Integer)
            AdjustX_v = AdjustX
        End Set
    End Property
    '===============================================================================
    Public Property Style() As FontStyle
        Get
            Return Style_v
        End Get
        Set(ByVal Style As FontStyle)
            Style_v = Style
        End Set
    End Property
End Class
End Namespace
