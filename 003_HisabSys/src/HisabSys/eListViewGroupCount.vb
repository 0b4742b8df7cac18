' Where a list view group shows its item count: nowhere, in the header, or in the footer.
Namespace HisabSys
Public Enum eListViewGroupCount
    None
    Header
    Footer
End Enum
End Namespace
