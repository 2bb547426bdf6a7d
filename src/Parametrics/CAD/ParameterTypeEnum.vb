' Parameter kinds numbered 0 to 7; no member holds 6, so converting 6 gives an unnamed value.
Namespace Parametrics.CAD
Public Enum ParameterTypeEnum
    [Default] = 0
    Conditional = 1
    Type2 = 2
    Type3 = 3
    Type4 = 4
    Type5 = 5
    Type7 = 7
End Enum
End Namespace
