' Identifies input control kinds, starting at 1 for txtBox so the rest run 2 through 12.
Namespace HisabSys
Public Enum eAEMControl
    txtBox = 1
    cboBox
    dtPicker
    txtBoxNum
    txtBoxHint
    txtBoxMask
    chkBox
    mYrPicker
    txtBoxDt
    txtBoxMYr
    [switch]
    cbo
End Enum
End Namespace
