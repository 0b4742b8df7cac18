' Holds the designer-managed declarations for a form that derives from oFormBase. It declares
' labels, panels, a grid, a list view with two column headers, check boxes, two buttons and a tab
' page as WithEvents fields, plus one Boolean flag. The DesignerGenerated attribute tells the
' Visual Basic designer that it manages this class's layout. Because the controls are WithEvents,
' any method of the class with a matching Handles clause receives their events.
Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmSystemDataView
    Inherits HisabSys.oFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each Friend WithEvents field can be reached by any code in the same assembly. Assigning a
    ''' new control to one of these fields unhooks Handles-bound handlers from the old instance and
    ''' hooks them to the new one, so swapping a control keeps its events wired.
    ''' </summary>
    Friend WithEvents LabelSp273 As HisabSys.Controls.LabelSp
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents Panel1 As HisabSys.Controls.Panel
    Friend WithEvents Panel7 As HisabSys.Controls.Panel
    Friend WithEvents LabelSp280 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp279 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp278 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp277 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp276 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp274 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp275 As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' The grid and the check boxes below use the HisabSys.Controls types rather than the plain
    ''' WinForms ones, so their behaviour comes from those classes.
    ''' </summary>
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents ZTemp As HisabSys.Controls.ChkBox
    Friend WithEvents btnWinRepo As System.Windows.Forms.Button
    Friend WithEvents LabelSp283 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp282 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp281 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp287 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp286 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp285 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp284 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp289 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp288 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp291 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp290 As HisabSys.Controls.LabelSp
    Friend WithEvents isCatalogDbUpdated As HisabSys.Controls.ChkBox
    Friend WithEvents isCurrentDbUpdated As HisabSys.Controls.ChkBox
    Friend WithEvents GrpBox_oSQL As HisabSys.Controls.GrpBox
    Friend WithEvents LabelSp294 As HisabSys.Controls.LabelSp
    ''' <summary>
    ''' Its two column headers are separate fields so that code can reach them by name.
    ''' </summary>
    Friend WithEvents LstView5 As HisabSys.Controls.LstView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents IsExist As HisabSys.Controls.ChkBox
    Friend WithEvents LabelSp295 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp292 As HisabSys.Controls.LabelSp
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents LabelSp293 As HisabSys.Controls.LabelSp
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents isCatalogMultiUser As HisabSys.Controls.ChkBox
    Friend WithEvents LabelSp296 As HisabSys.Controls.LabelSp
    Friend WithEvents TcpIpFileExist As HisabSys.Controls.ChkBox
    Friend WithEvents btnDosRepo As System.Windows.Forms.Button
    Friend WithEvents IsCompleteFree As HisabSys.Controls.ChkBox
    Friend WithEvents SupportFormClose As HisabSys.Controls.ChkBox
    ''' <summary>
    ''' A TabPage is shown only once it has been added to a TabControl's TabPages collection.
    ''' </summary>
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents LabelSp297 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp298 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp299 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp300 As HisabSys.Controls.LabelSp
    Friend WithEvents LabelSp301 As HisabSys.Controls.LabelSp

    ''' <summary>
    ''' This is a plain field with no WithEvents and no control behind it. It starts as False until
    ''' some code assigns it, and Friend access lets other types in the assembly set it.
    ''' </summary>
    Friend isUserDepend As Boolean

End Class
End Namespace
