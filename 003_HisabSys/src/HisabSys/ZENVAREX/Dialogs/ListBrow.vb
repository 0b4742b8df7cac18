' Holds shared, one-shot settings for a list-browse dialog and shows it. A caller sets the static
' properties (captions, widths, window size, font size, highlight colour, initial id) and then
' calls Show. GetLOOK_List copies those settings into a new tListBrow, displays it and returns its
' result, and SetDefault then resets all eight settings. Because the state is shared and static,
' settings apply only to the next call, and two callers preparing dialogs at once would overwrite
' each other's values.
Option Strict On

Imports System.ComponentModel

Namespace HisabSys.ZENVAREX.Dialogs
    Public NotInheritable Class ListBrow
        ''' <summary>
        ''' These initial values match both the DefaultValue attributes and what SetDefault restores
        ''' after each dialog.
        ''' </summary>
        Private Shared CaptionList_v As String = ""
        Private Shared WidthList_v As String = ""
        Private Shared WindowSize_v As Size = Size.Empty
        Private Shared HighlighterColor_v As Color = Color.Empty
        Private Shared CloseSupportForFilteredBlank_v As Boolean = False
        Private Shared FontSize_v As Single = 0.0!
        Private Shared BinarySearch_v As Boolean = False
        ''' <summary>
        ''' A value of -1 means no initial id has been requested.
        ''' </summary>
        Private Shared InitialId_v As Integer = -1

        <DefaultValue("")> _
        Public Shared Property CaptionList() As String
            Get
                Return CaptionList_v
            End Get
            Set(ByVal Value As String)
                CaptionList_v = Value
            End Set
        End Property
        <DefaultValue("")> _
        Public Shared Property WidthList() As String
            Get
                Return WidthList_v
            End Get
            Set(ByVal Value As String)
                WidthList_v = Value
            End Set
        End Property
        <DefaultValue(GetType(Size), "0,0")> _
        Public Shared Property WindowSize() As Size
            Get
                Return WindowSize_v
            End Get
            Set(ByVal Value As Size)
                WindowSize_v = Value
            End Set
        End Property
        <DefaultValue(GetType(Color), "Empty")> _
        Public Shared Property HighlighterColor() As Color
            Get
                Return HighlighterColor_v
            End Get
            Set(ByVal Value As Color)
                HighlighterColor_v = Value
            End Set
        End Property
        <DefaultValue(False)> _
        Public Shared Property CloseSupportForFilteredBlank() As Boolean
            Get
                Return CloseSupportForFilteredBlank_v
            End Get
            Set(ByVal Value As Boolean)
                CloseSupportForFilteredBlank_v = Value
            End Set
        End Property
        ''' <summary>
        ''' Restores every shared setting, including BinarySearch and CloseSupportForFilteredBlank,
        ''' which GetLOOK_List does not pass to tListBrow.
        ''' </summary>
        Private Shared Sub SetDefault()
            ListBrow.CaptionList = ""
            ListBrow.WidthList = ""
            ListBrow.WindowSize = Size.Empty
            ListBrow.HighlighterColor = Color.Empty
            ListBrow.CloseSupportForFilteredBlank = False
            ListBrow.BinarySearch = False
            InitialId_v = -1
            ListBrow.FontSize = 0.0!
        End Sub
        <DefaultValue(GetType(Single), "0")> _
        Public Shared Property FontSize() As Single
            Get
                Return FontSize_v
            End Get
            Set(ByVal Value As Single)
                FontSize_v = Value
            End Set
        End Property
        <DefaultValue(False)> _
        Public Shared Property BinarySearch() As Boolean
            Get
                Return BinarySearch_v
            End Get
            Set(ByVal Value As Boolean)
                BinarySearch_v = Value
            End Set
        End Property
        <DefaultValue(-1)> _
        Public Shared Property InitialId() As Integer
            Get
                Return InitialId_v
            End Get
            Set(ByVal Value As Integer)
                InitialId_v = Value
            End Set
        End Property

        ''' <summary>
        ''' Show List-browse window
        ''' </summary>
        ''' <param name="idFieldNm">The Id Field</param>
        ''' <param name="srchFieldNm">By default should be Id field for blank search</param>
        Private Shared Function GetLOOK_List(ByVal cSql As String, ByVal idFieldNm As String, ByVal srchFieldNm As String, Optional ByVal bMultiSelect As Boolean = False, Optional ByVal title As String = "", Optional ByRef DisplayAt As System.Windows.Forms.Control = Nothing, Optional ByVal DistantAt As Integer = 5) As Object
            ' Contains is a case-sensitive substring test. A failed check only shows a warning,
            ' and the dialog is still opened with that SQL.
            If cSql.Contains(idFieldNm) = False Then
                MessageBox.Show("The sql should contains the field : " + idFieldNm, "Wanring !")
            End If
            If cSql.Contains(srchFieldNm) = False Then
                MessageBox.Show("The sql should contains the field : " + srchFieldNm, "Wanring !")
            End If
            Dim oList As tListBrow = New tListBrow
            oList.Title = title
            oList.Sql = cSql
            oList.IdFieldNm = idFieldNm
            oList.WindowSize = ListBrow.WindowSize
            oList.CaptionList = ListBrow.CaptionList
            oList.WidthList = ListBrow.WidthList
            oList.FontSize = ListBrow.FontSize
            ' An empty highlight is not copied, so tListBrow keeps its own highlight colour.
            If ListBrow.HighlighterColor <> Color.Empty Then
                oList.HighlighterColor = ListBrow.HighlighterColor
            End If
            oList.DisplayAt = DisplayAt
            oList.DistanceAt = DistantAt
            oList.InitialId = ListBrow.InitialId

            ' The result is captured before SetDefault runs. If DisplayList throws, SetDefault is
            ' skipped and the caller's settings stay in place for the next dialog.
            GetLOOK_List = oList.DisplayList(bMultiSelect, srchFieldNm)
            oList = Nothing
            SetDefault()
        End Function


        ''' <summary>
        ''' Show List-browse window
        ''' </summary>
        ''' <param name="idFieldNm">The Id Field</param>
        ''' <param name="srchFieldNm">By default should be Id field for blank search</param>
        Public Shared Function Show(ByVal cSql As String, ByVal idFieldNm As String, Optional ByVal srchFieldNm As String = "", Optional ByVal title As String = "", Optional ByRef DisplayAt As System.Windows.Forms.Control = Nothing, Optional ByVal DistantAt As Integer = 3) As Object
            ' This always requests single selection and uses a gap of 3 for DisplayAt, whereas
            ' GetLOOK_List's own default is 5.
            Return GetLOOK_List(cSql, idFieldNm, srchFieldNm, False, title, DisplayAt, DistantAt)
        End Function
    End Class
End Namespace
