' Declares fShowProgressUI, an empty Friend class in the HisabSys namespace.
Namespace HisabSys
Friend Class fShowProgressUI

End Class
End Namespace
