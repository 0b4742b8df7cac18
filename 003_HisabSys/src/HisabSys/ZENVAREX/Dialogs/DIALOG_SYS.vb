' Gathers the program's shared UI helpers. MsgSplash builds a top-most frmMsgSplash, places it
' near the top-right of the primary screen's working area and starts its timer; the shared Splash
' and Show entry points create one instance per call. Preview keeps process-wide print-preview
' settings, and Dialog is a static front that forwards splash, list, period, calculator and search
' requests to Dialogs classes or DialogTo. Brusheses, Fonts and Icons create GDI+ brushes, fonts
' and icons that the caller then owns. DialogTo opens the period and preview forms modally, copies
' results out after ShowDialog returns, and disposes the forms it shows.
Imports System.IO
Imports System.Runtime.InteropServices

Imports System.ComponentModel

Namespace HisabSys.ZENVAREX.Dialogs
 ''' <summary>
 ''' Each instance drives one frmMsgSplash at a time. Display replaces m_GUI with a fresh form on
 ''' every call, so a reused instance keeps a reference only to its latest splash.
 ''' </summary>
 Public Class MsgSplash
   ''' <summary>
   ''' Default wait in seconds. The constructor and Display multiply it by 1000, so 1.0 becomes a
   ''' Timer1 interval of 1000 ms.
   ''' </summary>
   Public Const SPLASH_SEC = 1.0!
   Private Message_v As String = ""
   ''' <summary>
   ''' Held in milliseconds. The 5000 default only survives for an instance made with the
   ''' parameterless constructor that never calls Display.
   ''' </summary>
   Private WaitSecond_v As Integer = 5000
   Private m_GUI As frmMsgSplash

   Private m_DefaSiz As New Size(540, 163)

   Public Sub New()
   End Sub


   ''' <summary>
   ''' nWaitSec is in seconds and is stored as milliseconds, so 2.5 becomes 2500. Nothing is shown
   ''' until Display is called.
   ''' </summary>
   Public Sub New(ByVal message As String, Optional ByVal nWaitSec As Single = SPLASH_SEC)
     MyBase.New
     Message_v = message
     ' The Single-to-Integer conversion rounds, so fractions of a millisecond are lost.
     WaitSecond_v = nWaitSec * 1000
   End Sub

   Public ReadOnly Property Message() As String
     Get
       Return Message_v
     End Get
   End Property


   Public ReadOnly Property WaitSecond() As Integer
     Get
       Return WaitSecond_v
     End Get
   End Property

   ''' <summary>
   ''' Zero for nX, nY, nWidth or nHeight means automatic, so this method can never place a splash
   ''' at exactly x = 0 or y = 0.
   ''' </summary>
   Public Sub Display(ByVal message As String, Optional ByVal nWaitSec As Single = SPLASH_SEC,
                      Optional ByVal nX As Integer = 0, Optional ByVal nY As Integer = 0,
                      Optional ByVal cTitle As String = "", Optional nWidth As Integer = 0, Optional nHeight As Integer = 0)

     ' Both fields are overwritten, so values given to the constructor are replaced by this call's
     ' arguments.
     Message_v = message
     WaitSecond_v = nWaitSec * 1000

     ' TopMost keeps the splash above the application's other windows even though it is shown
     ' modelessly.
     m_GUI = New frmMsgSplash With {.TopMost = True}

     With Me.m_GUI
       ' A null or empty title falls back to the product name from SystemData.Master.
       If String.IsNullOrEmpty(cTitle) Then cTitle = SystemData.Master.ProductName

       ' Three leading spaces pad the title inside the label.
       .Label1.Text = Space(3) & cTitle 'for given title

       If nWidth > 0 Then
         ' Widths from 1 to 99 are raised to 150, not 100: 80 gives 150, while 120 stays 120. Zero
         ' or a negative width keeps the form's designed width.
         If nWidth < 100 Then
           nWidth = 150
         End If
         .Width = nWidth
       End If

       If nHeight > 0 Then
         ' Heights from 1 to 84 are raised to 85. Zero or a negative height keeps the designed
         ' height.
         If nHeight < 85 Then
           nHeight = 85
         End If
         .Height = nHeight
       End If

       If nX = 0 Then
         ' Right-aligns the form against the working area (taskbar excluded), less two border
         ' widths. With a right edge of 1920, width 540 and border 1, nX is 1378. It reads
         ' m_GUI.Width after any width change above, so sizing must come before this step.
         nX = Screen.PrimaryScreen.WorkingArea.Right - Me.m_GUI.Width _
              - SystemInformation.BorderSize.Width * 2
       End If

       If nY = 0 Then
         ' Starts below where a caption bar and a menu would sit at the top of the primary
         ' screen's working area.
         nY = Screen.PrimaryScreen.WorkingArea.Top + SystemInformation.CaptionHeight +
              SystemInformation.MenuHeight
         ' When a main form exists and has a status strip, the splash drops by that strip's height
         ' plus 5 more pixels.
         If Not SystemData.Master.MainForm Is Nothing Then
           If Not SystemData.MainForm.StripStatus Is Nothing Then
             nY += SystemData.MainForm.StripStatus.Height + 5
           End If
         End If
       End If

       .Left = nX
       .Top = nY

       ' UpdateLabel gets the message argument, while Message_v holds the same text for the
       ' Message property.
       .UpdateLabel(message)

       ' When the form's handle belongs to another thread, the interval and start are marshalled
       ' through Invoke. Otherwise they run directly.
       If (.InvokeRequired) Then
         .Invoke(Sub()
                   ' WaitSecond is already in milliseconds, which is what Timer.Interval expects.
                   .Timer1.Interval = Me.WaitSecond
                   .Timer1.Start()
                 End Sub)
       Else
         .Timer1.Interval = Me.WaitSecond
         .Timer1.Start()
       End If

       ' Show is modeless, so Display returns at once and the caller keeps running while the
       ' splash is up.
       .Show()
     End With
   End Sub


   'Close When open Form Activated
   Public Sub Display(ByVal actvForm As Form, ByVal message As String, Optional ByVal nWaitSec As Single = SPLASH_SEC,
                      Optional ByVal nX As Integer = 0, Optional ByVal nY As Integer = 0,
                      Optional ByVal cTitle As String = "", Optional nWidth As Integer = 0, Optional nHeight As Integer = 0)

     ' The splash is shown first and actvForm is activated afterward, so focus goes back to
     ' actvForm while the top-most splash stays visible.
     Display(message, nWaitSec, nX, nY, cTitle, nWidth, nHeight)

     If Not actvForm Is Nothing Then actvForm.Activate()

   End Sub

   '@ Close When open Form Activated
   Public Shared Sub Splash(ByVal actvForm As Form, ByVal message As String, Optional ByVal nWaitSec As Single = SPLASH_SEC,
                         Optional ByVal nX As Integer = 0, Optional ByVal nY As Integer = 0,
                         Optional ByVal cTitle As String = "", Optional nWidth As Integer = 0, Optional nHeight As Integer = 0)

     ' A null or empty message shows nothing. Otherwise a new MsgSplash is made per call, so
     ' overlapping calls give separate windows at the same computed position.
     If Not String.IsNullOrEmpty(message) Then
       Dim oSplash As New MsgSplash
       oSplash.Display(actvForm, message, nWaitSec, nX, nY, cTitle, nWidth, nHeight)
     End If
   End Sub

   '@ Just Display at Disc. time
   Public Shared Sub Show(ByVal message As String, Optional ByVal nWaitSec As Single = SPLASH_SEC,
                         Optional ByVal nX As Integer = 0, Optional ByVal nY As Integer = 0,
                         Optional ByVal cTitle As String = "", Optional nWidth As Integer = 0, Optional nHeight As Integer = 0)

     ' Same empty-message guard as Splash, but no form is activated afterward.
     If Not String.IsNullOrEmpty(message) Then
       Dim oSplash As New MsgSplash
       oSplash.Display(message, nWaitSec, nX, nY, cTitle, nWidth, nHeight)
     End If
   End Sub

   Public Shared Sub Show(ByVal message As String, ByVal cTitle As String, Optional ByVal nWaitSec As Single = SPLASH_SEC)
     ' Resolves to the full Show overload with zero position and size, so automatic placement and
     ' the designed size apply.
     Show(message, nWaitSec, 0, 0, cTitle, 0, 0)
   End Sub

   Public Shared Sub Show(ByVal message As String, ByVal siz As Size, Optional ByVal nWaitSec As Single = SPLASH_SEC, Optional ByVal cTitle As String = "")
     ' The Size parts go through Display's clamping, so Size(80, 60) ends up as 150 by 85.
     Show(message, nWaitSec, 0, 0, cTitle, siz.Width, siz.Height)
   End Sub

 End Class


 '@ Preview For Report
 Public Class Preview
   ''' <summary>
   ''' These three settings are Shared, so a value set by one caller stays for every later caller
   ''' until it is changed or reset.
   ''' </summary>
   Private Shared PrintControlHide_v As Boolean = False
   Private Shared PreviewWindowSize_v As Size = Size.Empty
   Private Shared CloseAfterPrint_v As Boolean = False

   Public Shared Sub ShowFast(ByVal pd As Drawing.Printing.PrintDocument)
     ' Forwards to DialogTo.FastPreview, which opens a maximized preview without window buttons.
     ZENVAREX.DialogTo.FastPreview(pd)
   End Sub

   Public Shared Sub Show(ByVal pd As Drawing.Printing.PrintDocument)
     ' Forwards to DialogTo.Preview, which uses the report previewer titled from report options.
     ZENVAREX.DialogTo.Preview(pd)
   End Sub


   Public Shared Property PrintControlsHide As Boolean
     Get
       Return PrintControlHide_v
     End Get
     Set(ByVal nValue As Boolean)
       PrintControlHide_v = nValue
     End Set
   End Property

   Public Shared Property PreviewWindowSize As Size
     Get
       Return PreviewWindowSize_v
     End Get
     Set(ByVal nValue As Size)
       PreviewWindowSize_v = nValue
     End Set
   End Property
   Public Shared Property CloseAfterPrint As Boolean
     Get
       Return CloseAfterPrint_v
     End Get
     Set(ByVal nValue As Boolean)
       CloseAfterPrint_v = nValue
     End Set
   End Property

   ''' <summary>
   ''' Restores all three shared settings to the values they start with.
   ''' </summary>
   Friend Shared Sub ResetToDefaults()
     PrintControlHide_v = False
     PreviewWindowSize_v = Size.Empty
     CloseAfterPrint_v = False
   End Sub
 End Class

End Namespace

Namespace HisabSys.ZENVAREX

 '@ Single Access Point to Show Commonly used DialOGS
 '@ with End Result Reference, Please Look into Sub Class if required to Use
 Public NotInheritable Class Dialog

   '#######################################################################################
   '@ Shows Alternate Type Notification Wrapper
   ' Experimental For 'Splash Message' (tobe removed, Just Refference Only)
   '######################################################################################
   Public Overloads Shared Sub SplashMsg(ByVal message As String, Optional ByVal nWaitSec As Single = Dialogs.MsgSplash.SPLASH_SEC,
                                         Optional ByVal nX As Integer = 0, Optional ByVal nY As Integer = 0,
                                         Optional ByVal cTitle As String = "", Optional nWidth As Integer = 0, Optional nHeight As Integer = 0)
     ' Splash without reactivating any form. MsgSplash.Show ignores empty messages.
     Dialogs.MsgSplash.Show(message, nWaitSec, nX, nY, cTitle, nWidth, nHeight)
   End Sub

   Public Overloads Shared Sub SplashMsg(ByVal message As String, ByVal cTitle As String,
                                         Optional ByVal nWaitSec As Single = Dialogs.MsgSplash.SPLASH_SEC)
     ' Title-only overload; position and size stay automatic.
     Dialogs.MsgSplash.Show(message, cTitle, nWaitSec)
   End Sub

   Public Overloads Shared Sub SplashMsg(ByVal message As String, ByVal siz As Size,
                                         Optional ByVal nWaitSec As Single = Dialogs.MsgSplash.SPLASH_SEC, Optional ByVal cTitle As String = "")
     ' Passes the Size parts as width and height, so zero parts keep the designed size.
     Dialogs.MsgSplash.Show(message, nWaitSec, 0, 0, cTitle, siz.Width, siz.Height)
   End Sub

   Public Overloads Shared Sub Splash(ByVal actvForm As Form, ByVal message As String, Optional ByVal nWaitSec As Single = Dialogs.MsgSplash.SPLASH_SEC,
                                      Optional ByVal nX As Integer = 0, Optional ByVal nY As Integer = 0,
                                      Optional ByVal cTitle As String = "", Optional nWidth As Integer = 0, Optional nHeight As Integer = 0)

     ' Forwards to MsgSplash.Splash, which reactivates actvForm after showing the splash.
     Dialogs.MsgSplash.Splash(actvForm, message, nWaitSec, nX, nY, cTitle, nWidth, nHeight)
   End Sub

   Public Overloads Shared Sub Splash(ByVal actvForm As Form, ByVal message As String, ByVal cTitle As String,
                                      Optional ByVal nWaitSec As Single = Dialogs.MsgSplash.SPLASH_SEC)
     Splash(actvForm, message, nWaitSec, 0, 0, cTitle, 0, 0)
   End Sub

   Public Overloads Shared Sub Splash(ByVal actvForm As Form, ByVal message As String, ByVal siz As Size,
                                      Optional ByVal nWaitSec As Single = Dialogs.MsgSplash.SPLASH_SEC, Optional ByVal cTitle As String = "")
     Splash(actvForm, message, nWaitSec, 0, 0, cTitle, siz.Width, siz.Height)
   End Sub


   Public Overloads Shared Sub Splash(ByVal message As String, ByVal siz As Size,
                                      Optional ByVal nWaitSec As Single = Dialogs.MsgSplash.SPLASH_SEC, Optional ByVal cTitle As String = "")
     ' actvForm is Nothing here, so no form is reactivated and this behaves like SplashMsg with a
     ' size.
     Splash(Nothing, message, nWaitSec, 0, 0, cTitle, siz.Width, siz.Height)
   End Sub
   '@ End 
   '#######################################################################################

   '@ Common Dialog For Choosing, Single Value
   Public Shared Function ListBrow(ByVal cSql As String, ByVal idFieldNm As String, _
                                   Optional ByVal srchFieldNm As String = "", _
                                   Optional ByVal title As String = "", _
                                   Optional ByRef DisplayAt As Control = Nothing, _
                                   Optional ByVal DistantAt As Integer = 3)
     ' Declared without a return type, so it returns Object holding whatever ListBrow.Show
     ' returns. Settings made through ListBrowOptions apply here because they are shared on
     ' Dialogs.ListBrow.
     Return Dialogs.ListBrow.Show(cSql, idFieldNm, srchFieldNm, title, DisplayAt, DistantAt)
   End Function

   '@ Common Dialog For Period Collection
   Public Overloads Shared Sub Periodx(ByRef dt1 As Date, ByRef dt2 As Date, _
                                       ByVal periodSpanType As ePeriodSpan, _
                                       ByVal SpanRestriction As eSpanRestrict, _
                                       Optional ByVal bSysCentury As Boolean = True,
                                       Optional ByVal bApplyExitValidity As Boolean = True)
     ' dt1 and dt2 are ByRef all the way into DialogTo.Periodx, so the caller's variables receive
     ' the dates left on the form.
     ZENVAREX.DialogTo.Periodx(dt1, dt2, periodSpanType, SpanRestriction, bSysCentury, bApplyExitValidity)
   End Sub

   Public Overloads Shared Function Periodx(ByVal cDtFieldNm As String, ByVal dt1 As Date, ByVal dt2 As Date, _
                                            ByVal periodSpanType As ePeriodSpan, ByVal SpanRestriction As eSpanRestrict, _
                                            Optional ByVal bSysCentury As Boolean = True,
                                            Optional ByVal bApplyExitValidity As Boolean = True) As String
     ' Here dt1 and dt2 are ByVal, so only the returned filter string reaches the caller; the
     ' dates just seed the form.
     Return DialogTo.Periodx(cDtFieldNm, dt1, dt2, periodSpanType, SpanRestriction, bSysCentury, bApplyExitValidity)
   End Function

   Public Overloads Shared Function Periodx(ByVal cDtFieldNm As String,
                                            ByVal periodSpanType As ePeriodSpan, ByVal SpanRestriction As eSpanRestrict,
                                            Optional ByVal bSysCentury As Boolean = True,
                                            Optional ByVal bApplyExitValidity As Boolean = True) As String
     ' Seeds the form with Date.MinValue for both dates.
     Return DialogTo.Periodx(cDtFieldNm, Date.MinValue, Date.MinValue, periodSpanType, SpanRestriction, bSysCentury, bApplyExitValidity)
   End Function


   '@ Common Dialog For Showing Calculator
   ' @ Mostly bounded with KeyPress Events  or Visulas
   ' @ Returns The Calculated Value
   Public Overloads Shared Function Calculator(Optional ByVal initValue As Double = 0, _
                                               Optional ByVal customizer As CalculatorCustomizer = Nothing, _
                                               Optional ByVal x As Integer = 0, _
                                               Optional ByVal y As Integer = 0, _
                                               Optional ByVal bClipBoard As Boolean = False) As Double

     'StatusBar message displayed in Main Formif
     SystemData.HisabStatusBar.SetMsgText("F4 - Accept | Esc - Cancel.", False)


     ' retValue starts at initValue, so a cancelled dialog returns the caller's value unchanged.
     Dim retValue As Double = initValue

     With New oCalculator()

       Dim pnt2Display As Point = New Point(x, y)
       ' The default point (0,0) centers the calculator on screen. Any other point is used as its
       ' top-left in screen coordinates.
       If pnt2Display = Point.Empty Then
         .StartPosition = FormStartPosition.CenterScreen
       Else
         .Location = pnt2Display
         .StartPosition = FormStartPosition.Manual
       End If

       ' Only the border, corners and fill colour are copied from customizer. With none, the
       ' form's own customizer values stay.
       With .Customizer
         If Not customizer Is Nothing Then
           .BorderColor = customizer.BorderColor
           .Corners = customizer.Corners
           .FillColor = customizer.FillColor
         End If
       End With

       ' The Double is shown as text through implicit conversion.
       .TextBox1.Text = initValue

       .ShowDialog()
       ' On OK the box text is converted back to Double. Cancel, or closing the window, returns
       ' initValue.
       If .DialogResult = DialogResult.OK Then
         retValue = .TextBox1.Text.ToString
       Else
         retValue = initValue
       End If
       ' Disposed explicitly, because a form shown with ShowDialog isn't disposed when it closes.
       .Dispose()

     End With

     'StatusBar message displayed in Main Formif
     SystemData.HisabStatusBar.SetMsgText(False)

     ' The copy uses the final value, which is initValue if the dialog was cancelled.
     If bClipBoard Then oLIB.copyToClip(retValue)
     Return retValue

   End Function

   '@ Common Dialog For Showing Calculator, Displayed In a Control
   ' @ Mostly bounded with KeyPress Events  or Visulas
   ' @ Returns The Calculated Value
   Public Overloads Shared Function Calculator(ByVal caller As Control, Optional ByVal initValue As Double = 0, _
                                               Optional ByVal customizer As CalculatorCustomizer = Nothing, _
                                               Optional ByVal bModal As Boolean = True) As Double
     ' With caller Nothing, nothing is shown, the status bar isn't touched and initValue is
     ' returned.
     Dim retValue As Double = initValue

     If Not caller Is Nothing Then

       'StatusBar message displayed in Main Formif
       SystemData.HisabStatusBar.SetMsgText("F4 - Accept | Esc - Cancel.", False)

       With New oCalculator()

         Dim pnt2Display As Point = New Point(0, 0)
         ' Converts the caller's location from its parent's coordinates to screen coordinates, so
         ' caller must have a Parent.
         pnt2Display = caller.Parent.PointToScreen(caller.Location)

         ' A screen point of (0,0) falls back to centering.
         If pnt2Display = Point.Empty Then
           .StartPosition = FormStartPosition.CenterScreen
         Else
           ' Opens just below the caller: a control at screen (200, 300) with height 24 puts the
           ' calculator at (200, 324).
           pnt2Display.Y += caller.Height
           .Location = pnt2Display
           .StartPosition = FormStartPosition.Manual
         End If

         With .Customizer
           If Not customizer Is Nothing Then
             .BorderColor = customizer.BorderColor
             .Corners = customizer.Corners
             .FillColor = customizer.FillColor
           Else
             ' Without a customizer the border becomes IndianRed, unlike the position-based
             ' overload.
             .BorderColor = System.Drawing.Color.IndianRed
           End If
         End With

         .TextBox1.Text = initValue
         ' bModal chooses between ShowDialog and a top-most modeless Show.
         If bModal Then
           .ShowDialog()
         Else
           .TopMost = True
           .Show()
         End If

         If .DialogResult = DialogResult.OK Then
           retValue = .TextBox1.Text.ToString
         Else
           retValue = initValue
         End If
         ' Only the modal form is disposed here; the modeless one stays open.
         If bModal Then .Dispose()

       End With

       'StatusBar message displayed in Main Formif
       SystemData.HisabStatusBar.SetMsgText(False)

     End If

     Return retValue
   End Function


   '@ Common DLG For Good Searching and Displaying as List & Select
   Public Overloads Shared Function ShowListed(ByVal Table As String, ByVal idFld As String, ByVal displyFld As String,
                                               ByVal title As String, ByVal RestrictedFilter As String,
                                               ByVal DisplayAt As Control, Optional ByVal DistantAt As Integer = 3)
     ' DisplayAt and DistantAt go to Search.ShowListed. As with ListBrow, the return value is
     ' untyped.
     Return ZENVAREX.Dialogs.Search.ShowListed(Table, idFld, displyFld, title, RestrictedFilter, DisplayAt, DistantAt)
   End Function
   Public Overloads Shared Function ShowListed(ByVal Table As String, ByVal idFld As String, ByVal displyFld As String,
                                               ByVal title As String, ByVal RestrictedFilter As String)
     ' The shorter overloads pass Nothing and 0 for the anchor, and empty strings for any filter
     ' or title they lack.
     Return ZENVAREX.Dialogs.Search.ShowListed(Table, idFld, displyFld, title, RestrictedFilter, Nothing, 0)
   End Function
   Public Overloads Shared Function ShowListed(ByVal Table As String, ByVal idFld As String, ByVal displyFld As String,
                                               ByVal title As String)
     Return ZENVAREX.Dialogs.Search.ShowListed(Table, idFld, displyFld, title, "", Nothing, 0)
   End Function
   Public Overloads Shared Function ShowListed(ByVal Table As String, ByVal idFld As String, ByVal displyFld As String)
     Return ZENVAREX.Dialogs.Search.ShowListed(Table, idFld, displyFld, "", "", Nothing, 0)
   End Function

   '@ View Printed Page in Pre-View
   Public Shared Sub DVG2Preview(ByVal dvg As DataGridView)

     ' The previewer comes from PrintBase.CustomPreviewer. btnDOS is hidden and the grid is handed
     ' over through tDosDVG before the dialog opens.
     Dim PreviewForm As frmPRINT_PREVIEW = HisabSys.Reports.PrintBase.CustomPreviewer()

     With PreviewForm
       .btnDOS.Visible = False
       .tDosDVG = dvg

       Dim prnDoc As Drawing.Printing.PrintDocument = New Drawing.Printing.PrintDocument()
       prnDoc.DocumentName = "txtFile"

       ' Modal; the form is disposed and the local cleared once it closes.
       .ShowDialog()
       .Dispose()
     End With
     PreviewForm = Nothing
   End Sub


   ''' <summary>
   ''' Show System Information, if Rwight is Granted.
   ''' <para>If not the Passing argument will be Neglected, And Display System Information Publicly.</para>
   ''' </summary>
   ''' <param name="bUserDepend">True as Value, will Display all Command Information enforcely.</param>
   Public Shared Sub ViewSystemProperties(Optional bUserDepend As Boolean = False)
     ' When SystemData.Master.z_user is False the flag is forced to True whatever the caller
     ' passed. Otherwise the argument is used as given.
     If SystemData.Master.z_user = False Then bUserDepend = True
     With New frmSystemDataView
       .isUserDepend = bUserDepend

       .ShowDialog()
       .Dispose()
     End With

   End Sub

   ''' <summary>
   ''' Holds no state of its own. Every setter writes a Shared member of Dialogs.ListBrow, so a
   ''' value set through any instance stays for later ListBrow calls until set again.
   ''' </summary>
   Public Class ListBrowOptions

     '@ Displaying Values in List ing Under Caption.
     ' If You want to want to switch the Program to Display as it as,, Pass New String.Empty, //
     ' If Not provided, Will Try to Use Default "SHORT NAME, DESCRIPTIONS"
     <DefaultValue("")>
     Public WriteOnly Property CaptionList As String
       Set(ByVal p_Caption As String)
         Dialogs.ListBrow.CaptionList = p_Caption
       End Set
     End Property

     '@ Displaying VAlue in List Box Aaccording to Width
     ' If Not Provided, Will Try to Use Default "70,100".
     <DefaultValue("")>
     Public WriteOnly Property WidthList As String
       Set(ByVal p_Width As String)
         Dialogs.ListBrow.WidthList = p_Width
       End Set
     End Property

     ''' <summary>
     ''' DefaultValue attributes only describe defaults to designers and serializers; they don't
     ''' assign any value.
     ''' </summary>
     <DefaultValue(GetType(Size), "0,0")>
     Public WriteOnly Property WindowSize As Size
       Set(ByVal p_Size As Size)
         Dialogs.ListBrow.WindowSize = p_Size
       End Set
     End Property

     <DefaultValue(GetType(Color), "Empty")>
     Public WriteOnly Property HighlighterColor As Color
       Set(ByVal p_Color As Color)
         Dialogs.ListBrow.HighlighterColor = p_Color
       End Set
     End Property

     <DefaultValue(GetType(Single), "0")>
     Public WriteOnly Property FontSize As Single
       Set(ByVal p_fSize As Single)
         Dialogs.ListBrow.FontSize = p_fSize
       End Set
     End Property

     <DefaultValue(False)>
     Public WriteOnly Property CloseSupportForFilteredBlank As Boolean
       Set(value As Boolean)
         Dialogs.ListBrow.CloseSupportForFilteredBlank = value
       End Set
     End Property
   End Class
 End Class


 '@ Choosen Colors, BrushPaint..
 Public NotInheritable Class Brusheses
   '@ By Rotation
   Public Shared Function Rotation(ByVal rect As Rectangle, ByVal startColor As Color,
                                   ByVal endColor As Color, ByVal rotationAngle As Single) _
                                    As System.Drawing.Drawing2D.LinearGradientBrush
     ' The angle is in degrees, measured clockwise from the x-axis.
     Return New Drawing2D.LinearGradientBrush(rect, startColor, endColor, rotationAngle)
   End Function
   Public Shared Function Rotation(ByVal rect As Rectangle, ByVal startColor As Color,
                                   ByVal endColor As Color, ByVal rotationAngle As Single,
                                   ByVal blend As Drawing2D.ColorBlend) _
                                    As System.Drawing.Drawing2D.LinearGradientBrush

     Dim grdBrush As New Drawing2D.LinearGradientBrush(rect, startColor, endColor, rotationAngle)
     ' Setting InterpolationColors makes the brush draw the blend instead of the plain two-colour
     ' run. The blend's Colors and Positions must match in length and run from 0 to 1, or GDI+
     ' rejects them.
     grdBrush.InterpolationColors = blend
     Return grdBrush
   End Function
   Public Shared Function Rotation(ByVal rect As Rectangle, ByVal startColor As Color,
                                   ByVal endColor As Color, _
                                   ByVal blend As Drawing2D.ColorBlend) _
                                    As System.Drawing.Drawing2D.LinearGradientBrush
     ' Angle 0 gives a left-to-right gradient.
     Return Rotation(rect, startColor, endColor, 0, blend)
   End Function

   '@ By Linear 
   Public Shared Function Linear(ByVal rect As RectangleF, ByVal startColor As Color,
                                 ByVal endColor As Color, _
                                 Optional ByVal gradientMode As Drawing2D.LinearGradientMode = Drawing2D.LinearGradientMode.Vertical) _
                                  As Drawing2D.LinearGradientBrush
     ' Vertical, the default mode, runs from top to bottom.
     Return New Drawing2D.LinearGradientBrush(rect, startColor, endColor, gradientMode)
   End Function
   Public Shared Function Linear(ByVal rect As Rectangle, ByVal startColor As Color,
                                 ByVal endColor As Color, _
                                 Optional ByVal gradientMode As Drawing2D.LinearGradientMode = Drawing2D.LinearGradientMode.Vertical) _
                                  As Drawing2D.LinearGradientBrush
     Return New Drawing2D.LinearGradientBrush(rect, startColor, endColor, gradientMode)
   End Function
   Public Shared Function Linear(ByVal rect As Rectangle, ByVal startColor As Color,
                                 ByVal endColor As Color, ByVal gradientMode As Drawing2D.LinearGradientMode,
                                 ByVal blend As Drawing2D.ColorBlend) As Drawing2D.LinearGradientBrush

     Dim grdBrush As New Drawing2D.LinearGradientBrush(rect, startColor, endColor, gradientMode)
     grdBrush.InterpolationColors = blend
     Return grdBrush
   End Function
   Public Shared Function Linear(ByVal rect As Rectangle, ByVal startColor As Color,
                                 ByVal endColor As Color, _
                                 ByVal blend As Drawing2D.ColorBlend) As Drawing2D.LinearGradientBrush
     ' Same as the blend overload above with Vertical mode.
     Return Linear(rect, startColor, endColor, Drawing2D.LinearGradientMode.Vertical, blend)
   End Function

   Public Shared Function Linear(ByVal grdBrus As Drawing2D.LinearGradientBrush, _
                           ByVal blend As Drawing2D.ColorBlend) As Drawing2D.LinearGradientBrush
     ' Changes the brush passed in and returns that same object.
     grdBrus.InterpolationColors = blend
     Return grdBrus
   End Function

   '@ Linear Color Blend

   'Color blend has offset values and colors
   'Example :: 3-color blend ( color1 = yellow, color2 =green and color3 = cyan )
   Public Shared Function Blend(ByVal color1 As Color, ByVal color2 As Color, ByVal color3 As Color) As Drawing2D.ColorBlend
     Dim clrBlend As New Drawing2D.ColorBlend()
     clrBlend.Colors = New Color() {color1, color2, color3}
     ' Stops at 0, 0.5 and 1 give equal segments, so in a 200-pixel rectangle color2 lands at
     ' pixel 100.
     clrBlend.Positions = New Single() {0.0!, 0.5!, 1.0!}
     Return clrBlend

     'Change the middle value in the positions listing to shift the color blend
   End Function

   Public Shared Function Blend(ByVal color2 As Color, ByVal positions As Single()) As Drawing2D.ColorBlend
     '# Transparent
     Dim clrBlend As New Drawing2D.ColorBlend()
     ' Transparent at both ends with color2 in the middle. positions therefore needs exactly three
     ' entries, starting at 0 and ending at 1, such as {0, 0.5, 1}.
     clrBlend.Colors = New Color() {Color.Transparent, color2, Color.Transparent}
     clrBlend.Positions = positions
     Return clrBlend
   End Function

   Public Shared Function Blend(ByVal color1 As Color, ByVal color2 As Color, ByVal color3 As Color,
                                ByVal positions As Single()) As Drawing2D.ColorBlend
     Dim clrBlend As New Drawing2D.ColorBlend()
     clrBlend.Colors = New Color() {color1, color2, color3}
     ' positions is taken as given and needs three entries to match the three colours.
     clrBlend.Positions = positions
     Return clrBlend
   End Function

   Public Shared Function Blend(ByVal colors As Color(), ByVal positions As Single()) As Drawing2D.ColorBlend
     Dim clrBlend As New Drawing2D.ColorBlend()
     ' colors and positions must be the same length once the blend is applied to a brush.
     clrBlend.Colors = colors
     clrBlend.Positions = positions
     Return clrBlend
   End Function

   '@ By Path, Hence Custom Margin Constraint not (Yet) Provided for All


   '@ NOTES::
   ' CenterPoint
   '
   ' For most shapes the CenterPoint is located in the center of the object
   ' In the GradientShape below the GradientCenter angle and radius is shown
   '            + + +
   '        +    c    r +
   '      +   0    '   90 +
   '      +    - x '    +
   '       +    cp    +
   '        + + +
   '           +
   '           + x

   ' The GradientCenter angle and radius is the same as the polar coordinates of that point, 
   ' and is also known as a vector
   ' The math function to convert from polar to cartesian coordinates is easy to import from .NET

   ' x = Math.Cos(GradientCenter angle) * Gradient Center radius

   'y = Math.Sin(same angle) * same radius as x

   'There is also a FocusScale and it ranges from 0 to 1 
   'Think of FocusScale as being a multiplier on the distance between the CenterPoint and one of the 
   ' edges of a GraphicsPath

   'If you think of the previous graphic (minus the x) as the before case (FocusScale = 0), 
   'now image that the distance between the focus and the edge gets multiplied by 0.75 (FocusScale = .75)

   '               + cf +
   '           +   .      a    +
   '      + g   0   c        '   90        +
   '      +     '       .   - x '     r     +
   '             +      cp      +
   '               + + +
   '                 +
   '                 + x

   'If the FocusScale is set to 1.0, then the gradient will start at the center of the object 
   ' and not describe an arc. This effect can come in handy if you place a ColorBlend at the far left
   ' of the interpolation's Positions property. Imagine how the gradient would get displaced
   'here if the ThirdColor = Transparent.
   '               ==
   '           ==========
   '        ===============
   '        ==      o    ==
   '        ===  c +  ====
   '         =========
   '          =======
   '            ===

   '@ By Path ( Custom )
   Public Shared Function Path(ByVal gp As Drawing2D.GraphicsPath, _
                               ByVal startColor As Color, _
                               ByVal endColor As Color, _
                               ByVal cntrPnt As PointF,
                               ByVal fcusPnt As PointF) As Drawing2D.PathGradientBrush

     ' For a PathGradientBrush, position 0 of InterpolationColors is the path boundary and 1 is
     ' the center. So startColor sits on the edge and endColor at CenterPoint.
     Dim gPbrush As New Drawing2D.PathGradientBrush(gp)
     Dim gnd As New Drawing2D.ColorBlend()
     gnd.Colors = New Color() {startColor, endColor}
     gnd.Positions = New Single() {0.0!, 1.0!}
     gPbrush.InterpolationColors = gnd
     With gPbrush
       ' CenterPoint moves where endColor peaks. FocusScales, each from 0 to 1, scales the solid
       ' endColor area around that point relative to the path.
       .CenterPoint = cntrPnt
       .FocusScales = fcusPnt

     End With
     Return gPbrush
   End Function

   Public Shared Function Path(ByVal gp As Drawing2D.GraphicsPath, _
                               ByVal blend As Drawing2D.ColorBlend,
                               Optional ByVal bDefault As Boolean = False) As Drawing2D.PathGradientBrush

     Dim gPbrush As New Drawing2D.PathGradientBrush(gp)

     ' The blend is used as given. Unless bDefault is set, CenterPoint keeps the brush's own
     ' default.
     gPbrush.InterpolationColors = blend
     With gPbrush

       If (bDefault) Then
         Dim regionRect As RectangleF = gp.GetBounds()
         ' Centre of the path bounds: bounds (10, 20, 100, 50) give (60, 45).
         .CenterPoint = New PointF(regionRect.X + regionRect.Width / 2, regionRect.Y + regionRect.Height / 2)
         .FocusScales = New Drawing.PointF(regionRect.X, regionRect.Y)
       End If
     End With
     Return gPbrush
   End Function

 End Class


 '@ Obviuos, provides good font for your win-anxiety, ( hahaha...)
 Public NotInheritable Class Fonts
   '@ Nessesity For Siyam Rupali. code-unicoded-Tax-Benglish..

   Public Shared Function Siyam(Optional ByVal nSize As Single = 9.25, Optional ByVal fntStyle As FontStyle = FontStyle.Regular) As Font
     ' Each call makes a new Font that the caller must dispose. If the family isn't installed,
     ' GDI+ falls back to a default family.
     Return New Font("Siyam Rupali", nSize, fntStyle)
   End Function
   Public Shared Function Vrinda(Optional ByVal nSize As Single = 11.0!, Optional ByVal fntStyle As FontStyle = FontStyle.Regular) As Font
     Return New Font("Vrinda", nSize, fntStyle)
   End Function
   Public Shared Function Arial(Optional ByVal bNarrow As Boolean = False, Optional ByVal nSize As Single = 10, Optional ByVal fntStyle As FontStyle = FontStyle.Regular) As Font
     If bNarrow Then
       ' bNarrow picks the condensed Arial Narrow family; size and style apply either way.
       Return New Font("Arial Narrow", nSize, fntStyle)
     Else
       Return New Font("Arial", nSize, fntStyle)
     End If
   End Function
 End Class

 '@ Icon Chooser
 Public NotInheritable Class Icons
   '@ Returns Icon From Image
   '@ For iCom &
   Public Shared Function FromImage(ByVal img As Image, Optional ByVal siz As Size = Nothing) As Icon

     ' img must be a Bitmap, since the cast fails for other Image types.
     Dim bm As Bitmap = CType(img, Bitmap)
     ' Size is a structure, so Nothing here means Size.Empty; only a non-empty siz triggers a
     ' resize.
     If Not siz = Nothing Then bm = Images.ResizeImage(img, siz, True)

     Dim ico As Icon = ToOwnedIcon(bm)
     ' Only a resized copy is disposed. When no resize happened, bm is img and the caller's image
     ' stays usable.
     If Not bm Is img Then bm.Dispose()

     Return ico
   End Function

   <DllImport("user32.dll")>
   Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
   End Function

   Private Shared Function ToOwnedIcon(ByVal bm As Bitmap) As Icon
     ' GetHicon creates an unmanaged icon handle, and Icon.FromHandle does not take ownership of
     ' it.
     Dim hIcon As IntPtr = bm.GetHicon()
     Try
       Using tmp As Icon = Icon.FromHandle(hIcon)
         ' Cloning gives an Icon that is independent of hIcon, so the handle can be destroyed
         ' while the returned icon stays valid.
         Return CType(tmp.Clone(), Icon)
       End Using
     Finally
       ' Finally runs even if cloning throws, so the handle is released on every path.
       SafeNativeMethods.OnUser32(Function() DestroyIcon(hIcon))
     End Try
   End Function

   Public Shared Function FromImageFile(ByVal picFile As String, Optional ByVal siz As Size = Nothing, Optional ByVal bUnlock As Boolean = True) As Icon

     Dim bm As Bitmap = Nothing


     ' With a size, the loaded image is resized first, and that resized bitmap is disposed after
     ' conversion.
     If Not siz = Nothing Then
       bm = Images.ResizeImage(ZENVAREX.Images.GetImage(picFile, bUnlock), siz, True)
     Else
       bm = ZENVAREX.Images.GetImage(picFile, bUnlock)
     End If

     ' A Nothing bitmap means the image couldn't be obtained, so Nothing is returned.
     If Not bm Is Nothing Then
       Dim ico As Icon = ToOwnedIcon(bm)
       If Not siz = Nothing Then bm.Dispose()
       Return ico
     Else
       Return Nothing
     End If
   End Function

   '@ Returns Icon from ICO File
   Public Shared Function FromFile(ByVal icoFile As String) As Icon
     Return Icons.GetIcon(icoFile)
   End Function

   '@ Returns Icon Path File
   Public Shared Function GetIconFileName(ByVal icoFile As String) As String

     ' The name gets an "ico" extension through ForceExt before any lookup.
     icoFile = oLIB.Files.ForceExt(icoFile, "ico")
     Dim retVal As String = SystemData.Master.PicturePath

     ' A path that already exists as given wins outright.
     If System.IO.File.Exists(icoFile) Then
       retVal = icoFile
     Else

       'Check if Picture Directory
       retVal = IIf(System.IO.File.Exists(icoFile), icoFile,
                       IIf(System.IO.File.Exists(retVal & icoFile), retVal,
                           IIf(System.IO.File.Exists(SystemData.WallPaper.PathWallPapers & icoFile), SystemData.WallPaper.PathWallPapers, "")))

       ' The chosen directory is joined to the name through AddBs, and the result is kept only if
       ' that file exists.
       retVal = IIf(System.IO.File.Exists(oLIB.AddBs(retVal) & icoFile), oLIB.AddBs(retVal) & icoFile, "")

     End If

     ' A final existence check makes the result either an existing file path or an empty string.
     retVal = IIf(System.IO.File.Exists(retVal), retVal, "")

     Return retVal
   End Function

   '@ Returns Icon from Path
   Public Shared Function GetIcon(ByVal icoFile As String) As Icon
     icoFile = Icons.GetIconFileName(icoFile)
     ' An empty result from GetIconFileName gives Nothing. Otherwise a new Icon is returned, and
     ' the caller owns it.
     If Not ModuleSystem.IsEmpty(icoFile) Then
       Return New Icon(icoFile)
     Else
       Return Nothing
     End If
   End Function
 End Class

 'This class must not be  from All Component Attached
 Public NotInheritable Class DialogTo

   ''' <summary>
   ''' Both dates are ByRef. They seed DtStart and DtEnd, then are overwritten with the form's dt1
   ''' and dt2 after ShowDialog returns, whatever the dialog's result.
   ''' </summary>
   Public Overloads Shared Sub Periodx(ByRef dt1 As Date, ByRef dt2 As Date, _
                            Optional ByVal periodSpanType As ePeriodSpan = ePeriodSpan.OpenToClose, _
                            Optional ByVal SpanRestriction As eSpanRestrict = eSpanRestrict.RestrictBothDates, _
                            Optional ByVal bSysCentury As Boolean = True,
                            Optional ByVal bApplyExitValidity As Boolean = True)

     With New frmPERIODx

       .periodSpanType = periodSpanType
       .SpanRestriction = SpanRestriction

       .DtStart = dt1
       .DtEnd = dt2

       '// Passing a None as empty Represents a 
       ' " a result Filter is Useless & not Requested "
       .dtFIELD = ""

       'can be suited in constructor
       .TxtBoxDt1.CenturyBySystem = bSysCentury
       ' The same century setting goes to both date boxes.
       .TxtBoxDt2.CenturyBySystem = bSysCentury

       ' bApplyExitValidity is stored in SkipKeylevelValidity on both boxes.
       .TxtBoxDt1.SkipKeylevelValidity = bApplyExitValidity
       .TxtBoxDt2.SkipKeylevelValidity = bApplyExitValidity

       .ShowDialog()

       ' Results are copied out before Dispose.
       dt1 = .dt1
       dt2 = .dt2

       .Dispose()
     End With

   End Sub

   Public Overloads Shared Function Periodx(ByVal cDtFieldNm As String, ByVal dt1 As Date, ByVal dt2 As Date, _
                          ByVal periodSpanType As ePeriodSpan, ByVal SpanRestriction As eSpanRestrict, _
                          Optional ByVal bSysCentury As Boolean = True,
                          Optional ByVal bApplyExitValidity As Boolean = True) As String

     Dim retValue As String = ""

     With New frmPERIODx

       .periodSpanType = periodSpanType
       .SpanRestriction = SpanRestriction

       .DtStart = dt1
       .DtEnd = dt2
       ' Unlike the Sub, the field name is passed here, so filterFormula can be read back
       ' afterward.
       .dtFIELD = cDtFieldNm

       'can be suited in constructor
       .TxtBoxDt1.CenturyBySystem = bSysCentury
       .TxtBoxDt2.CenturyBySystem = bSysCentury

       .TxtBoxDt1.SkipKeylevelValidity = bApplyExitValidity
       .TxtBoxDt2.SkipKeylevelValidity = bApplyExitValidity

       .ShowDialog()

       ' filterFormula, dt1 and dt2 are read after ShowDialog. The date assignments only change
       ' the ByVal locals.
       retValue = .filterFormula
       dt1 = .dt1
       dt2 = .dt2

       .Dispose()
     End With
     Return retValue
   End Function

   Public Overloads Shared Function Periodx(ByVal cDtFieldNm As String,
                        ByVal periodSpanType As ePeriodSpan, ByVal SpanRestriction As eSpanRestrict,
                        Optional ByVal bSysCentury As Boolean = True,
                        Optional ByVal bApplyExitValidity As Boolean = True) As String
     ' Date.MinValue seeds both dates.
     Return Periodx(cDtFieldNm, Date.MinValue, Date.MinValue, periodSpanType, SpanRestriction, bSysCentury, bApplyExitValidity)
   End Function


   Public Overloads Shared Sub Period(ByRef dt1 As Date, ByRef dt2 As Date, _
                            ByVal periodSpanType As ePeriodSpan, _
                            ByVal SpanRestriction As eSpanRestrict)

     ' Same flow as the Periodx Sub but with frmPERIOD, and without the century and validity
     ' settings.
     With New frmPERIOD

       .periodSpanType = periodSpanType
       .SpanRestriction = SpanRestriction

       .DtStart = dt1
       .DtEnd = dt2

       '// Passing a None as empty Represents a 
       ' " a result Filter is Useless & not Requested "
       .dtFIELD = ""

       .ShowDialog()

       dt1 = .dt1
       dt2 = .dt2

       .Dispose()
     End With

   End Sub

   Public Overloads Shared Function Period(ByVal cDtFieldNm As String, ByVal dt1 As Date, ByVal dt2 As Date, _
                          ByVal periodSpanType As ePeriodSpan, ByVal SpanRestriction As eSpanRestrict) As String

     Dim retValue As String = ""

     With New frmPERIOD

       .periodSpanType = periodSpanType
       .SpanRestriction = SpanRestriction

       .DtStart = dt1
       .DtEnd = dt2
       .dtFIELD = cDtFieldNm

       .ShowDialog()

       retValue = .filterFormula
       dt1 = .dt1
       dt2 = .dt2

       .Dispose()
     End With

     Return retValue
   End Function

   Public Overloads Shared Function Period(ByVal cDtFieldNm As String,
                          ByVal periodSpanType As ePeriodSpan, ByVal SpanRestriction As eSpanRestrict) As String
     ' Date.MinValue seeds both dates here too.
     Return Period(cDtFieldNm, Date.MinValue, Date.MinValue, periodSpanType, SpanRestriction)
   End Function


   '@ Fast, General Preview On Report Title
   Public Shared Sub FastPreview(ByVal pd As Drawing.Printing.PrintDocument)

     With New CoolPrintPreviewDialog

       ' Maximized with no minimize, maximize or control box, so the title bar offers no close
       ' button. The modal dialog is disposed once it closes.
       .WindowState = FormWindowState.Maximized
       .MaximizeBox = False
       .MinimizeBox = False
       .ControlBox = False

       .Document = pd
       .ShowDialog()
       .Dispose()
     End With

   End Sub

   '@ Gets Print Preview Dialog
   Friend Shared Function FastPreviewer() As CoolPrintPreviewDialog
     ' Configured like FastPreview but neither shown nor disposed, so the caller owns it.
     Dim previewDlg As New CoolPrintPreviewDialog

     With previewDlg
       .WindowState = FormWindowState.Maximized
       .MaximizeBox = False
       .MinimizeBox = False
       .ControlBox = False
     End With

     Return previewDlg
   End Function

   '@ Preview of HisabSys Reports
   Public Shared Sub Preview(ByVal pd As Drawing.Printing.PrintDocument)

     ' CustomPreviewer is called on a new PrintBase instance with pd, and its title label takes
     ' Reports.Options.WinTitle.
     Dim PrintObj As New HisabSys.Reports.PrintBase()

     With PrintObj.CustomPreviewer(pd)

       .lblREPORT_TITLE1.Text = HisabSys.Reports.Options.WinTitle

       .ShowDialog()
       .Dispose()
     End With
     PrintObj = Nothing
   End Sub

   '@ Wrapper
   Public Overloads Shared Function YesNo(ByVal msg As String) As eYesNoANS
     ' Forwards to oLIB.Dialogs.YesNo; the parameterless overload passes Nothing as the message.
     Return oLIB.Dialogs.YesNo(msg)
   End Function

   Public Overloads Shared Function YesNo() As eYesNoANS
     Return oLIB.Dialogs.YesNo(Nothing)
   End Function


   Public Shared Function SetDATE() As Date
     ' Forwards to oLIB.Dialogs.SetDATE and returns its date unchanged.
     Return oLIB.Dialogs.SetDATE()
   End Function


   Public Shared Sub Calculator()
     ' Forwards to oLIB.Dialogs.Calculator, unlike Dialog.Calculator which builds its own form.
     oLIB.Dialogs.Calculator()
   End Sub

 End Class
End Namespace
