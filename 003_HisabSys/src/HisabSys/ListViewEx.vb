' Supports the Controls.LstView list view with group features beyond what Windows Forms exposes.
' It supplies event argument types for item counts, cancellable group expand or collapse, and
' group state changes. Its helpers set a group's native state, header and footer by sending
' LVM_SETGROUPINFO to the control's window. They find the native group by reading ListViewGroup's
' non-public ID through reflection and fall back to the group's index; when called from another
' thread, they hop onto the control's thread with Invoke. setGroupState stores the last state it
' applied in the group's Tag, and setGroupFooter reads that Tag to decide how to collapse and
' restore the group around its update.
Imports System.Runtime.InteropServices ' marshal, SizeOf
Imports System.Reflection

Namespace HisabSys

''' <summary>
''' Carries an item count for an event; the value is fixed at construction.
''' </summary>
Public Class ItemsCountEventArgs
    Inherits EventArgs

#Region "Class Scope Declarations"
    Private _count As Integer

#End Region

#Region "Constructor"

    Public Sub New(ByVal count As Integer)
        ' call superclass constructor
        MyBase.New()

        ' set structure variable
        Me._count = count
    End Sub

#End Region

#Region "Public Properties"

    Public ReadOnly Property Count() As Integer
        Get
            Return Me._count
        End Get
    End Property

#End Region

End Class

Public Class CancellableEventArgs
    Inherits EventArgs
    ''' <summary>
    ''' A handler sets this to True to ask the raiser to cancel.
    ''' </summary>
    Public Canceled As Boolean
End Class

''' <summary>
''' Lets a handler inspect a group and cancel its expand or collapse; the group's state is read from
''' the native control on every query.
''' </summary>
Public Class GroupExpandingCollapsingEventArgs
    Inherits CancellableEventArgs
    Private ReadOnly olvGroup As ListViewGroup

    Public Sub New(ByVal group As ListViewGroup)
        ' A group is required, since every state query goes through it.
        If group Is Nothing Then Throw New ArgumentNullException("group")

        Me.olvGroup = group
    End Sub

    Public ReadOnly Property Group() As ListViewGroup
        Get
            Return olvGroup
        End Get
    End Property

    ''' <summary>
    ''' True while the group is currently collapsed, meaning the pending change opens it.
    ''' </summary>
    Public ReadOnly Property IsExpanding() As Boolean
        Get
            Return Me.GetOneState(GroupState.LVGS_COLLAPSED)
        End Get
    End Property

    ''' <summary>
    ''' True only when every bit of mask is set in the current state.
    ''' </summary>
    Private Function GetOneState(ByVal mask As GroupState) As Boolean
        Dim state As GroupState = Me.GetState()
        Return ((state And mask) = mask)
    End Function

    Protected Function GetState() As GroupState
        ' Group.ListView must be a Controls.LstView, or the cast throws. If GetGroupID returns
        ' Nothing, .Value throws InvalidOperationException.
        Return LvNativeMethods.GetGroupState(DirectCast(Group.ListView, Controls.LstView), LstViewCollapsibleGroup.GetGroupID(Group).Value, GroupState.LVGS_ALL)
    End Function
End Class

