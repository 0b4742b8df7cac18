' Puts the Win32 calls that the list view, header and forms use behind shared managed methods.
' Many wrappers run the native call through OnUser32, which turns a missing library or entry point
' into the default of the return type, so callers keep working where the native DLLs are absent.
' GetVersionEx and IsEscPressed catch the same two exceptions inline instead. The LvNativeMethods
' helpers first ask Control.FromHandle whether a handle belongs to a control of this process and
' answer from that control before falling back to user32. The message helpers build a native
' structure, send it by reference with SendMessage and read back what the control filled in;
' CaptureWindow uses DrawToBitmap and needs no native call.
Imports System.Runtime.InteropServices

Namespace HisabSys

''' <summary>
''' The user32, kernel32, shell32 and ole32 calls the controls and forms make.
''' </summary>
<System.Security.SuppressUnmanagedCodeSecurity()> _
Friend NotInheritable Class SafeNativeMethods

    ''' <summary>
    ''' Virtual-key code of Esc, read only by IsEscPressed.
    ''' </summary>
    Private Const VK_ESCAPE As Integer = &H1B

    ''' <summary>
    ''' Each SendMessage comes in an IntPtr form for handle-sized values and an Integer form for
    ''' callers that carry handles as Integer. Auto binds the Unicode or ANSI export, while
    ''' SendMessageA always binds the ANSI one. These are Friend and called directly, so a missing
    ''' user32 raises at the caller instead of falling back.
    ''' </summary>
    Friend Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    Friend Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Friend Declare Ansi Function SendMessageA Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Friend Declare Ansi Function SendMessageA Lib "user32.dll" (ByVal hWnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' The 32-suffixed declarations are Private and reached only through the wrappers below; Alias
    ''' maps each one to the real export name.
    ''' </summary>
    Private Declare Auto Function GetWindow32 Lib "user32.dll" Alias "GetWindow" (ByVal hWnd As IntPtr, ByVal uCmd As Integer) As IntPtr
    Private Declare Auto Function SetWindowLong32 Lib "user32.dll" Alias "SetWindowLong" (ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    Private Declare Auto Function SetLayeredWindowAttributes32 Lib "user32.dll" Alias "SetLayeredWindowAttributes" (ByVal hWnd As IntPtr, ByVal crKey As Integer, ByVal bAlpha As Byte, ByVal dwFlags As Integer) As Boolean
    Private Declare Auto Function GetSystemMenu32 Lib "user32.dll" Alias "GetSystemMenu" (ByVal hWnd As IntPtr, ByVal bRevert As Boolean) As IntPtr
    Private Declare Auto Function GetMenuItemCount32 Lib "user32.dll" Alias "GetMenuItemCount" (ByVal hMenu As IntPtr) As Integer
    Private Declare Auto Function RemoveMenu32 Lib "user32.dll" Alias "RemoveMenu" (ByVal hMenu As IntPtr, ByVal nPosition As Integer, ByVal wFlags As Integer) As Boolean
    Friend Declare Auto Function GetSystemMetrics Lib "user32.dll" (ByVal nIndex As Integer) As Integer
    Friend Declare Auto Function GetAsyncKeyState Lib "user32.dll" (ByVal vKey As Integer) As Short
    ''' <summary>
    ''' Two overloads like SendMessage, with nShowCmd handle-sized or Integer to match; called
    ''' directly, with no fallback.
    ''' </summary>
    Friend Declare Auto Function ShellExecute Lib "shell32.dll" (ByVal hwnd As IntPtr, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As IntPtr) As IntPtr
    Friend Declare Auto Function ShellExecute Lib "shell32.dll" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    ''' <summary>
    ''' None of the kernel32 or ole32 calls takes a string, so no character set needs choosing here.
    ''' </summary>
    Private Declare Function GetCurrentProcess32 Lib "kernel32.dll" Alias "GetCurrentProcess" () As IntPtr
    Private Declare Function SetProcessWorkingSetSize32 Lib "kernel32.dll" Alias "SetProcessWorkingSetSize" (ByVal hProcess As IntPtr, ByVal dwMinimumWorkingSetSize As Integer, ByVal dwMaximumWorkingSetSize As Integer) As Integer
    Private Declare Function CoInitialize32 Lib "ole32.dll" Alias "CoInitialize" (ByVal pvReserved As IntPtr) As Integer
    Private Declare Sub CoUninitialize32 Lib "ole32.dll" Alias "CoUninitialize" ()

    ''' <summary>
    ''' The window-menu and layered-window calls; where user32 is not there (Mono), they do nothing and
    ''' return 0, Nothing or False.
    ''' </summary>
    Friend Shared Function GetSystemMenu(ByVal hWnd As IntPtr, ByVal bRevert As Boolean) As IntPtr
        ' Each lambda captures its arguments; where user32 is missing, the IntPtr result comes
        ' back as IntPtr.Zero.
        Return OnUser32(Function() GetSystemMenu32(hWnd, bRevert))
    End Function
    Friend Shared Function GetMenuItemCount(ByVal hMenu As IntPtr) As Integer
        Return OnUser32(Function() GetMenuItemCount32(hMenu))
    End Function
    Friend Shared Function RemoveMenu(ByVal hMenu As IntPtr, ByVal nPosition As Integer, ByVal wFlags As Integer) As Boolean
        Return OnUser32(Function() RemoveMenu32(hMenu, nPosition, wFlags))
    End Function
    Friend Shared Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
        Return OnUser32(Function() SetWindowLong32(hWnd, nIndex, dwNewLong))
    End Function
    Friend Shared Function SetLayeredWindowAttributes(ByVal hWnd As IntPtr, ByVal crKey As Integer, ByVal bAlpha As Byte, ByVal dwFlags As Integer) As Boolean
        Return OnUser32(Function() SetLayeredWindowAttributes32(hWnd, crKey, bAlpha, dwFlags))
    End Function
    Friend Shared Function GetWindow(ByVal hWnd As IntPtr, ByVal uCmd As Integer) As IntPtr
        Return OnUser32(Function() GetWindow32(hWnd, uCmd))
    End Function
    Friend Shared Function GetWindow(ByVal hWnd As Integer, ByVal uCmd As Integer) As Integer
        ' Widens the handle into an IntPtr, reuses the IntPtr wrapper and its fallback, then
        ' narrows the result; ToInt32 raises OverflowException for a returned handle outside the
        ' Integer range.
        Return GetWindow(New IntPtr(hWnd), uCmd).ToInt32()
    End Function
    ''' <summary>COM initialisation; where ole32 is not there (Mono), nothing to initialise.</summary>
    Friend Shared Function CoInitialize(ByVal pvReserved As IntPtr) As Integer
        ' OnUser32 catches any missing DLL or entry point, not only user32's, so it serves ole32
        ' too; the fallback 0 reads as the success code S_OK to a caller that checks the HRESULT.
        Return OnUser32(Function() CoInitialize32(pvReserved))
    End Function
    Friend Shared Sub CoUninitialize()
        ' CoUninitialize returns nothing, so the lambda returns a dummy 0 only to fit Func(Of T);
        ' the value is discarded.
        OnUser32(Function()
                     CoUninitialize32()
                     Return 0
                 End Function)
    End Sub
    ''' <summary>The working-set trim; where kernel32 is not there (Mono), nothing to trim.</summary>
    Friend Shared Function GetCurrentProcess() As IntPtr
        ' GetCurrentProcess yields a pseudo-handle for the calling process, not one that needs
        ' closing; the fallback is IntPtr.Zero.
        Return OnUser32(Function() GetCurrentProcess32())
    End Function
    Friend Shared Function SetProcessWorkingSetSize(ByVal hProcess As IntPtr, ByVal dwMinimumWorkingSetSize As Integer, ByVal dwMaximumWorkingSetSize As Integer) As Integer
        ' The sizes are declared Integer, so they are limited to the Integer range; the fallback
        ' result is 0.
        Return OnUser32(Function() SetProcessWorkingSetSize32(hProcess, dwMinimumWorkingSetSize, dwMaximumWorkingSetSize))
    End Function
    ''' <summary>A native call, or the type's default where its library or entry point is missing (Mono).</summary>
    Friend Shared Function OnUser32(Of T)(ByVal f As Func(Of T)) As T
        ' Only the two filtered exception types are swallowed; anything else thrown by f,
        ' including marshaling errors, reaches the caller.
        Try
            Return f()
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            ' Nothing converts to the default of T: 0, False or IntPtr.Zero for the types used in
            ' this file.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' True while the Esc key is down. Where the key state cannot be read, it is False.
    ''' </summary>
    Friend Shared Function IsEscPressed() As Boolean
        Try
            ' Bit 0x8000 is set while the key is down at the moment of the call; the low "pressed
            ' since" bit is ignored. The Short widens to Integer with sign extension, so a down
            ' key's negative value still keeps bit 0x8000.
            Return (GetAsyncKeyState(VK_ESCAPE) And &H8000) <> 0
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Return False
        End Try
    End Function
End Class

''' <summary>
''' The list view and header control messages that LstView sends.
''' </summary>
<System.Security.SuppressUnmanagedCodeSecurity()> _
Friend NotInheritable Class LvNativeMethods

    ''' <summary>
    ''' Message numbers are offsets from the list view base 0x1000 and the header base 0x1200, as in
    ''' the Windows common controls headers.
    ''' </summary>
    Private Const LVM_FIRST As Integer = &H1000
    Private Const LVM_GETGROUPSTATE As Integer = LVM_FIRST + 92
    Private Const LVM_SETGROUPMETRICS As Integer = LVM_FIRST + 155
    Private Const HDM_FIRST As Integer = &H1200
    Private Const HDM_HITTEST As Integer = HDM_FIRST + 6
    ''' <summary>
    ''' Both values are bits of HDHITTESTINFO.flags, and each is tested separately by its own query
    ''' below.
    ''' </summary>
    Private Const HHT_ONHEADER As Integer = &H2
    Private Const HHT_ONDIVIDER As Integer = &H4
    Private Const SB_HORZ As Integer = 0
    Private Const SB_VERT As Integer = 1
    ''' <summary>
    ''' GWL_STYLE selects the window style; WS_HSCROLL and WS_VSCROLL are the style bits that are
    ''' set while each scroll bar is shown.
    ''' </summary>
    Private Const GWL_STYLE As Integer = -16
    Private Const WS_HSCROLL As Integer = &H100000
    Private Const WS_VSCROLL As Integer = &H200000

    ''' <summary>
    ''' Sequential layout keeps the field order of the native RECT for marshaling.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Friend Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure

    ''' <summary>
    ''' Passed to the control exactly as given, so the caller must fill cbSize (its marshaled size)
    ''' and mask before SetGroupMetrics.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Friend Structure LVGROUPMETRICS
        Public cbSize As UInteger
        Public mask As UInteger
        Public Left As UInteger
        Public Top As UInteger
        Public Right As UInteger
        Public Bottom As UInteger
        Public crLeft As Integer
        Public crTop As Integer
        Public crRight As Integer
        Public crBottom As Integer
        Public crHeader As Integer
        Public crFooter As Integer
    End Structure

    ''' <summary>
    ''' Point marshals as two Integers, X then Y, matching the native POINT; it is read in the
    ''' header's client coordinates.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure HDHITTESTINFO
        Public pt As Point
        Public flags As Integer
        Public iItem As Integer
    End Structure

    ''' <summary>
    ''' The ByRef overloads let the control write its results back into the managed structure.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage")> _
    Friend Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="SendMessage")> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByRef lParam As LVGROUPMETRICS) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="SendMessage")> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByRef lParam As HDHITTESTINFO) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="GetWindowRect")> _
    Private Shared Function GetWindowRectNative(ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    End Function
    <DllImport("user32.dll", EntryPoint:="GetClientRect")> _
    Private Shared Function GetClientRectNative(ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    End Function
    <DllImport("user32.dll", EntryPoint:="GetWindowLong")> _
    Private Shared Function GetWindowLongNative(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    End Function
    <DllImport("user32.dll", EntryPoint:="GetScrollPos")> _
    Private Shared Function GetScrollPosNative(ByVal hWnd As IntPtr, ByVal nBar As Integer) As Integer
    End Function

    ''' <summary>
    ''' The screen rectangle of a window: of the control itself where the handle is one of this
    ''' program's, else from user32; False where neither knows it (user32 missing under Mono).
    ''' </summary>
    Friend Shared Function GetWindowRect(ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
        ' FromHandle returns Nothing for a window that is not a WinForms control of this process.
        Dim c As Control = Control.FromHandle(hWnd)
        If c IsNot Nothing Then
            ' The client area is mapped to the screen, so borders are left out: a control whose
            ' client area is 100×50 gives a 100×50 rectangle at the screen position of the client
            ' origin.
            Dim r As Rectangle = c.RectangleToScreen(c.ClientRectangle)
            lpRect.left = r.Left : lpRect.top = r.Top : lpRect.right = r.Right : lpRect.bottom = r.Bottom
            Return True
        End If
        Dim rc As RECT
        ' rc is captured by the lambda and passed ByRef to the native call; where user32 is
        ' missing it stays all zero and ok is False.
        Dim ok As Boolean = SafeNativeMethods.OnUser32(Function() GetWindowRectNative(hWnd, rc))
        ' lpRect is overwritten even when the call failed.
        lpRect = rc
        Return ok
    End Function
    ''' <summary>
    ''' The fallback 0 is a style with no bits, which GetVisibleScrollbars reports as None.
    ''' </summary>
    Friend Shared Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
        Return SafeNativeMethods.OnUser32(Function() GetWindowLongNative(hWnd, nIndex))
    End Function
    Private Shared Function GetScrollPos(ByVal hWnd As IntPtr, ByVal nBar As Integer) As Integer
        Return SafeNativeMethods.OnUser32(Function() GetScrollPosNative(hWnd, nBar))
    End Function

    ''' <summary>
    ''' The client rectangle of a window, from 0,0.
    ''' </summary>
    Friend Shared Function GetClientRect(ByVal hWnd As IntPtr, ByRef rect As Rectangle) As Boolean
        Dim c As Control = Control.FromHandle(hWnd)
        If c IsNot Nothing Then
            ' ClientRectangle always starts at 0,0, matching the native result.
            rect = c.ClientRectangle
            Return True
        End If
        Dim rc As RECT
        If Not SafeNativeMethods.OnUser32(Function() GetClientRectNative(hWnd, rc)) Then Return False
        ' The native RECT holds edges, so width and height are differences: left 0, top 0, right
        ' 300, bottom 200 gives Rectangle(0, 0, 300, 200).
        rect = New Rectangle(rc.left, rc.top, rc.right - rc.left, rc.bottom - rc.top)
        Return True
    End Function

    Friend Shared Function GetScrollPosition(ByVal lv As ListView, ByVal horizontal As Boolean) As Integer
        ' Reading lv.Handle creates the window handle if it does not exist yet.
        Return GetScrollPos(lv.Handle, If(horizontal, SB_HORZ, SB_VERT))
    End Function

    Private Shared Function HeaderHitTest(ByVal hWndHeader As IntPtr, ByVal pt As Point) As HDHITTESTINFO
        ' A new structure is all zero, so if the control writes nothing back, flags stays 0 and
        ' both queries below return -1.
        Dim info As New HDHITTESTINFO
        info.pt = pt
        SendMessage(hWndHeader, HDM_HITTEST, 0, info)
        Return info
    End Function

    ''' <summary>
    ''' Index of the header column under the point, or -1.
    ''' </summary>
    Friend Shared Function GetColumnUnderPoint(ByVal hWndHeader As IntPtr, ByVal pt As Point) As Integer
        Dim info As HDHITTESTINFO = HeaderHitTest(hWndHeader, pt)
        ' On a header item, iItem is the index of that item.
        If (info.flags And HHT_ONHEADER) <> 0 Then Return info.iItem
        Return -1
    End Function

    ''' <summary>
    ''' Index of the column whose divider is under the point, or -1.
    ''' </summary>
    Friend Shared Function GetDividerUnderPoint(ByVal hWndHeader As IntPtr, ByVal pt As Point) As Integer
        Dim info As HDHITTESTINFO = HeaderHitTest(hWndHeader, pt)
        ' On a divider, iItem names the column that owns the divider under the point.
        If (info.flags And HHT_ONDIVIDER) <> 0 Then Return info.iItem
        Return -1
    End Function

    Friend Shared Function GetGroupState(ByVal lv As Controls.LstView, ByVal groupId As Integer, ByVal mask As GroupState) As GroupState
        ' wParam carries the group id and lParam the states to ask about; only masked bits come
        ' back. With mask LVGS_COLLAPSED the result is LVGS_COLLAPSED (1) for a collapsed group,
        ' else LVGS_NORMAL (0).
        Return CType(SendMessage(lv.Handle, LVM_GETGROUPSTATE, groupId, CInt(mask)).ToInt32, GroupState)
    End Function

    Friend Shared Sub SetGroupMetrics(ByVal lv As ListView, ByVal metrics As LVGROUPMETRICS)
        ' Sent through the ByRef overload, but this Sub takes metrics ByVal, so anything the
        ' control writes back does not reach the caller.
        SendMessage(lv.Handle, LVM_SETGROUPMETRICS, 0, metrics)
    End Sub

    Friend Shared Function GetVisibleScrollbars(ByVal c As Control) As ScrollBars
        ' Reads the live window style, so the result reflects the scroll bars shown at this
        ' moment.
        Dim style As Integer = GetWindowLong(c.Handle, GWL_STYLE)
        Dim hs As Boolean = (style And WS_HSCROLL) <> 0
        Dim vs As Boolean = (style And WS_VSCROLL) <> 0
        ' A style with both 0x100000 and 0x200000 set gives Both; with neither set it falls
        ' through to None.
        If hs AndAlso vs Then Return ScrollBars.Both
        If hs Then Return ScrollBars.Horizontal
        If vs Then Return ScrollBars.Vertical
        Return ScrollBars.None
    End Function
End Class

Namespace ZENVAREX
    ''' <summary>
    ''' Window capture.
    ''' </summary>
    Public NotInheritable Class Win32
        ''' <summary>
        ''' Draws the control as it looks now into bmp, from its top-left corner.
        ''' </summary>
        Public Shared Sub CaptureWindow(ByVal c As Control, ByVal bmp As Bitmap)
            ' Either argument Nothing leaves the bitmap untouched.
            If c Is Nothing OrElse bmp Is Nothing Then Return
            ' The drawn area is the smaller of bitmap and control in each dimension: a 200×100
            ' bitmap and a 150×300 control give a 150×100 rectangle.
            c.DrawToBitmap(bmp, New Rectangle(0, 0, Math.Min(bmp.Width, c.Width), Math.Min(bmp.Height, c.Height)))
        End Sub
    End Class
End Namespace

End Namespace

Namespace HisabSys
''' <summary>
''' List view item count and header sort arrow messages.
''' </summary>
<System.Security.SuppressUnmanagedCodeSecurity()> _
Friend NotInheritable Class NativeMethods
    ''' <summary>
    ''' HDM_GETITEM and HDM_SETITEM are the Unicode message forms; only the format field is asked
    ''' for, so no text crosses.
    ''' </summary>
    Private Const LVM_SETITEMCOUNT As Integer = &H102F
    Private Const HDM_GETITEM As Integer = &H120B
    Private Const HDM_SETITEM As Integer = &H120C
    Private Const HDI_FORMAT As Integer = &H4
    Private Const HDF_SORTDOWN As Integer = &H200
    Private Const HDF_SORTUP As Integer = &H400

    ''' <summary>
    ''' Layout includes the filter and state fields; the mask decides which of them the control
    ''' reads or writes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure HDITEM
        Public mask As Integer
        Public cxy As Integer
        Public pszText As IntPtr
        Public hbm As IntPtr
        Public cchTextMax As Integer
        Public fmt As Integer
        Public lParam As IntPtr
        Public iImage As Integer
        Public iOrder As Integer
        Public type As Integer
        Public pvFilter As IntPtr
        Public state As Integer
    End Structure

    <DllImport("user32.dll", EntryPoint:="SendMessage")> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="SendMessage")> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByRef lParam As HDITEM) As IntPtr
    End Function

    ''' <summary>
    ''' The Windows version record that GetVersionEx fills (Win.vb, oLIB.Systems).
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Friend Structure OSVERSIONINFOEX
        ''' <summary>
        ''' The caller must set this to the structure's marshaled size before GetVersionEx.
        ''' </summary>
        Public dwOSVersionInfoSize As Integer
        Public dwMajorVersion As Integer
        Public dwMinorVersion As Integer
        Public dwBuildNumber As Integer
        Public dwPlatformId As Integer
        ''' <summary>
        ''' ByValTStr marshals an inline buffer of 128 characters, whose width follows the Auto
        ''' character set.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=128)> _
        Public szCSDVersion As String
        Public wServicePackMajor As Short
        Public wServicePackMinor As Short
        Public wSuiteMask As Short
        Public wProductType As Byte
        Public wReserved As Byte
    End Structure

    ''' <summary>
    ''' CharSet.Auto binds the Unicode export where the platform has it.
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Auto, EntryPoint:="GetVersionEx")> _
    Private Shared Function GetVersionEx32(ByRef osVersionInfo As OSVERSIONINFOEX) As Boolean
    End Function
    ''' <summary>GetVersionEx; where kernel32 has no such entry point (Mono), False, as for a failed call.</summary>
    Friend Shared Function GetVersionEx(ByRef osVersionInfo As OSVERSIONINFOEX) As Boolean
        Try
            ' The same filter as OnUser32 is written inline because osVersionInfo is ByRef, and a
            ' lambda cannot capture a ByRef parameter.
            Return GetVersionEx32(osVersionInfo)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Declared without a wrapper, so a missing entry point raises EntryPointNotFoundException at
    ''' the caller.
    ''' </summary>
    <DllImport("kernel32.dll")> _
    Friend Shared Function GetProductInfo(ByVal dwOSMajorVersion As Integer, ByVal dwOSMinorVersion As Integer, _
                                          ByVal dwSpMajorVersion As Integer, ByVal dwSpMinorVersion As Integer, _
                                          ByRef pdwReturnedProductType As Integer) As Boolean
    End Function

    Friend Shared Sub SetItemCount(ByVal lv As ListView, ByVal count As Integer)
        ' The new count goes in wParam; lParam 0 passes no extra flags.
        SendMessage(lv.Handle, LVM_SETITEMCOUNT, count, 0)
    End Sub

    Friend Shared Sub SetHeaderSortArrow(ByVal hHeader As IntPtr, ByVal index As Integer, ByVal order As SortOrder)
        ' Only HDI_FORMAT is set, so HDM_GETITEM fills just fmt and the other fields stay zero.
        Dim item As New HDITEM With {.mask = HDI_FORMAT}
        SendMessage(hHeader, HDM_GETITEM, index, item)
        ' Both arrow bits are cleared first so a change of direction never leaves both set, and
        ' SortOrder.None leaves neither. Example: fmt 0x4400 (string plus up arrow) with
        ' Descending becomes 0x4000, then 0x4200.
        item.fmt = item.fmt And Not (HDF_SORTDOWN Or HDF_SORTUP)
        If order = SortOrder.Ascending Then item.fmt = item.fmt Or HDF_SORTUP
        If order = SortOrder.Descending Then item.fmt = item.fmt Or HDF_SORTDOWN
        ' Writes fmt back under the same mask, so other format bits such as alignment stay as they
        ' were.
        SendMessage(hHeader, HDM_SETITEM, index, item)
    End Sub
End Class
End Namespace
