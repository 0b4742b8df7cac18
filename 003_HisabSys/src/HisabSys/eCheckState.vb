' Check values plus None; [Partial] is bracketed because Partial is a Visual Basic keyword.
Namespace HisabSys
Public Enum eCheckState
    None
    Checked
    UnChecked
    [Partial]
End Enum
End Namespace