Public Class GroupStateChangedEventArgs
    Inherits EventArgs
    Private ReadOnly group_v As ListViewGroup
    Private ReadOnly oldState_v As GroupState
    Private ReadOnly newState_v As GroupState

    Public Sub New(ByVal group As ListViewGroup, ByVal oldState As GroupState, ByVal newState As GroupState)
        Me.group_v = group
        Me.oldState_v = oldState
        Me.newState_v = newState
    End Sub

    Public ReadOnly Property Collapsed() As Boolean
        Get
            ' True only when the collapsed flag is clear in oldState and set in newState. A group
            ' that is collapsed in both states gives False, as does one that moves from collapsed
            ' to open. The other flag properties follow the same pattern.
            Return ((oldState_v And GroupState.LVGS_COLLAPSED) <> GroupState.LVGS_COLLAPSED AndAlso (newState_v And GroupState.LVGS_COLLAPSED) = GroupState.LVGS_COLLAPSED)
        End Get
    End Property

    Public ReadOnly Property Focused() As Boolean
        Get
            Return ((oldState_v And GroupState.LVGS_FOCUSED) <> GroupState.LVGS_FOCUSED AndAlso (newState_v And GroupState.LVGS_FOCUSED) = GroupState.LVGS_FOCUSED)
        End Get
    End Property

    Public ReadOnly Property Selected() As Boolean
        Get
            Return ((oldState_v And GroupState.LVGS_SELECTED) <> GroupState.LVGS_SELECTED AndAlso (newState_v And GroupState.LVGS_SELECTED) = GroupState.LVGS_SELECTED)
        End Get
    End Property

    Public ReadOnly Property Uncollapsed() As Boolean
        Get
            Return ((oldState_v And GroupState.LVGS_COLLAPSED) = GroupState.LVGS_COLLAPSED AndAlso (newState_v And GroupState.LVGS_COLLAPSED) <> GroupState.LVGS_COLLAPSED)
        End Get
    End Property

    Public ReadOnly Property Unfocused() As Boolean
        Get
            Return ((oldState_v And GroupState.LVGS_FOCUSED) = GroupState.LVGS_FOCUSED AndAlso (newState_v And GroupState.LVGS_FOCUSED) <> GroupState.LVGS_FOCUSED)
        End Get
    End Property

    Public ReadOnly Property Unselected() As Boolean
        Get
            Return ((oldState_v And GroupState.LVGS_SELECTED) = GroupState.LVGS_SELECTED AndAlso (newState_v And GroupState.LVGS_SELECTED) <> GroupState.LVGS_SELECTED)
        End Get
    End Property

    Public ReadOnly Property Group() As ListViewGroup
        Get
            Return group_v
        End Get
    End Property

    Public ReadOnly Property OldState() As GroupState
        Get
            Return oldState_v
        End Get
    End Property

    Public ReadOnly Property NewState() As GroupState
        Get
            Return newState_v
        End Get
    End Property
End Class

