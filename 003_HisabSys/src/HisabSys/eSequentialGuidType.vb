' Sequential GUID layouts: ordered as a string, as binary, or at the end.
Namespace HisabSys
Public Enum eSequentialGuidType
    SequentialAsString = 0
    SequentialAsBinary
    SequentialAtEnd
End Enum
End Namespace
