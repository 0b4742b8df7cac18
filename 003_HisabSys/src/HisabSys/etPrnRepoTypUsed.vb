' Kinds of print source, numbered from 1 for TextFile to 8 for WinTable.
Namespace HisabSys
Friend Enum etPrnRepoTypUsed
    TextFile = 1
    TextAny
    ImageFile
    ImagePart
    Bmp
    BmpPart
    Docu
    WinTable
End Enum
End Namespace
