' Gathers shared Windows and WinForms helpers: drive lists taken from My.Computer.FileSystem,
' activation of open forms, placement of forms below the main form's title, status and menu bars,
' and cursor moves that hand back the old position so it can be restored later. It also launches
' files and shell commands and lets a control drag its form, with the drag state kept in shared
' fields. MoveFormByThisControl must run before the mouse handlers do anything, and only one
' control and form pair is tracked at a time. The nested Win class reports memory, OS, runtime and
' user details. Its Versions class builds an OS display name from Environment.OSVersion,
' GetVersionEx and the registry, then caches it.
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.ApplicationServices
Namespace HisabSys
Partial Public Class oLIB
    Partial Public NotInheritable Class Systems


        '' this for move and drag form by custome control.
        Private Shared bit As Integer
        ''' <summary>
        ''' p1 holds the form's location and p2 holds the mouse point inside the dragging control,
        ''' both captured at mouse-down; only p2 enters the move arithmetic.
        ''' </summary>
        Private Shared p1, p2 As Point
        ''' <summary>
        ''' Form moved by the drag handlers, set together with oOBj in MoveFormByThisControl; until
        ''' that call it is Nothing.
        ''' </summary>
        Private Shared oFrm As Form

        Public Shared Sub AtivateLastForm()

            ' Walks Application.OpenForms from the last-opened form back and activates the first form that is
            ' not named "WaitForm" and already has a window handle. If there is none, nothing is
            ' activated.
            If Application.OpenForms.Count > 0 Then
                For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                    Dim f As Form = Application.OpenForms(i)
                    If f.Name.Equals("WaitForm") Then
                        Continue For
                    Else
                        If f.IsHandleCreated Then
                            f.Activate()
                            Exit For
                        End If
                    End If
                Next
            End If
        End Sub
        ''' <summary>
        ''' Alias that only forwards to AtivateLastForm, so both names behave identically.
        ''' </summary>
        Public Shared Sub ActivateLastScreen()
            AtivateLastForm()
        End Sub

        ''' <summary>
        ''' Builds a fresh list on every read, so the result is a snapshot of the drives present at
        ''' that moment; with no drives it is an empty collection, not Nothing.
        ''' </summary>
        Public Shared ReadOnly Property AllDriveCollections As ObjectModel.ReadOnlyCollection(Of IO.DriveInfo)
            Get
                Dim lst As New List(Of IO.DriveInfo)
                Dim roDriveInfo As ObjectModel.ReadOnlyCollection(Of IO.DriveInfo) = Nothing
                If My.Computer.FileSystem.Drives.Count > 0 Then
                    For Each d In My.Computer.FileSystem.Drives
                        lst.Add(d)
                    Next
                End If

                roDriveInfo = Nothing
                roDriveInfo = New ObjectModel.ReadOnlyCollection(Of IO.DriveInfo)(lst)

                Return roDriveInfo
            End Get
        End Property

        ''' <summary>
        ''' Same snapshot approach as AllDriveCollections but keeps only drives whose DriveType is
        ''' Fixed; an empty result is an empty read-only collection.
        ''' </summary>
        Public Shared ReadOnly Property FixedDriveCollections As ObjectModel.ReadOnlyCollection(Of IO.DriveInfo)
            Get
                Dim lst As New List(Of IO.DriveInfo)
                Dim roDriveInfo As ObjectModel.ReadOnlyCollection(Of IO.DriveInfo) = Nothing
                If My.Computer.FileSystem.Drives.Count > 0 Then
                    For Each d In My.Computer.FileSystem.Drives
                        If d.DriveType = IO.DriveType.Fixed Then
                            lst.Add(d)
                        End If
                    Next
                End If

                roDriveInfo = Nothing
                roDriveInfo = New ObjectModel.ReadOnlyCollection(Of IO.DriveInfo)(lst)

                Return roDriveInfo
            End Get
        End Property

        ''' <summary>
        ''' Alias of FixedDriveCollections, so hard drives here means exactly the Fixed drive type.
        ''' </summary>
        Public Shared ReadOnly Property HardDriveCollections As ObjectModel.ReadOnlyCollection(Of IO.DriveInfo)
            Get
                Return FixedDriveCollections
            End Get
        End Property


        ''' <summary>
        ''' Keeps only drives of type Removable, built as a new snapshot per read like the other
        ''' drive lists.
        ''' </summary>
        Public Shared ReadOnly Property RemovableDriveCollections As ObjectModel.ReadOnlyCollection(Of IO.DriveInfo)
            Get
                Dim lst As New List(Of IO.DriveInfo)
                Dim roDriveInfo As ObjectModel.ReadOnlyCollection(Of IO.DriveInfo) = Nothing
                If My.Computer.FileSystem.Drives.Count > 0 Then
                    For Each d In My.Computer.FileSystem.Drives
                        If d.DriveType = IO.DriveType.Removable Then
                            lst.Add(d)
                        End If
                    Next
                End If

                roDriveInfo = Nothing
                If Not lst Is Nothing Then
                    roDriveInfo = New ObjectModel.ReadOnlyCollection(Of IO.DriveInfo)(lst)
                End If

                Return roDriveInfo
            End Get
        End Property
        ''' <summary>
        ''' Alias of RemovableDriveCollections; pen drives are whatever Windows reports as
        ''' Removable.
        ''' </summary>
        Public Shared ReadOnly Property PenDriveCollections As ObjectModel.ReadOnlyCollection(Of IO.DriveInfo)
            Get
                Return RemovableDriveCollections
            End Get
        End Property

        ''' <summary>
        ''' Keeps only CDRom drives; optical drives with no disc inserted still appear, because only
        ''' DriveType is tested.
        ''' </summary>
        Public Shared ReadOnly Property CdDriveCollections As ObjectModel.ReadOnlyCollection(Of IO.DriveInfo)
            Get
                Dim lst As New List(Of IO.DriveInfo)
                Dim roDriveInfo As ObjectModel.ReadOnlyCollection(Of IO.DriveInfo) = Nothing
                If My.Computer.FileSystem.Drives.Count > 0 Then
                    For Each d In My.Computer.FileSystem.Drives
                        If d.DriveType = IO.DriveType.CDRom Then
                            lst.Add(d)
                        End If
                    Next
                End If

                roDriveInfo = Nothing
                roDriveInfo = New ObjectModel.ReadOnlyCollection(Of IO.DriveInfo)(lst)

                Return roDriveInfo
            End Get
        End Property

        ''' <summary>
        ''' Shared flag, True until reset, read through ShowWaitInForm and changed only through the
        ''' write-only ShowWaitInFormReset.
        ''' </summary>
        Private Shared ShowWaitInForm_v As Boolean = True
        Public Shared ReadOnly Property ShowWaitInForm As Boolean
            Get
                Return ShowWaitInForm_v
            End Get
        End Property
        Public Shared WriteOnly Property ShowWaitInFormReset As Boolean
            Set(value As Boolean)
                ShowWaitInForm_v = value
            End Set
        End Property

        ''' <summary>
        ''' Caption height from SystemInformation, used as the smallest top offset in
        ''' SetFormPosition.
        ''' </summary>
        Public Shared ReadOnly Property HeightTitleBar As Integer
            Get
                Return SystemInformation.CaptionHeight
            End Get
        End Property

        ''' <summary>
        ''' Prefers the main form's status strip; if that is Nothing it falls back to the
        ''' HisabStatusBar label, and with neither it contributes 0 to the offsets in
        ''' SetFormPosition.
        ''' </summary>
        Public Shared ReadOnly Property HeightHisabStatusBar As Integer
            Get

                If SystemData.MainForm.StripStatus IsNot Nothing Then
                    Return SystemData.MainForm.StripStatus.Height
                ElseIf SystemData.HisabStatusBar.LabelHisabStatus IsNot Nothing Then
                    Return SystemData.HisabStatusBar.LabelHisabStatus.Height
                Else
                    Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns 0 when the main form has no menu strip, so the menu-based positions then
        ''' collapse to title plus status heights.
        ''' </summary>
        Public Shared ReadOnly Property HeightHisabMenuBar As Integer
            Get
                If SystemData.MainForm.StripMenu IsNot Nothing Then
                    Return SystemData.MainForm.StripMenu.Height
                Else
                    Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Forwards to the outer oLIB.SetFormLocation with the same arguments.
        ''' </summary>
        Public Shared Sub SetFormLocation(ByRef f2 As Form, ByRef targetObj As Object, extraHt As Integer)
            oLIB.SetFormLocation(f2, targetObj, extraHt)
        End Sub

        ''' <summary>
        ''' Vertical anchor choices for SetFormPosition; Center hands placement to Windows instead
        ''' of computing Top and Left.
        ''' </summary>
        Enum eFormPosition
            BelowHisabTitleBar
            BelowHisabStatusBar
            BelowHisabMenuBar
            BelowHisabMenu2Times
            Center
        End Enum
        ''' <summary>
        ''' Computes a top offset by stacking bar heights and centres the form horizontally in the
        ''' primary working area, then applies them only for non-Center positions.
        ''' </summary>
        Public Shared Sub SetFormPosition(ByRef f2 As Form, AtPosition As eFormPosition)

            ' Starts at the title-bar height, so Center keeps this default, but the value goes
            ' unused because CenterScreen positioning ignores Top.
            Dim ht As Integer = HeightTitleBar
            Dim wd As Integer = 0

            Select Case AtPosition
                Case eFormPosition.BelowHisabMenuBar
                    ' Stacks title, status and menu heights; e.g. 23 + 22 + 24 gives Top = 69.
                    ht = HeightTitleBar + HeightHisabStatusBar + HeightHisabMenuBar
                Case eFormPosition.BelowHisabMenu2Times
                    ht = HeightTitleBar + HeightHisabStatusBar + (HeightHisabMenuBar * 2)
                Case eFormPosition.BelowHisabStatusBar
                    ht = HeightTitleBar + HeightHisabStatusBar
                Case eFormPosition.BelowHisabTitleBar
                    ht = HeightTitleBar
            End Select

            ' Horizontal centring: with a working area 1366 wide and a form 801 wide, (1366 - 801)
            ' / 2 = 282.5 and CInt rounds half to even, giving Left = 282.
            wd = CInt((WorkingArea.Width - f2.Width) / 2)
            With f2

                If AtPosition = eFormPosition.Center Then
                    .StartPosition = FormStartPosition.CenterScreen
                Else
                    ' Manual start position is required before showing the form, otherwise Windows
                    ' overrides the Top and Left set next.
                    .StartPosition = FormStartPosition.Manual
                    .Top = ht
                    .Left = wd
                End If
            End With

        End Sub
        ''' <summary>
        ''' Default overload places the form just below the menu bar.
        ''' </summary>
        Public Shared Sub SetFormPosition(ByRef f2 As Form)
            SetFormPosition(f2, eFormPosition.BelowHisabMenuBar)
        End Sub


        ''' <summary>
        ''' Returns the cursor's screen coordinates, read straight from Cursor.Position.
        ''' </summary>
        Public Shared Function GetCursorLocation(ByRef targetForm As Form) As Point
            Return Cursor.Position
        End Function
        ''' <summary>
        ''' Records the current cursor position and leaves the form's Cursor set to the default
        ''' arrow; callers get the old point so they can restore it later.
        ''' </summary>
        Private Shared Function SetCursorLocation(ByRef targetForm As Form) As Point
            Dim ptOld As New Point(Cursor.Position)
            With targetForm
                .Cursor = New Cursor(Cursor.Current.Handle)
                .Cursor = Cursors.Default
            End With
            Return ptOld
        End Function
        ''' <summary>
        ''' Moves the cursor to an absolute screen point and returns where it was, for a later
        ''' ResetCursorLocation call.
        ''' </summary>
        Public Shared Function SetCursorAt(posion As Point, ByRef targetForm As Form) As Point
            Dim ptOld As New Point()
            ptOld = SetCursorLocation(targetForm)
            With targetForm
                Cursor.Position = posion
            End With
            Return ptOld
        End Function

        ''' <summary>
        ''' Moves the cursor to a corner or the centre of the form, computed from its screen
        ''' Location and Size, and returns the previous position.
        ''' </summary>
        Public Shared Function SetCursorLocation(ByVal posion As eFormCursor_LOC, ByRef targetForm As Form) As Point
            Dim ptOld As New Point()
            ptOld = SetCursorLocation(targetForm)
            With targetForm
                Dim pt As New Point()
                Select Case posion

                    Case eFormCursor_LOC.TopLeft
                        pt = New Point(.Location.X, .Location.Y)
                    Case eFormCursor_LOC.TopRight
                        ' Right-side points sit 5 pixels inside the right edge and bottom points
                        ' 30 pixels above the bottom edge; e.g. a form at (100,50) sized 400x300
                        ' gives BottomRight (495,320).
                        pt = New Point(.Location.X + .Size.Width - 5, .Location.Y)
                    Case eFormCursor_LOC.BottomLeft
                        pt = New Point(.Location.X, .Location.Y + .Size.Height - 30)
                    Case eFormCursor_LOC.BottomRight
                        pt = New Point(.Location.X + .Size.Width - 5, .Location.Y + .Size.Height - 30)
                    Case Else
                        ' Any other value centres the cursor: the same form gives (100 + 200, 50 +
                        ' 150) = (300,200).
                        pt = New Point(CInt(.Location.X + (.Size.Width) / 2), CInt(.Location.Y + (.Size.Height) / 2))
                End Select
                Cursor.Position = pt
            End With
            Return ptOld
        End Function

        ''' <summary>
        ''' Counterpart of the Set methods: pass back the point they returned to put the cursor
        ''' where it was.
        ''' </summary>
        Public Shared Sub ResetCursorLocation(oldPosition As Point)
            Cursor.Position = New Point(oldPosition)
        End Sub

        ''' <summary>
        ''' Returns a new PaperSize on each read; PaperSize measures in hundredths of an inch, so
        ''' 850 by 600 is 8.5 by 6 inches, matching the name.
        ''' </summary>
        Public Shared ReadOnly Property BillPaperSize As Printing.PaperSize
            Get
                Return New Printing.PaperSize("Hisab 8.5x6", 850, 600)
            End Get
        End Property
        ''' <summary>
        ''' Forwards to Reports.PaperToPrinter to apply the bill paper size to the default printer.
        ''' </summary>
        Public Shared Sub SetHisabBillPaperDefault()
            Reports.PaperToPrinter.SetHisabBillPaperSizeToDefaultPrinter()
        End Sub

        ''' <summary>
        ''' SystemInformation.WorkingArea is the primary display's desktop area excluding taskbars,
        ''' so centring in SetFormPosition ignores other monitors.
        ''' </summary>
        Public Shared ReadOnly Property WorkingArea() As Rectangle
            Get
                Return SystemInformation.WorkingArea
            End Get
        End Property

        Public Shared ReadOnly Property MonitorSize() As Size
            Get
                Return SystemInformation.PrimaryMonitorSize
            End Get
        End Property


        ''' <summary>
        ''' Major version only, as reported by Environment.OSVersion; e.g. 6 for all of Vista
        ''' through 8.1.
        ''' </summary>
        Public Shared ReadOnly Property os_ver() As Integer
            Get
                Return Environment.OSVersion.Version.Major
            End Get
        End Property

        ''' <summary>
        ''' The first test accepts any major above 6 or 6.4 and later; the second test only runs
        ''' when the first fails, which cannot happen for majors of 10 or more because they already
        ''' passed the first test.
        ''' </summary>
        Public Shared Function IsWin10OrLater() As Boolean
            Dim osv As OperatingSystem = Environment.OSVersion
            Dim ret As Boolean = False
            ' Win 10 is 6.4
            ret = osv.Version.Major > 6 OrElse osv.Version.Major = 6 AndAlso osv.Version.Minor >= 4
            If Not ret Then
                ret = osv.Version.Major > 10 OrElse osv.Version.Major = 10 AndAlso osv.Version.Minor >= 0
            End If
            Return ret
        End Function
        ''' <summary>
        ''' Accepts 6.3 and later, plus any major above 6.
        ''' </summary>
        Public Shared Function IsWin81OrLater() As Boolean
            Dim osv As OperatingSystem = Environment.OSVersion
            ' Win 8.1 is 6.3
            Return osv.Version.Major > 6 OrElse osv.Version.Major = 6 AndAlso osv.Version.Minor >= 3
        End Function
        ''' <summary>
        ''' Minor above 0 under major 6 means 6.1 or later; any major above 6 also passes.
        ''' </summary>
        Public Shared Function IsWin7OrLater() As Boolean
            Dim osv As OperatingSystem = Environment.OSVersion
            ' Win 7 is 6.1
            Return osv.Version.Major > 6 OrElse osv.Version.Major = 6 AndAlso osv.Version.Minor > 0
        End Function
        ''' <summary>
        ''' Only the major number is checked, so every 6.x and later version returns True.
        ''' </summary>
        Public Shared ReadOnly Property IsVistaOrLater() As Boolean
            Get
                ' Win XP is 5.1, Win Vista is 6.0
                Return Environment.OSVersion.Version.Major >= 6
            End Get
        End Property


        ''' <summary>
        ''' Does nothing if the file is missing; the extension is read first, but GetFileInfo does
        ''' not require the file to exist.
        ''' </summary>
        Public Shared Sub Open_Any_File(tcFILE As String)
            '	*-- Opens any kind of file. Just name the file and the OS determines how to handle it.
            '	*-- Vars
            Dim tcEXT As String
            '	*-- Init
            tcEXT = My.Computer.FileSystem.GetFileInfo(tcFILE).Extension.ToUpper
            If System.IO.File.Exists(tcFILE) Then
                ' Executables are started through Shell without focus; every other file goes to
                ' ShellExecute with the Open verb, so the program registered for its extension
                ' handles it.
                If tcEXT.ToUpper = ".EXE" Then
                    Dim lnShell As Integer = Shell(tcFILE, AppWinStyle.NormalNoFocus)
                Else
                    SafeNativeMethods.ShellExecute(CType(0, System.IntPtr), "Open", tcFILE, "", "", CType(1, System.IntPtr))
                End If
            End If

        End Sub

        ''' <summary>
        ''' Runs a command through cmd.exe; /K keeps the console open only when both ShowWindow and
        ''' permanent are True, and every other combination uses /C, which closes after the command.
        ''' </summary>
        Public Shared Sub RunCMD(command As String, Optional ShowWindow As Boolean = False, Optional WaitForProcessComplete As Boolean = False,
            Optional permanent As Boolean = False)
            '   *-- Vars
            Dim oProc As New Process
            Dim oStartInfo As New ProcessStartInfo
            ' E.g. RunCMD("dir", True, False, True) gives the arguments " /K dir"; with ShowWindow
            ' False the permanent flag is ignored and /C is used.
            oStartInfo.Arguments = " " & If(ShowWindow AndAlso permanent, "/K", "/C") & " " & command
            oStartInfo.FileName = "cmd.exe"
            ' CreateNoWindow and WindowStyle are both derived from ShowWindow, so a hidden run has
            ' no console window at all.
            oStartInfo.CreateNoWindow = Not ShowWindow
            Select Case ShowWindow
                Case True : oStartInfo.WindowStyle = ProcessWindowStyle.Normal
                Case False : oStartInfo.WindowStyle = ProcessWindowStyle.Hidden
            End Select
            oProc.StartInfo = oStartInfo
            oProc.Start()
            ' Waiting polls HasExited in a tight loop on the calling thread, so a UI caller stays
            ' blocked until cmd.exe exits.
            If WaitForProcessComplete Then
                Do While Not (oProc.HasExited)
                Loop
            End If

        End Sub

        ''' <summary>
        ''' Caption of the active form; when no form of this application is active, ActiveForm is
        ''' Nothing, the access throws, and the Catch returns an empty string.
        ''' </summary>
        Public Shared ReadOnly Property curWindow() As String
            Get
                Try
                    curWindow = Form.ActiveForm.Text
                Catch ex As Exception
                    curWindow = ""
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing when no form of this application is active; the Try only guards
        ''' unexpected errors.
        ''' </summary>
        Public Shared ReadOnly Property GetCurWindow() As Form
            Get

                Try
                    Return Form.ActiveForm

                Catch ex As Exception
                    Return Nothing
                End Try

            End Get
        End Property
        ''' <summary>
        ''' Matches by caption text, not form name, compared case-insensitively through ToLower; the
        ''' first match ends the search.
        ''' </summary>
        Public Shared Function IsThisFormOpened(formTxt As String) As Boolean
            Dim rt As Boolean = False

            For Each f As Form In Application.OpenForms
                If f.Text.ToString().ToLower() = formTxt.ToString().ToLower() Then
                    rt = True
                    Exit For
                End If
            Next

            Return rt
        End Function


        Private Shared WithEvents oOBj As Control
        ''' <summary>
        ''' Dragging works through shared fields, so calling this again retargets the drag to the
        ''' new control and form; MouseDown is wired with AddHandler, while MouseMove and MouseUp
        ''' follow oOBj through its WithEvents Handles clauses.
        ''' </summary>
        Public Shared Sub MoveFormByThisControl(ByRef o As Control, ByRef frm As Form)
            oOBj = o
            oFrm = frm
            AddHandler oOBj.MouseDown, AddressOf oOBj_MouseDown
        End Sub

        Private Shared Sub oOBj_MouseDown(sender As Object, e As MouseEventArgs)
            ' A control registered earlier keeps its AddHandler subscription after oOBj moves on,
            ' so this check ignores presses that do not come from the current control.
            If sender IsNot oOBj Then Exit Sub
            bit = 1
            p1 = oFrm.Location
            p2 = e.Location
        End Sub

        ''' <summary>
        ''' While bit is 1, the form shifts by the distance the mouse has moved from the press
        ''' point. E.g. pressing at (10,10) and moving to (15,12) moves the form by (5,2), and since
        ''' the control moves with the form, the next event's point is near (10,10) again.
        ''' </summary>
        Private Shared Sub oOBj_MouseMove(sender As Object, e As MouseEventArgs) Handles oOBj.MouseMove
            If bit = 1 Then
                With oFrm
                    .Location += e.Location - p2
                End With
            End If
        End Sub

        ''' <summary>
        ''' Releasing the button ends the drag; a release outside the control still reaches here
        ''' because WinForms captures the mouse on the pressed control.
        ''' </summary>
        Private Shared Sub oOBj_MouseUp(sender As Object, e As MouseEventArgs) Handles oOBj.MouseUp
            bit = 0
        End Sub
        ''' <summary>
        ''' Checks the current process's Windows token against the built-in Administrators role;
        ''' Win.IsAdminUser makes the same check through My.User.
        ''' </summary>
        Public Shared Function IsCurAdministrator() As Boolean
            '-----------------------------------------------
            ' check running user it admin or not.
            '-----------------------------------------------
            Dim identity As Security.Principal.WindowsIdentity = Security.Principal.WindowsIdentity.GetCurrent()
            Dim principal As New Security.Principal.WindowsPrincipal(identity)
            Return principal.IsInRole(Security.Principal.WindowsBuiltInRole.Administrator)

        End Function

        Partial Public NotInheritable Class Win
            '-----------------------
            'Windows Management
            '-----------------------

            Public Shared WriteOnly Property ExecuteModal() As String
                Set(ByVal Value As String)
                    '*-- Executes a file like a batch file and waits until the file returns before allowing more code to execute
                    '*-- Init
                    If Not IsEmpty(Value) Then
                        ' The value is normalised with an EXE extension before launch, then the
                        ' caller's thread blocks in WaitForExit until that process ends.
                        Value = oLIB.Files.ForceExt(Value, "EXE")
                        ' Empty Catch and Finally blocks swallow launch failures, so a missing or
                        ' failing program returns silently without signalling the caller.
                        Try
                            Using myProc As Process = Process.Start(Value)
                                myProc.WaitForExit()
                            End Using
                        Catch
                        Finally
                        End Try
                    End If

                End Set
            End Property
            ''' <summary>
            ''' Raw byte count; the Kb, Mb and Gb variants pass the same figure to ToKB, ToMB and
            ''' ToGB.
            ''' </summary>
            Public Shared Function TotalRam() As ULong
                Return My.Computer.Info.TotalPhysicalMemory
            End Function
            Public Shared Function TotalRamKb() As Integer
                Return ToKB(My.Computer.Info.TotalPhysicalMemory)
            End Function
            Public Shared Function TotalRamMb() As Integer
                Return ToMB(My.Computer.Info.TotalPhysicalMemory)
            End Function

            Public Shared Function TotalRamGb() As Integer
                Return ToGB(My.Computer.Info.TotalPhysicalMemory)
            End Function
            ''' <summary>
            ''' Available physical memory in bytes, read anew on each call, so two calls can differ.
            ''' </summary>
            Public Shared Function FreeRam() As ULong
                Return My.Computer.Info.AvailablePhysicalMemory
            End Function
            Public Shared Function FreeRamKb() As Integer
                Return ToKB(My.Computer.Info.AvailablePhysicalMemory)
            End Function
            Public Shared Function FreeRamMb() As Integer
                Return ToMB(My.Computer.Info.AvailablePhysicalMemory)
            End Function
            Public Shared Function FreeRamGb() As Integer
                Return ToGB(My.Computer.Info.AvailablePhysicalMemory)
            End Function

            ''' <summary>
            ''' ULong division in VB yields a Double, and the p format multiplies by 100 using the
            ''' current culture; e.g. 4 GB free of 16 GB gives 0.25, shown as 25.00 % or similar.
            ''' </summary>
            Public Shared Function TotalFreeRamPercent() As String
                Return (My.Computer.Info.AvailablePhysicalMemory / My.Computer.Info.TotalPhysicalMemory).ToString("p")
            End Function
            ''' <summary>
            ''' Used fraction is (total - available) / total; with 12 GB used of 16 GB this is 0.75,
            ''' formatted as a percentage.
            ''' </summary>
            Public Shared Function TotalUsedRamPercent() As String
                Return ((My.Computer.Info.TotalPhysicalMemory - My.Computer.Info.AvailablePhysicalMemory) / My.Computer.Info.TotalPhysicalMemory).ToString("p")
            End Function


            ''' <summary>
            ''' Total minus available, so it counts all memory in use, not just this process.
            ''' </summary>
            Public Shared Function TotalUsedRam() As ULong
                Return My.Computer.Info.TotalPhysicalMemory - My.Computer.Info.AvailablePhysicalMemory
            End Function
            Public Shared Function TotalUsedRamKb() As Integer
                Return ToKB(TotalUsedRam)
            End Function

            Public Shared Function TotalUsedRamMb() As Integer
                Return ToMB(TotalUsedRam)
            End Function
            Public Shared Function TotalUsedRamGb() As Integer
                Return ToGB(TotalUsedRam)
            End Function

            ''' <summary>
            ''' Virtual memory figures describe the current process's address space as reported by
            ''' My.Computer.Info, not system RAM.
            ''' </summary>
            Public Shared Function TotalVirtualMemory() As ULong
                Return My.Computer.Info.TotalVirtualMemory
            End Function
            Public Shared Function TotalFreeVirtualMemory() As ULong
                Return My.Computer.Info.AvailableVirtualMemory
            End Function
            Public Shared Function TotalUsedVirtualMemory() As ULong
                Return My.Computer.Info.TotalVirtualMemory - My.Computer.Info.AvailableVirtualMemory
            End Function
            ''' <summary>
            ''' Starts the path through the shell after AddBs normalises it, so a folder opens in
            ''' Explorer; an empty path is ignored.
            ''' </summary>
            Public Shared Sub OpenExplorer(path As String)
                '*-- Opens an Explorer window to the specified path
                '*-- Init
                If Not IsEmpty(path) Then Process.Start(AddBs(path))

            End Sub
            ''' <summary>
            ''' Returns the process ID that Shell gives back, or -1 when either argument is empty;
            ''' both IsEmpty checks always run because And does not short-circuit.
            ''' </summary>
            Public Shared Function OpenExplorer(path As String, file As String, Optional winStyle As AppWinStyle = AppWinStyle.NormalFocus) As Integer
                '*-- Opens an Explorer window to the specified path & then highlights the specified file name
                If Not IsEmpty(path) And Not IsEmpty(file) Then
                    ' The /select switch opens the folder with the named file highlighted; path
                    ' and file are joined with AddBs between them.
                    OpenExplorer = Shell("explorer /select, " & AddBs(path) & file, winStyle)
                Else
                    OpenExplorer = -1
                End If

            End Function

            ''' <summary>
            ''' Same value as the outer os_ver property, taken straight from Environment.OSVersion.
            ''' </summary>
            Public Shared ReadOnly Property VerMajor() As Integer
                Get
                    Return Environment.OSVersion.Version.Major
                End Get
            End Property

            Public Shared ReadOnly Property VerMinor() As Integer
                Get
                    Return Environment.OSVersion.Version.Minor
                End Get
            End Property


            ''' <summary>
            ''' Returns the full OperatingSystem object, which includes platform and service pack
            ''' details beyond the version numbers.
            ''' </summary>
            Public Shared ReadOnly Property OsInfo() As OperatingSystem
                Get
                    Return Environment.OSVersion
                End Get
            End Property


            Public Shared ReadOnly Property OsVer() As Version
                Get
                    Return Environment.OSVersion.Version
                End Get
            End Property

            Public Shared ReadOnly Property OsVerString() As String
                Get
                    Return Environment.OSVersion.Version.ToString()
                End Get
            End Property


            ''' <summary>
            ''' Version of the running .NET runtime, not of the operating system.
            ''' </summary>
            Public Shared ReadOnly Property RuntimeVer() As Version
                Get
                    Return Environment.Version
                End Get
            End Property

            Public Shared ReadOnly Property RuntimeVerString() As String
                Get
                    Return Environment.Version.ToString
                End Get
            End Property

            ''' <summary>
            ''' Uses My.User with the ApplicationServices BuiltInRole, equivalent in intent to
            ''' IsCurAdministrator.
            ''' </summary>
            Public Shared ReadOnly Property IsAdminUser() As Boolean
                Get
                    Return My.User.IsInRole(BuiltInRole.Administrator)
                End Get
            End Property

            Public Shared ReadOnly Property UserName() As String
                Get
                    If TypeOf My.User.CurrentPrincipal Is Security.Principal.WindowsPrincipal Then
                        Dim domainInfo() As String = Split(My.User.Name, "\")
                        Dim userNm As String = domainInfo(1)
                        Return userNm
                    Else
                        Return My.User.Name
                    End If
                End Get
            End Property

            Public Shared ReadOnly Property UserDomain() As String
                Get
                    If TypeOf My.User.CurrentPrincipal Is Security.Principal.WindowsPrincipal Then
                        Dim domainInfo() As String = Split(My.User.Name, "\")
                        Dim domainName As String = domainInfo(0)

                        Return domainName
                    Else
                        Return ""
                    End If

                End Get
            End Property

            Partial Public NotInheritable Class Versions
                ' Fields
                Private Shared s_Name As String
                ''' <summary>
                ''' Product and suite constants; PRODUCT_ENTERPRISE_SERVER is reused in Name for its
                ''' value 10 as a major version, and the literals 1 and 3 tested against
                ''' wProductType match VER_NT_WORKSTATION and VER_NT_SERVER.
                ''' </summary>
                Private Const PRODUCT_UNDEFINED As Integer = 0
                Private Const PRODUCT_ULTIMATE As Integer = 1
                Private Const PRODUCT_HOME_BASIC As Integer = 2
                Private Const PRODUCT_HOME_PREMIUM As Integer = 3
                Private Const PRODUCT_ENTERPRISE As Integer = 4
                Private Const PRODUCT_ENTERPRISE_SERVER As Integer = 10
                Private Const PRODUCT_PROFESSIONAL As Integer = 48
                Private Const VER_NT_WORKSTATION As Integer = 1
                Private Const VER_NT_SERVER As Integer = 3
                Private Const VER_SUITE_ENTERPRISE As Integer = 2
                Private Const VER_SUITE_DATACENTER As Integer = 128
                Private Const VER_SUITE_PERSONAL As Integer = 512

                ''' <summary>
                ''' Reads the registry ProductName and tests its prefix case-insensitively; a failed
                ''' read gives an empty string and therefore False.
                ''' </summary>
                Public Shared Function IsWindows10() As Boolean
                    Dim prod As String = RegistryRead("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "ProductName", "")
                    If prod.StartsWith("Windows 10", StringComparison.OrdinalIgnoreCase) Then
                        Return True
                    End If
                    Return False
                End Function

                ''' <summary>
                ''' Splits the path on backslashes, maps the upper-cased first part to a hive, and
                ''' rejoins the rest as the subkey path. E.g.
                ''' "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft" opens LocalMachine with subkey
                ''' "SOFTWARE\Microsoft".
                ''' </summary>
                Private Shared Function RegistryRead(RegistryPath As String, Field As String, DefaultValue As String) As String

                    Dim ret As String = ""
                    Dim strValue As String = ""
                    Dim regkey As String = ""

                    Try

                        Dim oReg As Microsoft.Win32.RegistryKey = Nothing
                        Dim Parts() As String = RegistryPath.Split("\"c)

                        If Parts.Length > 0 Then
                            Parts(0) = Parts(0).ToUpper
                            If Parts(0) = "HKEY_CLASSES_ROOT" Then
                                oReg = Microsoft.Win32.Registry.ClassesRoot
                            ElseIf Parts(0) = "HKEY_CURRENT_USER" Then
                                oReg = Microsoft.Win32.Registry.CurrentUser
                            ElseIf Parts(0) = "HKEY_LOCAL_MACHINE" Then
                                oReg = Microsoft.Win32.Registry.LocalMachine
                            ElseIf Parts(0) = "HKEY_USERS" Then
                                oReg = Microsoft.Win32.Registry.Users
                            ElseIf Parts(0) = "HKEY_CURRENT_CONFIG" Then
                                oReg = Microsoft.Win32.Registry.CurrentConfig
                            End If

                            If Not oReg Is Nothing Then
                                For i As Integer = 1 To Parts.Length - 1
                                    ' strValue is empty on the first pass and a backslash
                                    ' afterwards, so separators go only between parts.
                                    regkey += strValue + Parts(i)
                                    strValue = "\"
                                Next

                                ' A path with only a hive name, or an unknown hive, never opens a
                                ' key and returns an empty string rather than DefaultValue.
                                If Not regkey = "" Then
                                    oReg = oReg.OpenSubKey(regkey)
                                    ' DefaultValue applies only when the key opens but lacks the
                                    ' field; a missing subkey makes GetValue throw on Nothing, and
                                    ' the empty Catch then returns an empty string.
                                    ret = CStr(oReg.GetValue(Field, DefaultValue))
                                    oReg.Close()
                                End If

                            End If

                        End If

                    Catch
                    End Try

                    Return ret
                End Function

                ' Properties
                Public Shared ReadOnly Property Name() As String
                    Get
                        Dim os As OperatingSystem
                        Dim ver As NativeMethods.OSVERSIONINFOEX
                        Dim major, minor As Integer
                        ' The name is computed once and cached in s_Name, including "unknown", so
                        ' later calls never re-query the OS or registry.
                        If (s_Name IsNot Nothing) Then

                            Return s_Name
                        End If

                        Dim osName As String = "unknown"
                        os = Environment.OSVersion

                        ver = New NativeMethods.OSVERSIONINFOEX()
                        ' GetVersionEx requires the structure size to be set before the call; this
                        ' call supplies wProductType and szCSDVersion, while major and minor come
                        ' from Environment.OSVersion.
                        ver.dwOSVersionInfoSize = Marshal.SizeOf(GetType(NativeMethods.OSVERSIONINFOEX))

                        If NativeMethods.GetVersionEx(ver) Then

                            major = os.Version.Major
                            minor = os.Version.Minor

                            ' We need to determine the version of Windows 8.1 and Windows Server 2012 R2 editions using the registry.
                            ' https://msdn.microsoft.com/en-us/library/windows/desktop/ms724429(v=vs.85).aspx
                            If ((major = 6) AndAlso (minor = 2)) Then
                                ' For 6.2 the registry CurrentVersion string replaces the reported
                                ' numbers; e.g. "6.3" becomes major 6, minor 3, so the 6.3 branch
                                ' picks Windows 8.1 or Server 2012 R2.
                                Dim verStr As String = RegistryRead("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentVersion", "")
                                If (Not String.IsNullOrEmpty(verStr)) Then
                                    Dim versionArray() As String = verStr.Split("."c)
                                    major = Convert.ToInt32(versionArray(0))
                                    minor = Convert.ToInt32(versionArray(1))
                                End If


                                ' A ProductName starting with "Windows 10" forces version 10.0 so
                                ' the major-10 branch below is taken; this check only runs when
                                ' the reported version was 6.2.
                                If (IsWindows10()) Then
                                    major = PRODUCT_ENTERPRISE_SERVER
                                    minor = 0

                                End If
                            End If


                            Select Case (os.Platform)
                                Case PlatformID.Win32S
                                    osName = "Windows 3.1"

                                Case PlatformID.WinCE
                                    osName = "Windows CE"

                                ' Windows 9x names come from major 4 with minor 0, 10 or 90; the
                                ' CSD version letter separates OSR2 and Second Edition from the
                                ' base releases.
                                Case PlatformID.Win32Windows
                                    If (major = 4) Then
                                        Dim csdVersion As String = ver.szCSDVersion
                                        Select Case (minor)
                                            Case 0
                                                If ((csdVersion = "B") OrElse (csdVersion = "C")) Then

                                                    osName = "Windows 95 OSR2"
                                                Else


                                                    osName = "Windows 95"
                                                End If

                                            Case 10
                                                If (csdVersion = "A") Then

                                                    osName = "Windows 98 Second Edition"
                                                Else


                                                    osName = "Windows 98"
                                                End If

                                            Case 90

                                                osName = "Windows Me"

                                        End Select
                                    End If
                                    Exit Select
                                Case PlatformID.Win32NT

                                    ' Product type 1 picks workstation names and 3 picks server
                                    ' names; any other type, or any version not listed below,
                                    ' leaves osName as "unknown".
                                    Dim productType As Byte = ver.wProductType

                                    Select Case (major)
                                        Case 3

                                            osName = "Windows NT 3.51"
                                            Exit Select
                                        Case 4

                                            Select Case (productType)
                                                Case 1

                                                    osName = "Windows NT 4.0"


                                                Case 3

                                                    osName = "Windows NT 4.0 Server"


                                            End Select
                                            Exit Select

                                        Case 5

                                            Select Case (minor)
                                                Case 0

                                                    osName = "Windows 2000"


                                                Case 1

                                                    osName = "Windows XP"


                                                Case 2

                                                    osName = "Windows Server 2003"


                                            End Select
                                            Exit Select

                                        Case 6

                                            Select Case (minor)
                                                Case 0

                                                    Select Case (productType)
                                                        Case 1

                                                            osName = "Windows Vista"


                                                        Case 3

                                                            osName = "Windows Server 2008"


                                                    End Select
                                                    Exit Select
                                                Case 1

                                                    Select Case (productType)
                                                        Case 1

                                                            osName = "Windows 7"


                                                        Case 3

                                                            osName = "Windows Server 2008 R2"


                                                    End Select
                                                    Exit Select
                                                Case 2

                                                    Select Case (productType)
                                                        Case 1

                                                            osName = "Windows 8"


                                                        Case 3

                                                            osName = "Windows Server 2012"


                                                    End Select
                                                    Exit Select

                                                Case 3

                                                    Select Case (productType)
                                                        Case 1

                                                            osName = "Windows 8.1"


                                                        Case 3

                                                            osName = "Windows Server 2012 R2"


                                                    End Select
                                                    Exit Select

                                            End Select
                                            Exit Select

                                        ' Only 10.0 is recognised here, split into Windows 10 and
                                        ' Windows Server 2016 by product type.
                                        Case 10

                                            Select Case (minor)
                                                Case 0

                                                    Select Case (productType)
                                                        Case 1

                                                            osName = "Windows 10"


                                                        Case 3

                                                            osName = "Windows Server 2016"


                                                    End Select

                                            End Select
                                            Exit Select

                                    End Select


                            End Select

                        End If

                        ' Cached even when GetVersionEx failed, in which case the cached value is
                        ' "unknown".
                        s_Name = osName

                        Return osName

                    End Get
                End Property
            End Class

        End Class
    End Class

End Class

End Namespace
