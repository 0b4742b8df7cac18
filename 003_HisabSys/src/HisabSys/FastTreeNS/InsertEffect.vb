' Names where an inserted tree node goes relative to a target: before, after, in its place, or as
' its child.
Namespace HisabSys.FastTreeNS
Public Enum InsertEffect
    None = 0
    InsertBefore = 1
    InsertAfter = 2
    Replace = 3
    AddAsChild = 4
End Enum
End Namespace
