' Holds the settings a data grid applies to its column headers, in two groups that raise different
' notifications. The appearance settings raise ColHeaderChanged and HeaderCustomChanged through
' OnHeaderChanged, and ApplyCustom raises only HeaderCustomChanged. The layout and behaviour
' settings raise only HeadersMiscChanged. A fill color manager is created with each instance, and
' its FillColorChanged event is forwarded so that fill edits raise the same header events as
' direct property sets. The class attributes attach a converter and an editor, so the object
' appears in the property grid as an expandable entry with a painted preview.
Imports System.ComponentModel, System.ComponentModel.Design, System.Drawing.Design
Imports System.Windows.Forms, System.Drawing, System.Drawing.Drawing2D

Namespace HisabSys
<TypeConverter(GetType(ColumnHeaderConverter)), _
Editor(GetType(ColumnHeaderEditor), GetType(System.Drawing.Design.UITypeEditor))> _
Public Class ColHeader : Implements IDisposable

#Region "Dispose-1"
    ''' <summary>
    ''' When disposing is True, the font, fixed image and image list held at that moment are
    ''' disposed. In both cases the three fields are then set to Nothing, so their getters return
    ''' Nothing after disposal.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Free other state (managed objects).
            If Font_v IsNot Nothing Then Font_v.Dispose()

            If HeadsFixedImage_v IsNot Nothing Then HeadsFixedImage_v.Dispose()

            If HeadsImageList_v IsNot Nothing Then HeadsImageList_v.Dispose()

        End If

        ' Free your own state (unmanaged objects).
        ' Set large fields to null.
        Font_v = Nothing
        HeadsFixedImage_v = Nothing
        HeadsImageList_v = Nothing
    End Sub

    ''' <summary>
    ''' Standard public entry point: it runs the disposing path, then tells the collector to skip
    ''' finalization for this instance.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Public Event ColHeaderChanged()
    ''' <summary>
    ''' Overridable, so derived classes can react to or suppress the change. Both events are raised
    ''' on every call, so a listener to either one sees every appearance change.
    ''' </summary>
    Protected Overridable Sub OnHeaderChanged()
        RaiseEvent ColHeaderChanged()
        RaiseEvent HeaderCustomChanged()
    End Sub

    ''' <summary>
    ''' Also raised by itself when ApplyCustom is set, without ColHeaderChanged.
    ''' </summary>
    Public Event HeaderCustomChanged()
    Public Sub New()
        ' Field initializers run before the constructor body, so FillColor already returns the
        ' default manager here. This subscribes to that manager, and the FillColor setter later
        ' moves the subscription.
        AddHandler FillColor.FillColorChanged, AddressOf FillColor_Changed
    End Sub

    Private Sub FillColor_Changed(ByVal sender As Object, ByVal e As EventArgs)
        OnHeaderChanged()
    End Sub

