' Tells whether something lies left of, right of, or on a line.
Namespace Drawing
    Public Enum LineSideEnum
        Left
        Right
        [On]
    End Enum
End Namespace
