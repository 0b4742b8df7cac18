' Which timestamps to save: none, add and edit, add only, or edit only.
Namespace HisabSys
Public Enum eSaveKey
    None
    AddEditTime
    AddTime
    EditTime

End Enum

End Namespace
