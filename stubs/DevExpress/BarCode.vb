' Stands in for DevExpress (DevExpress.XtraPrinting.BarCode, DevExpress.XtraEditors.BarCodeControl,
' DevExpress.XtraReports.UI.XRBarCode): QR and Code 128 symbols encoded by ZXing.Net and drawn with GDI+.
Imports DevExpress.XtraPrinting.BarCode
Imports ZXing
Imports ZXing.Common

Namespace DevExpress.XtraPrinting.BarCode

    Public Enum QRCodeErrorCorrectionLevel
        L = 0
        M = 1
        Q = 2
        H = 3
    End Enum

    ''' <summary>
    ''' Only automatic sizing and version 1 exist here, whereas the library's enum goes up to
    ''' Version40, so no other fixed symbol size can be requested.
    ''' </summary>
    Public Enum QRCodeVersion
        AutoVersion = 0
        [Auto] = 0
        Version1 = 1
    End Enum

    ''' <summary>Requested data mode; ZXing picks the mode that fits the text, so a QR code reads the same text either way.</summary>
    Public Enum QRCodeCompactionMode
        AlphaNumeric = 0
        Numeric = 1
        [Byte] = 2
    End Enum

    ''' <summary>
    ''' Automatic is the only charset here, whereas the library also has fixed A, B and C charsets,
    ''' and Encode never reads CharacterSet anyway.
    ''' </summary>
    Public Enum Code128Charset
        CharsetAuto = 0
    End Enum

    ''' <summary>The kind of bar code that a bar code control draws.</summary>
    Public MustInherit Class BarCodeGeneratorBase
        ''' <summary>The modules of the symbol for the text: a square matrix for 2D codes, one row for 1D codes.</summary>
        Friend MustOverride Function Encode(text As String) As BitMatrix

        Friend MustOverride ReadOnly Property IsTwoDimensional As Boolean
    End Class

    Public Class QRCodeGenerator
        Inherits BarCodeGeneratorBase

        Public Property CompactionMode As QRCodeCompactionMode = QRCodeCompactionMode.AlphaNumeric
        Public Property ErrorCorrectionLevel As QRCodeErrorCorrectionLevel = QRCodeErrorCorrectionLevel.L
        Public Property Version As QRCodeVersion = QRCodeVersion.AutoVersion

        Friend Overrides ReadOnly Property IsTwoDimensional As Boolean
            Get
                Return True
            End Get
        End Property

        Friend Overrides Function Encode(text As String) As BitMatrix
            Dim hints As New Dictionary(Of EncodeHintType, Object)
            hints(EncodeHintType.MARGIN) = 0
            hints(EncodeHintType.CHARACTER_SET) = "UTF-8"
            Select Case ErrorCorrectionLevel
                Case QRCodeErrorCorrectionLevel.M
                    hints(EncodeHintType.ERROR_CORRECTION) = ZXing.QrCode.Internal.ErrorCorrectionLevel.M
                Case QRCodeErrorCorrectionLevel.Q
                    hints(EncodeHintType.ERROR_CORRECTION) = ZXing.QrCode.Internal.ErrorCorrectionLevel.Q
                Case QRCodeErrorCorrectionLevel.H
                    hints(EncodeHintType.ERROR_CORRECTION) = ZXing.QrCode.Internal.ErrorCorrectionLevel.H
                Case Else
                    hints(EncodeHintType.ERROR_CORRECTION) = ZXing.QrCode.Internal.ErrorCorrectionLevel.L
            End Select
            If Version <> QRCodeVersion.AutoVersion Then hints(EncodeHintType.QR_VERSION) = CInt(Version)
            Return New ZXing.QrCode.QRCodeWriter().encode(text, BarcodeFormat.QR_CODE, 0, 0, hints)
        End Function
    End Class

    Public Class Code128Generator
        Inherits BarCodeGeneratorBase

        Public Property CharacterSet As Code128Charset = Code128Charset.CharsetAuto

        Friend Overrides ReadOnly Property IsTwoDimensional As Boolean
            Get
                Return False
            End Get
        End Property

        Friend Overrides Function Encode(text As String) As BitMatrix
            Dim hints As New Dictionary(Of EncodeHintType, Object)
            hints(EncodeHintType.MARGIN) = 0
            Return New ZXing.OneD.Code128Writer().encode(text, BarcodeFormat.CODE_128, 0, 0, hints)
        End Function
    End Class

    ''' <summary>Draws the symbol of a text into a rectangle, with the text under it when asked.</summary>
    Friend Module BarCodePainter
        Friend Sub Paint(g As Graphics, bounds As Rectangle, symbology As BarCodeGeneratorBase, text As String, autoModule As Boolean, showText As Boolean, font As Font, foreColor As Color)
            If symbology Is Nothing OrElse String.IsNullOrEmpty(text) Then Return
            Dim matrix As BitMatrix
            Try
                matrix = symbology.Encode(text)
            Catch ex As Exception
                TextRenderer.DrawText(g, ex.Message, font, bounds, Color.Red, TextFormatFlags.WordBreak)
                Return
            End Try
            Dim area As Rectangle = bounds
            If showText Then
                Dim textHeight As Integer = TextRenderer.MeasureText(g, text, font, New Size(bounds.Width, 0), TextFormatFlags.WordBreak).Height
                area.Height = Math.Max(1, area.Height - textHeight)
                TextRenderer.DrawText(g, text, font, New Rectangle(bounds.Left, area.Bottom, bounds.Width, textHeight), foreColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.WordBreak)
            End If
            Using brush As New SolidBrush(foreColor)
                If symbology.IsTwoDimensional Then
                    Dim n As Integer = matrix.Width
                    Dim size As Single = If(autoModule, Math.Max(1, Math.Floor(Math.Min(area.Width, area.Height) / n)), 1)
                    Dim left As Single = area.Left + (area.Width - n * size) / 2
                    Dim top As Single = area.Top + (area.Height - n * size) / 2
                    For y As Integer = 0 To matrix.Height - 1
                        For x As Integer = 0 To n - 1
                            If matrix(x, y) Then g.FillRectangle(brush, left + x * size, top + y * size, size, size)
                        Next
                    Next
                Else
                    Dim n As Integer = matrix.Width
                    Dim size As Single = If(autoModule, CSng(area.Width / n), 1)
                    Dim left As Single = area.Left + (area.Width - n * size) / 2
                    For x As Integer = 0 To n - 1
                        If matrix(x, 0) Then g.FillRectangle(brush, left + x * size, area.Top, size, area.Height)
                    Next
                End If
            End Using
        End Sub
    End Module

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>A control that shows its Text as the bar code of its Symbology.</summary>
    Public Class BarCodeControl
        Inherits Control

        Private _symbology As BarCodeGeneratorBase
        Private _autoModule As Boolean
        Private _showText As Boolean = True

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            BackColor = Color.White
            ForeColor = Color.Black
        End Sub

        Public Property Symbology As BarCodeGeneratorBase
            Get
                Return _symbology
            End Get
            Set(value As BarCodeGeneratorBase)
                _symbology = value
                Invalidate()
            End Set
        End Property

        Public Property AutoModule As Boolean
            Get
                Return _autoModule
            End Get
            Set(value As Boolean)
                _autoModule = value
                Invalidate()
            End Set
        End Property

        Public Property ShowText As Boolean
            Get
                Return _showText
            End Get
            Set(value As Boolean)
                _showText = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The bar code as drawn in the control, as an image of the control's size.</summary>
        Public Function ExportToImage() As Image
            Dim bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(BackColor)
                BarCodePainter.Paint(g, CodeBounds(), _symbology, Text, _autoModule, _showText, Font, ForeColor)
            End Using
            Return bmp
        End Function

        Private Function CodeBounds() As Rectangle
            Dim r As Rectangle = ClientRectangle
            Return New Rectangle(r.Left + Padding.Left, r.Top + Padding.Top, Math.Max(1, r.Width - Padding.Horizontal), Math.Max(1, r.Height - Padding.Vertical))
        End Function

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            BarCodePainter.Paint(e.Graphics, CodeBounds(), _symbology, Text, _autoModule, _showText, Font, ForeColor)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraReports.UI

    ''' <summary>A bar code placed on a report: its text, symbology and size.</summary>
    Public Class XRBarCode
        ''' <summary>
        ''' Holds plain values only, whereas the library's XRBarCode is a report control that lays
        ''' itself out and draws its symbol, and nothing here paints or places the bar code.
        ''' </summary>
        Public Property Symbology As BarCodeGeneratorBase
        Public Property Text As String = ""
        Public Property Width As Single
        Public Property Height As Single
        Public Property AutoModule As Boolean
    End Class

End Namespace
