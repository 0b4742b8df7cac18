Namespace HisabSys.Controls

''' <summary>
''' The masked member of the TxtBox family; the add/edit controller and the required-field checks
''' treat it like TxtBox, TxtBoxHint and TxtBoxNum.
''' </summary>
<System.ComponentModel.ToolboxItem(True)> _
Public Class TxtBoxMask
    Inherits TxtBox

End Class

End Namespace
