' Collects a form's window settings into one object that a property grid shows as an expandable
' entry through HisabFormManagerConverter. The settings cover the icon, taskbar and caption-box
' visibility, border style, start position, transparency, the close box and its images,
' Esc-to-close and a wait display. Changes are reported on three separate events: most setters
' raise HisabFormChanged, CloseBox and CloseButtonDisabled raise ControlBoxShowChanged, and
' EscCloseSupport raises EscCloseSupportChanged. An owner must therefore subscribe to all three to
' see every change. MoveBorderlessForm raises nothing, and some setters skip unchanged values
' while others report every assignment.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Namespace HisabSys
<TypeConverter(GetType(HisabFormManagerConverter))> _
Public Class HisabFormManager

    Public Event HisabFormChanged(sender As Object, e As System.EventArgs)
    ''' <summary>
    ''' This is an overridable hook. A derived class that overrides it must call the base method, or
    ''' HisabFormChanged stops firing.
    ''' </summary>
    Protected Overridable Sub OnHisabFormChanged(e As System.EventArgs)
        RaiseEvent HisabFormChanged(Me, e)
    End Sub

    Dim Icon_v As Icon = Nothing
    <Description("Icon of the Form.")> _
    <DefaultValue(GetType(Icon), "Nothing")> _
    Public Property Icon As Icon
        Get
            Return Icon_v
        End Get
        Set(value As Icon)
            Icon_v = value
            ' This fires on every assignment, including the same icon again. ShowInTaskbar,
            ' MinimizeBox, MaximizeBox and StartPositionPoint instead return early when the value
            ' is unchanged.
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property

    Dim IconBlankSupport_v As Boolean = False
    <Description("True - Removes Icon of the Form.")> _
    <DefaultValue(False)> _
    Public Property IconBlankSupport As Boolean
        Get
            Return IconBlankSupport_v
        End Get
        Set(value As Boolean)
            IconBlankSupport_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property

    Dim ShowInTaskbar_v As Boolean = False
    <Description("True - Shows in Task Bar.")> _
    <DefaultValue(False)> _
    Public Property ShowInTaskbar As Boolean
        Get
            Return ShowInTaskbar_v
        End Get
        Set(value As Boolean)
            If ShowInTaskbar_v = value Then Exit Property
            ShowInTaskbar_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property

    Dim MinimizeBox_v As Boolean = False
    <Description("True - MinimizeBox of the Form.")> _
    <DefaultValue(False)> _
    Public Property MinimizeBox As Boolean
        Get
            Return MinimizeBox_v
        End Get
        Set(value As Boolean)
            If MinimizeBox_v = value Then Exit Property
            MinimizeBox_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property

    Dim MaximizeBox_v As Boolean = False
    <Description("True - MaximizeBox of the Form.")> _
    <DefaultValue(False)> _
    Public Property MaximizeBox As Boolean
        Get
            Return MaximizeBox_v
        End Get
        Set(value As Boolean)
            If MaximizeBox_v = value Then Exit Property
            MaximizeBox_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property

    ''' <summary>
    ''' The default Fixed3D matches the DefaultValue string, so the designer omits this property
    ''' until it differs.
    ''' </summary>
    Dim FormBorderStyle_v As Windows.Forms.FormBorderStyle = FormBorderStyle.Fixed3D
    <Description("Sets the FormBorder.")> _
    <DefaultValue(GetType(FormBorderStyle), "Fixed3D")> _
    Public Property FormBorderStyle As Windows.Forms.FormBorderStyle
        Get
            Return FormBorderStyle_v
        End Get
        Set(value As Windows.Forms.FormBorderStyle)
            FormBorderStyle_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property

    Dim StartPosition_v As eFormPosition = eFormPosition.BelowHisabMenuBar
    <DefaultValue(GetType(eFormPosition), "BelowHisabMenuBar")> _
    Public Property StartPosition As eFormPosition
        Get
            Return StartPosition_v
        End Get
        Set(value As eFormPosition)
            StartPosition_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property

    Dim StartPositionPoint_v As Point = New Point(0, 0)
    <Description("Sets the starting position of the Form anually at this point.")>
    <DefaultValue(GetType(Point), "0,0")>
    Public Property StartPositionPoint As Point
        Get
            Return StartPositionPoint_v
        End Get
        Set(value As Point)
            ' Point is a value type, so = compares X and Y, and setting the same coordinates
            ' raises nothing.
            If StartPositionPoint_v = value Then Exit Property
            StartPositionPoint_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property

