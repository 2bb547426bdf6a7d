' Two line styles; Continuous is 0, so an unassigned field reads as Continuous.
Namespace Parametrics.CAD
Public Enum LineTypeEnum
    Continuous = 0
    DashedX2 = 1
End Enum
End Namespace
