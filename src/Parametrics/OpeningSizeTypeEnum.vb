' Whether a size is measured as the opening or as the frame.
Namespace Parametrics
    Public Enum OpeningSizeTypeEnum
        Opening
        Frame
    End Enum
End Namespace
