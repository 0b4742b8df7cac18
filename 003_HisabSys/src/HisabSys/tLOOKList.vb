' Holds the settings for a lookup and turns them into a modal frmLOOKList dialog that returns the
' user's pick. Both Display functions follow the same path. They rebuild the form if the last call
' disposed it, then copy the title, size, position, font, headers, highlighter, Sql and IdColumn
' onto it. Finally they show it modally, read CurID or CurIDa, and dispose it.
Namespace HisabSys
Friend Class tLOOKList

    <System.ComponentModel.DefaultValue("")>
    Public Property Title2 As String = ""

    <System.ComponentModel.DefaultValue("")>
    Public Property CaptionList As String = ""

    <System.ComponentModel.DefaultValue("")>
    Public Property WidthList As String = ""

    <System.ComponentModel.DefaultValue(GetType(Size), "0,0")>
    Public Property WindowSize As Size = Size.Empty

    <System.ComponentModel.DefaultValue(GetType(Color), "Empty")>
    Public Property HighlighterColor As Color = Color.Empty

    <System.ComponentModel.DefaultValue(True)>
    Public Property HighlighterCustom As Boolean = True

    <System.ComponentModel.DefaultValue(-1)>
    <System.ComponentModel.Description("The column index to be provided for storage of ID.")>
    Public Property IdColumn As Integer = -1

    Public Property Sql As String = ""

    <System.ComponentModel.DefaultValue(GetType(Single), "0")>
    Public Property FontSize As Single = 0

    Public Property Title As String = "SEARCH: "
    Public Property DisplayAt As Windows.Forms.Control = Nothing
    ''' <summary>
    ''' Added to DisplayAt's height to form the offset passed to oLIB.SetFormLocation. A 20-high
    ''' control with the default 70 gives an offset of 90.
    ''' </summary>
    Public Property DistanceAt As Integer = 70

    ''' <summary>
    ''' Created with the instance. Every Display call disposes it at the end, so the next call sees
    ''' IsDisposed and builds a fresh form.
    ''' </summary>
    Private WithEvents frmSEARCH1 As New frmLOOKList

    Public Function DisplayList()
        If frmSEARCH1.IsDisposed Then frmSEARCH1 = New frmLOOKList
        With frmSEARCH1
            .Text = "LOOKUP: " & Title
            .lblTitle2.Text = Title2

            ' Size.Empty keeps the form's own designed size.
            If WindowSize <> Size.Empty Then
                .Size = WindowSize
            End If

            If DisplayAt IsNot Nothing Then
                .StartPosition = FormStartPosition.Manual
                oLIB.SetFormLocation(frmSEARCH1, DisplayAt, DisplayAt.Height + DistanceAt)
            Else
                .StartPosition = FormStartPosition.CenterScreen
            End If

            With .LstView1
                .AutoFillWidth = False

                ' Only sizes above 8.25 replace the list's font, keeping its family. A FontSize of
                ' 10 gives a 10-point font, while the default 0, or a value of 8, leaves the font
                ' unchanged.
                If FontSize > 8.25 Then
                    .Font = New Font(.Font.FontFamily, FontSize)
                End If

                .DrawStyleCustom = HighlighterCustom
                .HeaderCaptionList = CaptionList
                .HeaderWidthList = WidthList

                ' Color.Empty leaves the list's own highlighter colour in place.
                If HighlighterColor <> Color.Empty Then
                    .HighlighterColor = HighlighterColor
                End If
            End With

            .Sql = Sql
            .IdColumn = IdColumn
            .ShowDialog()
            ' The result is the form's CurID as an Object. It stays Nothing when the dialog closes
            ' without a double-click or Enter.
            DisplayList = .CurID
            .Dispose()
        End With
    End Function

    Public Function DisplayListMulti()
        Dim xlist As New ArrayList

        If frmSEARCH1.IsDisposed Then frmSEARCH1 = New frmLOOKList
        With frmSEARCH1
            .Text = "LOOKUP: " & Title
            .lblTitle2.Text = Title2

            If WindowSize <> Size.Empty Then
                .Size = WindowSize
            End If

            If DisplayAt IsNot Nothing Then
                .StartPosition = FormStartPosition.Manual
                oLIB.SetFormLocation(frmSEARCH1, DisplayAt, DisplayAt.Height + DistanceAt)
            Else
                .StartPosition = FormStartPosition.CenterScreen
            End If

            With .LstView1
                If FontSize > 8.25 Then
                    .Font = New Font(.Font.FontFamily, FontSize)
                End If

                .DrawStyleCustom = HighlighterCustom
                .HeaderCaptionList = CaptionList
                .HeaderWidthList = WidthList
                ' Turning on checkboxes sends the dialog's SeleIds down its multi-pick branch,
                ' which fills CurIDa instead of CurID.
                .CheckBoxes = True

                If HighlighterColor <> Color.Empty Then
                    .HighlighterColor = HighlighterColor
                End If
            End With

            .Sql = Sql
            .IdColumn = IdColumn
            .ShowDialog()
            ' The returned list is the form's own CurIDa object, taken before disposal. It is
            ' empty when nothing was confirmed.
            xlist = .CurIDa
            .Dispose()
        End With

        Return xlist
    End Function
End Class
End Namespace
