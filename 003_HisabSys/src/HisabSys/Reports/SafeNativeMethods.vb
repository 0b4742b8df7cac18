' Declares the Windows print spooler, GDI and user32 entry points used by the reporting code,
' together with the structures marshaled to them. Spooler calls share one printer handle.
' OpenPrinter produces the handle, form, settings and raw-output calls use it, and ClosePrinter
' releases it. Raw output follows a fixed nesting: start the document, then start a page, write
' bytes, end the page, and end the document. The class keeps no state of its own; callers own
' every handle and unmanaged buffer they pass in.
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Printing

Namespace HisabSys.Reports
    ''' <summary>
    ''' Skips the runtime's unmanaged-code permission stack walk on each call into these functions.
    ''' </summary>
    <System.Security.SuppressUnmanagedCodeSecurity()> _
    Friend NotInheritable Class SafeNativeMethods

        ''' <summary>
        ''' Taking the defaults by reference lets the caller choose the access rights the handle is
        ''' opened with.
        ''' </summary>
        Friend Declare Auto Function OpenPrinter Lib "winspool.Drv" (ByVal printerName As String, ByRef phPrinter As IntPtr, ByRef pd As structPrinterDefaults) As Boolean
        ''' <summary>
        ''' Releases a handle from either OpenPrinter overload; each successful open needs exactly
        ''' one close.
        ''' </summary>
        Friend Declare Auto Function ClosePrinter Lib "winspool.Drv" (ByVal phPrinter As IntPtr) As Boolean
        ''' <summary>
        ''' Level 1 means the form argument is read as a FormInfo1; the wide alias matches that
        ''' structure's Unicode name field.
        ''' </summary>
        Friend Declare Auto Function AddForm Lib "winspool.Drv" Alias "AddFormW" (ByVal phPrinter As IntPtr, <MarshalAs(UnmanagedType.I4)> _
                                                                            ByVal level As Int32, ByRef form As FormInfo1) As Boolean
        ''' <summary>
        ''' Removes a form from the printer by name; the handle needs administer access just as
        ''' AddForm does.
        ''' </summary>
        Friend Declare Auto Function DeleteForm Lib "winspool.Drv" (ByVal phPrinter As IntPtr, <MarshalAs(UnmanagedType.LPTStr)> _
                                                                ByVal pName As String) As Boolean

        'GDI Calls
        <DllImport("GDI32.dll", EntryPoint:="CreateDC", CharSet:=CharSet.Unicode, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
        Friend Shared Function CreateDC(<MarshalAs(UnmanagedType.LPTStr)> ByVal pDrive As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal pName As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal pOutput As String, ByRef pDevMode As structDevMode) As IntPtr
        End Function
        ''' <summary>
        ''' Applies a new device mode to an existing device context; a zero return means failure,
        ''' and the Win32 error code can then be read because SetLastError is on.
        ''' </summary>
        <DllImport("GDI32.dll", EntryPoint:="ResetDC", CharSet:=CharSet.Unicode, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
        Friend Shared Function ResetDC(ByVal hDC As IntPtr, ByRef pDevMode As structDevMode) As IntPtr
        End Function
        ''' <summary>
        ''' Releases a device context obtained from CreateDC.
        ''' </summary>
        Friend Declare Unicode Function DeleteDC Lib "GDI32.dll" (ByVal hDC As IntPtr) As Boolean

        ''' <summary>
        ''' The level says which printer-information layout pPrinter points to; the buffer is
        ''' typically filled first by GetPrinter at the same level.
        ''' </summary>
        Friend Declare Auto Function SetPrinter Lib "winspool.Drv" Alias "SetPrinterA" (ByVal hPrinter As IntPtr, <MarshalAs(UnmanagedType.I4)> _
                                                                            ByVal level As Integer, ByVal pPrinter As IntPtr, <MarshalAs(UnmanagedType.I4)> ByVal command As Integer) As Boolean

        ' PrinterProperties
        Friend Declare Function DocumentProperties Lib "winspool.Drv" Alias "DocumentPropertiesA" (ByVal hwnd As IntPtr, ByVal hPrinter As IntPtr, <MarshalAs(UnmanagedType.LPTStr)> _
                                                                            ByVal pDeviceName As String, ByVal pDevModeOutput As IntPtr, ByVal pDevModeInput As IntPtr, ByVal fMode As Integer) As Integer
        ''' <summary>
        ''' Used twice: called with a zero size, it fails and reports the bytes needed in dwNeeded;
        ''' the caller allocates that many bytes and calls again to fill the buffer.
        ''' </summary>
        Friend Declare Function GetPrinter Lib "winspool.Drv" Alias "GetPrinterA" (ByVal hPrinter As IntPtr, ByVal dwLevel As Integer, ByVal pPrinter As IntPtr, ByVal dwBuf As Integer, ByRef dwNeeded As Integer) As Boolean
        ''' <summary>
        ''' Waits at most timeout milliseconds for the target window; the message's own return value
        ''' comes back through result.
        ''' </summary>
        Friend Declare Auto Function SendMessageTimeout Lib "user32.dll" (ByVal windowHandle As IntPtr, _
                                                                           ByVal Msg As UInt32, ByVal wParam As IntPtr, ByVal lParam As IntPtr, ByVal flags As SendMessageTimeoutFlags, _
                                                                           ByVal timeout As UInt32, ByRef result As IntPtr) As IntPtr


        ''' <summary>
        ''' ANSI overload taking the defaults as a pointer, so IntPtr.Zero can be passed to open
        ''' with default access.
        ''' </summary>
        Friend Declare Ansi Function OpenPrinter Lib "winspool.Drv" Alias "OpenPrinterA" (ByVal szPrinter As String, _
                                                ByRef hPrinter As IntPtr, ByVal pd As IntPtr) As Boolean

        ''' <summary>
        ''' Level 1 document info is passed by pointer; the In attribute means nothing is copied
        ''' back into the managed object.
        ''' </summary>
        Friend Declare Ansi Function StartDocPrinter Lib "winspool.Drv" Alias "StartDocPrinterA" (ByVal hPrinter As IntPtr, ByVal level As Integer, <[In]()> <MarshalAs(UnmanagedType.LPStruct)> ByVal di As LPrinter.DOCINFOA) As Boolean

        Friend Declare Function EndDocPrinter Lib "winspool.Drv" (ByVal hPrinter As IntPtr) As Boolean

        ''' <summary>
        ''' Must come after StartDocPrinter and be paired with EndPagePrinter before EndDocPrinter
        ''' closes the job.
        ''' </summary>
        Friend Declare Function StartPagePrinter Lib "winspool.Drv" (ByVal hPrinter As IntPtr) As Boolean

        Friend Declare Function EndPagePrinter Lib "winspool.Drv" (ByVal hPrinter As IntPtr) As Boolean

        ''' <summary>
        ''' pBytes must point to dwCount unmanaged bytes; dwWritten tells how many were actually
        ''' accepted, which can be fewer than requested.
        ''' </summary>
        Friend Declare Function WritePrinter Lib "winspool.Drv" (ByVal hPrinter As IntPtr, ByVal pBytes As IntPtr, ByVal dwCount As Integer, ByRef dwWritten As Integer) As Boolean

        ''' <summary>
        ''' Field order mirrors FORM_INFO_1; Flags comes first, then the name pointer, paper size
        ''' and printable rectangle.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
        Friend Structure FormInfo1
            <MarshalAs(UnmanagedType.I4)> _
            Public Flags As UInt32
            <MarshalAs(UnmanagedType.LPTStr)> _
            Public pName As String
            ''' <summary>
            ''' Sizes are in thousandths of a millimetre, so an A4 sheet of 210 by 297 mm is 210000
            ''' by 297000.
            ''' </summary>
            Public Size As structSize
            ''' <summary>
            ''' Uses the same units as Size; a form printable to its edges has left and top at 0,
            ''' right equal to the width, and bottom equal to the height.
            ''' </summary>
            Public ImageableArea As structRect
        End Structure

        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
        Friend Structure structSize
            Public width As Int32
            Public height As Int32
        End Structure

        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
        Friend Structure structRect
            Public left As Int32
            Public top As Int32
            Public right As Int32
            Public bottom As Int32
        End Structure

        ''' <summary>
        ''' Mirrors PRINTER_DEFAULTS; a zero pDevMode leaves the printer's default device mode in
        ''' place.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
        Friend Structure structPrinterDefaults
            <MarshalAs(UnmanagedType.LPTStr)> Public pDatatype As String
            Public pDevMode As IntPtr
            <MarshalAs(UnmanagedType.I4)> Public DesiredAccess As Int32
        End Structure

        ''' <summary>
        ''' Fields follow the DEVMODE layout in order; before the structure is passed, dmSize is
        ''' usually set to its marshaled size and dmFields marks which members carry values.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
        Friend Structure structDevMode
            ''' <summary>
            ''' Stored inline as 32 characters, so a longer device name is cut off with room left
            ''' for the terminator.
            ''' </summary>
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> _
            Public dmDeviceName As String
            <MarshalAs(UnmanagedType.U2)> _
            Public dmSpecVersion As Int16
            <MarshalAs(UnmanagedType.U2)> _
            Public dmDriverVersion As Int16
            <MarshalAs(UnmanagedType.U2)> _
            Public dmSize As Int16
            ''' <summary>
            ''' Counts driver-private bytes that follow the public fields; those bytes are not part
            ''' of this structure.
            ''' </summary>
            <MarshalAs(UnmanagedType.U2)> _
            Public dmDriverExtra As Int16
            ''' <summary>
            ''' Bit mask naming the members the driver should read.
            ''' </summary>
            <MarshalAs(UnmanagedType.U4)> _
            Public dmFields As Int32
            <MarshalAs(UnmanagedType.I2)> _
            Public dmOrientation As Int16
            ''' <summary>
            ''' A standard paper index; custom sizes go in dmPaperLength and dmPaperWidth, in tenths
            ''' of a millimetre.
            ''' </summary>
            <MarshalAs(UnmanagedType.I2)> _
            Public dmPaperSize As Int16
            <MarshalAs(UnmanagedType.I2)> _
            Public dmPaperLength As Int16
            <MarshalAs(UnmanagedType.I2)> _
            Public dmPaperWidth As Int16
            <MarshalAs(UnmanagedType.I2)> _
            Public dmScale As Int16
            <MarshalAs(UnmanagedType.I2)> _
            Public dmCopies As Int16
            <MarshalAs(UnmanagedType.I2)> _
            Public dmDefaultSource As Int16
            <MarshalAs(UnmanagedType.I2)> _
            Public dmPrintQuality As Int16
            <MarshalAs(UnmanagedType.I2)> _
            Public dmColor As Int16
            <MarshalAs(UnmanagedType.I2)> _
            Public dmDuplex As Int16
            <MarshalAs(UnmanagedType.I2)> _
            Public dmYResolution As Int16
            <MarshalAs(UnmanagedType.I2)> _
            Public dmTTOption As Int16
            <MarshalAs(UnmanagedType.I2)> _
            Public dmCollate As Int16
            ''' <summary>
            ''' The form name is also fixed at 32 characters inline.
            ''' </summary>
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> _
            Public dmFormName As String
            <MarshalAs(UnmanagedType.U2)> _
            Public dmLogPixels As Int16
            <MarshalAs(UnmanagedType.U4)> _
            Public dmBitsPerPel As Int32
            <MarshalAs(UnmanagedType.U4)> _
            Public dmPelsWidth As Int32
            <MarshalAs(UnmanagedType.U4)> _
            Public dmPelsHeight As Int32
            <MarshalAs(UnmanagedType.U4)> _
            Public dmNup As Int32
            <MarshalAs(UnmanagedType.U4)> _
            Public dmDisplayFrequency As Int32
            <MarshalAs(UnmanagedType.U4)> _
            Public dmICMMethod As Int32
            <MarshalAs(UnmanagedType.U4)> _
            Public dmICMIntent As Int32
            <MarshalAs(UnmanagedType.U4)> _
            Public dmMediaType As Int32
            <MarshalAs(UnmanagedType.U4)> _
            Public dmDitherType As Int32
            <MarshalAs(UnmanagedType.U4)> _
            Public dmReserved1 As Int32
            <MarshalAs(UnmanagedType.U4)> _
            Public dmReserved2 As Int32
        End Structure

        ''' <summary>
        ''' Values may be combined; for example, SMTO_BLOCK Or SMTO_ABORTIFHUNG gives &amp;H3.
        ''' </summary>
        <System.Flags()> _
        Public Enum SendMessageTimeoutFlags As UInteger
            SMTO_NORMAL = &H0
            SMTO_BLOCK = &H1
            SMTO_ABORTIFHUNG = &H2
            SMTO_NOTIMEOUTIFNOTHUNG = &H8
        End Enum

    End Class
End Namespace
