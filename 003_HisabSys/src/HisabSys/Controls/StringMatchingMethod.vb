' Defines three string matching modes (plain text, wildcards, regular expressions) and the event
' handler delegates for drop-down, item drawing and item measuring events.
Namespace HisabSys.Controls
Public Enum StringMatchingMethod
NoWildcards
UseWildcards
UseRegexs
End Enum

Public Delegate Sub DroppedDownEventHandler(ByVal sender As Object, ByVal e As EventArgs)
Public Delegate Sub DrawItemEventHandler(ByVal sender As Object, ByVal e As DrawItemEventArgs)
Public Delegate Sub MeasureItemEventHandler(ByVal sender As Object, ByVal e As MeasureItemEventArgs)
End Namespace
