Namespace HisabGST
''' <summary>
''' Sale details of business type 12 (agent): the general sale details screen.
''' </summary>
Public Class GaldatecAgent
    Inherits GaldatecGST
End Class
End Namespace