#Region "Transparent Site"
    '=========Transparent Site=============
    Dim Transparent_v As Boolean = False
    <Description("True - Makes the Form transparent.")> _
    <DefaultValue(False)> _
    Public Property Transparent As Boolean
        Get
            Return Transparent_v
        End Get
        Set(value As Boolean)
            Transparent_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property

    ''' <summary>
    ''' The key is stored whether or not Transparent is set. Both setters report through
    ''' HisabFormChanged, and the owner decides how to combine them.
    ''' </summary>
    Dim TransparencyKey_v As Color = Color.Silver
    <DefaultValue(GetType(Color), "Silver")> _
    Public Property TransparencyKey As Color
        Get
            Return TransparencyKey_v
        End Get
        Set(value As Color)
            TransparencyKey_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property
#End Region


#Region "CloseBox Site"
    '=========CloseBox Site================

    Delegate Sub ControlBoxShowChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' This event is separate from HisabFormChanged. A listener that tracks only the general event
    ''' misses CloseBox and CloseButtonDisabled changes.
    ''' </summary>
    Public Event ControlBoxShowChanged As ControlBoxShowChangedEventHandler
    Protected Overridable Sub OnControlBoxShowChanged(ByVal e As EventArgs)
        RaiseEvent ControlBoxShowChanged(Me, e)
    End Sub

    Dim CloseBox_v As Boolean = True
    <Description("True - Shows the CloseButton of the Form.")> _
    <DefaultValue(True)> _
    Public Property CloseBox As Boolean
        Get
            Return CloseBox_v
        End Get
        Set(value As Boolean)
            If CloseBox_v = value Then Exit Property
            CloseBox_v = value

            ' Only ControlBoxShowChanged fires for CloseBox, not HisabFormChanged.
            OnControlBoxShowChanged(New System.EventArgs)
        End Set
    End Property


    Dim CloseButtonDisabled_v As Boolean = False
    <Description("True - Makes the CloseButton visible but Disabled.")> _
    <DefaultValue(False)> _
    Public Property CloseButtonDisabled As Boolean
        Get
            Return CloseButtonDisabled_v
        End Get
        Set(value As Boolean)
            ' Unlike CloseBox, there is no equality check here, so every assignment raises
            ' ControlBoxShowChanged.
            CloseButtonDisabled_v = value

            OnControlBoxShowChanged(New System.EventArgs)
        End Set
    End Property


    Dim BoxRightOffset_v As Point = New Point(15, 0)
    <Description("Distance of CloseBox from right side of the Form.")> _
    <DefaultValue(GetType(Point), "15, 0")> _
    Public Property BoxRightOffset As Point
        Get
            Return BoxRightOffset_v
        End Get
        Set(value As Point)
            ' Each coordinate is clamped to zero independently. For example, (-3, 7) becomes (0,
            ' 7) and (5, -1) becomes (5, 0), while the default (15, 0) enters this branch and
            ' comes out unchanged.
            If value.X <= 0 Or value.Y <= 0 Then
                value = New Point(IIf(value.X <= 0, 0, value.X), IIf(value.Y <= 0, 0, value.Y))
            End If
            BoxRightOffset_v = value
            ' This offset positions the close box, yet it reports through HisabFormChanged rather
            ' than ControlBoxShowChanged.
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property

    Dim MoveBorderlessForm_v As Boolean = True
    <Description("True - Support nove form by using mouse.")> _
    <DefaultValue(True)> _
    Public Property MoveBorderlessForm As Boolean
        Get
            Return MoveBorderlessForm_v
        End Get
        Set(value As Boolean)
            ' No event is raised, so a change here notifies nobody. An owner sees the new value
            ' only the next time it reads the property.
            MoveBorderlessForm_v = value
        End Set
    End Property

    Dim ImageCloseBox_v As Image = Nothing
    <DefaultValue(GetType(Image), "Nothing")> _
    Public Property ImageCloseBox As Image
        Get
            Return ImageCloseBox_v
        End Get
        Set(value As Image)
            ' Is compares by reference, so assigning the same Image object is ignored. A different
            ' object with identical pixels still raises HisabFormChanged, and the other three
            ' image setters follow the same rule.
            If ImageCloseBox_v Is value Then Exit Property
            ImageCloseBox_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property
    Dim ImageMinBox_v As Image = Nothing
    <DefaultValue(GetType(Image), "Nothing")> _
    Public Property ImageMinBox As Image
        Get
            Return ImageMinBox_v
        End Get
        Set(value As Image)
            If ImageMinBox_v Is value Then Exit Property
            ImageMinBox_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property
    Dim ImageMaxBox_v As Image = Nothing
    <DefaultValue(GetType(Image), "Nothing")> _
    Public Property ImageMaxBox As Image
        Get
            Return ImageMaxBox_v
        End Get
        Set(value As Image)
            If ImageMaxBox_v Is value Then Exit Property
            ImageMaxBox_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property
    Dim ImageRestoreBox_v As Image = Nothing
    <DefaultValue(GetType(Image), "Nothing")> _
    Public Property ImageRestoreBox As Image
        Get
            Return ImageRestoreBox_v
        End Get
        Set(value As Image)
            If ImageRestoreBox_v Is value Then Exit Property
            ImageRestoreBox_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property
