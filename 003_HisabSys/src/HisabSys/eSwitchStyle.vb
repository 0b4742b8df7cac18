' Switch control shape: rectangular or round.
Namespace HisabSys
Public Enum eSwitchStyle
    Rectangle = 0
    Round
End Enum
End Namespace
