' Color themes: default, custom, system, and four named presets.
Namespace HisabSys
Public Enum eTheme
    [Default]
    Custom
    System
    BlackBeauty
    BlueHeaven
    KokoFun
    LavenderMist
End Enum
End Namespace
