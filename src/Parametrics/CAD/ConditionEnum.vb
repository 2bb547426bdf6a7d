' Six comparison operators, numbered implicitly from LessThan as 0 to NotEquals as 5.
Namespace Parametrics.CAD
Public Enum ConditionEnum
    LessThan
    LessThanEqualTo
    EqualTo
    GreaterThanEqualTo
    GreaterThan
    NotEquals
End Enum
End Namespace
