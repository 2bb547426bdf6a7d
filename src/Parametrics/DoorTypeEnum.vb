' Door kinds a parametric door can take: single, double, garage, sliding, double-swing and bifold
' variants.
Namespace Parametrics
    Public Enum DoorTypeEnum
        SingleDoor
        DoubleDoor
        GarageDoor
        SlidingDoor
        SingleDoorDoubleSwing
        DoubleDoorDoubleSwing
        SingleBifoldDoor
        DoubleBifoldDoor
        DoubleSlidingDoor
    End Enum
End Namespace
