' Standard is 0, the value an unassigned field holds; Bay is 1.
Namespace Parametrics
Public Enum WindowTypeEnum
    Standard = 0
    Bay = 1
End Enum
End Namespace