#Region "Custom"
    ''' <summary>
    ''' Raises only HeaderCustomChanged, and does so on every assignment, even when the value is
    ''' unchanged.
    ''' </summary>
    <DefaultValue(False), _
    Category("ColHeadCustom")> _
    Public Property ApplyCustom As Boolean
        Get
            Return ColHeaderCustomOn_v
        End Get
        Set(value As Boolean)
            ColHeaderCustomOn_v = value
            If ColHeaderCustomOn_v = True Then
            End If
            RaiseEvent HeaderCustomChanged()
        End Set
    End Property
    Private ColHeaderCustomOn_v As Boolean = False

    ''' <summary>
    ''' This default string describes the same font the field is created with. Because they match,
    ''' the designer treats an untouched font as the default and does not write it out.
    ''' </summary>
    <DefaultValue(GetType(Font), "Tahoma, 9pt, style=Bold")> _
    Public Property Font As Font
        Get
            Return Font_v
        End Get
        Set(value As Font)
            Font_v = value
            OnHeaderChanged()
        End Set
    End Property
    Private Font_v As New Font("Tahoma", 9, FontStyle.Bold)

    ''' <summary>
    ''' RefreshProperties.All makes the property grid re-read every property after an edit.
    ''' NotifyParentProperty makes the parent entry's summary text refresh as well.
    ''' </summary>
    <RefreshProperties(RefreshProperties.All), NotifyParentProperty(True), DefaultValue(GetType(Color), "Control")> _
    Public Property BackColor As Color
        Get
            Return BackColor_v
        End Get
        Set(value As Color)
            ' This setter and the other guarded setters raise no event when the new value equals
            ' the stored one. Color equality also compares how the color was created, so a named
            ' color and the same ARGB built another way count as different.
            If BackColor_v = value Then Exit Property
            BackColor_v = value
            OnHeaderChanged()
        End Set
    End Property
    Private BackColor_v As Color = SystemColors.Control

    <DefaultValue(GetType(Color), "WindowText")> _
    Public Property ForeColor As Color
        Get
            Return ForeColor_v
        End Get
        Set(value As Color)
            If ForeColor_v = value Then Exit Property
            ForeColor_v = value
            OnHeaderChanged()
        End Set
    End Property
    Private ForeColor_v As Color = SystemColors.WindowText

    ''' <summary>
    ''' Content serialization makes the designer write the manager's own properties into the
    ''' existing instance instead of assigning a new one.
    ''' </summary>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content), _
    Description("FillColor to be used for ColummnHeader.")> _
    Public Property FillColor As DgvFillColorManager
        Get
            Return FillColor_v
        End Get
        Set(value As DgvFillColorManager)
            ' Moves the forwarding handler from the old manager to the new one, so the old manager
            ' stops raising header events. Nothing is accepted and simply leaves no subscription.
            If FillColor_v IsNot Nothing Then RemoveHandler FillColor_v.FillColorChanged, AddressOf FillColor_Changed
            FillColor_v = value
            If FillColor_v IsNot Nothing Then AddHandler FillColor_v.FillColorChanged, AddressOf FillColor_Changed
            OnHeaderChanged()
        End Set
    End Property
    Private FillColor_v As DgvFillColorManager = New DgvFillColorManager

    <DefaultValue(True), _
    Category("ColHeadCustom")> _
    Public Property HeaderGridOn As Boolean
        Get
            Return HeaderGridOn_v
        End Get
        Set(value As Boolean)
            ' Unguarded, so the header events fire even when the value is unchanged. Font,
            ' HeadsFixedImage, ImageAlign, HeadsImageList and ListOfBoldHeads behave the same way.
            HeaderGridOn_v = value
            OnHeaderChanged()
        End Set
    End Property
    Private HeaderGridOn_v As Boolean = True

    <DefaultValue(GetType(Color), "Gray"), _
    Category("ColHeadCustom")> _
    Public Property HeaderGridColor As Color
        Get
            Return HeaderGridColor_v
        End Get
        Set(value As Color)
            If HeaderGridColor_v = value Then Exit Property
            HeaderGridColor_v = value
            OnHeaderChanged()
        End Set
    End Property
    Private HeaderGridColor_v As Color = Color.Gray

    <DefaultValue(""), _
    Description("Comma separated file list. Priority 2/3: ColHeades.HeadsImageList, ImageFileList, HeadsFixedImage")> _
    Public Property ImageFileList As String
        Get
            Return ImageFileList_v
        End Get
        Set(value As String)
            ' VB string "=" treats Nothing and "" as equal. Assigning Nothing while the value is
            ' "" therefore changes nothing and raises no event.
            If ImageFileList_v = value Then Exit Property
            ImageFileList_v = value
            OnHeaderChanged()
        End Set
    End Property
    Private ImageFileList_v As String = ""

    <DefaultValue(""), _
    Description("Location of Image files.")> _
    Public Property ImageFileLocation As String
        Get
            Return ImageFileLocation_v
        End Get
        Set(value As String)
            If ImageFileLocation_v = value Then Exit Property
            ImageFileLocation_v = value
            OnHeaderChanged()
        End Set
    End Property
    Private ImageFileLocation_v As String = ""

    <DefaultValue(GetType(Size), "22,22")> _
    Public Property ImageSize As Size
        Get
            Return ImageSize_v
        End Get
        Set(value As Size)
            If ImageSize_v = value Then Exit Property
            ImageSize_v = value
            OnHeaderChanged()
        End Set
    End Property
    Private ImageSize_v As New Size(22, 22)

    <DefaultValue(False)> _
    Public Property ImageSizeApply As Boolean
        Get
            Return ImageSizeApply_v
        End Get
        Set(value As Boolean)
            If ImageSizeApply_v = value Then Exit Property
            ImageSizeApply_v = value
            OnHeaderChanged()
        End Set
    End Property
    Private ImageSizeApply_v As Boolean = False

    ''' <summary>
    ''' The setter stores the reference it is given, and Dispose later disposes whatever image is
    ''' held here at that time.
    ''' </summary>
    <DefaultValue(GetType(System.Drawing.Image), "Nothing"), _
    Category("ColHeadCustom"), _
    Description("Priority 3/3: ColHeades.HeadsImageList, ImageFileList, HeadsFixedImage")> _
    Public Property HeadsFixedImage As Image
        Get
            Return HeadsFixedImage_v
        End Get
        Set(value As Image)
            HeadsFixedImage_v = value
            OnHeaderChanged()
        End Set
    End Property
    Private HeadsFixedImage_v As Image = Nothing

    <DefaultValue(GetType(eColHeadImageAlignments), "SingleRight"), _
    Category("ColHeadCustom")> _
    Public Property ImageAlign As eColHeadImageAlignments
        Get
            Return ImageAlign_v
        End Get
        Set(value As eColHeadImageAlignments)
            ImageAlign_v = value
            OnHeaderChanged()
        End Set
    End Property
    Private ImageAlign_v As eColHeadImageAlignments = eColHeadImageAlignments.SingleRight

    <DefaultValue(GetType(ImageList), "Nothing"), _
    Category("ColHeadCustom"), _
    Description("Priority 1/3: ColHeades.HeadsImageList, ImageFileList, HeadsFixedImage")> _
    Public Property HeadsImageList As ImageList
        Get
            Return HeadsImageList_v
        End Get
        Set(value As ImageList)
            ' Dispose also disposes the image list held here when it is called.
            HeadsImageList_v = value
            OnHeaderChanged()
        End Set
    End Property
    Private HeadsImageList_v As ImageList = Nothing

    <DefaultValue(""), _
    Category("ColHeadCustom")> _
    Public Property ListOfBoldHeads As String
        Get
            Return ColListOfBoldHead_v
        End Get
        Set(value As String)
            ColListOfBoldHead_v = value
            OnHeaderChanged()
        End Set
    End Property
    Private ColListOfBoldHead_v As String = ""

