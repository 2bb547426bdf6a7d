' Three coordinate planes: XY is 0 and is the value an unassigned field holds.
Namespace Parametrics.CAD
Public Enum ProjectionMode3DEnum
    XY = 0
    XZ = 1
    YZ = 2
End Enum
End Namespace
