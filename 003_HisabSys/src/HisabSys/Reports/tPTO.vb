' Holds the settings for the P.T.O. marker a report prints: its text, horizontal alignment and
' font style. They default to "P.T.O.", right-aligned and italic. Align and Style simply store and
' return their values, and only Text applies a fallback when read.
Namespace HisabSys.Reports
    ''' <summary>
    ''' Class of Settings or constants for Reports.
    ''' </summary>
    ''' <remarks>
    ''' Report Setup information saved Tbl_Reporter
    ''' </remarks>
    Public Class tPTO
        Private PTOText_v As String = "P.T.O."
        Private PTOAlign_v As System.Windows.Forms.HorizontalAlignment = Windows.Forms.HorizontalAlignment.Right
        Private PTOStyle_v As System.Drawing.FontStyle = Drawing.FontStyle.Italic
        '
        Public Property Text As String
            Get
                ' The setter stores any value as given, but whenever ModuleSystem.IsEmpty judges
                ' the stored text empty, the getter returns the default "P.T.O." instead, so an
                ' empty setting reads back as the default.
                If ModuleSystem.IsEmpty(PTOText_v) Then _
                Return "P.T.O."
                Return PTOText_v
            End Get
            Set(ByVal value As String)
                PTOText_v = value
            End Set
        End Property
        '
        Public Property Align As Windows.Forms.HorizontalAlignment
            Get
                Return PTOAlign_v
            End Get
            Set(ByVal value As Windows.Forms.HorizontalAlignment)
                PTOAlign_v = value
            End Set
        End Property
        '
        Public Property Style As System.Drawing.FontStyle
            Get
                Return PTOStyle_v
            End Get
            Set(ByVal value As System.Drawing.FontStyle)
                PTOStyle_v = value
            End Set
        End Property

    End Class
End Namespace
