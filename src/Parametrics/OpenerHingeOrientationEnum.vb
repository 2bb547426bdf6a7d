' Hinge side of an opener; WindowInfo counts Cross openers as tilt-and-turn.
Namespace Parametrics
    Public Enum OpenerHingeOrientationEnum
        Left
        Right
        Up
        Down
        Cross
    End Enum
End Namespace
