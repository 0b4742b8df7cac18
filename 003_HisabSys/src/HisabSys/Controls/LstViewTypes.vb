Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace HisabSys

''' <summary>
''' Native list view group states (LVGS_*).
''' </summary>
<Flags()> _
Public Enum GroupState
    LVGS_NORMAL = &H0
    LVGS_COLLAPSED = &H1
    LVGS_HIDDEN = &H2
    LVGS_NOHEADER = &H4
    LVGS_COLLAPSIBLE = &H8
    LVGS_FOCUSED = &H10
    LVGS_SELECTED = &H20
    LVGS_SUBSETED = &H40
    LVGS_SUBSETLINKFOCUSED = &H80
    LVGS_ALL = &HFF
End Enum

''' <summary>
''' The group states this library sets, kept in the group's Tag.
''' </summary>
<Flags()> _
Public Enum ListViewGroupState
    Normal = 0
    Collapsed = 1
    Hidden = 2
    NoHeader = 4
    Collapsible = 8
    Focused = 16
    Selected = 32
End Enum

''' <summary>
''' Fields of LVGROUP that LVM_SETGROUPINFO applies (LVGF_*).
''' </summary>
<Flags()> _
Public Enum ListViewGroupMask
    None = &H0
    Header = &H1
    Footer = &H2
    State = &H4
    Align = &H8
    GroupId = &H10
End Enum

''' <summary>
''' The native LVGROUP structure, sent by reference to LVM_SETGROUPINFO.
''' </summary>
<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
Public Class LVGROUP
    Public CbSize As Integer
    Public Mask As ListViewGroupMask
    <MarshalAs(UnmanagedType.LPWStr)> Public PszHeader As String
    Public CchHeader As Integer
    <MarshalAs(UnmanagedType.LPWStr)> Public PszFooter As String
    Public CchFooter As Integer
    Public IGroupId As Integer
    Public StateMask As Integer
    Public State As ListViewGroupState
    Public UAlign As Integer
End Class

''' <summary>
''' What lies under the mouse in a LstView.
''' </summary>
Public Class LvHitTestInfo
    Public Item As ListViewItem
    Public SubItem As ListViewItem.ListViewSubItem
    Public ColumnIndex As Integer = -1
    Public Group As ListViewGroup

    ''' <summary>
    ''' What lies under a point of the column header.
    ''' </summary>
    Public Class HeaderHitTestInfo
        Public ColumnIndex As Integer = -1
        Public IsOverCheckBox As Boolean
        Public OverDividerIndex As Integer = -1
    End Class
End Class

''' <summary>
''' Options of the grouping of a LstView. A change raises OptionsChanged.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class LstViewGroupByOptions
    Public Event OptionsChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private UseFirstCharOnly_v As Boolean
    <DefaultValue(False)> _
    Public Property UseFirstCharOnly() As Boolean
        Get
            Return UseFirstCharOnly_v
        End Get
        Set(ByVal value As Boolean)
            UseFirstCharOnly_v = value
            RaiseEvent OptionsChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Private CollapsedAllInitially_v As Boolean
    <DefaultValue(False)> _
    Public Property CollapsedAllInitially() As Boolean
        Get
            Return CollapsedAllInitially_v
        End Get
        Set(ByVal value As Boolean)
            CollapsedAllInitially_v = value
            RaiseEvent OptionsChanged(Me, EventArgs.Empty)
        End Set
    End Property
End Class

End Namespace