Friend Class LstViewCollapsibleGroup
    Private Const LVM_FIRST As Integer = &H1000
    ''' <summary>
    ''' wParam carries the group id, and lParam carries the LVGROUP whose Mask chooses which fields
    ''' the control changes.
    ''' </summary>
    Private Const LVM_SETGROUPINFO As Integer = (LVM_FIRST + 147)
    Private Const WM_LBUTTONUP As Integer = &H202

    <DllImport("User32.dll", EntryPoint:="SendMessage")>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As LVGROUP) As Integer
    End Function

    ''' <summary>
    ''' These delegates match setGroupState and setGroupFooter, so Invoke can call those methods
    ''' again on the control's thread.
    ''' </summary>
    Private Delegate Sub CallBackSetGroupState(ByVal lvGroup As ListViewGroup, ByVal state As ListViewGroupState)
    Private Delegate Sub CallbackSetGroupString(ByVal lvGroup As ListViewGroup, ByVal value As String)

    ''' <summary>
    ''' Reads the non-public instance ID property by reflection. Returns Nothing when that property
    ''' is absent or yields Nothing. lvGroup must not be Nothing, since GetType is called on it.
    ''' </summary>
    Friend Shared Function GetGroupID(ByVal lvGroup As ListViewGroup) As Integer?
        Dim rtnval As Integer? = Nothing
        Dim GrpTp As Type = lvGroup.GetType()
        If GrpTp IsNot Nothing Then
            Dim pInfo As PropertyInfo = GrpTp.GetProperty("ID", BindingFlags.Instance Or BindingFlags.NonPublic)
            If pInfo IsNot Nothing Then
                Dim tmprtnval As Object = pInfo.GetValue(lvGroup, Nothing)
                If tmprtnval IsNot Nothing Then rtnval = DirectCast(tmprtnval, Integer?)
            End If
        End If
        Return rtnval
    End Function

    Friend Shared Sub setGroupState(ByVal lvGroup As ListViewGroup, ByVal state As ListViewGroupState)
        ' Does nothing off Windows or on Windows versions below 6 (before Vista), or for a group not yet in a
        ' list view.
        If Environment.OSVersion.Platform <> PlatformID.Win32NT OrElse Environment.OSVersion.Version.Major < 6 Then Return
        If lvGroup Is Nothing OrElse lvGroup.ListView Is Nothing Then Return

        If lvGroup.ListView.InvokeRequired Then
            ' Invoke blocks until this method runs again on the control's thread, where
            ' InvokeRequired is False and the else branch does the work.
            lvGroup.ListView.Invoke(New CallBackSetGroupState(AddressOf setGroupState), lvGroup, state)
        Else
            Dim GrpId As Integer? = GetGroupID(lvGroup)
            Dim gIndex As Integer = lvGroup.ListView.Groups.IndexOf(lvGroup)
            Dim lvg As New LVGROUP
            ' The native control reads CbSize to learn the structure size, so it is set before any
            ' send.
            lvg.CbSize = Marshal.SizeOf(lvg)
            lvg.State = state
            ' This Mask limits the update to the state field and leaves header and footer as they
            ' are.
            lvg.Mask = ListViewGroupMask.State
            If GrpId.HasValue Then
                lvg.IGroupId = GrpId.Value
                SendMessage(lvGroup.ListView.Handle, LVM_SETGROUPINFO, GrpId.Value, lvg)
            Else
                lvg.IGroupId = gIndex
                SendMessage(lvGroup.ListView.Handle, LVM_SETGROUPINFO, gIndex, lvg)
            End If
            ' Refresh repaints the control so the new collapsed or expanded look shows at once.
            lvGroup.ListView.Refresh()
            ' Tag records the state last applied, and setGroupFooter reads it back.
            lvGroup.Tag = state
        End If
    End Sub

    ''' <summary>
    ''' With bAppended, the text is GroupHeaderPrefix, then the group's managed Header, then header.
    ''' For example, Header "Sales" with header " (3)" gives the prefix followed by "Sales (3)".
    ''' Header is never assigned here, so repeated calls rebuild from the same base instead of
    ''' stacking suffixes.
    ''' </summary>
    Friend Shared Sub setGroupHeader(ByVal lvGroup As ListViewGroup, ByVal header As String, Optional ByVal bAppended As Boolean = True)
        If Environment.OSVersion.Platform <> PlatformID.Win32NT OrElse Environment.OSVersion.Version.Major < 6 Then Return
        If lvGroup Is Nothing OrElse lvGroup.ListView Is Nothing Then Return

        If lvGroup.ListView.InvokeRequired Then
            ' bAppended goes along, so the call made on the control's thread sets the same text.
            lvGroup.ListView.Invoke(New Action(Of ListViewGroup, String, Boolean)(AddressOf setGroupHeader), lvGroup, header, bAppended)
        Else
            Dim GrpId As Integer? = GetGroupID(lvGroup)
            Dim gIndex As Integer = lvGroup.ListView.Groups.IndexOf(lvGroup)
            Dim lvg As New LVGROUP
            lvg.CbSize = Marshal.SizeOf(lvg)
            If bAppended Then
                Dim cHeader As String = lvGroup.Header
                ' A header that is a single space or empty shows as (nul), so the group still has
                ' a visible name.
                If lvGroup.Header.Equals(" ") Or IsEmpty(lvGroup.Header.ToString()) Then cHeader = "(nul)"
                lvg.PszHeader = DirectCast(lvGroup.ListView, Controls.LstView).GroupHeaderPrefix & cHeader & header
            Else
                lvg.PszHeader = header
            End If
            lvg.Mask = ListViewGroupMask.Header
            If GrpId.HasValue Then
                lvg.IGroupId = GrpId.Value
                SendMessage(lvGroup.ListView.Handle, LVM_SETGROUPINFO, GrpId.Value, lvg)
            Else
                lvg.IGroupId = gIndex
                SendMessage(lvGroup.ListView.Handle, LVM_SETGROUPINFO, gIndex, lvg)
            End If
        End If
    End Sub

    Friend Shared Sub setGroupFooter(ByVal lvGroup As ListViewGroup, ByVal footer As String)
        If Environment.OSVersion.Platform <> PlatformID.Win32NT OrElse Environment.OSVersion.Version.Major < 6 Then Return
        If lvGroup Is Nothing OrElse lvGroup.ListView Is Nothing Then Return

        If lvGroup.ListView.InvokeRequired Then
            lvGroup.ListView.Invoke(New CallbackSetGroupString(AddressOf setGroupFooter), lvGroup, footer)
        Else
            Dim GrpId As Integer? = GetGroupID(lvGroup)
            Dim gIndex As Integer = lvGroup.ListView.Groups.IndexOf(lvGroup)
            Dim lvg As New LVGROUP
            lvg.CbSize = Marshal.SizeOf(lvg)
            ' The footer is always preceded by GroupFooterPrefix, which requires the owner to be a
            ' Controls.LstView.
            lvg.PszFooter = DirectCast(lvGroup.ListView, Controls.LstView).GroupFooterPrefix & footer
            lvg.Mask = ListViewGroupMask.Footer
            ' With a known id, the state around the send depends on Tag. A Tag holding Collapsible
            ' (collapsed or not) is set to Collapsible|Collapsed, then back to that Tag. A Tag of
            ' Nothing is collapsed, then set to Normal. Any other Tag is set to Normal after the
            ' send, so a collapsed group ends expanded. Each setGroupState call also rewrites Tag.
            If GrpId.HasValue Then
                Dim bCollapsible As Boolean = False
                ' lastState is read only when bCollapsible is True, and by then it has been
                ' replaced by Tag.
                Dim lastState As ListViewGroupState = ListViewGroupState.Collapsible
                If lvGroup.Tag IsNot Nothing Then
                    If (lvGroup.Tag And ListViewGroupState.Collapsible) = ListViewGroupState.Collapsible Then
                        bCollapsible = True
                        lastState = lvGroup.Tag
                        setGroupState(lvGroup, ListViewGroupState.Collapsible Or ListViewGroupState.Collapsed)
                    End If
                Else
                    setGroupState(lvGroup, ListViewGroupState.Collapsed)
                End If
                lvg.IGroupId = GrpId.Value
                SendMessage(lvGroup.ListView.Handle, LVM_SETGROUPINFO, GrpId.Value, lvg)
                If bCollapsible Then
                    setGroupState(lvGroup, lastState)
                Else
                    setGroupState(lvGroup, ListViewGroupState.Normal)
                End If
            Else
                ' Without an ID, the footer is sent by index with no collapse and restore around
                ' it, and Tag stays unchanged.
                lvg.IGroupId = gIndex
                SendMessage(lvGroup.ListView.Handle, LVM_SETGROUPINFO, gIndex, lvg)
            End If
        End If
    End Sub
