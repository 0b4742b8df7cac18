' Unzip option values, each a distinct power of two, so several can be combined with Or and tested
' with And.
Namespace HisabSys
Public Enum eUnzipOptions
    NoProgressDialogBox = 4
    RenameForOverrightFile = 8
    YesToAllDialogBox = 16
    PreserveUndoInfo = 64
    FilesOnlyByUseWildcard = 128
    ProgressDialogBoxNotShowingFileName = 256
    DotShowInterfaceOnError = 1024
    DotCopySecurityAttribOfFile = 2048
    CopiesOnlyLocalDirectoryAndNoSubdirectories = 4096
    OnlyCopiesSpecifiedFiles = 8192
End Enum
End Namespace
