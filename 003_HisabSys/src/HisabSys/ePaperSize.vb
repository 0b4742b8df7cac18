' Paper sizes: a bill size first, then A4, Letter, Legal, Executive and A5.
Namespace HisabSys
Public Enum ePaperSize
    HisabBill
    A4
    Letter
    Legal
    Executive
    A5
End Enum
End Namespace