End Class

''' <summary>
''' Ties a LstView to an object and a rectangle. Type is derived once, in the constructor, from the
''' object's runtime type.
''' </summary>
Public Class tLvInfoBase
#Region "Scope Variable"
    Private owner_v As Controls.LstView
    Private Item_v As Object
    Private Type_v As eLvInfo
    Private Bounds_v As Rectangle
    Private Tag_v As Object
#End Region

#Region "Constructor"

    Public Sub New(ByVal owner As Controls.LstView, ByVal itm As Object, ByVal bund As Rectangle)
        owner_v = owner
        Item_v = Nothing
        Item_v = itm
        Bounds_v = bund
        Type_v = eLvInfo.NA
        ' An object that is neither ListViewItem nor ColumnHeader, including Nothing, stays
        ' eLvInfo.NA.
        If TypeOf itm Is ListViewItem Then
            Type_v = eLvInfo.Item
        ElseIf TypeOf itm Is ColumnHeader Then
            Type_v = eLvInfo.Column
        End If

        Tag_v = Nothing
    End Sub

#End Region

#Region "Publics"

    Public ReadOnly Property LstView() As Controls.LstView
        Get
            Return owner_v
        End Get
    End Property

    Public ReadOnly Property Item() As Object
        Get
            Return Item_v

        End Get
    End Property

    Public ReadOnly Property Type() As eLvInfo
        Get
            Return Type_v
        End Get
    End Property

    Public ReadOnly Property Bounds() As Rectangle
        Get
            Return Bounds_v
        End Get
    End Property

    ''' <summary>
    ''' Tag is the only member that can be changed after construction; the constructor clears it.
    ''' </summary>
    Public Property Tag() As Object
        Get
            Return Tag_v
        End Get
        Set(ByVal value As Object)
            Tag_v = value
        End Set
    End Property

#End Region

End Class

End Namespace
