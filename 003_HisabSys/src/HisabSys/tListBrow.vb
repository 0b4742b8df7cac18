' Keeps the settings of a modal lookup list (captions, column widths, query, ID field, font,
' colour, size and placement) and applies them to a frmListBrow form when DisplayList is called.
' The caller sets the properties first, then calls DisplayList, which copies them onto the form
' and its grid. It shows the form as a dialog and returns the form's CurID after it closes. The
' single form field is reused across calls and recreated whenever an earlier call has disposed it.
Namespace HisabSys
Public Class tListBrow
#Region "Properties"
    Dim CaptionList_v As String = ""
    <System.ComponentModel.DefaultValue("")> _
    Public Property CaptionList As String
        Get
            Return CaptionList_v
        End Get
        Set(ByVal value As String)
            CaptionList_v = value
        End Set
    End Property

    Dim WidthList_v As String = ""
    <System.ComponentModel.DefaultValue("")> _
    Public Property WidthList As String
        Get
            Return WidthList_v
        End Get
        Set(ByVal value As String)
            WidthList_v = value
        End Set
    End Property
    ''' <summary>
    ''' Size.Empty means the form keeps its own size; DisplayList applies only a non-empty size.
    ''' </summary>
    Dim WindowSize_v As Size = Size.Empty
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Size), "0,0")> _
    Public Property WindowSize As Size
        Get
            Return WindowSize_v
        End Get
        Set(ByVal value As Size)
            WindowSize_v = value
        End Set
    End Property

    ''' <summary>
    ''' Color.Empty leaves the grid highlighter's colour unchanged.
    ''' </summary>
    Dim HighlighterColor_v As Color = Color.Empty
    <System.ComponentModel.DefaultValue(GetType(Color), "Empty")> _
    Public Property HighlighterColor As Color
        Get
            Return HighlighterColor_v
        End Get
        Set(ByVal value As Color)
            HighlighterColor_v = value
        End Set
    End Property

    Dim IdFieldNm_v As String = ""
    <System.ComponentModel.Description("Ihe name of ID field whose value is returned after ListBox selection.")> _
    Public Property IdFieldNm As String
        Get
            Return IdFieldNm_v
        End Get
        Set(ByVal value As String)
            IdFieldNm_v = value
        End Set
    End Property

    Dim cSql As String = ""
    Public Property Sql() As String
        Get
            Return cSql
        End Get
        Set(ByVal value As String)
            cSql = value
        End Set
    End Property

    Dim Title_v As String = ""
    Public Property Title() As String
        Get
            Return Title_v
        End Get
        Set(ByVal value As String)
            Title_v = value
        End Set
    End Property
    Dim DisplayAt_v As Control = Nothing
    Public Property DisplayAt() As Control
        Get
            Return DisplayAt_v
        End Get
        Set(ByVal value As Control)
            DisplayAt_v = value
        End Set
    End Property
    ''' <summary>
    ''' Added to the height of DisplayAt to give the offset passed to SetFormLocation. For example,
    ''' a 23-pixel-high anchor gives 23 + 70 = 93.
    ''' </summary>
    Dim DistanceAt_v As Int32 = 70
    Public Property DistanceAt() As Int32
        Get
            Return DistanceAt_v
        End Get
        Set(ByVal value As Int32)
            DistanceAt_v = value
        End Set
    End Property

    ''' <summary>
    ''' Only values above 8.25 are applied, so the default 0 keeps the grid's own font.
    ''' </summary>
    Dim FontSize_v As Single = 0
    <System.ComponentModel.DefaultValue(GetType(Single), "0")> _
    Public Property FontSize() As Single
        Get
            Return FontSize_v
        End Get
        Set(ByVal value As Single)
            FontSize_v = value
        End Set
    End Property
    ''' <summary>
    ''' Passed to the form unchanged; the default is -1.
    ''' </summary>
    Dim InitialId_v As Int32 = -1
    <System.ComponentModel.DefaultValue(-1)> _
    Public Property InitialId() As Int32
        Get
            Return InitialId_v
        End Get
        Set(ByVal value As Int32)
            InitialId_v = value
        End Set
    End Property

#End Region
    Private WithEvents frmSEARCH1 As New frmListBrow

    ''' <summary>
    ''' With no As clause, the function returns Object, which holds the form's CurID read after the
    ''' dialog closes. bMultiSelect sets the grid's MultiSelect.
    ''' </summary>
    Friend Function DisplayList(ByVal bMultiSelect As Boolean, Optional ByVal srchFieldNm As String = "")
        ' Each call disposes the form at its end, so every later call needs a fresh instance here.
        If frmSEARCH1.IsDisposed Then frmSEARCH1 = New frmListBrow
        With frmSEARCH1
            .Label1.Text = ""
            ' An empty Title falls back to the fixed caption.
            .Text = IIf(Title.Length > 0, Title, "LOOK BROW:")
            If WindowSize <> System.Drawing.Size.Empty Then .Size = WindowSize
            If DisplayAt IsNot Nothing Then
                .StartPosition = FormStartPosition.Manual
                SetFormLocation(frmSEARCH1, DisplayAt, DisplayAt.Height + DistanceAt)
            Else
                .StartPosition = FormStartPosition.CenterScreen
            End If
            .SearchFieldNm = srchFieldNm
            Dim dgv As Global.HisabSys.Controls.DataGridView = .DataGridView1
            With dgv
                .MultiSelect = bMultiSelect
                ' Row height is reset from the new font's height so that rows follow the larger
                ' font.
                If FontSize > 8.25 Then
                    .Font = New Font(.Font.FontFamily, FontSize)
                    .SetRowHeight(.Font.Height)
                End If
                With .ColDisplay
                    .CaptionList = CaptionList
                    .WidthList = WidthList
                End With
                If HighlighterColor <> Color.Empty Then .Highlighter.HighlightColor = HighlighterColor
                ' The search box is hidden when the grid has no SearchMember; this check runs
                ' before Sql is assigned below.
                If .SearchMember.Length <= 0 Then frmSEARCH1.txtFIND1.Visible = False
            End With
            .Sql = Sql
            .IdFieldNm = IdFieldNm
            .InitialId = InitialId
            ' ShowDialog blocks until the form closes, so the CurID read next holds its value at
            ' closing.
            .ShowDialog()
            DisplayList = .CurID
            ' Dispose comes only after CurID has been read.
            .Dispose()
        End With
    End Function
End Class
End Namespace
