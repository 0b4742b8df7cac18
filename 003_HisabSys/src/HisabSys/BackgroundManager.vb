' Keeps a list view's column header from being resized when the owning list view forbids it, by
' subclassing the header's native window and swallowing WM_SETCURSOR and &H203 messages; it also
' offers a header hit test. Alongside it sit a designer-editable options object for print preview
' zoom and grid display, and a background manager. The background manager listens to its fill
' colour and fill image members and re-raises their change notifications as one BackgroundChanged
' event. Two expandable converters give the option objects a one-line summary in a property grid.
Imports System.ComponentModel
Imports HisabSys.Controls

Namespace HisabSys
Public Class LstViewHeaderControl
    Inherits NativeWindow
    ''' <summary>
    ''' The owning list view. Its HeaderResizeAllow flag is read on every filtered message, so it
    ''' must be set before such messages arrive.
    ''' </summary>
    Private listView_v As LstView = Nothing
    Private Const LVM_GETHEADER As Integer = &H1000 + 31
    Private Const WM_SETCURSOR As Integer = &H20

    ''' <summary>
    ''' The header is a separate native child window, so its handle is fetched from the list view
    ''' with LVM_GETHEADER and assigned here. From then on, the header's messages pass through
    ''' WndProc below.
    ''' </summary>
    Public Sub New(ByVal m As LstView)
        listView_v = m
        ' Find the handle of the ListView control's header
        Dim hWndHeader As IntPtr = SafeNativeMethods.SendMessage(m.Handle, LVM_GETHEADER, IntPtr.Zero, IntPtr.Zero)

        ' Assign handle of the header to this NativeWindow
        Me.AssignHandle(hWndHeader)
    End Sub

    Protected Property ListView() As LstView
        Get
            Return Me.listView_v
        End Get
        Set(ByVal value As LstView)
            listView_v = value
        End Set
    End Property


    ''' <summary>
    ''' Override WndProc to prevent resizing.
    ''' </summary>
    ''' <param name="m">Windows message.</param>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Dim callBase As Boolean = True
        ' Only WM_SETCURSOR and &H203 are filtered. Every other message, and these two when
        ' resizing is allowed, goes to the base window procedure.
        Select Case m.Msg
            Case WM_SETCURSOR, &H203
                If Not Me.listView_v.HeaderResizeAllow Then
                    ' A non-zero result marks the message as handled and the base procedure is
                    ' skipped, so the header does not show its resize cursor or act on &H203.
                    m.Result = CType(1, IntPtr)
                    callBase = False
                End If
        End Select

        If callBase Then
            MyBase.WndProc(m)
        End If
    End Sub

    Public ReadOnly Property ClientRectangle() As Rectangle
        Get
            Dim rect As New Rectangle()
            ' The rectangle is queried from the header's own handle, so it is in header client
            ' coordinates.
            LvNativeMethods.GetClientRect(Me.Handle, rect)

            Return rect
        End Get
    End Property

    ''' <summary>
    ''' Perform hit test on header control.
    ''' </summary>
    ''' <param name="x">X-coordinate.</param>
    ''' <param name="y">Y-coordinate.</param>
    ''' <returns>HeaderHitTestInfo object with results of hit test.</returns>
    Friend Function HitTest(ByVal x As Integer, ByVal y As Integer) As LvHitTestInfo.HeaderHitTestInfo
        ' If not in header's client area, do nothing
        If Not Me.ClientRectangle.Contains(x, y) Then Return Nothing

        ' Account for scroll position
        Dim hitPoint As New Point(x + New Point(LvNativeMethods.GetScrollPosition(Me.ListView, True), LvNativeMethods.GetScrollPosition(Me.ListView, False)).X, y)

        ' Prepare hit test info object
        Dim info As New LvHitTestInfo.HeaderHitTestInfo()
        ' Before this point, a point outside the header's client area has already returned
        ' Nothing, so callers must check for it. x is shifted by the list view's horizontal scroll
        ' position, while y is left as given; for example, x 40 with 100 pixels scrolled is tested
        ' as 140. IsOverCheckBox is always reported as False.
        info.ColumnIndex = LvNativeMethods.GetColumnUnderPoint(Me.Handle, hitPoint)

        ' Determine whether cursor is over checkbox
        info.IsOverCheckBox = False


        ' Determine whether cursor is over column divider
        info.OverDividerIndex = LvNativeMethods.GetDividerUnderPoint(Me.Handle, hitPoint)

        ' Return hit test info
        Return info
    End Function
End Class

''' <summary>
''' ListView Print Preview Options.
''' </summary>
<Description("ListView Print Preview Options."), TypeConverter(GetType(LvPreviewOptionsConverter))> _
Public Class LvPreviewOptions
    ''' <summary>
    ''' The default matches the field initializer below, so the designer writes the zoom only when
    ''' it differs from z100.
    ''' </summary>
    <DefaultValue(GetType(ePreviewZoom), "z100")> _
    Public Property PreviewZoom As ePreviewZoom
        Get
            Return PreviewZoom_v
        End Get
        Set(value As ePreviewZoom)
            PreviewZoom_v = value
        End Set
    End Property
    Private PreviewZoom_v As ePreviewZoom = ePreviewZoom.z100

    <DefaultValue(GetType(eGridDisplay), "Horizontal")> _
    Public Property GridDisplay As eGridDisplay
        Get
            Return GridDisplay_v
        End Get
        Set(value As eGridDisplay)
            ' Assigning the current value returns early, and no change notification is raised in
            ' either case.
            If GridDisplay_v = value Then
                Return
            End If
            GridDisplay_v = value
        End Set
    End Property
    Private GridDisplay_v As eGridDisplay = eGridDisplay.Horizontal
