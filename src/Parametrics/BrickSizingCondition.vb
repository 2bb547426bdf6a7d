' Brick sizing cases by joint count; numbering starts at 1, not 0.
Namespace Parametrics
    Public Enum BrickSizingCondition
        BrickPlus2Joints = 1
        BricksPlus1Joint
        BrickWithNoJoint
    End Enum
End Namespace
