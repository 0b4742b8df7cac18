Imports System.Drawing
Imports System.Globalization
Imports System.Runtime.CompilerServices

Namespace HisabSys
''' <summary>
''' Shared helpers that the framework and the program call by bare name or as ModuleSystem.X:
''' emptiness and range tests, text helpers, colour shades and the wait message of long jobs.
''' Most pass on to the oLIB classes that hold the work.
''' </summary>
Public Module ModuleSystem

    ''' <summary>
    ''' The last message a long job (export, script, documentation) left for the user.
    ''' </summary>
    Public WAIT_MSG As String = ""

    ''' <summary>
    ''' True for Nothing, DBNull, and a string that is empty or only spaces.
    ''' </summary>
    Public Function IsEmpty(ByVal value As Object) As Boolean
        If value Is Nothing OrElse IsDBNull(value) Then Return True
        If TypeOf value Is String Then Return CStr(value).Trim.Length = 0
        Return False
    End Function

    <Extension()>
    Public Function IsEmpty(ByVal txt As String) As Boolean
        Return txt Is Nothing OrElse txt.Trim.Length = 0
    End Function

    Public Function Between(ByVal value As Object, ByVal lowest As Object, ByVal highest As Object) As Boolean
        Return value >= lowest AndAlso value <= highest
    End Function

    Public Function AddBs(ByVal cPath As String) As String
        Return oLIB.AddBs(cPath)
    End Function

    <Extension()>
    Public Function ToSave(ByVal txt As String) As String
        Return oLIB.Strings.ToSave(txt)
    End Function

    ''' <summary>
    ''' The date as a literal of the database type's SQL (see oLIB.Dates.ToSave).
    ''' </summary>
    <Extension()>
    Public Function ToSave(ByVal dt As Date, Optional ByVal dbTyp As eDataBaseTyp = eDataBaseTyp.MDB) As String
        Return oLIB.Dates.ToSave(dt, dbTyp)
    End Function

    <Extension()>
    Public Function ToSaveSql(ByVal dt As Date) As String
        Return oLIB.Dates.ToSaveSql(dt)
    End Function

    <Extension()>
    Public Function ToSaveSql(ByVal cDt As String) As String
        Return oLIB.Dates.ToSave(cDt, eDataBaseTyp.SQLServer)
    End Function

    <Extension()>
    Public Function IsNullDate(ByVal dt As Date) As Boolean
        Return oLIB.Dates.IsNullDate(dt)
    End Function

    ''' <summary>
    ''' The text as a VB string literal, inner quotes doubled: ab"c gives "ab""c".
    ''' </summary>
    Public Function ToQuote(ByVal txt As String) As String
        Return oLIB.DOUBLE_QUT & If(txt, "").Replace(oLIB.DOUBLE_QUT, oLIB.DOUBLE_QUT & oLIB.DOUBLE_QUT) & oLIB.DOUBLE_QUT
    End Function

    ''' <summary>
    ''' The colour as VB source text, Color.FromArgb(a, r, g, b).
    ''' </summary>
    Public Function ToCode(ByVal colo As Color) As String
        Return "Color.FromArgb(" & colo.A.ToString & ", " & colo.R.ToString & ", " & colo.G.ToString & ", " & colo.B.ToString & ")"
    End Function

    Public Function Replicate(ByVal txt As String, ByVal n As Integer) As String
        Return oLIB.Strings.Replicate(txt, n)
    End Function

    <Extension()>
    Public Function Left(ByVal txt As String, ByVal n As Integer) As String
        Return oLIB.Strings.Left(txt, n)
    End Function

    Public Function Right(ByVal txt As String, ByVal n As Integer) As String
        Return oLIB.Strings.Right(txt, n)
    End Function

    Public Function ToProper(ByVal txt As String) As String
        Return oLIB.Strings.ToProper(txt)
    End Function

    ''' <summary>
    ''' The number in Indian grouping with deciPlace decimals: 1234567.5 gives 12,34,567.50.
    ''' </summary>
    Public Function Indian(ByVal no As Decimal, Optional ByVal deciPlace As Integer = 2) As String
        Dim fixedText As String = Math.Round(no, deciPlace, MidpointRounding.AwayFromZero).ToString("F" & deciPlace.ToString, CultureInfo.InvariantCulture)
        ' Parsed back so the Decimal keeps exactly deciPlace decimals (2.5 becomes 2.50).
        Return oLIB.Numbers.FormatToIndianNotation(Decimal.Parse(fixedText, CultureInfo.InvariantCulture))
    End Function

    ''' <summary>
    ''' The colour with its alpha (opacity) replaced.
    ''' </summary>
    Public Function Alpha(ByVal colo As Color, ByVal a As Byte) As Color
        Return Color.FromArgb(a, colo)
    End Function

    ''' <summary>
    ''' A colour that is set: not Color.Empty.
    ''' </summary>
    Public Function IsValidColor(ByVal colo As Color) As Boolean
        Return Not colo.IsEmpty
    End Function

    <Extension()>
    Public Function ToRectangle(ByVal rect As RectangleF) As Rectangle
        Return Rectangle.Round(rect)
    End Function

    ''' <summary>
    ''' Adds degree to each channel: negative darkens, positive lightens.
    ''' </summary>
    Public Function Dimmer(ByVal colo As Color, ByVal degree As Integer) As Color
        Return TheColo.DimTheColor(colo, degree)
    End Function

    Public Function ToGrayScale(ByVal colo As Color) As Color
        Return TheColo.GrayTheColor(colo)
    End Function

    ''' <summary>
    ''' Moves each channel percent of the way to white (100 gives white).
    ''' </summary>
    Public Function LighterColor(ByVal colo As Color, ByVal percent As Single) As Color
        Return TheColo.Brighten(colo, percent / 100.0F)
    End Function

    ''' <summary>
    ''' Moves each channel percent of the way to black (100 gives black).
    ''' </summary>
    Public Function DarkerColor(ByVal colo As Color, ByVal percent As Single) As Color
        Dim f As Single = 1.0F - Math.Max(Math.Min(percent, 100.0F), 0.0F) / 100.0F
        Return Color.FromArgb(colo.A, CInt(Fix(colo.R * f)), CInt(Fix(colo.G * f)), CInt(Fix(colo.B * f)))
    End Function

End Module
End Namespace