End Class

Friend Class LvPreviewOptionsConverter
    Inherits ExpandableObjectConverter
    Private _myClassEG As LvPreviewOptions

    ' Converts the object to a string
    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        ' Only conversion to String is custom, giving a summary like "Zoom: z100, Grid:
        ' Horizontal"; other targets fall to the base expandable converter.
        If destinationType Is GetType(System.String) AndAlso TypeOf value Is LvPreviewOptions Then
            _myClassEG = DirectCast(value, LvPreviewOptions)
            Dim sAns As String = "Zoom: " & _myClassEG.PreviewZoom.ToString & ", Grid: " & _myClassEG.GridDisplay.ToString
            Return sAns
        End If

        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class

<TypeConverter(GetType(BackgroundManagerConverter))> _
Public Class BackgroundManager
    ''' <summary>
    ''' Raised without arguments whenever either fill member reports a change.
    ''' </summary>
    Public Event BackgroundChanged()

    Protected Overridable Sub OnBackgroundChanged()
        RaiseEvent BackgroundChanged()
    End Sub
    Public Sub New()
        ' This runs after the field initializers, so these getters return the default managers
        ' created below. The colour event goes through an adapter that takes sender and e, while
        ' the image event is wired directly to OnBackgroundChanged.
        AddHandler FillColor.FillColorChanged, AddressOf FillColor_Changed
        AddHandler FillImage.FillImageChanged, AddressOf OnBackgroundChanged
    End Sub

    Private Sub FillColor_Changed(ByVal sender As Object, ByVal e As EventArgs)
        OnBackgroundChanged()
    End Sub

    ''' <summary>
    ''' Content serialization makes the designer write the manager's own properties rather than
    ''' replace the object.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property FillColor As FillColorManager
        Get
            Return FillColor_v
        End Get
        Set(value As FillColorManager)
            ' Detaching from the old manager before the swap stops a replaced manager from still
            ' raising BackgroundChanged. Assigning Nothing leaves no colour handler attached.
            If FillColor_v IsNot Nothing Then RemoveHandler FillColor_v.FillColorChanged, AddressOf FillColor_Changed
            FillColor_v = value
            If FillColor_v IsNot Nothing Then AddHandler FillColor_v.FillColorChanged, AddressOf FillColor_Changed
        End Set
    End Property
    Private FillColor_v As FillColorManager = New FillColorManager


    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <TypeConverter(GetType(FillImageManager))> _
    Public Property FillImage As FillImageManager
        Get
            Return FillImageOptions_v
        End Get
        Set(value As FillImageManager)
            If FillImageOptions_v IsNot Nothing Then RemoveHandler FillImageOptions_v.FillImageChanged, AddressOf OnBackgroundChanged
            FillImageOptions_v = value
            If FillImageOptions_v IsNot Nothing Then AddHandler FillImageOptions_v.FillImageChanged, AddressOf OnBackgroundChanged
        End Set
    End Property
    Private FillImageOptions_v As FillImageManager = New FillImageManager
End Class


Friend Class BackgroundManagerConverter
    Inherits ExpandableObjectConverter
    Private _myClassEG As BackgroundManager

    ' Converts the object to a string
    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        ' For String, the result is the manager's own ToString; other conversions go to the base
        ' class.
        If destinationType Is GetType(System.String) AndAlso TypeOf value Is BackgroundManager Then
            _myClassEG = DirectCast(value, BackgroundManager)
            Return _myClassEG.ToString()
        End If

        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class
End Namespace
