' Number display formats: general, numeric, comma format, or currency.
Namespace HisabSys
Public Enum eNumericFormat
    General
    Numeric
    CommaFormat
    Currency
End Enum
End Namespace
