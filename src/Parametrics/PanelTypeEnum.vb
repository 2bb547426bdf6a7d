' Panel kinds within a window; numbering starts at 1, so the default value 0 names no member.
Namespace Parametrics
    Public Enum PanelTypeEnum
        Fixed = 1
        Opener
        Sash
        DummySash
        HBar
        VBar
        SashCoupledBar
        Solid
        SolidWithDummyVent
        BifoldOpener
        SolidPanelOverlay
    End Enum
End Namespace
