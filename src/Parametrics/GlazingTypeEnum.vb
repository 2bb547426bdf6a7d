' Glazing options: double, triple, or a custom build-up.
Namespace Parametrics
    Public Enum GlazingTypeEnum
        DoubleGlazed
        TripleGlazed
        Custom
    End Enum
End Namespace
