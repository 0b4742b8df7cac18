' Text case conversions, including proper case variants and toggling.
Namespace HisabSys
Public Enum eStrngCase
    Normal = 0
    Upper
    Lower
    Proper
    ProperSentence
    ProperWords
    Toggle
End Enum
End Namespace
