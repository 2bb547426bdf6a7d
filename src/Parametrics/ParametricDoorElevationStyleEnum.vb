' Numbers door elevation styles from 1 to 125, with no member at 0, so an unassigned field holds
' an unnamed value. Values 1 to 23 are single styles, and 24 to 46 are their Double counterparts,
' each equal to the single value plus 23. Values 47 to 81 are patio layouts with Bifold among
' them. Values from 82 on are assigned one by one.
Namespace Parametrics
Public Enum ParametricDoorElevationStyleEnum
    TwoPanelType1 = 1
    TwoPanelType2 = 2
    FourPanelType1 = 3
    FourPanelType2 = 4
    SixPanelType1 = 5
    SixPanelType2 = 6
    French = 7
    Georgian = 8
    HalfGlassType1 = 9
    HalfGlassType2 = 10
    HalfGlassType3 = 11
    HCVisionPanel = 12
    LongVisionPanelType1 = 13
    LongVisionPanelType2 = 14
    Louvered = 15
    PlainPanel = 16
    RoundVisionPanel = 17
    SinglePanelGlass = 18
    Stable = 19
    TwoPanelGlass = 20
    VisionPanel = 21
    WoodPlank = 22
    WoodPlankWithVisionPanel = 23
    ''' <summary>
    ''' Double styles begin here, each at its single value plus 23: TwoPanelType1 gives 1 + 23 = 24,
    ''' and WoodPlankWithVisionPanel gives 23 + 23 = 46.
    ''' </summary>
    TwoPanelType1Double = 24
    TwoPanelType2Double = 25
    FourPanelType1Double = 26
    FourPanelType2Double = 27
    SixPanelType1Double = 28
    SixPanelType2Double = 29
    FrenchDouble = 30
    GeorgianDouble = 31
    HalfGlassType1Double = 32
    HalfGlassType2Double = 33
    HalfGlassType3Double = 34

    ''' <summary>
    ''' No member holds 35, which HCVisionPanel 12 plus 23 would give, so adding 23 to HCVisionPanel
    ''' yields an unnamed value.
    ''' </summary>
    LongVisionPanelType1Double = 36
    LongVisionPanelType2Double = 37
    LouveredDouble = 38
    PlainPanelDouble = 39
    RoundVisionPanelDouble = 40
    SinglePanelGlassDouble = 41
    StableDouble = 42
    TwoPanelGlassDouble = 43
    VisionPanelDouble = 44
    WoodPlankDouble = 45
    WoodPlankWithVisionPanelDouble = 46
    ''' <summary>
    ''' Patio layouts run from 47 to 81 and have no Double counterparts, so the offset of 23 does
    ''' not apply to them.
    ''' </summary>
    PatioRightAndLeftOpeners = 47
    PatioLeftOpener = 48
    PatioRightOpener = 49
    PatioRightOpenerLeftSideLight = 50
    PatioLeftOpenerRightSideLight = 51
    PatioLeftOpenerWithSideLights = 52
    PatioRightOpenerWithSideLights = 53
    PatioRightAndLeftOpenersWithSideLights = 54
    PatioRightAndLeftOpenersWithLeftSideLight = 55
    PatioRightAndLeftOpenersWithRightSideLight = 56
    ''' <summary>
    ''' Bifold is 57, inside the patio span, so a range test on 47 to 81 includes it along with the
    ''' patio layouts.
    ''' </summary>
    Bifold = 57
    PatioRightAndLeftOpenersHorizontalBarWithSideLightsHorizontalBar = 58
    PatioRightAndLeftOpenersHorizontalBarLeftSideLightHorizontalBar = 59
    PatioRightAndLeftOpenersHorizontalBarRightSideLightHorizontalBar = 60
    PatioRightAndLeftOpenersHorizontalBarWithSideLights = 61
    PatioRightAndLeftOpenersWithSideLightsHorizontalBar = 62
    PatioRightAndLeftOpenersHorizontalBar = 63
    PatioFourPanelLeftOpener = 64
    PatioFourPanelRightOpener = 65
    PatioLeftOpenerVerticalBar = 66
    PatioRightOpenerVerticalBar = 67
    PatioLeftOpenerHorizontalBarWithSideLights = 68
    PatioRightOpenerHorizontalBarWithSideLights = 69
    PatioLeftOpenerWithSideLightsHorizontalBar = 70
    PatioRightOpenerWithSideLightsHorizontalBar = 71
    PatioLeftOpenerHorizontalBarWithSideLightsHorizontalBar = 72
    PatioRightOpenerHorizontalBarWithSideLightsHorizontalBar = 73
    PatioLeftOpenerHorizontalBarWithRightSideLight = 74
    PatioRightOpenerHorizontalBarWithLeftSideLight = 75
    PatioLeftOpenerHorizontalBar = 76
    PatioRightOpenerHorizontalBar = 77
    PatioRightOpenerWithLeftSideLightHorizontalBar = 78
    PatioLeftOpenerWithRightSideLightHorizontalBar = 79
    PatioRightOpenerHorizontalBarWithLeftSideLightHorizontalBar = 80
    PatioLeftOpenerHorizontalBarWithRightSideLightHorizontalBar = 81
    ''' <summary>
    ''' From here on, values do not follow the single and Double pattern above, so no style can be
    ''' derived from another by arithmetic.
    ''' </summary>
    FourPanelType2HalfGlazed = 82
    SixPanelType1Glazed2 = 83
    SixPanelType1Glazed4 = 84
    HalfGlassType4 = 85
    GeorgianNoBar = 86
    Georgian3Glazed = 87
    Sliding = 88
    DoubleSliding = 89
    TwoPanelType2GlassUpperPanel = 90
    GarageDoorCorrugated = 91
    GarageDoorPanelled = 92
    ''' <summary>
    ''' GarageDoorPanelledGlazed is 125, the highest value, though it is declared before 93;
    ''' enumerating the type's values sorts it last, not in declaration order.
    ''' </summary>
    GarageDoorPanelledGlazed = 125
    ''' <summary>
    ''' These French double door variants, 93 to 102, are distinct values from FrenchDouble at 30.
    ''' </summary>
    FrenchDoubleDoors = 93
    FrenchDoubleDoorsWithBars = 94
    FrenchDoubleDoorsWithToplight = 95
    FrenchDoubleDoorsWithBarsAndToplight = 96
    FrenchDoubleDoorsWithSidelights = 97
    FrenchDoubleDoorsWithSidelightsAndBars = 98
    FrenchDoubleDoorsWithLeftSidelight = 99
    FrenchDoubleDoorsWithLeftSidelightAndBars = 100
    FrenchDoubleDoorsWithRightSidelight = 101
    FrenchDoubleDoorsWithRightSidelightAndBars = 102
    ''' <summary>
    ''' From 103 to 114 each Left variant takes the odd value and its Right twin the next even one;
    ''' 115 to 118 are grouped by door side instead.
    ''' </summary>
    SinglePanelGlassDoorLeft = 103
    SinglePanelGlassDoorRight = 104
    SinglePanelGlassDoorLeftWithMidrail = 105
    SinglePanelGlassDoorRightWithMidrail = 106
    SinglePanelGlassDoorLeftWithPanelBelowMidrail = 107
    SinglePanelGlassDoorRightWithPanelBelowMidrail = 108
    SinglePanelGlassDoorLeftWithToplight = 109
    SinglePanelGlassDoorRightWithToplight = 110
    SinglePanelGlassDoorLeftWithMidrailAndToplight = 111
    SinglePanelGlassDoorRightWithMidrailAndToplight = 112
    SinglePanelGlassDoorLeftWithSidelights = 113
    SinglePanelGlassDoorRightWithSidelights = 114
    SinglePanelGlassDoorLeftWithLeftSidelight = 115
    SinglePanelGlassDoorLeftWithRightSidelight = 116
    SinglePanelGlassDoorRightWithLeftSidelight = 117
    SinglePanelGlassDoorRightWithRightSidelight = 118
    FourPanelType1GlassUpperPanel = 119
    GeorgianBarThreeGlazed = 120
    SixPanelType2Glazed2 = 121
    SixPanelType2Glazed4 = 122
    TwoPanelType1GlassUpperPanel = 123
    ''' <summary>
    ''' With this value, every number from 82 to 125 is named, so no conversion in that span gives
    ''' an unnamed value.
    ''' </summary>
    TwoPanelType2Glass = 124
End Enum
End Namespace
