' Opens a lookup list for a SQL query and returns what the user picked, set up through shared
' display settings. A caller sets Title2, CaptionList, WidthList, WindowSize, HighlighterColor,
' HighlighterCustom and FontSize, then calls Show for one choice or ShowMulti for several. The
' private builder copies those settings into a new tLOOKList, shows it and returns its result as
' Object. Once the form returns, SetDefault clears every setting, so settings apply to one lookup
' only and must be set again before each call. Because the settings are Shared, all callers in the
' process see the same values.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports HisabSys.oLIB.Dialogs

Namespace HisabSys.ZENVAREX.Dialogs
Public NotInheritable Class LookList
    Private Shared Title2_v As String = ""
    <DefaultValue("")> _
    Public Shared Property Title2() As String
        Get
            Return Title2_v
        End Get
        Set(ByVal value As String)
            Title2_v = value
        End Set
    End Property


    Private Shared CaptionList_v As String = ""
    <DefaultValue("")> _
    Public Shared Property CaptionList() As String
        Get
            Return CaptionList_v
        End Get
        Set(ByVal value As String)
            CaptionList_v = value
        End Set
    End Property

    Private Shared WidthList_v As String = ""
    <DefaultValue("")> _
    Public Shared Property WidthList() As String
        Get
            Return WidthList_v
        End Get
        Set(ByVal value As String)
            WidthList_v = value
        End Set
    End Property


    Private Shared WindowSize_v As System.Drawing.Size = System.Drawing.Size.Empty
    <DefaultValue(GetType(System.Drawing.Size), "0,0")> _
    Public Shared Property WindowSize() As System.Drawing.Size
        Get
            Return WindowSize_v
        End Get
        Set(ByVal value As System.Drawing.Size)
            WindowSize_v = value
        End Set
    End Property


    ''' <summary>
    ''' Starts as LightBlue, but SetDefault sets it to Empty. From the first lookup on, the form
    ''' keeps its own highlighter colour unless the caller sets one before each call.
    ''' </summary>
    Private Shared HighlighterColor_v As System.Drawing.Color = System.Drawing.Color.LightBlue
    <DefaultValue(GetType(System.Drawing.Color), "Empty")> _
    Public Shared Property HighlighterColor() As System.Drawing.Color
        Get
            Return HighlighterColor_v
        End Get
        Set(ByVal value As System.Drawing.Color)
            HighlighterColor_v = value
        End Set
    End Property


    Private Shared HighlighterCustom_v As Boolean = True
    <DefaultValue(True)> _
    Public Shared Property HighlighterCustom() As Boolean
        Get
            Return HighlighterCustom_v
        End Get
        Set(ByVal value As Boolean)
            HighlighterCustom_v = value
        End Set
    End Property


    Private Shared FontSize_v As Single = 0
    <DefaultValue(GetType(Single), "0")> _
    Public Shared Property FontSize() As Single
        Get
            Return FontSize_v
        End Get
        Set(ByVal value As Single)
            FontSize_v = value
        End Set
    End Property

    ''' <summary>
    ''' Puts every setting back to the value its DefaultValue attribute declares, so
    ''' HighlighterColor ends up Empty rather than the LightBlue it starts with.
    ''' </summary>
    Private Shared Sub SetDefault()
        Title2 = ""
        CaptionList = ""
        WidthList = ""
        WindowSize = System.Drawing.Size.Empty
        HighlighterColor = System.Drawing.Color.Empty
        FontSize = 0
        HighlighterCustom = True
    End Sub
    ''' <summary>
    ''' The default of 5 for DistantAt never applies, since Show always passes its own value, which
    ''' defaults to 3.
    ''' </summary>
    Private Shared Function GetLOOK_List( _
        ByVal cSql As String, _
        ByVal idCol As Integer, _
        Optional ByVal title As String = "", _
        Optional ByRef DisplayAt As Control = Nothing, _
        Optional ByVal DistantAt As Integer = 5 _
        ) As Object

        Dim form As tLOOKList = New tLOOKList
        form.Title = title
        form.Title2 = Title2
        form.Sql = cSql
        form.IdColumn = idCol
        form.WindowSize = WindowSize
        form.CaptionList = CaptionList
        form.WidthList = WidthList
        form.FontSize = FontSize
        form.HighlighterCustom = HighlighterCustom
        ' Empty means no colour was chosen, so the form's own HighlighterColor is left as it is.
        If HighlighterColor <> System.Drawing.Color.Empty Then
            form.HighlighterColor = HighlighterColor
        End If
        ' Called only on the single-choice path, before the position is set and the list is shown.
        oLIB.Systems.AtivateLastForm()

        form.DisplayAt = DisplayAt
        form.DistanceAt = DistantAt

        ' If DisplayList throws, SetDefault below is skipped and this call's settings carry over
        ' into the next lookup.
        Dim cRes As Object = form.DisplayList()
        form = Nothing
        SetDefault()
        Return cRes

    End Function

    Public Overloads Shared Function Show( _
        ByVal cSql As String, _
        ByVal idCol As Integer, _
        Optional ByVal title As String = "", _
        Optional ByRef DisplayAt As Control = Nothing, _
        Optional ByVal DistantAt As Integer = 3 _
        ) As Object

        Return GetLOOK_List(cSql, idCol, title, DisplayAt, DistantAt)

    End Function

    Private Shared Function GetLOOK_List55( _
    ByVal cSql As String, _
    ByVal idCol As Integer, _
    Optional ByVal title As String = "", _
    Optional ByRef DisplayAt As Control = Nothing, _
    Optional ByVal DistantAt As Integer = 5 _
    ) As Object

        Dim loListAsl As New ArrayList
        Dim form As tLOOKList = New tLOOKList
        form.Title = title
        form.Title2 = Title2
        form.Sql = cSql
        form.IdColumn = idCol
        form.WindowSize = WindowSize
        form.CaptionList = CaptionList
        form.WidthList = WidthList
        form.FontSize = FontSize
        form.HighlighterCustom = HighlighterCustom
        If HighlighterColor <> System.Drawing.Color.Empty Then
            form.HighlighterColor = HighlighterColor
        End If

        form.DisplayAt = DisplayAt
        form.DistanceAt = DistantAt

        ' Unlike the single-choice path, no AtivateLastForm call comes before this; the settings
        ' are reset the same way afterwards.
        loListAsl = form.DisplayListMulti()
        form = Nothing
        SetDefault()
        Return loListAsl

    End Function

    Public Overloads Shared Function ShowMulti( _
        ByVal cSql As String, _
        ByVal idCol As Integer, _
        Optional ByVal title As String = "", _
        Optional ByRef DisplayAt As Control = Nothing, _
        Optional ByVal DistantAt As Integer = 3 _
    ) As Object
        Return GetLOOK_List55(cSql, idCol, title, DisplayAt, DistantAt)

    End Function


End Class
End Namespace