#End Region

#Region "Esc support site"
    '=========Esc support site================
    Dim EscCloseSupport_v As Boolean = False
    <Description("True - Support to close form by pressing Esc key.")> _
    <DefaultValue(False)> _
    Public Property EscCloseSupport As Boolean
        Get
            Return EscCloseSupport_v
        End Get
        Set(value As Boolean)
            EscCloseSupport_v = value
            ' This uses its own parameterless event, declared below, rather than HisabFormChanged.
            ' It fires on every assignment.
            RaiseEvent EscCloseSupportChanged()
        End Set
    End Property

    Public Event EscCloseSupportChanged()

#End Region

#Region "Show Wait"
    Dim ShowWait_v As Boolean = True
    <Description("True - Shows wait on load DE.")> _
    <DefaultValue(True)> _
    Public Property ShowWait As Boolean
        Get
            Return ShowWait_v
        End Get
        Set(value As Boolean)
            ' Unchanged values return early, so setting ShowWait to its current value raises
            ' nothing.
            If ShowWait_v = value Then Exit Property
            ShowWait_v = value
            OnHisabFormChanged(New System.EventArgs)
        End Set
    End Property
#End Region

End Class

Class HisabFormManagerConverter
    Inherits ExpandableObjectConverter
    Private _myClassEG As HisabFormManager
    Public Overrides Function ConvertTo(ByVal context As _
    ITypeDescriptorContext, ByVal culture As _
    Globalization.CultureInfo, ByVal value As _
    Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(String) AndAlso _
        TypeOf value Is HisabFormManager Then
            _myClassEG = DirectCast(value, HisabFormManager)
            ' This is a fixed caption for the collapsed grid entry and does not reflect any
            ' property values.
            Return "HisabForm Options"
        End If
        ' Other targets and value types use the base expandable conversion.
        Return MyBase.ConvertTo(context, culture, _
        value, destinationType)
    End Function
End Class

End Namespace
