' Frame materials as bit flags; PVCu is zero, so it is the value when no bit is set.
Namespace Parametrics
    <Flags>
    Public Enum FrameMaterialEnum
        PVCu = 0
        Aluminium = 1
        AluminiumCladSoftwood = 2
        Softwood = 4
        Hardwood = 8
        AluminiumCladPVCu = 16
        Composite = 32
        None = 64
    End Enum
End Namespace
