' Names the two sides, right and left, that an external side can take.
Namespace Drawing
    Public Enum ExternalSideEnum
        Right
        Left
    End Enum
End Namespace
