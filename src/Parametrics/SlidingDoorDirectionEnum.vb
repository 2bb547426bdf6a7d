' Left is 0 and is the default for an unassigned field; None and Both follow Right as 2 and 3.
Namespace Parametrics
Public Enum SlidingDoorDirectionEnum
    Left
    Right
    None
    Both
End Enum
End Namespace