#End Region

#Region "OtherMiscellaneous"
    ''' <summary>
    ''' Every misc setter raises this event on each assignment, with no equality check. No misc
    ''' setter raises the header appearance events.
    ''' </summary>
    Public Event HeadersMiscChanged()
    Protected Overridable Sub OnMiscChanged()
        RaiseEvent HeadersMiscChanged()
    End Sub

    <DefaultValue(GetType(DataGridViewHeaderBorderStyle), "None")> _
    Public Property BorderStyle As DataGridViewHeaderBorderStyle
        Get
            Return BorderStyle_v
        End Get
        Set(value As DataGridViewHeaderBorderStyle)
            BorderStyle_v = value
            OnMiscChanged()
        End Set
    End Property
    Private BorderStyle_v As DataGridViewHeaderBorderStyle = DataGridViewHeaderBorderStyle.None

    ''' <summary>
    ''' Only reassigning the property raises HeadersMiscChanged. Changing members of the assigned
    ''' style object raises nothing, because this class does not subscribe to it.
    ''' </summary>
    <DefaultValue(GetType(DataGridViewCellStyle), "Nothing")> _
    Public Property DefaultCellStyle As DataGridViewCellStyle
        Get
            Return DefaultCellStyle_v
        End Get
        Set(value As DataGridViewCellStyle)
            DefaultCellStyle_v = value
            OnMiscChanged()
        End Set
    End Property
    Private DefaultCellStyle_v As DataGridViewCellStyle = Nothing

    ''' <summary>
    ''' The field starts at -1, matching DefaultValue, so the designer does not write out this value
    ''' until it is changed.
    ''' </summary>
    <DefaultValue(-1)> _
    Public Property HeadersHeight As Integer
        Get
            Return HeadersHeight_v
        End Get
        Set(value As Integer)
            HeadersHeight_v = value
            OnMiscChanged()
        End Set
    End Property
    Private HeadersHeight_v As Integer = -1
    'http://msdn.microsoft.com/en-us/library/system.windows.forms.datagridview.columnheadersheight.aspx
    'property DataGridView.ColumnHeadersHeightSizeMode 

    <DefaultValue(GetType(DataGridViewColumnHeadersHeightSizeMode), "AutoSize")> _
    Public Property HeightSizeMode As DataGridViewColumnHeadersHeightSizeMode
        Get
            Return HeightSizeMode_v
        End Get
        Set(value As DataGridViewColumnHeadersHeightSizeMode)
            HeightSizeMode_v = value
            OnMiscChanged()
        End Set
    End Property
    Private HeightSizeMode_v As DataGridViewColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize

    <DefaultValue(True)> _
    Public Property HeadersVisible As Boolean
        Get
            Return HeadersVisible_v
        End Get
        Set(value As Boolean)
            HeadersVisible_v = value
            OnMiscChanged()
        End Set
    End Property
    Private HeadersVisible_v As Boolean = True

    <DefaultValue(True)> _
    Public Property EnableVisualStyles As Boolean
        Get
            Return EnableVisualStyles_v
        End Get
        Set(value As Boolean)
            EnableVisualStyles_v = value
            OnMiscChanged()
        End Set
    End Property
    Private EnableVisualStyles_v As Boolean = True

    <DefaultValue(True), _
    Description("True - User can resize all Column Headers' widths (AllowUserToResizeColumns).")> _
    Public Property WidthResizable As Boolean
        Get
            Return WidthResizable_v
        End Get
        Set(value As Boolean)
            WidthResizable_v = value
            OnMiscChanged()
        End Set
    End Property
    Private WidthResizable_v As Boolean = True 'Basic(Width Resizable)
#End Region

End Class
End Namespace
