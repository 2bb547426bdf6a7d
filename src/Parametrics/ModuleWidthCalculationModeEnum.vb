' Ways to set a module's width: not applicable, from a parameter, or as a half to a sixth of a
' width.
Namespace Parametrics
    Public Enum ModuleWidthCalculationModeEnum
        NotApplicable
        FromParameter
        HalfWidth
        ThirdWidth
        QuarterWidth
        FifthWidth
        SixthWidth
    End Enum
End Namespace
