' Stands in for DevExpress (DevExpress.Utils): appearance, format and option values used by the HisabGST forms.
Imports System.ComponentModel

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    ''' <summary>
    ''' This stub has only None and Numeric, while DevExpress's FormatType also has DateTime and
    ''' Custom, so a date format has no type to select here.
    ''' </summary>
    Public Enum FormatType
        None = 0
        Numeric = 1
    End Enum

    ''' <summary>Format applied to a value before it is shown (FormatString such as "N2").</summary>
    Public Class FormatInfo
        Public Event Changed As EventHandler
        Private _formatString As String = ""
        Private _formatType As FormatType = FormatType.None

        Public Property FormatString As String
            Get
                Return _formatString
            End Get
            Set(value As String)
                _formatString = If(value, "")
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property FormatType As FormatType
            Get
                Return _formatType
            End Get
            Set(value As FormatType)
                _formatType = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The text of a value under this format.</summary>
        Friend Function GetDisplayText(value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If _formatType = FormatType.Numeric AndAlso _formatString.Length > 0 AndAlso TypeOf value Is IFormattable Then
                If _formatString.Contains("{") Then Return String.Format(_formatString, value)
                Return DirectCast(value, IFormattable).ToString(_formatString, Nothing)
            End If
            Return value.ToString()
        End Function
    End Class

    Public Class AppearanceOptions
        Public Event Changed As EventHandler
        Private _useFont, _useBackColor, _useForeColor, _useBorderColor As Boolean

        Public Property UseFont As Boolean
            Get
                Return _useFont
            End Get
            Set(value As Boolean)
                _useFont = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property UseBackColor As Boolean
            Get
                Return _useBackColor
            End Get
            Set(value As Boolean)
                _useBackColor = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property UseForeColor As Boolean
            Get
                Return _useForeColor
            End Get
            Set(value As Boolean)
                _useForeColor = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property UseBorderColor As Boolean
            Get
                Return _useBorderColor
            End Get
            Set(value As Boolean)
                _useBorderColor = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    ''' <summary>Colours and font of one part of a control; Changed tells the owner to apply them.</summary>
    Public Class AppearanceObject
        Public Event Changed As EventHandler
        Private _backColor, _backColor2, _foreColor, _borderColor As Color
        Private _font As Font
        Private WithEvents _options As New AppearanceOptions

        Public ReadOnly Property Options As AppearanceOptions
            Get
                Return _options
            End Get
        End Property

        ''' <summary>
        ''' Setting BackColor, ForeColor, BorderColor or Font leaves the matching Options flag
        ''' unchanged in this stub, unlike DevExpress, which turns that Use option on. ApplyTo
        ''' ignores the Use flags and applies any colour that is not empty and any font that is set.
        ''' </summary>
        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                OnChanged()
            End Set
        End Property

        ''' <summary>Second colour of a gradient; the WinForms controls paint the first colour only.</summary>
        Public Property BackColor2 As Color
            Get
                Return _backColor2
            End Get
            Set(value As Color)
                _backColor2 = value
                OnChanged()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value
                OnChanged()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value
                OnChanged()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                OnChanged()
            End Set
        End Property

        Private Sub OnChanged() Handles _options.Changed
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Writes the colours and font that are set into a WinForms cell style.</summary>
        Friend Sub ApplyTo(style As DataGridViewCellStyle, Optional selection As Boolean = False)
            If Not _backColor.IsEmpty Then
                If selection Then style.SelectionBackColor = _backColor Else style.BackColor = _backColor
            End If
            If Not _foreColor.IsEmpty Then
                If selection Then style.SelectionForeColor = _foreColor Else style.ForeColor = _foreColor
            End If
            If _font IsNot Nothing Then style.Font = _font
        End Sub

        ''' <summary>Writes the colours and font that are set into a control.</summary>
        Friend Sub ApplyTo(ctl As Control)
            If Not _backColor.IsEmpty Then ctl.BackColor = _backColor
            If Not _foreColor.IsEmpty Then ctl.ForeColor = _foreColor
            If _font IsNot Nothing Then ctl.Font = _font
        End Sub
    End Class

End Namespace
