' Ways to obtain a transom height; NotApplicable is 0, the value an unassigned field holds.
Namespace Parametrics
Public Enum TransomHeightCalculationModeEnum
    NotApplicable = 0
    FromParameter = 1
    HalfHeight = 2
    ThirdHeight = 3
End Enum
End Namespace
